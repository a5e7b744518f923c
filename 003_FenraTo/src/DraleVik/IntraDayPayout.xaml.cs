/*
 * Lets a user pick a client, load that client's intraday payout figures and bank accounts, and
 * submit one payment request for them. The CRUDD toolbar drives the form through the delegates
 * wired in CrudCall. Add or Edit resets the bound PaymentRequestEntity and enables the entry
 * editors. Choosing a client (typed code or search window) sets TempCode, and
 * GetIntraPayoutDetails then fills the entity, the bank-account combo and the risk grid. Save
 * sends the entity in a chain of asynchronous steps: serialize and compress it, upload it as a zip
 * file, ask the DayToDay service to process that file, then commit or cancel the toolbar
 * transaction.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Text.RegularExpressions;
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.MasterProxy;
using Model;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo.DraleVik
{
    public partial class IntraDayPayout : BaseControl,IBaseControl
    {
        #region Variables

        private bool PayReqClientStatus;
        private Uploader objUploader;
        /// <summary>
        /// _Proxy is created again for each details load and each save; its completion handlers
        /// detach themselves, and Dispose aborts whichever instance is current at that moment.
        /// </summary>
        DayToDayServiceClient _Proxy = null;
        MasterServiceClient Proxy = null;
        AddonServiceClient _ProxyAddon = null;
        /// <summary>
        /// Client list cached after its first successful fetch, so later searches open the window
        /// without another service call.
        /// </summary>
        List<ModClient> _clientList = null;
        List<PayReqCliBank> _PayReqCliBank = new List<PayReqCliBank>();
        LDSearchWindow gcUds = null;
        /// <summary>
        /// First character of the CRUDD state string, captured by Add, Edit, Cancel and Delte and
        /// later sent to the save call as the operation code.
        /// </summary>
        string CrudState = string.Empty;
        string CurrCRUDState = string.Empty;
        string ExcelFileName = string.Empty;
        /// <summary>
        /// Client code whose details GetIntraPayoutDetails loads next; set by a search selection or
        /// by MyButtonEdit_Click and cleared whenever the form is reset.
        /// </summary>
        private string TempCode = string.Empty;
        private bool BankDetails = false;
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// Set to 1 by Search_Click so the search window opens once the client list is available;
        /// reset to 0 when a client is chosen.
        /// </summary>
        int SearchShow = 0;
        PayReqClientStatusCheck PayInActiveSuspended = new PayReqClientStatusCheck();
        PayReqClientStatusCheck DebarredClient = new PayReqClientStatusCheck();
        PayReqClientStatusCheck PaymentEntryStatus = new PayReqClientStatusCheck();
        private App app = (App)Application.Current;

        /// <summary>
        /// Wraps lyData.DataContext; the getter returns null whenever the context is not a
        /// PaymentRequestEntity. The setter clears the context first so bindings refresh even when
        /// the same instance is assigned again.
        /// </summary>
        public PaymentRequestEntity PaymentRequestEntity
        {
            get { return (lyData.DataContext as PaymentRequestEntity); }
            set
            {
                lyData.DataContext = null;
                lyData.DataContext = value;
            }
        }

        int tnEntirerefno = 0;
        string tcReferencenumber = string.Empty;

        List<string> Roles = new List<string>();

        /// <summary>
        /// Bank accounts bound to cboBankAcc; the setter nulls ItemsSource first so the combo
        /// rebinds even for the same list.
        /// </summary>
        List<PayClientBank> SourceClientAccount
        {
            get { return cboBankAcc.ItemsSource as List<PayClientBank>; }
            set
            {
                cboBankAcc.ItemsSource = null;
                cboBankAcc.ItemsSource = value;
            }
        }

        /// <summary>
        /// Pay-mode catalogue from the control's resources; it is null if the "RequestModeSource"
        /// resource is missing or of another type, and every filter of cboPayMode starts from its
        /// BankUploadMod list.
        /// </summary>
        BankUploadMode bankBank
        {
            get { return Resources["RequestModeSource"] as BankUploadMode; }
        }
        #endregion

        #region Constructor and InitializeComponent
        public IntraDayPayout()
        {
            InitializeComponent();
            Load();
        }
        #endregion

        #region Methods

        /// <summary>
        /// Startup order: CRUDD delegates are wired first, so the role call issued last in
        /// RolesFlipInitalized applies its button list to a toolbar that is already configured. The
        /// form opens locked (IsActive(false)) with both date filters set to today.
        /// </summary>
        private void Load()
        {
            CrudCall();
            AllowMultipleInstance = false;
            IsActive(false);
            FromDate.DateTime = DateTime.Now;
            ToDate.DateTime = DateTime.Now;
            cboPayStatus.SelectedIndex = 0;
            isRequired();
            GetPaymentRequestInitialData();
            GenerateBrowseWindow();
            RolesFlipInitalized();
        }

        /// <summary>
        /// Connects each CRUDD toolbar action to the matching method of this form; CRUDD calls
        /// these delegates, and each returns true after handling the action.
        /// </summary>
        private void CrudCall()
        {
            this._CurrCRUDControl = CRUDD;
            CRUDD.AddFunc = new Func<bool>(Add);
            CRUDD.ValidateFunc = new Func<bool>(Validate);
            CRUDD.SaveFunc = new Func<bool>(Save);
            CRUDD.EditFunc = new Func<bool>(Edit);
            CRUDD.DeleteFunc = new Func<bool>(Delte);
            CRUDD.CancelFunc = new Func<bool>(Cancel);
            CRUDD.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }

        /// <summary>
        /// Starts an asynchronous roles request; when it completes, the loading flag is cleared,
        /// the returned buttons are stored in Roles and passed with CRUDD to Helper.RoleButton.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (src, s) =>
            {
                IsLoading = false;
                Roles = s.RoleButton;
                Helper.RoleButton(CRUDD, s.RoleButton);
            };
            _ProxyAddon.CommonRolesDetailsAsync("PAYMENTREQUEST", "PAYMENTREQUEST", "PAYMENTREQUEST");
        }

        string lcXmlFileName = string.Empty;

        /// <summary>
        /// Fills the shortcut-help grid that InfoClick shows; the key captions here only describe
        /// shortcuts and bind no keys themselves.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> ShortCutInfo = new List<tbllds>();
            ShortCutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "PAYMENTREQUEST" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PAYMENTREQUEST" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PAYMENTREQUEST" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Export To Excel", STr2 = "Alt + U", STr3 = "Export To Excel" });
            ShortCutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(ShortCutInfo, true);
        }

        /// <summary>
        /// The client-code field is made optional while the search window is open and made required
        /// again in gcUds_SearchDone once a client is picked.
        /// </summary>
        private void Search_Click(object sender, RoutedEventArgs e)
        {
            SearchShow = 1;
            getClientList("Search");
            MyControlManager.SetIsRequired(cboClientCode, false);
        }

        string cUserState = string.Empty;
      
        private void showSearchPanel<T>(List<T> list, string type)
        {
        }

        /// <summary>
        /// Rebuilds the search window's two columns; Generate takes positional pipe-separated
        /// lists, so each array must hold exactly one entry per column, in the same order.
        /// </summary>
        public void GridColumnGenerator()
        {
            gcUds.Columns.Clear();
            gcUds.Title = "Search Window";
            string[] columnNames = { "Client Code", "Client Name" };
            string[] fieldNames = { "clientCode", "clientName" };
            string[] allowSort = { "Y", "Y" };
            string[] columnWidths = { "100", "250" };
            string[] alignments = { "C", "C" };
            string[] visibles = { "N", "N" };
            SearchBox ofltr = new SearchBox();
            ofltr.Generate(string.Join("|", columnNames), string.Join("|", fieldNames), string.Join("|", allowSort), string.Join("|", columnWidths),
                string.Join("|", alignments), string.Join("|", visibles), gcUds.GridControl);
        }

        /// <summary>
        /// Service Call from Proxy Client
        /// </summary>
        private void getClientList(string tcCall)
        {
            // With no cached list, the list is fetched and Proxy_getClientViewCompleted opens the
            // window when the call tag is "Search"; with a cached list, the window opens at once,
            // but only while SearchShow is 1.
            if (_clientList == null || _clientList.Count == 0)
            {
                IsLoading = true;
                Proxy = ServiceFactory.CreateMasterClient();
                Proxy.getClientViewCompleted += new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
                Proxy.getClientViewAsync(tcCall);
            }
            else
            {
                if (SearchShow == 1)
                {
                    gcUds = new LDSearchWindow();
                    gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                    gcUds.Closed += new EventHandler(gcUds_Closed);
                    GridColumnGenerator();
                    gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                    gcUds.ShowDialog();
                    gcUds.Focus();
                }
            }
        }

        /// <summary>
        /// The first character of the CRUDD state string is passed as the call's user state, and
        /// _Proxy_getIntraDayPayoutCompleted matches it against "I" or "U" to choose how to unpack
        /// the result.
        /// </summary>
        private void GetIntraPayoutDetails()
        {
            string cstring = (CRUDD.getCRUDString()).ToString();
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.getIntraDayPayoutCompleted += new EventHandler<getIntraDayPayoutCompletedEventArgs>(_Proxy_getIntraDayPayoutCompleted);
            _Proxy.getIntraDayPayoutAsync(TempCode, cstring, cstring.Substring(0, 1));
        }

        /// <summary>
        /// Handles the letter buttons of the search window; the clicked button's content text is
        /// the filter key.
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, System.EventArgs e1)
        {
            try
            {
                if (_clientList != null && _clientList.Count > 0)
                {
                    string lcFilter = string.Empty; List<ModClient> Source;
                    
                    GridColumnGenerator();
                    gcUds.Focus();
                    gcUds.GridControl.ShowLoadingPanel = true;
                    lcFilter = ((ContentControl)sender).Content.ToString();
                    // "Refresh" and "Confirm" leave the grid's current rows in place; the
                    // remaining keys replace the source.
                    if ((lcFilter != "Refresh") & (lcFilter != "Confirm"))
                    {
                        if (lcFilter == "All")
                        {
                            gcUds.GridControl.ItemsSource = _clientList;
                        }
                        else if (lcFilter == "0-9")
                        {
                            // "0-9" keeps names whose first character is a digit, in cached order;
                            // "All" above shows the cached list unsorted.
                            gcUds.GridControl.ItemsSource = _clientList.Where(x => x.clientName.StartsWith("0") || x.clientName.StartsWith("1") || x.clientName.StartsWith("2") || x.clientName.StartsWith("3") || x.clientName.StartsWith("4") || x.clientName.StartsWith("5") || x.clientName.StartsWith("6") || x.clientName.StartsWith("7") || x.clientName.StartsWith("8") || x.clientName.StartsWith("9")).ToList();
                        }
                        else
                        {
                            // Any other key is a name prefix, case-sensitive, sorted by name; for
                            // example the key "A" keeps "Alpha Traders" but drops "alpha traders"
                            // and "Beta".
                            Source = _clientList.Where(x => x.clientName.StartsWith(lcFilter)).OrderBy(x => x.clientName).ToList();
                            gcUds.GridControl.ItemsSource = Source;
                        }
                    }
                    gcUds.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception SearchException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(SearchException.Message, SearchException.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Detaches the search handler once the search window closes
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            // Only the selection handler is removed; the window's other handlers are not, and a
            // new window with fresh subscriptions is created on each search.
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }

        /// <summary>
        /// Event Captured from Search Pop up Window to Populate the Selected Client
        /// </summary>
        /// <param name="completedWork"></param>
        void gcUds_SearchDone(bool completedWork)
        {
            // The row selected in the search grid supplies both code and name, and its code
            // becomes TempCode for the next details load.
            PaymentRequestEntity.Clientcode = (gcUds.GridControl.SelectedItem as ModClient).clientCode;
            PaymentRequestEntity.ClientName = (gcUds.GridControl.SelectedItem as ModClient).clientName;
            TempCode = (PaymentRequestEntity.Clientcode);
            gcUds.Close();
            SearchShow = 0;
            MyControlManager.SetIsRequired(cboClientCode, true);
        }

        void oProxy_getClientViewCompleted(object sender, getClientViewCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                if (DeCompressor.Execute(e.Result, e.Error, out _clientList))
                {
                    if (_clientList != null && _clientList.Count != 0)
                        showSearchPanel(_clientList, "Client");
                }
            }
        }

        /// <summary>
        /// Defines the twelve columns of the risk grid; all six pipe-separated strings carry twelve
        /// entries, and a column added to one string must be added at the same position in the
        /// others.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            string tcColumnCaptions = string.Empty;
            string tcColumnWidths = string.Empty;
            string tcColumnTypes = string.Empty;
            string tcFieldNames = string.Empty;
            string tcDecimals = string.Empty;
            string tcAllowSorting = string.Empty;

            tcColumnCaptions = "Client Code|Client Name|Trial Balance|Financial Balance|Stock Position|POA Stocks|Span Margin|Fo Exposure|Os Sales|Margin |NAM Margin BH (Cut)|DPC Charges";
            tcColumnTypes = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            tcAllowSorting = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            tcDecimals = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            tcColumnWidths = "100|125|100|100|100|100|100|100|100|100|100|100";

            // Field names must match the properties of the rows later set as
            // dgvPaymentRequest.ItemsSource, otherwise those columns stay empty.
            tcFieldNames = "Clientcode|Clientname|Ledgeramount|Financeamount|Benstock|Poastock|Margin|Foexposure|Ossale|Netmargin|Netmarginb|Dpcharges";

            mGridGenrater.Generate(tcColumnCaptions, tcFieldNames, tcAllowSorting, tcColumnWidths, tcColumnTypes
                , tcDecimals, dgvPaymentRequest);
        }

        #region Fill Initial 24 Status Of Master Window
        /// <summary>
        /// Enables or disables the entry editors as a group; the date filters always take the
        /// opposite state, so they are usable only while the form is locked.
        /// </summary>
        private void IsActive(bool Value)
        {
            cboClientCode.IsEnabled = Value;
            btnClient.IsEnabled = Value;
            cboBankAcc.IsEnabled = Value;
            txtClientName.IsEnabled = Value;
            txtMaxPayOut.IsEnabled = Value;
            txtReqPayout.IsEnabled = Value;
            txtClearBalance.IsEnabled = Value;
            txtIFSCCode.IsEnabled = Value;
            txtLedgerBalance.IsEnabled = Value;
            txtRemark.IsEnabled = Value;
            cboBankAcc.IsEnabled = Value;
            cboPayMode.IsEnabled = Value;
            txtRemark.IsEnabled = Value;
            FromDate.IsEnabled = !Value;
            ToDate.IsEnabled = !Value;
        }

        /// <summary>
        /// Marks the mandatory entry fields; the default false clears the markers when the form is
        /// locked or cancelled.
        /// </summary>
        private void isRequired(bool TrueFalse = false)
        {
            MyControlManager.SetIsRequired(cboClientCode, TrueFalse);
            MyControlManager.SetIsRequired(txtMaxPayOut, TrueFalse);
            MyControlManager.SetIsRequired(txtReqPayout, TrueFalse);
            MyControlManager.SetIsRequired(cboBankAcc, TrueFalse);
            MyControlManager.SetIsRequired(cboPayMode, TrueFalse);
            MyControlManager.SetIsRequired(txtIFSCCode, TrueFalse);
        }
        #endregion

        #region Variables
        List<ComboBoxData> _cboSelect = null;
        #endregion

        #region Fill Payment Request Initial Activity
        /// <summary>
        /// Each option pairs a caption with an SQL condition fragment ending in "between", so
        /// whatever uses the selected value must append a lower and an upper bound.
        /// </summary>
        private void GetPaymentRequestInitialData()
        {
            _cboSelect = new List<ComboBoxData>();
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Reference Number", CValueMember = " and TBLPAYREQUEST.nTokennumber between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Request Date", CValueMember = " and trunc(TBLPAYREQUEST.DREQUESTDATE) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Client Code", CValueMember = " and Upper(TBLPAYREQUEST.CCLIENTCODE) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Client Name", CValueMember = " and Trim(Ldfibs.Fibsacct) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Branch Code", CValueMember = " and Trim(Ldfibs.Brcode) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Accepted Mode", CValueMember = " and Upper(TBLPAYBANKREC.CACCEPTEDMODE) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Amount", CValueMember = " and TBLPAYREQUEST.NAMOUNTREQUESTED between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Approved By", CValueMember = " and Upper(TBLPAYREQUEST.cApprovedby) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Bank Account Number", CValueMember = " and TBLPAYBANKREC.CBANKACCOUNTNUMBER between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Bank Name", CValueMember = " and Trim(BANK.fibsacct) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Remark", CValueMember = " and TBLPAYREQUEST.CUSERNOTES between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Status", CValueMember = " and TBLPAYREQUEST.CSTATUS between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Transfer Mode", CValueMember = " and Upper(TBLPAYBANKREC.CBANKMODEOFTRANSFER) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Approved Date", CValueMember = " and trunc(TBLPAYREQUEST.dapproveddate) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Voucher Number", CValueMember = " and TBLPAYREQUEST.CVOUCHERNUMBER between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Realization Status", CValueMember = " and TBLPAYREQUEST.CRealizationStatus between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "IFSC Code", CValueMember = " and TBLPAYBANKREC.CIFSCCODE between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Punch By", CValueMember = " and Upper(Trim(TBLPAYREQUEST.CREQUESTEDBY)) between " });
            _cboSelect.Add(new ComboBoxData() { DisplayMember = "Punch At", CValueMember = " and Upper(Trim(TBLPAYREQUEST.cEntrydoneat)) between " });
            cboSelect.ItemsSource = _cboSelect;
        }

        #endregion

        #region Fill Initial Grid Data in Grid
        private void IntialGridData(string tcMainString)
        {
        }
        #endregion

        #region Data Copy
        /// <summary>
        /// Builds a fresh entity from a PayReqCliBank with the same field values; Token goes
        /// through Convert.ToInt32 to become the entity's int token.
        /// </summary>
        private PaymentRequestEntity fnPayRequpdate(PayReqCliBank lo)
        {
            return new PaymentRequestEntity
            {
                Clientcode = lo.Clientcode,
                ClientName = lo.ClientName,
                MaxPayout = lo.MaxPayout,
                LedgerBal = lo.LedgerBal,
                ClearBalance = lo.ClearBalance,
                ReceivedAmt = lo.ReceivedAmt,
                BankAccountNumber = lo.BankAccountNumber,
                PaymentMode = lo.PaymentMode,
                IFSCCode = lo.IFSCCode,
                Remark = lo.Remark,
                PanNumber = lo.PanNumber,
                Status = lo.Status,
                BankCode = lo.BankCode,
                BankName = lo.BankName,
                Token = Convert.ToInt32(lo.Token),
            };
        }

        #endregion

        #region Set Payment Request

        /// <summary>
        /// The first empty mandatory field produces a message focused on that control and stops the
        /// method, with no upload and the loading flag untouched.
        /// </summary>
        private void SetPaymentRequest(bool IsCancel = true)
        {
            if (string.IsNullOrWhiteSpace(txtMaxPayOut.Text))
            {
                MessageHelper.Show("Max Payout can not be left Empty", "Max Payout Problem", txtMaxPayOut);
            }
            else if (string.IsNullOrWhiteSpace(txtReqPayout.Text))
            {
                MessageHelper.Show("Req. Payout can not be left Empty", "Req. Payout Problem", txtReqPayout);
            }
            else if (string.IsNullOrWhiteSpace(cboBankAcc.DisplayText))
            {
                MessageHelper.Show("Bank A/c # can not be left Empty", "Bank A/c # Problem", cboBankAcc);
            }
            else if (string.IsNullOrWhiteSpace(cboPayMode.Text))
            {
                MessageHelper.Show("Payment Mode can not be left Empty", "Payment Mode Problem", cboPayMode);
            }
            else
            {
                // The loading flag set here is cleared by the save completion or by the upload
                // error handler.
                IsLoading = true;
                // The first letter of the toolbar state is sent inside the payload as the action,
                // and the status is always reset to PENDING for the service.
                PaymentRequestEntity.UserAction = (CRUDD.getCRUDString()).ToString().Substring(0, 1);
                PaymentRequestEntity.Status = "PENDING";
                PaymentRequestEntity.FirmNumber = app.gcFirmnumber;

                // The bound entity is copied field by field into a new single-item list, so later
                // edits to the form do not change what has been serialized.
                List<PaymentRequestEntity> _PayReqEntity = new List<PaymentRequestEntity>();
                _PayReqEntity.Add(new PaymentRequestEntity
                {
                    Clientcode = PaymentRequestEntity.Clientcode,
                    ClientName = PaymentRequestEntity.ClientName,
                    MaxPayout = PaymentRequestEntity.MaxPayout,
                    LedgerBal = PaymentRequestEntity.LedgerBal,
                    ClearBalance = PaymentRequestEntity.ClearBalance,
                    ReceivedAmt = PaymentRequestEntity.ReceivedAmt,
                    BankAccountNumber = PaymentRequestEntity.BankAccountNumber,
                    PaymentMode = PaymentRequestEntity.PaymentMode,
                    IFSCCode = PaymentRequestEntity.IFSCCode,
                    Remark = PaymentRequestEntity.Remark,
                    PanNumber = PaymentRequestEntity.PanNumber,
                    Status = PaymentRequestEntity.Status,
                    BankCode = PaymentRequestEntity.BankCode,
                    BankName = PaymentRequestEntity.BankName,
                    Token = PaymentRequestEntity.Token,
                    UserAction = PaymentRequestEntity.UserAction,
                    FirmNumber=PaymentRequestEntity.FirmNumber,
                });

                _Proxy = ServiceFactory.CreateDayToDayClient();
                // A GUID keeps each upload name unique; the same name is read in
                // objUploader_FileUploadCompleted to tell the service which file to process.
                lcXmlFileName = "PayReqTransfer_" + System.Guid.NewGuid().ToString() + ".zip";
                // The list is serialized and then compressed, and the compressed bytes are what
                // the uploader sends.
                byte[] PayReqBytes = ServerSerialization.Client.Serialize(_PayReqEntity);
                byte[] PayReqZipBytes = DeCompressor.GetCompressedByteArray(PayReqBytes);

                cUserState = Convert.ToString("DalvezoAddonPayReqSingle");
                objUploader = new Uploader(lcXmlFileName, PayReqZipBytes);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // The save continues asynchronously: objUploader_FileUploadCompleted requests
                // processing and _Proxy_SetPaymentRequest_SaveCompleted finishes the transaction,
                // while objUploader_UploadError reports failure.
                objUploader.StartUpload();
            }
        }
        #endregion

        #endregion

        /// <summary>
        /// Loads details for the client code typed in the box; an empty display text does nothing.
        /// </summary>
        private void MyButtonEdit_Click(object sender, MouseButtonEventArgs e)
        {
            if (!cboClientCode.DisplayText.Equals(string.Empty))
            {
                TempCode = cboClientCode.DisplayText;
                GetIntraPayoutDetails();
            }
        }

        #region Combo Box Selected Index Changed Data

        /// <summary>
        /// Adjusts the allowed pay modes and the IFSC requirement to the chosen account's own
        /// payment mode, then copies the account's bank fields into the entity.
        /// </summary>
        private void cboBankAcc_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            var lo = cboBankAcc.SelectedItem as PayClientBank;
            if (lo != null)
            {
                // In Edit state an account with a blank IFSC takes the IFSC already held on the
                // entity, so a stored code is not lost when the account is selected again.
                if (string.IsNullOrWhiteSpace(lo.IFSCCode))
                    if (CRUDD.CurrFormState == FormStates.Edit) lo.IFSCCode = PaymentRequestEntity.IFSCCode;

                if (lo != null)
                {
                    switch (lo.PaymentMode)
                    {
                        case "Transfer":
                            // A Transfer account with an IFSC may use NEFT, Transfer or RTGS;
                            // without one only Transfer is offered and IFSC stops being required.
                            if (lo.IFSCCode != "")
                            {
                                var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                                    .Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.Transfer.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList());
                                cboPayMode.ItemsSource = ipaylocal;
                                cboPayMode.SelectedIndex = 0;
                                cboPayMode.IsReadOnly = false;
                            }
                            else
                            {
                                var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                                    .Where(z => z.CValueMember == BankUploadModeSC.Transfer.ToString()).ToList());
                                cboPayMode.ItemsSource = ipaylocal;
                                cboPayMode.SelectedIndex = 0;
                                MyControlManager.SetIsRequired(txtIFSCCode, false);
                                cboPayMode.IsReadOnly = false;
                            }
                            break;
                        case "PGP":
                        case "DD":
                        case "Cheque":
                            MyControlManager.SetIsRequired(txtIFSCCode, false);
                            // PGP, DD and Cheque accounts with an IFSC may use NEFT or RTGS and
                            // need the IFSC; without one every mode except Transfer is offered,
                            // and no item is preselected.
                            if (lo.IFSCCode != "")
                            {
                                MyControlManager.SetIsRequired(txtIFSCCode, true);
                                var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                                    .Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList());
                                cboPayMode.ItemsSource = ipaylocal;
                                cboPayMode.SelectedIndex = 0;
                                cboPayMode.IsReadOnly = false;
                            }
                            else
                            {
                                var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                                    .Where(z => z.CValueMember != BankUploadModeSC.Transfer.ToString()).ToList());
                                cboPayMode.ItemsSource = ipaylocal;
                                cboPayMode.IsReadOnly = false;
                            }
                            break;
                        // NEFT and RTGS accounts keep the current pay-mode list and only make the
                        // IFSC mandatory.
                        case "NEFT":
                        case "RTGS":
                            MyControlManager.SetIsRequired(txtIFSCCode, true);
                            break;
                    }

                    // The entity's payment mode follows the combo's selection; when nothing is
                    // selected the previous mode stays.
                    if (cboPayMode.SelectedItem != null)
                        PaymentRequestEntity.PaymentMode = Convert.ToString((cboPayMode.SelectedItem as ComboBoxData).CValueMember);
                    PaymentRequestEntity.BankCode = lo.BankCode;
                    PaymentRequestEntity.BankName = lo.BankName;
                    PaymentRequestEntity.BankAccountNumber = lo.BankAccountNumber;
                    PaymentRequestEntity.IFSCCode = lo.IFSCCode;
                }
            }
        }

        /// <summary>
        /// Keeps the entity's payment mode in sync with the combo, except in Search state, where
        /// the combo does not overwrite the loaded value.
        /// </summary>
        private void cboPayMode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboPayMode.SelectedItem != null && CRUDD.CurrFormState != FormStates.Search) 
                PaymentRequestEntity.PaymentMode = Convert.ToString((cboPayMode.SelectedItem as ComboBoxData).CValueMember);

            // IFSC becomes mandatory only when it is an empty string and the mode is RTGS or NEFT;
            // for example mode "NEFT" with IFSC "" makes it required, while mode "Cheque" clears
            // the requirement.
            if (PaymentRequestEntity.IFSCCode == "" && (PaymentRequestEntity.PaymentMode == "RTGS" || PaymentRequestEntity.PaymentMode == "NEFT"))
            { MyControlManager.SetIsRequired(txtIFSCCode, true); }
            else
            { MyControlManager.SetIsRequired(txtIFSCCode, false); }
        }

        #endregion
        #region Shortcut info
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Conventional Crud

        #region Add Functionality
        /// <summary>
        /// Starts a new request with an empty entity, no bank accounts and the full pay-mode list,
        /// and swaps the read-only bank and mode text boxes for their editable combos.
        /// </summary>
        private bool Add()
        {
            PaymentRequestEntity = new PaymentRequestEntity();
            SourceClientAccount = new List<PayClientBank>();
            // Captured now so the later save call receives the operation that was active when
            // entry began.
            CrudState = (CRUDD.getCRUDString()).ToString().Substring(0, 1);
            TempCode = string.Empty;
            IsActive(true);
            isRequired(true);
            // The full list is restored because earlier account selections or validation may have
            // narrowed the combo.
            cboPayMode.ItemsSource = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList());
            txtBank.Visibility = Visibility.Collapsed;
            cboBankAcc.Visibility = Visibility.Visible;
            txtPayMode.Visibility = Visibility.Collapsed;
            cboPayMode.Visibility = Visibility.Visible;

            cboClientCode.Focus();
            return true;
        }
        #endregion

        #region Edit Functionality
        /// <summary>
        /// Same preparation as Add; TempCode is cleared, so the record to edit loads only after a
        /// client is chosen and GetIntraPayoutDetails runs in the "U" state.
        /// </summary>
        private bool Edit()
        {
            PaymentRequestEntity = new PaymentRequestEntity();
            TempCode = string.Empty;
            cboPayMode.ItemsSource = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList());
            SourceClientAccount = new List<PayClientBank>();
            CrudState = (CRUDD.getCRUDString()).ToString().Substring(0, 1);
            IsActive(true);
            isRequired(true);
            txtBank.Visibility = Visibility.Collapsed;
            cboBankAcc.Visibility = Visibility.Visible;
            txtPayMode.Visibility = Visibility.Collapsed;
            cboPayMode.Visibility = Visibility.Visible;

            cboClientCode.Focus();
            return true;
        }
        #endregion
      
        #region Save Functionality
        /// <summary>
        /// Starts the asynchronous save; true only means the upload was started, because the result
        /// arrives later in _Proxy_SetPaymentRequest_SaveCompleted.
        /// </summary>
        private bool Save()
        {
            SetPaymentRequest(true);
            return true;
        }
        #endregion
        #region Validate Vallid or Not
        /// <summary>
        /// Validate whether Entered Data is Validated fo not
        /// </summary>
        /// <returns>True if it has been validated else False</returns>
        private bool Validate()
        {
            // Each failing rule sets isProceed to false and overwrites showMessage, so only the
            // last failing rule's message is shown while every failure still blocks the save.
            bool isProceed = true;
            string showMessage = string.Empty;
            // A missing amount counts as 0 for the difference; for example ClearBalance 1005 with
            // ReceivedAmt 1000 gives flt 5, which falls inside the 0 to 10 band below.
            var RemAmt = PaymentRequestEntity.ReceivedAmt.Equals(null) ? 0.0 : PaymentRequestEntity.ReceivedAmt;
            var flt = (PaymentRequestEntity.ClearBalance) - (Convert.ToDouble(RemAmt));
            if (!string.IsNullOrWhiteSpace(PaymentRequestEntity.Clientcode))
            {
                // Comparisons with a null amount are false, so a blank amount skips these range
                // rules.
                if ((PaymentRequestEntity.ReceivedAmt) > (PaymentRequestEntity.ClearBalance))
                {
                    PaymentRequestEntity.ReceivedAmt = null;
                    showMessage = "Amount Cannot be greater then Clear Balance";
                    isProceed = false;
                }
                // A leftover under 10 is refused and the amount cleared; ReceivedAmt 1005 with
                // ClearBalance 1005 gives flt 0 and passes, while 995 gives 10 and also passes.
                if (flt < 10 && flt > 0)
                { PaymentRequestEntity.ReceivedAmt = null; showMessage = "Difference Amount Less Then Rs.10.00. So Please Enter Full Amount"; isProceed = false; }

                // Amounts below 1 are rejected and cleared.
                if ((PaymentRequestEntity.ReceivedAmt) < 1)
                { PaymentRequestEntity.ReceivedAmt = null; showMessage = "Please Enter Amount More then 1"; isProceed = false; }

                // At 200000 or more, NEFT is replaced by RTGS: the combo is narrowed to RTGS, the
                // entity switches mode and the save is stopped so the user confirms. Because the
                // mode is then RTGS, the RTGS IFSC check that follows also runs.
                if ((PaymentRequestEntity.ReceivedAmt) >= 200000)
                {
                    if (PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.NEFT)))
                    {
                        var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                            .Where(z => z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList());
                        cboPayMode.ItemsSource = ipaylocal;
                        cboPayMode.SelectedIndex = 0;
                        PaymentRequestEntity.PaymentMode = Convert.ToString((cboPayMode.SelectedItem as ComboBoxData).CValueMember);
                        cboPayMode.IsReadOnly = false;
                        showMessage = "Please Select Payment Mode as RTGS Only";
                        isProceed = false;
                        if (string.IsNullOrWhiteSpace(PaymentRequestEntity.IFSCCode))
                        { MyControlManager.SetIsRequired(txtIFSCCode, true); showMessage = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode"; isProceed = false; }
                    }
                    if (PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.RTGS)))
                    {
                        if (string.IsNullOrWhiteSpace(PaymentRequestEntity.IFSCCode))
                        { MyControlManager.SetIsRequired(txtIFSCCode, true); showMessage = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode"; isProceed = false; }
                    }
                }
                else if ((PaymentRequestEntity.ReceivedAmt) < 200000)
                {
                    // Below 200000 the reverse applies: RTGS is switched to NEFT, the save is
                    // stopped and the NEFT IFSC check that follows also runs.
                    if (PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.RTGS)))
                    {
                        var ipaylocal = ((bankBank.BankUploadMod.Select(Y => Y) as System.Collections.Generic.IEnumerable<ComboBoxData>).ToList()
                            .Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString()).ToList());
                        cboPayMode.ItemsSource = ipaylocal;
                        cboPayMode.SelectedIndex = 0;
                        PaymentRequestEntity.PaymentMode = Convert.ToString((cboPayMode.SelectedItem as ComboBoxData).CValueMember);
                        cboPayMode.IsReadOnly = false;
                        showMessage = "In RTGS mode amount must be greater then 2,00,000";
                        isProceed = false;
                        if (string.IsNullOrWhiteSpace(PaymentRequestEntity.IFSCCode))
                        { MyControlManager.SetIsRequired(txtIFSCCode, true); showMessage = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode"; isProceed = false; }
                    }
                    if (PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.NEFT)))
                    {
                        if (string.IsNullOrWhiteSpace(PaymentRequestEntity.IFSCCode))
                        { MyControlManager.SetIsRequired(txtIFSCCode, true); showMessage = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode"; isProceed = false; }
                    }
                }
                // A filled IFSC must have letters in its first four places and "0" in the fifth;
                // "ABCD0123456" passes, "ABC10123456" fails the letter rule, and a short code such
                // as "AB" fails both, leaving the letter message.
                if (!string.IsNullOrWhiteSpace(PaymentRequestEntity.IFSCCode))
                {
                    if (PaymentRequestEntity.IFSCCode != null)
                    {
                        var locIFSCCode = PaymentRequestEntity.IFSCCode;
                        if (!locIFSCCode.Equals(string.Empty))
                        {
                            // Codes of four characters or fewer yield an empty fifth character,
                            // which fails the "0" test instead of throwing.
                            var locIFSCCodeSub = locIFSCCode.Length > 4 ? locIFSCCode.Substring(4, 1) : string.Empty;
                            if (!locIFSCCodeSub.Equals("0"))
                            {
                                PaymentRequestEntity.IFSCCode = string.Empty;
                                showMessage = "Fifth Poistion in IFSC Code has to be ZERO.";
                                isProceed = false;
                            }
                            var count = Regex.Matches(locIFSCCode.Substring(0, Math.Min(4, locIFSCCode.Length)), "[a-zA-Z]").Count;
                            if (count < 4)
                            {
                                PaymentRequestEntity.IFSCCode = string.Empty;
                                showMessage = "First Four Position has to be Alpha Characters.";
                                isProceed = false;
                            }
                        }
                        else
                        {
                            if (!string.IsNullOrWhiteSpace(PaymentRequestEntity.PaymentMode))
                            {
                                if (PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.RTGS)) || PaymentRequestEntity.PaymentMode.Equals(Convert.ToString(BankUploadModeSC.NEFT)))
                                {
                                    showMessage = "IFSC Code cannot be left Empty.";
                                    isProceed = false;
                                }
                            }
                        }
                    }
                }
            }
            else
            { showMessage = "No Record Selected to Save."; isProceed = false; }

            // The message is shown at most once here; CRUDD uses the return value to decide
            // whether to proceed.
            if (!showMessage.Equals(string.Empty))
                MessageHelper.Show(showMessage);
            return isProceed;
        }
        #endregion

        #region Cancel Funcitonality
        /// <summary>
        /// Resets the form to its locked browse state: empty entity, no required markers, and
        /// read-only text boxes shown in place of the editable combos.
        /// </summary>
        private bool Cancel()
        {
            PaymentRequestEntity = new PaymentRequestEntity();
            CrudState = (CRUDD.getCRUDString()).ToString().Substring(0, 1);
            IsActive(false);
            isRequired();
            TempCode = string.Empty;
            txtBank.Visibility = Visibility.Visible;
            cboBankAcc.Visibility = Visibility.Collapsed;
            txtPayMode.Visibility = Visibility.Visible;
            cboPayMode.Visibility = Visibility.Collapsed;
            return true;
        }
        #endregion
        #region Delete Functionality
        /// <summary>
        /// A loaded request (non-zero Token) is submitted through the same upload path as Save,
        /// carrying the delete state in CrudState. Without one, the form is reset for fresh entry
        /// and CrudState falls back to CurrCRUDState.
        /// </summary>
        private bool Delte()
        {
            TempCode = string.Empty;
            if ((PaymentRequestEntity != null) && (PaymentRequestEntity.Token) != 0)
            {
                CrudState = (CRUDD.getCRUDString()).ToString().Substring(0, 1);
                SetPaymentRequest(true);
                IsActive(true);
            }
            else
            {
                PaymentRequestEntity = new PaymentRequestEntity();
                SourceClientAccount = new List<PayClientBank>();
                CrudState = CurrCRUDState;
                IsActive(true);
                isRequired(true);
            }
            return true;
        }
        #endregion
       
        #region Proxy Call CallBack
        #region ClientList Proxy Callback
        /// <summary>
        /// Runs when the client list arrives; the handler detaches itself first, so a later fetch
        /// on a new proxy does not fire it twice.
        /// </summary>
        void Proxy_getClientViewCompleted(object sender, getClientViewCompletedEventArgs e)
        {
            Proxy.getClientViewCompleted -= new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
            IsLoading = false;

            // Replaced by the decoded list through the out parameter; if decoding fails, the cache
            // may end up empty, and the next search fetches again.
            _clientList = new List<ModClient>();

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && DeCompressor.Execute(e.Result, out _clientList, true))
            {
                // A client already chosen before the list arrived has its details loaded now.
                if (!TempCode.Equals(string.Empty))
                {
                    GetIntraPayoutDetails();
                }
                // Only a fetch started by Search_Click opens the window, and only while SearchShow
                // is still 1.
                if (e.UserState == "Search")
                {
                    if (SearchShow == 1)
                    {
                        gcUds = new LDSearchWindow();
                        gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                        gcUds.Closed += new EventHandler(gcUds_Closed);
                        GridColumnGenerator();
                        gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
                        gcUds.ShowDialog();
                        gcUds.Focus();
                    }
                }
            }
        }

        /// <summary>
        /// Unpacks the details response into the entity, the bank-account list and the risk grid; a
        /// service error also cancels the CRUDD transaction.
        /// </summary>
        void _Proxy_getIntraDayPayoutCompleted(object sender, getIntraDayPayoutCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.getIntraDayPayoutCompleted -= new EventHandler<getIntraDayPayoutCompletedEventArgs>(_Proxy_getIntraDayPayoutCompleted);
            List<ListContainer> listContainer = new List<ListContainer>();
            if (e.Error != null)
            {
                CRUDD.CancelTransaction();
            }
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null)
            {
                if (DeCompressor.Execute(e.Result, out listContainer , true))
                {
                    // State "I": containers hold the entity at 0, the bank accounts at 1 and the
                    // risk rows at 2.
                    if (e.UserState.Equals("I"))
                    {
                        PaymentRequestEntity = DeCompressor.Execute<PaymentRequestEntity>(listContainer[0].ListItem);
                        SourceClientAccount = DeCompressor.Execute<List<PayClientBank>>(listContainer[1].ListItem);
                        dgvPaymentRequest.ItemsSource = DeCompressor.Execute<List<SpnRisk>>(listContainer[2].ListItem);
                    }
                    else if (e.UserState.Equals("U"))
                    {
                        // State "U": container 0 holds the stored request, 1 the entity, 2 the
                        // bank accounts and 3 the risk rows.
                        PaymentRequestEntity = DeCompressor.Execute<PaymentRequestEntity>(listContainer[1].ListItem);
                        SourceClientAccount = DeCompressor.Execute<List<PayClientBank>>(listContainer[2].ListItem);

                        PayReqCliBank _PayReqCliBank = DeCompressor.Execute<PayReqCliBank>(listContainer[0].ListItem);

                        // The stored request's token, amount, bank and mode values are laid over
                        // the freshly loaded entity, so the form shows what was saved rather than
                        // the defaults.
                        PaymentRequestEntity.Token = Convert.ToInt32(_PayReqCliBank.Token);
                        PaymentRequestEntity.ReceivedAmt = _PayReqCliBank.ReceivedAmt;
                        PaymentRequestEntity.IFSCCode = _PayReqCliBank.IFSCCode;
                        PaymentRequestEntity.BankCode = _PayReqCliBank.BankCode;
                        PaymentRequestEntity.BankAccountNumber = _PayReqCliBank.BankAccountNumber;
                        PaymentRequestEntity.Remark = _PayReqCliBank.Remark;
                        PaymentRequestEntity.PaymentMode = _PayReqCliBank.PaymentMode;
                        dgvPaymentRequest.ItemsSource = DeCompressor.Execute<List<SpnRisk>>(listContainer[3].ListItem);
                    }
                }
            }
        }

        /// <summary>
        /// After the file is on the server, the service is asked to process it; other upload states
        /// start no save call.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                string lcCallOpr = "INTRADAY";
                _Proxy.SetPaymentRequest_SaveCompleted += new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
                // Sends the uploaded file name, the call type, the user id and the captured
                // CrudState; the service's reply is handled by
                // _Proxy_SetPaymentRequest_SaveCompleted.
                _Proxy.SetPaymentRequest_SaveAsync(lcXmlFileName.Replace(".txt", ".xml"), lcCallOpr, CurrentUser.Userid, CrudState, "2388");
            }
        }

        /// <summary>
        /// Completes the save: a reply without error commits the CRUDD transaction and locks the
        /// form; an error or null reply re-enables the editors and cancels it.
        /// </summary>
        void _Proxy_SetPaymentRequest_SaveCompleted(object sender, SetPaymentRequest_SaveCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.SetPaymentRequest_SaveCompleted -= new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null)
            {
                IsActive(false);
                isRequired();
                CRUDD.CommitTransaction();

                // A reply containing "99" loses its first three characters before display; for
                // example "99|Request saved" is shown as "Request saved".
                string lcProceedVal = e.Result.Contains("99") ? e.Result.Remove(0, 3) : e.Result;

                // Returns the form to browse layout, with text boxes shown in place of the combos.
                txtBank.Visibility = Visibility.Visible;
                cboBankAcc.Visibility = Visibility.Collapsed;
                txtPayMode.Visibility = Visibility.Visible;
                cboPayMode.Visibility = Visibility.Collapsed;
                MessageHelper.Show(lcProceedVal);
            }
            else
            {
                IsActive(true);
                CRUDD.CancelTransaction();
            }
        }

        /// <summary>
        /// Reports a failed upload and clears the loading flag set in SetPaymentRequest; no service
        /// save call is made in this case.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        
        #endregion
        public string GetTitle()
        {
            return "Intra Day Payout";
        }

        public Control DefaultFocusableControl
        {
            get { return FromDate; }
        }

        #region IDisposable Members
        /// <summary>
        /// Aborts each open service client after detaching its handlers, then clears state and
        /// control references.
        /// </summary>
        public void Dispose()
        {
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon = null;
            }
            if (Proxy != null)
            {
                Proxy.getClientViewCompleted -= new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
                Proxy.Abort();
                Proxy = null;
            }
            if (_Proxy != null)
            {
                _Proxy.getIntraDayPayoutCompleted -= new EventHandler<getIntraDayPayoutCompletedEventArgs>(_Proxy_getIntraDayPayoutCompleted);
                _Proxy.SetPaymentRequest_SaveCompleted -= new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
                _Proxy.Abort();
                _Proxy = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }

            // These setters write into lyData and cboBankAcc, so they must run before those
            // controls are nulled below.
            PaymentRequestEntity = null;
            SourceClientAccount = null;
            _cboSelect = null;
            _clientList = null;
            _PayReqCliBank = null;
            gcUds = null;
            CrudState = cUserState = lcXmlFileName = tcReferencenumber = TempCode = ExcelFileName = CurrCRUDState = null;
            mGridGenrater = null;
            PayInActiveSuspended = null;
            DebarredClient = null;
            PaymentEntryStatus = null;
            Roles = null;
            app = null;

            CRUDD = null;
            lyData = lySearch = null;
            lygrid = null;
            btnClient = null;
            FromDate = null; ToDate = null; lytpickup = null;
            chkRefNo = null;
            cboClientCode = null;
            txtClientName = null; txtMaxPayOut = null;
            txtLedgerBalance = null; txtClearBalance = null;
            txtReqPayout = null;  txtBank = null;
            txtPayMode = null;
            txtIFSCCode = null;
            txtRemark = null;
            txtEnd = null; txtStart = null;
            ctxtRefNo = null;
            // The combo handlers are removed before the combos are nulled; reversing this order
            // would dereference a null reference.
            cboBankAcc.SelectedIndexChanged -= new RoutedEventHandler(cboBankAcc_SelectedIndexChanged);
            cboBankAcc.ItemsSource = null;
            cboBankAcc = null;
            cboPayMode.SelectedIndexChanged -= new RoutedEventHandler(cboPayMode_SelectedIndexChanged);
            cboPayMode.ItemsSource = null; 
            cboPayMode = null;
            cboPayStatus.ItemsSource = null; cboPayStatus.ItemsSource = cboSelect.ItemsSource = null; cboPayStatus = cboSelect = null;
            btnSelect = null; btnSelect1 = null;
            dgvPaymentRequest = null; vwPaymentRequest = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            DataContext = null;
            this.Content = null;
        } 
        #endregion

        #endregion

        #endregion

    }
}
