/*
 * Runs one of four utility screens inside a single control, picked by the caption string the
 * constructor receives: "braddonpart21907", "braddonpart21766", "brAddonUtili1506" and
 * "brAddonUtili1428". The constructor wires the button bar, shows the columns and grids for that
 * caption, and starts an async load of exchange or bank rows into the main grid. The user ticks
 * rows through NSelect and attaches files, which UploadFile streams to a web handler. Import or Ok
 * then sends the rows to the Addon service, and the completion handlers decompress the reply
 * through DeCompressor and rebind a grid. strCaption steers nearly every branch, _ExchCode and
 * _BankData hold the bound rows, and Dispose aborts the service clients, detaches handlers and
 * nulls the fields.
 */
#pragma warning disable 1591

namespace FenraTo.GeneralUtilities
{
    using AppControls;
    using DevExpress.Xpf.Grid;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Interactivity;
    using FenraTo.LDErrorWriter;
    using FenraTo.AddonProxy;
    using FenraTo.MISReportProxy;
    using FenraTo.MainReportProxy;

    /// <summary>
    /// Interaction logic for UnMarkBankRecon.xaml
    /// </summary>
    public partial class UnMarkBankRecon : BaseControl, IBaseControl
    {
        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="UnMarkBankRecon"/> class.
        /// </summary>
        /// <param name="OptionName">Name of the option.</param>
        public UnMarkBankRecon(string OptionName)
        {
            // strCaption has to be set before the calls below, because CrudCall's delegates,
            // SetVisible, GetAllExchanges and ShortCutBind all branch on it.
            strCaption = OptionName;
            this.InitializeComponent();
            // Makes the button bar the base class's current action control before CrudCall assigns
            // its Import, Info and Ok delegates.
            base._CurrActionControl = btnbasic;
            this.CrudCall();
            this.SetVisible();
            // Only starts the async load. The grid fills later, when the matching completion
            // handler runs.
            this.GetAllExchanges();
            this.ShortCutBind();
        }

        #endregion


        #region Scrip Master Creation
        /// <summary>
        /// Raw rows from the getCashBankRegi reply. The completion handler maps them into
        /// _BankData, which is what the grid binds.
        /// </summary>
        private List<getClientlisttable> loBankData;
        /// <summary>
        /// Addon client shared by CheckRole, OK_Click and ImportData. OK_Click and ImportData
        /// replace it with a new client on each call, and Dispose aborts whichever instance is
        /// current.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient loSrv = null;
        FenraTo.MISReportProxy.MISReportsServiceClient proxy = null;
        FenraTo.MainReportProxy.MainReportsServiceClient loWebSrv = null;
        /// <summary>
        /// Supplies Current_Url, which gives both the Addon endpoint in CheckRole and the base of
        /// the upload handler address in UploadFile.
        /// </summary>
        private FenraTo.App app = (FenraTo.App)System.Windows.Application.Current;
        private Microsoft.Win32.OpenFileDialog objDialog = null;
        UploadControl UploadVar2 = null;

        /// <summary>
        /// Values that the select-all boxes write next. Each click flips them, so the first click
        /// sets every row to true and the second sets every row to false.
        /// </summary>
        bool selAllExch = true;
        bool selAllMF = true;

        private int lnRecordcount = 0;
        private string lcSpanInterestOnFile = string.Empty;
        private string strCaption = string.Empty;
        private string strBenDpID = string.Empty;
        private string lcFileName = string.Empty;
        private string FocusTab = string.Empty;
        private string Roles = string.Empty;
        private string tcExchCode = string.Empty;
        private string tcBookType = string.Empty;
        private string strFileName = string.Empty;
        private string strPerFile = string.Empty;
        private string BankName = string.Empty;
        private string strSegmnt = string.Empty;
        /// <summary>
        /// Rows for the exchange option and for the two CALTATRA grids. _BankData holds the rows
        /// for the two bank options.
        /// </summary>
        private List<UnMarkBankReconData> _ExchCode = new List<UnMarkBankReconData>();
        private List<UnMarkBankReconData> _BankData = new List<UnMarkBankReconData>();
        private List<UnMarkBankReconData> lstTemp = new List<UnMarkBankReconData>();
        private List<string> lstBank = null;
        private List<tbllds> lstShortcutInfo = null;
        private List<ListContainer> mContainer = null;
        private List<ListContainer> mList = null;
        private List<getExchangemaster> _lo = null;
        private List<Model.SampleFiles> loSampleFiles = null;

        /// <summary>
        /// Asks the Addon service for the "AUTOSCRIPCREATION" role and enables Ok from the reply.
        /// SetVisible calls it only for "braddonpart21907".
        /// </summary>
        private void CheckRole()
        {
            if (loSrv == null)
            {
                // The client is created only when none exists yet, and it is pointed at the
                // application's Current_Url. The other call sites keep the address that
                // ServiceFactory gives them.
                loSrv = ServiceFactory.CreateAddonServiceClient();
                loSrv.Endpoint.Address = new System.ServiceModel.EndpointAddress(this.app.Current_Url);
            }
            // A handler is added on every call. The completion handler removes it again, so
            // repeated calls do not stack handlers.
            loSrv.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loSrv_GetRolesDetailsCompleted);
            loSrv.GetRolesDetailsAsync("AUTOSCRIPCREATION", "", "");
        }

