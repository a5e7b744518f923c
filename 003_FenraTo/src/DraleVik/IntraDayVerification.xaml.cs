/*
 * A DevExpress screen for verifying intraday client requests. Refresh loads the rows and five
 * lookup lists from the day-to-day service, and the lookups fill the combo columns. Save takes the
 * ticked Approved rows and opens a payout dialog. Its OK uploads those rows with the bank lists,
 * and the payout file that comes back stamps each matching row with voucher data and opens a
 * Payment Import tab. When that import is saved, every ticked row is uploaded again for the final
 * save, and a cheque printout tab opens if a batch number is returned. The shared field
 * cUserState, set before each upload, decides which service call the single upload-completed
 * handler makes next.
 */
#region Using Directives
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.MainReport.ChequePrintout;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Interactivity;
using DevExpress.Xpf.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
#endregion

namespace FenraTo.DraleVik
{
    public partial class IntraDayVerification : BaseControl, AppControls.IBaseControl
    {
        #region Variables
        /// <summary>
        /// Recreated for each upload; its completion and error handlers unsubscribe themselves
        /// after they run.
        /// </summary>
        Uploader objUploader;
        DayToDayServiceClient _Proxy = null;
        MasterServiceClient Proxy = null;
        AddonServiceClient _ProxyAddon = null;
        /// <summary>
        /// Not read anywhere in this class apart from Dispose.
        /// </summary>
        string CrudState = string.Empty;
        string ExcelFileName = string.Empty;
        List<string> Roles = new List<string>();
        List<ComboBoxData> lstRegionalHead = new List<ComboBoxData>();
        List<ComboBoxData> lstRMCHead = new List<ComboBoxData>();
        List<ComboBoxData> lstCEOHead = new List<ComboBoxData>();
        List<ComboBoxData> lstStockHead = new List<ComboBoxData>();
        /// <summary>
        /// Lookup lists filled from the refresh result and bound as combo items for grid columns 5
        /// to 9.
        /// </summary>
        List<ComboBoxData> lstApprovedRejected = new List<ComboBoxData>();
        private App app = (App)Application.Current;
        /// <summary>
        /// Nothing in this class fills BankDetails, BankNEFT, _NarrationMaster, _PayVoucherDate or
        /// cExch beyond their initial values. IntraDayPayoutCall receives this control, so any
        /// content arrives from outside this class.
        /// </summary>
        public List<DefaultBankDetails> BankDetails = new List<DefaultBankDetails>();
        public List<DefaultBankDetails> BankNEFT = new List<DefaultBankDetails>();
        public List<getNarrationmaster> _NarrationMaster = new List<getNarrationmaster>();
        public DateTime _PayVoucherDate = new DateTime();
        public string cExch = string.Empty;
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Holds "FileforList" or "PayoutCompleted" so objUploader_FileUploadCompleted knows
        /// whether to request the payout file or the final save.
        /// </summary>
        string cUserState = string.Empty;
        /// <summary>
        /// Reads as null when the grid's source is not a List&lt;IntraCliVeri&gt;. The setter
        /// clears ItemsSource before assigning, so the grid rebinds even when the same list
        /// instance is set again.
        /// </summary>
        List<IntraCliVeri> IntraDayVerifi
        {
            get { return grdIntraDayVeri.ItemsSource as List<IntraCliVeri>; }
            set
            {
                grdIntraDayVeri.ItemsSource = null;
                grdIntraDayVeri.ItemsSource = value;
            }
        }
        DXWindow dxWindow = null;
        /// <summary>
        /// Holds the rows sent in the current upload: the ticked Approved rows before payout, then
        /// all ticked rows before the final save.
        /// </summary>
        List<IntraCliVeri> _IntraDayVerifi = new List<IntraCliVeri>();
        /// <summary>
        /// After the payout file arrives, this refers to the same list the grid is bound to, so
        /// edits made through it change the grid's own row objects.
        /// </summary>
        List<IntraCliVeri> _IntraDayVerifiModi = new List<IntraCliVeri>();
        PaymentImport pymentImport = null;
        #endregion

