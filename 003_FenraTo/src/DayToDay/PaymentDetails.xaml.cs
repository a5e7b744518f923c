/*
 * Runs the payment request screen: it lists payment requests in a grid and lets the user add, edit
 * or delete one request per client. The grid is filled by LDGridDataAsync, using a date range, the
 * status combo, a reference-number option and an optional SQL fragment built from the filter
 * combo. Add and edit start when a client is picked. genListCheckDupRec asks for the client's
 * inactive, debarred and existing-request status, ClientStatusCheck decides what is allowed, and
 * GetBankDetails and LDUpdateQuery fill the form. On save, the bound PaymentRequestEntity is
 * serialized, compressed and uploaded, and only then is SetPaymentRequest_SaveAsync called. Most
 * steps share PaymentRequestEntity, TempCode, BankDetails, PayReqClientStatus, PaymentEntryStatus
 * and the CRUDD form state, and each step runs from the previous step's completion handler.
 */
namespace FenraTo.DayToDay
{
    #region Refered Namespaces

    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.Linq;
    using System.Text.RegularExpressions;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using DevExpress.Xpf.Controls;
    using DevExpress.Xpf.Editors;
    using DevExpress.Xpf.Grid;
    using AppControls;
    using FenraTo.DayToDayProxy;
    using FenraTo.MasterProxy;
    using FenraTo.AddonProxy;
    using FenraTo.LDErrorWriter;
    using System.Reflection;
    using Model;

    #endregion

    public partial class PaymentDetails : BaseControl, IBaseControl
    {
        #region Declaration

        /// <summary>
        /// DayToDay client. Before each request a new client is created and stored here. Completion
        /// handlers unsubscribe through this field, and objUploader_FileUploadCompleted reuses the
        /// instance that SetPaymentRequest created.
        /// </summary>
        DayToDayServiceClient _Proxy = null;
        /// <summary>
        /// Master service client, used only by getClientList to fetch the client list for the
        /// search window.
        /// </summary>
        MasterServiceClient Proxy = null;
        /// <summary>
        /// Addon service client. It loads the role flags at startup and records an option-history
        /// entry when exporting to Excel.
        /// </summary>
        AddonServiceClient _ProxyAddon = null;

        /// <summary>
        /// Cached client list. getClientList fetches it only while it is null or empty; later picks
        /// reuse the cached list.
        /// </summary>
        private List<ModClient> _clientList = null;

        /// <summary>
        /// Copied from LDClientDebarred's ReplyMessage. ClientStatusCheck treats true as "a request
        /// already exists" (it blocks Add) and false as "none" (it blocks Delete).
        /// </summary>
        private bool PayReqClientStatus = false;
        /// <summary>
        /// Rows from the most recent grid load; _Proxy_LDGridDataCompleted replaces the list
        /// through the out parameter of DeCompressor.Execute.
        /// </summary>
        private List<Model.PayReqCliBank> _PayReqCliBank = new List<Model.PayReqCliBank>();
        /// <summary>
        /// Client search window. It is created anew each time the client button starts a search
        /// (SearchShow == 1). While it is still null, the debarred-check reply loads the client
        /// list before checking status.
        /// </summary>
        private LDSearchWindow gcUds = null;

        /// <summary>
        /// First character of CRUDD.getCRUDString(), captured by Add, Edit, Delte and Cancel. It is
        /// sent to getPaymentRequestAsync and SetPaymentRequest_SaveAsync so the service knows
        /// which action is meant.
        /// </summary>
        private string CrudState = string.Empty;
        /// <summary>
        /// ExcelFunc sets it to "Excel". Delte copies it into CrudState when no saved request is
        /// selected.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// A new GUID is generated for each grid load and passed to LDGridDataAsync with the query.
        /// </summary>
        private string ExcelFileName = string.Empty;
        /// <summary>
        /// Client code currently being checked, taken from the client box or from the search
        /// window. Add, Edit, Delte and Cancel clear it. Proxy_getClientViewCompleted goes on to
        /// ClientStatusCheck only while it is non-empty.
        /// </summary>
        private string TempCode = string.Empty;
        /// <summary>
        /// Set true by isClientExist when the client count is zero and a PAN must be typed.
        /// ClientStatusCheck and MyButtonEdit_Click branch on it.
        /// </summary>
        private bool BankDetails = false;

        /// <summary>
        /// Sent to LDGridDataAsync: 1 when chkRefNo is checked (all reference numbers), 0 when only
        /// the number typed in ctxtRefNo is wanted.
        /// </summary>
        private int tnEntirerefno = 0;
        /// <summary>
        /// Typed reference number sent with tnEntirerefno; it is empty when all reference numbers
        /// are requested.
        /// </summary>
        private string tcReferencenumber = string.Empty;

        /// <summary>
        /// Uploads the compressed request file; SetPaymentRequest creates a new one for every save
        /// or delete.
        /// </summary>
        private Uploader objUploader;

        /// <summary>
        /// Builds grid columns from pipe-separated strings; GenerateBrowseWindow uses it for the
        /// main grid.
        /// </summary>
        SearchBox mGridGenrater = new SearchBox();
        /// <summary>
        /// 1 while the client button's search flow is running, so getClientList opens the window.
        /// gcUds_SearchDone sets it back to 0.
        /// </summary>
        private int SearchShow = 0;

        #endregion
        #region For Display - Dependency Properties

        /// <summary>
        /// Entity bound to the lyData layout. The setter assigns null before the new value, so
        /// bindings refresh even when the same instance is assigned again.
        /// </summary>
        public Model.PaymentRequestEntity PaymentRequestEntity
        {
            get { return this.lyData.DataContext as Model.PaymentRequestEntity; }
            set
            {
                this.lyData.DataContext = null;
                this.lyData.DataContext = value;
            }
        }

        /// <summary>
        /// Bank account choices for cboBankAcc. As with PaymentRequestEntity, the setter clears
        /// ItemsSource first so the combo always rebinds.
        /// </summary>
        private List<Model.PayClientBank> SourceClientAccount
        {
            get { return this.cboBankAcc.ItemsSource as List<Model.PayClientBank>; }
            set
            {
                this.cboBankAcc.ItemsSource = null;
                this.cboBankAcc.ItemsSource = value;
            }
        }
        #endregion
        #region Constructors

        /// <summary>
        /// The three status results decoded from the LDClientDebarred reply, in the reply's
        /// container order 0, 1 and 2. ClientStatusCheck reads PaymentEntryStatus.
        /// </summary>
        Model.PayReqClientStatusCheck PayInActiveSuspended = new PayReqClientStatusCheck();
        Model.PayReqClientStatusCheck DebarredClient = new PayReqClientStatusCheck();
        Model.PayReqClientStatusCheck PaymentEntryStatus = new PayReqClientStatusCheck();

        /// <summary>
        /// Role flags as strings parsed with Convert.ToBoolean. View and fnRefresh read index 1 for
        /// edit rights, and View reads index 2 for delete rights. The list stays empty until
        /// CommonRolesDetailsCompleted replaces it.
        /// </summary>
        List<string> Roles = new List<string>();
        FenraTo.App app = (FenraTo.App)Application.Current;
        public PaymentDetails()
        {
            // InitializeComponent must run before Load, because Load touches the named controls it
            // creates.
            this.InitializeComponent();
            this.Load();
        }

        /// <summary>
        /// Sets up the screen in a fixed order. CRUD callbacks are wired first, edit fields are
        /// locked, both dates default to today, the first status is selected and the filter combo
        /// and grid columns are built. The role request starts last, so buttons get their role
        /// state after the async reply.
        /// </summary>
        private void Load()
        {
            this.CrudCall();
            this.AllowMultipleInstance = false;
            this.IsActive(false);
            this.FromDate.DateTime = System.DateTime.Now;
            this.ToDate.DateTime = System.DateTime.Now;
            this.cboPayStatus.SelectedIndex = 0;
            this.isRequired(false);
            this.GetPaymentRequestInitialData();
            this.GenerateBrowseWindow();
            this.RolesFlipInitalized();
        }

        /// <summary>
        /// Connects each CRUDD button to this screen's methods. _CurrCRUDControl tells the base
        /// control which CRUD bar belongs to the screen. Add and the info and Excel actions always
        /// report success.
        /// </summary>
        private void CrudCall()
        {
            this._CurrCRUDControl = this.CRUDD;
            CRUDD.AddFunc = () => { this.Add(); return true; };
            CRUDD.ValidateFunc = () => { return this.Validate(); };
            CRUDD.SaveFunc = () => { return this.Save(); };
            CRUDD.EditFunc = () => { return this.Edit(); };
            CRUDD.DeleteFunc = () => { return this.Delte(); };
            CRUDD.CancelFunc = () => { return this.Cancel(); };
            CRUDD.ExcelFunc = () => { CurrCRUDState = "Excel"; this.fnExcel(); return true; };
            CRUDD.InfoFunc = () => { this.InfoClick(); return true; };
        }