        /// <summary>
        /// On error the error is shown. On a non-empty reply the first element alone decides
        /// whether Ok is enabled. An empty or null reply leaves the button as it was.
        /// </summary>
        void loSrv_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            // Detaching first keeps a later GetRolesDetails call on the same client from reaching
            // this handler twice.
            loSrv.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loSrv_GetRolesDetailsCompleted);
            if (e.Error != null)
            {
                AppControls.MessageHelper.Show(e.Error);
            }
            else if (e.Result != null && e.Result.Count > 0)
            {
                btnbasic.EnableButton(ButtonType.Ok, Convert.ToBoolean(e.Result[0]));
            }
        }

        #endregion

        /// <summary>
        /// Uploads the file.
        /// </summary>
        /// <param name="vFileInfo">The v file info.</param>
        /// <param name="UploadProgressBar">The upload progress bar.</param>
        /// <param name="tcButton">The tc button.</param>
        /// <returns></returns>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {
            // Removes earlier items so that only this file is queued on the upload control.
            UploadProgressBar.Items.Clear();

            Stream lvStream = null;
            // The open stream goes to the upload item, which reads it while StartUpload runs.
            lvStream = vFileInfo.OpenRead();
            UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, lvStream, null));
            // The upload handler address comes from the service address by text substitution: a
            // Current_Url ending in "/service1.svc" ends in "/Handler/ImportHairCut.ashx" instead.
            // Replace is case-sensitive, so a differently cased address is left unchanged.
            UploadProgressBar.WebHandlerUri = new Uri(((FenraTo.App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            // Upload failures surface through UploadProgressBar_UploadError as a message box.
            UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
            // Writes the short file name into the FileImport cell of the main grid's focused row,
            // whichever caller started the upload.
            grdUnMarkBankRecon.SetCellValue(grdUnMarkBankRecon.View.FocusedRowHandle, grdUnMarkBankRecon.Columns["FileImport"], vFileInfo.Name);
            UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
            // StartUpload begins an async transfer, so this method returns before the server has
            // received the file.
            UploadProgressBar.StartUpload();
            lvStream = null;
            // The caller gets back the short file name. It becomes the file name sent to the
            // server in the CALTATRA option.
            return vFileInfo.Name;
        }

        /// <summary>
        /// Handles the UploadError event of the UploadProgressBar control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="DevExpress.Xpf.Controls.UploadErrorEventArgs"/> instance containing the event data.</param>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            AppControls.MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Infos the click.
        /// </summary>
        private void InfoClick()
        {
            // Sets the base class flag that brings up the shortcut grid filled by ShortCutBind.
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Shorts the cut bind.
        /// </summary>
        private void ShortCutBind()
        {
            // Builds the shortcut grid's rows. For "brAddonUtili1506" the role is "BANKRESPONSE"
            // and for any other caption "BANKRECODELETE". "braddonpart21907" uses
            // "AUTOSCRIPCREATION" for Import and gets no OK row. For example, "braddonpart21766"
            // gives two rows, Import and OK, both tagged "BANKRECODELETE".
            lstShortcutInfo = new List<tbllds>();
            Roles = string.Empty;
            if (strCaption == "brAddonUtili1506")
            {
                Roles = "BANKRESPONSE";
            }
            else
            {
                Roles = "BANKRECODELETE";
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = strCaption == "braddonpart21907" ? "AUTOSCRIPCREATION" : Roles });
            if (strCaption != "braddonpart21907")
                lstShortcutInfo.Add(new tbllds { STr1 = "OK", STr2 = "Alt + O", STr3 = "OK", STr4 = Roles });
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
        }

        /// <summary>
        /// Method to display Button in the Windows
        /// </summary>
        private void SetVisible()
        {
            // The operation column starts hidden, and no branch below makes it visible again. The
            // "brAddonUtili1506" branch only makes it editable.
            gcOperation.Visible = false;

            // The CALTATRA option replaces the main grid with the two tabbed grids and uses a file
            // picker instead of grid cells. Import is its only action, so Ok is hidden.
            if (strCaption == "brAddonUtili1428")
            {
                // CALTATRA layout: the file picker button and label appear, the main grid
                // collapses and the tabbed grids show with tab M focused.
                lblCALTATRAContract.Visibility = System.Windows.Visibility.Visible;
                btnPath1.Visibility = System.Windows.Visibility.Visible;
                lblCALTATRAContract.Visibility = System.Windows.Visibility.Visible;
                lyGrid.Visibility = System.Windows.Visibility.Collapsed;
                lyoutGrid.Visibility = System.Windows.Visibility.Visible;
                tbM.Focus();
                lblCALTATRAContract.Visibility = System.Windows.Visibility.Visible;
                btnbasic.ShowOk = false;
                // FocusTab starts on "CALTATRA". ImportData recomputes it from the tab that takes
                // focus.
                FocusTab = "CALTATRA";
            }
            else
            {

                // Every other caption uses the single main grid and hides the tabbed layout.
                lyGrid.Visibility = System.Windows.Visibility.Visible;
                lyoutGrid.Visibility = System.Windows.Visibility.Collapsed;
                if (strCaption == "braddonpart21907")
                {
                    // Exchange layout: exchange code, file name and reason columns, with bank
                    // columns hidden and Ok hidden. CheckRole then sets the Ok button's enabled
                    // state from the role reply.
                    gcBankCode.Visible = false;
                    gcBankName.Visible = false;
                    gcExchangeCode.Visible = true;
                    gcFileName.Visible = true;
                    gcReason.Visible = true;
                    gcBank.Visible = false;
                    gcOperation.Visible = false;
                    btnbasic.ShowOk = false;
                    CheckRole();
                }
                else if (strCaption == "braddonpart21766")
                {
                    // Bank delete layout: bank code and name only, with Delete enabled and Ok
                    // disabled.
                    gcBankCode.Visible = true;
                    gcBankName.Visible = true;
                    gcExchangeCode.Visible = false;
                    gcFileName.Visible = false;
                    gcMutualFund.Visible = false;
                    gcOperation.Visible = false;
                    gcBank.Visible = false;
                    btnbasic.EnableButton(ButtonType.Delete, true);
                    btnbasic.EnableButton(ButtonType.Ok, false);
                }
                else if (strCaption == "brAddonUtili1506")
                {
                    // Bank response layout: bank code and name plus the bank, file type and file
                    // name columns, so each ticked row can carry a bank, a file type and a file.
                    gcBankCode.Visible = true;
                    gcBankName.Visible = true;
                    gcExchangeCode.Visible = false;
                    gcFileType.Visible = true;
                    gcFileName.Visible = true;
                    gcBank.Visible = true;
                    gcMutualFund.Visible = false;
                    gcOperation.Visible = false;
                    gcOperation.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    btnbasic.EnableButton(ButtonType.Delete, true);
                    btnbasic.EnableButton(ButtonType.Ok, false);
                    gcFileName.Header = "File Name";
                }
            }
        }

        /// <summary>
        /// Method to Call Button Event
        /// </summary>
        private void CrudCall()
        {
            // Every delegate returns true once its method has returned. ImportData and OK_Click
            // report problems through message boxes, and their results arrive later through
            // completion handlers.
            this.btnbasic.ImportFunc = () =>
                {
                    this.ImportData();
                    return true;
                };

            this.btnbasic.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };

            this.btnbasic.OkFunc = () =>
            {
                this.OK_Click();
                return true;
            };
        }

        /// <summary>
        /// Exposes the main grid's rows. The getter uses "as", so it yields null whenever
        /// ItemsSource is not a List of UnMarkBankReconData.
        /// </summary>
        public List<UnMarkBankReconData> UnMarkBankRequest
        {
            get { return this.grdUnMarkBankRecon.ItemsSource as List<UnMarkBankReconData>; }
            set { this.grdUnMarkBankRecon.ItemsSource = value; }
        }

        /// <summary>
        /// Validate Data
        /// </summary>
        /// <returns></returns>
        private bool ValidateData()
        {
            // Only the "braddonpart21766" caption is examined. Every other caption returns true at
            // once.
            int bankCode;
            if (strCaption == "braddonpart21766")
            {
                bankCode = 0;
                lstTemp = null;
                foreach (UnMarkBankReconData obj in _BankData)
                {
                    if (obj.NSelect)
                    {
                        bankCode = bankCode + 1;
                        lstTemp = _BankData.Where(x => x.NSelect == true).ToList();
                        if (!(bankCode > 0))
                        {
                            throw (new Exception("Select atleast one bank for deletion "));
                        }
                    }
                }
            }
            return true;
        }

        /// <summary>
        /// Get all Exchanges
        /// </summary>
        private void GetAllExchanges()
        {
            // The Async calls below return at once, so the loading flag is cleared at the end of
            // this method, before any reply has arrived. The completion handlers set it to false
            // again when they run.
            base.IsLoading = true;
            if (strCaption == "braddonpart21907")
            {
                DateTime ldDate = System.DateTime.Now;
                tcExchCode = string.Empty;
                tcBookType = string.Empty;
                proxy = ServiceFactory.CreateMISReportsClient();
                proxy.getExchangeDetailsWithBookTypeCompleted += new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(loWebSrv1_getExchangeDetailsWithBookTypeCompleted);
                proxy.getExchangeDetailsWithBookTypeAsync(null);
            }
            else if (strCaption == "braddonpart21766" || strCaption == "brAddonUtili1506")
            {

                // The two bank options load the cash and bank register from the main reports
                // service, with the caption passed as the second argument. The reply lands in
                // mBankDetails_getCashBankRegiCompleted.
                mBankDetails = ServiceFactory.CreateMainReportsClient();
                mBankDetails.getCashBankRegiCompleted += new EventHandler<FenraTo.MainReportProxy.getCashBankRegiCompletedEventArgs>(mBankDetails_getCashBankRegiCompleted);
                int ClientID = 89;
                mBankDetails.getCashBankRegiAsync(ClientID, strCaption, "");
                base.IsLoading = true;
            }
            base.IsLoading = false;

        }
        /// <summary>
        /// Client shared by GetAllExchanges, its completion handler and Dispose.
        /// </summary>
        FenraTo.MainReportProxy.MainReportsServiceClient mBankDetails = null;
        /// <summary>
        /// Method to Save Data in Server
        /// </summary>
        private void OK_Click()
        {
            // Sends the ticked bank rows for the current caption. "braddonpart21766" posts the
            // whole _BankData list with the caption, so the server receives every row with its
            // NSelect flag. "brAddonUtili1506" first checks every ticked row and then posts only
            // the ticked rows.
            strFileName = string.Empty;
            strPerFile = string.Empty;
            lnRecordcount = lstTemp.Count;
            lstTemp = new List<UnMarkBankReconData>();
            List<UnMarkBankReconData> lstChecked;
            if (strCaption == "braddonpart21766")
            {
                // When no row is ticked the user gets a prompt and no service call is made.
                lstChecked = _BankData.Where(row => row.NSelect).ToList();
                if (lstChecked.Count > 0)
                {
                    base.IsLoading = true;
                    loSrv = ServiceFactory.CreateAddonServiceClient();
                    loSrv.UnMarkBankReconCompleted += new EventHandler<FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs>(loSrv_UnMarkBankReconCompleted);
                    loSrv.UnMarkBankReconAsync(_BankData, strCaption, null);
                }
                else
                {
                    MessageHelper.Show("Please Select atleast One BankCode", "BankCode Select Problem", this.grdUnMarkBankRecon);
                }
            }
            else if (strCaption == "brAddonUtili1506")
            {
                lstChecked = _BankData.Where(row => row.NSelect).ToList();
                BankName = string.Empty;
                if (lstChecked.Count > 0)
                {
                    // Stops at the first ticked row that fails a check, so only one message is
                    // shown and nothing is sent.
                    foreach (UnMarkBankReconData lo in lstChecked)
                    {
                        if (lo.NSelect)
                        {
                            // Rows built from the bank register leave FileImport unset, so it
                            // stays null until UploadFile writes a chosen file name into the cell.
                            if (lo.FileImport == null)
                            {
                                AppControls.MessageHelper.Show("Select File to Import", "Error File");
                                return;
                            }

                            // In this option OPERATION holds the bank picked from cbBank, the same
                            // value fillFileType switches on.
                            if (lo.OPERATION == null)
                            {
                                AppControls.MessageHelper.Show("Select Bank", "Error Bank Selection");
                                return;
                            }
                        }
                    }
                    // This local list shadows the lstTemp field, which keeps the empty list
                    // assigned at the start of the method.
                    List<UnMarkBankReconData> lstTemp = _BankData.Where(p => p.NSelect).ToList();
                    if (lstTemp.Count > 0)
                    {
                        base.IsLoading = true;
                        loSrv = ServiceFactory.CreateAddonServiceClient();
                        loSrv.BankResponseFileSCCompleted += new EventHandler<FenraTo.AddonProxy.BankResponseFileSCCompletedEventArgs>(loSrv_BankResponseFileSCCompleted);
                        // The reply, including any response file, is handled by
                        // loSrv_BankResponseFileSCCompleted.
                        loSrv.BankResponseFileSCAsync(lstTemp, null);
                    }
                }
                else
                {
                    MessageHelper.Show("Please Select atleast One BankCode", "BankCode Select Problem", this.grdUnMarkBankRecon);
                }
            }
        }
        private void loWebSrv_GetCALTATRAContractScCompleted(object sender, FenraTo.MainReportProxy.GetCALTATRAContractScCompletedEventArgs e)
        {
            // Detaches itself, clears the loading flag and decompresses the first list of the
            // reply into _ExchCode without binding any grid.
            loWebSrv.GetCALTATRAContractScCompleted -= new EventHandler<FenraTo.MainReportProxy.GetCALTATRAContractScCompletedEventArgs>(loWebSrv_GetCALTATRAContractScCompleted);
            base.IsLoading = false;
            mContainer = null;
            // && stops at ErrorHandle, so Execute runs only when ErrorHandle returns true, and
            // mContainer is then filled from the reply.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                _ExchCode = DeCompressor.Execute<List<UnMarkBankReconData>>(mContainer[0].ListItem);
            }
        }

        /// <summary>
        /// Method to Import Data
        /// </summary>
        private void ImportData()
        {
            // Sends an import for the current caption. CALTATRA sends the uploaded file name for
            // the selected tab, and every other caption posts the exchange rows once at least one
            // ticked row has a file.
            strFileName = string.Empty;
            strPerFile = string.Empty;
            strSegmnt = string.Empty;
            lnRecordcount = lstTemp.Count;
            lstTemp = new List<UnMarkBankReconData>();
            // The import goes to the tab that is currently selected. Both tabs use segment "FU".
            if (tbExchCALTATRA.IsSelected)
            {
                FocusTab = "CALTATRA";
                strSegmnt = "FU";
            }
            else
            {
                FocusTab = "M";
                strSegmnt = "FU";
            }
            if (strCaption == "brAddonUtili1428")
            {
                base.IsLoading = true;
                // lcFileName is the short name that btnPath1_Click stored after its upload. If
                // nothing was picked it is still the empty string.
                strFileName = lcFileName;
                loSrv = ServiceFactory.CreateAddonServiceClient();
                // The reply goes to loSrv_GetCALTATRAContractSpecificationCompleted, which uses
                // FocusTab to choose the grid to fill.
                loSrv.GetCALTATRAContractSpecificationCompleted += new EventHandler<FenraTo.AddonProxy.GetCALTATRAContractSpecificationCompletedEventArgs>(loSrv_GetCALTATRAContractSpecificationCompleted);               
                loSrv.GetCALTATRAContractSpecificationAsync(FocusTab, strSegmnt, 0, strFileName);
            }
            else
            {


                // _ExchCode holds the exchange load, the last CALTATRA reply or the list taken by
                // a select-all click. It needs one ticked row, and then one ticked row whose
                // FileImport is not blank. For example, with three rows, two ticked and one of
                // them with a file, the whole list is posted. With two ticked rows and no file,
                // the "Please Select File" prompt appears.
                List<UnMarkBankReconData> lstchk = _ExchCode.Where(row => row.NSelect).ToList();
                if (lstchk.Count > 0)
                {
                    List<UnMarkBankReconData> lst = _ExchCode.Where(row => row.NSelect && !string.IsNullOrWhiteSpace(row.FileImport)).ToList();
                    if (lst.Count > 0)
                    {
                        base.IsLoading = true;
                        loSrv = ServiceFactory.CreateAddonServiceClient();
                        loSrv.UnMarkBankReconCompleted += new EventHandler<FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs>(loSrv_UnMarkBankReconCompleted);
                        // The whole list goes out with the caption, unticked rows included.
                        loSrv.UnMarkBankReconAsync(_ExchCode, strCaption, null);
                    }
                    else
                    {
                        MessageHelper.Show("Please Select File", "File Problem", this.grdUnMarkBankRecon);
                    }
                }
                else
                {
                    MessageHelper.Show("Please Select Exchange", "SelectExchange", this.grdUnMarkBankRecon);
                }
            }
        }

        #region Service

        /// <summary>
        /// Completion for the Addon UnMarkBankRecon call, used by the exchange import
        /// ("braddonpart21907") and by bank deletion ("braddonpart21766"). The rows the server
        /// returns replace the grid's rows.
        /// </summary>
        private void loSrv_UnMarkBankReconCompleted(object sender, FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs e)
        {
            try
            {

                base.IsLoading = false;
                lnRecordcount = lnRecordcount - 1;
                // The grid is emptied first. For either of the two captions it is bound again
                // below, whether the reply succeeded or not.
                grdUnMarkBankRecon.ItemsSource = null;
                if (strCaption == "braddonpart21907")
                {
                    // The handler is detached inside each branch. A call made under another
                    // caption would leave it attached.
                    loSrv.UnMarkBankReconCompleted -= new EventHandler<FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs>(loSrv_UnMarkBankReconCompleted);

                    base.IsLoading = false;
                    mContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer, true))
                    {
                        // On success the server's rows replace _ExchCode. The grid is rebound, and
                        // the first column is made current so that the keyboard lands on the grid.
                        _ExchCode = DeCompressor.Execute<List<UnMarkBankReconData>>(mContainer[0].ListItem);
                        if (_ExchCode != null && _ExchCode.Count > 0)
                        {
                            this.grdUnMarkBankRecon.RefreshData();
                            this.grdUnMarkBankRecon.ItemsSource = _ExchCode;
                            this.grdUnMarkBankRecon.CurrentColumn = this.grdUnMarkBankRecon.Columns[0];
                            this.grdUnMarkBankRecon.Focus();
                        }
                    }
                    // Rebinding outside the success branch means a failed reply shows the previous
                    // _ExchCode rows again instead of leaving the grid empty.
                    grdUnMarkBankRecon.ItemsSource = _ExchCode;
                }
                else if (strCaption == "braddonpart21766")
                {
                    loSrv.UnMarkBankReconCompleted -= new EventHandler<FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs>(loSrv_UnMarkBankReconCompleted);
                    base.IsLoading = false;
                    mContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer, true))
                    {
                        // The same flow for bank deletion: the server's rows replace _BankData,
                        // which is rebound even when the reply failed.
                        _BankData = DeCompressor.Execute<List<UnMarkBankReconData>>(mContainer[0].ListItem);
                        if (_BankData != null && _BankData.Count > 0)
                        {
                            this.grdUnMarkBankRecon.RefreshData();
                            this.grdUnMarkBankRecon.ItemsSource = _BankData;
                            this.grdUnMarkBankRecon.CurrentColumn = this.grdUnMarkBankRecon.Columns[0];
                            this.grdUnMarkBankRecon.Focus();
                        }
                    }
                    grdUnMarkBankRecon.ItemsSource = _BankData;
                }

            }
            catch (Exception ex)
            {
                // Exceptions are written to the error log with the method name, and the user sees
                // no message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the getCashBankRegiCompleted event of the mBankDetails control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.MainReportProxy.getCashBankRegiCompletedEventArgs"/> instance containing the event data.</param>
        void mBankDetails_getCashBankRegiCompleted(object sender, FenraTo.MainReportProxy.getCashBankRegiCompletedEventArgs e)
        {
            // Completion for the cash and bank register load. It detaches itself, maps every
            // returned entry to a grid row, and fills the bank and file type combos for the two
            // bank options.
            mBankDetails.getCashBankRegiCompleted -= new EventHandler<FenraTo.MainReportProxy.getCashBankRegiCompletedEventArgs>(mBankDetails_getCashBankRegiCompleted);
            base.IsLoading = false;
            mContainer = null;
            // This Execute overload takes e.Error as well and, like the other call sites, fills
            // mContainer with the reply's lists.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                loBankData = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                _BankData = new List<UnMarkBankReconData>();
                var lstAllClients = from r in loBankData.AsEnumerable() select r;
                foreach (getClientlisttable lo in lstAllClients)
                {
                    // Each register entry becomes one row. OOWNCODE goes to BankCode and FIBSACCT
                    // to BankName, Reason and ErrorFlag start empty, and NSelect keeps the type's
                    // default.
                    _BankData.Add(new UnMarkBankReconData
                    {
                        BankCode = lo.OOWNCODE,
                        BankName = lo.FIBSACCT,
                        Reason = string.Empty,
                        ErrorFlag = string.Empty
                    });
                }
                this.grdUnMarkBankRecon.RefreshData();
                // Setting ItemsSource to null before the new list makes the grid drop its old rows
                // and read the new list in full.
                this.grdUnMarkBankRecon.ItemsSource = null;
                this.grdUnMarkBankRecon.ItemsSource = _BankData;
                this.grdUnMarkBankRecon.Focus();
            }
            // The bank combo is filled even when the reply failed. "braddonpart21766" gets two
            // entries and "brAddonUtili1506" five.
            lstBank = new List<string>();
            lstBank.Add("ObreTro"); lstBank.Add("UTI Bank");
            if (strCaption == "brAddonUtili1506")
            {
                lstBank.Add("HDFC Bank"); lstBank.Add("Bank of Baroda"); lstBank.Add("ICICI Bank");
            }
            cbBank.ItemsSource = lstBank;
            if (strCaption == "brAddonUtili1506")
            {
                // lstBank now points at a new list. cbBank keeps its reference to the bank list,
                // so the two combos stay independent.
                lstBank = new List<string>();
                lstBank.Add("Cheque"); lstBank.Add("RTGS"); lstBank.Add("Transfer");
                cboFileType.ItemsSource = lstBank;
                // mContainer stays null when ErrorHandle or Execute failed, and loSampleFiles is
                // then not loaded. On success the sample files are read from the tenth list of the
                // reply, so the reply must carry at least ten lists.
                if (mContainer != null)
                    loSampleFiles = DeCompressor.Execute<List<Model.SampleFiles>>(mContainer[9].ListItem);
            }
        }

        /// <summary>
        /// Handles the getExchangeDetailsWithBookTypeCompleted event of the loWebSrv1 control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs"/> instance containing the event data.</param>
        void loWebSrv1_getExchangeDetailsWithBookTypeCompleted(object sender, FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
            // Completion for the exchange load. It keeps only exchanges with certain OPERATION
            // codes, turns them into grid rows and binds them.
            proxy.getExchangeDetailsWithBookTypeCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(loWebSrv1_getExchangeDetailsWithBookTypeCompleted);
            try
            {
                mList = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    _lo = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                    _ExchCode = new List<UnMarkBankReconData>();

                    // Only OPERATION values "N", "B", "M", "XC", "X" and "Z" pass. For example,
                    // three exchanges with "N", "F" and "XC" give two rows.
                    var lstAllClients = from r in _lo.AsEnumerable() where r.OPERATION == "N" || r.OPERATION == "B" || r.OPERATION == "M" || r.OPERATION == "XC" || r.OPERATION == "X" || r.OPERATION == "Z" select r;
                    foreach (getExchangemaster lo in lstAllClients)
                    {
                        // FileImport starts as the empty string, so ImportData treats the row as
                        // having no file until one is uploaded.
                        _ExchCode.Add(new UnMarkBankReconData
                        {
                            ExchangeCode = lo.CODE,
                            OPERATION = lo.OPERATION,
                            FileImport = string.Empty,
                            isMutualFund = false,
                            Reason = string.Empty,
                            BankCode = string.Empty,
                            ErrorFlag = string.Empty
                        });
                    }
                    this.grdUnMarkBankRecon.ItemsSource = null;
                    this.grdUnMarkBankRecon.RefreshData();
                    this.grdUnMarkBankRecon.ItemsSource = _ExchCode;
                    this.grdUnMarkBankRecon.Focus();
                }
                // This line sits inside the try, so an exception above skips it, and the flag
                // keeps the value GetAllExchanges left.
                base.IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the BankResponseFileSCCompleted event of the loSrv control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.AddonProxy.BankResponseFileSCCompletedEventArgs"/> instance containing the event data.</param>
        void loSrv_BankResponseFileSCCompleted(object sender, FenraTo.AddonProxy.BankResponseFileSCCompletedEventArgs e)
        {

            // Completion for the bank response call. It offers to save the returned archive, then
            // rebinds the rows the server returned.
            base.IsLoading = false;
            loSrv.BankResponseFileSCCompleted -= new EventHandler<FenraTo.AddonProxy.BankResponseFileSCCompletedEventArgs>(loSrv_BankResponseFileSCCompleted);
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                // The save prompt appears only when the reply carries an output file.
                if (e.loOutFile != null)
                {
                    ErrorWindow.Result loRes = MessageHelper.Show("Do you want to Save Response file?", "Save", MsgBoxBtnType.YesNo);
                    if (loRes == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog objDialog = new SaveFileDialog();
                        objDialog.DefaultExt = "*.zip";
                        // The filter's first entry is labelled zip but matches *.txt. FilterIndex
                        // 1 selects that entry.
                        objDialog.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        // The suggested name swaps ".txt" for ".Zip" in the server's name, so
                        // "resp.txt" becomes "resp.Zip". The match is case-sensitive.
                        objDialog.DefaultFileName = e.loOutFile.ZipName.Replace(".txt", ".Zip");
                        objDialog.FilterIndex = 1;
                        if (objDialog.ShowDialog() == true)
                        {
                            // The archive bytes are written as returned, and closing the writer
                            // closes the stream the dialog opened.
                            BinaryWriter writer = new BinaryWriter(objDialog.OpenFile());
                            writer.Write(e.loOutFile.ZipStream);
                            writer.Close();
                            ErrorWindow.Result lcResult = AppControls.MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            // After the user confirms the saved message, the saved archive is
                            // handed to DeCompressor.UnZipFileOpen.
                            if (lcResult == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objDialog.FileName);
                        }
                        objDialog = null;
                    }
                }
                // The grid rows are refreshed from the first list of the reply whether or not the
                // user saved the file.
                _BankData = DeCompressor.Execute<List<UnMarkBankReconData>>(mContainer[0].ListItem);
                if (_BankData != null && _BankData.Count > 0)
                {
                    this.grdUnMarkBankRecon.RefreshData();
                    this.grdUnMarkBankRecon.ItemsSource = _BankData;
                    this.grdUnMarkBankRecon.CurrentColumn = this.grdUnMarkBankRecon.Columns[0];
                    this.grdUnMarkBankRecon.Focus();
                }
            }
            // Rebinding outside the success branch shows the previous _BankData rows again when
            // the reply failed.
            grdUnMarkBankRecon.ItemsSource = _BankData;
        }

        /// <summary>
        /// Handles the GetCALTATRAContractSpecificationCompleted event of the loSrv control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="FenraTo.AddonProxy.GetCALTATRAContractSpecificationCompletedEventArgs"/> instance containing the event data.</param>
        void loSrv_GetCALTATRAContractSpecificationCompleted(object sender, FenraTo.AddonProxy.GetCALTATRAContractSpecificationCompletedEventArgs e)
        {
            // Completion for the CALTATRA import. It binds the returned rows to the grid of the
            // tab named by FocusTab, "CALTATRA" to grdExCALTATRA and anything else to grdExM.
            loSrv.GetCALTATRAContractSpecificationCompleted -= new EventHandler<FenraTo.AddonProxy.GetCALTATRAContractSpecificationCompletedEventArgs>(loSrv_GetCALTATRAContractSpecificationCompleted);
            base.IsLoading = false;
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out mContainer, true))
            {
                _ExchCode = DeCompressor.Execute<List<UnMarkBankReconData>>(mContainer[0].ListItem);
                if (_ExchCode.Count > 0)
                {
                    if (this.FocusTab == "CALTATRA")
                    {
                        this.grdExCALTATRA.RefreshData();
                        this.grdExCALTATRA.ItemsSource = _ExchCode;
                        this.grdExCALTATRA.CurrentColumn = this.grdExCALTATRA.Columns[0];
                        this.grdExCALTATRA.Focus();
                    }
                    else
                    {
                        this.grdExM.RefreshData();
                        this.grdExM.ItemsSource = _ExchCode;
                        this.grdExM.CurrentColumn = this.grdExM.Columns[0];
                        this.grdExM.Focus();
                    }
                    // Success is reported through the WPF MessageBox rather than MessageHelper.
                    MessageBox.Show("File Imported Successfully ");
                }
                else
                {
                    // An empty reply and a failed reply both produce the same "Please Select File"
                    // prompt.
                    MessageHelper.Show("Please Select File", "File Problem");
                }
            }
            else
            {
                MessageHelper.Show("Please Select File", "File Problem");
            }
        }
        #endregion

        /// <summary>
        /// Events the handler for the BTNPATH1_CLICK control.
        /// </summary>
        /// <param name="sender">The Source of the event.</param>
        /// <param name="e">RoutedEventArgs Instance that contains the event data.</param>
        private void btnPath1_Click(object sender, System.Windows.RoutedEventArgs e)
        {
            // File picker for the CALTATRA option. The short name of the uploaded file is kept in
            // lcFileName for ImportData to send.
            try
            {
                objDialog = new Microsoft.Win32.OpenFileDialog();
                // The pattern *.* lists every file under a CSV label.
                objDialog.Filter = "(*.CSV)|*.*";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {

                    // UploadVar1 carries this upload, and the short name that UploadFile returns
                    // becomes lcFileName.
                    lcFileName = this.UploadFile(new FileInfo(objDialog.FileName), "test", this.UploadVar1, "btnPath1");
                }
            }
            catch
            {
            }
        }

        /// <summary>
        /// Column locks follow the current row. When the new current row is ticked, the operation,
        /// bank, file and mutual fund columns become read-only, and an unticked row reopens them.
        /// </summary>
        private void grdUnMarkBankRecon_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            UnMarkBankReconData lo = e.NewItem as UnMarkBankReconData;
            if (lo != null)
            {
                if (lo.NSelect == true)
                {
                    // AllowEditing is a column setting, so these locks apply to every row until
                    // the current row or another handler changes them.
                    gcOperation.AllowEditing = gcBank.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    // The bank response option also reloads the file type list for the row's bank.
                    // FirstOrDefault gives 0, the first row handle, when nothing is selected.
                    if (strCaption == "brAddonUtili1506") fillFileType(lo.OPERATION, this.grdUnMarkBankRecon.GetSelectedRowHandles().FirstOrDefault());
                }
                else
                {
                    gcOperation.AllowEditing = gcBank.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Fills the file type list.
        /// </summary>
        /// <param name="bankName">The bank name.</param>
        /// <param name="Row"></param>
        private void fillFileType(string bankName, int Row)
        {
            // A blank bank name returns at once, so the file type combo keeps its previous list.
            if (string.IsNullOrWhiteSpace(bankName)) return;
            // Each known bank name gets its own list of file types, which becomes the file type
            // combo's source. For example, "HDFC Bank" gives Cheque, RTGS, Transfer and UTR
            // Cancellation.
            lstBank = new List<string>();
            switch (bankName)
            {
                case "ObreTro":
                    lstBank.Add("Cheque");
                    cboFileType.ItemsSource = lstBank;
                    break;
                case "UTI Bank":
                    lstBank.Add("Cheque"); lstBank.Add("RTGS"); lstBank.Add("Corporate");
                    cboFileType.ItemsSource = lstBank;
                    break;
                case "HDFC Bank":
                    lstBank.Add("Cheque"); lstBank.Add("RTGS"); lstBank.Add("Transfer"); lstBank.Add("UTR Cancellation");
                    cboFileType.ItemsSource = lstBank;
                    break;
                case "Bank of Baroda":
                    lstBank.Add("NEFT/RTGS");
                    cboFileType.ItemsSource = lstBank;
                    break;
                case "ICICI Bank":
                    lstBank.Add("RTGS"); lstBank.Add("CSV");
                    cboFileType.ItemsSource = lstBank;
                    break;
            }
            // The check reads the grid's selected row, while the write goes to the row handle
            // passed in.
            UnMarkBankReconData lo = this.grdUnMarkBankRecon.SelectedItem as UnMarkBankReconData;
            // A row with no file type yet gets the first entry of the new list. For example, "UTI
            // Bank" sets Cheque.
            if (string.IsNullOrWhiteSpace(lo.CFILETYPE))
                grdUnMarkBankRecon.SetCellValue(Row, gcFileType, lstBank[0]);
        }
        /// <summary>
        /// Finds the sample files.
        /// </summary>
        private void FindSampleFiles()
        {
            // Sets IsFileExists on the selected row when loSampleFiles holds a sample whose
            // cFileType is "BankResponse-" plus the row's OPERATION and whose cInternalFileFormat
            // equals the row's CFILETYPE.
            UnMarkBankReconData obj = this.grdUnMarkBankRecon.SelectedItem as UnMarkBankReconData;
            if (obj == null) return;
            // The flag is reset first so that a previous match does not survive a change of bank
            // or file type.
            obj.IsFileExists = false;
            // For example, OPERATION "ICICI Bank" with CFILETYPE "CSV" matches a sample typed
            // "BankResponse-ICICI Bank" with format "CSV".
            var questions = (from l in loSampleFiles where l.cFileType == "BankResponse-" + obj.OPERATION && l.cInternalFileFormat == obj.CFILETYPE select l);
            var s = questions.FirstOrDefault();
            if (s != null) obj.IsFileExists = true;
        }

        /// <summary>
        /// Handles the CellValueChanging event of the vwUnMarkBankRecon control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="CellValueChangedEventArgs"/> instance containing the event data.</param>
        private void vwUnMarkBankRecon_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // Runs while a cell is being edited, before the new value is stored.
            UnMarkBankReconData dr = e.Row as UnMarkBankReconData;
            if (dr == null) return;
            bool chk = Convert.ToBoolean(dr.NSelect);
            // e.Value is the incoming value here, so unticking NSelect clears the row's FileImport
            // and Reason before the tick actually goes away.
            if (e.Column.FieldName == "NSelect" && (!System.Convert.ToBoolean(e.Value)))
            {
                grdUnMarkBankRecon.SetCellValue(e.RowHandle, "FileImport", string.Empty);
                grdUnMarkBankRecon.SetCellValue(e.RowHandle, "Reason", string.Empty);
            }
        }

        /// <summary>
        /// Chks the select all_checked.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            // Applies the current select-all value to whatever list the main grid shows, so for
            // the bank options _ExchCode ends up referring to the bank rows.
            _ExchCode = new List<UnMarkBankReconData>();
            if (this.grdUnMarkBankRecon.ItemsSource != null)
            {
                _ExchCode = (List<UnMarkBankReconData>)this.grdUnMarkBankRecon.ItemsSource;
                _ExchCode.ForEach(x => x.NSelect = selAllExch);
                // Rebinding through null makes the grid reread the changed NSelect values.
                this.grdUnMarkBankRecon.ItemsSource = null;
                // After a select-all the file, bank, mutual fund and operation columns are locked,
                // and reason and exchange code stay editable.
                gcFileName.AllowEditing = gcBank.AllowEditing = gcMutualFund.AllowEditing = gcOperation.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                gcReason.AllowEditing = gcExchangeCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                this.grdUnMarkBankRecon.ItemsSource = _ExchCode;
                // The next click applies the opposite value, so clicks alternate between ticking
                // and clearing every row.
                selAllExch = !selAllExch;
            }
        }

        /// <summary>
        /// Chks the mutual fund_checked.
        /// </summary>
        /// <param name="sender">The sender.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void chkMutualFund_checked(object sender, RoutedEventArgs e)
        {
            // Same toggle as select-all, applied to isMutualFund instead of NSelect.
            _ExchCode = new List<UnMarkBankReconData>();
            if (this.grdUnMarkBankRecon.ItemsSource != null)
            {
                _ExchCode = (List<UnMarkBankReconData>)this.grdUnMarkBankRecon.ItemsSource;
                _ExchCode.ForEach(x => x.isMutualFund = selAllMF);
                this.grdUnMarkBankRecon.ItemsSource = null;
                this.grdUnMarkBankRecon.ItemsSource = _ExchCode;
                selAllMF = !selAllMF;
            }
        }

        /// <summary>
        /// Handles the ShowingEditor event of the vwUnMarkBankRecon control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="ShowingEditorEventArgs"/> instance containing the event data.</param>
        private void vwUnMarkBankRecon_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Runs before a cell editor opens and sets column locks from that row's NSelect. A
            // ticked row locks the file and mutual fund columns for the exchange option, and the
            // operation, file, mutual fund and bank columns for the bank response option.
            if (e.Column == null) return;
            UnMarkBankReconData dr = e.Row as UnMarkBankReconData;
            if (dr == null) return;
            if (dr.NSelect)
            {
                if (strCaption == "braddonpart21907")
                {
                    gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gcFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                if (strCaption == "brAddonUtili1506")
                {
                    this.gcOperation.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = gcBank.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    // Opening the OPERATION editor on a ticked bank response row reloads the file
                    // type list for that row's bank.
                    switch (e.Column.FieldName)
                    {
                        case "OPERATION":
                            fillFileType(dr.OPERATION, e.RowHandle);
                            break;
                    }
                }
            }
            else
            {
                // An unticked row reopens the same columns, so the user can choose a file or bank
                // before ticking.
                if (strCaption == "braddonpart21907")
                {
                    gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gcFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                if (strCaption == "brAddonUtili1506")
                {
                    this.gcOperation.AllowEditing = gcBank.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Handles the CellValueChanged event of the vwUnMarkBankRecon control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="CellValueChangedEventArgs"/> instance containing the event data.</param>
        private void vwUnMarkBankRecon_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Runs after a cell value is stored and repeats the NSelect-based locks, so ticking a
            // row locks its columns without waiting for another editor to open.
            if (e.Column == null) return;
            UnMarkBankReconData dr = e.Row as UnMarkBankReconData;
            if (dr == null) return;
            if (dr.NSelect)
            {
                if (strCaption == "braddonpart21907")
                {
                    gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    gcFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                if (strCaption == "brAddonUtili1506")
                {
                    this.gcOperation.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = gcBank.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            }
            else
            {
                if (strCaption == "braddonpart21907")
                {
                    gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gcFileName.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                if (strCaption == "brAddonUtili1506")
                {
                    this.gcOperation.AllowEditing = gcBank.AllowEditing = gcFileName.AllowEditing = gcMutualFund.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            }
            // For the bank response option, every stored change refreshes the sample-file flag,
            // ticked or not. A change to OPERATION also reloads the file type list and fills a
            // blank file type.
            if (strCaption == "brAddonUtili1506")
            {
                FindSampleFiles();
                switch (e.Column.FieldName)
                {
                    case "OPERATION":
                        fillFileType(dr.OPERATION, e.RowHandle);
                        break;
                }
            }
        }

        /// <summary>
        /// Handles the DefaultButtonClick event of the ctxtScripFileName control.
        /// </summary>
        /// <param name="sender">The source of the event.</param>
        /// <param name="e">The <see cref="RoutedEventArgs"/> instance containing the event data.</param>
        private void ctxtScripFileName_DefaultButtonClick(object sender, RoutedEventArgs e)
        {

            // Button on the file name cell. It picks a file for the selected row, uploads it
            // through UploadVar2 and then moves the cursor to the Reason column.
            try
            {
                UnMarkBankReconData lo = this.vwUnMarkBankRecon.DataControl.SelectedItem as UnMarkBankReconData;
                if (lo == null) return;
                objDialog = new Microsoft.Win32.OpenFileDialog();
                UploadVar2 = new UploadControl();
                objDialog.Filter = "(*.CSV)|*.*";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {
                    // The full local path is kept on the row in lcmainfilename, separate from
                    // FileImport.
                    lo.lcmainfilename = objDialog.FileName;
                    if (strCaption == "brAddonUtili1506")
                    {
                        // For the bank response option the chosen file is uploaded under its own
                        // name, which UploadFile also writes into the focused row's FileImport
                        // cell.
                        lcSpanInterestOnFile = this.UploadFile(new FileInfo(objDialog.FileName), lo.FileImport, this.UploadVar2, "btnPath1");
                        if (lcSpanInterestOnFile == "")
                        {
                            MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                            this.vwUnMarkBankRecon.DataControl.CurrentColumn = this.grdUnMarkBankRecon.Columns["Reason"];
                            return;
                        }
                        this.vwUnMarkBankRecon.DataControl.CurrentColumn = this.grdUnMarkBankRecon.Columns["Reason"];
                    }
                    else
                    {
                        // Other captions compose a name from the exchange code, "ExchImp" and the
                        // file's extension before uploading. For example, code "X1" and "a.csv"
                        // give "X1ExchImp.csv".
                        lo.FileImport = lo.ExchangeCode + "ExchImp" + Path.GetExtension(objDialog.FileName);
                        lcSpanInterestOnFile = this.UploadFile(new FileInfo(objDialog.FileName), lo.FileImport, this.UploadVar2, "btnPath1");
                        this.vwUnMarkBankRecon.DataControl.CurrentColumn = this.grdUnMarkBankRecon.Columns["Reason"];
                    }
                }
                else
                {
                    AppControls.MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                    // A cancelled dialog shows a message and clears the Reason cell of the focused
                    // row.
                    grdUnMarkBankRecon.SetCellValue(grdUnMarkBankRecon.View.FocusedRowHandle, grdUnMarkBankRecon.Columns["Reason"] as GridColumn, string.Empty);
                    return;
                }
                lo = null;
            }
            catch (Exception ex)
            {
                // Exceptions from the dialog or the upload start are logged, and the user sees no
                // message.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members

        /// <summary>
        /// Maps each of the four captions to its screen title. Any other caption gets an empty
        /// title.
        /// </summary>
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            if (this.strCaption == "braddonpart21907")
            {
                lcTitle = "Scrip Master Creation";
            }
            else if (this.strCaption == "braddonpart21766")
            {
                lcTitle = "Bank Reco Delete";
            }
            else if (this.strCaption == "brAddonUtili1506")
            {
                lcTitle = "Bank Response File";
            }
            else if (this.strCaption == "brAddonUtili1428")
            {
                lcTitle = "CALTATRA Contract Specification";
            }
            return lcTitle;
        }

        /// <summary>
        /// The main grid takes default focus for every caption, the CALTATRA one included, where
        /// that grid is collapsed.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return this.grdUnMarkBankRecon; }
        }

        /// <summary>
        /// Aborts each service client that still exists before detaching its completion handlers,
        /// then clears every list and string field. After that it detaches the grid and editor
        /// event handlers, nulls the named elements and drops Content and DataContext. The control
        /// is not usable afterwards.
        /// </summary>
        public void Dispose()
        {
            if (this.loSrv != null)
            {
                // Abort comes before the handler removal, so a reply already in flight is cut off
                // instead of reaching a half-cleared control.
                loSrv.Abort();
                loSrv.BankResponseFileSCCompleted -= new EventHandler<FenraTo.AddonProxy.BankResponseFileSCCompletedEventArgs>(loSrv_BankResponseFileSCCompleted);
                loSrv.UnMarkBankReconCompleted -= new EventHandler<FenraTo.AddonProxy.UnMarkBankReconCompletedEventArgs>(loSrv_UnMarkBankReconCompleted);
                loSrv.GetCALTATRAContractSpecificationCompleted -= new EventHandler<FenraTo.AddonProxy.GetCALTATRAContractSpecificationCompletedEventArgs>(loSrv_GetCALTATRAContractSpecificationCompleted);
                loSrv.GetRolesDetailsCompleted -= loSrv_GetRolesDetailsCompleted;
                loSrv = null;
            }
            if (this.proxy != null)
            {
                proxy.Abort();
                proxy.getExchangeDetailsWithBookTypeCompleted -= new EventHandler<FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(loWebSrv1_getExchangeDetailsWithBookTypeCompleted);
                proxy = null;
            }
            if (this.mBankDetails != null)
            {
                mBankDetails.Abort();
                mBankDetails.getCashBankRegiCompleted -= new EventHandler<FenraTo.MainReportProxy.getCashBankRegiCompletedEventArgs>(mBankDetails_getCashBankRegiCompleted);
                mBankDetails = null;
            }
            lstBank = null;
            lstTemp = null;
            _ExchCode = null;
            _BankData = null;
            loBankData = null;
            lstShortcutInfo = null;
            mContainer = null;
            mList = null;
            _lo = null;
            grdUnMarkBankRecon.ItemsSource = null;
            lcSpanInterestOnFile = null;
            strCaption = null;
            strBenDpID = null;
            lcFileName = null;
            FocusTab = null;
            Roles = null;
            tcExchCode = null;
            tcBookType = null;
            strFileName = null;
            strPerFile = null;
            BankName = null;
            strSegmnt = null;
            cbBank.ItemsSource = null;
            
            // Removal with a new delegate works because delegate equality compares target and
            // method, so these lines detach the handlers attached under the same methods.
            this.btnPath1.Click -= new System.Windows.RoutedEventHandler(this.btnPath1_Click);

            this.grdUnMarkBankRecon.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.grdUnMarkBankRecon_CurrentItemChanged);

            this.vwUnMarkBankRecon.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.vwUnMarkBankRecon_CellValueChanging);

            this.vwUnMarkBankRecon.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(this.vwUnMarkBankRecon_ShowingEditor);

            this.vwUnMarkBankRecon.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(this.vwUnMarkBankRecon_CellValueChanged);

            this.ctxtScripFileName.DefaultButtonClick -= new System.Windows.RoutedEventHandler(this.ctxtScripFileName_DefaultButtonClick);
            
            objDialog = null; UploadVar2 = null;

            // Nulling the named elements and the base action control drops the references this
            // instance holds to its visual tree.
            mainlayout = null;
            lblCALTATRAContract = null;
            UploadVar1 = null;
            btnPath1 = null;
            btnbasic = null;
            lyGrid = null;
            grdUnMarkBankRecon = null;
            Select = null;
            gcExchangeCode = null;
            gcBankCode = null;
            gcBankName = null;
            gcOperation = null;
            gcBank = null;
            cbBank = null;
            gcFileName = null;
            ctxtScripFileName = null;
            gcMutualFund = null;
            gcReason = null;
            vwUnMarkBankRecon = null;
            lyoutGrid = null;
            tabControl = null;
            tbExchCALTATRA = null;
            grdExCALTATRA = null;
            tbM = null;
            grdExM = null;
            

            _CurrActionControl = null;
            // Clearing Content and DataContext detaches the visual tree and any bound data from
            // the control itself.
            this.Content = null;
            this.DataContext = null;
        }
        
        #endregion
    }
}

#pragma warning restore 1591
