/*
 * Uploads a chosen file to a server handler and then asks the import service to process it as
 * payment requests, showing accepted and rejected rows in two grids. At construction it fetches a
 * default file path and the user's import permission through the addon service, and wires the
 * toolbar's import, export, info and sample-file actions to local methods. Import runs in two
 * stages that share the pending fields: ImportClick starts the upload and records what the request
 * needs, and the total-upload-completed handler then sends the import request, whose reply fills
 * the grids. Export writes whichever grids hold data to Excel.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using DevExpress.Xpf.Grid;
using ImpMod = FenraTo.ImportProxy;
using AddMod = FenraTo.AddonProxy;
using MasMod = FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using System.IO;
using System.Windows.Resources;
using SolvoRa;
using System.Diagnostics;
using P = Model;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Controls;


namespace FenraTo.Import
{
    /// <summary>
    /// Interaction logic for PaymentReqImport.xaml
    /// </summary>
    public partial class PaymentReqImport : BaseControl, IBaseControl
    {
        /// <summary>
        /// Short file name returned by UploadFile; it is sent to the import service as the first
        /// argument of the request.
        /// </summary>
        private string lcVarFile = string.Empty;
        /// <summary>
        /// Upload queue reused for every import; UploadFile clears its items before adding the new
        /// file.
        /// </summary>
        private UploadControl UploadVar = new UploadControl();
        private ImpMod.ImportServiceClient loWebSrv = null;
        private AddMod.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Default path from getExchfilename; when it names an existing file, ImportClick skips the
        /// file dialog and imports that file.
        /// </summary>
        private string lcFilePathName = string.Empty;
        /// <summary>
        /// Set by ImportClick once the file is queued and cleared by the upload-error or
        /// total-completed handler before anything else, so each queued upload leads to at most one
        /// import request.
        /// </summary>
        private bool lbImportPending = false;
        /// <summary>
        /// Ignore flag captured at click time, 1 when the checkbox was checked and 0 otherwise.
        /// </summary>
        private int lnPendingIgnorepay = 0;
        /// <summary>
        /// Full local path of the chosen file, sent alongside the short name.
        /// </summary>
        private string lcPendingFileName = string.Empty;
        
        public PaymentReqImport()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            this.navCrud.ShowSampleFile = true;
            ButtonFuncCall();
            // CheckRole creates the addon client here because mOptionHistory is still null; the
            // role reply decides whether Import stays enabled.
            CheckRole();

            // A fresh addon client is assigned here, so from now on the field refers to this
            // client rather than the one CheckRole used.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getExchfilenameCompleted += new EventHandler<AddMod.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
            // The reply arrives asynchronously into lcFilePathName, so an Import click made before
            // it arrives falls back to the file dialog.
            mOptionHistory.getExchfilenameAsync("", DateTime.Now, "Payment Request", "", "", "", 0, null);
        }
        private void basicButtons1_ImportClick(object sender, BasicButtonArgs e)
        {
            ImportClick();
        }
        void mOptionHistory_getExchfilenameCompleted(object sender, AddMod.getExchfilenameCompletedEventArgs e)
        {
            // The handler detaches itself so only one reply is handled for this request.
            mOptionHistory.getExchfilenameCompleted -= new EventHandler<AddMod.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
            if (e.Error == null)
            {
                // On error the path stays empty and ImportClick shows the dialog.
                lcFilePathName = e.Result;
            }

        }
        #region Web Service for Payment Request Import
        private void loWebSrv_PaymentReqImportCompleted(object sender, ImpMod.PaymentReqImportCompletedEventArgs e)
        {
            try
            {
                // Detached so this handler runs once for the client that sent the request.
                loWebSrv.PaymentReqImportCompleted -= new EventHandler<ImpMod.PaymentReqImportCompletedEventArgs>(loWebSrv_PaymentReqImportCompleted);
                // Import and the checkbox are re-enabled whatever the outcome, undoing the lock
                // set in ImportClick.
                this.navCrud.EnableButton(ButtonType.Import, true);
                EnableDisable(true);

                List<P.ListContainer> loContainer = new List<P.ListContainer>();
                List<P.PaymentReqImportSC> mlListOk = new List<P.PaymentReqImportSC>();
                List<P.PaymentReqImportSC> mlListFail = new List<P.PaymentReqImportSC>();

                // Both checks must pass: no service error, and the compressed result unpacks into
                // a container list.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<P.ListContainer>>(e.Result, out loContainer, true, "", ""))
                {
                    // The container is read by position: item 0 holds rows that imported and item
                    // 1 rows that failed; a list with fewer than two items throws and lands in the
                    // catch below.
                    mlListOk = DeCompressor.Execute<List<P.PaymentReqImportSC>>(loContainer[0].ListItem, "");
                    mlListFail = DeCompressor.Execute<List<P.PaymentReqImportSC>>(loContainer[1].ListItem, "");
                    
                    grdPaymentReq.ItemsSource = mlListOk;
                    grdPayReqFail.ItemsSource = mlListFail;

                    MessageHelper.Show("Payment Request Import Uploaded Successfully", "Import");
                }
                else
                {
                    MessageHelper.Show("Payment Request Import not Uploaded", "Import");
                }
                // The loading indicator ends here on both the success and the not-uploaded paths.
                this.IsLoading = false;

            }
            catch (Exception loEx)
            {
                EnableDisable(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        void mOptionHistory_GetRolesDetailsCompleted(object sender, AddMod.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<AddMod.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            // An error is shown to the user; otherwise the first element of a non-empty result,
            // converted with Convert.ToBoolean, decides whether Import is enabled, and a null or
            // empty result leaves the button as it is.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null)
                if (e.Result.Count > 0)
                    this.navCrud.EnableButton(ButtonType.Import, Convert.ToBoolean(e.Result[0]));
        }
        #endregion

        #region UI Utilities
        /// <summary>
        /// Only the ignore checkbox is toggled here; callers handle the Import button separately.
        /// </summary>
        private void EnableDisable(bool p_Opt)
        {
            this.nchkIgnorepay.IsEnabled = p_Opt;
        }
        #endregion

        #region Import Click
        private void ImportClick()
        {
            try
            {
                var loOpenFileDialog = new Microsoft.Win32.OpenFileDialog();
                loOpenFileDialog.Filter = "(*.*)|*.*";
                loOpenFileDialog.Multiselect = false;

                bool lbProceed = true;
                // The dialog opens only when there is no usable default path; cancelling it ends
                // the click with nothing uploaded.
                if (string.IsNullOrWhiteSpace(lcFilePathName) || !File.Exists(lcFilePathName))
                {
                    lbProceed = loOpenFileDialog.ShowDialog() == true;
                }

                if (lbProceed)
                {
                    // A valid default path is placed in the dialog's FileName so the code below
                    // reads one source for the path in both cases.
                    if (!string.IsNullOrWhiteSpace(lcFilePathName) && File.Exists(lcFilePathName))
                        loOpenFileDialog.FileName = lcFilePathName;

                    // UploadFile starts the upload and returns the short name, or null if opening
                    // or queuing the file threw.
                    lcVarFile = this.UploadFile(new System.IO.FileInfo(loOpenFileDialog.FileName), loOpenFileDialog.FileName, UploadVar);

                    // An empty name means the upload never started, so Import is re-enabled and no
                    // request is queued.
                    if (string.IsNullOrWhiteSpace(lcVarFile))
                    {
                        MessageHelper.Show("File Name cannot be Left Empty");
                        this.navCrud.EnableButton(ButtonType.Import, true);
                        return;
                    }

                    EnableDisable(false);
                    this.navCrud.EnableButton(ButtonType.Import, false);

                    DateTime ldtDatetime = DateTime.Today;
                    int lnIgnorepay = 0;

                    // IsChecked is a nullable bool; only an explicit true maps to 1, so an
                    // unchecked or indeterminate box sends 0.
                    if (nchkIgnorepay.IsChecked == true)
                    {
                        lnIgnorepay = 1;
                    }

                    // The request values are stashed only when the queue holds the file; the
                    // total-completed handler reads them.
                    if (UploadVar.Items.Count > 0)
                    {
                        this.IsLoading = true;
                        grdPaymentReq.ItemsSource = null;
                        // The service call starts once the upload has completed.
                        lnPendingIgnorepay = lnIgnorepay;
                        lcPendingFileName = loOpenFileDialog.FileName;
                        lbImportPending = true;
                    }
                }
            }
            catch (Exception loEx)
            {
                // The loading indicator is reset so a failed click does not leave the screen busy.
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion

        #region Export Form
        public void ExportClick()
        {
            try
            {
                string lcFillter = string.Empty;

                // The filter line reflects the checkbox. For example, checked with financial year
                // Y, the header becomes "Payment Request Import for the Financial Year : Y | Mark
                // all Pending Payment Request as Redundant : Yes ".
                if (nchkIgnorepay.IsChecked == true)
                {
                    lcFillter = " Mark all Pending Payment Request as Redundant : Yes ";
                }
                else
                {
                    lcFillter = "Mark all Pending Payment Request as Redundant : No ";
                }
                List<GridControl> loGrdCtrl = new List<GridControl>();
                List<String> lstHeader = new List<string>();

                // Only grids that have been bound are exported, each paired with its sheet header
                // in the same order; before any import both are skipped.
                if (grdPaymentReq.ItemsSource != null)
                {
                    loGrdCtrl.Add(grdPaymentReq);
                    lstHeader.Add("PayReq");
                }
                if (grdPayReqFail.ItemsSource != null)
                {
                    loGrdCtrl.Add(grdPayReqFail);
                    lstHeader.Add("PayReqFail");
                }

                string vmHeaderText = string.Format("Payment Request Import for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                // string.Format with no arguments returns the text unchanged here because neither
                // filter text contains braces.
                vmHeaderText += string.Format(lcFillter);

                TalteTra.ExportToExcel.ExportDataGrids(loGrdCtrl, "PayReqImp", lstHeader, vmHeaderText, CurrentCompany.Telnofen, "cClientname|cusernotes", "Cyan|Yellow", AppResources.XLVersion, 0);

                #region Option History
                // Records the Excel action in option history on a new addon client, which replaces
                // the client the field held before.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("System Support", "Import Data File - Payment Request Import - Excel Click", 2335, null);
                #endregion
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        #endregion


        #region Private Methods
        /// <summary>
        /// The navigation bar calls these delegates; each runs its action and returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            //...Import Function
            navCrud.ImportFunc = (() =>
            {
                ImportClick();
                return true;
            });
            //...Export Function
            navCrud.ExportToExcelFunc = (() =>
            {
                ExportClick();
                return true;
            });
            //...Info Function
            navCrud.InfoFunc = (() =>
            {
                InfoClick();
                return true;
            });
            //... Sample File
            navCrud.SampleFileFunc = (() =>
            {
                CommandSampleFile();
                return true;
            });
        }
        private bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Requests the tab-delimited sample file for this import, passing the control itself
            // as an argument.
            mOptionHistory.getSampleFilesAsync("SysSupport-Import Data-Payment Request", "Tab Delimited", this, null);
            return true;
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        private void ShortCutBind()
        {
            List<tbllds> loTblDs = new List<tbllds>();
            // STr4 carries the same role key, PAYREQUESTIMPORT, that CheckRole sends.
            loTblDs.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "PAYREQUESTIMPORT" });
            loTblDs.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(loTblDs, true);
        }

        private void CheckRole()
        {
            if (mOptionHistory == null) mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Subscribed before the call so the reply has a handler when it arrives.
            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<AddMod.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("PAYREQUESTIMPORT", "", "", null);
        }

        #endregion
        #region Upload Fuctions
        public string UploadFile(System.IO.FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                // Clearing first keeps one file in the queue per import, which the Items.Count
                // checks elsewhere rely on.
                UploadProgressBar.Items.Clear();

                // Import stays disabled during the upload; the total-completed handler or the
                // error path turns it back on.
                this.navCrud.EnableButton(ButtonType.Import, false);

                Stream FileStram = null;
                // The open stream is handed to the upload item and not closed in this method.
                FileStram = vFileInfo.OpenRead();

                UploadProgressBar.Items.Add(new ItemInfo(vFileInfo.Name, FileStram));
                // The handler address comes from the app's service URL by replacing
                // "/service1.svc" with "/Handler/ImportHairCut.ashx"; a URL without that segment
                // is used unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)App.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                UploadProgressBar.StartUpload();

                // Returns the short name without a directory, which ImportClick stores in
                // lcVarFile.
                return vFileInfo.Name;
            }
            catch (Exception loEx)
            {
                // Any failure returns null, which ImportClick treats as an empty file name.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Pending state is undone only if an import was queued, so the controls come back; the
            // error message is shown either way.
            if (lbImportPending)
            {
                lbImportPending = false;
                this.IsLoading = false;
                this.navCrud.EnableButton(ButtonType.Import, true);
                EnableDisable(true);
            }
            MessageHelper.Show(e.Message);
        }
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Forwards each finished file to subscribers of UploadedSuccessfully; exceptions
                // they throw are logged rather than propagated.
                if (UploadedSuccessfully != null)
                {
                    UploadedSuccessfully(sender, e);
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Re-enables Import once the upload finishes, provided an item was queued. A pending
        /// import request is sent to the server from here.
        /// </summary>
        void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                // With an item queued, Import is re-enabled, then disabled again at once if a
                // request is pending, so it stays off until the service reply arrives.
                if (UploadVar.Items.Count > 0)
                {
                    this.navCrud.EnableButton(ButtonType.Import, true);
                }
                if (lbImportPending)
                {
                    lbImportPending = false;
                    this.navCrud.EnableButton(ButtonType.Import, false);
                    // A new import client is created for each request; its completion handler
                    // re-enables the controls.
                    loWebSrv = ServiceFactory.CreateImportClient();
                    loWebSrv.PaymentReqImportCompleted += new EventHandler<ImpMod.PaymentReqImportCompletedEventArgs>(loWebSrv_PaymentReqImportCompleted);
                    // Sends the uploaded short name, the 0/1 ignore flag and the full local path
                    // captured at click time.
                    loWebSrv.PaymentReqImportAsync(lcVarFile, lnPendingIgnorepay, lcPendingFileName, null);
                }
            }
            catch (Exception loEx)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Interface
        public string GetTitle()
        {
            return "Payment Request Import";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return nchkIgnorepay; }
        }
        #endregion
        #region Dispose
        public void Dispose()
        {
            // The import client is aborted before its handler is removed, so a reply still in
            // flight is not processed after disposal.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.PaymentReqImportCompleted -= new EventHandler<ImpMod.PaymentReqImportCompletedEventArgs>(loWebSrv_PaymentReqImportCompleted);
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.getExchfilenameCompleted -= new EventHandler<AddMod.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<AddMod.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                // The addon client is aborted and set to null after its handlers are detached.
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // References to fields and XAML-named elements are dropped; the control is not meant
            // to be used after this call.
            lcFilePathName = null;
            loWebSrv = null;
            lcVarFile = null;
            UploadVar = null;
            UploadedSuccessfully = null;
            grdPaymentReq.ItemsSource = null;
            grdPaymentReq = null;
            grdPayReqFail.ItemsSource = null;
            grdPayReqFail = null;
            grvwPaymentReq = null; 
            grvwPayReqFail = null; 
            Col1 = null;
            Col10 = null;
            Col11 = null;
            Col12 = null;
            Col13 = null;
            Col14 = null;
            Col15 = null;
            Col16 = null;
            Col17 = null;
            Col18 = null;
            Col19 = null;
            Col2 = null; 
            Col20 = null;
            Col21 = null;
            Col22 = null;
            Col23 = null;
            Col24 = null;
            Col25 = null;
            Col26 = null;
            Col27 = null;
            Col3 = null;
            Col4 = null;
            Col5 = null; 
            Col6 = null;
            Col7 = null;
            Col8 = null;
            Col9 = null;
            layoutItems = null;
            layoutTop = null;
            lblMarlAllRequest = null;
            lyoutGridBottom = null;
            lyoutGridMiddle = null;
            navCrud = null;
            nchkIgnorepay = null; 
        }
        #endregion
    }
}