        /// <summary>
        /// Keeps IsLoading on until the roles arrive, then stores them and lets Helper.RoleButton
        /// enable CRUDD's buttons to match. The same key is passed for all three arguments.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            this.IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (src, s) =>
            {
                this.IsLoading = false;
                this.Roles = s.RoleButton;
                Helper.RoleButton(CRUDD, s.RoleButton);
            };
            _ProxyAddon.CommonRolesDetailsAsync("PAYMENTREQUEST", "PAYMENTREQUEST", "PAYMENTREQUEST");
        }

        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick. STr4 is set only on the Add, Edit and
        /// Delete rows.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> Shortcut = new List<tbllds>();
            Shortcut.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "PAYMENTREQUEST" });
            Shortcut.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "PAYMENTREQUEST" });
            Shortcut.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "PAYMENTREQUEST" });
            Shortcut.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            Shortcut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            Shortcut.Add(new tbllds { STr1 = "Export To Excel", STr2 = "Alt + Q", STr3 = "Export To Excel" });
            Shortcut.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(Shortcut,true);
        }

        /// <summary>
        /// Each pipe string holds 31 entries, matched by position to the same column.
        /// cVisFieldsting holds the bound property names, and it is passed second to Generate. In
        /// cHiddenFieldsting only the seventeenth entry (IFSC Code) is "Y".
        /// </summary>
        private void GenerateBrowseWindow()
        {
            string cHedFieldsting = string.Empty;
            string cTypFieldsting = string.Empty;
            string cVisFieldsting = string.Empty;
            string cWdhFieldsting = string.Empty;
            string cAlnFieldsting = string.Empty;
            string cHiddenFieldsting = string.Empty;

            cHedFieldsting = "Reference Number|Client Code|Client Name|Branch Code|Requested Date/Time|Pan Number|Max Payout|Ledger Balance|Clear Balance|Requested Amount|Accepted Amount|Bank Code|Bank Name|Payment Mode|Status|Bank A/c Number|IFSC Code|Remarks|User Action|Accepted Mode|Financial Year|Punched By|Punched At|Voucher Number|Realization Status|Approved By|Approved Date|Firm Bank|Source|Mobile No|Email Addess";
            cTypFieldsting = "N|C|C|C|DTM|C|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|DTM|C|C|C|C";
            cVisFieldsting = "Token|Clientcode|ClientName|BranchCode|RequestedDate|PanNumber|MaxPayout|LedgerBal|ClearBalance|ReceivedAmt|UserAction|BankCode|BankName|PaymentMode|Status|BankAccountNumber|IFSCCode|Remark|UserAction|AcceptedMode|FinYear|UserID|Entrydoneat|VoucherNumber|RealizationStatus|ApprovedBy|ApprovedDate|FirmBank|cSource|Cmobilenumber|Cemailaddress";
            cWdhFieldsting = "90|90|150|90|90|100|100|100|100|100|100|90|150|90|90|90|90|90|90|90|90|100|100|100|90|90|90|90|100|120|120";
            cAlnFieldsting = "Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|N|Y|N|N";
            cHiddenFieldsting = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            this.mGridGenrater.Generate(cHedFieldsting, cVisFieldsting, cAlnFieldsting, cWdhFieldsting, cTypFieldsting, cHiddenFieldsting, this.dgvPaymentRequest, "", false, "", "");
        }

        /// <summary>
        /// The edit fields follow Value, and the two date filters get the opposite, so the grid's
        /// date range can be changed only while no record is being edited.
        /// </summary>
        private void IsActive(bool Value)
        {
            this.cboClientCode.IsEnabled = Value;
            this.btnClient.IsEnabled = Value;
            this.cboBankAcc.IsEnabled = Value;
            this.txtClientName.IsEnabled = Value;
            this.txtMaxPayOut.IsEnabled = Value;
            this.txtReqPayout.IsEnabled = Value;
            this.txtClearBalance.IsEnabled = Value;
            this.txtIFSCCode.IsEnabled = Value;

            this.txtLedgerBalance.IsEnabled = Value;
            this.txtRemark.IsEnabled = Value;
            this.cboBankAcc.IsEnabled = Value;
            this.cboPayMode.IsEnabled = Value;
            this.txtRemark.IsEnabled = Value;

            this.FromDate.IsEnabled = !Value;
            this.ToDate.IsEnabled = !Value;
        }

        /// <summary>
        /// Marks the fields Validate depends on as required, or clears the mark; isClientExist and
        /// the mode handlers change txtIFSCCode and txtClientPan on their own.
        /// </summary>
        private void isRequired(bool TrueFalse = false)
        {
            MyControlManager.SetIsRequired(this.cboClientCode, TrueFalse);
            MyControlManager.SetIsRequired(this.txtMaxPayOut, TrueFalse);
            MyControlManager.SetIsRequired(this.txtReqPayout, TrueFalse);
            MyControlManager.SetIsRequired(this.cboBankAcc, TrueFalse);
            MyControlManager.SetIsRequired(this.cboPayMode, TrueFalse);
            MyControlManager.SetIsRequired(this.txtIFSCCode, TrueFalse);
        }

        /// <summary>
        /// Converts both date displays with Helper.year4Dig and parses them as dd/MM/yyyy in en-GB,
        /// so a display not in that shape throws FormatException. The status's CValueMember, the
        /// where fragment and the reference options go to the service, and the reply fills the grid
        /// in _Proxy_LDGridDataCompleted.
        /// </summary>
        private void IntialGridData(string tcMainString)
        {
            this.IsLoading = true;
            this.ExcelFileName = Guid.NewGuid().ToString();
            DateTime fd = DateTime.ParseExact(Helper.year4Dig(this.FromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime td = DateTime.ParseExact(Helper.year4Dig(this.ToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


            this._Proxy = ServiceFactory.CreateDayToDayClient();
            // An unchecked box sends the typed reference number with flag 0; a checked box sends
            // an empty number with flag 1.
            if (this.chkRefNo.IsChecked == false)
            {
                this.tnEntirerefno = 0;
                this.tcReferencenumber = this.ctxtRefNo.Text;
            }
            else
            {
                this.tnEntirerefno = 1;
                this.tcReferencenumber = string.Empty;
            }
            this._Proxy.LDGridDataCompleted += new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
            this._Proxy.LDGridDataAsync(fd, td, ((Model.ComboBoxData)this.cboPayStatus.SelectedItem).CValueMember, tcMainString, this.ExcelFileName, this.tnEntirerefno, this.tcReferencenumber, "");
        }

        /// <summary>
        /// Each CValueMember is a SQL condition ending in "between ". ButtonInfo_Click adds two
        /// quoted bounds to it. For example, Client Code with A and C becomes " and
        /// Upper(TBLPAYREQUEST.CCLIENTCODE) between  'A' and 'C' ".
        /// </summary>
        private void GetPaymentRequestInitialData()
        {
            List<ComboBoxData> S = new List<ComboBoxData>();
            S.Add(new ComboBoxData { DisplayMember = "Reference Number", CValueMember = " and TBLPAYREQUEST.nTokennumber between " });
            S.Add(new ComboBoxData { DisplayMember = "Request Date", CValueMember = " and trunc(TBLPAYREQUEST.DREQUESTDATE) between " });
            S.Add(new ComboBoxData { DisplayMember = "Client Code", CValueMember = " and Upper(TBLPAYREQUEST.CCLIENTCODE) between " });
            S.Add(new ComboBoxData { DisplayMember = "Client Name", CValueMember = " and Trim(Ldfibs.Fibsacct) between " });
            S.Add(new ComboBoxData { DisplayMember = "Branch Code", CValueMember = " and Trim(Ldfibs.Brcode) between " });
            S.Add(new ComboBoxData { DisplayMember = "Accepted Mode", CValueMember = " and Upper(TBLPAYBANKREC.CACCEPTEDMODE) between " });
            S.Add(new ComboBoxData { DisplayMember = "Amount", CValueMember = " and TBLPAYREQUEST.NAMOUNTREQUESTED between " });
            S.Add(new ComboBoxData { DisplayMember = "Approved By", CValueMember = " and Upper(TBLPAYREQUEST.cApprovedby) between " });
            S.Add(new ComboBoxData { DisplayMember = "Bank Account Number", CValueMember = " and TBLPAYBANKREC.CBANKACCOUNTNUMBER between " });
            S.Add(new ComboBoxData { DisplayMember = "Bank Name", CValueMember = " and Trim(BANK.fibsacct) between " });

            S.Add(new ComboBoxData { DisplayMember = "Remark", CValueMember = " and TBLPAYREQUEST.CUSERNOTES between " });
            S.Add(new ComboBoxData { DisplayMember = "Status", CValueMember = " and TBLPAYREQUEST.CSTATUS between " });
            S.Add(new ComboBoxData { DisplayMember = "Transfer Mode", CValueMember = " and Upper(TBLPAYBANKREC.CBANKMODEOFTRANSFER) between " });
            S.Add(new ComboBoxData { DisplayMember = "Approved Date", CValueMember = " and trunc(TBLPAYREQUEST.dapproveddate) between " });
            S.Add(new ComboBoxData { DisplayMember = "Voucher Number", CValueMember = " and TBLPAYREQUEST.CVOUCHERNUMBER between " });
            S.Add(new ComboBoxData { DisplayMember = "Realization Status", CValueMember = " and TBLPAYREQUEST.CRealizationStatus between " });
            S.Add(new ComboBoxData { DisplayMember = "IFSC Code", CValueMember = " and TBLPAYBANKREC.CIFSCCODE between " });
            S.Add(new ComboBoxData { DisplayMember = "Punch By", CValueMember = " and Upper(Trim(TBLPAYREQUEST.CREQUESTEDBY)) between " });
            S.Add(new ComboBoxData { DisplayMember = "Punch At", CValueMember = " and Upper(Trim(TBLPAYREQUEST.cEntrydoneat)) between " });

            this.cboSelect.ItemsSource = S;
        }

        /// <summary>
        /// Runs the service's pending-to-in-process update, which takes no arguments. The
        /// completion handler shows the returned text and reloads the grid.
        /// </summary>
        private void UpdateData()
        {
            this.IsLoading = true;
            this._Proxy = ServiceFactory.CreateDayToDayClient();
            this._Proxy.LDSave_PaymentPenToInProcCompleted += new EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs>(this._Proxy_LDSave_PaymentPenToInProcCompleted);
            this._Proxy.LDSave_PaymentPenToInProcAsync();
        }

        /// <summary>
        /// Fetches the client's entity, bank accounts and existing rows using the bound client
        /// code, PAN and CrudState. Without a client code it turns the loading flag off and prompts
        /// instead.
        /// </summary>
        private void GetBankDetails()
        {
            this.IsLoading = true;
            if (this.PaymentRequestEntity != null && !string.IsNullOrWhiteSpace(this.PaymentRequestEntity.Clientcode))
            {
                this._Proxy = ServiceFactory.CreateDayToDayClient();
                this._Proxy.getPaymentRequestCompleted += new EventHandler<getPaymentRequestCompletedEventArgs>(this._Proxy_getPaymentRequestCompleted);
                this._Proxy.getPaymentRequestAsync(this.PaymentRequestEntity.Clientcode, this.PaymentRequestEntity.PanNumber, CrudState);
            }
            else
            {
                this.IsLoading = false;
                MessageHelper.Show("Enter client code");
            }
        }

        /// <summary>
        /// Sends the bound request as a one-item list. The list is serialized, compressed and
        /// uploaded as a zip named from a new GUID. The save service call happens only in
        /// objUploader_FileUploadCompleted once the upload reports Uploaded, and IsLoading stays on
        /// until then or until an upload error.
        /// </summary>
        private void SetPaymentRequest(bool IsCancel = true)
        {
            this.IsLoading = true;
            // Stamps the request with the first character of CRUDD's state string, the PENDING
            // status and the firm number from the app before the entity is copied.
            this.PaymentRequestEntity.UserAction = this.CRUDD.getCRUDString().ToString().Substring(0, 1);
            this.PaymentRequestEntity.Status = "PENDING";
            this.PaymentRequestEntity.FirmNumber = app.gcFirmnumber;
            List<PaymentRequestEntity> _lsPayReq = new List<PaymentRequestEntity>();
            // Copies only the listed properties into a new entity, so anything else on the bound
            // object is not sent. nSource is 6 when CurrentUser.OleClass is true and 7 otherwise.
            _lsPayReq.Add(new PaymentRequestEntity
            {
                Clientcode = this.PaymentRequestEntity.Clientcode,
                ClientName = this.PaymentRequestEntity.ClientName,
                MaxPayout = this.PaymentRequestEntity.MaxPayout,
                LedgerBal = this.PaymentRequestEntity.LedgerBal,
                ClearBalance = this.PaymentRequestEntity.ClearBalance,
                ReceivedAmt = this.PaymentRequestEntity.ReceivedAmt,
                BankAccountNumber = this.PaymentRequestEntity.BankAccountNumber,
                PaymentMode = this.PaymentRequestEntity.PaymentMode,
                IFSCCode = this.PaymentRequestEntity.IFSCCode,
                Remark = this.PaymentRequestEntity.Remark,
                PanNumber = this.PaymentRequestEntity.PanNumber,
                Status = this.PaymentRequestEntity.Status,
                BankCode = this.PaymentRequestEntity.BankCode,
                BankName = this.PaymentRequestEntity.BankName,
                Token = this.PaymentRequestEntity.Token,
                UserAction = this.PaymentRequestEntity.UserAction,
                nSource = (CurrentUser.OleClass == true ? 6 : 7),
                FirmNumber = this.PaymentRequestEntity.FirmNumber
            });

            this._Proxy = ServiceFactory.CreateDayToDayClient();
            lcXmlFileName = "PayReqTransfer_" +
                     Guid.NewGuid().ToString() +
                   ".zip";
            byte[] lcData = ServerSerialization.Client.Serialize(_lsPayReq);
            byte[] lcCompressedData = DeCompressor.GetCompressedByteArray(lcData);
            // Passed as the last argument of SetPaymentRequest_SaveAsync along with the uploaded
            // file name.
            cUserState = "DalvezoAddonPayReqSingle";
            objUploader = new Uploader(lcXmlFileName, lcCompressedData);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// Zip name of the last upload. The save call replaces ".txt" with ".xml" in it; a name
        /// built as "PayReqTransfer_&lt;guid&gt;.zip" has no ".txt", so it is passed unchanged.
        /// </summary>
        private string lcXmlFileName = string.Empty;
        private string cUserState = string.Empty;

        /// <summary>
        /// A zero count means the client is not under the user's branch. The PAN box then opens as
        /// required, and BankDetails becomes true; any other count locks the PAN box and clears the
        /// flag.
        /// </summary>
        private void isClientExist(int Count)
        {
            if (Count.Equals(0))
            {
                BankDetails = true;
                this.txtClientPan.IsEnabled = true;
                this.txtClientPan.IsReadOnly = false;
                MyControlManager.SetIsRequired(txtClientPan, true);
                MessageHelper.Show("Client does not exist to your Branch. Please Enter Pan Number", "Alert", this.txtClientPan);
            }
            else
            {
                MyControlManager.SetIsRequired(txtClientPan, false);
                BankDetails = false;
                this.txtClientPan.IsEnabled = false;
                this.txtClientPan.IsReadOnly = true;
            }
        }

        /// <summary>
        /// Maps a grid row to a fresh entity. Token goes through Convert.ToInt32, and fields not
        /// listed (such as UserAction and FirmNumber) are left at their defaults.
        /// </summary>
        private Model.PaymentRequestEntity fnPayRequpdate(Model.PayReqCliBank lo)
        {
            return new Model.PaymentRequestEntity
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
                Token = Convert.ToInt32(lo.Token)
            };
        }

        /// <summary>
        /// Shows the focused row in the form. Edit and Delete become available only for a PENDING
        /// row, and then only as far as role flags 1 and 2 allow. With no focused row, an empty
        /// entity is bound and both buttons are disabled.
        /// </summary>
        private void View()
        {
            Model.PaymentRequestEntity lo = new Model.PaymentRequestEntity();
            MyControlManager.SetIsRequired(txtClientPan, false);
            this.txtClientPan.IsEnabled = false;
            this.txtClientPan.IsReadOnly = true;
            if (dgvPaymentRequest.CurrentItem == null)
            {
                CRUDD.SetEnable(ButtonType.Edit, false);
                CRUDD.SetEnable(ButtonType.Delete, false);
            }
            else
            {
                lo = fnPayRequpdate(dgvPaymentRequest.CurrentItem as Model.PayReqCliBank);
                if (lo.Status == "PENDING")
                {
                    CRUDD.SetEnable(ButtonType.Edit, Convert.ToBoolean(this.Roles[1]));
                    CRUDD.SetEnable(ButtonType.Delete, Convert.ToBoolean(this.Roles[2]));
                }
                else
                {
                    CRUDD.SetEnable(ButtonType.Edit, false);
                    CRUDD.SetEnable(ButtonType.Delete, false);
                }
            }
            this.PaymentRequestEntity = lo;
        }

        /// <summary>
        /// Starts the chain that checks whether the client is inactive, suspended or debarred.
        /// _Proxy_LDClientDebarredCompleted takes over when the reply arrives.
        /// </summary>
        private void genListCheckDupRec(string TempCode)
        {
            this.IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.LDClientDebarredCompleted += new EventHandler<LDClientDebarredCompletedEventArgs>(_Proxy_LDClientDebarredCompleted);
            _Proxy.LDClientDebarredAsync(TempCode);
        }

        /// <summary>
        /// Decides what the current CRUD mode may do, based on PayReqClientStatus (a request
        /// exists), BankDetails and PaymentEntryStatus.PayReqCSTATUS. Blocked cases show a message,
        /// reset the form state to Undefined and commit the CRUD bar. Allowed cases continue with
        /// GetBankDetails, or with LDUpdateQuery for a web-entered pending delete.
        /// </summary>
        private void ClientStatusCheck()
        {
            if (this.PayReqClientStatus)
            {
                // A request exists and the client needed a PAN: anything other than Edit is
                // stopped.
                if (BankDetails.Equals(true))
                {
                    if (!this.CRUDD.CurrFormState.Equals(FormStates.Edit))
                    {
                        this.IsActive(false);
                        this.isRequired(false);
                        MessageHelper.Show("Request already there for this Client. Please Click on Edit to update the Request");
                        this.CRUDD.CurrFormState = FormStates.Undefined;
                        this.CRUDD.CommitTransaction();
                    }
                }
                else if (!BankDetails.Equals(true))
                {
                    // In Add mode with an existing request, Add is always stopped. The message
                    // depends on the status, and a status other than IN PROCESS or PENDING resets
                    // the form with no message.
                    if (this.CRUDD.CurrFormState.Equals(FormStates.Add))
                    {
                        this.IsActive(false);
                        if (this.PaymentEntryStatus.PayReqCSTATUS.Equals("IN PROCESS"))
                        {
                            MessageHelper.Show("Since Request Status is IN PROCESS for this Client. You Cannot Add this Record");
                        }
                        else if (this.PaymentEntryStatus.PayReqCSTATUS.Equals("PENDING"))
                        {
                            MessageHelper.Show("Request already there for this Client. Please Click on Edit to update the Request");
                        }
                        this.CRUDD.CurrFormState = FormStates.Undefined;
                        this.CRUDD.CommitTransaction();
                    }
                    else if (this.CRUDD.CurrFormState.Equals(FormStates.Add) || this.CRUDD.CurrFormState.Equals(FormStates.Edit))
                    {
                        if (this.PaymentEntryStatus.PayReqCSTATUS.Equals("IN PROCESS") && this.CRUDD.CurrFormState.Equals(FormStates.Edit))
                        {
                            this.IsActive(false);
                            MessageHelper.Show("Since Request Status is IN PROCESS for this Client. You Cannot edit this Record");

                            this.CRUDD.CurrFormState = FormStates.Undefined;
                            this.CRUDD.CommitTransaction();
                        }
                        else
                        {
                            BankDetails = false;
                            this.GetBankDetails();
                        }
                    }
                    else if (this.CRUDD.CurrFormState.Equals(FormStates.Delete))
                    {
                        if (this.PaymentEntryStatus.PayReqCSTATUS.Equals("IN PROCESS"))
                        {
                            this.IsActive(false);
                            MessageHelper.Show("Since Request Status is IN PROCESS for this Client. You Cannot Delete this Record");
                            this.CRUDD.CurrFormState = FormStates.Undefined;
                            this.CRUDD.CommitTransaction();
                        }
                        else if (this.PaymentEntryStatus.PayReqCSTATUS.Equals("PENDING") && this.PaymentEntryStatus.PayReqENTRYDONEAT.Equals("Web"))
                        {
                            this.IsLoading = true;
                            _Proxy = ServiceFactory.CreateDayToDayClient();
                            _Proxy.LDUpdateQueryCompleted += new EventHandler<LDUpdateQueryCompletedEventArgs>(_Proxy_LDUpdateQueryCompleted);
                            _Proxy.LDUpdateQueryAsync(this.TempCode);
                        }
                    }
                }
            }
            else if (!this.PayReqClientStatus)
            {
                if (this.CRUDD.CurrFormState.Equals(FormStates.Delete))
                {
                    this.IsActive(false);
                    this.isRequired(false);
                    MessageHelper.Show("No Records Exist to delete the Records");
                    this.CRUDD.CurrFormState = FormStates.Undefined;
                    this.CRUDD.CommitTransaction();
                }
                else
                {
                    if (BankDetails.Equals(false))
                    {
                        BankDetails = false;
                        this.IsActive(true);
                        this.GetBankDetails();
                    }
                }
            }
        }

        /// <summary>
        /// Turns on the base control's shortcut-key panel, which ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Pick lists

        /// <summary>
        /// Attached to FromDate.Validate (see Dispose) and acts only when validation was triggered
        /// by focus loss. The first ten characters of the DateTime's string form are parsed as
        /// dd/MM/yyyy, which works only while the current culture prints dates that way. A parse
        /// failure is logged rather than shown.
        /// </summary>
        private void Fromdt_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (this.FromDate != null && e.UpdateSource.Equals(DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus))
                {
                    DateTime TransDate = DateTime.ParseExact(Convert.ToString(this.FromDate.DateTime).Substring(0, 10), "dd/MM/yyyy",
                                           new CultureInfo("en-GB"));
                    // A date outside the financial year only shows a warning. The event's validity
                    // is not changed, so the out-of-range date stays in the editor.
                    if (TransDate < Convert.ToDateTime(CurrentCompany.FinStartdate) ||
                        TransDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        MessageHelper.Show("From Date should fall between the Dates Specified in Setup Parameter",
                                           "Transaction Date Problem", this.FromDate);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same check as Fromdt_LostFocus, applied to ToDate.
        /// </summary>
        private void ToDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            try
            {
                if (this.ToDate != null && e.UpdateSource.Equals(DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus))
                {
                    DateTime TransDate = DateTime.ParseExact(Convert.ToString(this.ToDate.DateTime).Substring(0, 10), "dd/MM/yyyy",
                                           new CultureInfo("en-GB"));
                    if (TransDate < Convert.ToDateTime(CurrentCompany.FinStartdate) ||
                        TransDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                    {
                        MessageHelper.Show("To Date should fall between the Dates Specified in Setup Parameter",
                                           "Transaction Date Problem", this.ToDate);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Dispose detaches this from Checked only. The box is enabled while unchecked and disabled
        /// when checked, matching how IntialGridData chooses between one reference number and all
        /// of them.
        /// </summary>
        private void chkRefNo_Checked(object sender, RoutedEventArgs e)
        {
            if (this.chkRefNo.IsChecked == false)
            {
                this.ctxtRefNo.IsEnabled = true;
            }
            else if (this.chkRefNo.IsChecked == true)
            {
                this.ctxtRefNo.IsEnabled = false;
            }
        }
        #endregion

        /// <summary>
        /// Attached to btnClient.Click. The typed client code starts the status chain only when the
        /// PAN path is not active and the box is not empty.
        /// </summary>
        private void MyButtonEdit_Click(object sender, MouseButtonEventArgs e)
        {
            if (!BankDetails && !this.cboClientCode.DisplayText.Equals(string.Empty))
            {
                TempCode = this.cboClientCode.DisplayText;
                genListCheckDupRec(TempCode);
            }
        }
        /// <summary>
        /// Selecting a grid row updates the form only outside Add, Edit and Delete, so an edit in
        /// progress is not overwritten.
        /// </summary>
        private void vwPaymentRequest_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (CRUDD.CurrFormState == FormStates.Undefined)
                this.View();
        }
        /// <summary>
        /// Limits the payment modes to what the chosen account supports, then copies the account
        /// into the entity. In Edit mode a blank IFSC on the account is filled from the loaded
        /// request first. A null IFSCCode is not equal to "", so it is treated like a present IFSC
        /// in the checks below.
        /// </summary>
        private void cboBankAcc_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            Model.PayClientBank liMode = this.cboBankAcc.SelectedItem as PayClientBank;
            if (liMode != null)
            {
                if (string.IsNullOrWhiteSpace(liMode.IFSCCode))
                {
                    if(this.CRUDD.CurrFormState.Equals(FormStates.Edit))
                    liMode.IFSCCode = PaymentRequestEntity.IFSCCode;
                }
                if (liMode != null)
                {
                    switch (liMode.PaymentMode)
                    {
                        // Transfer accounts with an IFSC may use NEFT, Transfer or RTGS; without
                        // one only Transfer is offered, and IFSC is not required.
                        case "Transfer":
                            if (liMode.IFSCCode != "")
                            {
                                this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.Transfer.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                                this.cboPayMode.SelectedIndex = 0;
                                this.cboPayMode.IsReadOnly = false;
                            }
                            else
                            {
                                this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.Transfer.ToString()).ToList();
                                this.cboPayMode.SelectedIndex = 0;
                                MyControlManager.SetIsRequired(this.txtIFSCCode, false);
                                this.cboPayMode.IsReadOnly = false;
                            }
                            break;
                        // PGP, DD and Cheque accounts with an IFSC get NEFT and RTGS, with IFSC
                        // required. Without an IFSC every mode except Transfer is listed, but no
                        // item is selected.
                        case "PGP":
                        case "DD":
                        case "Cheque":
                            MyControlManager.SetIsRequired(this.txtIFSCCode, false);
                            if (liMode.IFSCCode != "")
                            {
                                MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                                this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                                this.cboPayMode.SelectedIndex = 0;
                                this.cboPayMode.IsReadOnly = false;
                            }
                            else
                            {
                                this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember != BankUploadModeSC.Transfer.ToString()).ToList();
                                this.cboPayMode.IsReadOnly = false;
                            }
                            break;
                        // NEFT and RTGS accounts only make IFSC required, and the current mode
                        // list is left as it is.
                        case "NEFT":
                        case "RTGS":

                            MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                            break;
                    }
                    // The mode is copied only when the combo has a selection, so the PGP, DD or
                    // Cheque branch without an IFSC keeps the entity's earlier mode.
                    if (this.cboPayMode.SelectedItem != null)
                        this.PaymentRequestEntity.PaymentMode = Convert.ToString(((Model.ComboBoxData)this.cboPayMode.SelectedItem).CValueMember);
                    this.PaymentRequestEntity.BankCode = liMode.BankCode;
                    this.PaymentRequestEntity.BankName = liMode.BankName;
                    this.PaymentRequestEntity.BankAccountNumber = liMode.BankAccountNumber;
                    this.PaymentRequestEntity.IFSCCode = liMode.IFSCCode;
                }
            }
        }
        /// <summary>
        /// Copies the chosen mode only while a CRUD mode is active. IFSC becomes required only when
        /// it is exactly "" and the mode is RTGS or NEFT; a null IFSC leaves it optional.
        /// </summary>
        private void cboPayMode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.cboPayMode.SelectedItem != null && CRUDD.CurrFormState != FormStates.Undefined)
                this.PaymentRequestEntity.PaymentMode = Convert.ToString(((Model.ComboBoxData)this.cboPayMode.SelectedItem).CValueMember);
            if (this.PaymentRequestEntity.IFSCCode == ""
                && (this.PaymentRequestEntity.PaymentMode == "RTGS"
                || this.PaymentRequestEntity.PaymentMode == "NEFT"))
                MyControlManager.SetIsRequired(this.txtIFSCCode, true);
            else
                MyControlManager.SetIsRequired(this.txtIFSCCode, false);
        }
        /// <summary>
        /// Runs the filtered grid search, and only outside CRUD modes. Both bounds and a filter
        /// column are needed. Single quotes are doubled before the bounds are added to the column's
        /// fragment, for example Amount with 100 and 500 gives " and TBLPAYREQUEST.NAMOUNTREQUESTED
        /// between  '100' and '500' ". The status combo is set to its seventh entry first.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (CRUDD.CurrFormState == FormStates.Undefined)
            {
                if (!string.IsNullOrWhiteSpace(this.txtStart.Text) && !string.IsNullOrWhiteSpace(this.txtEnd.Text) && this.cboSelect.SelectedIndex >= 0)
                {
                    this.cboPayStatus.SelectedIndex = 6;
                    string mcWhclause = string.Format(@"{0} '{1}' and '{2}' ", ((ComboBoxData)this.cboSelect.SelectedItem).CValueMember, this.txtStart.Text.Replace("'", "''"), this.txtEnd.Text.Replace("'", "''"));
                    this.IntialGridData(mcWhclause);
                }
            }
            else
                MessageHelper.Show("Add/Edit/Delete Mode is Activated. Cannot Refresh Grid the Data");
        }

        /// <summary>
        /// Starts the client search-window flow and removes the client-code required mark while the
        /// window is open; gcUds_SearchDone sets it again.
        /// </summary>
        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            SearchShow = 1;
            getClientList();

            MyControlManager.SetIsRequired(this.cboClientCode, false);
        }

        #region Common
        private void showSearchPanel<T>(List<T> list, string type)
        {
        }

        /// <summary>
        /// Rebuilds the search window's two columns. By position the arguments line up with
        /// GenerateBrowseWindow's call (headers, property names, Y flags, widths, type codes,
        /// hidden flags), even though the variable names do not match what they hold.
        /// </summary>
        public void GridColumnGenerator()
        {
            this.gcUds.Columns.Clear();
            this.gcUds.Title = "Search Window";
            string cHedFieldsting1 = "Client Code|Client Name";
            string cTypFieldsting1 = "clientCode|clientName";
            string cVisFieldsting1 = "Y|Y";
            string cWdhFieldsting1 = "100|250";
            string cAlnFieldsting1 = "C|C";
            string cHiddenFieldsting1 = "N|N";
            SearchBox psBox = new SearchBox();
            psBox.Generate(cHedFieldsting1, cTypFieldsting1, cVisFieldsting1, cWdhFieldsting1, cAlnFieldsting1, cHiddenFieldsting1, this.gcUds.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Has three paths. An empty cache fetches the clients, and the completion handler opens
        /// the window or checks status. A filled cache in search mode opens the window at once. A
        /// filled cache outside search mode goes straight to ClientStatusCheck. The window and its
        /// handlers are created only in search mode.
        /// </summary>
        private void getClientList()
        {
            if (SearchShow == 1)
            {
                gcUds = new LDSearchWindow();
                gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.Closed += new EventHandler(gcUds_Closed);
                GridColumnGenerator();

                gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            }
            if (_clientList == null || _clientList.Count == 0)
            {
                this.IsLoading = true;
                this.Proxy = ServiceFactory.CreateMasterClient();
                this.Proxy.getClientViewCompleted += new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
                this.Proxy.getClientViewAsync();
            }
            else if (SearchShow == 1 && _clientList != null && _clientList.Count > 0)
            {
                gcUds.ShowDialog();
            }
            else
            {
                this.ClientStatusCheck();
            }
        }

        /// <summary>
        /// Detaches itself, then replaces the cached list through the out parameter. The window
        /// opens only in search mode, and the status chain continues only when a client code is
        /// pending. If the error check or decoding fails, nothing further happens.
        /// </summary>
        private void Proxy_getClientViewCompleted(object sender, getClientViewCompletedEventArgs e)
        {
            this.Proxy.getClientViewCompleted -= new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
            this.IsLoading = false;
            this._clientList = new List<ModClient>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ModClient>>(e.Result, out this._clientList, true, "", ""))
            {
                if (SearchShow == 1)
                    gcUds.ShowDialog();
                if (!TempCode.Equals(string.Empty))
                {
                    this.ClientStatusCheck();
                }
            }
        }

        /// <summary>
        /// To Filter the Clients window based on the Filter Character selected
        /// </summary>  
        void gcUds_RadioButtonChecked(object sender, EventArgs e1)
        {
            try
            {
                if (this._clientList != null && this._clientList.Count > 0)
                {
                    string lcFilter = string.Empty;
                    this.GridColumnGenerator();
                    this.gcUds.Focus();
                    this.gcUds.GridControl.ShowLoadingPanel = true;
                    lcFilter = ((ContentControl)sender).Content.ToString();
                    // The clicked button's text picks the filter. "Refresh" and "Confirm" return
                    // before the loading panel is turned off. "All" shows the whole cache, "0-9"
                    // keeps names starting with a digit, and any other text keeps names starting
                    // with it. StartsWith here is case-sensitive, and only the letter filter sorts
                    // by name.
                    switch (lcFilter)
                    {
                        case "Refresh":
                            return;
                        case "Confirm":
                            return;
                        case "All":
                            this.gcUds.GridControl.ItemsSource = this._clientList;
                            break;
                        case "0-9":
                            this.gcUds.GridControl.ItemsSource = this._clientList.Where(x => x.clientName.StartsWith("0") ||
                                                            x.clientName.StartsWith("1") ||
                                                            x.clientName.StartsWith("2") ||
                                                            x.clientName.StartsWith("3") ||
                                                            x.clientName.StartsWith("4") ||
                                                            x.clientName.StartsWith("5") ||
                                                            x.clientName.StartsWith("6") ||
                                                            x.clientName.StartsWith("7") ||
                                                            x.clientName.StartsWith("8") ||
                                                            x.clientName.StartsWith("9")).ToList();
                            break;
                        default:
                            this.gcUds.GridControl.ItemsSource = (from x in this._clientList
                                                                  where x.clientName.StartsWith(lcFilter)
                                                                  orderby x.clientName
                                                                  select x).ToList();
                            break;
                    }
                    this.gcUds.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Detaches only SearchDone; the RadioButtonChecked and Closed handlers stay until Dispose.
        /// </summary>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }

        /// <summary>
        /// Copies the selected client into the bound entity and TempCode, then starts the status
        /// chain. If the entity is null, TempCode keeps its earlier value and that code is checked.
        /// It then closes the window, ends search mode and marks the client code required again.
        /// </summary>
        private void gcUds_SearchDone(bool completedWork)
        {
            if (this.PaymentRequestEntity != null)
            {
                this.PaymentRequestEntity.Clientcode = ((Model.ModClient)this.gcUds.GridControl.SelectedItem).clientCode;
                this.PaymentRequestEntity.ClientName = ((Model.ModClient)this.gcUds.GridControl.SelectedItem).clientName;
                this.TempCode = this.PaymentRequestEntity.Clientcode;
            }
            this.genListCheckDupRec(TempCode);
            gcUds.Close();
            this.SearchShow = 0;
            MyControlManager.SetIsRequired(this.cboClientCode, true);
        }
        #endregion

        /// <summary>
        /// Refresh button; fnRefresh decides between the status update and a plain reload.
        /// </summary>
        private void ButtonInfo_Click_2(object sender, RoutedEventArgs e)
        {
            fnRefresh();
        }

        /// <summary>
        /// When the status combo's value is "PENDTOPROCESS", refresh runs the pending-to-in-process
        /// update, and only with role flag 1. Otherwise it reloads the grid with no extra filter,
        /// and only outside CRUD modes.
        /// </summary>
        private void fnRefresh()
        {
            if (((Model.ComboBoxData)this.cboPayStatus.SelectedItem).CValueMember == "PENDTOPROCESS")
            {
                if (Convert.ToBoolean(this.Roles[1]))
                    UpdateData();
                else
                    MessageHelper.Show("You do not have the rights to access this option.Please click on the Info Button to check which Role is Required");
            }
            else
            {
                if (CRUDD.CurrFormState == FormStates.Undefined)
                    IntialGridData(string.Empty);
                else
                    MessageHelper.Show("Add/Edit/Delete Mode is Activated. Cannot Refresh Grid the Data");
            }
        }

        /// <summary>
        /// Exports the grid only when it has an ItemsSource, after recording the action in option
        /// history. The title carries the financial year, the two listed columns are passed as
        /// restricted, and any message returned by the exporter is shown. The wait cursor is set
        /// before the export and put back after it.
        /// </summary>
        private void fnExcel()
        {
            if (this.dgvPaymentRequest.ItemsSource != null)
            {
                _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
                _ProxyAddon.OptionHistoryAsync("DaytoDay", "Cash Bank Payment - Payment Details - Excel Click", 2194);
                this.Cursor = System.Windows.Input.Cursors.Wait;
                string cTitle = "Payment Details For F.Y." + CurrentCompany.FinancialYear;
                string cRestrictcol = "NTOKENNUMBER|FIBSACCT";
                string cHideCol = "Cyan|Yellow";
                string xlerrormessage = TalteTra.ExportToExcel.ExportDataGrid(this.dgvPaymentRequest, "PaymentDetails",
                                         "PaymentDetails", cTitle, CurrentCompany.Telnofen, cRestrictcol, cHideCol,
                                         AppResources.XLVersion, 0, null);
                if (!string.IsNullOrWhiteSpace(xlerrormessage))
                {
                    MessageHelper.Show(xlerrormessage, "Excel");
                }
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Called by _Proxy_LDUpdateQueryCompleted in Delete mode once the saved request is loaded.
        /// A non-zero Token means a saved request is bound, so it is uploaded with the current
        /// CrudState; otherwise the delete ends with a message.
        /// </summary>
        private void fnDelete()
        {
            if (this.PaymentRequestEntity != null && this.PaymentRequestEntity.Token != 0)
            {
                this.SetPaymentRequest(true);
                this.IsActive(true);
            }
            else
            {
                this.CRUDD.CurrFormState = FormStates.Undefined;
                this.CRUDD.CommitTransaction();
                MessageHelper.Show("No Records Exist to delete the Records");
            }
        }

        #region CRUD Functions

        /// <summary>
        /// Starts a new request with an empty entity and empty bank list. Edit fields are opened
        /// and required, every payment mode is offered, and the bank and mode text displays are
        /// swapped for their combos. The focus goes to the client code so the pick-client chain can
        /// begin.
        /// </summary>
        private bool Add()
        {
            this.PaymentRequestEntity = new Model.PaymentRequestEntity();
            this.SourceClientAccount = new List<Model.PayClientBank>();
            this.CrudState = this.CRUDD.getCRUDString().ToString().Substring(0, 1);
            this.TempCode = string.Empty;
            this.IsActive(true);
            this.isRequired(true);
            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).ToList();
            txtBank.Visibility = Visibility.Hidden;
            cboBankAcc.Visibility = Visibility.Visible;
            txtPayMode.Visibility = Visibility.Hidden;
            cboPayMode.Visibility = Visibility.Visible;
            this.cboClientCode.Focus();
            return true;
        }

        /// <summary>
        /// Every check runs, and each failure overwrites Msgbox, so only the last failing message
        /// is shown while Ret stays false. The difference is computed once from the original
        /// amount. With ClearBalance 5000 and amount 4995 the difference is 5, so the amount is
        /// cleared and the user must request the full 5000.
        /// </summary>
        private bool Validate()
        {
            bool Ret = true;
            string Msgbox = string.Empty;

            double? Payout = this.PaymentRequestEntity.ReceivedAmt == null ? 0 : this.PaymentRequestEntity.ReceivedAmt;
            double DifferenceValue = Convert.ToDouble(this.PaymentRequestEntity.ClearBalance) - Convert.ToDouble(Payout);

            if (!string.IsNullOrWhiteSpace(this.PaymentRequestEntity.Clientcode))
            {
                // When an amount above the clear balance is cleared to null, the later comparisons
                // with null are all false, so the minimum and mode checks below do not fire for
                // it.
                if (this.PaymentRequestEntity.ReceivedAmt > this.PaymentRequestEntity.ClearBalance)
                {
                    this.PaymentRequestEntity.ReceivedAmt = null;
                    Msgbox = "Amount Cannot be greater then Clear Balance";
                    Ret = false;
                }

                if (DifferenceValue < 10 && DifferenceValue > 0)
                {
                    this.PaymentRequestEntity.ReceivedAmt = null;
                    Msgbox = "Difference Amount Less Then Rs.10.00. So Please Enter Full Amount";
                    Ret = false;
                }

                if (this.PaymentRequestEntity.ReceivedAmt < 1)
                {
                    this.PaymentRequestEntity.ReceivedAmt = null;
                    Msgbox = "Please Enter Amount More then 1";
                    Ret = false;
                }

                // At 200000 or more, NEFT is switched to RTGS and rejected so the user confirms
                // it. Below 200000, RTGS is switched to NEFT and rejected. Either mode also needs
                // an IFSC, and the IFSC message then replaces the mode message.
                if (this.PaymentRequestEntity.ReceivedAmt >= 200000)
                {
                    if (this.PaymentRequestEntity.PaymentMode.Equals("NEFT"))
                    {
                        this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                        this.cboPayMode.SelectedIndex = 0;
                        this.PaymentRequestEntity.PaymentMode = Convert.ToString(((Model.ComboBoxData)this.cboPayMode.SelectedItem).CValueMember);
                        this.cboPayMode.IsReadOnly = false;
                        Msgbox = "Please Select Payment Mode as RTGS Only";
                        Ret = false;
                        if (string.IsNullOrWhiteSpace(this.PaymentRequestEntity.IFSCCode))
                        {
                            MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                            Msgbox = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode";
                            Ret = false;
                        }
                    }
                    if (this.PaymentRequestEntity.PaymentMode.Equals("RTGS"))
                    {
                        if (string.IsNullOrWhiteSpace(this.PaymentRequestEntity.IFSCCode))
                        {
                            MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                            Msgbox = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode";
                            Ret = false;
                        }
                    }
                }
                else
                {
                    if (this.PaymentRequestEntity.ReceivedAmt < 200000)
                    {
                        if (this.PaymentRequestEntity.PaymentMode.Equals("RTGS"))
                        {
                            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString()).ToList();
                            this.cboPayMode.SelectedIndex = 0;
                            this.PaymentRequestEntity.PaymentMode = Convert.ToString(((Model.ComboBoxData)this.cboPayMode.SelectedItem).CValueMember);
                            this.cboPayMode.IsReadOnly = false;
                            Msgbox = "In RTGS mode amount must be greater then 2,00,000";
                            Ret = false;
                            if (string.IsNullOrWhiteSpace(this.PaymentRequestEntity.IFSCCode))
                            {
                                MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                                Msgbox = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode";
                                Ret = false;
                            }
                        }
                        if (this.PaymentRequestEntity.PaymentMode.Equals("NEFT"))
                        {
                            if (string.IsNullOrWhiteSpace(this.PaymentRequestEntity.IFSCCode))
                            {
                                MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                                Msgbox = "IFSC Code cannot be left Blank. Incase of NEFT Payment Mode";
                                Ret = false;
                            }
                        }
                    }
                }

                // A non-empty IFSC must have "0" as its fifth character and four letters as its
                // first four. "ABCD0123456" passes, while "ABC10123456" fails both checks and is
                // cleared.
                if (!string.IsNullOrWhiteSpace(this.PaymentRequestEntity.IFSCCode))
                {
                    string lcIFSCCode = this.PaymentRequestEntity.IFSCCode;
                    if (lcIFSCCode.Length < 5 || !lcIFSCCode.Substring(4, 1).Equals("0"))
                    {
                        this.PaymentRequestEntity.IFSCCode = string.Empty;
                        Msgbox = "Fifth Poistion in IFSC Code has to be ZERO.";
                        Ret = false;
                    }
                    int lnAlphaCount = Regex.Matches(lcIFSCCode.Length >= 4 ? lcIFSCCode.Substring(0, 4) : lcIFSCCode, "[a-zA-Z]").Count;
                    if (lnAlphaCount < 4)
                    {
                        this.PaymentRequestEntity.IFSCCode = string.Empty;
                        Msgbox = "First Four Position has to be Alpha Characters.";
                        Ret = false;
                    }
                }
            }
            else
            {
                Msgbox = "No Record Selected to Save.";
                Ret = false;
            }

            if (!Msgbox.Equals(string.Empty))
                MessageHelper.Show(Msgbox);
            return Ret;
        }

        /// <summary>
        /// CRUDD calls ValidateFunc separately. Save only starts the upload and reports true at
        /// once; the real outcome arrives in _Proxy_SetPaymentRequest_SaveCompleted.
        /// </summary>
        private bool Save()
        {
            SetPaymentRequest(true);
            return true;
        }

        /// <summary>
        /// Prepares the form the same way as Add, with every payment mode listed. The existing
        /// request is loaded only after the user picks a client: ClientStatusCheck calls
        /// GetBankDetails, and its handler calls LDUpdateQuery in Edit mode.
        /// </summary>
        private bool Edit()
        {
            this.PaymentRequestEntity = new Model.PaymentRequestEntity();
            this.TempCode = string.Empty;
            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).ToList();
            this.SourceClientAccount = new List<Model.PayClientBank>();
            this.CrudState = this.CRUDD.getCRUDString().ToString().Substring(0, 1);
            this.IsActive(true);
            this.isRequired(true);

            txtBank.Visibility = Visibility.Hidden;
            cboBankAcc.Visibility = Visibility.Visible;
            txtPayMode.Visibility = Visibility.Hidden;
            cboPayMode.Visibility = Visibility.Visible;
            this.cboClientCode.Focus();
            return true;
        }

        /// <summary>
        /// With a saved request selected (non-zero Token), the delete is uploaded at once.
        /// Otherwise the form is cleared so a client can be picked. That path goes through
        /// ClientStatusCheck and LDUpdateQuery to fnDelete, and CrudState is taken from
        /// CurrCRUDState instead of the CRUD bar.
        /// </summary>
        private bool Delte()
        {
            this.TempCode = string.Empty;
            if (this.PaymentRequestEntity != null && this.PaymentRequestEntity.Token != 0)
            {
                this.CrudState = this.CRUDD.getCRUDString().ToString().Substring(0, 1);
                this.SetPaymentRequest(true);
                this.IsActive(true);

            }
            else
            {
                this.PaymentRequestEntity = new Model.PaymentRequestEntity();
                this.SourceClientAccount = new List<Model.PayClientBank>();
                this.CrudState = this.CurrCRUDState;
                this.IsActive(true);
                this.isRequired(true);
            }
            return true;
        }

        /// <summary>
        /// Resets the form to view mode: empty entity, locked and optional fields, no pending
        /// client, and the text displays shown instead of the combos.
        /// </summary>
        private bool Cancel()
        {
            this.PaymentRequestEntity = new Model.PaymentRequestEntity();
            this.CrudState = this.CRUDD.getCRUDString().ToString().Substring(0, 1);
            this.IsActive(false);
            this.isRequired(false);
            this.TempCode = string.Empty;
            txtBank.Visibility = Visibility.Visible;
            cboBankAcc.Visibility = Visibility.Hidden;
            txtPayMode.Visibility = Visibility.Visible;
            cboPayMode.Visibility = Visibility.Hidden;
            return true;
        }
        #endregion

        #region Service Events

        /// <summary>
        /// The reply holds three containers in a fixed order: inactive/suspended, debarred, and
        /// existing-request status. They are checked in order: ClDetailActive "N", then
        /// AcctgencStatus "Suspended" (read only when ClDetailActive is present), then a non-null
        /// DebarredUser18. Each one stops the CRUD action. A client that passes goes to
        /// getClientList when no search window exists yet, or straight to ClientStatusCheck.
        /// </summary>
        private void _Proxy_LDClientDebarredCompleted(object sender, LDClientDebarredCompletedEventArgs e)
        {
            this._Proxy.LDClientDebarredCompleted -= new EventHandler<LDClientDebarredCompletedEventArgs>(_Proxy_LDClientDebarredCompleted);
            this.IsLoading = false;
            List<Model.ListContainer> lsContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lsContainer, true, "", ""))
            {
                this.PayInActiveSuspended = DeCompressor.Execute<Model.PayReqClientStatusCheck>(lsContainer[0].ListItem, "");
                this.DebarredClient = DeCompressor.Execute<Model.PayReqClientStatusCheck>(lsContainer[1].ListItem, "");
                this.PaymentEntryStatus = DeCompressor.Execute<Model.PayReqClientStatusCheck>(lsContainer[2].ListItem, "");
                this.PayReqClientStatus = e.ReplyMessage;

                if (this.PayInActiveSuspended != null)
                {
                    if (this.PayInActiveSuspended.ClDetailActive != null)
                    {
                        if (this.PayInActiveSuspended.ClDetailActive.Equals("N"))
                        {
                            this.IsActive(false);
                            MessageHelper.Show("Client is Marked as In Active");
                            this.CRUDD.CurrFormState = FormStates.Undefined;
                            this.CRUDD.CommitTransaction();
                            return;
                        }
                        else if (this.PayInActiveSuspended.AcctgencStatus.Equals("Suspended"))
                        {
                            this.IsActive(false);
                            this.CRUDD.CurrFormState = FormStates.Undefined;
                            this.CRUDD.CommitTransaction();
                            MessageHelper.Show("Client is Marked as Suspended");
                            return;
                        }
                    }

                    if (this.DebarredClient != null && this.DebarredClient.DebarredUser18 != null)
                    {
                        this.IsActive(false);
                        this.CRUDD.CurrFormState = FormStates.Undefined;
                        this.CRUDD.CommitTransaction();
                        MessageHelper.Show("Kindly contact HO Team for payout request.");
                        return;
                    }
                    if (this.gcUds == null)
                        this.getClientList();
                    else if (this._clientList != null)
                    {
                        if (!string.IsNullOrWhiteSpace(TempCode))
                        {
                            this.IsLoading = true;
                            this.ClientStatusCheck();
                        }
                    }

                }
                else
                    MessageHelper.Show("Client does not exist in the Database");
            }
        }

        /// <summary>
        /// Shows a completion prompt. Choosing Cancel, not OK, opens the downloaded zip through
        /// DeCompressor.UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            this.IsLoading = false;
            ErrorWindow.Result lcResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.ButtonsOkCancel);
            if (lcResult == ErrorWindow.Result.Cancel)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Clears the grid before decoding, so a failed or empty reply leaves it empty. When rows
        /// arrive, the text displays are shown instead of the combos, and the first row is bound to
        /// the form.
        /// </summary>
        private void _Proxy_LDGridDataCompleted(object sender, LDGridDataCompletedEventArgs e)
        {
            this._Proxy.LDGridDataCompleted -= new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
            this.isRequired(false);
            this.dgvPaymentRequest.ItemsSource = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.PayReqCliBank>>(e.Result, out this._PayReqCliBank, true, "", ""))
            {
                if (this._PayReqCliBank != null && this._PayReqCliBank.Count > 0)
                {
                    this.dgvPaymentRequest.ItemsSource = this._PayReqCliBank;
                    txtBank.Visibility = Visibility.Visible;
                    cboBankAcc.Visibility = Visibility.Hidden;
                    txtPayMode.Visibility = Visibility.Visible;
                    cboPayMode.Visibility = Visibility.Hidden;
                    this.PaymentRequestEntity = this.fnPayRequpdate(this._PayReqCliBank[0]);
                }
            }
        }

        /// <summary>
        /// On success, shows the service's message, resets the status combo to its first entry and
        /// reloads the grid; on error only the loading flag is cleared.
        /// </summary>
        private void _Proxy_LDSave_PaymentPenToInProcCompleted(object sender, LDSave_PaymentPenToInProcCompletedEventArgs e)
        {
            this._Proxy.LDSave_PaymentPenToInProcCompleted -= new EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs>(_Proxy_LDSave_PaymentPenToInProcCompleted);
            this.IsLoading = false;
            if (e.Error == null)
            {
                MessageHelper.Show(e.Result);
                this.cboPayStatus.SelectedIndex = 0;
                this.IntialGridData(string.Empty);
            }
        }

        /// <summary>
        /// Decodes three containers: the client's entity (bound to the form), the client's bank
        /// accounts, and the client's existing rows. In Add or Edit, a clear balance of zero or
        /// less ends the action with the margin message. Otherwise Add shows the rows and moves to
        /// the amount, and Edit also loads the saved request through LDUpdateQuery.
        /// </summary>
        private void _Proxy_getPaymentRequestCompleted(object sender, getPaymentRequestCompletedEventArgs e)
        {
            this._Proxy.getPaymentRequestCompleted -= new EventHandler<getPaymentRequestCompletedEventArgs>(_Proxy_getPaymentRequestCompleted);
            this.IsLoading = false;
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                List<Model.ListContainer> lsContainer = new List<ListContainer>();
                if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out lsContainer, true, "", ""))
                {
                    List<Model.PayReqCliBank> Value = new List<Model.PayReqCliBank>();
                    Model.PaymentRequestEntity lo = new PaymentRequestEntity();
                    lo = DeCompressor.Execute<Model.PaymentRequestEntity>(lsContainer[0].ListItem, "");
                    this.PaymentRequestEntity = lo;
                    this.SourceClientAccount = DeCompressor.Execute<List<Model.PayClientBank>>(lsContainer[1].ListItem, "");
                    Value = DeCompressor.Execute<List<Model.PayReqCliBank>>(lsContainer[2].ListItem, "");
                    string messagebox = string.Empty;
                    if (lo != null)
                        messagebox = "Insufficent Margin Amount available for Client Amount available is " + lo.ClearBalance;
                    if (this.CRUDD.CurrFormState.Equals(FormStates.Add))
                    {
                        if (lo != null && lo.ClearBalance <= 0)
                        {
                            this.IsActive(false);
                            this.CRUDD.CommitTransaction();
                            MessageHelper.Show(messagebox);

                        }
                        else
                        {
                            if (Value.Count > 0)
                            {
                                this.dgvPaymentRequest.ItemsSource = Value;
                                this.txtReqPayout.Focus();

                            }
                        }
                    }
                    else if (this.CRUDD.CurrFormState.Equals(FormStates.Edit))
                    {
                        if (lo != null && lo.ClearBalance <= 0)
                        {
                            this.IsActive(false);
                            this.CRUDD.CommitTransaction();
                            MessageHelper.Show(messagebox);
                            
                        }
                        else
                        {
                            this.IsLoading = true;
                            this._Proxy = ServiceFactory.CreateDayToDayClient();
                            this._Proxy.LDUpdateQueryCompleted += new EventHandler<LDUpdateQueryCompletedEventArgs>(_Proxy_LDUpdateQueryCompleted);
                            this._Proxy.LDUpdateQueryAsync(this.TempCode);
                            if (Value.Count > 0)
                            {
                                this.dgvPaymentRequest.ItemsSource = Value;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Fills the bound entity from the saved request and rebuilds the mode list for the saved
        /// mode, using the same rules as cboBankAcc_SelectedIndexChanged. For NEFT or RTGS, index 1
        /// is chosen for NEFT and 0 otherwise, which matches only if the resource lists those two
        /// modes in that order. In Delete mode the load ends by calling fnDelete.
        /// </summary>
        private void _Proxy_LDUpdateQueryCompleted(object sender, LDUpdateQueryCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._Proxy.LDUpdateQueryCompleted -= new EventHandler<LDUpdateQueryCompletedEventArgs>(_Proxy_LDUpdateQueryCompleted);
            Model.PayReqCliBank lo = new Model.PayReqCliBank();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null && DeCompressor.Execute<Model.PayReqCliBank>(e.Result, out lo, true, "", ""))
            {
                this.PaymentRequestEntity.Token = Convert.ToInt32(lo.Token);
                this.PaymentRequestEntity.ReceivedAmt = lo.ReceivedAmt;
                this.PaymentRequestEntity.IFSCCode = lo.IFSCCode;
                this.PaymentRequestEntity.BankCode = lo.BankCode;
                this.PaymentRequestEntity.BankAccountNumber = lo.BankAccountNumber;
                this.PaymentRequestEntity.Remark = lo.Remark;
                this.PaymentRequestEntity.PaymentMode = lo.PaymentMode;
                this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).ToList();
                switch (lo.PaymentMode)
                {
                    case "Transfer":
                        if (this.PaymentRequestEntity.IFSCCode != "")
                        {
                            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.Transfer.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                            this.cboPayMode.SelectedIndex = 0;
                            this.cboPayMode.IsReadOnly = false;
                        }
                        else
                        {
                            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.Transfer.ToString()).ToList();
                            this.cboPayMode.SelectedIndex = 0;
                            MyControlManager.SetIsRequired(this.txtIFSCCode, false);
                            this.cboPayMode.IsReadOnly = false;
                        }
                        break;
                    case "PGP":
                    case "DD":
                    case "Cheque":
                        MyControlManager.SetIsRequired(this.txtIFSCCode, false);
                        if (this.PaymentRequestEntity.IFSCCode != "")
                        {
                            MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                            this.cboPayMode.SelectedIndex = 0;
                            this.cboPayMode.IsReadOnly = false;
                        }
                        else
                        {
                            this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember != BankUploadModeSC.Transfer.ToString()).ToList();
                            this.cboPayMode.SelectedIndex = 0;
                            this.cboPayMode.IsReadOnly = false;
                        }
                        break;
                    case "NEFT":
                    case "RTGS":
                        this.cboPayMode.ItemsSource = ((((System.Windows.FrameworkElement)this).Resources["RequestModeSource"] as BankUploadMode).BankUploadMod).Select(Y => Y).Where(z => z.CValueMember == BankUploadModeSC.NEFT.ToString() || z.CValueMember == BankUploadModeSC.RTGS.ToString()).ToList();
                        if (lo.PaymentMode.Equals("NEFT"))
                            this.cboPayMode.SelectedIndex = 1;
                        else
                            this.cboPayMode.SelectedIndex = 0;
                        MyControlManager.SetIsRequired(this.txtIFSCCode, true);
                        break;
                }

                this.cboBankAcc.SelectedItem = lo;

                if (this.CRUDD.CurrFormState == FormStates.Delete)
                {
                    this.fnDelete();
                }
            }
        }

        /// <summary>
        /// Continues only when the upload state text is "Uploaded". The firm type is "Branch" when
        /// CurrentUser.OleClass is true and "H.O." otherwise, and it goes to the save call with the
        /// user id, CrudState and cUserState.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            this.objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                string lcFirmType = CurrentUser.OleClass == true ? "Branch" : "H.O.";
                _Proxy.SetPaymentRequest_SaveCompleted += new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
                _Proxy.SetPaymentRequest_SaveAsync(this.lcXmlFileName.Replace(".txt", ".xml"), lcFirmType, CurrentUser.Userid, this.CrudState, this.cUserState);
            }
        }

        /// <summary>
        /// On success, locks the form, commits the CRUD bar and shows the result. If the result
        /// contains "99" anywhere, its first three characters are dropped, so "99 Saved" shows as
        /// "Saved". On failure the fields are reopened and the CRUD transaction is cancelled.
        /// </summary>
        private void _Proxy_SetPaymentRequest_SaveCompleted(object sender, SetPaymentRequest_SaveCompletedEventArgs e)
        {
            this.IsLoading = false;
            this._Proxy.SetPaymentRequest_SaveCompleted -= new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                this.IsActive(false);
                this.isRequired(false);
                this.CRUDD.CommitTransaction();
                string _displayText = e.Result.Contains("99") == true ? e.Result.Remove(0, 3) : e.Result;
                
                txtBank.Visibility = Visibility.Visible;
                cboBankAcc.Visibility = Visibility.Hidden;
                txtPayMode.Visibility = Visibility.Visible;
                cboPayMode.Visibility = Visibility.Hidden;
                MessageHelper.Show(_displayText);
            }
            else
            {
                this.IsActive(true);
                this.CRUDD.CancelTransaction();
            }
        }

        /// <summary>
        /// Shows the uploader's message and turns the loading flag off. No save call is made, and
        /// the CRUD bar is left as it was.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            this.objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            this.IsLoading = false;
        }

        public string GetTitle()
        {
            return "Payment Details";
        }

        /// <summary>
        /// Focus goes to the From date when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return this.FromDate;
            }
        }

        #endregion

        /// <summary>
        /// Detaches every handler this screen attached, aborts the three service clients and sets
        /// fields and named controls to null. It must be the last call on the screen: after it,
        /// every handler that touches a control would find null.
        /// </summary>
        public void Dispose()
        {
            if (_Proxy != null)
            {
                this._Proxy.LDClientDebarredCompleted -= new EventHandler<LDClientDebarredCompletedEventArgs>(_Proxy_LDClientDebarredCompleted);
                this._Proxy.LDGridDataCompleted -= new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
                this._Proxy.LDSave_PaymentPenToInProcCompleted -= new EventHandler<LDSave_PaymentPenToInProcCompletedEventArgs>(_Proxy_LDSave_PaymentPenToInProcCompleted);
                this._Proxy.getPaymentRequestCompleted -= new EventHandler<getPaymentRequestCompletedEventArgs>(_Proxy_getPaymentRequestCompleted);
                this._Proxy.LDUpdateQueryCompleted -= new EventHandler<LDUpdateQueryCompletedEventArgs>(_Proxy_LDUpdateQueryCompleted);
                this._Proxy.SetPaymentRequest_SaveCompleted -= new EventHandler<SetPaymentRequest_SaveCompletedEventArgs>(_Proxy_SetPaymentRequest_SaveCompleted);
                this._Proxy.Abort();
            }
            if (_ProxyAddon != null)
            {
                this._ProxyAddon.Abort();
            }
            if (this.Proxy != null)
            {
                this.Proxy.getClientViewCompleted -= new EventHandler<getClientViewCompletedEventArgs>(Proxy_getClientViewCompleted);
                this.Proxy.Abort();
            }
            if (this.objUploader != null)
            {
                this.objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                this.objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                this.objUploader = null;
            }
            if (this.gcUds != null)
            {
                this.gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                this.gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                this.gcUds.Closed -= new EventHandler(gcUds_Closed);
            }
            if (this.chkRefNo != null) this.chkRefNo.Checked -= new RoutedEventHandler(chkRefNo_Checked);

            btnClient.Click -= new MouseButtonEventHandler(MyButtonEdit_Click);
            this.cboBankAcc.SelectedIndexChanged -= new RoutedEventHandler(cboBankAcc_SelectedIndexChanged);
            this.vwPaymentRequest.FocusedRowChanged -= new FocusedRowChangedEventHandler(vwPaymentRequest_FocusedRowChanged);
            this.cboPayMode.SelectedIndexChanged -= new RoutedEventHandler(cboPayMode_SelectedIndexChanged);
            this.FromDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(Fromdt_LostFocus);
            this.ToDate.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ToDate_LostFocus);

            _Proxy = null;
            Proxy = null;
            _ProxyAddon = null;
            _clientList = null;
            _PayReqCliBank = null;
            gcUds = null;
            mGridGenrater = null;
            PayInActiveSuspended = null;
            DebarredClient = null;
            PaymentEntryStatus = null;
            Roles = null;
            objUploader = null;
            app = null;
            PaymentRequestEntity = null;
            SourceClientAccount = null;

            CRUDD = null;
            lyData = null;
            lySearch = null;
            cboClientCode = null;
            btnClient = null;
            txtClientName = null;
            txtClientPan = null;
            txtMaxPayOut = null;
            txtLedgerBalance = null;
            txtClearBalance = null;
            txtReqPayout = null;
            cboBankAcc = null;
            txtBank = null;
            cboPayMode = null;
            txtPayMode = null;
            txtIFSCCode = null;
            txtRemark = null;
            lygrid = null;
            FromDate = null;
            ToDate = null;
            cboPayStatus = null;
            lytpickup = null;
            chkRefNo = null;
            ctxtRefNo = null;
            txtStart = null;
            txtEnd = null;
            cboSelect = null;
            btnSelect = null;
            btnSelect1 = null;
            CrudState = null;
            CurrCRUDState = null;
            cUserState = null;
            ExcelFileName = null;
            lcXmlFileName = null;
            tcReferencenumber = null;
            TempCode = null;
            dgvPaymentRequest = null;
            vwPaymentRequest = null;
            this.DataContext = null;
        }
    }
}
