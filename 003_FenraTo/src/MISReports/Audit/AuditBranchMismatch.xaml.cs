/*
 * Loads branch-code mismatch records from the reports service into a grid, lets the user export
 * the grid to Excel, and saves the loaded records. To save, it compresses the list, uploads it as
 * a file, then sends the uploaded file's name to the save call. The toolbar actions are wired to
 * the Refresh, Excel, Save and Info handlers. Validate follows a role lookup whose result is kept
 * in lOptionEnable. Each async call subscribes its handler before the call and detaches it in the
 * completion. Save uploads lstAuditBr, which only the load completion fills, so a refresh must
 * come first. Dispose aborts open clients, detaches handlers and empties the grid and layout.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.Collections.Generic;
using DevExpress.Xpf.Controls;
using TalteTra;
using FenraTo.LDErrorWriter;
using System.Reflection;
using Model;

namespace FenraTo.MISReports.Audit
{
    public partial class AuditBranchMismatch : BaseControl, IBaseControl
    {
        App app = (App)Application.Current;
        public AuditBranchMismatch()
        {
            InitializeComponent();
            // ActControl exists only after InitializeComponent, so this assignment and the button
            // calls below must follow it.
            _CurrActionControl = this.ActControl;
            ActionControl();
            ShortCutBind();
            gridColumnGenerator();
            // Info and Validate start disabled. The load completion enables Info, and the role
            // result decides Validate.
            ActControl.EnableButton(ButtonType.Info, false);
            ActControl.EnableButton(ButtonType.Validate, false);
            // This constructor does not load data, so the grid stays empty until Refresh is used.
            CheckRole();
        }


        public AuditBranchMismatch(Boolean isBranchCodeChange)
        {
            // With false, InitializeComponent is never called, so the named controls stay null and
            // Dispose skips them. With true, the grid loads at once and no role check
            // runs, so Validate stays disabled.
            if (isBranchCodeChange)
            {
                InitializeComponent();
                _CurrActionControl = this.ActControl;
                ActionControl();
                ShortCutBind();
                gridColumnGenerator();
                ActControl.EnableButton(ButtonType.Info, false);
                ActControl.EnableButton(ButtonType.Validate, false);
                Refresh_Click();
            }
        }

        /// <summary>
        /// Shared by CheckRole and Excel_Click. Each call replaces the client held here, and
        /// Dispose aborts whichever one is current.
        /// </summary>
        AddonProxy.AddonServiceClient _AddonProxy = null;
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            // The result arrives in _AddonProxy_GetRolesDetailsCompleted, which sets Validate and
            // lOptionEnable.
            _AddonProxy.GetRolesDetailsAsync("AUDITBRCODEMISMATCH", "", "");
        }

        /// <summary>
        /// Keeps the role result so each load completion can reapply it to Validate. It stays false
        /// until a role result arrives.
        /// </summary>
        Boolean lOptionEnable = false;
        void _AddonProxy_GetRolesDetailsCompleted(object sender, AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching first makes this handler run once for this subscription.
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error == null && e.Result != null)
            {
                // Only the first entry is read and converted to a Boolean. An error, a null result
                // or an empty result leaves lOptionEnable false and shows no message.
                if (e.Result.Count > 0)
                {
                    lOptionEnable = Convert.ToBoolean(e.Result[0]);
                    ActControl.EnableButton(ButtonType.Validate, Convert.ToBoolean(e.Result[0]));
                    if(!lOptionEnable)
                    {
                        AppControls.MessageHelper.Show("User has not rights to access this option", "Message");
                    }
                }

            }
        }

        #region ActionControl

        public void ActionControl()
        {
            // Each bound handler returns true, whatever its outcome.
            ActControl.RefreshFunc = Refresh_Click;
            ActControl.ExportToExcelFunc = Excel_Click;
            ActControl.SaveFunc = Save_Click;
            ActControl.InfoFunc = Info_Click;
        }
        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }
        #endregion

        #region shortcut
        List<tbllds> lstShortcutInfo = null;
        private void ShortCutBind()
        {
            // The rows are handed to ShortcutKeyInfo and the field is then set back to null, so
            // Dispose finds nothing here to clear.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "AUDITBRCODEMISMATCH" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
         }
        #endregion

        #region Save

        /// <summary>
        /// Holds the uploader of the latest save. Dispose detaches its handlers and disposes it.
        /// </summary>
        Uploader objUploader = null;

        /// <summary>
        /// Save the Records
        /// </summary>
        /// <returns></returns>
        private bool Save_Click()
        {

            try
            {
                // Answering No does nothing and still returns true.
                ErrorWindow.Result result = AppControls.MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                if (result == ErrorWindow.Result.Yes)
                {
                    // lstAuditBr is the list the grid was bound to, so only data from a finished
                    // load can be saved.
                    if (lstAuditBr != null && lstAuditBr.Count > 0)
                    {
                        // The save service is not called here. It is called from
                        // objUploader_FileUploadCompleted once the upload finishes.
                        byte[] uploaddata = DeCompressor.ExecuteCompressInByte(lstAuditBr);
                        // A fresh GUID gives each upload a unique name of the form
                        // BrMisMatch_<guid>.txt.
                        String fileName = "BrMisMatch_" + System.Guid.NewGuid().ToString();
                        fileName = fileName + ".txt";
                        objUploader = new Uploader(fileName, uploaddata);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                    else
                    {

                        IsLoading = false;
                        AppControls.MessageHelper.Show("Brokerage information does not exist to Save");
                    }
                }
            }
            catch (Exception ex)
            {
                // Exceptions are only logged, and the method still returns true.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
            return true;
        }

        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                // This replaces the client in mClient, which Dispose aborts.
                mClient = ServiceFactory.CreateMISReportsClient();
                mClient.SaveAuditBranchCompleted += new EventHandler<MISReportProxy.SaveAuditBranchCompletedEventArgs>(mClient_SaveAuditBranchCompleted);

                IsLoading = true;
                // The save call receives the uploaded item's name, not the record data.
                string retStr = e.ItemInfo.Name;
                mClient.SaveAuditBranchAsync(retStr);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            // No save call follows a failed upload.
            AppControls.MessageHelper.Show(e.Message);
        }

        #endregion

        #region ExportToExcel
        private bool Excel_Click()
        {
            // The loading flag is cleared at the end on both branches.
            IsLoading = true;
            if (grConAuditBr.ItemsSource != null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                // Records the export through a new add-on client that replaces _AddonProxy. No
                // completion handler is attached for this call.
                _AddonProxy.OptionHistoryAsync("MIS-Reports", "Audit User Changes - Audit Branch Code Mismatch - Excel Click", 2299);
                DevExpress.Xpf.Grid.GridControl XLGridClient = grConAuditBr;
                // The name carries today's date in ddMMyyyy form, so exports made on the same day
                // get the same name.
                lcfilename = "AuditBrMismatch" + DateTime.Today.ToString("ddMMyyyy");
                header = "Audit Branch Mismatch Details For Financial Year " + CurrentCompany.FinancialYear;
                lcStr = ExportToExcel.ExportDataGrid(XLGridClient, lcfilename, "AuditBrMismatch", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                // A message appears only when the export returns non-blank text.
                if (!string.IsNullOrWhiteSpace(lcStr)) AppControls.MessageHelper.Show(lcStr, "Export done", "");
                XLGridClient = null; lcfilename = null; header = null; lcStr = null;
            }
            else
                AppControls.MessageHelper.Show("No data Exists");

            IsLoading = false;
            return true;
        }
        #endregion


        #region Refresh
        private bool Refresh_Click()
        {
            // The old rows are cleared first, so a failed load leaves the grid empty rather than
            // stale.
            grConAuditBr.ItemsSource = null;
            // The flipper timer started here is stopped in mClient_getAuditBranchCompleted.
            myFlipper.StartTimer();
            IsLoading = true;
            // Each refresh creates a new client in mClient and subscribes once. The completion
            // detaches the handler.
            mClient = ServiceFactory.CreateMISReportsClient();
            mClient.getAuditBranchCompleted += new EventHandler<MISReportProxy.getAuditBranchCompletedEventArgs>(mClient_getAuditBranchCompleted);
            mClient.getAuditBranchAsync();
            return true;
        }
        #endregion

        #region GrdClmGen
        SearchBox grColumnGen = null;
        string lcfilename = string.Empty;
        string header = string.Empty;
        string lcStr = string.Empty;
        string lcFileHeader = String.Empty;
        string lcFieldNames = String.Empty;
        string lnWidth = String.Empty;
        string lcDataType = String.Empty;
        string lcVisible = String.Empty;
        string lcColSumm = String.Empty;
        public void gridColumnGenerator()
        {
            grColumnGen = new SearchBox();
            // Each pipe-separated string has one entry per column, and position N in every string
            // describes the same column. Adding a column means adding an entry at the same
            // position in all six strings.
            lcFileHeader = "Firm Number|Client Code|Client Name|Wrong Branch|Correct Branch|Table Name";
            lcFieldNames = "CFIRMNUM|CCLIENTCODE|CCLIENTNAME|CWRONGBRANCH|CCORRECTBRANCH|CTABLENAME";
            lnWidth = "100|80|220|100|100|100";
            lcDataType = "C|C|C|C|C|C";
            lcVisible = "Y|Y|Y|Y|Y|Y";
            lcColSumm = "N|N|N|N|N|N";
            // Builds the six columns on grConAuditBr. Dispose later reaches that grid through
            // grColumnGen.GridControl.
            grColumnGen.Generate(lcFileHeader, lcFieldNames, lcVisible, lnWidth, lcDataType, lcColSumm, grConAuditBr, "");
        }
        #endregion

        #region Communication Region
        MISReportProxy.MISReportsServiceClient mClient = null;
        /// <summary>
        /// Filled by the load completion and bound to the grid. Save_Click compresses and uploads
        /// this same list.
        /// </summary>
        List<AuditBrMismatchSC> lstAuditBr = null;

        void mClient_getAuditBranchCompleted(object sender, MISReportProxy.getAuditBranchCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            IsLoading = false;
            mClient.getAuditBranchCompleted -= new EventHandler<MISReportProxy.getAuditBranchCompletedEventArgs>(mClient_getAuditBranchCompleted);
            // Info is enabled after every load completion, even a failed one. If the role result
            // has not arrived yet, Validate gets false here.
            ActControl.EnableButton(ButtonType.Info, true);
            ActControl.EnableButton(ButtonType.Validate, lOptionEnable);
            // Execute is skipped when ErrorHandle returns false, so lstAuditBr stays this empty
            // list and Save then reports there is nothing to save. Otherwise the out parameter
            // replaces the list, and the grid is bound only if Execute returns true.
            lstAuditBr = new List<AuditBrMismatchSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstAuditBr))
                grConAuditBr.ItemsSource = lstAuditBr;
        }

        void mClient_SaveAuditBranchCompleted(object sender, MISReportProxy.SaveAuditBranchCompletedEventArgs e)
        {
            mClient.SaveAuditBranchCompleted -= new EventHandler<MISReportProxy.SaveAuditBranchCompletedEventArgs>(mClient_SaveAuditBranchCompleted);
            IsLoading = false;

            // A false result, like an error, shows no success message.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result)
                    AppControls.MessageHelper.Show("Records Updated Successfully");
            }
        }

        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            return "Audit Branch Mismatch";
        }

        public Control DefaultFocusableControl
        {
            get { return this.ActControl; }
        }

        public void Dispose()
        {
            // Each client is aborted before its handlers are detached, so a pending completion is
            // cut off rather than run against cleared fields.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.SaveAuditBranchCompleted -= new EventHandler<MISReportProxy.SaveAuditBranchCompletedEventArgs>(mClient_SaveAuditBranchCompleted);
                mClient.getAuditBranchCompleted -= new EventHandler<MISReportProxy.getAuditBranchCompletedEventArgs>(mClient_getAuditBranchCompleted);
                mClient = null;
            }

            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }

            // The list is cleared as well as released, because the grid may still reference it
            // until it is emptied below.
            if (lstAuditBr != null)
                lstAuditBr.Clear();
            lstAuditBr = null;

            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
            }
            objUploader = null;

            // Empties the grid the generator built before the grid itself is cleared below.
            if(grColumnGen != null)
            {
                grColumnGen.GridControl.Columns.Clear();
                grColumnGen.GridControl.ItemsSource = null;
                grColumnGen.DataContext = null;
            }
            grColumnGen = null;

            // Releases the export and column-definition strings. They are rebuilt by
            // gridColumnGenerator and Excel_Click.
            lcfilename = header = lcStr = lcFileHeader = lcFieldNames = lnWidth = lcDataType = lcVisible = lcColSumm = null;

            // Summaries, rows and columns are removed before the reference is dropped. The null
            // check covers an instance built with isBranchCodeChange false.
            if(grConAuditBr != null)
            {
                grConAuditBr.DataContext = null;
                grConAuditBr.TotalSummary.Clear();
                grConAuditBr.GroupSummary.Clear();
                grConAuditBr.ItemsSource = null;
                grConAuditBr.Columns.Clear();
            }
            // The layout is emptied and the named fields are cleared after the grid. Layout
            // fields that are already null are skipped.
            vwAuditBr = null;
            grConAuditBr = null;
            if (lytGrpCntl != null)
                lytGrpCntl.Children.Clear();
            lytGrpCntl = null;
            myFlipper = null;
            ActControl = null;
            if (MainLayout != null)
            {
                MainLayout.DataContext = null;
                MainLayout.Children.Clear();
            }
            MainLayout = null;
        }

        #endregion
    }
}
