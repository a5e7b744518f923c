/*
 * Provides a filter panel where the user picks a transaction date, exchange/book settlements and a
 * sort order, then presses OK to fetch client accounts that can be paged one at a time. Settlement
 * rows come back from the data service asynchronously. They are marked selected and bound to the
 * exchange book combo, whose text is turned into SQL-style filter fragments on a shared
 * NotionalPrfLossFilterCriteria object that is also the layout's DataContext. FormType decides the
 * request: FRMSETTLEMENTWISECODES, CREMCK and PURCOBROKUP call getClientListDetailsAsync with a
 * numeric form code, and the rest build cash and F&O filter strings for getClientListAsync. Every
 * request creates a new service client in objservice and attaches a completion handler that
 * detaches itself when it runs. Results reach the host through ButtonOkClick, AccChangedEvent and
 * the static UpdateTabIndicator callback, and Dispose detaches handlers and releases lists and
 * element references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using System.Windows.Ink;
using AppControls;
using FenraTo;
using DevExpress.XtraPrinting;
using Model;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.Parameters;
using DevExpress.Xpf.Docking;

namespace FenraTo.CustomControl
{
    public partial class SettlementWiseCodes : UserControl
    {
        /// <summary>
        /// Signature of AccChangedEvent, which txtAccCode_SelectedIndexChanged raises when the
        /// account lookup text becomes empty.
        /// </summary>
        public delegate void LookUpEditHandler(object sender, RoutedEventArgs e);
        /// <summary>
        /// Signature of ButtonOkClick. It is raised with true when a client query starts, and with
        /// false when a query returns nothing or cannot be decoded.
        /// </summary>
        public delegate void OkClick(bool IsTrue);

        #region Declarations
        /// <summary>
        /// Set to true by OkClicked and reset only in Dispose. It decides whether a
        /// client-list-details result replaces the whole list or only locates the typed code. It
        /// also drives the AddNew, EditTagging, UpdateStatus and LookUp buttons in EnableButtons.
        /// </summary>
        bool IsOkClick = false;
        /// <summary>
        /// Settlement rows from the last settlement response. DeCompressor.Execute overwrites this
        /// through its out parameter, and FormatComboString and OkClicked filter it on NSelect.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = null;
        /// <summary>
        /// Client rows from the last client-list response. Paging finds the current client by
        /// matching RECORDNUMBER against this list.
        /// </summary>
        public List<getClientlisttable> listClients = null;
        /// <summary>
        /// Registered under the name IsShowOperatorCriteria with default false. The change callback
        /// switches lcOperatorCriteria between Visible and Collapsed. The callback runs only when
        /// the value changes, so AddDefaultValues applies the default state itself.
        /// </summary>
        public static readonly DependencyProperty ShowOperatorCriteriaProp = DependencyProperty.Register("IsShowOperatorCriteria", typeof(bool), typeof(SettlementWiseCodes), new PropertyMetadata(false,
         (sender, e) =>
         {
             ((SettlementWiseCodes)sender).lcOperatorCriteria.Visibility = Convert.ToBoolean(e.NewValue) ? Visibility.Visible : Visibility.Collapsed;
         }));
        /// <summary>
        /// Registered as IsShowSorting with default false. Changes show or collapse the lcSortingBy
        /// layout item.
        /// </summary>
        public static readonly DependencyProperty ShowSortingProp = DependencyProperty.Register("IsShowSorting", typeof(bool), typeof(SettlementWiseCodes), new PropertyMetadata(false,
         (sender, e) =>
         {
             ((SettlementWiseCodes)sender).lcSortingBy.Visibility = Convert.ToBoolean(e.NewValue) ? Visibility.Visible : Visibility.Collapsed;
         }));
        /// <summary>
        /// Registered as IsShowSelection with default true. Changes show or collapse the
        /// lcSelectionCriteria item.
        /// </summary>
        public static readonly DependencyProperty ShowSelectCriteria = DependencyProperty.Register("IsShowSelection", typeof(bool), typeof(SettlementWiseCodes), new PropertyMetadata(true,
         (sender, e) =>
         {

             if (Convert.ToBoolean(e.NewValue))
             {
                 ((SettlementWiseCodes)sender).lcSelectionCriteria.Visibility = Visibility.Visible;
             }
             else
             {
                 ((SettlementWiseCodes)sender).lcSelectionCriteria.Visibility = Visibility.Collapsed;
             }

         }));
        /// <summary>
        /// Registered as IsShowExchangeBooktype with default true. The callback toggles
        /// layoutItem2, which is the element AddDefaultValues also hides for this setting.
        /// </summary>
        public static readonly DependencyProperty ShowExchangeBooktype = DependencyProperty.Register("IsShowExchangeBooktype", typeof(bool), typeof(SettlementWiseCodes), new PropertyMetadata(true,
          (sender, e) =>
          {
              if (Convert.ToBoolean(e.NewValue))
              {
                  ((SettlementWiseCodes)sender).layoutItem2.Visibility = Visibility.Visible;
              }
              else
              {
                  ((SettlementWiseCodes)sender).layoutItem2.Visibility = Visibility.Collapsed;
              }
          }));

        /// <summary>
        /// Registered as IsShowEndDate with default true. It toggles lblEndDate.
        /// </summary>
        public static readonly DependencyProperty ShowEndDate = DependencyProperty.Register("IsShowEndDate", typeof(bool), typeof(SettlementWiseCodes), new PropertyMetadata(true,
        (sender, e) =>
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                ((SettlementWiseCodes)sender).lblEndDate.Visibility = Visibility.Visible;
            }
            else
            {
                ((SettlementWiseCodes)sender).lblEndDate.Visibility = Visibility.Collapsed;
            }
        }));



        /// <summary>
        /// Backing field for FormType. The setter also adjusts the sorting choices and the market
        /// selector.
        /// </summary>
        private FormTypeName _FormType;
        /// <summary>
        /// Get or Set the Form Type
        /// </summary>
        public FormTypeName FormType
        {
            get { return _FormType; }
            set
            {
                _FormType = value;
                // Branchwise is added only when no BRCODE entry exists, so setting FormType
                // several times never duplicates it. A new list copy is assigned to cboSorting so
                // the combo receives a new ItemsSource reference instead of a list changed in
                // place.
                if ((value == FormTypeName.PROFILOSSVIEW || value == FormTypeName.EXTENDEDSETTLEMENTWISE) && !_listFinancialSorting.Any(p => p.SortingField == "BRCODE"))
                {
                    _listFinancialSorting = new List<FinancialSorting>(_listFinancialSorting) { new FinancialSorting() { SortingBy = "Branchwise", SortingField = "BRCODE" } };
                    cboSorting.ItemsSource = _listFinancialSorting;
                }
                // The ItemsSource null check means ShowMarkets fills the combo and subscribes its
                // KeyDown handler only once per control instance.
                if (value == FormTypeName.FRMSETTLEMENTWISECODES && cboallmarkets.ItemsSource == null)
                {
                    ShowMarkets();
                }
            }
        }

        /// <summary>
        /// Shows the market selection, filled with its four markets and set to "All Market".
        /// </summary>
        private void ShowMarkets()
        {
            // The market selector stays hidden for every form type except FRMSETTLEMENTWISECODES.
            lcallmarkets.Visibility = Visibility.Visible;
            // Dispose removes this handler again, so it must be attached here exactly once. The
            // FormType null check guarantees that.
            cboallmarkets.KeyDown += new KeyEventHandler(cboallmarkets_KeyDown);
            this._Selectioncrit = new List<tblld>();
            this._Selectioncrit.Add(new tblld() { Str1 = "All Market" });
            this._Selectioncrit.Add(new tblld() { Str1 = "Cash Market" });
            this._Selectioncrit.Add(new tblld() { Str1 = "Derivatives Market" });
            this._Selectioncrit.Add(new tblld() { Str1 = "Currency Market" });
            // Display and value both use Str1, so cboallmarkets.Text is one of the four labels.
            // cboallmarkets_SelectedIndexChanged maps those labels to tnMarkettype.
            this.cboallmarkets.DisplayMember = "Str1";
            this.cboallmarkets.ValueMember = "Str1";
            this.cboallmarkets.ItemsSource = this._Selectioncrit;
            // Index 0 is "All Market". tnMarkettype stays 0 until
            // cboallmarkets_SelectedIndexChanged maps the text to 1 through 4.
            this.cboallmarkets.SelectedIndex = 0;
        }
        /// <summary>
        /// Get or Set Exchange Book Type Text
        /// </summary>
        public string cboExchangeBooktypeText { get; set; }

        /// <summary>
        /// Get or Set the Output Filter
        /// </summary>
        public bool IsShowOperatorCriteria
        {
            get
            {
                // These CLR wrappers only forward to GetValue and SetValue. WPF bindings and XAML
                // can set the dependency property without going through them, so visibility logic
                // belongs in the registered callbacks, not here.
                return (bool)GetValue(ShowOperatorCriteriaProp);
            }
            set
            {
                SetValue(ShowOperatorCriteriaProp, value);
            }
        }

        /// <summary>
        /// Get or Set the Sorting filter
        /// </summary>
        public bool IsShowSorting
        {
            get
            {
                return (bool)GetValue(ShowSortingProp);
            }
            set
            {
                SetValue(ShowSortingProp, value);
            }
        }

        /// <summary>
        /// Get or Set the Selection Criteria
        /// </summary>
        public bool IsShowSelection
        {
            get
            {
                return (bool)GetValue(ShowSelectCriteria);
            }
            set
            {
                SetValue(ShowSelectCriteria, value);
            }
        }

        /// <summary>
        /// Get or Set Exchange Book Type
        /// </summary>
        public bool IsShowExchangeBooktype
        {
            get
            {
                return (bool)GetValue(ShowExchangeBooktype);
            }
            set
            {
                SetValue(ShowExchangeBooktype, value);
            }
        }

        /// <summary>
        /// Get or Set EndDate
        /// </summary>
        public bool IsShowEndDate
        {
            get
            {
                return (bool)GetValue(ShowEndDate);
            }
            set
            {
                SetValue(ShowEndDate, value);
            }
        }

        public List<getClientlisttable> listAccountPerCode = null;

        /// <summary>
        /// Shared criteria object. AddDefaultValues creates it and binds it as LayoutRoot's
        /// DataContext. The control writes client code, account and filter strings into it and
        /// reads them back for getClientListAsync. ClearClient dereferences it, so it must exist
        /// before any completion handler runs.
        /// </summary>
        public NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria = null;

        /// <summary>
        /// Sorting choices bound to cboSorting: Alphabetical (FIBSACCT) and Codewise (OOWNCODE),
        /// plus Branchwise (BRCODE) for PROFILOSSVIEW and EXTENDEDSETTLEMENTWISE.
        /// </summary>
        public List<FinancialSorting> _listFinancialSorting = null;

        /// <summary>
        /// Fixed labels for the selection criteria combo. AddDefaultValues builds it.
        /// </summary>
        public List<getSelectCriteria> _listSelectCriteria = null;


        public event LookUpEditHandler AccChangedEvent;
        public event OkClick ButtonOkClick;
        /// <summary>
        /// Items for the market combo, one tblld per market label in Str1.
        /// </summary>
        private List<tblld> _Selectioncrit = new List<tblld>();

        /// <summary>
        /// OOWNCODE of the client currently shown. SetClientcode updates it, and a failed
        /// settlement load clears it.
        /// </summary>
        public string lcClientCode = string.Empty;

        /// <summary>
        /// When true, errors from the settlement and client requests go to UpdateTabIndicator. Some
        /// paths skip message boxes, and a settlement load triggers ctxtAccCode_LostFocus
        /// immediately.
        /// </summary>
        public bool IsDashBoard = false;

        /// <summary>
        /// Replaced by a new client on every request, so only the latest client is kept. Dispose
        /// aborts whichever one is current.
        /// </summary>
        QueryDataProxy.QuanevoDataServiceClient objservice = null;
        /// <summary>
        /// RECORDNUMBER of the displayed client, set by SetClientcode and SetControlAccCounter.
        /// </summary>
        public int CurrentRecordNumber = 0;

        /// <summary>
        /// Client count from the last full list. It is set together with navCrud._TotalCount.
        /// </summary>
        public int MaxRecordNumber = 0;

        public string strError = string.Empty;

        public string strInnerQuery = string.Empty;

        /// <summary>
        /// Stays 0 until a market is chosen, then 1 for All, 2 for Cash, 3 for Derivatives and 4
        /// for Currency. It is passed as the last argument of getClientListDetailsAsync.
        /// </summary>
        public int tnMarkettype = 0;

        /// <summary>
        /// Entries of the exchange book combo text split on ';'. PrepareExchangeOption refills this
        /// on each call.
        /// </summary>
        public string[] _Exchanges;
        /// <summary>
        /// Parts of one entry split on '-'. Parts 0, 1 and 2 are used as exchange code, group and
        /// the Vallan value.
        /// </summary>
        private string[] _Values;

        /// <summary>
        /// Both exchange out arguments of Helper.ExchBookSettle are pointed at this one field.
        /// </summary>
        string exch = string.Empty;
        int _settlement = 0;
        //Fill the parameers
        string tcMainstring = string.Empty;
        /// <summary>
        /// Sort field sent with the OK request for the form types that use client-list details.
        /// </summary>
        string tcSortingBy = string.Empty;
        /// <summary>
        /// Settlements whose NSelect is true, recomputed by FormatComboString and OkClicked.
        /// </summary>
        List<getSettlementMaster> _listselected = null;
        List<getClientlisttable> listPerCounter = null;
        /// <summary>
        /// The combo's current ItemsSource, cast back to a settlement list. LoadExchangeBookType
        /// uses it to decide whether a reload is needed.
        /// </summary>
        List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Static, so one callback is shared by every instance. Each call site checks it for null
        /// before invoking it.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        #endregion

        #region Constructors
        public SettlementWiseCodes()
        {
            // Named elements exist only after InitializeComponent, and every line below touches
            // them.
            InitializeComponent();

            // The OK button runs OkClicked and reports true whatever the outcome. Validation
            // failures are shown by OkClicked itself.
            navCrudOK.OkFunc = () => { OkClicked(); return true; };
            // Refresh and the navigation buttons stay disabled until a settlement or client
            // response enables them.
            navCrud.EnableButton(AppControls.ButtonType.REFRESH, false);
            EnableButtons(false);



            // Starts empty so FormatComboString and OkClicked can filter on NSelect before the
            // first settlement response arrives.
            _listSettlementEntity = new List<getSettlementMaster>();
            listAccountPerCode = new List<getClientlisttable>();
            // Runs before a host assigns FormType, so the FormType checks inside see its initial
            // value. The FormType setter later adds Branchwise if needed.
            AddDefaultValues();
            // The combo has no ItemsSource yet, so this always sends the initial settlement
            // request through CallSettlementDetailsLoad.
            LoadExchangeBookType();
        }
        #endregion
        #region Events
        /// <summary>
        /// When SettlementDetails Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objservice_getSettlementDetailsCompleted(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                // The handler detaches first, so a later request on a reused client cannot call it
                // twice.
                objservice.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objservice_getSettlementDetailsCompleted);
                if (!IsDashBoard)
                    ClearClient();

                // In dashboard mode, any service error marks the DashBoardPhysFinLedConfir tab as
                // ERROR before anything else happens.
                if (IsDashBoard && e.Error != null && SettlementWiseCodes.UpdateTabIndicator != null)
                {
                    SettlementWiseCodes.UpdateTabIndicator(DashBoardForms.DashBoardPhysFinLedConfir, PageStatus.ERROR);
                }


                // For the "settlement details does not exist" error in dashboard mode, the handler
                // returns after the tab is flagged. ErrorHandle is never reached for that case.
                // The match ignores case because the message is lowered first.
                if (IsDashBoard && e.Error != null && e.Error.Message.ToLower().Contains("settlement details does not exist for the criteria selected by you"))
                    return;

                // ErrorHandle must accept the error and Execute must decode the result. Execute
                // writes straight into _listSettlementEntity, so a failed decode also replaces it.
                if (FenraTo.DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && FenraTo.DeCompressor.Execute(e.Result, out _listSettlementEntity, false, string.Empty, string.Empty))
                {
                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                    {
                        // Every settlement starts selected, so FormatComboString treats all of
                        // them as chosen until the user unticks some.
                        foreach (var item in _listSettlementEntity)
                            item.NSelect = true;
                    }
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    navCrud.EnableButton(AppControls.ButtonType.REFRESH, true);
                    navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                    FormatComboString();
                    if (IsDashBoard)
                    {
                        // In dashboard mode, the client lookup runs straight away with null
                        // arguments, as if the account box had lost focus.
                        ctxtAccCode_LostFocus(null, null);
                    }

                }
                else
                {
                    // On failure, the combo and client code are cleared and navigation and Cancel
                    // are disabled, so OK has no settlement text to work with.
                    lcClientCode = string.Empty;
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                    EnableButtons(false);
                    navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, false);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When getClirntlist is completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objservice_getClientListCompleted(object sender, FenraTo.QueryDataProxy.getClientListCompletedEventArgs e)
        {
            // Detached outside the try, so it is removed even if processing below throws.
            objservice.getClientListCompleted -= new EventHandler<QueryDataProxy.getClientListCompletedEventArgs>(objservice_getClientListCompleted);
            try
            {

                if (IsDashBoard && e.Error != null && SettlementWiseCodes.UpdateTabIndicator != null)
                    SettlementWiseCodes.UpdateTabIndicator(DashBoardForms.DashBoardPhysFinLedConfir, PageStatus.ERROR);
                // Controls disabled by OkClicked or ctxtAccCode_LostFocus are re-enabled before
                // the result is checked, whether the result is data or nothing.
                EnableControls(true);
                navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                EnableButtons(true);
                // A fresh list is assigned first, but Execute replaces it through its out
                // parameter.
                listClients = new List<getClientlisttable>();
                if (FenraTo.DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && FenraTo.DeCompressor.Execute(e.Result, out listClients, false, string.Empty, string.Empty))
                {
                    if (listClients != null && listClients.Count > 0)
                    {
                        txtAccCode.IsEnabled = true;
                        txtAccCode.ItemsSource = listClients;
                        // The previous client is cleared, then the first returned row becomes the
                        // current client.
                        objNotPrfLossFilterCriteria.OOWNCODE = objNotPrfLossFilterCriteria.FIBSACCT = string.Empty;
                        SetClientcode(listClients[0]);
                        // The pager total and MaxRecordNumber both take the row count. For
                        // example, 25 clients allow paging through records 1 to 25.
                        navCrud._TotalCount = MaxRecordNumber = listClients.Count;
                        // After OK with a typed account code still present, the view goes to
                        // RECORDNUMBER 1 and the typed code is cleared.
                        if (!(string.IsNullOrEmpty(ctxtAccCode.Text)) && (IsOkClick == true))
                        {
                            SetControlAccCounter(1);// Set it back
                            ctxtAccCode.Text = string.Empty;
                        }


                    }
                    else if (!IsDashBoard)
                    {
                        ButtonOkClick(false);
                        EnableButtons(false);
                        ClearClient();
                        MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                    }
                    else if (IsDashBoard && SettlementWiseCodes.UpdateTabIndicator != null)
                    {
                        ButtonOkClick(false);
                        SettlementWiseCodes.UpdateTabIndicator(DashBoardForms.DashBoardPhysFinLedConfir, PageStatus.ERROR);
                    }

                }
                else
                {

                    // A result that cannot be decoded is treated the same as an empty one, with
                    // the "No record" message.
                    ButtonOkClick(false);
                    EnableButtons(false);
                    ClearClient();
                    MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When request set back
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objservice_getClientListDetailsCompleted(object sender, FenraTo.QueryDataProxy.getClientListDetailsCompletedEventArgs e)
        {
            try
            {
                // Detaches itself first, matching the other completion handlers.
                objservice.getClientListDetailsCompleted -= new EventHandler<QueryDataProxy.getClientListDetailsCompletedEventArgs>(objservice_getClientListDetailsCompleted);
                EnableControls(true);
                navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                EnableButtons(true);

                // A fresh list is assigned first, then Execute replaces it through its out
                // parameter.
                listClients = new List<getClientlisttable>();
                if (FenraTo.DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && FenraTo.DeCompressor.Execute(e.Result, out listClients, false, string.Empty, string.Empty))
                {
                    if (listClients.Count != 0)
                    {
                        // IsOkClick stays true once OK has been pressed, so only lookups made
                        // before any OK take this branch. It picks the row whose trimmed OOWNCODE
                        // equals the trimmed typed code; for example, typed " A01 " matches "A01".
                        // No match leaves the current client unchanged.
                        if (IsOkClick == false)
                        {

                            List<getClientlisttable> listgetClientlisttable = listClients.Where(p => p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim())).ToList();
                            if (listgetClientlisttable.Count > 0)
                            {
                                SetClientcode(listgetClientlisttable[0]);
                                SetControlAccCounter(listgetClientlisttable[0].RECORDNUMBER);
                            }
                        }
                        else
                        {
                            // After OK, the whole returned list drives the lookup and pager, and
                            // the first row becomes current.
                            txtAccCode.IsEnabled = true;
                            txtAccCode.ItemsSource = listClients;
                            navCrud._TotalCount = MaxRecordNumber = listClients.Count;
                            SetClientcode(listClients[0]);



                        }
                    }
                    else
                    {
                        ButtonOkClick(false);
                        EnableButtons(false);
                        ClearClient();
                        // Focus returns to the exchange book combo only when the user confirms the
                        // message with OK.
                        ErrorWindow.Result result = MessageHelper.Show("No data found for criteria specified.", "No Record", MsgBoxBtnType.OK);
                        if (result == ErrorWindow.Result.OK)
                            cboExchangeBooktype.Focus();
                    }
                }
                else
                {

                    ButtonOkClick(false);
                    EnableButtons(false);
                    ClearClient();
                    ErrorWindow.Result result = MessageHelper.Show("No record found for selected settlement.", "No Record", MsgBoxBtnType.OK);
                    if (result == ErrorWindow.Result.OK)
                        cboExchangeBooktype.Focus();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When Settlement Completed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objservice_getSettlementDetailsCompleted1(object sender, FenraTo.QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            // Returns when Dispose has already cleared objservice, before touching any element.
            if (objservice == null) return;
            objservice.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objservice_getSettlementDetailsCompleted1);
            try
            {
                // Unlike objservice_getSettlementDetailsCompleted, errors here are not passed to
                // ErrorHandle. A failed response simply leaves the combo as it was.
                if (e.Error == null && FenraTo.DeCompressor.Execute(e.Result, out _listSettlementEntity, false, string.Empty, string.Empty))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (var item in _listSettlementEntity)
                            item.NSelect = true;
                    }
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    FormatComboString();
                }
                // The account lookup stays disabled until OK produces a client list. Refresh
                // becomes available whether or not the load succeeded.
                txtAccCode.IsEnabled = false;
                navCrud.EnableButton(AppControls.ButtonType.REFRESH, true);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This Function is used to Load Exchange BookType
        /// </summary>
        public void LoadExchangeBookType()
        {
            // A loaded list is reused unless it has no row for the current transaction date with
            // group code NM, NN or RN. An empty list triggers no reload. With no list at all,
            // settlements are always requested.
            if (cboExchangeBooktype.ItemsSource != null)
            {
                _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                if (_ListFilled.Count > 0)
                {
                    // OP_DATE is compared with the date part of the picker value. For example, a
                    // list loaded for an earlier date gives n = 0 and causes a reload.
                    int n = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) && (p.GROUPCODE == "NM" ||
                        p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                    if (n == 0)
                        CallSettlementDetailsLoad();
                }
            }
            else
                CallSettlementDetailsLoad();
        }

        /// <summary>
        /// This Funtion is used to load plain settlement details
        /// </summary>
        void CallSettlementDetailsLoad()
        {

            // Sends the same request as CallSettlementDetails but completes in
            // objservice_getSettlementDetailsCompleted1. That handler only fills the combo, with
            // no client clearing, dashboard reporting or Cancel handling.
            try
            {
                objservice = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                objservice.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objservice_getSettlementDetailsCompleted1);
                objservice.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, string.Empty, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This Funtion is used to load all settlement details
        /// </summary>
        public void CallSettlementDetails()
        {

            // Full settlement load used by the date search. Its completion handler clears the
            // client, reports dashboard errors and enables Refresh and Cancel on success.
            try
            {
                objservice = FenraTo.ServiceFactory.CreateQuanevoDataClient();
                objservice.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objservice_getSettlementDetailsCompleted);
                objservice.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, string.Empty, false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ClearClient()
        {
            // Disables and empties the account lookup and clears the selected client on the shared
            // criteria, which must not be null.
            txtAccCode.IsEnabled = false;
            txtAccCode.ItemsSource = null;
            objNotPrfLossFilterCriteria.OOWNCODE = objNotPrfLossFilterCriteria.FIBSACCT = string.Empty;
        }

        /// <summary>
        /// The first four navigation buttons follow the argument. The action buttons follow
        /// IsOkClick, so they stay disabled until OK has been pressed at least once.
        /// </summary>
        private void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(AppControls.ButtonType.FIRST, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.NEXT, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.PREVIOUS, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.LAST, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.AddNew, IsOkClick);
            navCrud.EnableButton(AppControls.ButtonType.EditTagging, IsOkClick);
            navCrud.EnableButton(AppControls.ButtonType.UpdateStatus, IsOkClick);
            navCrud.EnableButton(AppControls.ButtonType.LookUp, IsOkClick);
            navCrud.EnableButton(AppControls.ButtonType.FIRST, IsOkClick);
        }
        #endregion

        #region Methods

        private void cboallmarkets_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {

                // The label is matched with Contains in a fixed order. For example, "Cash Market"
                // gives tnMarkettype = 2. Text matching no label leaves the previous value.
                if (this.cboallmarkets.ItemsSource != null)
                {
                    if (this.cboallmarkets.Text.Contains("All Market"))
                    {
                        this.tnMarkettype = 1;
                    }
                    else if (this.cboallmarkets.Text.Contains("Cash Market"))
                    {
                        this.tnMarkettype = 2;
                    }
                    else if (this.cboallmarkets.Text.Contains("Derivatives Market"))
                    {
                        this.tnMarkettype = 3;
                    }
                    else if (this.cboallmarkets.Text.Contains("Currency Market"))
                    {
                        this.tnMarkettype = 4;
                    }

                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// This Function is used to Format Combo 
        /// </summary>
        void FormatComboString()
        {
            // Nothing is rebuilt unless at least one settlement is ticked. With none ticked, the
            // combo text is cleared, which later fails ValidateControls.
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                // Helper.ExchBookSettle receives the combo, and its outputs land in exch and
                // _settlement.
                Helper.ExchBookSettle(cboExchangeBooktype, out  exch, out  exch, out _settlement, "");
                // Each form type gets a cash and an F&O filter built from its own table alias,
                // plus a ClientListAngleSelection code of 1, 2 or 3. Other form types leave the
                // strings unchanged.
                if (FormType == FormTypeName.PROFILOSSVIEW)
                {
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;


                }
                else if (FormType == FormTypeName.EXTENDEDSETTLEMENTWISE)
                {
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;

                }
                else if (FormType == FormTypeName.MARKETPRICE)
                {
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;


                }
            }
            else
                cboExchangeBooktype.Text = string.Empty;
        }

        /// <summary>
        /// To Validate Control
        /// </summary>
        /// <returns></returns>
        string ValidateControls()
        {

            // Returns an empty string when valid. Callers compare the result with string.Empty, so
            // any non-empty text means invalid and becomes the message shown.
            strError = string.Empty;
            if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
                strError = "Exchange BookType cannot be blank.";
            return strError;
        }

        /// <summary>
        /// TO Add Default Values
        /// </summary>
        private void AddDefaultValues()
        {
            // Operator criteria choices come from OutputCriteriaList. The sorting list always
            // starts with Alphabetical and Codewise.
            cboOutputCriteria.ItemsSource = new OutputCriteriaList();
            _listFinancialSorting = new List<FinancialSorting>();
            _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
            _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Codewise", SortingField = "OOWNCODE" });
            // Evaluated at construction, when FormType still has its initial value. The FormType
            // setter covers a later assignment.
            if (FormType == FormTypeName.PROFILOSSVIEW || FormType == FormTypeName.EXTENDEDSETTLEMENTWISE)
                _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Branchwise", SortingField = "BRCODE" });


            cboSorting.ItemsSource = _listFinancialSorting;

            _listSelectCriteria = new List<getSelectCriteria>();
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Include Margin A/C" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Clear Balance" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Credit Balance Interest" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Exclude Derivatives" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Ignore Mutual Fund" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Product Wise" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Receipt on Realized" });
            _listSelectCriteria.Add(new getSelectCriteria() { Criteria = "Use Payment Stop" });
            cboSelectionCriteria.ItemsSource = _listSelectCriteria;

            // The property callbacks fire only on change, so the default states are applied
            // directly here. Operator criteria and sorting default to false and are collapsed.
            if (!IsShowOperatorCriteria)
                lcOperatorCriteria.Visibility = Visibility.Collapsed;
            if (!IsShowSorting)
                lcSortingBy.Visibility = Visibility.Collapsed;
            if (!IsShowSelection)
                lcSelectionCriteria.Visibility = Visibility.Collapsed;
            if (!IsShowEndDate)
                this.lblEndDate.Visibility = Visibility.Collapsed;
            if (!IsShowExchangeBooktype)
                this.layoutItem2.Visibility = Visibility.Collapsed;

            objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            // The transaction date starts as the current time.
            objNotPrfLossFilterCriteria.TransactionDate = System.DateTime.Now;
            // CurrentCompany.FinEnddate must be in dd/MM/yyyy form. Any other form makes
            // ParseExact throw, and no try surrounds it here or in the constructor.
            objNotPrfLossFilterCriteria.EndDate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // FIBSACCT matches the Alphabetical entry, which is the first sorting choice.
            objNotPrfLossFilterCriteria.SortingBy = "FIBSACCT";
            objNotPrfLossFilterCriteria.OperatorCriteria = "Product Level";
            objNotPrfLossFilterCriteria.ReportType = "File";
            objNotPrfLossFilterCriteria.FormType = FormType;
            // Binding the shared criteria object lets the editors read and write its fields
            // directly.
            LayoutRoot.DataContext = objNotPrfLossFilterCriteria;

        }

        /// <summary>
        /// TO Prepare Exchange Option
        /// </summary>
        /// <param name="_Alias"></param>
        /// <returns></returns>
        private string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;
            // Each ';'-separated entry of the combo text has the form exchange-group-value. A
            // group counts as F&O when it is FU, YF, YA or FB.
            _Exchanges = cboExchangeBooktype.Text.Split(';');
            if (_Exchanges.Length > 0)
            {
                foreach (string item in _Exchanges)
                {
                    _Values = item.Split('-');
                    if (_Values.Length > 1)
                    {
                        // For PROFILOSSVIEW and MARKETPRICE, the Sauda alias collects entries
                        // whose group is outside the F&O set, and any other alias collects only
                        // F&O groups. For example, "AA-BB-5;CC-FU-7" with Sauda adds " (
                        // Sauda.Exchcode = 'AA' and Sauda.Egroup = 'BB' and Sauda.Vallan = 5 ) or"
                        // and skips the FU entry.
                        if (FormType == FormTypeName.PROFILOSSVIEW || FormType == FormTypeName.MARKETPRICE)
                        {
                            // ToUpperInvariant makes the alias test ignore case, so "Sauda" and
                            // "SAUDA" match alike.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (_Values[1].Trim() != "FU" && _Values[1].Trim() != "YF" && _Values[1].Trim() != "YA" && _Values[1].Trim() != "FB")
                                {
                                    strInnerQuery = strInnerQuery + String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias,
                                     _Values[0].Trim(), _Alias, _Values[1].Trim(), _Alias, _Values[2]);
                                }
                            }
                            else
                            {
                                if (_Values[1].Trim() == "FU" || _Values[1].Trim() == "YF" || _Values[1].Trim() == "YA" || _Values[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias,
                                     _Values[0].Trim(), _Alias, _Values[1].Trim(), _Alias, _Values[2]);
                                }
                            }

                        }
                        else if (FormType == FormTypeName.EXTENDEDSETTLEMENTWISE)
                        {
                            if (_Alias.ToUpperInvariant() == "EXSAUDA")
                            {
                                if (_Values[1].Trim() != "FU" && _Values[1].Trim() != "YF" && _Values[1].Trim() != "YA" && _Values[1].Trim() != "FB")
                                {
                                    strInnerQuery = strInnerQuery + String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias,
                                     _Values[0].Trim(), _Alias, _Values[1].Trim(), _Alias, _Values[2]);

                                }
                            }
                            else
                            {
                                if (_Values[1].Trim() == "FU" || _Values[1].Trim() == "YF" || _Values[1].Trim() == "YA" || _Values[1].Trim() == "FB")
                                {
                                    strInnerQuery = strInnerQuery + String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias,
                                     _Values[0].Trim(), _Alias, _Values[1].Trim(), _Alias, _Values[2]);

                                }

                            }

                        }

                    }
                }

                // Cuts the trailing "or" and wraps the result as " and (...) ". With no matching
                // entry, the empty string is returned and the caller's filter is left open.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }

        private void SetControlAccCounter(Int32 _currRecord)
        {
            try
            {
                // CurrentRecordNumber changes even when no client carries that RECORDNUMBER. The
                // displayed client and the pager refresh only on a match.
                this.CurrentRecordNumber = _currRecord;
                if (listClients != null)
                    if (listClients.Count > 0)
                    {
                        // The argument is matched against RECORDNUMBER, not used as a list index.
                        // For example, record 3 is the row whose RECORDNUMBER is 3, wherever it
                        // sits in the list.
                        listPerCounter = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (listPerCounter.Count > 0)
                        {
                            SetClientcode(listPerCounter[0]);
                            navCrud.RefreshFunc();
                        }
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// To Set TradeAct from ClientCode Selected
        /// </summary>
        /// <param name="PerClientCode"></param>
        private void SetClientcode(getClientlisttable PerClientCode)
        {
            // Copies the row's code and account into the shared criteria, reassigns the
            // DataContext to that same object, and records the row's RECORDNUMBER as current.
            lcClientCode = PerClientCode.OOWNCODE;
            objNotPrfLossFilterCriteria.OOWNCODE = PerClientCode.OOWNCODE;
            objNotPrfLossFilterCriteria.FIBSACCT = PerClientCode.FIBSACCT;
            LayoutRoot.DataContext = objNotPrfLossFilterCriteria;
            CurrentRecordNumber = PerClientCode.RECORDNUMBER;
        }

        /// <summary>
        /// To Check Entered OwnCode
        /// </summary>
        private void CheckEnteredCode()
        {
            // Acts only when the lookup has text, a non-empty client list and a selected row. The
            // pager's ActiveIndex is written only when it differs from the row's RECORDNUMBER.
            if (!(string.IsNullOrEmpty(txtAccCode.Text)) && listClients != null && listClients.Count >= 1 && txtAccCode.SelectedItem != null)
            {
                getClientlisttable objgetclient = (getClientlisttable)txtAccCode.SelectedItem;
                SetClientcode(objgetclient);
                if (objgetclient.RECORDNUMBER != navCrud.ActiveIndex)
                    navCrud.ActiveIndex = objgetclient.RECORDNUMBER;
            }
        }

        /// <summary>
        /// To Enable Controls
        /// </summary>
        /// <param name="IsTrue"></param>
        protected internal void EnableControls(bool IsTrue)
        {
            // Locks or unlocks the date pickers, combos and account editors together while a
            // request is pending.
            dtTransaction.IsEnabled = IsTrue;
            dtEndDate.IsEnabled = IsTrue;
            cboExchangeBooktype.IsEnabled = IsTrue;
            cboOutputCriteria.IsEnabled = IsTrue;
            cboSorting.IsEnabled = IsTrue;
            cboSelectionCriteria.IsEnabled = IsTrue;
            txtAccCode.IsEnabled = IsTrue;
            txtAccName.IsEnabled = IsTrue;

        }


        /// <summary>
        /// Ok Button Click
        /// </summary>
        private void OkClicked()
        {

            try
            {
                // OK switches the account area from the typed code box to the lookup list and
                // clears the current client before querying.
                txtAccCode.Visibility = Visibility.Visible;
                ctxtAccCode.Visibility = Visibility.Collapsed;
                objNotPrfLossFilterCriteria.OOWNCODE = string.Empty;
                objNotPrfLossFilterCriteria.FIBSACCT = string.Empty;
                navCrud.ActiveIndex = 0;


                // FRMSETTLEMENTWISECODES widens the lookup popup to 850.
                if (this.FormType == FormTypeName.FRMSETTLEMENTWISECODES)
                {
                    this.txtAccCode.PopupMinWidth = 850;
                }


                // Set before any completion handler runs, so the handlers take their after-OK
                // branches and EnableButtons enables the action buttons.
                IsOkClick = true;
                _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                objservice = FenraTo.ServiceFactory.CreateQuanevoDataClient();

                if (this.FormType == FormTypeName.FRMSETTLEMENTWISECODES || this.FormType == FormTypeName.CREMCK || this.FormType == FormTypeName.PURCOBROKUP)
                {
                    // Both dates are read from the pickers' display text, passed through
                    // Helper.year4Dig and parsed as dd/MM/yyyy. An end date 5 days before the
                    // start gives Days = -5 and is rejected. The same day gives 0 and is accepted.
                    DateTime dtStartdate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    DateTime dtEnddate = DateTime.ParseExact(Helper.year4Dig(dtEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    TimeSpan time = dtEnddate - dtStartdate;
                    int DateDifference = time.Days;

                    if (DateDifference < 0)
                    {
                        MessageHelper.Show("End Date should be greater than Start date");
                        // Returning here raises no ButtonOkClick and leaves the controls enabled.
                        return;
                    }


                    ButtonOkClick(true);
                    EnableControls(false);
                    navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                    // An empty main string sends no account filter, so the whole client list for
                    // the form and market comes back.
                    tcMainstring = string.Empty;
                    tcSortingBy = SortingField();
                    // The form code starts at 2, which already covers CREMCK.
                    // FRMSETTLEMENTWISECODES sends 1 and PURCOBROKUP sends 3.
                    int tnformtype = 2;
                    if (this.FormType == FormTypeName.FRMSETTLEMENTWISECODES)
                    {
                        tnformtype = 1;
                    }
                    else if (this.FormType == FormTypeName.CREMCK)
                    {
                        tnformtype = 2;
                    }
                    else if (this.FormType == FormTypeName.PURCOBROKUP)
                    {
                        tnformtype = 3;
                    }

                    objservice.getClientListDetailsCompleted += new EventHandler<QueryDataProxy.getClientListDetailsCompletedEventArgs>(objservice_getClientListDetailsCompleted);
                    objservice.getClientListDetailsAsync(tcMainstring, tcSortingBy, tnformtype, tnMarkettype);
                }
                else
                {
                    // Other form types first refresh the exchange values from the ticked
                    // settlements, then validate the combo text.
                    if (_listselected.Count > 0)
                    {
                        exch = string.Empty;
                        _settlement = 0;
                        FenraTo.Helper.ExchBookSettle(cboExchangeBooktype, out  exch, out  exch, out _settlement, "");
                    }

                    cboExchangeBooktypeText = cboExchangeBooktype.Text;
                    strError = ValidateControls();
                    if (strError == string.Empty)
                    {
                        ButtonOkClick(true);
                        EnableControls(false);
                        navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                        if (FormType == FormTypeName.PROFILOSSVIEW)
                        {
                            // Same alias and selection mapping as FormatComboString, rebuilt here
                            // so the filters match the combo text at the moment of OK.
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;


                        }
                        else if (FormType == FormTypeName.EXTENDEDSETTLEMENTWISE)
                        {
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda");
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda");
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;

                        }
                        else if (FormType == FormTypeName.MARKETPRICE)
                        {
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;
                        }
                        objservice.getClientListCompleted += new EventHandler<QueryDataProxy.getClientListCompletedEventArgs>(objservice_getClientListCompleted);
                        // Sends the criteria fields with zeros and a default DateTime for the
                        // remaining numeric and date arguments.
                        objservice.getClientListAsync(objNotPrfLossFilterCriteria.ClientListAngleSelection, objNotPrfLossFilterCriteria.SortingBy,
                            objNotPrfLossFilterCriteria.CashString, objNotPrfLossFilterCriteria.FoString,
                            objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname,
                            objNotPrfLossFilterCriteria.tcEndclientname, objNotPrfLossFilterCriteria.tcClientfilter, 0, 0, 0, new System.DateTime(), null);
                    }
                    else
                    {
                        // Validation failed, so the controls stay usable and focus moves to the
                        // transaction date after the message is confirmed.
                        EnableControls(true);
                        ErrorWindow.Result result = MessageHelper.Show(strError, "Invalid Data", MsgBoxBtnType.OK);
                        if (result == ErrorWindow.Result.OK)
                            dtTransaction.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The field the client list is sorted on: Codewise sorts on OOWNCODE, Alphabetical on
        /// FIBSACCT, and anything else on BRCODE.
        /// </summary>
        private string SortingField()
        {
            // Matches the combo text exactly. For example, an empty selection returns "BRCODE".
            if (cboSorting.Text == "Codewise")
            {
                return "OOWNCODE";
            }
            else if (cboSorting.Text == "Alphabetical")
            {
                return "FIBSACCT";
            }
            else
            {
                return "BRCODE";
            }
        }

        #endregion

        #region Events
        private void cboallmarkets_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the market popup from the keyboard.
            if (e.Key == Key.Space)
            {
                cboallmarkets.ShowPopup();
            }
        }
        /// <summary>
        /// When User Change Account Code
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Resets the pager and empties the lookup before a single-code query, so stale
                // rows cannot be paged while it runs.
                navCrud._TotalCount = navCrud.ActiveIndex = 0;
                txtAccCode.ItemsSource = null;
                objservice = FenraTo.ServiceFactory.CreateQuanevoDataClient();

                // These three form types query client-list details filtered to the typed code. The
                // others rebuild the cash and F&O filters with an extra code condition.
                if (this.FormType == FormTypeName.FRMSETTLEMENTWISECODES || this.FormType == FormTypeName.CREMCK || this.FormType == FormTypeName.PURCOBROKUP)
                {
                    int tnformtype = 2;
                    if (this.FormType == FormTypeName.FRMSETTLEMENTWISECODES)
                    {
                        tnformtype = 1;
                    }
                    else if (this.FormType == FormTypeName.CREMCK)
                    {
                        tnformtype = 2;
                    }
                    else if (this.FormType == FormTypeName.PURCOBROKUP)
                    {
                        tnformtype = 3;
                    }

                    if (!string.IsNullOrEmpty(ctxtAccCode.Text.Trim()))
                    {
                        if (!string.IsNullOrEmpty(ctxtAccCode.Text))
                        {
                            // Single quotes in the typed code are doubled so the code stays inside
                            // the SQL literal. For example, O'K becomes 'O''K'.
                            tcMainstring = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));
                            objservice.getClientListDetailsCompleted += new EventHandler<QueryDataProxy.getClientListDetailsCompletedEventArgs>(objservice_getClientListDetailsCompleted);
                            objservice.getClientListDetailsAsync(tcMainstring, SortingField(), tnformtype, tnMarkettype);
                        }
                    }
                }
                else
                {
                    // The same validation as OkClicked applies. An invalid combo text here sends
                    // nothing and shows no message.
                    cboExchangeBooktypeText = cboExchangeBooktype.Text;
                    strError = ValidateControls();
                    if (strError == string.Empty)
                    {
                        ButtonOkClick(true);
                        EnableControls(false);
                        // Unlike OkClicked, Cancel is disabled while this lookup runs. The
                        // client-list completion handler enables it again.
                        navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, false);
                        if (FormType == FormTypeName.PROFILOSSVIEW)
                        {
                            // The code condition is added after the exchange filter. MARKETPRICE
                            // qualifies it with Company while the other two use Ldfibs.
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;


                        }
                        else if (FormType == FormTypeName.EXTENDEDSETTLEMENTWISE)
                        {
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda") + " and Ldfibs.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;

                        }
                        else if (FormType == FormTypeName.MARKETPRICE)
                        {
                            objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda") + " and Company.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda") + " and Company.Oowncode='" + ctxtAccCode.Text.Replace("'", "''") + "'";
                            objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;


                        }
                        objservice.getClientListCompleted += new EventHandler<QueryDataProxy.getClientListCompletedEventArgs>(objservice_getClientListCompleted);
                        // Unlike OkClicked, this request passes the criteria's
                        // printed-bounced-contract and only-failure flags in place of the first
                        // two zeros.
                        objservice.getClientListAsync(objNotPrfLossFilterCriteria.ClientListAngleSelection, objNotPrfLossFilterCriteria.SortingBy,
                            objNotPrfLossFilterCriteria.CashString, objNotPrfLossFilterCriteria.FoString,
                            objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname,
                            objNotPrfLossFilterCriteria.tcEndclientname, objNotPrfLossFilterCriteria.tcClientfilter, objNotPrfLossFilterCriteria.tnPrintbouncedContract, objNotPrfLossFilterCriteria.tnOnlyFailure, 0, new System.DateTime(),
                            null);
                    }
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When User Click Page Change
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            // The pager's new index is treated as a RECORDNUMBER.
            SetControlAccCounter(e);
        }

        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // FRMSETTLEMENTWISECODES does not reload settlements on date search; it only
                // enables Refresh and Cancel. Other forms fetch settlements for the picked date.
                if (this.FormType != FormTypeName.FRMSETTLEMENTWISECODES)
                {
                    CallSettlementDetails();
                }
                else
                {
                    navCrud.EnableButton(AppControls.ButtonType.REFRESH, true);
                    this.navCrudOK.EnableButton(AppControls.ButtonType.CANCEL, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // After the user ticks or unticks settlements, the filter strings are rebuilt from the
            // new selection.
            FormatComboString();
        }

        private void cboSorting_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the sorting popup open or closed.
            if (e.Key == Key.Space)
                if (cboSorting.IsPopupOpen)
                    cboSorting.IsPopupOpen = false;
                else
                    cboSorting.IsPopupOpen = true;
        }
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // Syncs the shared criteria and pager to the chosen row first. If the text is
                // empty afterwards, the host is notified.
                CheckEnteredCode();
                if (txtAccCode.Text == string.Empty)
                    AccChangedEvent(sender, e);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Releasing Memory
        /// </summary>
        public void Dispose()
        {
            if (objservice != null)
            {
                // The pending call is aborted before handlers are removed.
                // objservice_getSettlementDetailsCompleted1 is not detached here and relies on its
                // own null check once objservice is cleared below.
                objservice.Abort();
                objservice.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objservice_getSettlementDetailsCompleted);
                objservice.getClientListCompleted -= new EventHandler<QueryDataProxy.getClientListCompletedEventArgs>(objservice_getClientListCompleted);
                objservice.getClientListDetailsCompleted -= new EventHandler<QueryDataProxy.getClientListDetailsCompletedEventArgs>(objservice_getClientListDetailsCompleted);

            }

            // Detaches the element event handlers before the element references are dropped.
            ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            cboSorting.KeyDown -= new KeyEventHandler(cboSorting_KeyDown);
            cboallmarkets.KeyDown -= new KeyEventHandler(cboallmarkets_KeyDown);
            txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);

            IsOkClick = false;
            // Setting these to false fires the visibility callbacks for any that were true. Those
            // callbacks touch the layout items, so this line must run before the items are set to
            // null below.
            IsShowOperatorCriteria = IsShowSorting = IsShowSelection = IsShowExchangeBooktype = IsShowEndDate = false;
            tcSortingBy = null;


            CurrentRecordNumber = 0;
            MaxRecordNumber = 0;
            lcClientCode = null;
            cboExchangeBooktypeText = null;
            _Exchanges = null;
            _Values = null;
            exch = null;
            _settlement = 0;
            tcMainstring = null;

            // Each list is emptied and then released. _ListFilled and the combo's ItemsSource can
            // be the same instance as _listSettlementEntity, so clearing one empties the others.
            if (listPerCounter != null)
            {
                listPerCounter.Clear();
                listPerCounter = null;
            }

            if (_ListFilled != null)
            {
                _ListFilled.Clear();
                _ListFilled = null;
            }

            if (_listSettlementEntity != null)
            {
                _listSettlementEntity.Clear();
                _listSettlementEntity = null;
            }

            if (_listselected != null)
            {
                _listselected.Clear();
                _listselected = null;
            }

            if (listClients != null)
            {
                listClients.Clear();
                listClients = null;
            }

            if (listAccountPerCode != null)
            {
                listAccountPerCode.Clear();
                listAccountPerCode = null;
            }

            if (_listFinancialSorting != null)
            {
                _listFinancialSorting.Clear();
                _listFinancialSorting = null;
            }

            if (_listSelectCriteria != null)
            {
                _listSelectCriteria.Clear();
                _listSelectCriteria = null;
            }
            // Bindings are released while the combos still exist, since they are set to null just
            // below.
            txtAccCode.ItemsSource = null;
            cboSorting.ItemsSource = null;
            cboSelectionCriteria.ItemsSource = null;
            cboExchangeBooktype.ItemsSource = null;
            objNotPrfLossFilterCriteria = null;
            // Setting the named-element fields to null only drops this class's references. The
            // elements stay wherever the visual tree holds them.
            LayoutRoot = null;
            layoutControl1 = null;
            layoutGroup1g = null;
            layoutGroup1 = null;
            layoutGroup2 = null;
            layoutGroup3 = null;
            layoutItem1 = null;
            dtTransaction = null;
            butDateSearchClick = null;
            lblEndDate = null;
            dtEndDate = null;
            layoutItem2 = null;
            cboExchangeBooktype = null;
            lcOperatorCriteria = null;
            cboOutputCriteria = null;
            lcSortingBy = null;
            cboSorting = null;
            lcSelectionCriteria = null;
            cboSelectionCriteria = null;
            layoutGroup22 = null;
            navCrudOK = null;
            lytDown = null;
            lygAcctDetails = null;
            lcAcccode = null;
            txtAccCode = null;
            ctxtAccCode = null;
            txtAccName = null;
            lygButtons = null;
            navCrud = null;
            objservice = null;
            strError = null;
            strInnerQuery = null;

        }
    }
}
