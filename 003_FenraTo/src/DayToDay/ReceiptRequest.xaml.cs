/*
 * Drives a WPF screen for receipt requests in one of two modes picked by the constructor string:
 * "RecReq" (receipt verification) or "ImgReq" (image verification). The mode changes which grid
 * columns, filters, editable cells and toolbar buttons are used. The CRUD toolbar calls back into
 * Add, Edit, Delete, Save, Cancel, Validate and Excel here. Data is loaded through asynchronous
 * day-to-day service calls: each call creates a new client in _Proxy, attaches its Completed
 * handler, and the handler detaches itself through _Proxy. Saves compress either the bound entity
 * or the grid's row list into bytes and upload them as a file. Once the upload completes, the
 * service is called with the uploaded file's name, and the result is committed to or cancelled on
 * the toolbar.
 */
#region Using Directives

using System;
using System.Linq;
using System.Windows;
using System.Windows.Input;
using AppControls;
using Model;
using FenraTo.AddonProxy;

using DevExpress.Utils;
using System.Windows.Media.Imaging;
using System.IO;
using FenraTo.DayToDayProxy;
using System.Collections.Generic;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Grid;
using System.Windows.Controls;
using System.ComponentModel;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using System.Reflection;
using FenraTo.Common;

#endregion

namespace FenraTo.DayToDay
{
    public partial class ReceiptRequest : BaseControl, IBaseControl
    {
        #region Private Variables

        /// <summary>
        /// Filled only by oProxy_getClientViewCompleted and cleared in Dispose.
        /// </summary>
        private List<Model.ModClient> _clientList = null;
        /// <summary>
        /// Screen id sent to the service with searches and bulk updates; FillView sets it to 2215
        /// for "RecReq" and 2216 for any other mode.
        /// </summary>
        private int _nUniqAspID = 0;
        /// <summary>
        /// Reassigned for the role lookup, client search, option history and file download. Dispose
        /// only aborts the instance assigned most recently.
        /// </summary>
        private AddonProxy.AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Shared by every day-to-day call and replaced with a new client on each one. Completed
        /// handlers unsubscribe through this field, so they expect it to still hold the client that
        /// raised the event.
        /// </summary>
        private DayToDayServiceClient _Proxy = null;
        /// <summary>
        /// Client search window, created anew by each getClientList call.
        /// </summary>
        private LDSearchWindow gcUds = null;
        /// <summary>
        /// Uploader for the save in progress; its handlers unsubscribe through this field.
        /// </summary>
        private Uploader objUploader = null;

        /// <summary>
        /// Within this class it is only cleared in Dispose.
        /// </summary>
        private ComboBoxSource SetupAccount = null;
        /// <summary>
        /// Account containers from GetBankAccount. They are kept so that txtClientPan_LostFocus can
        /// fill the drawn-on list later, after the PAN check passes.
        /// </summary>
        private List<ListContainer> BankAccDet = null;
        /// <summary>
        /// Mode string from the constructor; code below tests it against "RecReq" and "ImgReq".
        /// </summary>
        private string Option = string.Empty;
        /// <summary>
        /// Full deposited-in account list from the initial-data call.
        /// cboRequestType_SelectedIndexChanged filters it, and Edit reuses it instead of calling
        /// the service again.
        /// </summary>
        private List<Model.ComboBoxDataEntity> _ComboBoxDataEntity = null;
        /// <summary>
        /// PAN returned with the client's bank accounts; the user's entry in txtClientPan must
        /// equal it.
        /// </summary>
        private string PanNumber = string.Empty;
        /// <summary>
        /// New Guid on every GetReceiptRequest call. Excel downloads this name plus ".zip", so
        /// before the first search it is empty and Excel reports that no details exist.
        /// </summary>
        private string ExcelFileName = string.Empty;
        /// <summary>
        /// First remark in the image-remark list; CellValueChanged fills it into rejected rows
        /// whose remark is blank.
        /// </summary>
        private string ImageRemarks = string.Empty;
        /// <summary>
        /// Search flag: 1 when chkRefNo is checked, in which case tcReferencenumber is sent empty;
        /// 0 when ctxtRefNo's text is sent.
        /// </summary>
        private int tnEntirerefno = 0;
        private string tcReferencenumber = string.Empty;
        #endregion

        #region Properties

        /// <summary>
        /// The form's current record; the getter returns null when lyData holds something else.
        /// </summary>
        public ReceiptRequestEntity ReceiptRequestEntity
        {
            get
            {
                return lyData.DataContext as ReceiptRequestEntity;
            }
            set
            {
                // Clearing the DataContext first makes the bindings re-read values even when the
                // same instance is assigned again.
                lyData.DataContext = null;
                lyData.DataContext = value;
            }
        }

        /// <summary>
        /// Rows shown in the main grid; setting it also resets or re-enables the toolbar.
        /// </summary>
        public List<ReceiptRequestEntity> SourceReceiptRequest
        {
            get
            {
                return dgvReceiptRequest.ItemsSource as List<ReceiptRequestEntity>;
            }
            set
            {
                // Nulling the source first forces the grid to rebind even if the same list is
                // assigned again.
                dgvReceiptRequest.ItemsSource = null;
                dgvReceiptRequest.ItemsSource = value;
                // An empty or null list, outside of closing, swaps in a blank entity with Reqcode
                // 1, turns off Edit and Delete, and shows "No Record Exists".
                if (!isClosing && (value == null || value.Count == 0))
                {
                    ReceiptRequestEntity = new ReceiptRequestEntity();
                    ReceiptRequestEntity.Reqcode = 1;
                    CRUD.SetEnable(ButtonType.Edit, false);
                    CRUD.SetEnable(ButtonType.Delete, false);
                    MessageHelper.Show("No Record Exists");
                }
                else if (!isClosing)
                {
                    // Edit and Delete are only turned back on when the toolbar is already in that
                    // state, so a plain search does not enable them.
                    if (CRUD.CurrFormState == FormStates.Edit) CRUD.SetEnable(ButtonType.Edit, true);
                    if (CRUD.CurrFormState == FormStates.Delete) CRUD.SetEnable(ButtonType.Delete, true);
                }
            }
        }

        /// <summary>
        /// Items of the deposited-in combo (cboDepositedIn); the getter reads them back from the
        /// control.
        /// </summary>
        private List<ComboBoxDataEntity> SourceSetupAccounts
        {
            get
            {
                return cboDepositedIn.ItemsSource as List<ComboBoxDataEntity>;
            }

            set
            {
                cboDepositedIn.ItemsSource = null;
                cboDepositedIn.ItemsSource = value;
            }
        }

        /// <summary>
        /// Items of the drawn-on combo (cboDrawnOn); the getter reads the control, so it returns
        /// null once cboDrawnOn has no list.
        /// </summary>
        private List<ClintBankAccountEnityty> SourceClientAccount
        {
            get
            {
                return cboDrawnOn.ItemsSource as List<ClintBankAccountEnityty>;
            }

            set
            {
                cboDrawnOn.ItemsSource = null;
                cboDrawnOn.ItemsSource = value;
            }
        }
        #endregion

        #region Constructor

        /// <summary>
        /// Option must be stored before FillView and SettingControl, because both branch on it.
        /// IntializeCRUD wires the toolbar before FillView and the later steps use it.
        /// </summary>
        public ReceiptRequest(string Opt)
        {
            Option = Opt;
            InitializeComponent();
            ShortCutBind();

            IntializeCRUD();
            FillView();
            _CurrCRUDControl = CRUD;

            GridColGenerator();
            SettingControl();
        }

        #endregion

        #region Private Methods

        void FillView()
        {
            // Starts with an empty bound record and locks the entry fields, while the date range,
            // grid and search button stay usable.
            ReceiptRequestEntity = new ReceiptRequestEntity();
            // For "RecReq" both the entity and the field get 2215; any other mode gets 2216.
            ReceiptRequestEntity.nUniqAspID = _nUniqAspID = Option == "RecReq" ? 2215 : 2216;
            IsActive(false);
            FromDate.DateTime = DateTime.Now;
            ToDate.DateTime = DateTime.Now;
            // Picks the first status, because the search calls read cboRecStatus.SelectedItem and
            // need a selection.
            cboRecStatus.SelectedIndex = 0;
        }

        /// <summary>
        /// Expects item 0 of the containers to hold the client's compressed bank accounts. It
        /// decompresses them into cboDrawnOn and defaults the drawn-on value to the first account.
        /// With no accounts, DrawnOnValue is left unchanged.
        /// </summary>
        void FillCtrlValue( List<ListContainer> ListContainer)
        {
            SourceClientAccount = DeCompressor.Execute<List<ClintBankAccountEnityty>>(ListContainer[0].ListItem, "");
            if (SourceClientAccount != null && SourceClientAccount.Count > 0)
            {
                ReceiptRequestEntity.DrawnOnValue = SourceClientAccount[0].BankNameAcNo;
            }
        }

