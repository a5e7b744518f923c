/*
 * Sets up a financial export screen in which the user picks a start date, an end date and an
 * option from a drop-down, then triggers the export from an action control. The export button
 * calls bind, which asks the system support service to produce the export asynchronously. When the
 * service replies, the completed handler offers a save dialog named after the returned result and
 * hands the chosen file to a download engine. The engine's completion callback then offers to
 * unzip and open the file. Dispose aborts any pending service client and drops its handler and its
 * control references.
 */
namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for DalbedorAPI.xaml
    /// </summary>
    /// 
    #region Using

    using System;
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;
    using AppControls;
    using FenraTo.SystemSupportProxy;
    using System.Globalization;

    #endregion

    public partial class DalbedorAPI : BaseControl, AppControls.IBaseControl
    {
        #region Variables

        FenraTo.App app = (FenraTo.App)Application.Current;
        /// <summary>
        /// Holds the service client from the latest bind call; bind replaces it on every export,
        /// and Dispose aborts it.
        /// </summary>
        SystemSupportServiceClient sobj = null;
        List<tbllds> lstShortcutInfo = null;

        //Download variables
        FenraTo.DownloadEngine DownloadEngine = null;
        /// <summary>
        /// Kept in a field only so Dispose can release it after the download engine has been given
        /// the dialog.
        /// </summary>
        SaveFileDialog fileDialog = null;
        string FileName = string.Empty;
        string Option = string.Empty;

        #endregion

        #region Constructor

        public DalbedorAPI()
        {
            this.InitializeComponent();
            ActionFunction();
            ShortCutBind();
            _CurrActionControl = btnBasic;
            // For this exact licence value, index 1 is removed twice, so the drop-down loses what
            // were originally its second and third items. For example, items A, B, C, D become A,
            // C, D and then A, D.
            if (app.lcLicVal == "IND-000001")
            {
                cbDrop.Items.RemoveAt(1);
                cbDrop.Items.RemoveAt(1);
            }

            // ParseExact requires the company dates to be exactly day/month/four-digit-year, so
            // "01/04/2023" parses, but any other layout throws here and the screen is never built.
            dtStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with the single Alt + T export entry; the list stays in the
        /// field until Dispose clears it.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion

        #region Methods

        /// <summary>
        /// Runs when the action control's export is triggered. Convert.ToDateTime turns a null
        /// EditValue into DateTime.MinValue rather than throwing. SelectedItemValue is read with
        /// ToString, so there must be a selection when export runs.
        /// </summary>
        public bool bind()
        {
            DateTime dtStartDate1 = Convert.ToDateTime(dtStartDate.EditValue);
            DateTime dtEndDate1 = Convert.ToDateTime(dtEndDate.EditValue);
            Option = cbDrop.SelectedItemValue.ToString();

            sobj = ServiceFactory.CreateSystemSupportClient();
            // A new client is created on each call, so each export subscribes its own handler on
            // its own client.
            sobj.ServiceGetdatEdelwiseCompleted += new EventHandler<ServiceGetdatEdelwiseCompletedEventArgs>(sobj_ServiceGetdatEdelwiseCompleted);
            sobj.ServiceGetdatEdelwiseAsync(dtStartDate1, dtEndDate1, Option);
            // The busy state set here is cleared at the end of the completed handler.
            IsLoading = true;
            return true;
        }

        public void ActionFunction()
        {
            // Both delegates return bool to match the action control's Func<bool> slots; the info
            // action always reports true.
            this.btnBasic.ExportFunc = () => { return bind(); };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Raised by the download engine once the file has been written. Declining the message
        /// leaves the downloaded file unopened.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result rslt = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
            if (rslt == ErrorWindow.Result.OK)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        /// <summary>
        /// Runs when the service reply arrives. The confirmation appears before the save dialog,
        /// and e.Result becomes the base of the suggested file name, so a result of "Export1"
        /// suggests "Export1.zip".
        /// </summary>
        void sobj_ServiceGetdatEdelwiseCompleted(object sender, ServiceGetdatEdelwiseCompletedEventArgs e)
        {
            ErrorWindow.Result rslt = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
            try
            {
                this.DownloadEngine = new DownloadEngine();
                this.DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                FileName = e.Result + ".zip";

                fileDialog = new SaveFileDialog();
                fileDialog.DefaultFileName = FileName;
                var dialogResult = fileDialog.ShowDialog();
                if (dialogResult == true)
                {
                    // The stream is opened from the dialog before the engine starts, so the engine
                    // writes into the location the user chose. If the dialog is cancelled, nothing
                    // is downloaded.
                    this.DownloadEngine.fileStream = fileDialog.OpenFile();
                    this.DownloadEngine.fileDialog = fileDialog;
                    this.DownloadEngine.DownloadFile(FileName, fileDialog.FileName);
                    StartLoadingPanel("Downloading Files..");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error");
            }
            // Runs whether the dialog was accepted, cancelled or threw, so the busy state always
            // ends here.
            IsLoading = false;
        }

        #endregion

        #region Memory and Clean-up

        public string GetTitle()
        {
            return "Financial Export";
        }

        public Control DefaultFocusableControl
        {
            get { return dtStartDate; }
        }

        /// <summary>
        /// Uses -= with a new delegate, which still removes the earlier handler because delegates
        /// compare equal by target and method. Abort runs first so no late reply reaches the
        /// handler.
        /// </summary>
        public void Dispose()
        {
            #region service

            if (sobj != null)
            {
                this.sobj.Abort();
                sobj.ServiceGetdatEdelwiseCompleted -= new EventHandler<ServiceGetdatEdelwiseCompletedEventArgs>(sobj_ServiceGetdatEdelwiseCompleted);
                sobj = null;
            }
            #endregion

            #region List
            if (lstShortcutInfo != null)
            {
                lstShortcutInfo = null;
            }
            #endregion

            #region Strings
            if (FileName != null)
                FileName = null;
            if (Option != null)
                Option = null;
            #endregion

            #region Controls

            if (cbDrop != null)
            {
                cbDrop.ItemsSource = null;
            }
            #endregion

            #region Download Engine

            if (this.DownloadEngine != null)
            {
                this.DownloadEngine = null;
            }

            if (fileDialog != null)
            {
                this.fileDialog = null;
            }

            #endregion

            #region Controls clearance and nullifying
            // Clearing the named elements after the handlers and client lets the control tree be
            // released; any later call into bind would fail on these nulls.
            LayoutRoot = null;
            lytgDate = null;
            lblDateFrom = null;
            dtStartDate = null;
            lblendDate = null;
            dtEndDate = null;
            lblDrop = null;
            cbDrop = null;
            lblAction = null;
            btnBasic = null;
            _CurrActionControl = null;
            Content = null;
            DataContext = null;
            #endregion
        }

        #endregion
    }
}