        #region UI CODING
        public IntraDayVerification()
        {
            InitializeComponent();
            // Toolbar wiring comes first so that the role check, whose reply enables or disables
            // the buttons, acts on buttons already bound to their handlers.
            LoadPageData();
        }
        #endregion

        #region Events

        private void LoadPageData()
        {
            CrudCall();
            this.AllowMultipleInstance = false;
            RolesFlipInitalized();
            CheckRole();
        }

        private void CrudCall()
        {
            // Each toolbar delegate returns true whatever the outcome of the action it runs.
            this._CurrCRUDControl = this.CRUDD;
            this.CRUDD.SaveFunc = Save;
            this.CRUDD.RefreshFunc = Refresh;
            this.CRUDD.CancelFunc = Cancel;
            this.CRUDD.ExcelFunc = Excel;
            this.CRUDD.InfoFunc = () => { InfoClick(); return true; };
        }

        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        
        private void ShortCutBind()
        {
            List<tbllds> shortcut = new List<tbllds>();
            // Only the Save entry carries the screen key in STr4; the other entries leave it
            // unset.
            shortcut.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "INTRADAYVERIFICATION" });
            shortcut.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            shortcut.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            shortcut.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(shortcut, true);
        }

        private void CheckRole()
        {
            // Reuses the existing addon client if there is one. The completion handler
            // unsubscribes itself, so repeated calls do not stack handlers.
            if (_ProxyAddon == null)
                _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_ProxyAddon_GetRolesDetailsCompleted);
            _ProxyAddon.GetRolesDetailsAsync("INTRADAYVERIFICATION", "", "", null);
        }

        private void fnExcel()
        {
            // Export runs only when the grid shows at least one row; otherwise a message is shown
            // and nothing is sent.
            if (grdIntraDayVeri.VisibleRowCount > 0)
            {
                // A new addon client replaces any earlier one so the option-history call can be
                // logged before the export.
                _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
                _ProxyAddon.OptionHistoryAsync("Personal Addon I", "Dalvezo Intraday Request - Verification - Excel Click", 2389);
                // Pipe-separated header segments: the financial-year title and today's date in
                // dd/MM/yyyy.
                string headqry = "Intra Day Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|";
                string rightHead = "CLIENTCODE";
                string col = "Cyan";
                string filename = ExportToExcel.ExportDataGrid(grdIntraDayVeri, "IntraDayImport.xml", "IntraDayImp", headqry, CurrentCompany.Telnofen, rightHead, col, AppResources.XLVersion);
                // A non-blank return value is shown to the user as the export result; a blank one
                // shows nothing.
                if (!string.IsNullOrWhiteSpace(filename))
                {
                    MessageHelper.Show(filename, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("Data does not Exist");
            }
        }

        private void SaveCalled()
        {
            string scodeStr = string.Empty;
            string rccStr = string.Empty;

            // Only visible rows are scanned, and a row counts as ticked when its NSELECT cell
            // prints as "True". The string serves only as a flag that at least one visible row is
            // ticked.
            for (int irow = 0; irow <= grdIntraDayVeri.VisibleRowCount - 1; irow++)
            {
                if (grdIntraDayVeri.GetCellValue(irow, grdIntraDayVeri.Columns["NSELECT"]).ToString().Trim() == "True")
                {
                    rccStr += grdIntraDayVeri.GetCellValue(irow, grdIntraDayVeri.Columns["CLIENTCODE"]) + "~";
                }
            }
            if (!string.IsNullOrEmpty(rccStr))
            {
                // The rows actually sent are picked from the whole bound list, not only the
                // visible rows, and must be both ticked and Approved. For example, ticked A
                // (Approved), ticked B (Rejected) and unticked C give rccStr "A~B~" and a payload
                // of [A]. If every ticked row is Rejected, the dialog still opens with an empty
                // list.
                _IntraDayVerifi = IntraDayVerifi.Where(x => x.NSELECT == true && x.APPROVEDREJECTED == "Approved").ToList();
                CallPaymentWindow();
            }

        }

        private void CallPaymentWindow()
        {
            IntraDayPayoutCall objIntraDayPayoutCall = new IntraDayPayoutCall(this);
            objIntraDayPayoutCall.OkClickEvent += new EventHandler(_IntraDayPayoutCall_OkClickEvent);
            // A modal 350 by 300 window at the top left corner. ShowDialog blocks until the dialog
            // is closed.
            dxWindow = new DXWindow()
            {
                Top = 0,
                Left = 0,
                Width = 350,
                Height = 300,
                Title = "Intra Day Payout",
                Content = objIntraDayPayoutCall
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.ShowDialog();
        }

        private void FileTobeloadedinBLL()
        {
            List<ListContainer> lstContainer = new List<ListContainer>();
            // Packed in a fixed order: rows, then BankDetails, then BankNEFT. Each list is
            // compressed separately, and the whole container list is compressed again before
            // upload.
            lstContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(_IntraDayVerifi) });
            lstContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(BankDetails) });
            lstContainer.Add(new ListContainer { ListItem = DeCompressor.ExecuteCompressInByte(BankNEFT) });
            // Must be set before StartUpload so the completion handler asks for the payout file
            // rather than the final save.
            cUserState = "FileforList";
            byte[] buffer = ServerSerialization.Client.Serialize(lstContainer);
            byte[] fileBuff = DeCompressor.GetCompressedByteArray(buffer);
            objUploader = new Uploader(lcXmlFileName, fileBuff);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
            this.IsLoading = true;
        }

        void _IntraDayPayoutCall_OkClickEvent(object sender, EventArgs e)
        {
            List<SCPaymentImport> lstSCPaymentImport = new List<SCPaymentImport>();
            // The upload starts before the dialog closes. Closing raises dxBillPrint_Closed, which
            // clears dxWindow.
            FileTobeloadedinBLL();
            dxWindow.Close();

        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow.Close();
            dxWindow = null;
        }

        /// <summary>
        /// When a row is ticked, columns 5 to 9 (the Approved/Rejected choice and the four head
        /// combos) are locked; unticked rows keep them editable. The same rule also runs on
        /// current-item change and on cell edits, so ticking the box locks the row at once.
        /// </summary>
        private void vwIntraDayVeri_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            IntraCliVeri IntraDayVeri = e.NewRow as IntraCliVeri;
            if (IntraDayVeri == null) return;
            if (!IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else if (IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            }
        }

        private void grdIntraDayVeri_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            IntraCliVeri IntraDayVeri = e.NewItem as IntraCliVeri;
            if (IntraDayVeri == null) return;
            if (!IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else if (IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

            }
        }

        private void vwIntraDayVeri_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Runs after any cell edit, including the NSELECT checkbox itself, so the lock follows
            // the tick without a change of focus.
            IntraCliVeri IntraDayVeri = e.Row as IntraCliVeri;
            if (IntraDayVeri == null) return;
            if (!IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else if (IntraDayVeri.NSELECT)
            {
                grdIntraDayVeri.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdIntraDayVeri.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
        }
        #endregion

        #region Service CALLS  
        private bool Refresh()
        {
            this.IsLoading = true;
            // A fresh client is created on every refresh, and the completion handler unsubscribes
            // itself.
            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.getIntraDayVerificationCompleted += new EventHandler<getIntraDayVerificationCompletedEventArgs>(_Proxy_getIntraDayVerificationCompleted);
            _Proxy.getIntraDayVerificationAsync(null);
            return true;
        }

        #endregion

        #region Validations

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Always returns true, even when nothing is ticked and no dialog opens.
        /// </summary>
        private bool Save()
        {
            SaveCalled();
            return true;
        }

        private bool Excel()
        {
            fnExcel();
            return true;
        }

        /// <summary>
        /// Cancel does nothing beyond reporting success to the toolbar.
        /// </summary>
        private bool Cancel()
        {
            return true;
        }

        #endregion

        #region Service Events
        void _ProxyAddon_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _ProxyAddon.GetRolesDetailsCompleted -= _ProxyAddon_GetRolesDetailsCompleted;
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
            {
                // The first result item, converted to bool, enables or disables every toolbar
                // button together. An empty or null result leaves the buttons unchanged.
                CRUDD.SetEnable(ButtonType.All, Convert.ToBoolean(e.Result[0]));
                if (!Convert.ToBoolean(e.Result[0]))
                {
                    MessageHelper.Show("You do not have rights to access this option");
                    return;
                }
            }
        }

        #region Get Details
        void _Proxy_getIntraDayVerificationCompleted(object sender, getIntraDayVerificationCompletedEventArgs e)
        {
            this.IsLoading = false;
            _Proxy.getIntraDayVerificationCompleted -= _Proxy_getIntraDayVerificationCompleted;
            List<Model.IntraCliVeri> lstIntraDayClient = new List<Model.IntraCliVeri>();
            List<Model.ListContainer> _ListContainer = new List<Model.ListContainer>();
            // Continues only if ErrorHandle passes, the result is non-null and the outer container
            // list unpacks. The code then reads six containers by position and requires all of
            // them.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && e.Result != null && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out _ListContainer, true))
            {
                // Container order: 0 grid rows, 1 regional heads, 2 RMC heads, 3 CEO heads, 4
                // stock heads, 5 Approved/Rejected choices. Note that CEO (3) is bound to column 9
                // and stock (4) to column 8.
                lstIntraDayClient = DeCompressor.Execute<List<Model.IntraCliVeri>>(_ListContainer[0].ListItem, string.Empty);                
                this.IntraDayVerifi = lstIntraDayClient;
                lstRegionalHead = DeCompressor.Execute<List<Model.ComboBoxData>>(_ListContainer[1].ListItem, string.Empty);
                lstRMCHead = DeCompressor.Execute<List<Model.ComboBoxData>>(_ListContainer[2].ListItem, string.Empty);
                lstCEOHead = DeCompressor.Execute<List<Model.ComboBoxData>>(_ListContainer[3].ListItem, string.Empty);
                lstStockHead = DeCompressor.Execute<List<Model.ComboBoxData>>(_ListContainer[4].ListItem, string.Empty);
                lstApprovedRejected = DeCompressor.Execute<List<Model.ComboBoxData>>(_ListContainer[5].ListItem, string.Empty);
                // Column 0 is made read-only.
                grdIntraDayVeri.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // Each combo shows DisplayMember and stores CValueMember in the row, so column
                // values must match CValueMember entries to display.
                ComboBoxEditSettings customCmbBoxApprovRejected = new ComboBoxEditSettings();                
                customCmbBoxApprovRejected.ItemsSource = lstApprovedRejected;
                customCmbBoxApprovRejected.DisplayMember = "DisplayMember";
                customCmbBoxApprovRejected.ValueMember = "CValueMember";
                grdIntraDayVeri.Columns[5].EditSettings = customCmbBoxApprovRejected;

                ComboBoxEditSettings customCmbBoxRRCheadName = new ComboBoxEditSettings();                
                customCmbBoxRRCheadName.ItemsSource = lstRegionalHead;
                customCmbBoxRRCheadName.DisplayMember = "DisplayMember";
                customCmbBoxRRCheadName.ValueMember = "CValueMember";
                grdIntraDayVeri.Columns[6].EditSettings = customCmbBoxRRCheadName;

                ComboBoxEditSettings customCmbBoxRmchead = new ComboBoxEditSettings();
                customCmbBoxRmchead.ItemsSource = lstRMCHead;
                customCmbBoxRmchead.DisplayMember = "DisplayMember";
                customCmbBoxRmchead.ValueMember = "CValueMember";
                grdIntraDayVeri.Columns[7].EditSettings = customCmbBoxRmchead;

                ComboBoxEditSettings customCmbBoxStockHead = new ComboBoxEditSettings();
                customCmbBoxStockHead.ItemsSource = lstStockHead;
                customCmbBoxStockHead.DisplayMember = "DisplayMember";
                customCmbBoxStockHead.ValueMember = "CValueMember";
                grdIntraDayVeri.Columns[8].EditSettings = customCmbBoxStockHead;

                ComboBoxEditSettings customCmbBoxCeoHead = new ComboBoxEditSettings();
                customCmbBoxCeoHead.ItemsSource = lstCEOHead;
                customCmbBoxCeoHead.DisplayMember = "DisplayMember";
                customCmbBoxCeoHead.ValueMember = "CValueMember";
                grdIntraDayVeri.Columns[9].EditSettings = customCmbBoxCeoHead;
            }
        }
        #endregion

        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            try
            {
                // Acts only when the item state text is "Uploaded"; any other state does nothing.
                // e.ItemInfo.Name is the uploaded file name passed on to the service.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (cUserState.Equals("FileforList"))
                    {
                        _Proxy = ServiceFactory.CreateDayToDayClient();
                        _Proxy.getIntraDayFilePayOutCompleted += new EventHandler<getIntraDayFilePayOutCompletedEventArgs>(_Proxy_getIntraDayFilePayOutCompleted);
                        _Proxy.getIntraDayFilePayOutAsync(e.ItemInfo.Name, _PayVoucherDate, cExch, null);
                    }
                    else if (cUserState.Equals("PayoutCompleted"))
                    {
                        _Proxy = ServiceFactory.CreateDayToDayClient();
                        _Proxy.getIntraDaySaveCompleted += new EventHandler<getIntraDaySaveCompletedEventArgs>(_Proxy_getIntraDaySaveCompleted);
                        _Proxy.getIntraDaySaveAsync(e.ItemInfo.Name, null);
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log and are not shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void _Proxy_getIntraDayFilePayOutCompleted(object sender, getIntraDayFilePayOutCompletedEventArgs e)
        {
            _Proxy.getIntraDayFilePayOutCompleted -= _Proxy_getIntraDayFilePayOutCompleted;
            this.IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && e.Result != null)
                {
                    // The reply is unzipped to XML bytes, and two readers are opened over the same
                    // stream. sr1 is read to the end first, then the position is reset to 0 so sr
                    // starts from the beginning for PaymentImport.
                    byte[] unzippedData = DeCompressor.UnZip(e.Result, true, ".xml");
                    MemoryStream readerStream = new MemoryStream(unzippedData);
                    StreamReader sr = new StreamReader(readerStream);
                    StreamReader sr1 = new StreamReader(readerStream);
                    // Aliases the grid's list, so FileWriteMessage updates the grid's own rows.
                    _IntraDayVerifiModi = IntraDayVerifi;
                    FileWriteMessage(sr1);                    
                    pymentImport = new PaymentImport("ImportUtil746");
                    pymentImport.IntraDayflag = true;
                    pymentImport.NarrationMasterTrf = _NarrationMaster;
                    // The import tab opens only when narration master data is present; otherwise
                    // the rows are updated but no import follows.
                    if (_NarrationMaster.Count > 0)
                    {
                        readerStream.Position = 0;
                        pymentImport.FileWriteMessage(sr);                        
                        // importSaved is what triggers the final save upload in
                        // pymentImport_importSaved.
                        pymentImport.importSaved += new EventHandler(pymentImport_importSaved);
                        base.AddTabItem(pymentImport, "Payment Import");
                    }
                    else
                    {
                        MessageHelper.Show("Narration Master Details Does not Exist");
                    }
                }
            }
            catch (Exception ex)
            {
                // Any failure here, including a short line in the payout file, is shown as a
                // message.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Reads pipe-delimited lines until end of input or the first blank line. Field 9 is
        /// matched, trimmed, against each row's CLIENTCODE. Every matching row takes the voucher
        /// number (field 0), firm bank (field 2), accepted mode (field 28) and amount (field 6), so
        /// a line needs at least 29 fields. A later line with the same client code overwrites an
        /// earlier one.
        /// </summary>
        private void FileWriteMessage(StreamReader srupdIntraCliVeri)
        {
            string strErrMessage = string.Empty;
            int filecount = 0;
            string Message;
            Message = srupdIntraCliVeri.ReadLine();
            if (Message == null)
            {
                if (filecount > 0)
                    MessageHelper.Show("Error has occured While Importing. Please check the status");
            }
            else
            {
                do
                {
                    string[] strStatusArray = Message.Split('|');
                    foreach (IntraCliVeri item in _IntraDayVerifiModi)
                    {
                        if (item.CLIENTCODE.Trim().Equals(strStatusArray[9].Trim()))
                        {
                            item.cProcessedApprovedBy = CurrentUser.Userid;
                            item.cProcessedVoucherNo = strStatusArray[0];
                            item.cProcessedFirmBank = strStatusArray[2];
                            // The status comes from the row's own Approved/Rejected choice, not
                            // from the file.
                            item.CSTATUS = item.APPROVEDREJECTED.Equals("Approved") ? "ACCEPTED" : "REJECTED";
                            item.cProcessedAcceptedMode = strStatusArray[28];
                            // A blank field 6 gives 0; for example "1500.50" becomes 1500.5 under
                            // the current culture's number format.
                            item.NAMOUNTREQ = strStatusArray[6].Trim() == "" ? 0 : Convert.ToDouble(strStatusArray[6]);
                        }
                    }
                    Message = srupdIntraCliVeri.ReadLine();
                } while (Message != null && !string.IsNullOrWhiteSpace(Message));
            }
        }

        void _Proxy_getIntraDaySaveCompleted(object sender, getIntraDaySaveCompletedEventArgs e)
        {
            _Proxy.getIntraDaySaveCompleted -= _Proxy_getIntraDaySaveCompleted;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null, string.Empty) && e.Result != null)
            {
                // On success the pending toolbar transaction is committed and the grid is emptied.
                CRUDD.CommitTransaction();
                this.IntraDayVerifi = new List<IntraCliVeri>();
                // If the reply contains "99" anywhere, its first three characters are removed
                // before display; for example "99|Saved" shows "Saved".
                string cResult = e.Result.Contains("99") ? e.Result.Remove(0, 3) : e.Result;
                MessageHelper.Show(cResult);
                // A positive batch number opens a Cheque Printout tab for that batch; zero or less
                // opens nothing.
                if (e.tnBatchNo > 0)
                {
                    FenraTo.MainReport.ChequePrintout.PaymentDetails objpaymentDetails = new FenraTo.MainReport.ChequePrintout.PaymentDetails(e.tnBatchNo, "", "");
                    objpaymentDetails.ActAsTabControl = false;
                    base.AddTabItem(objpaymentDetails, "Cheque Printout");
                }
            }
            else
            {
                // This branch is reached when the error check fails
                // or the result is null.
                CRUDD.CancelTransaction();
            }
        }

        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Runs when the payment import is saved. It marks the next upload as the final save.
        /// </summary>
        void pymentImport_importSaved(object sender, EventArgs e)
        {
            string cErrorMsg = string.Empty;
            cUserState = "PayoutCompleted";
            // Takes every ticked row, Rejected ones included, from the list updated by the payout
            // file.
            _IntraDayVerifi = this._IntraDayVerifiModi.Where(x => x.NSELECT == true).ToList();            
            foreach (IntraCliVeri item in _IntraDayVerifi)
            {
                // Rows that no payout line matched still have no processing user. They are marked
                // REJECTED, stamped with the current user, and given single-space placeholders.
                if (string.IsNullOrEmpty(item.cProcessedApprovedBy))
                {
                    item.cProcessedApprovedBy = CurrentUser.Userid;
                    item.cProcessedVoucherNo = " ";
                    item.cProcessedFirmBank = " ";
                    item.CSTATUS = "REJECTED";
                    item.cProcessedAcceptedMode = " ";
                }
            }
            // Unlike the payout upload, the row list is serialized directly rather than wrapped in
            // ListContainer entries.
            byte[] buffer = ServerSerialization.Client.Serialize(_IntraDayVerifi);
            byte[] fileBuff = DeCompressor.GetCompressedByteArray(buffer);
            objUploader = new Uploader(cErrorMsg, fileBuff);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();
            this.IsLoading = true;
        }

        #endregion

        #region Interface members

        public string GetTitle()
        {
           return "Intra Day Verification";
        }       
      
        public Control DefaultFocusableControl
        {
            get { return this.CRUDD; }
        }

        #region Disposing Objects

        /// <summary>
        /// Aborts each service client and detaches handlers before releasing fields. IntraDayVerifi
        /// = null runs the property setter, which touches the grid, so it must stay ahead of
        /// grdIntraDayVeri = null.
        /// </summary>
        public void Dispose()
        {
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.GetRolesDetailsCompleted -= _ProxyAddon_GetRolesDetailsCompleted;                
                _ProxyAddon = null;
            }
            if (Proxy != null)
            {
                Proxy.Abort();
                Proxy = null;
            }
            if (_Proxy != null)
            {
                _Proxy.getIntraDayVerificationCompleted -= _Proxy_getIntraDayVerificationCompleted;
                _Proxy.getIntraDayFilePayOutCompleted -= _Proxy_getIntraDayFilePayOutCompleted;
                _Proxy.getIntraDaySaveCompleted -= _Proxy_getIntraDaySaveCompleted;
                _Proxy.Abort();
                _Proxy = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= objUploader_UploadError;
                objUploader = null;
            }
            vwIntraDayVeri.FocusedRowChanged -= new FocusedRowChangedEventHandler(vwIntraDayVeri_FocusedRowChanged);
            vwIntraDayVeri.CellValueChanged -= new CellValueChangedEventHandler(vwIntraDayVeri_CellValueChanged);
            vwIntraDayVeri = null;
            IntraDayVerifi = null;
            CrudState = null;
            ExcelFileName = null;
            lcXmlFileName = null;
            cUserState = null;
            cExch = null;
            Roles = null;
            // Clear empties the list in place, and that list may be the same instance the grid was
            // bound to.
            if (_IntraDayVerifiModi != null)
            {
                _IntraDayVerifiModi.Clear();
                _IntraDayVerifiModi = null;
            }
            lstRegionalHead = null;
            lstRMCHead = null;
            lstCEOHead = null;
            lstStockHead = null;
            lstApprovedRejected = null;
            app = null;
            dxWindow = null;
            BankDetails = null;
            BankNEFT = null;
            _NarrationMaster = null;
            _IntraDayVerifi = null;
            pymentImport = null;

            CRUDD = null;
            // The grid handler is detached and its columns and source cleared before the field is
            // released.
            grdIntraDayVeri.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdIntraDayVeri_CurrentItemChanged);
            grdIntraDayVeri.Columns.Clear();
            grdIntraDayVeri.ItemsSource = null;
            grdIntraDayVeri = null;
            nSelect = null;
            cClientCode = null;
            cClientName = null;
            CBRCODE = null;
            NAMOUNTREQ = null;
            CSTATUS = null;
            CREGIONHEAD = null;
            CRMCHEAD = null;
            CSTOCKHEAD = null;
            CCEOHEAD = null;
            REQUESTEDBY = null;
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        #endregion


    }
    #endregion
}
