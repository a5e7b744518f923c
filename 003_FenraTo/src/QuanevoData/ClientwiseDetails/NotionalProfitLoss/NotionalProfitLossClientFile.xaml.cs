/*
 * Supplies the client-selection dialog used by several client-wise reports: notional profit/loss,
 * transactions and running balance, ultimate delivery status, span margin, delivered shares in
 * demat, and collateral. Each constructor takes the calling screen or an option string, copies
 * that screen's criteria and client list into local fields, and sets FormName and _FormTypeName.
 * The constructors then show only the layout groups that form needs and call DefaultSettings,
 * which wires the OK button and creates the search window. Client lists are fetched
 * asynchronously, and completion handlers registered here receive them. frmSearch_SearchDone
 * writes the user's pick back either as a start/end account range or as a merged comma-separated
 * list of client codes.
 */
using AppControls;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using DevExpress.XtraReports.UI;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using DevExpress.Data;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using System.Windows;
using FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    public partial class NotionalProfitLossClientFile : BaseControl
    {
        #region Properties
        /// <summary>
        /// Read in frmSearch_SearchDone: true sends the picked account to the start (from) fields,
        /// false sends it to the end (to) fields.
        /// </summary>
        bool IsRangeFromSelected { get; set; }
        /// <summary>
        /// Set by DefaultSettings: true when the copied client list is null or has no rows.
        /// </summary>
        bool IsClientListEmpty { get; set; }
        bool lErrors { get; set; }
        /// <summary>
        /// Working criteria for the notional and transaction forms, filled from the caller's
        /// criteria through ListHelper.copyObject. LoadNotioalClientList reads its list-selection,
        /// sorting and range fields.
        /// </summary>
        public NotionalPrfLossFilterCriteria _objNotionalPrfLossFilterCriteria = null;
        protected internal List<EmailLogGrid> lstClientsPDF = null;
        private List<getClientlisttable> _listClients = null;
        private ModTurnoverSC _objSpecParam = null;
        private NotionalProfitLossDerScreen _NotionalProfitLossDerScreen = null;
        private FenraTo.QuanevoData.ClientwiseDetails.Transactions.TransactionsScreen _TransactionsScreen = null;
        private FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.UltimateDeliveryStatus _UltimateDeliveryStatus = null;
        private ClientSpanMargin _SpanMargin = null;
        private UltimateStatusDeliveryCriteria _objUltimateStatusDeliveryCriteria = null;
        private ClientSpanMarginCriteria _objClientSpanMarginCriteria = null;
        private DelSharesDematCriteria _objDelSharesDematCriteria = null;
        public RunningBalanceCriteria _objRunningBalanceCriteria = null;
        private FenraTo.QuanevoData.ClientwiseDetails.DelSharesDemat.DelSharesDematScr _DelSharesDemat = null;
        #endregion
        /// <summary>
        /// Opened from the notional profit/loss screen, which supplies both the criteria and the
        /// client list.
        /// </summary>
        public NotionalProfitLossClientFile(NotionalProfitLossDerScreen objNotionalProfitLossDerScreen)
        {
            this.InitializeComponent();
            this.FormName = FormNameDefined.Notional;
            _NotionalProfitLossDerScreen = objNotionalProfitLossDerScreen;
            _objNotionalPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            ListHelper.copyObject<NotionalPrfLossFilterCriteria>(_objNotionalPrfLossFilterCriteria, objNotionalProfitLossDerScreen.objNotPrfLossFilterCriteria);
            _FormTypeName = objNotionalProfitLossDerScreen.FormType;
            _listClients = ListHelper.copy<getClientlisttable>(objNotionalProfitLossDerScreen.listClients);
            // Substring(0, 17) needs the caller's Title to be at least 17 characters long. Only
            // the demat shares screen takes the else branch.
            if (_NotionalProfitLossDerScreen.Title.Substring(0, 17) != "Shares IO (Demat)")
            {
                this.lytIncludebf.Visibility = System.Windows.Visibility.Visible;
                // Include-brought-forward is shown but always starts unchecked, whatever the
                // caller's criteria held.
                _objNotionalPrfLossFilterCriteria.tlIncludebf = false;
                // A non-blank owner code from the caller becomes the initial client filter text.
                if (!string.IsNullOrWhiteSpace(_objNotionalPrfLossFilterCriteria.OOWNCODE))
                    lcClientFilter = _objNotionalPrfLossFilterCriteria.OOWNCODE;
            }
            else
            {
                _objNotionalPrfLossFilterCriteria.FileName = "SHAREIODMAT";
            }
            // Must run last, because DefaultSettings reads _listClients and _FormTypeName to
            // enable controls and set labels.
            DefaultSettings();
        }

        /// <summary>
        /// Opened from the transactions screen. The form type decides between running-balance
        /// criteria and notional-style criteria.
        /// </summary>
        public NotionalProfitLossClientFile(FenraTo.QuanevoData.ClientwiseDetails.Transactions.TransactionsScreen objTransactionsScreen)
        {
            this.InitializeComponent();
            _TransactionsScreen = objTransactionsScreen;
            _objNotionalPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            _FormTypeName = objTransactionsScreen.FormType;
            // Dividend, net interest and stock blockade use the running-balance criteria with file
            // name INTEREST. In that branch _objNotionalPrfLossFilterCriteria stays the empty
            // object created above.
            if ((this._FormTypeName == FormTypeName.India_Dividend_Details || this._FormTypeName == FormTypeName.NetInterestDetails) || this._FormTypeName == FormTypeName.StockBlockade)
            {
                this.FormName = FormNameDefined.RunningBalance;
                _objRunningBalanceCriteria = new RunningBalanceCriteria();
                ListHelper.copyObject<RunningBalanceCriteria>(_objRunningBalanceCriteria, objTransactionsScreen.objRunningBalanceCriteria);
                _objRunningBalanceCriteria.FileName = "INTEREST";
            }
            else
            {
                this.FormName = FormNameDefined.Transaction;
                // Sets ClientListAngleSelection on the caller's own criteria object, before
                // copying, so the value 2 also stays on the transactions screen.
                if (objTransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.OptionType == "brStockExcha170")
                    objTransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;
                // Replaces the object created before the branch, so the copy starts from a fresh
                // instance.
                _objNotionalPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
                ListHelper.copyObject<NotionalPrfLossFilterCriteria>(_objNotionalPrfLossFilterCriteria, objTransactionsScreen.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria);
                // The scrip filter chosen on the transactions screen goes into the copied
                // criteria.
                _objNotionalPrfLossFilterCriteria.CScripcode = _TransactionsScreen._ScripFilter;
                _objNotionalPrfLossFilterCriteria.FileName = "CLTRANSACTION";
            }
            _listClients = ListHelper.copy<getClientlisttable>(objTransactionsScreen.cntrlSettlementWiseCodes.listClients);            
            DefaultSettings();
        }

        /// <summary>
        /// Opened from ultimate delivery status. Here the form type comes from the copied criteria,
        /// not from the screen, and the only-mismatch option is shown.
        /// </summary>
        public NotionalProfitLossClientFile(FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.UltimateDeliveryStatus objUltimateDeliveryStatus)
        {
            this.InitializeComponent();
            this._CurrActionControl = this.navCrud;
            this.FormName = FormNameDefined.UltimateStatus;
            _UltimateDeliveryStatus = objUltimateDeliveryStatus;
            _objUltimateStatusDeliveryCriteria = new UltimateStatusDeliveryCriteria(); 
            ListHelper.copyObject<UltimateStatusDeliveryCriteria>(_objUltimateStatusDeliveryCriteria, _UltimateDeliveryStatus.objUltimateStatusDeliveryCriteria);
            _FormTypeName = _objUltimateStatusDeliveryCriteria.FormType;
            _listClients = ListHelper.copy<getClientlisttable>(_UltimateDeliveryStatus.listClients);
            this.lytOnlyMismatch.Visibility = System.Windows.Visibility.Visible;

            DefaultSettings();
        }

        /// <summary>
        /// Opened from span margin. It copies criteria and client list and uses the form type
        /// stored in those criteria.
        /// </summary>
        public NotionalProfitLossClientFile(ClientSpanMargin objClientSpanMargin)
        {
            this.InitializeComponent();
            this.FormName = FormNameDefined.SpanMargin;
            _SpanMargin = objClientSpanMargin;
            _objClientSpanMarginCriteria = new ClientSpanMarginCriteria();
            ListHelper.copyObject<ClientSpanMarginCriteria>(_objClientSpanMarginCriteria, _SpanMargin.objClientSpanMarginCriteria);
            _FormTypeName = _objClientSpanMarginCriteria.FormType;
            _listClients = ListHelper.copy<getClientlisttable>(_SpanMargin.listClients);
            DefaultSettings();
        }

        /// <summary>
        /// Opened from the demat shares screen. Its OptionType string decides which extra layout
        /// groups appear.
        /// </summary>
        public NotionalProfitLossClientFile(DelSharesDematScr objDelSharesDelDtls)
        {
            this.InitializeComponent();
            this.FormName = FormNameDefined.DelSharesDemat;
            _DelSharesDemat = objDelSharesDelDtls;
            _objDelSharesDematCriteria = new DelSharesDematCriteria();
            ListHelper.copyObject<DelSharesDematCriteria>(_objDelSharesDematCriteria, _DelSharesDemat.objDelSharesDematCriteria);
            _FormTypeName = _objDelSharesDematCriteria.FormType;
            _listClients = ListHelper.copy<getClientlisttable>(_DelSharesDemat.listClients);

            if (objDelSharesDelDtls.OptionType.Equals("brClientWise210") || objDelSharesDelDtls.OptionType.Equals("brStockExcha176") || objDelSharesDelDtls.OptionType.Equals("brScripWiseD262") || objDelSharesDelDtls.OptionType.Equals("brClientWise216"))
            {
                // The chained assignment shows both delivery groups. For brClientWise216 the
                // delivery group is then collapsed again, leaving only the delivery-type group.
                this.lytDelivery.Visibility = lytDeliveryType.Visibility = System.Windows.Visibility.Visible;
                if (objDelSharesDelDtls.OptionType.Equals("brClientWise216"))
                    this.lytDelivery.Visibility = System.Windows.Visibility.Collapsed;
            }
            if (objDelSharesDelDtls.OptionType.Equals("brScripWiseD271"))
                this.lytRepType.Visibility = System.Windows.Visibility.Visible;
            DefaultSettings();
        }

        /// <summary>
        /// Collateral mode is driven only by an option string. No client list is copied, so
        /// _listClients stays null and DefaultSettings disables the selected-client check.
        /// </summary>
        public NotionalProfitLossClientFile(string tcOptionType)
        {
            this.InitializeComponent();
            this.FormName = FormNameDefined.Collateral;
            this._CurrActionControl = this.navCrud;
            tcOption = tcOptionType;

            this.lcSelectedClient.Visibility = Visibility.Collapsed;
            DefaultSettings();

            // Company start and end dates must be exactly dd/MM/yyyy. ParseExact throws
            // FormatException otherwise, which would end this constructor early.
            this.dtxtDateFrom.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            this.dtxtDateTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            this.spNoOfCopies.Width=70;
            this.txtFileName.Text = "CLCOLL";
            // IsLoading stays true until the asynchronous exchange load reports back.
            IsLoading = true;
            ShortCutBind();
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            // The handler is attached before getExchAsync so the completion event cannot be
            // missed.
            objQuanevo.getExchCompleted += new EventHandler<getExchCompletedEventArgs>(objQuanevo_getExchCompleted);
            // The exchange list loads asynchronously; objQuanevo_getExchCompleted fills it after the
            // constructor has returned.
            objQuanevo.getExchAsync();
            this.lytgCollDtls.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// The check boxes start null. frmSearch_SearchDone tests chkRange first and chkUDS only
        /// when the range box is not checked.
        /// </summary>
        CheckEdit chkAlphabeticalSelect = null;
        CheckEdit chkRange = null;
        CheckEdit chkUDS = null;
        public CheckEdit chkEntireAccounts = null;
        LDSearchWindow frmSearch = null;
        FenraTo.ReportDataProxy.MyServiceClient objReport = null;
        FenraTo.QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        FenraTo.AddonProxy.AddonServiceClient objAddon = null;
        /// <summary>
        /// Client filter text. The notional constructor pre-fills it with the caller's owner code.
        /// </summary>
        string lcClientFilter = string.Empty;
        /// <summary>
        /// Option string passed to the collateral constructor. LoadNotioalClientList declares a
        /// local int of the same name that hides it.
        /// </summary>
        string tcOption = string.Empty;
        CheckEdit nchkEntireExchange = null;
        List<ExchwithFirm> _listExchange = null;
        string tcCollClientFilter = string.Empty;
        string _StrClientcodes = string.Empty;

        /// <summary>
        /// Start and end account names and codes for the collateral range.
        /// </summary>
        string CollStartClientName = string.Empty;
        string CollEndClientName = string.Empty;
        string CollStartClientCode = string.Empty;
        string CollEndClientCode = string.Empty;

        /// <summary>
        /// Report variant. It picks which service call loads clients, which option number is sent,
        /// and which label the selected-client box shows.
        /// </summary>
        private FormTypeName _FormTypeName
        {
            get;
            set;
        }

        /// <summary>
        /// Identifies which calling screen opened this dialog. It also steers the collateral branch
        /// and the ultimate-status code formatting.
        /// </summary>
        private FormNameDefined FormName
        {
            get;
            set;
        }

        /// <summary>
        /// Collateral 
        /// </summary>
        /// <param name="_ClientFilter"></param>
        private void LoadNotioalClientList(string _ClientFilter)
        {
            // Picks one of three service calls. Results arrive later in the attached completion
            // handlers. A new service client is created on every call, so each handler is attached
            // to a fresh instance.
            try
            {
                ShowLoading(true);
                frmSearch.GridControl.ShowLoadingPanel = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                if (_FormTypeName == FormTypeName.NetInterestDetails || _FormTypeName == FormTypeName.India_Dividend_Details || _FormTypeName == FormTypeName.StockBlockade)
                {
                    // The outer condition guarantees one of the three checks below matches:
                    // dividend gives 1, net interest gives 2, stock blockade gives 3.
                    int tcOption = 2;
                    if (_FormTypeName == FormTypeName.India_Dividend_Details)
                        tcOption = 1;
                    if (_FormTypeName == FormTypeName.NetInterestDetails)
                        tcOption = 2;
                    if (_FormTypeName == FormTypeName.StockBlockade)
                        tcOption = 3;
                    objQuanevo.getClientListDetailsCompleted += new EventHandler<getClientListDetailsCompletedEventArgs>(objQuanevo_getClientListDetailsCompleted);
                    // The filter, sort order and market type come from the running-balance
                    // criteria, so this branch needs that object, which only the transactions
                    // constructor creates.
                    objQuanevo.getClientListDetailsAsync(_ClientFilter, _objRunningBalanceCriteria._SortingBy, tcOption, _objRunningBalanceCriteria.tnMarkettype);
                }
                else if (FormName == FormNameDefined.Collateral)
                {
                    objAddon = ServiceFactory.CreateAddonServiceClient();
                    IsLoading = true;
                    objAddon.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(objAddon_getClientlisttableCompleted);
                    // Collateral clients come from the addon service with fixed table and column
                    // arguments plus the caller's filter.
                    objAddon.getClientlisttableAsync(23, 0, "Clselprt", "Fibsacct1",  _ClientFilter, string.Empty, "Oracleyn");
                }
                else
                {
                    objQuanevo.getClientListCompleted += new EventHandler<getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
                    // The same filter text is appended to both the cash prefix string and the F&O
                    // prefix string. The remaining arguments pass the stored range bounds, three
                    // zeros and an empty date.
                    objQuanevo.getClientListAsync(_objNotionalPrfLossFilterCriteria.ClientListAngleSelection, _objNotionalPrfLossFilterCriteria.SortingBy,
                                                               _objNotionalPrfLossFilterCriteria.CashString + _ClientFilter, _objNotionalPrfLossFilterCriteria.FoString + _ClientFilter, _objNotionalPrfLossFilterCriteria.tcStartclientcode, _objNotionalPrfLossFilterCriteria.tcEndclientcode, _objNotionalPrfLossFilterCriteria.tcStartclientname, _objNotionalPrfLossFilterCriteria.tcEndclientname, _objNotionalPrfLossFilterCriteria.tcClientfilter, 0, 0, 0, default(DateTime));
                }
            }
            catch (Exception ex)
            {
                // Only the grid's loading panel is hidden here. The ShowLoading(true) set above is
                // not reversed on failure.
                frmSearch.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads clients for the ultimate delivery forms through the net-final list call, using the
        /// POA date from the copied criteria.
        /// </summary>
        private void LoadUltimateClientList(string _ClientFilter)
        {
            try
            {
                ShowLoading(true);
                frmSearch.GridControl.ShowLoadingPanel = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                // Ultimate_Status forces angle 18 and SandQMatch forces 19. Any other form type
                // keeps the angle copied from the caller.
                if (_FormTypeName == FormTypeName.Ultimate_Status)
                    _objUltimateStatusDeliveryCriteria.ClientAngleSelection = 18;
                else if (_FormTypeName == FormTypeName.SandQMatch)
                    _objUltimateStatusDeliveryCriteria.ClientAngleSelection = 19;
                objQuanevo.getNetFinalClientListCompleted += new EventHandler<getNetFinalClientListCompletedEventArgs>(objQuanevo_getNetFinalClientListCompleted);
                objQuanevo.getNetFinalClientListAsync(
                    _objUltimateStatusDeliveryCriteria.ClientAngleSelection,
                    "FIBSACCT", _ClientFilter, _objUltimateStatusDeliveryCriteria.POADate);
            }
            catch (Exception ex)
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Methods

        /// <summary>
        /// Shared tail of every constructor. It needs _listClients and _FormTypeName to be set
        /// already, and it creates frmSearch, which the load methods use.
        /// </summary>
        private void DefaultSettings()
        {
            // The OK action always reports success to the navigation control, whatever OkClick
            // does.
            this.navCrud.OkFunc = () => { OkClick(); return true; };
            AddDefaultEntry();
            if (_listClients != null)
            {
                // A null list and an empty list are handled the same way: the selected-client
                // option is disabled and the list is marked empty.
                if (_listClients.Count == 0)
                {
                    this.chkSelectedClient.IsEnabled = false;
                    IsClientListEmpty = true;
                }
                else
                {
                    IsClientListEmpty = false;
                }
            }
            else
            {
                this.chkSelectedClient.IsEnabled = false;
                IsClientListEmpty = true;
            }
            if (_FormTypeName == FormTypeName.Scrip_WiseD)
            {
                this.lcSelectedClient.Label = "Selected Scrip";
            }
            if (_FormTypeName == FormTypeName.StockExchange)
            {
                this.lcSelectedClient.Label = "Selected Exchange";
            }
            // A new search window is created on each call, and its radio-button and search-done
            // events are routed to this control.
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            EnabledControls(false);
        }

        /// <summary>
        /// Runs when the search window closes. completedWork false means nothing is taken.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // Range mode compares account names with culture-sensitive string.Compare so
                    // that start never sorts after end. Example: with end "MEHTA", picking "PATEL"
                    // as start gives a negative compare, so the start is cleared and a message is
                    // shown.
                    if (chkRange.IsChecked == true)
                    {
                        // Ignores the close when no valid grid row has focus.
                        if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                        {
                            getClientlisttable objClientGridList = frmSearch.GridControl.SelectedItem as getClientlisttable;
                            if (IsRangeFromSelected)
                            {
                                if (butNameTo.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameTo.Text, objClientGridList.FIBSACCT) < 0)
                                    {
                                        MessageHelper.Show("Start Account Name Should be small than End Account Name");
                                        butNameFrom.Text = string.Empty;
                                    }
                                    else
                                    {
                                        butNameFrom.Text = objClientGridList.FIBSACCT;
                                        txtFromClientCode.Text = objClientGridList.OOWNCODE;
                                    }
                                }
                                else
                                {
                                    butNameFrom.Text = objClientGridList.FIBSACCT;
                                    txtFromClientCode.Text = objClientGridList.OOWNCODE;
                                }
                            }
                            else
                            {
                                // The end name is only set once a start name exists. If the start
                                // is blank, the end pick is dropped.
                                if (butNameFrom.Text.Trim() != string.Empty)
                                {
                                    if (string.Compare(butNameFrom.Text, objClientGridList.FIBSACCT) > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        butNameTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        butNameTo.Text = objClientGridList.FIBSACCT;
                                        txtToClientCode.Text = objClientGridList.OOWNCODE;
                                    }
                                }
                            }
                        }
                    }
                    else if (chkUDS.IsChecked == true)
                    {
                        // Flattens every group of selected items into one list, then keeps the
                        // rows with NSelect set and joins their codes, each followed by a comma.
                        List<getClientlisttable> list = new List<getClientlisttable>();
                        string selectedClint = string.Empty;
                        for (Int16 index = 0; index < frmSearch.molSelectedItems.Count; index++)
                        {
                            foreach (var item in frmSearch.molSelectedItems.ElementAt(index).Value as IList<object>)
                                list.Add(item as getClientlisttable);
                        }
                        foreach (var item in list)
                            if (item.NSelect)
                                selectedClint = selectedClint + item.OOWNCODE + ",";
                        if (selectedClint != "")
                        {
                            // Spaces are stripped from both strings so the duplicate check
                            // compares bare codes.
                            butNameFrom.Text = FormatUDSFiled(butNameFrom.Text.Replace(" ", ""), selectedClint.Replace(" ", ""));
                            // Only the Ultimate_Status variant also stores code/branch pairs in
                            // its criteria.
                            if (this.FormName == FormNameDefined.UltimateStatus && this._FormTypeName == FormTypeName.Ultimate_Status)
                                this._objUltimateStatusDeliveryCriteria.OOWNCODE = FormatUDSUltimate(butNameFrom.Text.Replace(" ", ""), selectedClint.Replace(" ", ""), list);
                        }
                    }
                    frmSearch.Hide();
                    // Resets only the local parameter and has no effect outside this method.
                    completedWork = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Merges the new codes into the old list the same way as FormatUDSFiled, then emits
        /// "code,BRCODE;" for each code found in listClient. Codes missing from the list are
        /// dropped. Example: old "A1", new "B2," with branches 10 and 20 gives "A1,10;B2,20;".
        /// </summary>
        private string FormatUDSUltimate(string _OldString, string _NewString, List<getClientlisttable> listClient)
        {
            string finalString = _OldString;
            foreach (var item in _NewString.Split(','))
            {
                if (item.Trim() != string.Empty)
                    if (!_OldString.Contains(item)) finalString = finalString + string.Format(",{0}", item);
            }
            // Removes the leading comma left when the old string is empty. Example: old "" and new
            // "C1,C2," build ",C1,C2", which becomes "C1,C2".
            if (finalString.Length > 0)
                if (finalString.Substring(0, 1).Contains(","))
                    finalString = finalString.Substring(1, finalString.Length - 1);

            string newString=string.Empty;
            string[] _NewClient = finalString.Split(',');
            foreach (var item in _NewClient)
            {
                getClientlisttable objClient = listClient.Where(o => o.OOWNCODE == item).FirstOrDefault();
                if (objClient != null)
                {
                     newString +=  string.Format("{0},{1};", item, objClient.BRCODE); ;
                }
            }
            return newString;
        }

        /// <summary>
        /// Appends each non-blank new code that is not already an exact entry of the old comma
        /// list. Example: old "C1,C2", new "C2,C3," gives "C1,C2,C3".
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string finalString = _OldString;
            foreach (var item in _NewString.Split(','))
            {
                if (item.Trim() != string.Empty)
                    if (!_OldString.Split(',').Contains(item)) finalString = finalString + string.Format(",{0}", item);
            }
            if (finalString.Length > 0)
                if (finalString.Substring(0, 1).Contains(","))
                    finalString = finalString.Substring(1, finalString.Length - 1);
            return finalString;
        }

        /// <summary>
        /// Binds the copied list to the search grid and clears both loading indicators. A null list
        /// still gets bound after the message.
        /// </summary>
        private void GetClientList()
        {
            if (_listClients == null)
            {
                MessageHelper.Show("No Data Found.");
            }
            frmSearch.ItemsSource = _listClients;
            frmSearch.GridControl.ShowLoadingPanel = false;
            ShowLoading(false);
        }

        #endregion 

    }
}