        /// <summary>
        /// Builds the main grid's columns from parallel pipe-separated strings. Entry n of every
        /// string describes the same column: the ninth entries give caption "Amount Requested",
        /// field AmountRequested, width 100, type NR and read-only Y. Each string holds 29 entries,
        /// and all six must keep the same count and order. Later code finds columns by these field
        /// names, e.g. Columns["Status"].
        /// </summary>
        void GridColGenerator()
        {
            dgvReceiptRequest.Columns.Clear();
            SearchBox gcBox = new SearchBox();

            string tcColCaption = string.Empty;
            string tcColFieldName = string.Empty;
            string tcColWidth = string.Empty;
            string tcColType = string.Empty;
            string tcColVisible = string.Empty;
            string tcColReadonly = string.Empty;

            tcColCaption = "Reference Number|Request Date & Time|Client Code|Client Name|Request Type|Deposit Mode|Cheque No|PIF No|Amount Requested|Drawn On|Drawn Name|Drawn Account No|Drawn Account Type|Deposited Bank Code|Deposited Bank Name|Remark|Status|Image Status|Image Reject Reason|Image Checked By|Image Checked On|Punch By|Entry Checked By|Response Date & Time|Delete Date & Time|Voucher No|Branch Code|Realization Status|Punch At";
            tcColFieldName = "Tokennumber|Entrydoneon|Clientcode|ClientName|Request|Depositmode|Chequeno|Pifno|AmountRequested|Bankcode|BankName|BankAccountNumber|AccountType|Firmbank|FirmbankName|Remark|Status|ImageStatus|ImageRemark|ImageCheckedby|ImageCheckedon|Entrydoneby|Checkedby|Checkedon|DeletedDate|voucher|Branchcode|BankReco|Entrydoneat";
            tcColWidth = "80|90|90|150|80|70|70|70|100|90|150|100|70|80|120|150|80|110|150|80|80|80|80|80|80|90|80|80|80";
            tcColType = "N|TT|C|C|C|C|C|C|NR|C|C|C|C|C|C|C|C|C|C|C|TT|C|C|TT|TT|C|C|C|C";
            tcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            tcColReadonly = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            // Generate receives the strings in the order caption, field, visible, width, type,
            // read-only, which differs from the order they are declared in above.
            gcBox.Generate(tcColCaption,  tcColFieldName,  tcColVisible,  tcColWidth,  tcColType,  tcColReadonly, dgvReceiptRequest, "", false, "","");

            tcColCaption = string.Empty;
            tcColFieldName = string.Empty;
            tcColWidth = string.Empty;
            tcColType = string.Empty;
            tcColVisible = string.Empty;
            tcColReadonly = string.Empty;
        }

        void SettingControl()
        {
            // Image mode: a narrower layout, no free-text filter, a record-count box, and a status
            // list limited to the three image states.
            if (Option == "ImgReq")
            {
                layContr.Width = 650;
                lyFilter.Visibility = Visibility.Collapsed;
                NoofRec.Visibility = Visibility.Visible;

                List<ComboBoxData> _ComboData = new List<ComboBoxData>();
                _ComboData.Add(new ComboBoxData() { CValueMember = "PENDING", DisplayMember = "Pending" });
                _ComboData.Add(new ComboBoxData() { CValueMember = "IMAGE VERIFIED", DisplayMember = "Image Verified" });
                _ComboData.Add(new ComboBoxData() { CValueMember = "IMAGE REJECTED", DisplayMember = "Image Rejected" });
                cboRecStatus.ItemsSource = null;
                cboRecStatus.ItemsSource = _ComboData;

                // Image verification only works through bulk edit, so the checkbox is forced on
                // and locked. Edit then always routes to BulkEdit.
                chkBulkUpdate.IsChecked = true;
                chkBulkUpdate.IsEnabled = false;
                // Records are not added or deleted in image mode; only existing rows are reviewed.
                CRUD.SetEnable(ButtonType.Add, false);
                CRUD.SetEnable(ButtonType.Delete, false);

                txtAmt.HorizontalContentAlignment = HorizontalAlignment.Left;
                // Report code for the grid export in image mode.
                vwReceiptRequest.ReportCode = "781";
                _ComboData = null;
            }
            else
            {
                // Receipt mode: each filter entry maps a column caption to an SQL fragment ending
                // in " between ". ButtonInfo_Click_2 appends a quoted start and end value to it.
                layNofRec.Visibility = Visibility.Collapsed;
                // visible status
                List<ComboBoxData> _ComboData = new List<ComboBoxData>();
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Reference Number", CValueMember = " and tblRecRequest.nTokennumber between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Request Date", CValueMember = " and trunc(dentrydoneon) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Client Code", CValueMember = " and Upper(tblRecRequest.cClientcode) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Client Name", CValueMember = " and Trim(Ldfibs.Fibsacct) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Request Type", CValueMember = " and Upper(tblReqTypeLookup.cRequesttype) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Amount", CValueMember = " and tblRecRequest.nAmountrequested between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Cheque Number", CValueMember = " and Upper(tblRecRequest.cChequeno) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "PIF No.", CValueMember = " and Upper(tblRecRequest.cPifno) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Drawn Account Number", CValueMember = " and Clientbank.Bankaccountnumber between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Drawn Name", CValueMember = " and Trim(Clientbank.Bankname) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Deposited Bank Name", CValueMember = " and Ldfibsbank.Fibsacct between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Remark", CValueMember = " and tblRecRequest.cRemark between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Status", CValueMember = " and tblRecRequest.cstatus between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Image Status", CValueMember = " and tblRecRequest.cSignStatus between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Image Remark", CValueMember = " and tblRecRequest.cRejectReason between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Deposit Mode", CValueMember = " and Upper(tblRecRequest.cDepositmode) between " });
                // Response Date and Deleted Date both filter on dcheckedon; the status condition
                // decides whether deleted rows are left out or kept exclusively.
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Response Date", CValueMember = " and cStatus <> 'DELETED' and trunc(dcheckedon) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Deleted Date", CValueMember = " and cStatus = 'DELETED' and trunc(dcheckedon) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Voucher Number", CValueMember = " and tblRecRequest.cVoucher between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Realization Status", CValueMember = " and tblRecRequest.cRealizationstatus between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Branch Code", CValueMember = " and Ldfibs.Brcode between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Punch by", CValueMember = " and Upper(tblRecRequest.cEntrydoneby) between " });
                _ComboData.Add(new ComboBoxData() { DisplayMember = "Punch at", CValueMember = " and Upper(tblRecRequest.cEntrydoneat) between " });
                cboSelect.ItemsSource = _ComboData;

                // Bulk update is not offered in receipt mode, so Edit only takes its single-record
                // path here, never BulkEdit.
                chkBulkUpdate.Visibility = Visibility.Collapsed;
                _ComboData = null;
            }

