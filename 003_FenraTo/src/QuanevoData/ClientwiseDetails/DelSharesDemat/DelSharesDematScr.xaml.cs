using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using Model;
using AppControls;
using FenraTo.CustomControl;
using FenraTo.QueryDataProxy;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using FenraTo.ReportDataProxy;
using System.Reflection;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using FenraTo.Common;
using ButtonType = AppControls.ButtonType;


namespace FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat
{
    /// <summary>
    /// Interaction logic for DelSharesDematScr.xaml
    /// </summary>
    public partial class DelSharesDematScr : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Grouping the screen works in, set from the option code in the constructor and set again
        /// to the same value in BrowseClick. It picks the filter aliases, selection numbers,
        /// labels, lookup template, sorting choices and e-mail wording used throughout.
        /// </summary>
        private FormTypeName FormType { get; set; }
        /// <summary>
        /// Settlement entries from getSettlementDetails, also used as the exchange/book-type
        /// combo's ItemsSource. Entries whose NSelect is true form the current selection, and the
        /// first of them supplies Exchangecode, Booktypecode and Startsettlement for requests.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        /// <summary>
        /// Sorting choices bound to cboSorting; each pairs a display name with a field name.
        /// </summary>
        private List<FinancialSorting> _listFinancialSorting = null;
        /// <summary>
        /// Print control created fresh by ShowPrintWindow, which hands it this screen in its
        /// constructor.
        /// </summary>
        private FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss.NotionalProfitLossClientFile objNotionalProfitLossClientFile = null;
        /// <summary>
        /// Codes returned by getDelSharesClList. RECORDNUMBER on each row is matched against the
        /// pager position, and the e-mail handlers look up the current OOWNCODE here for addresses.
        /// ClearClient swaps in an empty list rather than null.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Rows for the upper grid (grdDelSharesDemat) and for the browse grids. Each data
        /// completion replaces it with a new empty list before decoding, and GridExpander edits its
        /// rows in place.
        /// </summary>
        protected internal List<NotionalProfitLossDerEntity> _listDelSharesDtls = null;
        /// <summary>
        /// Rows for the lower grid on the delivery-position path, decoded from the second result
        /// container.
        /// </summary>
        protected internal List<NotionalProfitLossDerEntity> _listDeliveryPostion = null;
        /// <summary>
        /// Rows for the lower grid (grdDelSharesDtl) on the delivery-shares path, decoded from the
        /// second result container.
        /// </summary>
        protected internal List<DelSharesDematEntity> listDelSharesDemat = null;
        /// <summary>
        /// Shared request state, created in AddDefaultValues and bound as the layout's DataContext.
        /// It is filled step by step with the selected code, filters and selection numbers before
        /// each service call, and the row popups receive the same instance.
        /// </summary>
        protected internal DelSharesDematCriteria objDelSharesDematCriteria = null;
        /// <summary>
        /// Modal print window from ShowPrintWindow; its Closed handler sets this back to null.
        /// </summary>
        public BaseDXWindow dxDelSharePrint = null;
        /// <summary>
        /// Set by BrowseClick and read by the data completion handlers, which then send results to
        /// a browse tab instead of the main grids and reset it. CallDelSharesDtlsForClient has a
        /// parameter of the same name that hides this field inside that method.
        /// </summary>
        private bool IsBrowseClick = false;
        /// <summary>
        /// Browse popup, built anew on every BrowseClick; its grid receives the delivery-shares
        /// results when IsBrowseClick is set.
        /// </summary>
        private SearchBox mSearchBox = null;
        /// <summary>
        /// Temporary column generator, created and disposed inside each using block in
        /// GridColumnGenerator.
        /// </summary>
        private SearchBox generateCol = null;
        /// <summary>
        /// Quanevo service client. Each request method creates a new one here before hooking its
        /// handler, and the handlers detach from whatever instance the field holds when they run.
        /// </summary>
        QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Report service client, replaced by a new instance for each DeliveryPosition or export
        /// request.
        /// </summary>
        MyServiceClient objReport = null;
        /// <summary>
        /// Once true, a code-list completion fills the lookup box and pager instead of loading the
        /// first record or opening the print window. Set by OkClick and by the exchange-wise branch
        /// of ctxtAccCode_LostFocus.
        /// </summary>
        private bool IsOkClick = false;
        private string OperationCriteria = string.Empty;
        /// <summary>
        /// Set by PrintClick, so that a code-list completion arriving while IsOkClick is false
        /// opens the print window.
        /// </summary>
        private bool IsPrintClick = false;
        private string strError = string.Empty;
        /// <summary>
        /// Shared buffer for report headers, overwritten by GetReportHeader, SetReportHeader and
        /// ExcelClick. SetReportHeader returns its old content when none of its branches matches.
        /// </summary>
        private string strReoprtHeader = string.Empty;
        private string lcStr = string.Empty;
        /// <summary>
        /// Receives the helper's two string outputs; both out arguments point at this one field.
        /// </summary>
        private string exch = string.Empty;
        /// <summary>
        /// Settlement number written by FenraTo.Helper.ExchBookSettle; reset to 0 before each call.
        /// </summary>
        private int _settlement = 0;
        private string _sortingField = string.Empty;
        /// <summary>
        /// Accumulator for PrepareExchangeOption, cleared at the start of every call, so its value
        /// only matters as that method's return.
        /// </summary>
        private string strInnerQuery = string.Empty;
        /// <summary>
        /// Column specs for SearchBox.Generate: pipe-separated strings read by position, so entry n
        /// in each string describes column n.
        /// </summary>
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        /// <summary>
        /// Y when the output criteria combo reads PRODUCT LEVEL, otherwise N; set in
        /// CreateBrowseWindow.
        /// </summary>
        private string VisibilityOfProduct = string.Empty;
        /// <summary>
        /// Cell values compared by the two grid focus-sync methods.
        /// </summary>
        string str1 = string.Empty;
        string str2 = string.Empty;
        private string _Title = string.Empty;
        /// <summary>
        /// Option code passed to the constructor; most branches in the class test it against the
        /// six known codes.
        /// </summary>
        public string OptionType = string.Empty;
        /// <summary>
        /// Entries from _listSettlementEntity with NSelect true, recomputed before each use.
        /// CallDelSharesDtlsForClient and PrintClick read its first element, so they need at least
        /// one selected entry.
        /// </summary>
        private List<getSettlementMaster> _listselected = null;
        /// <summary>
        /// Decoded result containers from the last data call: index 0 holds the upper-grid rows and
        /// index 1 the lower-grid rows.
        /// </summary>
        private List<ListContainer> mContainer = null;
        /// <summary>
        /// Rows for the shortcut help grid: label, key and description.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Rows of listClients whose RECORDNUMBER equals the requested position.
        /// </summary>
        private List<getClientlisttable> listPerCounter = null;
        /// <summary>
        /// Combo ItemsSource cast back to its list type to check whether the chosen date is already
        /// covered.
        /// </summary>
        private List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Zip name from the last DeliveryPosition result, sent with ExportDeliveryPositionAsync;
        /// empty until a delivery-position load succeeds.
        /// </summary>
        private string FileName = string.Empty;
        /// <summary>
        /// Transaction popup opened from the upper grid by double-click or F9.
        /// </summary>
        private NotionalTxnPopup objTransactionPopup = null;
        /// <summary>
        /// Add-on service client used to record print, Excel and e-mail actions in the option
        /// history with the option's number.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        SendEmailOptions objSendMailForm = null;
        /// <summary>
        /// Host window for the e-mail form, rebuilt by each export completion.
        /// </summary>
        BaseDXWindow _window = null;

        #endregion

        #region Public Method

        /// <summary>
        /// Sets up the screen for one option code, and the order of steps matters.
        /// InitializeComponent runs before any named control is touched. OptionType and FormType
        /// are set before AddDefaultValues and GridColumnGenerator read them. AddDefaultValues
        /// creates the criteria object that the settlement load and later handlers use.
        /// </summary>
        public DelSharesDematScr(string _FormType)
        {

            // The three delivery-shares codes get the "Delivery Shares + Demat" header; any other
            // code, known or not, gets "Delivery Position".
            if (_FormType.Equals("brClientWise216") || _FormType.Equals("brStockExcha179") || _FormType.Equals("brScripWiseD271"))
                this.TabHeader = "Delivery Shares + Demat - Main Window";
            else
                this.TabHeader = "Delivery Position - Main Window";
            InitializeComponent();
            ShortCutBind();
            // AddDefaultValues and GridColumnGenerator below both read OptionType, so it is set
            // before either runs.
            OptionType = _FormType;
            _CurrActionControl = this.navCrud;
            _CurrActionControl1 = this.navCrudOK;
            // Each known code picks a FormType and report codes for both grid views. An unknown
            // code falls to default, leaving FormType at its default enum value and the report
            // codes unchanged.
            switch (_FormType)
            {
                case "brClientWise216":
                    FormType = FormTypeName.ClientWise;
                    grvwDelSharesDemat.ReportCode = "336";
                    grvwDelSharesDtl.ReportCode = "788";
                    break;
                case "brStockExcha179":
                    FormType = FormTypeName.ExchangeWise;
                    grvwDelSharesDemat.ReportCode = "335";
                    grvwDelSharesDtl.ReportCode = "789";
                    break;
                case "brScripWiseD271":
                    FormType = FormTypeName.ScripWise;
                    grvwDelSharesDemat.ReportCode = "337";
                    grvwDelSharesDtl.ReportCode = "790";
                    break;
                case "brClientWise210":
                    FormType = FormTypeName.ClientWise;
                    grvwDelSharesDemat.ReportCode = "564";
                    grvwDelSharesDtl.ReportCode = "791";
                    break;
                case "brStockExcha176":
                    FormType = FormTypeName.ExchangeWise;
                    grvwDelSharesDemat.ReportCode = "565";
                    grvwDelSharesDtl.ReportCode = "793";
                    break;
                case "brScripWiseD262":
                    FormType = FormTypeName.ScripWise;
                    grvwDelSharesDemat.ReportCode = "566";
                    grvwDelSharesDtl.ReportCode = "792";
                    break;
                default:
                    break;
            }
            // These three codes hide the operator-criteria and sorting items; the
            // delivery-position request built in CallDelSharesDtlsForClient does not read
            // OperatorCriteria.
            if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
            {
                this.lcOperatorCriteria.Visibility = this.lcSortingBy.Visibility = Visibility.Collapsed;
            }
            // Empty lists created up front keep the LINQ queries and Count checks in the handlers
            // from meeting null before the first load completes.
            _listSettlementEntity = new List<getSettlementMaster>();
            listClients = new List<getClientlisttable>();
            _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
            // Creates and binds the criteria object. FormatComboString, run by the settlement
            // completion started at the end of this constructor, writes into it.
            AddDefaultValues();
            GridColumnGenerator();
            ButtonFuncCall();
            // Print, Excel, e-mail, info and pager buttons stay disabled until a data load
            // completes and EnableButtons(true) runs.
            EnableButtons(false);
            // The focus call is queued on the dispatcher, so it runs after the constructor has
            // returned rather than during construction.
            this.Dispatcher.BeginInvoke(delegate
            {
                this.dtTransaction.Focus();
            });
            this.navCrud.EnableButton(ButtonType.Cancel, false);
            // The free-text code box is shown first; OkClick later swaps in the lookup box
            // txtAccCode.
            txtAccCode.Visibility = Visibility.Collapsed;
            ctxtAccCode.Visibility = Visibility.Visible;
            // On a fresh screen the combo has no items yet, so this normally goes straight to
            // CallSettlementDetailsLoad.
            LoadExchangeBookType();
        }

