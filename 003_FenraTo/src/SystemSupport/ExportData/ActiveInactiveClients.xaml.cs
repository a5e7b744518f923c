/*
 * Exports active and inactive client details as a downloadable zip file. On construction, the
 * screen loads the exchange list from the service and keeps only entries whose OPERATION is "N"
 * for the exchange combo box. An export first fetches a list of strings from the service. If that
 * list is not empty, it asks the service to build a zip from the list, then offers a save dialog
 * and downloads the zip through the download engine. Every call goes through the single mClient
 * field, which is replaced by a new client before each request, and each completed handler
 * unsubscribes itself from whatever client the field currently holds.
 */
using System.Collections.Generic;
using System.Linq;

namespace FenraTo.SystemSupport.ExportData
{
    #region Using
    using System;
    using System.Windows;
    using System.Windows.Controls;
    using AppControls;
    using FenraTo.SystemSupportProxy;
    #endregion

    /// <summary>
    /// Interaction logic for ActiveInactiveClients.xaml
    /// </summary>
    public partial class ActiveInactiveClients : BaseControl, AppControls.IBaseControl
    {
        /// <summary>
        /// Always points to the most recently created client. The exchange load, the export fetch
        /// and the zip request each overwrite it.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        FenraTo.DownloadEngine DownloadEngine = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        #region Constrtor
        public ActiveInactiveClients()
        {
            this.InitializeComponent();
            // Starts the asynchronous exchange load before the action control and the shortcuts
            // are wired.
            getExchange();
            _CurrActionControl = ActControl;
            ActionControl();
            ShortCutBind();
        }

        public void ActionControl()
        {
            this.ActControl.ExportFunc = new Func<bool>(Export_Click);
            ActControl.InfoFunc = new Func<bool>(Info_Click);
        }

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            // The list is dropped once the grid is filled, so this method can run only once per
            // instance.
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Sets the busy state and starts the first of the two service calls that make up an
        /// export.
        /// </summary>
        private bool Export_Click()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getActInactClientCompleted += new EventHandler<getActInactClientCompletedEventArgs>(mClient_getActInactClientCompleted);
            mClient.getActInactClientAsync();
            return true;
        }

        public void getExchange()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getExchForActInActCompleted += new EventHandler<getExchForActInActCompletedEventArgs>(mClient_getExchForActInActCompleted);
            mClient.getExchForActInActAsync();
        }

        /// <summary>
        /// Clears the busy state before checking for errors. If the fetch fails or returns an empty
        /// list, no zip is requested and no further message is shown. A non-empty list is passed as
        /// it stands to the zip request.
        /// </summary>
        private void mClient_getActInactClientCompleted(object sender, getActInactClientCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getActInactClientCompleted -= new System.EventHandler<getActInactClientCompletedEventArgs>(mClient_getActInactClientCompleted);
            List<string> lstExports = new List<string>();
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<string>>(e.Result, out lstExports, true))
            {
                if (lstExports.Count > 0)
                {
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.CreateZipForActInactCompleted += new EventHandler<CreateZipForActInactCompletedEventArgs>(mClient_CreateZipForActInactCompleted);
                    mClient.CreateZipForActInactAsync(lstExports);
                }
            }
            lstExports = null;
        }

        private void mClient_CreateZipForActInactCompleted(object sender, CreateZipForActInactCompletedEventArgs e)
        {
            mClient.CreateZipForActInactCompleted -= new EventHandler<CreateZipForActInactCompletedEventArgs>(mClient_CreateZipForActInactCompleted);
            // The busy state is cleared only on success, and the suggested name is e.Result plus
            // ".zip".
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                IsLoading = false;
                ErrorWindow.Result rslt = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                try
                {
                    this.DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    string fileName = e.Result + ".zip";

                    SaveFileDialog fileDialog = new SaveFileDialog();
                    fileDialog.DefaultFileName = fileName;
                    var dialogResult = fileDialog.ShowDialog();
                    if (dialogResult == true)
                    {
                        // The stream is opened from the dialog before the download starts, so the
                        // engine writes into the file the user chose. If the dialog is cancelled,
                        // nothing is written.
                        this.DownloadEngine.fileStream = fileDialog.OpenFile();
                        this.DownloadEngine.fileDialog = fileDialog;
                        this.DownloadEngine.DownloadFile(fileName, fileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            // Unsubscribes first, so a reused engine instance cannot fire this handler twice.
            this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            IsLoading = false;
            ErrorWindow.Result rslt = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
            if (rslt == ErrorWindow.Result.OK)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Clears the busy state and, on success, keeps only the exchanges whose OPERATION is "N".
        /// The combo box both shows and returns EXCHCODE and starts on the first match. If no entry
        /// matches, the combo box is left unbound.
        /// </summary>
        private void mClient_getExchForActInActCompleted(object sender, getExchForActInActCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getExchForActInActCompleted -= new System.EventHandler<getExchForActInActCompletedEventArgs>(mClient_getExchForActInActCompleted);
            List<Model.ExchSpanMarginSC> lstModelData = new List<Model.ExchSpanMarginSC>();
            List<Model.ExchSpanMarginSC> tempData = new List<Model.ExchSpanMarginSC>();
            if (DeCompressor.ErrorHandle(e.Error, "")
                && DeCompressor.Execute<List<Model.ExchSpanMarginSC>>(e.Result, out tempData, true))
            {
                lstModelData = tempData.Where(x => x.OPERATION == "N").ToList();
                if (lstModelData.Count > 0)
                {
                    cboExchange.ItemsSource = lstModelData;
                    cboExchange.DisplayMember = "EXCHCODE";
                    cboExchange.ValueMember = "EXCHCODE";
                    cboExchange.Text = lstModelData[0].EXCHCODE;
                }
            }
            lstModelData = null;
            tempData = null;
        }
        #endregion

        #region Cleanup and Memory Management

        public string GetTitle()
        {
            return "Active-Inactive Client Details";
        }

        public Control DefaultFocusableControl
        {
            get { return cboExchange; }
        }

        /// <summary>
        /// Aborts the current client and removes all three handlers from it. Clients that an
        /// earlier request has already replaced are no longer reachable from the field.
        /// </summary>
        public void Dispose()
        {
            _CurrActionControl = null;
            DataContext = null;
            Content = null;
            MainLayout = null;
            if (mClient != null)
            {
                this.mClient.Abort();
                mClient.getActInactClientCompleted -= new System.EventHandler<getActInactClientCompletedEventArgs>(mClient_getActInactClientCompleted);
                mClient.CreateZipForActInactCompleted -= new EventHandler<CreateZipForActInactCompletedEventArgs>(mClient_CreateZipForActInactCompleted);
                mClient.getExchForActInActCompleted -= new System.EventHandler<getExchForActInActCompletedEventArgs>(mClient_getExchForActInActCompleted);
                mClient = null;
            }
            if (this.DownloadEngine != null)
            {
                this.DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                this.DownloadEngine = null;
            }
            cboExchange = null;
            ActControl = null;
        }
        #endregion
    }
}