            // Asks for the user's rights on the three receipt-verification role keys.
            // Helper.RoleButton applies them to the toolbar only when the response carries no
            // error.
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.CommonRolesDetailsCompleted += (srv, e) =>
            {
                if(DeCompressor.ErrorHandle(e.Error, string.Empty))
                {                                          
                    Helper.RoleButton(CRUD, e.RoleButton);
                }
               
            };
            _AddonProxy.CommonRolesDetailsAsync("RECEIPTVERIFICATIONADD", "RECEIPTVERIFICATIONEDIT", "RECEIPTVERIFICATIONDELETE");
        }

        /// <summary>
        /// Loads the focused grid row into the form and sets Edit/Delete from its status. PENDING
        /// rows can be edited and, in receipt mode, deleted. In image mode REJECTED rows can also
        /// be edited, but Delete is never enabled. Any other status turns both off.
        /// </summary>
        void View()
        {
            if (dgvReceiptRequest.CurrentItem == null) 
            {
                CRUD.SetEnable(ButtonType.Edit, false);
                CRUD.SetEnable(ButtonType.Delete, false);
            }
            else
            {
                var Status = (dgvReceiptRequest.CurrentItem as ReceiptRequestEntity);
                if (Status.Status == "PENDING" || ( Status.Status == "REJECTED" && Option == "ImgReq")) 
                {
                    CRUD.SetEnable(ButtonType.Edit, true);
                    if(Option != "ImgReq")  CRUD.SetEnable(ButtonType.Delete, true);
                }
                else
                {
                    CRUD.SetEnable(ButtonType.Edit, false);
                    CRUD.SetEnable(ButtonType.Delete, false);
                }
                // Builds the drawn-on text from bank name and account number when it is blank,
                // trimming both. For example "Bank A " and " 123" give "Bank A-123". BankName and
                // BankAccountNumber must not be null here.
                if (string.IsNullOrWhiteSpace(Status.DrawnOnValue)) Status.DrawnOnValue = string.Format("{0}-{1}", Status.BankName.Trim(), Status.BankAccountNumber.Trim());
            }

            txtBank.Visibility = Visibility.Visible;
            // The form now binds to the same object the grid row holds, so edits in the form show
            // up in the grid. Cancel relies on CancelEdit to undo them.
            ReceiptRequestEntity = dgvReceiptRequest.CurrentItem as ReceiptRequestEntity;
            if (ReceiptRequestEntity != null)
            {
                if (string.IsNullOrWhiteSpace(ReceiptRequestEntity.DrawnOnValue)) ReceiptRequestEntity.DrawnOnValue = string.Format("{0}-{1}", ReceiptRequestEntity.BankName.Trim(), ReceiptRequestEntity.BankAccountNumber.Trim());
                getAmountinWords();
                // A one-item list lets the drawn-on combo show the stored account without a
                // service call. Edit replaces it with the client's full list.
                List<ClintBankAccountEnityty> list = new List<ClintBankAccountEnityty>();
                list.Add(new ClintBankAccountEnityty() {
                    BankCode = ReceiptRequestEntity.Bankcode,
                    BankNameAcNo = ReceiptRequestEntity.DrawnOnValue,
                    BankName = ReceiptRequestEntity.BankName,
                    BankAccountNumber = ReceiptRequestEntity.BankAccountNumber,
                    AccountType = ReceiptRequestEntity.AccountType
                });
                SourceClientAccount = list;
                
                // Likewise, a single entry so the deposited-in combo can show the stored firm
                // bank.
                List<ComboBoxDataEntity> list1 = new List<ComboBoxDataEntity>();
                     list1.Add(new ComboBoxDataEntity()
                     {
                         CValueMember = ReceiptRequestEntity.Firmbank,
                         DisplayMember =ReceiptRequestEntity.FirmbankName
                     });
                SourceSetupAccounts = list1;
            }
        }
       
        /// <summary>
        /// Enables entry controls when Value is true and the search controls when it is false. This
        /// stops the grid selection and date range from changing while a record is being entered.
        /// </summary>
        void IsActive(bool Value)
        {
            cboClientCode.IsEnabled = Value;
            btnClient.IsEnabled = Value;
            cboRequestType.IsEnabled = Value;
            cboDrawnOn.IsEnabled = Value;
            cboDepositedIn.IsEnabled = Value;
            lyData2.IsEnabled = Value;

            imagebox1.AllowImageAdding = Value;
            imagebox2.AllowImageAdding = Value;
            imagebox3.AllowImageAdding = Value;

            FromDate.IsEnabled = !Value;
            ToDate.IsEnabled = !Value;
            dgvReceiptRequest.IsEnabled = !Value;
            btnReceipt.IsEnabled = !Value;
        }

        /// <summary>
        /// Needs a client code. IsLoading is set first and cleared on the empty branch, because
        /// that branch makes no call whose handler would clear it.
        /// </summary>
        public void GetBankAccounts()
        {
            IsLoading = true;
            if (!string.IsNullOrWhiteSpace(ReceiptRequestEntity.Clientcode))
            {
                _Proxy = ServiceFactory.CreateDayToDayClient();
                _Proxy.GetBankAccountCompleted += new EventHandler<GetBankAccountCompletedEventArgs>(_Proxy_GetBankAccountCompleted);
                _Proxy.GetBankAccountAsync(ReceiptRequestEntity.Clientcode);
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("Enter client code");
            }
        }

        /// <summary>
        /// Loads deposited-in accounts for the date range and status. cboRecStatus must have a
        /// ComboBoxData item selected.
        /// </summary>
        void GetReceiptRequestInitialData()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.GetReceiptRequestInitialDataCompleted += new EventHandler<GetReceiptRequestInitialDataCompletedEventArgs>(_Proxy_GetReceiptRequestInitialDataCompleted);
            _Proxy.GetReceiptRequestInitialDataAsync(FromDate.DateTime, ToDate.DateTime, (cboRecStatus.SelectedItem as ComboBoxData).CValueMember);
        }

        /// <summary>
        /// Runs the grid search. OptionType falls back to the toolbar state's enum name, e.g.
        /// "Edit" while editing; the Receipt button passes "IsIdeal". tcMainString carries the
        /// optional SQL filter from ButtonInfo_Click_2.
        /// </summary>
        public void GetReceiptRequest(string OptionType = "", string tcMainString = "")
        {
            IsLoading = true;

            // A fresh name per search, which Excel later uses to download this search's file.
            ExcelFileName = Guid.NewGuid().ToString();
            if (string.IsNullOrWhiteSpace(OptionType)) OptionType = CRUD.CurrFormState.ToString();
            _Proxy = ServiceFactory.CreateDayToDayClient();
            // Unchecked sends the typed reference with flag 0; checked sends an empty reference
            // with flag 1.
            if(chkRefNo.IsChecked == false)
            {
                tnEntirerefno = 0;
                tcReferencenumber = ctxtRefNo.Text;
            }
            else
            {
                tnEntirerefno = 1;
                tcReferencenumber = string.Empty;
            }
            // The export header is the title plus both dates in dd/MM/yy form.
            vwReceiptRequest.CustomReportHeader = base.Title + " |Start Date : " + FromDate.DateTime.ToString("dd/MM/yy") + " End Date : " + ToDate.DateTime.ToString("dd/MM/yy");
            _Proxy.GetReceiptRequestCompleted += new EventHandler<GetReceiptRequestCompletedEventArgs>(_Proxy_GetReceiptRequestCompleted);
            // The nSpn1 count is only sent in image mode; receipt mode sends an empty string.
            _Proxy.GetReceiptRequestAsync(FromDate.DateTime, ToDate.DateTime, (cboRecStatus.SelectedItem as ComboBoxData).CValueMember, OptionType, Option == "ImgReq" ? nSpn1.Text : string.Empty, tcMainString,ExcelFileName,tnEntirerefno,tcReferencenumber,_nUniqAspID);
        }

       

        /// <summary>
        /// Saves the single bound record. It writes the screen id, the toolbar's action code and
        /// the three image byte arrays, then compresses the whole entity and uploads it as
        /// "RecReq_&lt;guid&gt;.txt". The service call happens later, in
        /// objUploader_FileUploadCompleted. With no bound entity nothing happens and the loading
        /// flag is not set.
        /// </summary>
        public void SetReceiptRequest(bool IsCancel = true)
        {       
            if (ReceiptRequestEntity != null)
            {
                IsLoading = true;
                _Proxy = ServiceFactory.CreateDayToDayClient();

                ReceiptRequestEntity.nUniqAspID = Option == "RecReq" ? 2215 : 2216;
                ReceiptRequestEntity.UserAction = Extended.GetCurrentFormState(CRUD);

                // Takes the images from the boxes rather than trusting the entity, so the upload
                // carries what is shown on screen.
                ReceiptRequestEntity.Chkimage = imagebox1.ImageByte;
                ReceiptRequestEntity.Docimage = imagebox2.ImageByte;
                ReceiptRequestEntity.Ddconfirmletter = imagebox3.ImageByte;

                byte[] mResult = DeCompressor.ExecuteCompressInByte(ReceiptRequestEntity);
                string FileName = "RecReq_" + Guid.NewGuid().ToString() + ".txt";

                UploadFile(FileName, mResult);
            }
        }

        /// <summary>
        /// Loads the record for a single edit: the client's bank accounts and the three stored
        /// images, looked up by client code and token number.
        /// </summary>
        void GetClientReceiptRequest()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.GetClientReceiptRequestDetailsCompleted += new EventHandler<GetClientReceiptRequestDetailsCompletedEventArgs>(_Proxy_GetClientReceiptRequestDetailsCompleted);
            _Proxy.GetClientReceiptRequestDetailsAsync(ReceiptRequestEntity.Clientcode, ReceiptRequestEntity.Tokennumber);
        }

        /// <summary>
        /// Locks the cells that bulk edit opens for the current mode, then asks the service for a
        /// bulk status update over the date range with the strings "IN PROCESS" and "PENDING". In
        /// image mode the grid's row list is sent with it; in receipt mode a null list is sent.
        /// </summary>
        void BulkEditCancel()
        {
            IsLoading = true;
            List<ReceiptRequestEntity> source = null;
            if (Option == "ImgReq")
            {
                source = (List<ReceiptRequestEntity>)dgvReceiptRequest.ItemsSource;
                dgvReceiptRequest.Columns["ImageRemark"].AllowEditing = DefaultBoolean.False;
                dgvReceiptRequest.Columns["ImageStatus"].AllowEditing = DefaultBoolean.False;
            }
            else
            {
                dgvReceiptRequest.Columns["Remark"].AllowEditing = DefaultBoolean.False;
                dgvReceiptRequest.Columns["Status"].AllowEditing = DefaultBoolean.False;
            }
           
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.BulkUpdateCompleted += _Proxy_BulkUpdateCompleted;
            _Proxy.BulkUpdateAsync("IN PROCESS", "PENDING", FromDate.DateTime, ToDate.DateTime, _nUniqAspID, source);


        }

        /// <summary>
        /// Clears loading and detaches itself before reporting any error.
        /// </summary>
        void _Proxy_BulkUpdateCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            _Proxy.BulkUpdateCompleted -= _Proxy_BulkUpdateCompleted;
            DeCompressor.ErrorHandle(e.Error, string.Empty);
        }

        /// <summary>
        /// Reloads the grid, then opens the status cells for in-grid editing with a fixed dropdown.
        /// GetReceiptRequest is asynchronous, so in image mode its handler replaces columns and
        /// sets the ImageRemark editor after this method has already returned.
        /// </summary>
        void BulkEdit()
        {
            GetReceiptRequest();

            if (Option == "RecReq")
            {
                dgvReceiptRequest.Columns["Remark"].AllowEditing = DefaultBoolean.True;
                dgvReceiptRequest.Columns["Status"].AllowEditing = DefaultBoolean.True;


                ComboBoxEditSettings cbof = new ComboBoxEditSettings();

                // Receipt mode statuses offered in the Status cell.
                List<string> I = new List<string>();
                I.Add("PENDING");
                I.Add("ACCEPTED");
                I.Add("REJECTED");
                I.Add("RETURNED");

                cbof.ItemsSource = I;
                dgvReceiptRequest.Columns["Status"].EditSettings = cbof;
            }
            else
            {
                dgvReceiptRequest.Columns["ImageRemark"].AllowEditing = DefaultBoolean.True;
                dgvReceiptRequest.Columns["ImageStatus"].AllowEditing = DefaultBoolean.True;
              
                ComboBoxEditSettings cbof = new ComboBoxEditSettings();

                // Image mode statuses offered in the ImageStatus cell, with autocomplete and
                // immediate popup.
                List<string> I = new List<string>();
                I.Add("PENDING");
                I.Add("IMAGE VERIFIED");
                I.Add("IMAGE REJECTED");

                cbof.ItemsSource = I;
                cbof.AutoComplete = cbof.ImmediatePopup = true;
                dgvReceiptRequest.Columns["ImageStatus"].EditSettings = cbof;

                // Image mode opens the image-remark area but stops images from being replaced
                // during review.
                lyData3.IsEnabled = true;
                imagebox1.AllowImageAdding = false;
                imagebox2.AllowImageAdding = false;
                imagebox3.AllowImageAdding = false;
            }
        }

        /// <summary>
        /// Saves a bulk grid edit. In image mode, when the status filter is anything but PENDING,
        /// only rows flagged BulkUpdate by CellValueChanged are sent. For example, with filter
        /// IMAGE VERIFIED and only row 2 edited, only row 2 goes out; with filter PENDING every row
        /// goes. Receipt mode sends the whole list unchanged. A null grid source does nothing.
        /// </summary>
        void BulkEditSave()
        {
            if (dgvReceiptRequest.ItemsSource != null)
            {
                List<ReceiptRequestEntity> source = (List<ReceiptRequestEntity>)dgvReceiptRequest.ItemsSource;

                if(Option == "ImgReq")
                {
                    if ((cboRecStatus.SelectedItem as ComboBoxData).CValueMember != "PENDING")
                        source = source.Where(x => x.BulkUpdate == true).Select(y => y).ToList(); 

                    // Stamps the checker on each row sent. IMAGE REJECTED sets Status to REJECTED;
                    // any other image status sets Status to PENDING and clears the remark.
                    source.ForEach(p =>
         {
             p.ImageCheckedBy = (Application.Current as App).gcUserid;
             if (p.ImageStatus == "IMAGE REJECTED")
             {
                 p.Status = "REJECTED";
             }
             else
             {
                 p.Status = "PENDING";
                 p.ImageRemark = "";
             }
         });
                    // A rejected image must carry a remark. If any does not, the transaction is
                    // cancelled before anything is uploaded.
                    if (source.Where(x => x.ImageStatus == "IMAGE REJECTED" && string.IsNullOrWhiteSpace(x.ImageRemark) == true).ToList().Count > 0)
                    {
                        MessageHelper.Show("Image Remarks has not been selected for IMAGE REJECTED");
                        CRUD.CancelTransaction();
                        return;
                    }
                }


                
                IsLoading = true;

                byte[] mResult = DeCompressor.ExecuteCompressInByte(source);
                // Uploaded as "RecReqBulkUpd_<guid>.txt"; objUploader_FileUploadCompleted sends
                // the name to the bulk-save call.
                string FileName = "RecReqBulkUpd_" + Guid.NewGuid().ToString() + ".txt";

                UploadFile(FileName, mResult);
            }
        }

        /// <summary>
        /// Replaces objUploader with a new one for each save and attaches both handlers before
        /// starting it, so they are in place before any event can fire.
        /// </summary>
        private void UploadFile(string FileName, byte[] mResult)
        {
            objUploader = new Uploader(FileName, mResult);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
        }

        /// <summary>
        /// On failure only the error handler is detached; it clears loading and shows the
        /// uploader's message.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Unsubscribe
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);

            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Only runs the server step when the item's state text is "Uploaded". Form state "U" means
        /// a bulk edit, the same test Save uses, so the state must not change between Save and this
        /// callback.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {                               
            // Unsubscribe
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);

            if (((Object)e.ItemInfo.State).ToString() == "Uploaded")
            {
                _Proxy = ServiceFactory.CreateDayToDayClient();
                if(Extended.GetCurrentFormState(CRUD) == "U")
                {
                    // The bulk-save handler relocks the edited columns for the current mode and
                    // commits the toolbar only when the call reports no error. IsActive(false)
                    // runs either way.
                    _Proxy.BulkEditSaveCompleted += (srv,e1) =>
                    {
                        IsLoading = false;
                        IsActive(false);
                        if (DeCompressor.ErrorHandle(e1.Error, string.Empty))
                        {
                            if (Option == "RecReq")
                            {
                                dgvReceiptRequest.Columns["Remark"].AllowEditing = DefaultBoolean.False;
                                dgvReceiptRequest.Columns["Status"].AllowEditing = DefaultBoolean.False;
                            }
                            else
                            {
                                dgvReceiptRequest.Columns["ImageRemark"].AllowEditing = DefaultBoolean.False;
                                dgvReceiptRequest.Columns["ImageStatus"].AllowEditing = DefaultBoolean.False;
                            }
                            MessageHelper.Show("Bulk Record updated Successfully");
                            CRUD.CommitTransaction();
                        }
                    };
                    // Sends the uploaded file's name together with the date range and screen id.
                    _Proxy.BulkEditSaveAsync(e.ItemInfo.Name, FromDate.DateTime, ToDate.DateTime, _nUniqAspID);
                }
                else
                {
                    // False only when the toolbar state is Undefined.
                    bool blnaudit = (CRUD.CurrFormState != FormStates.Undefined ? true : false);

                    _Proxy.SetReceiptRequestCompleted += new EventHandler<SetReceiptRequestCompletedEventArgs>(_Proxy_SetReceiptRequestCompleted);
                    // _Proxy_SetReceiptRequestCompleted reads e.UserState as a bool and returns
                    // before its messages and commit when it is false.
                    _Proxy.SetReceiptRequestAsync(e.ItemInfo.Name, blnaudit);
                }
            }
        }
       
        /// <summary>
        /// Fetches the three stored images for the bound record's client code and token number.
        /// </summary>
        void getImageDetails()
        {
            IsLoading = true;
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.getImageCompleted += new EventHandler<getImageCompletedEventArgs>(_Proxy_getImageCompleted);
            _Proxy.getImageAsync(ReceiptRequestEntity.Clientcode, ReceiptRequestEntity.Tokennumber);
        }

        void getAmountinWords()
        {
            // Converts the requested amount to double and shows it in words.
            double value = Convert.ToDouble(ReceiptRequestEntity.AmountRequested);

            txtAmtInWords.Text = Helper.GetNoInWords(value);
        }

        /// <summary>
        /// Routes every toolbar button to this class's methods. Edit and Delete start disabled
        /// until a row is focused or a search result allows them.
        /// </summary>
        public void IntializeCRUD()
        {
            CRUD.AddFunc = Add;
            CRUD.EditFunc = Edit;
            CRUD.DeleteFunc = Delete;
            CRUD.SaveFunc = Save;
            CRUD.ExcelFunc = Excel;
            CRUD.CancelFunc = Cancel;
            CRUD.ValidateFunc = Validate;

            CRUD.SetEnable(ButtonType.Edit, false);
            CRUD.SetEnable(ButtonType.Delete, false);

            // The info button only shows the shortcut panel and always reports success.
            CRUD.InfoFunc = () => {
               
                InfoClick();
                return true;
            };

        }

        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// To Bind Shortcut info to tblShortCutInfo
        /// </summary>
        void ShortCutBind()
        {
            // The fourth string on Add, Edit and Delete matches the role keys requested in
            // SettingControl; Save, Excel and Cancel carry none.
            List<tbllds> _Shortcut = new List<tbllds>();
            _Shortcut.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RECEIPTVERIFICATIONADD" });
            _Shortcut.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RECEIPTVERIFICATIONEDIT" });
            _Shortcut.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RECEIPTVERIFICATIONDELETE" });
            _Shortcut.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            _Shortcut.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            _Shortcut.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(_Shortcut, true);
            _Shortcut = null;
        }

        #endregion

        #region Service Methods

        /// <summary>
        /// Detaches itself first, then fills client name and branch, with bank reconciliation set
        /// to "N". If the client has a PAN, the bank list is held back: the PAN box becomes
        /// required and the entry fields stay locked except the client code. Otherwise the drawn-on
        /// list is filled straight away.
        /// </summary>
        void _Proxy_GetBankAccountCompleted(object sender, GetBankAccountCompletedEventArgs e)
        {
            IsLoading = false;
            BankAccDet = null;

            _Proxy.GetBankAccountCompleted -= _Proxy_GetBankAccountCompleted;
            // BankAccDet is filled by this deserialization and kept for txtClientPan_LostFocus,
            // which fills the combos once the PAN matches.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out BankAccDet, true))
            {               
                    ReceiptRequestEntity.ClientName = e.ClientName;
                    ReceiptRequestEntity.Branchcode = e.Branchcode;
                    ReceiptRequestEntity.BankReco = "N";
                    if (!string.IsNullOrWhiteSpace(e.PanNo))
                    {
                        PanNumber = e.PanNo;
                        layPanNo.Visibility = Visibility.Visible;
                        MyControlManager.SetIsRequired(txtClientPan, true);
                        MessageHelper.Show("Please Enter the Pan Number", "Pan Number", txtClientPan);
                        IsActive(false);
                        cboClientCode.IsEnabled = true;           
                    }
                    else FillCtrlValue(BankAccDet);
                        
            }
        }

        /// <summary>
        /// Binds the result rows from container 0. In image mode it removes the receipt-only
        /// columns and uses container 1 as the ImageRemark dropdown. Its first entry becomes the
        /// default remark, so container 1 must not be empty.
        /// </summary>
        void _Proxy_GetReceiptRequestCompleted(object sender, GetReceiptRequestCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> main = null;
            _Proxy.GetReceiptRequestCompleted -= _Proxy_GetReceiptRequestCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out main, true))
            {
                SourceReceiptRequest = DeCompressor.Execute<List<ReceiptRequestEntity>>(main[0].ListItem, "");
                if (Option == "ImgReq")
                {
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Remark"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Status"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Remark"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Status"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Clientcode"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["ClientName"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Reqcode"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Request"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["AmountRequested"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Chequeno"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Pifno"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Bankcode"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["BankAccountNumber"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["BankName"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["AccountType"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Firmbank"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["FirmbankName"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["ImageName"]);
                    dgvReceiptRequest.Columns.Remove(dgvReceiptRequest.Columns["Depositmode"]);

                    ComboBoxEditSettings cbof = new ComboBoxEditSettings();

                    // Value and display both use DisplayMember, so a cell stores the remark text
                    // itself.
                    cbof.ValueMember = "DisplayMember";
                    cbof.DisplayMember = "DisplayMember";
                    cbof.AutoComplete = cbof.ImmediatePopup = true;

                    cbof.ItemsSource = DeCompressor.Execute<List<ComboBoxData>>(main[1].ListItem, "");
                    ImageRemarks = (cbof.ItemsSource as List<ComboBoxData>)[0].DisplayMember;

                    dgvReceiptRequest.Columns["ImageRemark"].EditSettings = cbof;
                }
                // Outside an edit the status columns are locked, so cells only open while BulkEdit
                // has the toolbar in edit state.
                if (CRUD.CurrFormState == FormStates.Undefined)
                {
                    if (Option == "RecReq")
                    {
                        dgvReceiptRequest.Columns["Remark"].AllowEditing = DefaultBoolean.False;
                        dgvReceiptRequest.Columns["Status"].AllowEditing = DefaultBoolean.False;
                    }
                    else if (Option == "ImgReq")
                    {
                        dgvReceiptRequest.Columns["ImageRemark"].AllowEditing = DefaultBoolean.False;
                        dgvReceiptRequest.Columns["ImageStatus"].AllowEditing = DefaultBoolean.False;
                    }
                }
            }
        }

        /// <summary>
        /// Containers 0, 1 and 2 hold the check image, the document image and the confirmation
        /// letter, in that order. The same arrays go to both the entity and the image boxes.
        /// </summary>
        void _Proxy_getImageCompleted(object sender, getImageCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> main = null;
            _Proxy.getImageCompleted -= _Proxy_getImageCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out main, true))
            {
                ReceiptRequestEntity.Chkimage = main[0].ListItem;
                ReceiptRequestEntity.Docimage = main[1].ListItem;
                ReceiptRequestEntity.Ddconfirmletter = main[2].ListItem;

                imagebox1.ImageByte = main[0].ListItem;
                imagebox2.ImageByte = main[1].ListItem;
                imagebox3.ImageByte = main[2].ListItem;
                // Shows the first image tab after loading.
                ImgTabCtrl.SelectedIndex = 0;
            }

           
        }

        /// <summary>
        /// Turns image bytes into a BitmapImage. Null input returns an empty, uninitialised image
        /// instead of throwing.
        /// </summary>
        public static BitmapImage ByteToImage(byte[] imageData)
        {
            BitmapImage biImg = new BitmapImage();
            if (imageData != null)
            {
                MemoryStream ms = new MemoryStream(imageData);
                biImg.BeginInit();
                biImg.StreamSource = ms;
                biImg.EndInit();
            }
            
            return biImg;
        }

        /// <summary>
        /// Container 0 holds the client's accounts and containers 1 to 3 hold the three images.
        /// BeginEdit marks the point that Cancel's CancelEdit rolls back to.
        /// </summary>
        void _Proxy_GetClientReceiptRequestDetailsCompleted(object sender, GetClientReceiptRequestDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> main = null;
            _Proxy.GetClientReceiptRequestDetailsCompleted -= _Proxy_GetClientReceiptRequestDetailsCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out main, true))
            {           
                SourceClientAccount = DeCompressor.Execute<List<ClintBankAccountEnityty>>(main[0].ListItem, "");
                ReceiptRequestEntity.Chkimage = main[1].ListItem;
                ReceiptRequestEntity.Docimage = main[2].ListItem;
                ReceiptRequestEntity.Ddconfirmletter = main[3].ListItem;

                imagebox1.ImageByte = main[1].ListItem;
                imagebox2.ImageByte = main[2].ListItem;
                imagebox3.ImageByte = main[3].ListItem;
                ReceiptRequestEntity.BeginEdit();
            }
            else
            {
                // If loading fails, the transaction is committed and Cancel is called to leave
                // edit mode.
                CRUD.CommitTransaction();
                Cancel();
            }
        }

        /// <summary>
        /// Caches the full account list so that Edit and the request-type filter can reuse it.
        /// </summary>
        void _Proxy_GetReceiptRequestInitialDataCompleted(object sender, GetReceiptRequestInitialDataCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> main = null;
            _Proxy.GetReceiptRequestInitialDataCompleted -= _Proxy_GetReceiptRequestInitialDataCompleted;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out main, true))
            {
                _ComboBoxDataEntity = DeCompressor.Execute<List<ComboBoxDataEntity>>(main[0].ListItem, "");
                SourceSetupAccounts = _ComboBoxDataEntity;
            }      
        }

        /// <summary>
        /// Handles the single-record save: on success it relocks the grid's editable columns and
        /// then acts on the toolbar state. Add clears the entered PAN. Edit ends the entity edit
        /// and refreshes the grid. Delete removes the record from the list and disables Edit once
        /// the list is empty. A failed call cancels the transaction.
        /// </summary>
        void _Proxy_SetReceiptRequestCompleted(object sender, SetReceiptRequestCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (dgvReceiptRequest.ItemsSource != null)
                {
                    if (Option == "RecReq")
                    {
                        dgvReceiptRequest.Columns["Remark"].AllowEditing = DefaultBoolean.False;
                        dgvReceiptRequest.Columns["Status"].AllowEditing = DefaultBoolean.False;
                    }
                    else
                    {
                        dgvReceiptRequest.Columns["ImageRemark"].AllowEditing = DefaultBoolean.False;
                        dgvReceiptRequest.Columns["ImageStatus"].AllowEditing = DefaultBoolean.False;
                    }
                }
                if (!(bool)e.UserState) return;
                if (CRUD.CurrFormState == FormStates.Add)
                {
                    if (ReceiptRequestEntity.PanNumber != null) ReceiptRequestEntity.PanNumber = null;
                    MessageHelper.Show("Record saved succesfully");
                }
                else if(CRUD.CurrFormState == FormStates.Edit)
                {
                    ReceiptRequestEntity.EndEdit();
                    dgvReceiptRequest.RefreshData();
                    MessageHelper.Show("Record Updated succesfully");
                }
                else if (CRUD.CurrFormState == FormStates.Delete)
                {
                    // Removes by reference, which works because View bound the form to the grid's
                    // own row object.
                    SourceReceiptRequest.Remove(ReceiptRequestEntity);
                    dgvReceiptRequest.RefreshData();
                    if (SourceReceiptRequest.Count == 0)
                    {
                        CRUD.SetEnable(ButtonType.Edit, false);                        
                    }
                    MessageHelper.Show("Record Deleted succesfully");                 
                }
                IsActive(false);
                CRUD.CommitTransaction();
            }
            else CRUD.CancelTransaction();
        }

        #endregion

        #region Event Handlers

        /// <summary>
        /// While the PAN box is shown, the entered PAN must equal the service's PAN exactly,
        /// including letter case. When it matches, or when the box is hidden, the fields unlock and
        /// the held-back accounts fill the drawn-on list.
        /// </summary>
        private void txtClientPan_LostFocus(object sender, RoutedEventArgs e)
        {
            if (layPanNo.Visibility == Visibility.Visible && ReceiptRequestEntity.PanNumber != PanNumber)
                MessageHelper.Show("PAN number does not match with Client code");
            else
            {
                IsActive(true);
                MyControlManager.SetIsRequired(txtClientPan, false);
                layPanNo.Visibility = Visibility.Collapsed;
                FillCtrlValue(BankAccDet);
            }
        }

        /// <summary>
        /// Clicking the client button loads that client's bank accounts.
        /// </summary>
        private void MyButtonEdit_Click(object sender, MouseButtonEventArgs e)
        {
            GetBankAccounts();
        }

        /// <summary>
        /// Runs the grid search with the current filters.
        /// </summary>
        private void MyButtonEdit_Click_1(object sender, MouseButtonEventArgs e)
        {
            GetReceiptRequest();
        }

        /// <summary>
        /// Negative handles do not point at a data row, and in Add state a row click must not
        /// overwrite the new entry. Image mode also fetches the row's images on every focus change.
        /// </summary>
        private void vwReceiptRequest_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            if (vwReceiptRequest.FocusedRowHandle < 0 || isClosing) return;

            if (CRUD.CurrFormState == FormStates.Add) return;
            View();
            if (Option == "ImgReq" && (vwReceiptRequest.FocusedRowHandle >= 0 && ReceiptRequestEntity != null)) getImageDetails();
        }

        private void vwReceiptRequest_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // In receipt mode a double-click on a row during Add does nothing; in every other case
            // it loads the images.
            if (Option != "ImgReq" && vwReceiptRequest.FocusedRowHandle >= 0) if (CRUD.CurrFormState == FormStates.Add) return; 
            getImageDetails();
        }

        /// <summary>
        /// Rules for in-grid edits (skipped during Add): an ImageRemark edit on a row that is not
        /// IMAGE REJECTED leaves Handled false; a rejected row with a blank remark gets the default
        /// remark. Every edited row is flagged BulkUpdate, which BulkEditSave uses to pick rows.
        /// </summary>
        private void vwReceiptRequest_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (CRUD.CurrFormState == FormStates.Add) return;

            if (e.Column.FieldName == "ImageRemark")
            {
                if ((dgvReceiptRequest.SelectedItem as ReceiptRequestEntity).ImageStatus != "IMAGE REJECTED")
                    e.Handled = false;
                else if (string.IsNullOrWhiteSpace((dgvReceiptRequest.SelectedItem as ReceiptRequestEntity).ImageRemark))
                    (dgvReceiptRequest.SelectedItem as ReceiptRequestEntity).ImageRemark = ImageRemarks;
            }

            (dgvReceiptRequest.SelectedItem as ReceiptRequestEntity).BulkUpdate = true;
        }

        /// <summary>
        /// Updates the amount in words when the amount box loses focus.
        /// </summary>
        private void txtAmt_LostFocus(object sender, RoutedEventArgs e)
        {
            getAmountinWords();
        }

        /// <summary>
        /// The reference box is only enabled while the checkbox is unchecked; an indeterminate
        /// (null) state changes nothing.
        /// </summary>
        private void chkRefNo_Checked(object sender, RoutedEventArgs e)
        {
            if (chkRefNo.IsChecked == false)
            {
                ctxtRefNo.IsEnabled = true;
            }
            else if (chkRefNo.IsChecked == true)
            {
                ctxtRefNo.IsEnabled = false;
            }
        }

        /// <summary>
        /// Both the search icon and the info button open the same client search window.
        /// </summary>
        private void cboClientCode_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
           getClientList();
        }

        private void ButtonInfo_Click_1(object sender, RoutedEventArgs e)
        {
            getClientList();
        }

        /// <summary>
        /// Needs both bounds and a chosen column. The status filter is reset to its first item,
        /// single quotes are doubled, and the fragment is completed. For example, Client Code with
        /// A001 to A050 gives " and Upper(tblRecRequest.cClientcode) between  'A001' and 'A050' ".
        /// </summary>
        private void ButtonInfo_Click_2(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(txtStart.Text) && !string.IsNullOrWhiteSpace(txtEnd.Text) && cboSelect.SelectedIndex >= 0)
            {
                cboRecStatus.SelectedIndex = 0;
                string tcStart = txtStart.Text.Replace("'", "''");
                string tcEnd = txtEnd.Text.Replace("'", "''");
                string tcStr = string.Format("{0} '{1}' and '{2}' ", (cboSelect.SelectedItem as ComboBoxData).CValueMember, tcStart, tcEnd);
                // Date columns wrap both bounds in to_date with dd/mm/yyyy, so the user must type
                // dates in that form.
                if((cboSelect.SelectedItem as ComboBoxData).DisplayMember == "Response Date" || (cboSelect.SelectedItem as ComboBoxData).DisplayMember == "Deleted Date")
                tcStr = string.Format("{0} to_date('{1}','dd/mm/yyyy') and to_date('{2}','dd/mm/yyyy') ", (cboSelect.SelectedItem as ComboBoxData).CValueMember, tcStart, tcEnd);
                GetReceiptRequest(string.Empty,tcStr);
            }
        }


        #endregion

        #region Support Methods

        void showSearchPanel<T>(List<T> list, string type)
        {
        }

        /// <summary>
        /// Builds the search window's ten columns from parallel pipe strings, in the same way as
        /// GridColGenerator. gcUds must already exist; any exception is written to the error log.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";

                string tcColCaption = string.Empty;
                string tcColFieldName = string.Empty;
                string tcColWidth = string.Empty;
                string tcColType = string.Empty;
                string tcColVisible = string.Empty;
                string tcColReadonly = string.Empty;

                tcColCaption = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code|Introducer|Relationship";
                tcColFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE|CINTRODUCERCODE|CRELATIONSHIPCODE";
                tcColVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                tcColWidth = "100|250|90|90|90|90|90|90|90|90";
                tcColType = "C|C|C|C|C|C|C|C|C|C";
                tcColReadonly = "N|N|N|N|N|N|N|N|N|N";

                SearchBox gcBox = new SearchBox();
                gcBox.Generate(tcColCaption, tcColFieldName, tcColVisible, tcColWidth, tcColType, tcColReadonly, gcUds.GridControl, "",false,"","");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        //For Getting List in Search window
        void getClientList()
        {
            // Each search opens a new window; columns are built before the events are attached and
            // the modal dialog is shown.
            gcUds = new LDSearchWindow();
            GridColumnGenerator();
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.Closed += new EventHandler(gcUds_Closed);
            gcUds.ShowDialog();
        }

        /// <summary>
        /// Each radio button filters the client list. "Refresh" and "Confirm" are ignored and "All"
        /// sends no filter. "0-9" keeps names whose first character's code is below 65 or above 90,
        /// i.e. outside A to Z. Any other label becomes a prefix match, e.g. "B" gives "And
        /// Ldfibs.Fibsacct like 'B%' ".
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, EventArgs e1)
        {
            try
            {
                string tcStr = string.Empty;
                string tcContent = ((RadioButton)sender).Content.ToString();
                if(tcContent != "Refresh" & tcContent != "Confirm")
                {
                    if (tcContent == "All") tcStr = string.Empty;
                    else if (tcContent == "0-9") tcStr = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)";
                    else tcStr = "And Ldfibs.Fibsacct like '" + tcContent.Replace("'", "''") + "%' ";
                    gcUds.GridControl.ShowLoadingPanel = true;
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    // The completed handler rebuilds the columns before setting the rows, and
                    // clears the loading panel even when the call fails.
                    _AddonProxy.getClientlisttableCompleted += (srv, e) =>
                    {
                        gcUds.GridControl.ShowLoadingPanel = false;
                        List<ListContainer> _main = null;
                        if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _main, true))
                        {
                            GridColumnGenerator();
                            gcUds.GridControl.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_main[0].ListItem, "");
                        }
                    };
                    // The filter string is the fifth argument; the other arguments stay fixed for
                    // this call.
                    _AddonProxy.getClientlisttableAsync(8, 0, "", "", tcStr, "", "Oracle");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }  
        }

        /// <summary>
        /// Only SearchDone is detached when the window closes; RadioButtonChecked and Closed stay
        /// attached.
        /// </summary>
        void gcUds_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }

        /// <summary>
        /// Copies the selected client's code and name into the form, closes the window and returns
        /// focus to the toolbar. A row must be selected.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            ReceiptRequestEntity.Clientcode = (gcUds.GridControl.SelectedItem as getClientlisttable).OOWNCODE;
            ReceiptRequestEntity.ClientName = (gcUds.GridControl.SelectedItem as getClientlisttable).FIBSACCT;
            gcUds.Close();
            BaseControl.SetFocus(CRUD);
        }

        /// <summary>
        /// Deserializes the client list and passes it on only when it holds at least one client.
        /// </summary>
        void oProxy_getClientViewCompleted(object sender, getClientViewCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<ModClient>> (e.Result, e.Error, out _clientList))
            {
                if (_clientList != null && _clientList.Count != 0)
                    showSearchPanel(_clientList, "Client");
            }
        }

        #endregion

        #region Save Methods

        /// <summary>
        /// Validates a single-record save. When the Remark column exists and is editable (bulk edit
        /// in receipt mode), all checks are skipped. Amount minimums depend on Reqcode: 6 needs at
        /// least 200000, 5 and 7 need at least 1, and 1 to 4 need at least 11. For example, Reqcode
        /// 3 with 10 fails and with 11 passes.
        /// </summary>
        bool Validate()
        {
            try
            {
                bool flag = true;
                string str = "Following Images are required \n";

                if (dgvReceiptRequest.Columns["Remark"] != null && dgvReceiptRequest.Columns["Remark"].AllowEditing == DefaultBoolean.True) return true;

                if (ReceiptRequestEntity.Reqcode == 6)
                {
                    if (ReceiptRequestEntity.AmountRequested < 200000)
                    {
                        MessageHelper.Show("In RTGS mode amount must required Rs 2,00,000/- and above");
                        return false;
                    }

                }
                // Side effect: for any Reqcode other than 2 or 4, the PIF number is cleared before
                // the PIF check below.
                if (ReceiptRequestEntity.Reqcode != 2 && ReceiptRequestEntity.Reqcode != 4)
                    ReceiptRequestEntity.Pifno = "";
                if ((ReceiptRequestEntity.Reqcode == 5 || ReceiptRequestEntity.Reqcode == 7))
                {
                    if (ReceiptRequestEntity.AmountRequested < 1)
                    {
                        MessageHelper.Show("In NEFT/Fund Transfer mode amount must required Rs 1/- and above");
                        return false;
                    }

                }
                if (ReceiptRequestEntity.Reqcode == 1 || ReceiptRequestEntity.Reqcode == 2 || ReceiptRequestEntity.Reqcode == 3 || ReceiptRequestEntity.Reqcode == 4)
                {
                    if (ReceiptRequestEntity.AmountRequested < 11)
                    {
                        MessageHelper.Show("Amount must required Rs 11/- and above");
                        return false;
                    }
                }
                if (string.IsNullOrWhiteSpace(ReceiptRequestEntity.ClientName))
                {
                    MessageHelper.Show("Client details does not completed");                
                    return false;
                }
                // When PIF is shown it needs at least 6 characters.
                if (ReceiptRequestEntity.ShowPIF && (string.IsNullOrWhiteSpace(ReceiptRequestEntity.Pifno) || ReceiptRequestEntity.Pifno.Length < 6))
                {
                    MessageHelper.Show("PIF No required minimum 6 Character");                  
                    return false;
                }
                if (string.IsNullOrWhiteSpace(ReceiptRequestEntity.Chequeno) || ReceiptRequestEntity.Chequeno == "0")
                {
                    MessageHelper.Show("Cheque no should be greater then Zero");                 
                    return false;
                }

               

                 // The check image and the confirmation letter are required when their visibility
                 // flags are set; every missing header is added to a single message.
                 if (ReceiptRequestEntity.Image1Visibility && ReceiptRequestEntity.Chkimage == null)
                 {
                     str += string.Format("{0}\n", image1.Header);
                     flag = false;
                 }          
                 if (ReceiptRequestEntity.Image3Visibility && ReceiptRequestEntity.Ddconfirmletter == null)
                 {
                     str += string.Format("{0}\n", image3.Header);
                     flag = false;
                 }
                 if (!flag)
                 {
                     MessageHelper.Show(str);
                     return flag;
                 }
                 return flag;

            }
            catch (Exception ex)
            { 
                // Any exception during validation is shown to the user and blocks the save.
                MessageHelper.Show("Validate",ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Hides the PAN box, rolls the entity back to its BeginEdit point, locks entry and commits
        /// the toolbar. It then reloads the focused row so the form matches the grid again.
        /// </summary>
        bool Cancel()
        {
            layPanNo.Visibility = Visibility.Collapsed;
            if (ReceiptRequestEntity != null) ReceiptRequestEntity.CancelEdit();         
            IsActive(false);            
            CRUD.CommitTransaction();
            View();
            ImgTabCtrl.SelectedIndex = 0;
            return true;
        }

        bool Save()
        {
            // "U" marks a bulk edit. Either path saves asynchronously, so true here only means the
            // save started; success or failure is settled in the completion handlers.
            if ((Extended.GetCurrentFormState(CRUD)) == "U")
                BulkEditSave();
            else SetReceiptRequest();
            return true;
        }

        public bool Excel()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            // Logs the export through the option-history call and does not wait for its result.
            _AddonProxy.OptionHistoryAsync("Personal Addon I", "Dalvezo Receipt Request - " + (Option == "RecReq" ? "Receipt" : "Image") + " Verification - Excel Click, Client Code=" + cboClientCode.Text, Option == "RecReq" ? 2215 : 2216);
            // Downloads the file prepared for the most recent search, named after its Guid plus
            // ".zip".
            if (!string.IsNullOrWhiteSpace(ExcelFileName))
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                _AddonProxy.DownloadFileCompleted += _AddonProxy_DownloadFileCompleted;
                _AddonProxy.DownloadFileAsync(ExcelFileName + ".zip");
            }
            else
                MessageHelper.Show("Details does not exist");
            
            return true;
        }
        /// <summary>
        /// After user confirmation, offers a save dialog whose default name is the server's file
        /// name with ".csv" replaced by ".zip" (e.g. "list.csv" becomes "list.zip"). It writes the
        /// zip bytes and can open the folder afterwards.
        /// </summary>
        void _AddonProxy_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e)
        {
            _AddonProxy.DownloadFileCompleted -= _AddonProxy_DownloadFileCompleted;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty))
            {
                ConfirmationWindow confirm = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                confirm.WorkDone += new FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler((paraFlag) =>
                    {

                        if (paraFlag)
                        {

                            if (e.Result != null)
                            {
                                SaveFileDialog dialog = new SaveFileDialog();

                                dialog.DefaultExt = "*.Zip";
                                dialog.Filter = "All files (*.Zip)|*.Zip";
                                string fileName = e.Result.ZipName;
                                    fileName = fileName.Replace(".csv", ".zip");
                                dialog.DefaultFileName = fileName; 
                                if (dialog.ShowDialog() == true)
                                {
                                    BinaryWriter writer;
                                    writer = new BinaryWriter(dialog.OpenFile());
                                    writer.Write(e.Result.ZipStream);
                                    writer.Close();
                                    AppControls.ErrorWindow.Result result = MessageHelper.Show("Csv file Downloaded Successfully", "Message", MsgBoxBtnType.OpenFolder);
                                    if (result == ErrorWindow.Result.OpenFolder) DeCompressor.UnZipFileOpen(dialog.FileName);


                                }
                            }
                        
                         
                        }
                    });
                confirm.Show();
            }

        }

        bool Delete()
        {
            if (ReceiptRequestEntity != null)
            {
                // Only records whose Entrydoneat is exactly "H.O." may be deleted; the delete
                // itself goes through the same upload path as a save.
                if(ReceiptRequestEntity.Entrydoneat != "H.O.")
                {
                    MessageHelper.Show("You can delete only entry done by H.O. ");
                    return false;
                }
                SetReceiptRequest();
            }               
            return true;
        }

        bool Edit()
        {                   
            // A single-record edit when bulk update is unchecked; checked or null goes to
            // BulkEdit. Records entered at "H.O." unlock every entry field except the key area and
            // load the client's accounts and images. Other records only unlock the deposited-in
            // choice.
            if (chkBulkUpdate.IsChecked == false)
            {
                if(ReceiptRequestEntity.Entrydoneat == "H.O.")
                {
                    IsActive(true);                    
                    lyKey.IsEnabled = false;
                    txtBank.Visibility = Visibility.Collapsed;
                    cboDrawnOn.Visibility = Visibility.Visible;
                    GetClientReceiptRequest();
                    // Reuses the cached accounts when present; otherwise requests them.
                    if (_ComboBoxDataEntity != null)
                        SourceSetupAccounts = _ComboBoxDataEntity;
                    else
                        GetReceiptRequestInitialData();
                }
                else
                {
                    cboDepositedIn.IsEnabled = true;
                    GetReceiptRequestInitialData();
                }
                   
            }
            else
                BulkEdit();
                    
            return true;
        }

        /// <summary>
        /// Requests the deposited-in accounts, then binds a fresh entity with both statuses
        /// PENDING, Reqcode 1 and today's date. The grid is re-enabled after IsActive(true)
        /// disables it.
        /// </summary>
        bool Add()
        {
            txtAmtInWords.Text = string.Empty;
            GetReceiptRequestInitialData();

            ReceiptRequestEntity = new ReceiptRequestEntity();
            ReceiptRequestEntity.Chkimage = null;
            ReceiptRequestEntity.Docimage = null;
            ReceiptRequestEntity.Ddconfirmletter = null;
            ReceiptRequestEntity.Status = "PENDING";
            ReceiptRequestEntity.ImageStatus = "PENDING";
            ReceiptRequestEntity.Reqcode = 1;
            ImgTabCtrl.SelectedIndex = 0;
            ReceiptRequestEntity.Requestdate = DateTime.Now.Date;
            IsActive(true);
            dgvReceiptRequest.IsEnabled = true;
            lyKey.IsEnabled = true;
            txtBank.Visibility = Visibility.Collapsed;
            return true;        
        }

        /// <summary>
        /// One handler serves all three image boxes and matches the sender by Name to pick which
        /// entity field receives the bytes.
        /// </summary>
        private void imagebox1_ExtendedImageChanged_1(object sender, EventArgs e)
        {
            MyExtendedImage img = sender as MyExtendedImage;
            if (img.Name == imagebox1.Name) ReceiptRequestEntity.Chkimage = img.ImageByte; 
            if (img.Name == imagebox2.Name) ReceiptRequestEntity.Docimage = img.ImageByte; 
            if (img.Name == imagebox3.Name) ReceiptRequestEntity.Ddconfirmletter = img.ImageByte;
        }

        /// <summary>
        /// This search passes "IsIdeal" as the option type instead of the toolbar state.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            GetReceiptRequest("IsIdeal");
        }

        
        void _Proxy_GetYesBankImageCompleted(object sender, GetYesBankImageCompletedEventArgs e)
        {
            IsLoading = false;
            List<modYesBank> list = new List<modYesBank>();
            // Both the error check and the deserialization must succeed before the first item's
            // image is read.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<modYesBank>>(e.Result, out list, true))
            {
                ReceiptRequestEntity r = new ReceiptRequestEntity();
                r.Chkimage = list[0].image;
            }
               
        }

        #endregion

        #region Interface Implementation

        /// <summary>
        /// The title is "Receipt Request Verification" for "RecReq" and "Image Verification" for
        /// any other mode.
        /// </summary>
        public string GetTitle()
        {
            if(Option == "RecReq")
                    return "Receipt Request Verification";
            else
                return "Image Verification";
        }

        /// <summary>
        /// Focus goes to the client code when adding, the drawn-on combo when editing, and the grid
        /// in every other state.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                 if (CRUD.CurrFormState == FormStates.Add)
                {  
                    return cboClientCode;
                }

                else if (CRUD.CurrFormState == FormStates.Edit)
                {
                    return cboDrawnOn;
                }
                else if (CRUD.CurrFormState == FormStates.Undefined)
                {
                    return dgvReceiptRequest;
                }
                else
                {
                    return dgvReceiptRequest; 
                }
            }
        }

        /// <summary>
        /// Marking the spin handled stops it from changing the amount box's value.
        /// </summary>
        private void TextEdit_Spin(object sender, DevExpress.Xpf.Editors.SpinEventArgs e)
        {
            e.Handled = true;
        }

        #endregion 

        #region IDisposable Members

        /// <summary>
        /// Request type indexes 1 and 3 limit deposited-in accounts to those with nCmsType 1 and
        /// select the first of them, so at least one such account must exist. Any other index
        /// restores the full cached list.
        /// </summary>
        private void cboRequestType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (ReceiptRequestEntity != null && SourceSetupAccounts != null)
            {
                if (_ComboBoxDataEntity == null) return;
                if (cboRequestType.SelectedIndex == 1 || cboRequestType.SelectedIndex == 3)
                {
                    SourceSetupAccounts = _ComboBoxDataEntity.Where(x => x.nCmsType == 1).Select(z => z).ToList();
                    ReceiptRequestEntity.Firmbank = SourceSetupAccounts[0].CValueMember;
                }
                else
                    SourceSetupAccounts = _ComboBoxDataEntity;
            }
        }
      
        /// <summary>
        /// No extra export parameters are supplied.
        /// </summary>
        public object GetExcelParameters()
        {
            return null;
        }
        /// <summary>
        /// Releases the screen: it detaches service, uploader, image and control handlers, aborts
        /// both proxies and nulls controls. The Source* properties read and write their controls,
        /// so each must be cleared before its control is set to null. Setting SourceReceiptRequest
        /// to null goes through its setter, which only skips its empty-list reset when isClosing is
        /// true.
        /// </summary>
        public void Dispose()
        {
            if (_AddonProxy != null)
            {
                _AddonProxy.DownloadFileCompleted -= _AddonProxy_DownloadFileCompleted;
                _AddonProxy.Abort();
                _AddonProxy = null;
            }
            if (_Proxy != null)
            {
                _Proxy.GetReceiptRequestCompleted -= _Proxy_GetReceiptRequestCompleted;
                _Proxy.GetBankAccountCompleted -= _Proxy_GetBankAccountCompleted;
                _Proxy.GetReceiptRequestInitialDataCompleted -= _Proxy_GetReceiptRequestInitialDataCompleted;
                _Proxy.GetClientReceiptRequestDetailsCompleted -= _Proxy_GetClientReceiptRequestDetailsCompleted;
                _Proxy.BulkUpdateCompleted -= _Proxy_BulkUpdateCompleted;
                _Proxy.SetReceiptRequestCompleted -= _Proxy_SetReceiptRequestCompleted;
                _Proxy.getImageCompleted -= _Proxy_getImageCompleted;
                _Proxy.Abort();
                _Proxy = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            if (_ComboBoxDataEntity != null) _ComboBoxDataEntity = null;
            if (_clientList != null) _clientList = null;

            if (BankAccDet != null) { BankAccDet.Clear(); BankAccDet = null; }
            chkBulkUpdate = chkRefNo = null;
            ctxtRefNo = null;
            tcReferencenumber = PanNumber = Option = ImageRemarks = ExcelFileName = null;
           
            FromDate = ToDate = null;
            nSpn1 = null;
            if (gcUds != null) gcUds = null;
            btnClient.Click -= new MouseButtonEventHandler(MyButtonEdit_Click);
            btnReceipt.Click -= new MouseButtonEventHandler(ButtonInfo_Click);
            btnSelect.Click -= new MouseButtonEventHandler(ButtonInfo_Click_2);
            btnSelect = btnReceipt = btnClient = null;
           
            image1.MouseLeftButtonUp -= new MouseButtonEventHandler(image1_MouseLeftButtonUp);
            image2.MouseLeftButtonUp -= new MouseButtonEventHandler(image2_MouseLeftButtonUp);
            image3.MouseLeftButtonUp -= new MouseButtonEventHandler(image3_MouseLeftButtonUp);
            image3 = image2 = image1 = null;
            CRUD = null;
            ReceiptRequestEntity = null;
            imagebox1.ExtendedImageChanged -= new AppControls.MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged_1);
            imagebox2.ExtendedImageChanged -= new AppControls.MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged_1);
            imagebox3.ExtendedImageChanged -= new AppControls.MyExtendedImage.ImageChangedHandler(imagebox1_ExtendedImageChanged_1);
            imagebox3 = imagebox2 = imagebox1 = null;
            ImgTabCtrl.Items.Clear();
            ImgTabCtrl = null;
            if (SetupAccount != null) SetupAccount = null;
            cboRecStatus.ItemsSource = null;
            cboRequestType.SelectedIndexChanged -= new RoutedEventHandler(cboRequestType_SelectedIndexChanged);
            cboRequestType.DataContext = null;
            cboRequestType.ItemsSource = null;
            cboSelect.ItemsSource = null;
            cboClientCode = cboRequestType = cboRecStatus = cboSelect = null;
            if (SourceClientAccount != null) { SourceClientAccount.Clear(); SourceClientAccount = null; }
            cboDrawnOn.ItemsSource = null;
            cboDrawnOn.PopupContentTemplate = null;
            cboDrawnOn.DataContext = null;
            cboDrawnOn = null;
            if (SourceReceiptRequest != null) { SourceReceiptRequest.Clear(); SourceReceiptRequest = null; }
            dgvReceiptRequest.ItemsSource = null;
            dgvReceiptRequest = null;
            if (SourceSetupAccounts != null) { SourceSetupAccounts.Clear(); SourceSetupAccounts = null; }
            cboDepositedIn.ItemsSource = null;
            cboDepositedIn.PopupContentTemplate = null;
            cboDepositedIn.DataContext = null;
            cboDepositedIn = null;
           
            layNofRec = layBtn = layPanNo = lytpickup = null;
            NoofRec = lyKey = lygrid = lyFilter = lyData3 = lyData2 = lyData1 = lyData = layRecReqDet = layContr = null;
            txtAmt.LostFocus -= new RoutedEventHandler(txtAmt_LostFocus);
            txtAmt.Spin -= new DevExpress.Xpf.Editors.SpinEventHandler(TextEdit_Spin);
            txtAmt.DataContext = null;
            txtClientPan.LostFocus -= new RoutedEventHandler(txtClientPan_LostFocus);
            txtStart = txtEnd = txtClientPan = txtBank = txtAmtInWords = txtAmt = null; 
            vwReceiptRequest = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion

        /// <summary>
        /// Empty; Dispose still detaches it from image1, as the two handlers below are detached
        /// from image2 and image3.
        /// </summary>
        private void image1_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

        }

        private void image2_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

        }

        private void image3_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {

        }
    }
}