        /// <summary>
        /// Completion for CallSettlementDetails, the date-search path. On success it preselects
        /// entries whose GROUPCODE is in a fixed set, drops segment D entries on scrip-wise
        /// screens, binds the list to the combo and rebuilds the filter strings. On failure it
        /// empties the combo and disables the buttons. Either way the lookup is disabled and the
        /// current code cleared, so a code list loaded for the previous settlement set is not kept.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;
            IsLoading = false;
            try
            {
                // Both the error check and the decode must succeed; the decode writes straight
                // into _listSettlementEntity, replacing the old list.
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity,false, string.Empty, string.Empty))
                {

                    if (_listSettlementEntity.Count > 0)
                        _listSettlementEntity.ForEach(x =>
                        {
                            // Entries with these group codes start selected; all others keep the
                            // NSelect value they were decoded with.
                            if (x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN"
                               || x.GROUPCODE == "NN" || x.GROUPCODE == "AF" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN")
                                x.NSelect = true;
                        });

                    // The segment filter runs after preselection, so an entry with
                    // SEGMENTPERMITTED "D" is removed even if it was marked.
                    if (FormType == FormTypeName.ScripWise)
                    {
                        _listSettlementEntity = _listSettlementEntity.Where(x => x.SEGMENTPERMITTED != "D").ToList();
                    }

                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    // Rebuilds CashString, FoString and ClientAngleSelection from the new
                    // selection, or clears the combo text if nothing is selected.
                    FormatComboString();
                    navCrudOK.EnableButton(ButtonType.OK, true);
                    navCrud.EnableButton(ButtonType.Cancel, true);

                }
                else
                {
                    // Failure clears the combo's items and text, so ValidateControls keeps failing
                    // until a later load succeeds.
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                    EnableButtons(false);
                    navCrudOK.EnableButton(ButtonType.OK, false);
                }
                txtAccCode.IsEnabled = false;
                ClearClient();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion for CallSettlementDetailsLoad, used by the first load and by
        /// LoadExchangeBookType. Unlike the date-search handler, it selects every entry, applies no
        /// segment filter, checks e.Error directly and has no failure branch. On success it also
        /// resets the date picker to now and refocuses it.
        /// </summary>
        void objQuanevo_getSettlementDetailsCompleted1(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted1;
            IsLoading = false;
            try
            {
                if (e.Error == null && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity, false, string.Empty, string.Empty))
                {
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (getSettlementMaster _list in _listSettlementEntity)
                        {
                            // Every returned entry starts selected here.
                            _list.NSelect = true;
                        }
                    }
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    FormatComboString();
                    navCrudOK.EnableButton(ButtonType.OK, true);
                    navCrud.EnableButton(ButtonType.Cancel, true);
                    this.Dispatcher.BeginInvoke(delegate
                    {
                        this.dtTransaction.Focus();
                    });
                    // Resets the picker to the current date and time after each successful load.
                    dtTransaction.DateTime = DateTime.Now;
                }
                // Runs on failure as well; the lookup stays disabled until EnableControls(true)
                // runs in a later completion.
                txtAccCode.IsEnabled = false;
                ClearClient();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion for getDelSharesDematAsync. Controls and buttons are re-enabled and the
        /// headers set before the result is checked, so the screen becomes usable again even on
        /// error; the grids then keep their old rows. On success the first container feeds the
        /// upper grid and the second the lower one. After a browse request, the first container
        /// instead goes to the search box grid in a new tab.
        /// </summary>
        void objQuanevo_getDelSharesDematCompleted(object sender, getDelSharesDematCompletedEventArgs e)
        {
            objQuanevo.getDelSharesDematCompleted -= objQuanevo_getDelSharesDematCompleted;
            EnableControls(true);
            EnableButtons(true);
            IsLoading = false;
            mContainer = null;
            _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
            grvwDelSharesDemat.CustomReportHeader = SetReportHeader();
            grvwDelSharesDtl.CustomReportHeader = SetReportHeader();
            // Both the error check and the container decode must succeed, and mContainer then
            // needs at least two entries because index 1 is read.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                _listDelSharesDtls = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(mContainer[0].ListItem, "");
                listDelSharesDemat = DeCompressor.Execute<List<DelSharesDematEntity>>(mContainer[1].ListItem, "");
                // A browse request shows only the first container's rows; the second is decoded
                // but not displayed.
                if (IsBrowseClick)
                {
                    mSearchBox.GridControl.ItemsSource = _listDelSharesDtls;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    IsBrowseClick = false;
                    // The tab title is built from the base control's TitleHint.
                    base.AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                }
                else
                {
                    grdDelSharesDemat.ItemsSource = _listDelSharesDtls;
                    grdDelSharesDtl.ItemsSource = listDelSharesDemat;
                }
            }
        }

        /// <summary>
        /// Completion for getDelSharesClListAsync, shared by OkClick, PrintClick and the free-text
        /// code box. After re-enabling input and clearing the upper grid, it takes one of three
        /// routes. After OK it fills the lookup and sets the pager total. On a print request it
        /// opens the print window. Otherwise it shows the first row's name and loads record 1. An
        /// empty or failed result clears the code and shows a message.
        /// </summary>
        void objQuanevo_getDelSharesClListCompleted(object sender, getDelSharesClListCompletedEventArgs e)
        {
            objQuanevo.getDelSharesClListCompleted -= objQuanevo_getDelSharesClListCompleted;
            try
            {
                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.OK, true);
                // The upper grid is emptied before the result is checked, so rows for the previous
                // code do not stay visible beside the new list.
                grdDelSharesDemat.ItemsSource = this._listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, false, string.Empty, string.Empty))
                {
                    if (listClients.Count > 0)
                    {
                        if (IsOkClick)
                        {
                            // Example: a result of three rows fills the lookup with three codes
                            // and sets TotalCount to 3; no row data is requested here.
                            txtAccCode.ItemsSource = listClients;
                            this.navCrud.TotalCount = listClients.Count;
                        }
                        else
                        {
                            if (IsPrintClick)
                            {
                                ShowPrintWindow();
                            }
                            else
                            {
                                // Shows the first row's name. SetControlAccCounter(1) then looks
                                // up the row whose RECORDNUMBER is 1 and loads its data through
                                // RefreshClick.
                                txtAccName.Text = listClients[0].FIBSACCT;
                                SetControlAccCounter(1);
                            }
                        }
                    }
                    else
                    {
                        // An empty list disables the action buttons and clears the selected code
                        // before the message is shown.
                        EnableButtons(false);
                        ClearClient();
                        MessageHelper.Show("No record found for selected settlement.", "No Data", dtTransaction);
                        return;
                    }
                }
                else
                {
                    EnableButtons(false);
                    ClearClient();
                    MessageHelper.Show("No record found for selected settlement.", "No Data", dtTransaction);
                    return;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when the e-mail form reports OK; only an OK answer to the confirmation moves focus
        /// back to the code lookup.
        /// </summary>
        void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            ErrorWindow.Result _result = MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent");
            if (_result == ErrorWindow.Result.OK)
            {
                txtAccCode.Focus();
            }
            else
            {
                return;
            }
        }

        /// <summary>
        /// Completion for ExportDelSharesRptAsync. e.Result is used as the attachment path, and the
        /// report code, category and subject follow FormType. The To, Cc and Bcc addresses come
        /// from the listClients row whose OOWNCODE matches the current code, with empty strings
        /// turned into null. The e-mail form then opens in a modal window.
        /// </summary>
        void objReport_ExportDelSharesRptCompleted(object sender, ExportDelSharesRptCompletedEventArgs e)
        {
            objReport.ExportDelSharesRptCompleted -= objReport_ExportDelSharesRptCompleted;
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    EmailParameter _objEmail = new EmailParameter();
                    _objEmail.AttachmentPath = e.Result;
                    _objEmail.ReportCode = "RPT-000028";
                    _objEmail.ClientCode = objDelSharesDematCriteria.OOWNCODE;
                    _objEmail.TransactionDate = objDelSharesDematCriteria.TransactionDate;
                    if (FormType == FormTypeName.ClientWise)
                    {
                        _objEmail.Category = "CDELSHARE";
                        _objEmail.Subject = string.Format("CLIENT WISE DELIVERY + SHARES COMPARISON : {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    else if (FormType == FormTypeName.ExchangeWise)
                    {
                        _objEmail.Category = "EXDELSHARE";
                        _objEmail.Subject = string.Format("STOCK EXCHANGE WISE DELIVERY + SHARES COMPARISON: {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    else if (FormType == FormTypeName.ScripWise)
                    {
                        _objEmail.Category = "SDELSHARE";
                        _objEmail.Subject = string.Format("SCRIP WISE DELIVERY + SHARES COMPARISON: {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    // First() needs the current code to be in listClients; if it is not, the
                    // exception is caught below and logged, and no window opens.
                    var _clientMail = listClients.Where(p => p.OOWNCODE.Equals(objDelSharesDematCriteria.OOWNCODE)).First();
                    _objEmail.ToAddress = _clientMail.TOMailAddress != string.Empty ? _clientMail.TOMailAddress : null;
                    _objEmail.CcAddress = _clientMail.CCMailAddress != string.Empty ? _clientMail.CCMailAddress : null;
                    _objEmail.BccAddress = _clientMail.BCCMailAddress != string.Empty ? _clientMail.BCCMailAddress : null;
                    _window = new BaseDXWindow()
                    {
                       
                        VerticalAlignment = VerticalAlignment.Center,
                        HorizontalAlignment = HorizontalAlignment.Center,
                        Title = "Send Email"
                    };
                    objSendMailForm = new SendEmailOptions(_objEmail,_window);
                    _window.Content = objSendMailForm;
                    _window.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Reloads settlement entries only when needed. It always reloads when the combo has no
        /// ItemsSource. Otherwise it reloads when the loaded list has no entry dated on the
        /// picker's date with group NM, NN or RN. For example, entries loaded for one day with the
        /// picker moved to a later day that has no such entry give a count of 0 and a reload. A
        /// list with no entries at all triggers nothing.
        /// </summary>
        public void LoadExchangeBookType()
        {
            IsLoading = true;
            if (cboExchangeBooktype.ItemsSource != null)
            {
                _ListFilled = (List<getSettlementMaster>)(cboExchangeBooktype.ItemsSource);
                if (_ListFilled.Count > 0)
                {
                    // The picker's time of day is dropped before OP_DATE is compared with it.
                    int _countSet = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) &&
                                                                                  (p.GROUPCODE == "NM" ||
                                                                                  p.GROUPCODE == "NN" ||
                                                                                  p.GROUPCODE == "RN")).Count();

                    if (_countSet == 0)
                        CallSettlementDetailsLoad();

                }
            }
            else
                CallSettlementDetailsLoad();
        }

        /// <summary>
        /// Starts the settlement load that selects every entry. It sends the same request as
        /// CallSettlementDetails and differs only in the completion handler it hooks.
        /// </summary>
        private void CallSettlementDetailsLoad()
        {
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += objQuanevo_getSettlementDetailsCompleted1;
                // The picker's date is the only argument that varies between calls.
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0,dtTransaction.DateTime,"", false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the row data for the current code. The parameter hides the IsBrowseClick field,
        /// and the completion handlers read the field as set by BrowseClick. In browse mode both
        /// code filters are cleared, so the request carries no code filter; otherwise the current
        /// code becomes ScripFilter on scrip-wise screens and ClientFilter elsewhere. The method
        /// then fills exchange fields and per-alias filters from the selection. It sends
        /// DeliveryPosition for the three delivery-position codes, and getDelSharesDemat otherwise,
        /// with selection numbers chosen by FormType and OperatorCriteria.
        /// </summary>
        private void CallDelSharesDtlsForClient(bool IsBrowseClick = false)
        {
            EnableControls(false);
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            if (IsBrowseClick)
            {
                objDelSharesDematCriteria.ClientFilter = string.Empty;
                objDelSharesDematCriteria.ScripFilter = string.Empty;
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
            else
            {
                // A null code stops here with a message; an empty string, as ClearClient leaves
                // it, passes this check.
                if (objDelSharesDematCriteria.OOWNCODE != null)
                {
                    if (FormType == FormTypeName.ScripWise)
                    {
                        objDelSharesDematCriteria.ClientFilter = string.Empty;
                        objDelSharesDematCriteria.ScripFilter = objDelSharesDematCriteria.OOWNCODE;
                    }
                    else
                    {
                        objDelSharesDematCriteria.ScripFilter = string.Empty;
                        objDelSharesDematCriteria.ClientFilter = objDelSharesDematCriteria.OOWNCODE;
                    }
                    IsLoading = true;
                }
                else
                {
                    MessageHelper.Show("No Client selected.");
                    return;
                }
            }
            // Needs at least one selected entry; with none, reading index 0 throws
            // ArgumentOutOfRangeException.
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            objDelSharesDematCriteria.ExchAngleSelection = 23;
            objDelSharesDematCriteria.Exchangecode = Convert.ToString(_listselected[0].EXCHCODE);
            objDelSharesDematCriteria.Booktypecode = Convert.ToString(_listselected[0].GROUPCODE);
            objDelSharesDematCriteria.Startsettlement = Convert.ToInt32(_listselected[0].VALLAN);
            // Each filter comes from PrepareExchangeOption with its own alias. Only Nodeliv uses
            // the Exchange/Booktype column names; the rest use Exchcode/Egroup. The exchange-side
            // Sauda filter uses the alias exSauda.
            objDelSharesDematCriteria.NodelivFilter = PrepareExchangeOption("Nodeliv");
            objDelSharesDematCriteria.ExchNodelivFilter = PrepareExchangeOption("Nodeliv");
            objDelSharesDematCriteria.ShrinoutFilter = PrepareExchangeOption("shrinout");
            objDelSharesDematCriteria.ExchShrinoutFilter = PrepareExchangeOption("shrinout");
            objDelSharesDematCriteria.DematFilter = PrepareExchangeOption("Demat");
            objDelSharesDematCriteria.ExchDematFilter = PrepareExchangeOption("Demat");
            objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("Sauda");
            objDelSharesDematCriteria.ExchSaudaFilter = PrepareExchangeOption("exSauda");
            IsLoading = true;
            // Delivery-position path: exchange-wise screens rebuild SaudaFilter with the ExSauda
            // alias before the report call.
            if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
            {
                if (FormType.Equals(FormTypeName.ExchangeWise))
                {
                    objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("ExSauda");
                }
                objReport = ServiceFactory.CreateMyReportsClient();
                objReport.DeliveryPositionCompleted += objReport_DeliveryPositionCompleted;
                // The report call takes the filters as separate positional arguments plus
                // OptionType; its completion is objReport_DeliveryPositionCompleted.
                objReport.DeliveryPositionAsync(objDelSharesDematCriteria.DematFilter, objDelSharesDematCriteria.ClientFilter,
                                               objDelSharesDematCriteria.ScripFilter, string.Empty, string.Empty, objDelSharesDematCriteria.NodelivFilter, objDelSharesDematCriteria.ShrinoutFilter,
                                                objDelSharesDematCriteria.DematFilter, objDelSharesDematCriteria.SaudaFilter,
                                               OptionType, string.Empty,
                                               string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty,null);
            }
            else
            {
                // Client and scrip screens send AngleSelection 22 with DematAngleselection 5 for
                // "Product Level", and 21 with 6 otherwise. The exchange branch below sends 23/5
                // or 24/6.
                if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.ScripWise)
                {
                    if (objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                    {
                        objDelSharesDematCriteria.AngleSelection = 22;
                        objDelSharesDematCriteria.DematAngleselection = 5;
                    }
                    else
                    {
                        objDelSharesDematCriteria.AngleSelection = 21;
                        objDelSharesDematCriteria.DematAngleselection = 6;
                    }
                    objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("Sauda");
                    objQuanevo.getDelSharesDematCompleted += objQuanevo_getDelSharesDematCompleted;
                    objQuanevo.getDelSharesDematAsync(objDelSharesDematCriteria, null);
                }
                else
                {
                    if (objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                    {
                        objDelSharesDematCriteria.AngleSelection = 23;
                        objDelSharesDematCriteria.DematAngleselection = 5;
                    }
                    else
                    {
                        objDelSharesDematCriteria.AngleSelection = 24;
                        objDelSharesDematCriteria.DematAngleselection = 6;
                    }
                    // This runs after the OperatorCriteria choice, so brStockExcha179 sends
                    // DematAngleselection 7 whatever OperatorCriteria holds.
                    if (FormType == FormTypeName.ExchangeWise && OptionType.Equals("brStockExcha179"))
                        objDelSharesDematCriteria.DematAngleselection = 7;
                    objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("exSauda");
                    objQuanevo.getDelSharesDematCompleted += objQuanevo_getDelSharesDematCompleted;
                    objQuanevo.getDelSharesDematAsync(objDelSharesDematCriteria, null);
                }
            }
        }

        /// <summary>
        /// Completion for DeliveryPosition. Like the Quanevo handler, it re-enables input first,
        /// but it sets the headers only on success and keeps the zip name for a later e-mail
        /// export. The first container feeds the upper grid and the second the lower one. After a
        /// browse request, both go into a new BrowseDeliveryPosition tab with top and bottom grids.
        /// </summary>
        void objReport_DeliveryPositionCompleted(object sender, DeliveryPositionCompletedEventArgs e)
        {
            objReport.DeliveryPositionCompleted -= objReport_DeliveryPositionCompleted;
            EnableControls(true);
            EnableButtons(true);
            IsLoading = false;
            mContainer = null;
            _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                grvwDelSharesDemat.CustomReportHeader = SetReportHeader();
                grvwDelSharesDtl.CustomReportHeader = SetReportHeader();
                // EmailClick passes this name to ExportDeliveryPositionAsync.
                FileName = e.Result.ZipName;
                _listDelSharesDtls = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(mContainer[0].ListItem, "");
                _listDeliveryPostion = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(mContainer[1].ListItem, "");
                if (IsBrowseClick)
                {
                    BrowseDeliveryPosition _objDeliveryBrowse = new BrowseDeliveryPosition();
                    _objDeliveryBrowse.grdTop.ItemsSource = _listDelSharesDtls;
                    _objDeliveryBrowse.grdBottom.ItemsSource = _listDeliveryPostion;
                    IsBrowseClick = false;
                    base.AddTabItem(_objDeliveryBrowse, string.Format("{0} - Browse Window", TitleHint));
                    _objDeliveryBrowse = null;
                }
                else
                {
                    grdDelSharesDemat.ItemsSource = _listDelSharesDtls;
                    grdDelSharesDtl.ItemsSource = _listDeliveryPostion;
                }
            }
        }

        /// <summary>
        /// Records the e-mail action in the option history with the option number, the transaction
        /// date as dd/MM/yy and the current code. It then asks the report service for an export:
        /// ExportDeliveryPosition with the last zip name for the delivery-position codes, and
        /// ExportDelSharesRpt for the rest. The completion handlers build and show the e-mail form.
        /// </summary>
        private void EmailClick()
        {

            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                switch (OptionType)
                {
                    case "brClientWise210":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Client wise details - Delivery Information - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Client Code-" + objDelSharesDematCriteria.OOWNCODE, 210, null);
                        break;
                    case "brStockExcha176":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Stock Exchange Details  - Delivery Information - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Stock Exchange Code-" + objDelSharesDematCriteria.OOWNCODE, 176, null);
                        break;
                    case "brScripWiseD262":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Delivery Position - Securities Firm - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Scrip Code-" + objDelSharesDematCriteria.OOWNCODE, 262, null);
                        break;
                    case "brClientWise216":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "CLIENT WISE DETAILS - Delivery + Shares Details - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Client Code-" + objDelSharesDematCriteria.OOWNCODE, 216, null);
                        break;
                    case "brStockExcha179":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "STOCK EXCHANGE DETAILS - Delivery + Shares Details - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Stock Exchange Code-" + objDelSharesDematCriteria.OOWNCODE, 179, null);
                        break;
                    case "brScripWiseD271":
                        mOptionHistory.OptionHistoryAsync("QuanevoData", "SCRIP WISE DETAILS - Delivery + Shares Details - Email Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Scrip Code-" + objDelSharesDematCriteria.OOWNCODE, 271, null);
                        break;
                    default:
                        break;
                }
                // IsLoading is set after the history call is queued; the export completion clears
                // it.
                IsLoading = true;
                objReport = ServiceFactory.CreateMyReportsClient();
                if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
                {
                    objReport.ExportDeliveryPositionCompleted += objReport_ExportDeliveryPositionCompleted;
                    objReport.ExportDeliveryPositionAsync(objDelSharesDematCriteria, FileName, null);
                }
                else
                {
                    objReport.ExportDelSharesRptCompleted += objReport_ExportDelSharesRptCompleted;
                    objReport.ExportDelSharesRptAsync(objDelSharesDematCriteria, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion for ExportDeliveryPositionAsync. It builds the e-mail like the
        /// delivery-shares export, but with report code RPT-000029 and its own categories and
        /// subjects. The form opens in a fixed-size, centred window whose action control is the
        /// form's navCrud.
        /// </summary>
        void objReport_ExportDeliveryPositionCompleted(object sender, FenraTo.ReportDataProxy.ExportDeliveryPositionCompletedEventArgs e)
        {
            objReport.ExportDelSharesRptCompleted -= objReport_ExportDelSharesRptCompleted;
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {

                    // The attachment path, report code, code and date are set in the initializer;
                    // category and subject follow below by FormType.
                    EmailParameter _objEmail = new EmailParameter
                    {
                        AttachmentPath = e.Result,
                        ReportCode = "RPT-000029",
                        ClientCode = objDelSharesDematCriteria.OOWNCODE,
                        TransactionDate = objDelSharesDematCriteria.TransactionDate

                    };

                    if (FormType == FormTypeName.ClientWise)
                    {
                        _objEmail.Category = "CLDP";
                        _objEmail.Subject = string.Format("CLIENT WISE DELIVERY POSITION : {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    else if (FormType == FormTypeName.ExchangeWise)
                    {
                        _objEmail.Category = "SCDP";
                        _objEmail.Subject = string.Format("STOCK EXCHANGE WISE DELIVERY POSITION: {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    else if (FormType == FormTypeName.ScripWise)
                    {
                        _objEmail.Category = "EXDP";
                        _objEmail.Subject = string.Format("SCRIP WISE DELIVERY POSITION: {0} ", objDelSharesDematCriteria.OOWNCODE);
                    }
                    // As in the other export handler, the current code must be present in
                    // listClients, or the exception is logged and no window opens.
                    var _clientMail = listClients.Where(p => p.OOWNCODE.Equals(objDelSharesDematCriteria.OOWNCODE)).First();
                    _objEmail.ToAddress = _clientMail.TOMailAddress != string.Empty ? _clientMail.TOMailAddress : null;
                    _objEmail.CcAddress = _clientMail.CCMailAddress != string.Empty ? _clientMail.CCMailAddress : null;
                    _objEmail.BccAddress = _clientMail.BCCMailAddress != string.Empty ? _clientMail.BCCMailAddress : null;
                    _window = new BaseDXWindow()
                    {
                        IsSizable = false,
                        KeepPosition = false,
                        VerticalAlignment = VerticalAlignment.Center,
                        HorizontalAlignment = HorizontalAlignment.Center,
                        AnimationType = AppControls.WindowAnimationType.Scale,
                        Title = "Send Email"
                    };
                    objSendMailForm = new SendEmailOptions(_objEmail,_window);
                    _window._CurrActionControl = objSendMailForm.navCrud;
                    _window.Content = objSendMailForm;
                    _window.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the sorting and output-criteria combos and adapts labels and the lookup template
        /// to FormType. It then creates the criteria object with its defaults and sets the date
        /// picker. FormType must already be set, which the constructor does before calling this.
        /// </summary>
        private void AddDefaultValues()
        {
            _listFinancialSorting = new List<FinancialSorting>();
            _listFinancialSorting.Add(new FinancialSorting()
            {
                SortingBy = "Alphabetical",
                SortingField = "FIBSACCT"
            });
            _listFinancialSorting.Add(new FinancialSorting()
            {
                SortingBy = "Codewise",
                SortingField = "OOWNCODE"
            });
            // Branchwise sorting is offered only on client-wise and exchange-wise screens;
            // scrip-wise screens also hide the sorting item below.
            if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.ExchangeWise)
                _listFinancialSorting.Add(new FinancialSorting()
                {
                    SortingBy = "Branchwise",
                    SortingField = "BRCODE"
                });
            cboSorting.ItemsSource = _listFinancialSorting;
            cboOutputCriteria.ItemsSource = new OutputCriteriaList();
            // Exchange-wise screens relabel the code box and switch the lookup to the
            // stock-exchange template, and scrip-wise screens do the same for scrips. Client-wise
            // screens keep the default labels with a wider popup.
            if (FormType == FormTypeName.ExchangeWise)
            {
                lcOperatorCriteria.Visibility = Visibility.Collapsed;
                this.lcAcccode.Label = "Stock Exchange Code";
                this.txtAccName.NullText = "Stock Exchange Name";
                this.txtAccCode.ShowTemplate = MyLookUp.TemplateList.StockExchange;
                txtAccCode.PopupMaxWidth = 450d;
            }
            else if (FormType == FormTypeName.ScripWise)
            {
                lcSortingBy.Visibility = Visibility.Collapsed;
                this.lcAcccode.Label = "Scrip Code";
                this.txtAccName.NullText = "Scrip Name";
                txtAccCode.ShowTemplate = MyLookUp.TemplateList.ScripMaster;
                txtAccCode.PopupMaxWidth = 430d;
            }
            else if (FormType == FormTypeName.ClientWise)
                txtAccCode.PopupMaxWidth = 750d;
            // The chained assignment makes the field and the layout's DataContext the same object,
            // so bound inputs write straight into the criteria that requests send. TransactionDate
            // is parsed from CurrentCompany.sysDate with the exact pattern dd/MM/yyyy, and any
            // other shape throws FormatException here.
            LayoutRoot.DataContext = objDelSharesDematCriteria = new DelSharesDematCriteria
            {
                FirmFilter = CurrentCompany.Firmnumber,
                Datasessionid = 0,
                Backend = "Oracle",
                Onlymismatch = 0,
                ShortageCriteria = "BOTH",
                Mainstring = string.Empty,
                Substring = string.Empty,
                TransactionDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                FormType = FormType,
                FileName = "CLSPSEL",
                ReportType = "File",
                SortingBy = "FIBSACCT",
                OperatorCriteria = "Product Level",
                PageSkipPerClient = 0,
                Option = OptionType
            };
            // The next assignment replaces this one: EditValue ends as today's date at midnight,
            // produced by formatting and re-parsing it as dd/MM/yyyy.
            dtTransaction.DateTime = System.DateTime.Now;
            dtTransaction.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Focus is queued on the dispatcher, as in the constructor, so it runs after the
            // current work finishes.
            this.Dispatcher.BeginInvoke(delegate { dtTransaction.Focus(); });
        }

        /// <summary>
        /// Connects the browse-bar and OK-bar callbacks to this screen's methods; each callback
        /// runs its action and reports true.
        /// </summary>
        private void ButtonFuncCall()
        {
            this.navCrud.BrowseFunc = () => { BrowseClick(); return true; };
            this.navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            this.navCrud.PrintFunc = () => { PrintClick(); return true; };
            this.navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            this.navCrud.SendMailFunc = () => { EmailClick(); return true; };
            this.navCrudOK.OkFunc = () => { OkClick(); return true; }; ;
            this.navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the shortcut help rows (action, key, description) and hands them to the
        /// ShortcutKeyInfo grid.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Client Wise Zoom", STr2 = "F9", STr3 = "Grid Dbl click + Zooming Opt" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Validates the combo, then loads data for the current code. On a validation error it
        /// re-enables input and OK, and returns focus to the date picker once the message is
        /// acknowledged with OK.
        /// </summary>
        private void RefreshClick()
        {
            strError = ValidateControls();
            if (strError == string.Empty)
            {
                CallDelSharesDtlsForClient();
            }
            else
            {
                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.OK, true);
                ErrorWindow.Result _result = MessageHelper.Show(strError, "Invalid Data");
                if (_result == ErrorWindow.Result.OK)
                    dtTransaction.Focus();
            }
        }

        /// <summary>
        /// Builds a delivery-shares report header as "|"-separated segments from the financial year
        /// and the criteria's name, code and transaction date. With _TypeName "Scrip" it yields
        /// "Scrip Wise Delivery + Shares Comparison for the Financial Year : &lt;year&gt; |Scrip
        /// Name : &lt;name&gt; |Scrip Code : &lt;code&gt; |Date : &lt;dd/MM/yyyy&gt;|".
        /// </summary>
        private string GetReportHeader(string _TypeName)
        {
            strReoprtHeader = string.Empty;
            strReoprtHeader = string.Format("{0} Wise Delivery + Shares Comparison for the Financial Year : {1} |", _TypeName, CurrentCompany.FinancialYear);
            strReoprtHeader += string.Format("{0} Name : {1} |", _TypeName, objDelSharesDematCriteria.FIBSACCT);
            strReoprtHeader += string.Format("{0} Code : {1} |", _TypeName, objDelSharesDematCriteria.OOWNCODE);
            strReoprtHeader += string.Format("Date : {0}|", objDelSharesDematCriteria.TransactionDate.ToString("dd/MM/yyyy"));
            return strReoprtHeader;
        }

        /// <summary>
        /// Exports to Excel after recording the action in the option history. Delivery-position
        /// codes write both grids to one workbook named DeliveryPosition, with sheets Demat and
        /// DeliveryPosition. The other codes export only the upper grid as DelShareDemat, with the
        /// header from SetReportHeader. Errors are logged in the first branch and shown as a
        /// message in the second.
        /// </summary>
        private void ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            if (OptionType == "brClientWise210" || OptionType == "brStockExcha176" || OptionType == "brScripWiseD262")
            {
                try
                {

                    switch (OptionType)
                    {
                        case "brClientWise210":
                            mOptionHistory.OptionHistoryAsync("QuanevoData", "Client wise details - Delivery Information - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Client Code-" + objDelSharesDematCriteria.OOWNCODE, 210, null);
                            break;
                        case "brStockExcha176":
                            mOptionHistory.OptionHistoryAsync("QuanevoData", "Stock Exchange Details  - Delivery Information - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Stock Exchange Code-" + objDelSharesDematCriteria.OOWNCODE, 176, null);
                            break;
                        case "brScripWiseD262":
                            mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Delivery Position - Securities Firm - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Scrip Code-" + objDelSharesDematCriteria.OOWNCODE, 262, null);
                            break;
                        default:
                            break;
                    }
                    var exportFileName = string.Empty;
                    List<GridControl> lstgrids = new List<GridControl>();
                    List<string> listSheetNames = new List<string>();
                    lstgrids.Add(grdDelSharesDemat);
                    listSheetNames.Add("Demat");
                    lstgrids.Add(grdDelSharesDtl);
                    listSheetNames.Add("DeliveryPosition");
                    string _excelHeader = string.Format("Delivery Position for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    // Semicolons between combo entries are padded, so "E1-AB-101;E2-CD-102" prints
                    // as "E1-AB-101 ; E2-CD-102".
                    _excelHeader += "Exchange-BookType-Settlement : " + cboExchangeBooktype.Text.Replace(";", " ; ");
                    TalteTra.ExportToExcel.ExportDataGrids(lstgrids, "DeliveryPosition", listSheetNames, _excelHeader, CurrentCompany.Telnofen, string.Empty,
                    string.Empty, AppResources.XLVersion);
                    lstgrids = null;
                    listSheetNames = null;
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
            else
            {
                try
                    {
                        switch (OptionType)
                        {
                            case "brClientWise216":
                                mOptionHistory.OptionHistoryAsync("QuanevoData", "CLIENT WISE DETAILS - Delivery + Shares Details - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Client Code-" + objDelSharesDematCriteria.OOWNCODE, 216, null);
                                break;
                            case "brStockExcha179":
                                mOptionHistory.OptionHistoryAsync("QuanevoData", "STOCK EXCHANGE DETAILS - Delivery + Shares Details - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Stock Exchange Code-" + objDelSharesDematCriteria.OOWNCODE, 179, null);
                                break;
                            case "brScripWiseD271":
                                mOptionHistory.OptionHistoryAsync("QuanevoData", "SCRIP WISE DETAILS - Delivery + Shares Details - Excel Click,Tran.DT.: " + Convert.ToDateTime(objDelSharesDematCriteria.TransactionDate).ToString("dd/MM/yy") + " Scrip Code-" + objDelSharesDematCriteria.OOWNCODE, 271, null);
                                break;
                            default:
                                break;
                        }
                        strReoprtHeader = string.Empty;
                        strReoprtHeader = SetReportHeader();
                        // Appends the padded combo text to the per-FormType header from
                        // SetReportHeader.
                        strReoprtHeader += "Exchange-BookType-Settlement : " + cboExchangeBooktype.Text.Replace(";", " ; ");
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdDelSharesDemat, "DelShareDemat",
                                       "DelShareDemat", strReoprtHeader, CurrentCompany.Telnofen, "ScripName|StrikePrice", "Cyan|Yellow", AppResources.XLVersion,
                                       0);
                        // The shared header buffer is emptied after the export so the next header
                        // starts clean.
                        strReoprtHeader = string.Empty;
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message);
                    }
            }
        }

        /// <summary>
        /// Returns the header for grids and exports. Delivery-position codes get the fixed title
        /// plus the padded combo text. The others get GetReportHeader with Client, Stock Exchange
        /// or Scrip according to FormType. If FormType matches none of the three, the previous
        /// content of strReoprtHeader is returned.
        /// </summary>
        private string SetReportHeader()
        {
            if (OptionType == "brClientWise210" || OptionType == "brStockExcha176" || OptionType == "brScripWiseD262")
            {
                strReoprtHeader = string.Format("Delivery Position for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                strReoprtHeader += "Exchange-BookType-Settlement : " + cboExchangeBooktype.Text.Replace(";", " ; ");
            }
            else
            {
                if (FormType == FormTypeName.ClientWise)
                    strReoprtHeader = GetReportHeader("Client");
                else if (FormType == FormTypeName.ExchangeWise)
                    strReoprtHeader = GetReportHeader("Stock Exchange");
                else if (FormType == FormTypeName.ScripWise)
                    strReoprtHeader = GetReportHeader("Scrip");
            }
            return strReoprtHeader;
        }

        /// <summary>
        /// Returns an empty string when the combo holds text and a message otherwise; callers test
        /// for string.Empty, and the combo text is the only thing checked.
        /// </summary>
        private string ValidateControls()
        {
            strError = string.Empty;
            if (cboExchangeBooktype.Text == string.Empty)
                strError = "Exchange BookType cannot be blank.";
            return strError;
        }

        /// <summary>
        /// Handles OK: swaps in the lookup box and marks OK as clicked. When at least one
        /// settlement entry is selected, it also disables input and requests the code list. Empty
        /// combo text only produces a message. Text with no selected entry leaves the screen
        /// unchanged apart from the box swap and the flag.
        /// </summary>
        private void OkClick()
        {
            try
            {
                if (!string.IsNullOrEmpty(cboExchangeBooktype.Text))
                {
                    txtAccCode.Visibility = Visibility.Visible;
                    ctxtAccCode.Visibility = Visibility.Collapsed;
                    IsOkClick = true;
                    _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();

                    if (_listselected.Count > 0)
                    {
                        EnableControls(false);
                        exch = string.Empty;
                        _settlement = 0;
                        FenraTo.Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement,"");
                        getClientList();
                    }

                }
                else
                {
                    MessageHelper.Show("Exchange / Booktype can not be left Empty.", "Invalid Data", cboExchangeBooktype);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Requests the code list for the current selection. Client-wise and scrip-wise screens
        /// build CashString with alias Sauda, and exchange-wise screens with ExSauda. Each branch
        /// builds FoString with Demat and sets ClientAngleSelection to 17, 16 or 20. OK stays
        /// disabled until the completion handler turns it back on.
        /// </summary>
        private void getClientList()
        {
            strError = ValidateControls();
            if (strError == string.Empty)
            {
                IsLoading = true;
                navCrudOK.EnableButton(ButtonType.OK, false);
                if (FormType == FormTypeName.ClientWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 17;
                }
                else if (FormType == FormTypeName.ExchangeWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("ExSauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 16;
                }
                else if (FormType == FormTypeName.ScripWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 20;
                }
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getDelSharesClListCompleted += objQuanevo_getDelSharesClListCompleted;
                objQuanevo.getDelSharesClListAsync(objDelSharesDematCriteria.ClientAngleSelection, objDelSharesDematCriteria.SortingBy,
                                                 objDelSharesDematCriteria.CashString,
                                                 objDelSharesDematCriteria.FoString,
                                                 objDelSharesDematCriteria.tdPoadate,
                                                 null);
            }
            else
            {
                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.OK, true);
                ErrorWindow.Result _result = MessageHelper.Show(strError, "Invalid Data");
                if (_result == ErrorWindow.Result.OK)
                    dtTransaction.Focus();
            }
        }

        /// <summary>
        /// Clears the selected code: disables the lookup, gives it a new empty list, blanks the
        /// code and name in the criteria and empties the upper grid. The lower grid keeps its rows.
        /// </summary>
        private void ClearClient()
        {
            txtAccCode.IsEnabled = false;
            txtAccCode.ItemsSource = this.listClients = new List<getClientlisttable>();
            objDelSharesDematCriteria.OOWNCODE = objDelSharesDematCriteria.FIBSACCT = string.Empty;
            grdDelSharesDemat.ItemsSource = _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
            this.Dispatcher.BeginInvoke(delegate
            {
                dtTransaction.Focus();
            });

        }

        /// <summary>
        /// Loads the record at a pager position, matching the position against RECORDNUMBER rather
        /// than the list index. For position 3, the row with RECORDNUMBER 3 is copied into the
        /// criteria and RefreshClick loads it. No match, or a null or empty list, does nothing.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            if (listClients != null)
                if (listClients.Count > 0)
                {
                    listPerCounter = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                    if (listPerCounter.Count > 0)
                    {
                        SetClientcode(listPerCounter[0]);
                        RefreshClick();
                    }
                }
        }

        /// <summary>
        /// Copies the row's code and name into the criteria; a null row throws here.
        /// </summary>
        private void SetClientcode(getClientlisttable PerClientCode)
        {
            objDelSharesDematCriteria.OOWNCODE = PerClientCode.OOWNCODE;
            objDelSharesDematCriteria.FIBSACCT = PerClientCode.FIBSACCT;
        }

        /// <summary>
        /// Returns "OOWNCODE" when the sorting combo shows no text, otherwise the combo's EditValue
        /// as a string, and keeps the result in _sortingField.
        /// </summary>
        private string PrepareSortingOption()
        {
            _sortingField = Convert.ToString(cboSorting.Text) == string.Empty ? "OOWNCODE" : Convert.ToString(cboSorting.EditValue);
            return _sortingField;
        }

        /// <summary>
        /// Builds an SQL-style filter from the combo text. The text is split on ';' into entries,
        /// and each entry on '-' into exchange, book type and settlement. Entries with fewer than
        /// two parts, with book type FU, YF, YE or FB, or rejected by SettlementCondition add
        /// nothing. Kept entries are joined with "or", the final "or" is cut and the whole is
        /// wrapped in " and (…) ". Example: "E1-AB-101;E2-FU-7" with alias Sauda on a client-wise
        /// screen gives " and ( ( Sauda.Exchcode = 'E1' and Sauda.Egroup = 'AB' and Sauda.Vallan =
        /// 101 ) ) ". No kept entry gives an empty string.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;
            string[] exchange = null;
            string[] srtBooktype = null;
            exchange = cboExchangeBooktype.Text.Split(';');
            if (exchange.Length > 0)
            {
                foreach (string exc in exchange)
                {
                    srtBooktype = exc.Split('-');
                    if (srtBooktype.Length > 1)
                    {
                        // On client-wise and scrip-wise screens the alias is compared upper-cased,
                        // so Sauda and sauda take the same branch, but the alias is inserted into
                        // the text as written.
                        if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.ScripWise)
                        {
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (srtBooktype[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & srtBooktype[1].Trim().ToUpperInvariant() != "YF" &
                                    srtBooktype[1].Trim().ToUpperInvariant() != "YE" & srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                            else if (_Alias.ToUpperInvariant() == "NODELIV")
                            {
                                // Nodeliv filters name their columns Exchange and Booktype; every
                                // other alias uses Exchcode and Egroup, and the settlement column
                                // is Vallan in all of them.
                                if (srtBooktype[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & srtBooktype[1].Trim().ToUpperInvariant() != "YF" &
                                 srtBooktype[1].Trim().ToUpperInvariant() != "YE" & srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                            else
                            {
                                // Any alias other than SAUDA and NODELIV, such as Demat, shrinout
                                // or exSauda, lands here and gets the same Exchcode/Egroup/Vallan
                                // form as Sauda.
                                if (srtBooktype[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & srtBooktype[1].Trim().ToUpperInvariant() != "YF" &
                                  srtBooktype[1].Trim().ToUpperInvariant() != "YE" & srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                        }
                        else if (FormType == FormTypeName.ExchangeWise)
                        {
                            // On exchange-wise screens, EXSAUDA and every other alias except
                            // NODELIV produce the same Exchcode/Egroup/Vallan form. A FormType
                            // other than the three known ones adds nothing for any entry.
                            if (_Alias.ToUpperInvariant() == "EXSAUDA")
                            {
                                if (srtBooktype[1].Trim().ToUpperInvariant() != "FU" & srtBooktype[1].Trim().ToUpperInvariant() != "YF" &
                                 srtBooktype[1].Trim().ToUpperInvariant() != "YE" & srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                            else if (_Alias.ToUpperInvariant() == "NODELIV")
                            {
                                if (srtBooktype[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & srtBooktype[1].Trim().ToUpperInvariant() != "YF" &
                                   srtBooktype[1].Trim().ToUpperInvariant() != "YE" & srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                            else
                            { 
                                if (srtBooktype[1].Trim().ToUpperInvariant() != "FU" && srtBooktype[1].Trim().ToUpperInvariant() != "YF" &&
                                  srtBooktype[1].Trim().ToUpperInvariant() != "YE" && srtBooktype[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    strInnerQuery += SettlementCondition(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, srtBooktype);
                                }
                            }
                        }
                    }

                }
                // Substring drops the last two characters, the trailing "or", and leaves the space
                // before it inside the parentheses.
                if (strInnerQuery.Length > 0)
                    strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }
            return strInnerQuery;
        }

        /// <summary>
        /// Formats one entry into the pattern. It needs at least three parts and a third part that
        /// parses as an integer; otherwise it returns an empty string and the entry is left out.
        /// Exchange and book type are trimmed and upper-cased, and each single quote is doubled so
        /// the value stays inside its quoted literal. For example, parts "e1 ", "a'b" and " 101"
        /// fill the pattern as 'E1', 'A''B' and 101.
        /// </summary>
        private static string SettlementCondition(string format, string alias, string[] parts)
        {
            long vallan;
            if (parts.Length < 3 || !long.TryParse(parts[2].Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out vallan))
                return string.Empty;
            // The alias fills {0}, {2} and {4}, and the settlement number is written with the
            // invariant culture.
            return string.Format(format, alias, parts[0].Trim().ToUpperInvariant().Replace("'", "''"), alias,
                parts[1].Trim().ToUpperInvariant().Replace("'", "''"), alias, vallan.ToString(CultureInfo.InvariantCulture));
        }

        /// <summary>
        /// Starts the date-search settlement load; its handler preselects a fixed set of group
        /// codes and applies the scrip-wise segment filter.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += objQuanevo_getSettlementDetailsCompleted;
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0,dtTransaction.DateTime,"", false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns the info, e-mail, Excel, print and four pager buttons on or off together; Browse,
        /// Refresh, OK and Cancel are not touched here.
        /// </summary>
        private void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(ButtonType.Info, IsTrue);
            navCrud.EnableButton(ButtonType.SendMail, IsTrue);
            navCrud.EnableButton(ButtonType.ExportToExcel, IsTrue);
            navCrud.EnableButton(ButtonType.Print, IsTrue);
            navCrud.EnableButton(ButtonType.First, IsTrue);
            navCrud.EnableButton(ButtonType.Back, IsTrue);
            navCrud.EnableButton(ButtonType.Next, IsTrue);
            navCrud.EnableButton(ButtonType.Last, IsTrue);
        }

        /// <summary>
        /// Rebuilds the code-list filters whenever the selection may have changed. With at least
        /// one selected entry, it runs the shared helper on the combo and recomputes CashString,
        /// FoString and ClientAngleSelection as getClientList does. With none, it clears the combo
        /// text, so ValidateControls fails on the next OK or refresh.
        /// </summary>
        private void FormatComboString()
        {
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                FenraTo.Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement,"");
                if (FormType == FormTypeName.ClientWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 17;
                }
                else if (FormType == FormTypeName.ExchangeWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("ExSauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 16;
                }
                else if (FormType == FormTypeName.ScripWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda");
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat");
                    objDelSharesDematCriteria.ClientAngleSelection = 20;
                }
            }
            else
                cboExchangeBooktype.Text = string.Empty;
        }

        /// <summary>
        /// Copies the lookup's selected code into the criteria, but only when the box has text and
        /// more than one code is loaded; with a single code it does nothing. When the chosen row's
        /// RECORDNUMBER differs from the pager's ActiveIndex, the pager is moved to it.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (!string.IsNullOrEmpty(txtAccCode.Text))
            {
                if (listClients != null)
                {
                    if (listClients.Count > 1)
                    {
                        // With no selection the cast gives null and SetClientcode throws;
                        // txtAccCode_SelectedIndexChanged catches and logs it.
                        getClientlisttable _selectedClient = (getClientlisttable)txtAccCode.SelectedItem;
                        SetClientcode(_selectedClient);
                        if (_selectedClient.RECORDNUMBER != this.navCrud.ActiveIndex)
                            this.navCrud.ActiveIndex = _selectedClient.RECORDNUMBER;
                        _selectedClient = null;
                    }
                }
            }
        }

        /// <summary>
        /// Creates the columns of both grids from parallel "|"-separated specs read by position:
        /// header, field name, visible flag, width, data type and summary flag. brClientWise216
        /// gets a full layout with hierarchy columns. brStockExcha179 and brScripWiseD271 share a
        /// base layout, with brScripWiseD271 adding hidden hierarchy columns. The delivery-position
        /// codes use a separate field set. Existing columns are cleared first.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdDelSharesDemat.Columns.Clear();
                grdDelSharesDtl.Columns.Clear();
                if (OptionType.Equals("brClientWise216") || OptionType.Equals("brStockExcha179") || OptionType.Equals("brScripWiseD271"))
                {
                    if (OptionType.Equals("brClientWise216"))
                    {
                        FieldHeader = "Branch Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Product Code|Del. Qty.|Del. Value|Inward (P)|Inward (D)|Total|Act. Inward|Outward (P)|Outward (D)|Total|Act. Outward|Mismatch|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        FieldName = "BrCode|Family|SubFamily|DealerCode|TeamLeader|IntroCode|RelationCode|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|ProductCode|DelQty|DelValue|PInward|DInward|TotalInward|ActInward|POutward|DOutward|TotalOutward|ActOutward|Mismatch|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
                        ColumnVisible = string.Empty;
                        // The upper grid for brClientWise216 shows exchange, book type,
                        // settlement, scrip, product and the quantity columns. Branch, family,
                        // client and hierarchy columns are hidden, and no column has a total.
                        ColumnVisible = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        ColumnWidth = "80|80|80|80|80|80|80|80|80|87|90|150|80|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        DataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N3|N2|N3|N3|N3|N3|N3|N3|N3|N3|N3|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        // The generator sits in a using block and is disposed once the columns are
                        // built.
                        using (generateCol = new SearchBox()) { generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdDelSharesDemat, string.Empty, false, string.Empty, string.Empty); }
                        FieldHeader = "Exchange|BookType|Settlement|Date|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|D.C. Code|Direct Client Name|Dp Code|Dp Id|N~C|Serial No.|Recd. Qty.|Given Qty.|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        FieldName = "EXCHCODE|BOOKTYPE|VALLAN|TRANSFERDATE|OOWNCODE|CLIENTNAME|COMPCODE|SHORTSCRIP|ISINCODE|DIRCLINT|DIRNAME|DPCODE|DPID|RECDEPOSITORY|SERIAL|RECQTY|GIVQTY|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                        ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        ColumnWidth = "80|80|80|80|100|200|90|150|100|80|220|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        DataType = "C|C|C|D|C|C|C|C|C|C|C|C|C|C|N|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        using (generateCol = new SearchBox())
                        { generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdDelSharesDtl, string.Empty, false, string.Empty, string.Empty); }
                    }
                    else
                    {
                        FieldHeader = "Branch Code|Family|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Product Code|Del. Qty.|Del. Value|Inward (P)|Inward (D)|Total|Act. Inward|Outward (P)|Outward (D)|Total|Act. Outward|Mismatch";
                        FieldName = "BrCode|Family|SubFamily|DealerCode|TeamLeader|IntroCode|RelationCode|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|ProductCode|DelQty|DelValue|PInward|DInward|TotalInward|ActInward|POutward|DOutward|TotalOutward|ActOutward|Mismatch";
                        ColumnVisible = string.Empty;
                        // Scrip-wise screens hide Scrip Code and Scrip Name (positions 11 and 12)
                        // and show Client Code and Client Name (13 and 14); other screens do the
                        // reverse. Each of these strings has 26 entries, matching the 26 headers.
                        if (FormType == FormTypeName.ScripWise)
                        {
                            ColumnVisible = "N|N|N|N|N|N|N|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        else
                        {
                            ColumnVisible = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        ColumnWidth = "80|80|80|80|80|80|80|80|80|87|90|150|80|150|80|100|100|100|100|100|100|100|100|100|100|100";
                        DataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N3|N2|N3|N3|N3|N3|N3|N3|N3|N3|N3";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        // The extra hierarchy columns are appended with a leading "|" to every
                        // spec string, which keeps the positions aligned.
                        if (OptionType.Equals("brScripWiseD271"))
                        {
                            FieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                            FieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
                            ColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            DataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            ColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        using (generateCol = new SearchBox())
                        { generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdDelSharesDemat, string.Empty, false, string.Empty, string.Empty); }
                        FieldHeader = "Exchange|BookType|Settlement|Date|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|D.C. Code|Direct Client Name|Dp Code|Dp Id|N~C|Serial No.|Recd. Qty.|Given Qty.";
                        FieldName = "EXCHCODE|BOOKTYPE|VALLAN|TRANSFERDATE|OOWNCODE|CLIENTNAME|COMPCODE|SHORTSCRIP|ISINCODE|DIRCLINT|DIRNAME|DPCODE|DPID|RECDEPOSITORY|SERIAL|RECQTY|GIVQTY"; ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        ColumnWidth = "80|80|80|80|100|200|90|150|100|80|220|80|80|80|80|80|80";
                        DataType = "C|C|C|D|C|C|C|C|C|C|C|C|C|C|N|N|N";
                        ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        if (OptionType.Equals("brScripWiseD271"))
                        {
                            FieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|New Transaction|Transaction No|Sub Transaction No";
                            FieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME|NEWTRANSACTION|NTRANSACTION|NSUBTRANSACTION";
                            ColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            DataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N";
                            ColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        using (generateCol = new SearchBox())
                        { generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, grdDelSharesDtl, string.Empty, false, string.Empty, string.Empty); }
                    }
                }
                else
                {
                    // Delivery-position layouts. By default the upper grid shows Client Code and
                    // Client Name and hides Scrip Code and Scrip Name. brStockExcha176 and
                    // brClientWise210 swap that, so of the three delivery-position codes only
                    // brScripWiseD262 shows the client columns.
                    string _fieldName = "EXCHCODE|BOOKTYPE|VALLAN|TRANSFERDATE|OOWNCODE|CLIENTNAME|COMPCODE|SHORTSCRIP|ISINCODE|DPCODE|DPID|RECQTY|GIVQTY|TRANSFERFLAG|EGROUP|DEMAT|DIRCLINT|DIRNAME|SERIAL|GIVDEPOSITORY|RECDEPOSITORY|TRFEGROUP|TRFVALLAN|POOLTOPOOL|NEWTRANSACTION|NORIGINATEDFROM|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|BrCode|CBRANCHNAME";
                    string _fieldHeader = "Exchange|Book Type|Settlement|Transfer Date|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Dp Code|Dp ID|Qty Recd|Qty Given|Transfer Flag|E Group|Demat|Dir Client|Dir Name|Serial No.|Giv Depository|Rec Depository|TRF Group|TRF Vallan|Pool To Pool|New Transaction|Originated From|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name";
                    string _columnWidth = "100|100|100|100|100|200|100|200|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // In the upper grid, totals are enabled only for Qty Recd and Qty Given,
                    // positions 12 and 13.
                    string _dataType = "C|C|N|D|C|C|C|C|C|C|C|N3|N3|C|C|C|C|C|N|C|C|C|N|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C"; string _columnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; string _columnVisible = "Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    if (OptionType.Equals("brStockExcha176") || OptionType.Equals("brClientWise210")) _columnVisible = "Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    SearchBox _columnGenerator = new SearchBox();
                    _columnGenerator.Generate(_fieldHeader, _fieldName, _columnVisible, _columnWidth, _dataType, _columnSummary, grdDelSharesDemat, string.Empty, false, string.Empty, string.Empty);
                    _fieldName = "EXCHCODE|CBOOKTYPECODE|BOOKTYPE|VALLAN|OOWNCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|ISINCODE|CNDEL|NPRODUCTCODE|NDELQTY|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NDELVALUE|NPHYSICALRECQTY|NNSDLRECQTY|NCDSLRECQTY|NRECTOTAL|NPHYSICALGIVQTY|NNSDLGIVQTY|NCDSLGIVQTY|NPAYTOTAL|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|BrCode|CBRANCHNAME";
                    _fieldHeader = "Exchange|Booktype Code|Booktype|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Delivery|Product Code|Delivery Qty|Purch Qty|Purch Value|Sales Qty|Sales Value|Net Qty|Net Value|Delivery Value|Physical Rec Qty|NSDL Rec Qty|CDSL Rec Qty|Rec Total|Physical Giv Qty|NSDL Giv Qty|CDSL Giv Qty|Pay Total|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name";
                    _columnWidth = "100|100|100|100|100|200|100|200|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // In the lower grid, totals cover every quantity and value column from
                    // Delivery Qty (position 12) to Pay Total (position 27).
                    _dataType = "C|C|C|N|C|C|C|C|C|C|C|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C"; _columnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    _columnVisible = "Y|N|Y|Y|Y|Y|N|N|N|N|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    // The same swap for the lower grid: for brStockExcha176 and brClientWise210,
                    // positions 5 and 6 (client code and name) are hidden and positions 7 and 8
                    // (scrip code and name) are shown.
                    if (OptionType.Equals("brStockExcha176") || OptionType.Equals("brClientWise210")) _columnVisible = "Y|N|Y|Y|N|N|Y|Y|N|N|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    _columnGenerator = new SearchBox();
                    _columnGenerator.Generate(_fieldHeader, _fieldName, _columnVisible, _columnWidth, _dataType, _columnSummary, grdDelSharesDtl, string.Empty, false, string.Empty, string.Empty);
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Configures the browse popup's columns, with one argument per column for each setter.
        /// Delivery-position codes get the delivery-position field set, and brClientWise210 adds a
        /// Mobile column. The delivery-shares codes get the shares layout with hierarchy columns
        /// hidden. The caller must have created mSearchBox first.
        /// </summary>
        private void CreateBrowseWindow()
        {
            if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
            {
                mSearchBox.SearchTitle = "Browse Delivery Position Details";
                if (OptionType.Equals("brClientWise210"))
                {
                    mSearchBox.SetFieldHeader("Exchange", "Booktype Code", "Booktype", "Settlement", "Client Code",
                                      "Client Name", "Scrip Code", "Scrip Name", "ISIN Code", "Delivery", "Product Code",
                                      "Delivery Qty", "Purch Qty", "Purch Value", "Sales Qty", "Sales Value", "Net Qty", "Net Value", "Delivery Value", "Physical Rec Qty",
                                          "NSDL Rec Qty", "CDSL Rec Qty", "Rec Total", "Physical Giv Qty", "NSDL Giv Qty", "CDSL Giv Qty", "Pay Total", "Mobile");
                    mSearchBox.SetFieldName("EXCHCODE", "CBOOKTYPECODE", "BOOKTYPE", "VALLAN", "OOWNCODE", "CCLIENTNAME", "CSCRIPCODE",
                                            "CSCRIPNAME", "ISINCODE", "CNDEL", "NPRODUCTCODE", "NDELQTY", "NPURCHQTY", "NPURCHVALUE", "NSALESQTY", "NSALESVALUE",
                                             "NNETQTY", "NNETVALUE", "NDELVALUE", "NPHYSICALRECQTY", "NNSDLRECQTY", "NCDSLRECQTY", "NRECTOTAL", "NPHYSICALGIVQTY", "NNSDLGIVQTY", "NCDSLGIVQTY", "NPAYTOTAL", "Mobile");
                    mSearchBox.SetDataType("C", "C", "C", "N", "C", "C", "C", "C", "C", "C", "C",
                                          "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "C");
                    mSearchBox.SetColumnVisible("Y", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N", "Y", "Y", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N");
                    mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mSearchBox.SetColumnWidth("100", "100", "100", "100", "100", "200", "100", "200", "120", "100", "100", "100", "100",
                                             "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100");
                }
                else
                {
                    mSearchBox.SetFieldHeader("Exchange", "Booktype Code", "Booktype", "Settlement", "Client Code",
                              "Client Name", "Scrip Code", "Scrip Name", "ISIN Code", "Delivery", "Product Code",
                              "Delivery Qty", "Purch Qty", "Purch Value", "Sales Qty", "Sales Value", "Net Qty", "Net Value", "Delivery Value", "Physical Rec Qty",
                                  "NSDL Rec Qty", "CDSL Rec Qty", "Rec Total", "Physical Giv Qty", "NSDL Giv Qty", "CDSL Giv Qty", "Pay Total");
                    mSearchBox.SetFieldName("EXCHCODE", "CBOOKTYPECODE", "BOOKTYPE", "VALLAN", "OOWNCODE", "CCLIENTNAME", "CSCRIPCODE",
                                            "CSCRIPNAME", "ISINCODE", "CNDEL", "NPRODUCTCODE", "NDELQTY", "NPURCHQTY", "NPURCHVALUE", "NSALESQTY", "NSALESVALUE",
                                             "NNETQTY", "NNETVALUE", "NDELVALUE", "NPHYSICALRECQTY", "NNSDLRECQTY", "NCDSLRECQTY", "NRECTOTAL", "NPHYSICALGIVQTY", "NNSDLGIVQTY", "NCDSLGIVQTY", "NPAYTOTAL");
                    mSearchBox.SetDataType("C", "C", "C", "N", "C", "C", "C", "C", "C", "C", "C",
                                          "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3");
                    if (OptionType.Equals("brScripWiseD262"))
                        mSearchBox.SetColumnVisible("Y", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N", "Y", "Y", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    else
                        mSearchBox.SetColumnVisible("Y", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N", "Y", "Y", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mSearchBox.SetColumnWidth("100", "100", "100", "100", "100", "200", "100", "200", "120", "100", "100", "100", "100",
                                             "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100");
                }
            }
            else
            {
                mSearchBox.SearchTitle = "Browse Delivery Shares + Demat Details";
                mSearchBox.SetFieldHeader("Branch Code", "Family", "Sub Family", "Dealer Code", "Team Leader", "Introducer Code",
                              "Relationship Code", "Exchange", "BookType", "Settlement", "Client Code", "Client Name",
                              "Scrip Code", "Scrip Name", "Product Code", "Del. Qty.", "Del. Value", "Inward (P)",
                              "Inward (D)", "Act. Inward", "Total", "Outward (P)", "Outward (D)", "Act. Outward", "Total", "Mismatch", "Family Name", "Subfamily Name", "Dealer Name", "Teamleader Name", "Introducer Name", "Relationship Name", "Nationalhead Code", "Nationalhead Name", "Regionalhead Code", "Regionalhead Name", "Regionalmanager Code", "Regionalmanager Name", "Areamanager Code", "Areamanager Name", "Branchmanager Code", "Branchmanager Name", "Clusterhead Code", "Clusterhead Name", "Teammanager Code", "Teammanager Name", "Region Code", "Region Name", "Zonal Code", "Zonal Name", "Branch Name");
                mSearchBox.SetFieldName("BrCode", "Family", "SubFamily", "DealerCode", "TeamLeader", "IntroCode",
                                       "RelationCode", "ExchangeName", "BookType", "Settlement", "ClientCode", "ClientName", "ScripCode",
                                        "ScripName", "ProductCode", "DelQty", "DelValue", "PInward", "DInward", "ActInward", "TotalInward", "POutward",
                                        "DOutward", "ActOutward", "TotalOutward", "Mismatch", "Cfamilyname", "Csubfamilyname", "Cdealername", "Cteamleadername", "Cintroducername", "Crelationshipname", "Cnationalheadcode", "Cnationalheadname", "Cregionalheadcode", "Cregionalheadname", "Cregionalmanagercode", "Cregionalmanagername", "Careamanagercode", "Careamanagername", "Cbranchmanagercode", "Cbranchmanagername", "Cclusterheadcode", "Cclusterheadname", "Cteammanagercode", "Cteammanagername", "Crocode", "Croname", "Czocode", "Czoname", "Cbranchname");
                mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C",
                                        "N", "N3", "N2", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3",
                                        "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C", "C");
                VisibilityOfProduct = string.Empty;
                // The comparison is case-insensitive, so "Product Level" in the combo gives Y.
                if (cboOutputCriteria.Text.ToUpperInvariant() == "PRODUCT LEVEL")
                    VisibilityOfProduct = "Y";
                else
                    VisibilityOfProduct = "N";
                mSearchBox.SetColumnVisible("N", "N", "N", "N", "N", "N", "N",
                              "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                              "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                              "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                              "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                              "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                              "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                              "N");
                mSearchBox.SetColumnWidth("80", "80", "80", "80", "80", "80", "80", "80", "80", "87", "90", "150", "80",
                                         "150", "80",
                                         "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100",
                                         "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100",
                                         "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100");
            }
        }

        /// <summary>
        /// Opens the browse popup and requests rows with no code filter. It builds a new search box
        /// and sets IsBrowseClick so the completion routes results to a browse tab. It assigns a
        /// browse report code to the upper grid view, which stays in place afterwards, and a fixed
        /// code to the popup grid, then sends the request.
        /// </summary>
        private void BrowseClick()
        {
            mSearchBox = new SearchBox();

            IsBrowseClick = true;
            CreateBrowseWindow();
            mSearchBox.Open(true);
            // FormType is set again to the value the constructor chose for each code.
            switch (OptionType)
            {
                case "brClientWise216":
                    FormType = FormTypeName.ClientWise;
                    grvwDelSharesDemat.ReportCode = "567";
                    break;
                case "brStockExcha179":
                    FormType = FormTypeName.ExchangeWise;
                    grvwDelSharesDemat.ReportCode = "569";
                    break;
                case "brScripWiseD271":
                    FormType = FormTypeName.ScripWise;
                    grvwDelSharesDemat.ReportCode = "568";
                    break;
                case "brClientWise210":
                    FormType = FormTypeName.ClientWise;
                    grvwDelSharesDemat.ReportCode = "570";
                    break;
                case "brStockExcha176":
                    FormType = FormTypeName.ExchangeWise;
                    grvwDelSharesDemat.ReportCode = "571";
                    break;
                case "brScripWiseD262":
                    FormType = FormTypeName.ScripWise;
                    grvwDelSharesDemat.ReportCode = "572";
                    break;
                default:
                    break;
            }
            mSearchBox.GridView.ReportCode = "755";
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = VerticalAlignment.Center;
            CallDelSharesDtlsForClient(true);
        }

        /// <summary>
        /// Prepares and opens printing. After logging the action, it sets IsPrintClick and fills
        /// the exchange fields and filters from the selection as CallDelSharesDtlsForClient does.
        /// It opens the print window at once when codes are loaded; otherwise it requests the code
        /// list and the completion opens the window. At least one settlement entry must be
        /// selected, since index 0 is read.
        /// </summary>
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            switch (OptionType)
            {
                case "brClientWise210":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Client wise details - Delivery Information - Print Click", 210, null);
                    break;
                case "brStockExcha176":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Stock Exchange Details  - Delivery Information - Print Click", 176, null);
                    break;
                case "brScripWiseD262":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Scrip Wise Details - Delivery Position - Securities Firm - Print Click", 262, null);
                    break;
                case "brClientWise216":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "CLIENT WISE DETAILS - Delivery + Shares Details - Print Click", 216, null);
                    break;
                case "brStockExcha179":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "STOCK EXCHANGE DETAILS - Delivery + Shares Details - Print Click", 179, null);
                    break;
                case "brScripWiseD271":
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "SCRIP WISE DETAILS - Delivery + Shares Details - Print Click", 271, null);
                    break;
                default:
                    break;
            }
            IsPrintClick = true;
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            objDelSharesDematCriteria.Exchangecode = Convert.ToString(_listselected[0].EXCHCODE);
            objDelSharesDematCriteria.Booktypecode = Convert.ToString(_listselected[0].GROUPCODE);
            objDelSharesDematCriteria.Startsettlement = Convert.ToInt32(_listselected[0].VALLAN);
            objDelSharesDematCriteria.NodelivFilter = PrepareExchangeOption("Nodeliv");
            objDelSharesDematCriteria.ShrinoutFilter = PrepareExchangeOption("shrinout");
            objDelSharesDematCriteria.DematFilter = PrepareExchangeOption("Demat");

            // On delivery-position exchange-wise screens SaudaFilter is built with ExSauda here.
            // The FormType branch below rebuilds it with exSauda, which gives the same text apart
            // from the alias spelling.
            if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
            {
                if (FormType.Equals(FormTypeName.ExchangeWise))
                    objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("ExSauda");
            }
            if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.ScripWise)
            {
                if (objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                {
                    objDelSharesDematCriteria.AngleSelection = 22;
                    objDelSharesDematCriteria.DematAngleselection = 5;
                }
                else
                {
                    objDelSharesDematCriteria.AngleSelection = 21;
                    objDelSharesDematCriteria.DematAngleselection = 6;
                }
                objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("Sauda");
            }
            else
            {
                if (objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                {
                    objDelSharesDematCriteria.AngleSelection = 23;
                    objDelSharesDematCriteria.DematAngleselection = 5;
                }
                else
                {
                    objDelSharesDematCriteria.AngleSelection = 24;
                    objDelSharesDematCriteria.DematAngleselection = 6;
                }
                objDelSharesDematCriteria.SaudaFilter = PrepareExchangeOption("exSauda");
            }
            // With codes already loaded, the print window opens directly. Otherwise getClientList
            // fetches them, and the completion opens the window if OK has not been clicked.
            if (listClients.Count != 0)
            {
                ShowPrintWindow();
            }
            else
            {
                getClientList();
            }
        }

        /// <summary>
        /// Opens the print control in a modal window titled "Delivery Position" or "Delivery +
        /// Shares Comparison" according to the option. The control receives this screen, which
        /// gives it access to the protected internal lists and criteria.
        /// </summary>
        private void ShowPrintWindow()
        {
            objNotionalProfitLossClientFile = new FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss.NotionalProfitLossClientFile(this);
            string _PrintTitle = OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262") ? "Delivery Position" : "Delivery + Shares Comparison";
            dxDelSharePrint = new BaseDXWindow()
            {            
                _CurrActionControl = objNotionalProfitLossClientFile.navCrud,
                Title = _PrintTitle,
                Content = objNotionalProfitLossClientFile
            };
            // ShowDialog blocks until the print window closes.
            dxDelSharePrint.ShowDialog();
            dxDelSharePrint.Closed += new EventHandler(dxDelSharePrint_Closed);

        }

        /// <summary>
        /// Drops the reference to the closed print window.
        /// </summary>
        private void dxDelSharePrint_Closed(object sender, EventArgs e)
        {
            dxDelSharePrint = null;
        }

        /// <summary>
        /// Enables or disables the date picker, exchange combo, output criteria, sorting combo,
        /// lookup and name box together; the free-text code box is not included.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            dtTransaction.IsEnabled = cboExchangeBooktype.IsEnabled = this.cboOutputCriteria.IsEnabled = IsTrue;
            cboSorting.IsEnabled = txtAccCode.IsEnabled = txtAccName.IsEnabled = IsTrue;
        }

        /// <summary>
        /// Clears the expand mark on every upper-grid row, then sets it on each row whose trimmed
        /// ClientCode equals the selected row's, and rebinds the grid. For rows with codes A, B, A
        /// and the first selected, rows 1 and 3 end up marked. A selection is required; with none
        /// the cast gives null and reading ClientCode throws.
        /// </summary>
        private void GridExpander()
        {
            _listDelSharesDtls.ForEach(y => y.GridExpand = false);
            _listDelSharesDtls.ForEach(x => {
                if (x.ClientCode.Trim() == (grdDelSharesDemat.SelectedItem as NotionalProfitLossDerEntity).ClientCode.Trim())
                    x.GridExpand = true;
            });
            // List<T> raises no change notifications, so the grid is detached and rebound to the
            // same list to pick up the edited flags.
            grdDelSharesDemat.ItemsSource = null;
            grdDelSharesDemat.ItemsSource = _listDelSharesDtls;
        }

        /// <summary>
        /// Date-search button: the same coverage check as LoadExchangeBookType, but it reloads
        /// through CallSettlementDetails and its fixed preselection.
        /// </summary>
        void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            if (cboExchangeBooktype.ItemsSource != null)
            {
                _ListFilled = (List<getSettlementMaster>)(cboExchangeBooktype.ItemsSource);
                if (_ListFilled.Count > 0)
                {
                    int _countSet = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) &&
                                                                                             (p.GROUPCODE == "NM" ||
                                                                                             p.GROUPCODE == "NN" ||
                                                                                             p.GROUPCODE == "RN")).Count();

                    if (_countSet == 0)
                        CallSettlementDetails();

                }
            }
            else
                CallSettlementDetails();
        }

        /// <summary>
        /// Free-text code entry: when the box loses focus, it requests a code list narrowed to the
        /// typed code. The code-list filters get an extra clause on Ldfibs.Oowncode for client and
        /// exchange screens, or Company.Oowncode for scrip screens, with single quotes doubled;
        /// typing AB'1 adds " and Ldfibs.Oowncode ='AB''1' ". Exchange-wise screens also set
        /// IsOkClick, so the result fills the lookup instead of loading record 1.
        /// </summary>
        void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Input is disabled first; the completion handler or the error branch below turns it
            // back on.
            EnableControls(false);
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                FenraTo.Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement,"");
            }
            strError = ValidateControls();
            if (strError == string.Empty)
            {
                // A null text counts as empty, which adds a clause comparing the code column with
                // an empty literal.
                string _accCode = (ctxtAccCode.Text ?? string.Empty).Replace("'", "''");
                IsLoading = true;
                navCrudOK.EnableButton(ButtonType.OK, false);
                if (FormType == FormTypeName.ClientWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda") + " and Ldfibs.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat") + " and Ldfibs.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.ClientAngleSelection = 17;
                }
                else if (FormType == FormTypeName.ExchangeWise)
                {
                    IsOkClick = true;
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("ExSauda") + " and Ldfibs.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat") + " and Ldfibs.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.ClientAngleSelection = 16;
                }
                else if (FormType == FormTypeName.ScripWise)
                {
                    objDelSharesDematCriteria.CashString = PrepareExchangeOption("Sauda") + " and Company.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.FoString = PrepareExchangeOption("Demat") + " and Company.Oowncode ='" + _accCode + "' ";
                    objDelSharesDematCriteria.ClientAngleSelection = 20;
                }
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getDelSharesClListCompleted += objQuanevo_getDelSharesClListCompleted;
                objQuanevo.getDelSharesClListAsync(objDelSharesDematCriteria.ClientAngleSelection, objDelSharesDematCriteria.SortingBy,
                                                 objDelSharesDematCriteria.CashString,
                                                 objDelSharesDematCriteria.FoString,
                                                 objDelSharesDematCriteria.tdPoadate,
                                                 null);
            }
            else
            {
                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.OK, true);
                ErrorWindow.Result _result = MessageHelper.Show(strError, "Invalid Data");
                if (_result == ErrorWindow.Result.OK)
                    dtTransaction.Focus();
            }
        }

        /// <summary>
        /// Applies a pick in the lookup; exceptions are logged and the loading state is cleared.
        /// </summary>
        void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                CheckEnteredCode();
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void cboOutputCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (OptionType.Equals("brClientWise216") && OptionType.Equals("brStockExcha179") && OptionType.Equals("brScripWiseD271"))
            {
                if (objDelSharesDematCriteria.OperatorCriteria == "Product Level")
                {
                    grdDelSharesDemat.Columns["ProductCode"].Visible = true;
                }
                else
                {
                    grdDelSharesDemat.Columns["ProductCode"].Visible = false;
                }
            }
        }

        /// <summary>
        /// Double-click on a valid upper-grid row opens a client-transactions tab for that row.
        /// Delivery-position codes write OptionType into the row's ExchangeName. brClientWise216
        /// rewrites the Sauda column names in CashString to the clearing columns, so "Sauda.Vallan
        /// = 101" becomes "Sauda.nClearvallan = 101". FoString is cleared and the row gets the
        /// picker's date. The criteria changes stay until the filters are next rebuilt.
        /// </summary>
        void grvwDelSharesDemat_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grdDelSharesDemat.IsValidRowHandle(grvwDelSharesDemat.FocusedRowHandle))
            {
                NotionalProfitLossDerEntity _objSelected = (NotionalProfitLossDerEntity)grdDelSharesDemat.SelectedItem;
                if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
                {
                    _objSelected.ExchangeName = OptionType;

                }
                if(OptionType.Equals("brClientWise216"))
                objDelSharesDematCriteria.CashString =  objDelSharesDematCriteria.CashString.Replace("Sauda.Exchcode", "Sauda.cClearexchcode")
                    .Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode").Replace("Sauda.Vallan", "Sauda.nClearvallan");

                objDelSharesDematCriteria.FoString = string.Empty;                
                _objSelected.TransactionDate = (DateTime?)dtTransaction.DateTime.Date;
                objTransactionPopup = new NotionalTxnPopup(_objSelected, objDelSharesDematCriteria, objDelSharesDematCriteria.FormType);
                base.AddTabItem(objTransactionPopup, string.Format("{0} - Client Transactions", TitleHint));
                _objSelected = null;
            }
        }

        /// <summary>
        /// F9 opens the same popup as a double-click, but without the ExchangeName and CashString
        /// changes.
        /// </summary>
        void grdDelSharesDemat_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key.Equals(Key.F9))
            {
                if (grdDelSharesDemat.IsValidRowHandle(grvwDelSharesDemat.FocusedRowHandle))
                {
                    NotionalProfitLossDerEntity _objSelected = (NotionalProfitLossDerEntity)grdDelSharesDemat.SelectedItem;
                    objDelSharesDematCriteria.FoString = string.Empty;
                    _objSelected.TransactionDate = (DateTime?)dtTransaction.DateTime.Date;
                    objTransactionPopup = new NotionalTxnPopup(_objSelected, objDelSharesDematCriteria, objDelSharesDematCriteria.FormType);
                    base.AddTabItem(objTransactionPopup, string.Format("{0} - Client Transactions", TitleHint));
                    _objSelected = null;
                }
            }
        }

        /// <summary>
        /// Enter marks the rows that share the selected client code, through GridExpander.
        /// </summary>
        void grdDelSharesDemat_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                GridExpander();
        }

        /// <summary>
        /// The pager's new position is used as a RECORDNUMBER and that record is loaded.
        /// </summary>
        void ActionControl_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }

        /// <summary>
        /// Space opens the sorting popup when it is closed and closes it when it is open.
        /// </summary>
        void cboSorting1_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
                if (cboSorting.IsPopupOpen)
                    cboSorting.IsPopupOpen = false;
                else
                    cboSorting.IsPopupOpen = true;
        }

        /// <summary>
        /// Closing the combo popup rebuilds the filters from the current selection.
        /// </summary>
        void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// A focus change in the upper grid moves the lower grid to the matching row.
        /// </summary>
        void grvwDelSharesDemat_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            FocusGrid1_Row(grdDelSharesDemat, grdDelSharesDtl);
        }

        /// <summary>
        /// A focus change in the lower grid moves the upper grid to the matching row.
        /// </summary>
        void grvwDelSharesDtl_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            FocusGrid2_Row(grdDelSharesDemat, grdDelSharesDtl);
        }

        /// <summary>
        /// Focuses the first lower-grid row that matches the focused upper-grid row, then restores
        /// the upper grid's focus. Delivery-position codes match on exchange, book type, settlement
        /// and a code pair: OOWNCODE on both sides for brScripWiseD262, upper COMPCODE against
        /// lower CSCRIPCODE otherwise. Other codes match upper ScripCode against lower COMPCODE
        /// only. Cells are compared as trimmed strings, with null read as empty. Example: upper
        /// E1/AB/101/S1 focuses the first lower row holding E1, AB, 101 and S1; with no match the
        /// lower grid keeps its focus.
        /// </summary>
        void FocusGrid1_Row(GridControl Grid1, GridControl Grid2)
        {
            if (Grid1 != null && Grid2 != null && Grid2 != null)
            {
                if (Grid2.VisibleRowCount != 0)
                {
                    int m_FocusedRowHandle = Grid1.View.FocusedRowHandle;
                    for (int i = 0; i < Grid2.VisibleRowCount; i++)
                    {
                        if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
                        {
                            string strExch1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "EXCHCODE"));
                            string strExch2 = Convert.ToString(Grid2.GetCellValue(i, "EXCHCODE"));
                            string strBooktype1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "BOOKTYPE"));
                            string strBooktype2 = Convert.ToString(Grid2.GetCellValue(i, "BOOKTYPE"));
                            string strVallan1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "VALLAN"));
                            string strVallan2 = Convert.ToString(Grid2.GetCellValue(i, "VALLAN"));
                            if (OptionType.Equals("brScripWiseD262"))
                            {
                                str1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "OOWNCODE"));
                                str2 = Convert.ToString(Grid2.GetCellValue(i, "OOWNCODE"));
                            }
                            else
                            {
                                str1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "COMPCODE"));
                                str2 = Convert.ToString(Grid2.GetCellValue(i, "CSCRIPCODE"));
                            }
                            if ((Grid1.VisibleRowCount > 0) && (strExch1.Trim() == strExch2.Trim() && strBooktype1.Trim() == strBooktype2.Trim() && strVallan1.Trim() == strVallan2.Trim() && str1.Trim() == str2.Trim()))
                            {
                                Grid2.View.FocusedRowHandle = i;
                                Grid2.SelectItem(i);
                                Grid1.View.FocusedRowHandle = m_FocusedRowHandle;
                                break;
                            }
                        }
                        else
                        {
                            str1 = Convert.ToString(Grid1.GetCellValue(Grid1.View.FocusedRowHandle, "ScripCode"));
                            str2 = Convert.ToString(Grid2.GetCellValue(i, "COMPCODE"));
                            if ((Grid1.VisibleRowCount > 0) && (str1.Trim() == str2.Trim()))
                            {
                                Grid2.View.FocusedRowHandle = i;
                                Grid2.SelectItem(i);
                                Grid1.View.FocusedRowHandle = m_FocusedRowHandle;
                                break;
                            }
                        }
                    }
                }
            }
            // Setting the parameters to null only clears this method's copies; the grids
            // themselves are untouched.
            Grid1 = null;
            Grid2 = null;
        }

        /// <summary>
        /// Mirror of FocusGrid1_Row: the focused lower-grid row picks the first matching upper-grid
        /// row, using the same keys with the sides swapped.
        /// </summary>
        void FocusGrid2_Row(GridControl Grid1, GridControl Grid2)
        {
            if (Grid1 != null && Grid2 != null && Grid2 != null)
            {
                if (Grid2.VisibleRowCount != 0)
                {
                    int m_FocusedRowHandle = Grid2.View.FocusedRowHandle;

                    for (int i = 0; i < Grid1.VisibleRowCount; i++)
                    {
                        if (OptionType.Equals("brClientWise210") || OptionType.Equals("brStockExcha176") || OptionType.Equals("brScripWiseD262"))
                        {
                            string strExch1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "EXCHCODE"));
                            string strExch2 = Convert.ToString(Grid1.GetCellValue(i, "EXCHCODE"));
                            string strBooktype1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "BOOKTYPE"));
                            string strBooktype2 = Convert.ToString(Grid1.GetCellValue(i, "BOOKTYPE"));
                            string strVallan1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "VALLAN"));
                            string strVallan2 = Convert.ToString(Grid1.GetCellValue(i, "VALLAN"));
                            if (OptionType.Equals("brScripWiseD262"))
                            {
                                str1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "OOWNCODE"));
                                str2 = Convert.ToString(Grid1.GetCellValue(i, "OOWNCODE"));
                            }
                            else
                            {
                                str1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "COMPCODE"));
                                str2 = Convert.ToString(Grid1.GetCellValue(i, "CSCRIPCODE"));
                            }
                            if ((Grid2.VisibleRowCount > 0) && (strExch1.Trim() == strExch2.Trim() && strBooktype1.Trim() == strBooktype2.Trim() && strVallan1.Trim() == strVallan2.Trim() && str1.Trim() == str2.Trim()))
                            {
                                Grid1.View.FocusedRowHandle = i;
                                Grid1.SelectItem(i);
                                Grid2.View.FocusedRowHandle = m_FocusedRowHandle;
                                break;
                            }
                        }
                        else
                        {
                            str1 = Convert.ToString(Grid2.GetCellValue(Grid2.View.FocusedRowHandle, "COMPCODE"));
                            str2 = Convert.ToString(Grid1.GetCellValue(i, "ScripCode"));
                            if ((Grid2.VisibleRowCount > 0) && (str1 == str2))
                            {
                                Grid1.View.FocusedRowHandle = i;
                                Grid1.SelectItem(i);
                                Grid2.View.FocusedRowHandle = m_FocusedRowHandle;
                                break;
                            }
                        }
                    }
                }
            }
            Grid1 = null;
            Grid2 = null;
        }

        /// <summary>
        /// Moves focus to the print control's output combo through DevExpress delayed execution
        /// rather than at once.
        /// </summary>
        private void dxDelSharePrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, delegate { objNotionalProfitLossClientFile.cboSendOutputto.Focus(); });
        }

        #endregion

        #region IBaseControl Membes

        /// <summary>
        /// Builds the tab title from FormType and OptionType. brClientWise216 gives "Client Wise
        /// Delivery + Shares Comparison" and brClientWise210 gives "Client Wise Delivery Position".
        /// brScripWiseD271 gives "Security Wise Delivery + Shares Comparison" and brScripWiseD262
        /// gives "Scrip Wise Delivery Position". brStockExcha179 gives "Stock Exchange Wise
        /// Delivery + Shares Comparison" and brStockExcha176 gives "Stock Exchange Wise Delivery
        /// Position". A FormType matching none of the three gives an empty string.
        /// </summary>
        public string GetTitle()
        {
            _Title = string.Empty;
            if (FormType == FormTypeName.ClientWise)
                _Title = ((OptionType == "brClientWise216") ? "Client Wise" : "Client Wise") + " Delivery" + ((OptionType == "brClientWise216") ? " + Shares Comparison" : " Position");
            if (FormType == FormTypeName.ScripWise)
                _Title = ((OptionType == "brScripWiseD271") ? "Security Wise" : "Scrip Wise") + " Delivery" + ((OptionType == "brScripWiseD271") ? " + Shares Comparison" : " Position");
            if (FormType == FormTypeName.ExchangeWise)
                _Title = ((OptionType == "brStockExcha179") ? "Stock Exchange" : "Stock Exchange") + " Wise Delivery" + ((OptionType == "brStockExcha179") ? " + Shares Comparison" : " Position");
            return _Title;
        }

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// The date picker is the control that receives focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return dtTransaction;
            }
        }

        /// <summary>
        /// Tears the screen down: aborts the service clients, detaches event handlers, clears data
        /// sources and sets fields and named controls to null. Any method that touches a control
        /// after this throws, so nothing may call into the screen once it has run.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            if (dxDelSharePrint != null)
            {
                dxDelSharePrint.Closed -= new EventHandler(dxDelSharePrint_Closed);
                dxDelSharePrint = null;
            }
            IsBrowseClick = false;
            // The four Quanevo handlers are detached before Abort, so a completion raised by this
            // client afterwards reaches none of them.
            if (objQuanevo != null)
            {
                objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted;
                objQuanevo.getSettlementDetailsCompleted -= objQuanevo_getSettlementDetailsCompleted1;
                objQuanevo.getDelSharesDematCompleted -= objQuanevo_getDelSharesDematCompleted;
                objQuanevo.getDelSharesClListCompleted -= objQuanevo_getDelSharesClListCompleted;
                objQuanevo.Abort();
                objQuanevo = null;
            }
            // The delivery-shares export and DeliveryPosition handlers are detached before the
            // report client is aborted.
            if (objReport != null)
            {
                objReport.ExportDelSharesRptCompleted -= objReport_ExportDelSharesRptCompleted;
                objReport.DeliveryPositionCompleted -= objReport_DeliveryPositionCompleted;
                objReport.Abort();
                objReport = null;
            }
            objTransactionPopup = null;
            cboExchangeBooktype.ItemsSource = null;
            cboOutputCriteria.ItemsSource = null;
            cboSorting.ItemsSource = null;
            // UI event handlers are removed before the controls that raise them are set to null.
            ctxtAccCode.LostFocus -= ctxtAccCode_LostFocus;
            txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
            cboOutputCriteria.SelectedIndexChanged -= new RoutedEventHandler(cboOutputCriteria_SelectedIndexChanged);
            cboExchangeBooktype.PopupClosed -= cboExchangeBooktype_PopupClosed;
            this.cboSorting.KeyDown -= new KeyEventHandler(cboSorting1_KeyDown);
            this.grvwDelSharesDemat.RowDoubleClick -= grvwDelSharesDemat_RowDoubleClick;
            this.grvwDelSharesDemat.FocusedRowChanged -= grvwDelSharesDemat_FocusedRowChanged;
            this.grvwDelSharesDtl.FocusedRowChanged -= grvwDelSharesDtl_FocusedRowChanged;
            grdDelSharesDemat.KeyUp -= new KeyEventHandler(grdDelSharesDemat_KeyUp);
            grdDelSharesDemat.KeyDown -= new KeyEventHandler(grdDelSharesDemat_PreviewKeyDown);
            grdDelSharesDemat.ItemsSource = null;
            grdDelSharesDtl.ItemsSource = null;
            DateSearch.Click -= DateSearchClick_Click;
            navCrud = null;
            navCrudOK = null;
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox = null;
            }
            DateSearch = null;
            cboExchangeBooktype = null;
            grvwDelSharesDemat = null;
            grvwDelSharesDtl = null;
            grdDelSharesDemat = null;
            grdDelSharesDtl = null;
            _listSettlementEntity = null;
            _listFinancialSorting = null;
            objNotionalProfitLossClientFile = null;
            listClients = null;
            _listDelSharesDtls = null;
            listDelSharesDemat = null;
            objDelSharesDematCriteria = null;
            OperationCriteria = null;
            _ListFilled = null;
            _listDeliveryPostion = null;
            generateCol = null;
            OperationCriteria = string.Empty;
            strError = string.Empty;
            strReoprtHeader = string.Empty;
            lcStr = string.Empty;
            exch = string.Empty;
            _sortingField = string.Empty;
            strInnerQuery = string.Empty;
            FieldHeader = string.Empty;
            FieldName = string.Empty;
            ColumnVisible = string.Empty;
            ColumnWidth = string.Empty;
            DataType = string.Empty;
            ColumnSummary = string.Empty;
            VisibilityOfProduct = string.Empty;
            str1 = string.Empty;
            str2 = string.Empty;
            _Title = string.Empty;
            OptionType = string.Empty;
            _listselected = null;
            mContainer = null;
            lstShortcutInfo = null;
            listPerCounter = null;
            _ListFilled = null;
            FileName = string.Empty;
            txtAccCode = null;
            this.cboSorting = null;
            this.cboOutputCriteria = null;
            this.LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            this.layoutGroup1 = null;
            this.layoutGroup2 = null;
            this.layoutGroup22 = null;
            this.layoutGroup3 = null;
            this.layoutItem1 = null;
            this.layoutItem2 = null;
            this.lcAcccode = null;
            this.lcOperatorCriteria = null;
            this.lcSortingBy = null;
            this.TopLay = null;
            this.dtTransaction = null;
            this.txtAccName = null;
            // Clears the control's resource dictionary after the named elements have been dropped.
            Resources.Clear();
            _settlement = 0;
            _sortingField = null;
            _Title = null;
            ColumnSummary = null;
            ColumnVisible = null;
            ColumnWidth = null;
            ctxtAccCode = null;
            DataType = null;
            exch = null;
            FieldHeader = null;
            FieldName = null;
            FileName = null;
            lcStr = null;
            OperationCriteria = null;
            OptionType = null;
            str1 = null;
            str2 = null;
            strError = null;
            strInnerQuery = null;
            strReoprtHeader = null;
            VisibilityOfProduct = null;
            _window = null;
            objSendMailForm = null;
        }

        #endregion
    }

}
