/*
 * A DevExpress-based WPF form that prepares charge or refund journal vouchers, reshaping itself
 * according to the option string passed to its constructor. Per mode it sets its layout, grid
 * columns and shortcut list, loads series, narration, exchange, account, book-type and other
 * lookups from the DayToDay service, and then fetches rows on Refresh or asks the server for
 * journal files on Export. Several modes first serialize, compress and upload a row list, and only
 * the upload-completed handler calls the service that reads that upload. The fields OptionType,
 * ExportFlag, Saveclick and tcXmlfile carry state between these steps. Each completion handler
 * uses ExportFlag to choose between filling the grid and offering the returned zip for saving. The
 * lookup load started by FillDetails must finish before Refresh or Export, because both read
 * SelectedItem from the combos it fills.
 */
namespace FenraTo.DayToDay.HoldingTransactionCharges
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.IO;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Input;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Charts;
    using AppControls;
    using FenraTo.DayToDayProxy;
    using FenraTo.SystemSupportProxy;
    using FenraTo.AddonProxy;
    using Model;
    using System.ServiceModel;
    using FenraTo.MainReportProxy;
    using DevExpress.Xpf.Grid.LookUp;
    using System.Reflection;
    using DevExpress.Xpf.Controls;
    using DevExpress.Xpf.Editors;
    using System.Windows.Controls.Primitives;
    using TalteTra;
    using System.Globalization;

    /// <summary>
    /// Turnover the charges refund.
    /// </summary>
    public partial class HoldingTra2476 : BaseControl, IBaseControl
    {
        /// <summary>
        /// The clients.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// System support client used only for the account search list;
        /// ctxtFromClient_SearchClicked creates a new one for each search, and Dispose aborts the
        /// last one.
        /// </summary>
        private SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Addon client replaced on every sample-file request or option-history log; it holds only
        /// the most recent instance, which is the one Dispose aborts.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Full account list from the last search. mSearchBox_RadioButtonChecked filters this list
        /// for the prefix buttons, so it must hold the completed result before a filter button is
        /// used.
        /// </summary>
        private List<getClientlisttable> listClient = null;
        /// <summary>
        /// One search window reused for every account search. The constructor wires its Closed and
        /// SearchDone handlers only for HoldingTra2529, GeneralDed2708 and peradd22999.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Column builder for the search window. It is created only in the same constructor
        /// branches that wire mSearchBox, and SearchColumnGenerator calls through it.
        /// </summary>
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Complete book-type list from the lookup load. The exchange handlers pass it to
        /// DataSelection to narrow cboBkpTyp to the chosen exchange. It stays null until
        /// loWebSrv_getTurnoverChargesDetailsCompleted has run with an exchange selected.
        /// </summary>
        private List<Booktype> _BookType;
        /// <summary>
        /// Second search window instance; in this class it is only created and later nulled by
        /// Dispose.
        /// </summary>
        private LDSearchWindow lo_UdsWnd = new LDSearchWindow();
        /// <summary>
        /// Upload control used by CommandImport; UploadFile clears its items before each import, so
        /// it carries one file at a time.
        /// </summary>
        private UploadControl UploadVar = new UploadControl();
        /// <summary>
        /// Uploader for serialized row lists. Its FileUploadCompleted event is the step that issues
        /// the service call reading the uploaded file, so that call never starts before the upload
        /// has ended.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// Names reported by the service results; they are assigned in the completion handlers and
        /// cleared in Dispose.
        /// </summary>
        private string CsvFileName = String.Empty;
        private string ListFileName = String.Empty;
        /// <summary>
        /// Mode string from the constructor. The layout, grid columns, lookup key, request
        /// building, title and shortcuts all compare against it, and values matching none of the
        /// compared literals fall into the final else branches.
        /// </summary>
        private string OptionType = String.Empty;
        /// <summary>
        /// True while the pending request is an export. ExportClick sets it before sending, and
        /// btnBasic_RefreshClick clears it (then sets it again for peradd22999). The completion
        /// handlers clear it after a zip has been written. When it is true, the handlers offer the
        /// returned zip instead of filling the grid.
        /// </summary>
        private bool ExportFlag = false;
        /// <summary>
        /// Set only by the HoldingTra2529 export path. objUploader_FileUploadCompleted checks it to
        /// call the save service rather than the details service, and it is cleared once the saved
        /// file has been written.
        /// </summary>
        private bool Saveclick = false;
        /// <summary>
        /// Name of the search edit that started the current account search, taken from the
        /// client-list completion's UserState. mSearchBox_SearchDone and mSearchBox_Closed switch
        /// on it to fill and refocus ctxtGCST, ctxtSGST, ctxtIGST or ctxtUGST; any other value
        /// matches no case.
        /// </summary>
        private String tcClientCode = String.Empty;
        /// <summary>
        /// Name of the most recently uploaded file. Refresh sends it as tcXmlFileName and the zoom
        /// and upload paths send it as tccompressfile, so the server can find the upload.
        /// UploadFile returns null when it fails, and that null lands here too.
        /// </summary>
        private String tcXmlfile = String.Empty;
        /// <summary>
        /// Selector passed by the caller for the zoom modes. The DpChargesZoom upload branches run
        /// only when it is 1, and the DpChargesZoom2 request branches only when it is 2.
        /// </summary>
        private int tnAngleSelection = 0;
        /// <summary>
        /// Rows handed in by the caller for AutopayZoom; on Refresh or Export they are serialized,
        /// compressed and uploaded as AutoVoucher.Zip.
        /// </summary>
        private List<ModAutoPayVoucher> _AutoPay = new List<ModAutoPayVoucher>();  
        /// <summary>
        /// Rows handed in for ClientSebiZoom; they are uploaded as ClientSebi.Zip in the same way
        /// as _AutoPay.
        /// </summary>
        private List<ClientLedger> _Clientsebi = new List<ClientLedger>();
        /// <summary>
        /// Margin rows for DpChargesZoom, with NADHOCCHARGES already capped by the constructor;
        /// they are uploaded under a generated Margin file name.
        /// </summary>
        private List<MarginFunding> loMarginFund = new List<MarginFunding>();
        /// <summary>
        /// Main reports client, used only for the settlement lookup in CallSettlement.
        /// </summary>
        MainReportsServiceClient loMainWebSrv = null;
        /// <summary>
        /// Sample-file key for CommandSampleFile. When blank, it is set to Import_Generalcharges on
        /// first use and keeps that value.
        /// </summary>
        string lcFileTyp = string.Empty;

        /// <summary>
        /// Raised from loWebSrv_ChequeBounceChargesDetailsCompleted during an export whose
        /// file-generation choice is Y, after the save prompt. JvOutFile is set just before, so
        /// subscribers can read the returned journal zip.
        /// </summary>
        public event EventHandler importJV;
        public clsZipFile JvOutFile;

        /// <summary>
        /// Initializes a new instance of the <see cref="HoldingTra2476" /> class.This Form is used to create Journal for Charges refund for which
        /// Turnover
        /// </summary>	
        public HoldingTra2476(string pOptionType,List<ModAutoPayVoucher> _AutoPayVoucher = null,List<ClientLedger> _ClientSebi = null,List<MarginFunding> loMarginFund = null,int tnAngleSelection = 0)
        {
            // Only peradd22999 sets ActAsTabControl. It is also the one mode whose export result
            // opens an import screen through AddTabItem.
            if (pOptionType == "peradd22999")
                ActAsTabControl = true;
            this.InitializeComponent();
            // OptionType has to be stored before the mode branches below, and before FillDetails,
            // GridColumnGenerator and ShortCutBind read it.
            OptionType = pOptionType;
            _CurrActionControl = Crud;
            // The financial date starts disabled at today. Only DpChargesZoom2 enables it, and
            // that mode sends it as tdFindate and tdJournaldate.
            this.dtFinDate.IsEnabled = false;
            this.dtFinDate.EditValue = DateTime.Today;
            // BrokerageV1851 works from a product and a service tax figure instead of the market
            // amount and date range; its Refresh calls getProductFOBrokerage.
            if (OptionType == "BrokerageV1851")
            {
                this.lytMktAmt.Visibility = Visibility.Collapsed;
                this.lytStartTo.Visibility = Visibility.Collapsed;
                this.lytProduct.Visibility = Visibility.Visible;
                this.lytFileServiceTax.Visibility = Visibility.Visible;
                this.grpGCST.Visibility = Visibility.Collapsed;
            }
            else if(OptionType == "HoldingTra2529") 
            {
                // The amount field is relabelled for cheque bounce. myValidation refuses Refresh
                // while it is blank, and its value is sent as tnChargeamount.
                lytMktAmt.Label = "Bounce Amount";
                this.lytMktAmt.Visibility = this.lytStartTo.Visibility = this.lyUseChqbouncenarration.Visibility = lySeperateentry.Visibility = Visibility.Visible;
                this.lytProduct.Visibility = this.lytFileServiceTax.Visibility = Visibility.Collapsed;
                // Account search is wired here so the GST charge-code edits can be filled from the
                // search window.
                grdColumnGenerate = new SearchBox();
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            }
            else if (OptionType == "GeneralDed2708" || OptionType == "peradd22999")
            {
                txtMktRateAmt.Mask = "n2";
                txtMktRateAmt.MaskType = MaskType.Numeric;
                txtChargeAmt.Mask = "n2";
                lyUseMasterCharges.Visibility = Visibility.Visible;
                txtChargeAmt.MaskType = MaskType.Numeric;
                this.txtMktRateAmt.HorizontalContentAlignment = HorizontalAlignment.Right;
                this.txtChargeAmt.HorizontalContentAlignment = HorizontalAlignment.Right;
                lytMktAmt.Label = "Brokerage Amount";
                this.lyAccSeg.Visibility = this.lytMktAmt.Visibility = this.GrpCtclTypAmt.Visibility = this.GrpServiceState.Visibility = Visibility.Visible;
                this.lytProduct.Visibility = this.lytFileServiceTax.Visibility = this.lytStartTo.Visibility =Visibility.Collapsed;
                grdColumnGenerate = new SearchBox();
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                this.lyiSettlement.Width = 205;
                this.lyUseMasterCharges.Width = 150;
                this.lyAccSeg.Width = 310;
                // peradd22999 is driven by an imported file. Import and Sample File replace
                // Export, most inputs are hidden, and the GST charge codes get fixed defaults that
                // are later sent as tcCgstchargecode, tcIgstchargecode, tcSgstchargecode and
                // tcUgstchargecode.
                if (OptionType == "peradd22999") 
                {
                    Crud.ShowImport = true;
                    Crud.ShowExport = false;
                    Crud.ShowSampleFile = true;
                    this.lblFindate.Visibility = this.lytMktAmt.Visibility = this.GrpCtclTypAmt.Visibility = this.lytFileServiceTax.Visibility = this.lyUseMasterCharges.Visibility = this.lyAccSeg.Visibility = this.lyChargeTyoe.Visibility = Visibility.Collapsed;
                    this.ctxtGCST.Text = "SYSEXCGST";
                    this.ctxtIGST.Text = "SYSEXIGST";
                    this.ctxtUGST.Text = "SYSEXUGST";
                    this.ctxtSGST.Text = "SYSEXSGST";
                }
            }
            else if (OptionType == "BrokerageV92")
            {
                // BrokerageV92 is a settlement-based update. It hides the date range, amounts,
                // narration and grid, and shows Ok instead of Refresh and Export. The transaction
                // date starts at now so dtpTranDate_LostFocus can load settlements for it.
                this.lytExchBookType.Visibility = Visibility.Collapsed;
                this.lyIgnorescripClient.Visibility = Visibility.Visible;
                this.lytEntryMkt.Visibility = this.lytStartTo.Visibility = this.GrpCtclTypAmt.Visibility = this.lytFileServiceTax.Visibility
                    = this.lytFilePerScrip.Visibility = this.lytFileCreditAct.Visibility
                    = this.lytNarrBtnsFlip.Visibility = this.grpGCST.Visibility = this.lytNarration.Visibility = Visibility.Collapsed;
                this.lytMktAmt.Visibility = this.lygrConChargesRefund.Visibility = Visibility.Collapsed;
                Crud.ShowExport = false;
                Crud.ShowExportToExcel = false;
                Crud.ShowRefresh = false;
                Crud.ShowOk = true;
                this.myFlipper.Visibility = Visibility.Collapsed;
                this.lyoutgrpTurn.IsCollapsible = false;
                this.dtpTranDate.Focus();
                this.lyoutTurnovrcharge.Width = 588;
                dtpTranDate.DateTime = DateTime.Now;
            }
            else if (OptionType.Equals("DpChargesZoom") || OptionType.Equals("DpChargesZoom2") || OptionType.Equals("AutopayZoom") || OptionType.Equals("ClientSebiZoom"))
            {
                // DpChargesZoom2 lets the user change the financial date and adds a JV date; both
                // are sent with its request.
                if (OptionType.Equals("DpChargesZoom2"))
                {
                    this.dtFinDate.IsEnabled = true;
                    this.dtJvDt.DateTime = DateTime.Now;
                    this.lyiJVDate.Visibility = Visibility.Visible;
                }
                // The selector is kept only for the zoom modes. The other branches leave the field
                // at 0, so the selector-gated branches never run for them.
                this.tnAngleSelection = tnAngleSelection;
                this.lytMktAmt.Visibility = this.lytStartTo.Visibility = this.grpGCST.Visibility = Visibility.Collapsed;
                // The caller's list replaces the empty default only for the matching mode.
                if (OptionType.Equals("AutopayZoom"))
                    _AutoPay = _AutoPayVoucher;
                if (OptionType.Equals("ClientSebiZoom"))
                    _Clientsebi = _ClientSebi;
                if (OptionType.Equals("DpChargesZoom"))
                {
                    // Caps each row's charge at the absolute till-date balance. A balance of -500
                    // with charges of 800 gives 500, while a balance of 1200 with charges of 300
                    // keeps 300. The caller's rows are changed in place, and the same list is then
                    // kept for upload.
                    foreach (MarginFunding loMargin in loMarginFund )
                    {
                        loMargin.NADHOCCHARGES = Math.Min(Math.Abs(loMargin.NTILLDATEBAL),loMargin.NADHOCCHARGES);
                    }
                    this.loMarginFund = loMarginFund;
                }

            }
            else
            {
                // Default layout for HoldingTra2476 and any unrecognised mode: market amount and
                // date range shown, product and tax inputs hidden.
                this.lytMktAmt.Visibility = Visibility.Visible;
                this.lytStartTo.Visibility = Visibility.Visible;
                this.lytProduct.Visibility = Visibility.Collapsed;
                this.lytFileServiceTax.Visibility = this.grpGCST.Visibility = Visibility.Collapsed;
            }
            // FillDetails starts the asynchronous lookup load, so the combos it fills stay empty
            // until its completion handler runs. CRUDLoaded then binds the toolbar functions.
            this.FillDetails();
            this.ShortCutBind();
            this.CRUDLoaded();
        }
        #region eventhandler declarations
        /// <summary>
        /// Search Box Closed.
        /// </summary>
        /// <param name="sender">
        /// Sender Object
        /// </param>
        /// <param name="e">
        /// eventHandler Object
        /// </param>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            // SearchDone is removed and re-added so a single subscription remains.
            // RadioButtonChecked, which Searchrecord adds on every open, is removed so filter
            // handlers do not pile up across searches.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.mSearchBox_SearchDone);
            // Focus returns to the edit that opened the search.
            switch (tcClientCode)
            {
                case "ctxtGCST":
                    this.ctxtGCST.Focus();
                    break;
                case "ctxtSGST":
                    this.ctxtSGST.Focus();
                    break;
                case "ctxtIGST":
                    this.ctxtIGST.Focus();
                    break;
                case "ctxtUGST":
                    this.ctxtUGST.Focus();
                    break;
            }
            // Clearing the items lets the next search start from an empty grid.
            mSearchBox.ItemsSource = null;
        }

        /// <summary>
        /// Runs when the user confirms a row in the search window, and acts only on a completed
        /// search. The selected account's OOWNCODE goes into the edit named by tcClientCode, and
        /// then the window is hidden. Any exception is written to the error log instead of being
        /// shown.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    getClientlisttable loCode = mSearchBox.GridControl.SelectedItem as getClientlisttable;
                    switch (tcClientCode)
                    {
                        case "ctxtGCST":
                            this.ctxtGCST.Text = loCode.OOWNCODE;
                            break;
                        case "ctxtSGST":
                            this.ctxtSGST.Text = loCode.OOWNCODE;
                            break;
                        case "ctxtIGST":
                            this.ctxtIGST.Text = loCode.OOWNCODE;
                            break;
                        case "ctxtUGST":
                            this.ctxtUGST.Text = loCode.OOWNCODE;
                            break;
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                    loCode = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region searchbox events

        /// <summary>
        /// Defines the search window's five columns from parallel pipe-separated strings. Entry n
        /// of each string describes column n, so captions, field ids, visibility, widths, formats
        /// and editability must keep the same count and order.
        /// </summary>
        private void SearchColumnGenerator()
        {
            try
            {
                this.mSearchBox.Columns.Clear();
                this.mSearchBox.Title = "Account Search";
                string loColnVar = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                string loColnID = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
                string loVisible = "Y|Y|Y|Y|Y";
                string loWidth = "100|250|120|100|120";
                string loFormat = "C|C|C|C|C";
                string loEditable = "N|N|N|N|N";
                this.grdColumnGenerate.Generate(loColnVar, loColnID, loVisible, loWidth, loFormat, loEditable, this.mSearchBox.GridControl, "");
                loColnVar = null;
                loColnID = null;
                loVisible = null;
                loWidth = null;
                loFormat = null;
                loEditable = null;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion
        #region Events

        #region base overrides and overridden functions

        /// <summary>
        /// Load CRUD Buttons 
        /// </summary>
        private void CRUDLoaded()
        {
            // Each toolbar function returns true after running its action. The Refresh and Excel
            // handlers are invoked with null arguments, so they must not rely on sender or e.
            Crud.RefreshFunc = () => { btnBasic_RefreshClick(null, null); return true; };
            Crud.ExportFunc = () => { ExportClick(); return true; };
            Crud.ExportToExcelFunc = () => { btnExcel_Click(null, null); return true; };
            Crud.InfoFunc = () => { InfoClick(); return true; };
            Crud.OkFunc = () => { OkClick(); return true; };
            // Import and Sample File take the methods directly; the constructor makes those
            // buttons visible only for peradd22999.
            Crud.ImportFunc = CommandImport;
            Crud.SampleFileFunc = CommandSampleFile;
        }
        #region SampleFile
        /// <summary>
        /// Requests the sample import layout as a pipe-delimited file from the addon service,
        /// passing the control as user state. No completion handler is attached here.
        /// </summary>
        private bool CommandSampleFile()
        {  
            string lcFileType = string.Empty;
            // The key defaults to Import_Generalcharges the first time and keeps that value
            // afterwards.
            if (string.IsNullOrWhiteSpace(lcFileTyp))
                lcFileTyp = "Import_Generalcharges";
            lcFileType = "Pipe Delimited";
            this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            this.mOptionHistory.getSampleFilesAsync(lcFileTyp, lcFileType, this);
            return true;
        }
        #endregion

        #region Import File

        /// <summary>
        /// Lets the user pick one file and uploads it. The stored name is what the next Refresh
        /// sends as tcXmlFileName. Cancelling leaves tcXmlfile unchanged, errors are logged rather
        /// than shown, and the method returns true in every case.
        /// </summary>
        private bool CommandImport()
        {
            try 
            {
                Microsoft.Win32.OpenFileDialog dialog = new Microsoft.Win32.OpenFileDialog();
                dialog.Filter = "(*.*)|*.*";
                dialog.Multiselect = false;
                // ShowDialog returns a nullable bool; the cast yields true only when a file was
                // chosen.
                if ((bool)dialog.ShowDialog())
                {
                    tcXmlfile = this.UploadFile(new FileInfo(dialog.FileName), "test", UploadVar);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }
        /// <summary>
        /// Queues one file on the given upload control, points the control at the ImportHairCut
        /// handler on the same server as the app's service, and starts the upload. It returns the
        /// file's own name, not the FileName argument, or null when opening or starting fails.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {

            try
            {
                UploadProgressBar.Items.Clear();
                Stream stream = null;

                // The read stream is handed to the upload item, which reads from it while
                // uploading.
                stream = vFileInfo.OpenRead();
                UploadProgressBar.Items.Add( new ItemInfo(vFileInfo.Name, stream));
                // The handler address is derived from the app's service URL by replacing
                // /service1.svc, so .../service1.svc becomes .../Handler/ImportHairCut.ashx. A URL
                // without that part is used unchanged.
                UploadProgressBar.WebHandlerUri =new Uri((Application.Current as FenraTo.App).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadProgressBar_FileUploadCompleted);
                UploadProgressBar.TotalUploadCompleted += new EventHandler(UploadProgressBar_TotalUploadCompleted);
                UploadProgressBar.Visibility = Visibility.Visible;
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Shows the upload control's error text; nothing else is reset.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// No follow-up runs when an import upload ends. The file is used only when Refresh later
        /// sends its name.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
        }
        /// <summary>
        /// The total-completion event of an import has no effect here.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
        }
        #endregion
        /// <summary>
        /// Ok Click Method
        /// </summary>
        private void OkClick()
        {
            // Only BrokerageV92 acts on Ok. Exchange, book type, book-type code and settlement
            // number all come from the selected settlement row, so a settlement must have been
            // loaded and selected. The ignore-scrip checkbox is sent as 1 or 0.
            if (OptionType == "BrokerageV92")
            {
                getTurnChargesRefund loInfo = new getTurnChargesRefund()
                {
                    tcExchangecode = (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE,
                    tcBookType = (leExchBookType.SelectedItem as getSettlementMaster).GROUPNAME,
                    tcbooktypecode = (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE,
                    tcSettlement = (leExchBookType.SelectedItem as getSettlementMaster).VALLAN,
                    tnignoreseperatescrip = chkIgnoreScrip.IsChecked == true ? 1 : 0,
                    tcclientcode = this.txtClient.Text,
                    tcOptionType = OptionType
                };
                // IsLoading stays on until loWebSrv_getProductFOBrokerageCompleted clears it,
                // which happens when ErrorHandle reports no error.
                IsLoading = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getProductFOBrokerageCompleted += new EventHandler<getProductFOBrokerageCompletedEventArgs>(loWebSrv_getProductFOBrokerageCompleted);
                loWebSrv.getProductFOBrokerageAsync(loInfo);
            }
        }

        /// <summary>
        /// Info Click Method
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Export Click uploads or requests the charge data and saves the generated journal files.
        /// </summary>
        private void ExportClick()
        {
            // AutopayZoom export uploads the caller's rows instead of sending them in the request.
            // The upload-completed handler then calls ChequeBounceChargesDetails with the file
            // name. Because ExportFlag is set first, that completion offers the zip. An empty list
            // sends nothing.
            if (OptionType.Equals("AutopayZoom"))
            {
                if (grConChargesRefund != null)
                {
                    if (_AutoPay.Count > 0)
                    {
                        ExportFlag = true;
                        tcXmlfile = "AutoVoucher.Zip";
                        // Rows are serialized, compressed and uploaded under a fixed name, which
                        // the follow-up request passes as tccompressfile.
                        byte[] lcCompressByteArray = ServerSerialization.Client.Serialize(_AutoPay);
                        byte[] loCompressedByteArray = DeCompressor.GetCompressedByteArray(lcCompressByteArray);
                        objUploader = new Uploader(tcXmlfile, loCompressedByteArray);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
            else if (OptionType.Equals("ClientSebiZoom"))
            {
                if(grConChargesRefund != null)
                {
                    if(_Clientsebi.Count >0)
                    {
                        ExportFlag = true;
                        tcXmlfile = "ClientSebi.Zip";
                        byte[] lcCompressByteArray = ServerSerialization.Client.Serialize(_Clientsebi);
                        byte[] loCompressedByteArray = DeCompressor.GetCompressedByteArray(lcCompressByteArray);
                        objUploader = new Uploader(tcXmlfile, loCompressedByteArray);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
            }
            else if (OptionType.Equals("DpChargesZoom") && this.tnAngleSelection == 1)
            {
                if (loMarginFund != null && loMarginFund.Count > 0)
                {
                    ExportFlag = true;
                    // The upload name puts bllBase.getFileName() between Margin and .Zip. This
                    // branch runs only with selector 1 and a non-empty margin list.
                    tcXmlfile = "Margin" +  bllBase.getFileName()+ ".Zip";
                    byte[] lcCompressByteArray = ServerSerialization.Client.Serialize(loMarginFund);
                    byte[] loCompressedByteArray = DeCompressor.GetCompressedByteArray(lcCompressByteArray);
                    objUploader = new Uploader(tcXmlfile, loCompressedByteArray);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
            else if (OptionType.Equals("DpChargesZoom2") && this.tnAngleSelection == 2)
            {
                // DpChargesZoom2 with selector 2 first logs the click through the addon client,
                // then asks the cheque-bounce endpoint directly, without uploading.
                this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                this.mOptionHistory.OptionHistoryAsync("Personal Addon III", "SHCIL DP Recovery Charges - Export Click", 2843);
                ExportFlag = true;
                // With special JV Y, the selected book-type code and the settlement number are
                // added. A blank settlement stays 0; other text must convert with Convert.ToInt32.
                string lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
                string lcSpecialbooktypecode = String.Empty;
                int lcSpecialvallan = 0;
                if (lcSpecialJV == "Y")
                {
                    lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                    if (txtSettle.Text != "")
                        lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
                }
                // Both amounts go out as 0 in this branch. The request depends on the dates,
                // series, exchange, narration, GST codes and the file-generation choice.
                double refundAmt = 0;
                double chargeAmt = 0;
                // Here the start date comes from the entry date, the journal and financial dates
                // from dtFinDate, and the JV date from dtJvDt. tccompressfile carries whatever
                // tcXmlfile holds at that moment. Every combo read here needs a selection, since
                // its cast member is read directly.
                getTurnChargesRefund loInfo = new getTurnChargesRefund()
                {
                    tdStartdate = Convert.ToDateTime(dtEntryDt.EditValue),
                    tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                    tnDatasessionid = 0,
                    tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                    tcSeriestag = "JV",
                    tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                    tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                    tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                    tcNarrationline1 = txtNarration1.Text,
                    tcNarrationline2 = txtNarration2.Text,
                    tcNarrationline3 = txtNarration3.Text,
                    tcNarrationline4 = txtNarration4.Text,
                    tcOffsetaccount = cboCrAccount.Text,
                    tcSpecialjv = lcSpecialJV,
                    tdJournaldate = Convert.ToDateTime(this.dtFinDate.DateTime),
                    tnRefundamount = refundAmt,
                    tnChargeamount = chargeAmt,
                    tcSpecialbooktypecode = lcSpecialbooktypecode,
                    tnSpecialvallan = lcSpecialvallan,
                    tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                    tnServiceTax = 0,
                    tcservicetaxaccount = "",
                    tcCgstchargecode = ctxtGCST.Text,
                    tcIgstchargecode = ctxtIGST.Text,
                    tcSgstchargecode = ctxtSGST.Text,
                    tcUgstchargecode = ctxtUGST.Text,
                    tcOptionType = OptionType,
                    tcCtcltype = this.cboCtclType.Text,
                    tcChargetype = this.cboChargetype.Text,
                    tccompressfile = this.tcXmlfile,
                    tdFindate = Convert.ToDateTime(this.dtFinDate.DateTime),
                    tdJvDate = Convert.ToDateTime(this.dtJvDt.DateTime)
                };

                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.ChequeBounceChargesDetailsCompleted += new EventHandler<ChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_ChequeBounceChargesDetailsCompleted);
                loWebSrv.ChequeBounceChargesDetailsAsync(loInfo);
            }
            else if (OptionType == "HoldingTra2529")
            {
                // Cheque bounce export uploads the rows currently visible in the grid, including
                // edits made there, as ChqBounce.zip. It sets Saveclick so the upload completion
                // calls the save service. ExportFlag is not set on this path, and a grid with no
                // visible rows uploads nothing.
                Saveclick = true;
                List<getTurnChargRefundDetail> _ChequeSave = new List<getTurnChargRefundDetail>();
                foreach (getTurnChargRefundDetail pGrid in grConChargesRefund.VisibleItems)
                {
                    _ChequeSave.Add(pGrid);
                }
                if (_ChequeSave.Count > 0)
                {
                    tcXmlfile = "ChqBounce.zip";
                    byte[] lcCompressByteArray1 = ServerSerialization.Client.Serialize(_ChequeSave);
                    byte[] loCompressedByteArray1 = DeCompressor.GetCompressedByteArray(lcCompressByteArray1);
                    objUploader = new Uploader(tcXmlfile, loCompressedByteArray1);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                }
            }
            else
            {
                // The remaining modes export only after Refresh has filled the grid; otherwise the
                // user is asked to refresh and nothing is sent.
                if (grConChargesRefund == null || grConChargesRefund.VisibleRowCount == 0)
                {
                    MessageHelper.Show("Please Click on Refresh. To Download the Data");
                    return;
                }
                else
                {
                    ExportFlag = true;
                    string lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
                    string lcSpecialbooktypecode = String.Empty;
                    int lcSpecialvallan = 0;
                    if (lcSpecialJV == "Y")
                    {
                        lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                        if (txtSettle.Text != "")
                            lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
                    }
                    // For GeneralDed2708 or peradd22999 the market field goes to chargeAmt, so
                    // 250.50 gives 250.5. In the other modes reaching here it goes to refundAmt
                    // through Convert.ToInt32, so the text must be a whole number such as 300.
                    double refundAmt = 0;
                    double chargeAmt = 0;
                    if(OptionType == "HoldingTra2529" || OptionType == "GeneralDed2708" || OptionType == "peradd22999")
                        chargeAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToDouble(txtMktRateAmt.Text);
                    else
                        refundAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToInt32(txtMktRateAmt.Text);
                    // For these two options the refund field is taken from Charge Amount instead,
                    // and it is parsed as a double.
                    if (OptionType == "GeneralDed2708" || OptionType == "peradd22999")
                        refundAmt = string.IsNullOrWhiteSpace(txtChargeAmt.Text) ? 0 : Convert.ToDouble(txtChargeAmt.Text);
                    // Same request shape as Refresh, plus the use-master-charges flag and
                    // tnAngleSelection fixed at 0. The journal date comes from dtEntryDt.
                    getTurnChargesRefund loInfo = new getTurnChargesRefund()
                    {
                        tdStartdate = Convert.ToDateTime(dtStartDt.EditValue),
                        tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                        tnDatasessionid = 0,
                        tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                        tcSeriestag = "JV",
                        tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                        tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                        tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                        tcNarrationline1 = txtNarration1.Text,
                        tcNarrationline2 = txtNarration2.Text,
                        tcNarrationline3 = txtNarration3.Text,
                        tcNarrationline4 = txtNarration4.Text,
                        tcOffsetaccount = cboCrAccount.Text,
                        tcSpecialjv = lcSpecialJV,
                        tdJournaldate = Convert.ToDateTime(dtEntryDt.DateTime),
                        tnRefundamount = refundAmt,
                        tnChargeamount = chargeAmt,
                        tcSpecialbooktypecode = lcSpecialbooktypecode,
                        tnSpecialvallan = lcSpecialvallan,
                        tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                        tnServiceTax = 0,
                        tcservicetaxaccount = "",
                        tcCgstchargecode = ctxtGCST.Text,
                        tcIgstchargecode =ctxtIGST.Text,
                        tcSgstchargecode =ctxtSGST.Text,
                        tcUgstchargecode =ctxtUGST.Text,
                        tcOptionType=OptionType,
                        tcCtcltype = this.cboCtclType.Text,
                        tcChargetype = this.cboChargetype.Text,
                        tnAngleSelection=0,
                        tnUsemastersetting = chkUseMasterCharges.IsChecked == true ? 1 : 0,
                    };
                    // The cheque-bounce modes, and DpChargesZoom without selector 1, use
                    // ChequeBounceChargesDetails. Everything else reaching here, such as
                    // HoldingTra2476, uses the turnover endpoint.
                    if (OptionType == "HoldingTra2529" || OptionType.Equals("DpChargesZoom") || OptionType.Equals("GeneralDed2708") || OptionType == "peradd22999")
                    {
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.ChequeBounceChargesDetailsCompleted += new EventHandler<ChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_ChequeBounceChargesDetailsCompleted);
                        loWebSrv.ChequeBounceChargesDetailsAsync(loInfo);
                    }
                    else
                    {
                        // The turnover endpoint is told this request is an Export click, so its
                        // completion returns a save file rather than grid rows.
                        loInfo.tcButtonClick = "Export";
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.getTurnoChargesRefundDetailsCompleted += new EventHandler<getTurnoChargesRefundDetailsCompletedEventArgs>(loWebSrv_getTurnoChargesRefundDetailsCompleted);
                        loWebSrv.getTurnoChargesRefundDetailsAsync(loInfo);
                    }
                }
            }
        }
        /// <summary>
        /// Send Data To Client Side to Generate Excel. 
        /// </summary>
        /// <param name="sender">
        /// Sender Object
        /// </param>
        /// <param name="e">
        /// EventHandler Object
        /// </param>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            // Exports the grid as shown through TalteTra.ExportToExcel, with a header built from
            // the company's financial year and dates. Only a grid that has an items source is
            // exported.
            try
            {
                string lcHeaderText = string.Empty;
                GridControl LDReport = grConChargesRefund;
                if (LDReport.ItemsSource != null)
                {
                    this.IsLoading = true;
                    // Two modes also log the Excel click through the addon client before
                    // exporting.
                    if (OptionType == "HoldingTra2476")
                    {
                        this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        this.mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - HOLDING + TRANSACTION CHARGES - Cheque Bounce Charges - Excel Click", 2476);
                    }
                    if (OptionType == "DpChargesZoom2")
                    {
                        this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        this.mOptionHistory.OptionHistoryAsync("Personal Addon III", "SHCIL DP Recovery Charges - Excel Click", 2843);
                    }
                    // The header title depends on the mode. Its segments are separated by | and
                    // include today's run date and the financial start and end dates.
                    if (OptionType == "HoldingTra2529")
                        lcHeaderText = "Cheque Bounce Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    else if (OptionType == "GeneralDed2708")
                        lcHeaderText = "CTCL Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    else if (OptionType == "DpChargesZoom")
                        lcHeaderText = "DP Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    else if (OptionType.Equals("AutopayZoom"))
                        lcHeaderText = "Auto Pay Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    else if (OptionType.Equals("ClientSebiZoom"))
                        lcHeaderText = "Client Sebi Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    else
                        lcHeaderText = "Turnover Charges Refund for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|";
                    string clAgencyColumnHeader = "CCLIENTNAME";
                    string clColumncolor = "Cyan";
                    // The export returns an error text rather than throwing; an empty or
                    // whitespace result means success.
                    string error = TalteTra.ExportToExcel.ExportDataGrid(LDReport, @"TurnoverChargRefund.xml", "TurnoverChargeRefund", lcHeaderText, CurrentCompany.Telnofen, clAgencyColumnHeader, clColumncolor, AppResources.XLVersion,0,null);
                    if (!string.IsNullOrWhiteSpace(error))
                    {
                        // A locked-file message is replaced with a shorter one telling the user
                        // the file is already open.
                        if (error.Contains("The process cannot access the file"))
                        {
                            error="File Already Open Cannot Save the File";
                        }
                        MessageHelper.Show(error, "Excel");
                    }
                    this.IsLoading = false;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
            }
            catch (Exception ex)
            {
                // IsLoading is reset here as well, so a failed export does not leave the loading
                // state on.
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Used only by Refresh for HoldingTra2529. A blank amount shows a message tied to the
        /// amount field and stops the refresh.
        /// </summary>
        private bool myValidation()
        {
            if(string.IsNullOrWhiteSpace(txtMktRateAmt.Text))
            {
                MessageHelper.Show("Enter Bounce Amount","Bounce Amount Problem",txtMktRateAmt);
                return false;
            }
            return true;
        }
        /// <summary>
        /// Refresh Click Method
        /// </summary>
        private void btnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            // Refresh starts as a non-export request so that completions fill the grid;
            // peradd22999 turns the flag back on below. The flipper timer started here is stopped
            // by the completion handlers.
            ExportFlag = false;
            this.myFlipper.StartTimer();
            // Special JV settings are read before any mode check, so cboSpecialJV needs a
            // selection even for BrokerageV1851.
            string lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
            string lcSpecialbooktypecode = String.Empty;
            int lcSpecialvallan = 0;
            if (lcSpecialJV == "Y")
            {
                lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                if (txtSettle.Text != "")
                    lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
            }
            if (OptionType == "BrokerageV1851")
            {
                // The entry date is re-parsed from its displayed text, which must match dd/MM/yyyy
                // exactly or ParseExact throws. The parsed date serves as both journal date and
                // start date.
                DateTime lDTEntryDt = DateTime.ParseExact(this.dtEntryDt.DisplayText, "dd/MM/yyyy", CultureInfo.InvariantCulture);
                // Service tax defaults to 0 when blank. The product code comes from cbcProduct,
                // which is filled only for this mode.
                getTurnChargesRefund loInfo = new getTurnChargesRefund()
                {
                    tdJournaldate = lDTEntryDt,
                    tcSpecialjv = lcSpecialJV,
                    tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                    tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                    tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                    tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                    tcSpecialbooktypecode = lcSpecialbooktypecode,
                    tnSpecialvallan = lcSpecialvallan,
                    tnServiceTax = String.IsNullOrWhiteSpace(txtServiceTax.Text) ? 0 : Convert.ToDouble(txtServiceTax.Text),
                    tdStartdate = lDTEntryDt,
                    tnProductCode= (cbcProduct.SelectedItem as GetProductMaster).NPRODUCTCODE,
                    tcOffsetaccount = cboCrAccount.Text,
                    tcservicetaxaccount = txtServiceTaxAc.Text,
                    tcNarrationline1 = txtNarration1.Text,
                    tcNarrationline2 = txtNarration2.Text,
                    tcNarrationline3 = txtNarration3.Text,
                    tcNarrationline4 = txtNarration4.Text,
                    tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                };
                IsLoading = true;
                // The grid is emptied before the product-brokerage call, whose completion shows a
                // success message and loads no rows.
                grConChargesRefund.ItemsSource = null;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.getProductFOBrokerageCompleted += new EventHandler<getProductFOBrokerageCompletedEventArgs>(loWebSrv_getProductFOBrokerageCompleted);
                loWebSrv.getProductFOBrokerageAsync(loInfo);
            }
            else if ((OptionType == "HoldingTra2529" && myValidation()) ||  (OptionType == "HoldingTra2476" || OptionType.Equals("DpChargesZoom") || OptionType.Equals("DpChargesZoom2") || OptionType .Equals("AutopayZoom") || OptionType.Equals("GeneralDed2708") || OptionType.Equals("ClientSebiZoom") || OptionType == "peradd22999"))
            {
                // Reached for HoldingTra2529 only when myValidation passes, and for the other
                // listed modes unconditionally. Modes not listed, such as BrokerageV92, send
                // nothing from Refresh.
                double refundAmt=0;
                double chargeAmt = 0;
                // Same amount mapping as ExportClick: the market field is a charge for the three
                // charge modes, and otherwise a refund that must be a whole number for
                // Convert.ToInt32.
                if (OptionType == "HoldingTra2529" || OptionType == "GeneralDed2708" || OptionType == "peradd22999")
                    chargeAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToDouble(txtMktRateAmt.Text);
                else
                    refundAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToInt32(txtMktRateAmt.Text);
                if (OptionType == "GeneralDed2708" || OptionType == "peradd22999")
                    refundAmt = string.IsNullOrWhiteSpace(txtChargeAmt.Text) ? 0 : Convert.ToDouble(txtChargeAmt.Text);
                // One request object serves both the cheque-bounce and the turnover endpoints.
                // tcXmlFileName carries the last imported file name, which peradd22999 relies on.
                getTurnChargesRefund loInfo = new getTurnChargesRefund()
                {
                    tdStartdate = Convert.ToDateTime(dtStartDt.EditValue),
                    tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                    tnDatasessionid = 0,
                    tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                    tcSeriestag = "JV",
                    tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                    tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                    tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                    tcNarrationline1 = txtNarration1.Text,
                    tcNarrationline2 = txtNarration2.Text,
                    tcNarrationline3 = txtNarration3.Text,
                    tcNarrationline4 = txtNarration4.Text,
                    tcOffsetaccount = cboCrAccount.Text,
                    tcSpecialjv = lcSpecialJV,
                    tdJournaldate = Convert.ToDateTime(dtEntryDt.DateTime),
                    tnRefundamount = refundAmt,
                    tnChargeamount = chargeAmt,
                    tcSpecialbooktypecode = lcSpecialbooktypecode,
                    tnSpecialvallan = lcSpecialvallan,
                    tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                    tnServiceTax = 0,
                    tcservicetaxaccount = "",
                    tcCgstchargecode = ctxtGCST.Text,
                    tcIgstchargecode =ctxtIGST.Text,
                    tcSgstchargecode =ctxtSGST.Text,
                    tcUgstchargecode =ctxtUGST.Text,
                    tcCtcltype = this.cboCtclType.Text,
                    tcChargetype=this.cboChargetype.Text,
                    tcOptionType=OptionType,
                    tnSeperateentry=chkSeperateentry.IsChecked==true?1:0,
                    tnUseChqbouncenarration=chkUseChqbouncenarration.IsChecked==true?1:0,
                    tnUsemastersetting=chkUseMasterCharges.IsChecked==true?1:0,
                    tnAcrosssegment=chkAccSeg.IsChecked==true?1:0,
                    tcXmlFileName=this.tcXmlfile
                };
                
                // The grid is cleared and the loading state set before any branch, including the
                // upload branches, whose results arrive through objUploader_FileUploadCompleted.
                grConChargesRefund.ItemsSource = null;
                IsLoading = true;
                if (OptionType == "HoldingTra2529" || OptionType.Equals("GeneralDed2708") || OptionType == "peradd22999")
                {
                    // peradd22999 marks its refresh as an export, so the completion both fills the
                    // grid and offers the generated files and the JV import.
                    if (OptionType == "peradd22999")
                        ExportFlag = true;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.ChequeBounceChargesDetailsCompleted += new EventHandler<ChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_ChequeBounceChargesDetailsCompleted);
                    loWebSrv.ChequeBounceChargesDetailsAsync(loInfo);
                }
                else if (OptionType.Equals("AutopayZoom"))
                {
                    // AutopayZoom refresh uploads the caller's rows. With ExportFlag false, the
                    // follow-up completion fills the grid with the server's result.
                    if (_AutoPay.Count > 0)
                    {
                        tcXmlfile = "AutoVoucher.Zip";
                        byte[] lcCompressByteArray1 = ServerSerialization.Client.Serialize(_AutoPay);
                        byte[] loCompressedByteArray1 = DeCompressor.GetCompressedByteArray(lcCompressByteArray1);
                        objUploader = new Uploader(tcXmlfile, loCompressedByteArray1);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
                else if (OptionType.Equals("DpChargesZoom") && this.tnAngleSelection == 1)
                {
                    if (loMarginFund != null && loMarginFund.Count > 0)
                    {
                        // Same generated Margin name as the export path; this runs only with
                        // selector 1 and a non-empty margin list.
                        tcXmlfile = "Margin" + bllBase.getFileName() + ".Zip";
                        byte[] lcCompressByteArray = ServerSerialization.Client.Serialize(loMarginFund);
                        byte[] loCompressedByteArray = DeCompressor.GetCompressedByteArray(lcCompressByteArray);
                        objUploader = new Uploader(tcXmlfile, loCompressedByteArray);
                        objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
                else if (OptionType.Equals("DpChargesZoom2") && this.tnAngleSelection == 2)
                {
                    // DpChargesZoom2 rebuilds the special JV values and amounts. It is not among
                    // the charge modes, so the market field goes to refundAmt and must be a whole
                    // number.
                    lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
                    lcSpecialbooktypecode = String.Empty;
                    lcSpecialvallan = 0;
                    if (lcSpecialJV == "Y")
                    {
                        lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                        if (txtSettle.Text != "")
                            lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
                    }
                    refundAmt = 0;
                    chargeAmt = 0;
                    if (OptionType == "HoldingTra2529" || OptionType == "GeneralDed2708")
                        chargeAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToDouble(txtMktRateAmt.Text);
                    else
                        refundAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToInt32(txtMktRateAmt.Text);
                    if (OptionType == "GeneralDed2708")
                        refundAmt = string.IsNullOrWhiteSpace(txtChargeAmt.Text) ? 0 : Convert.ToInt32(txtChargeAmt.Text);
                    // The start date comes from the entry date, and the journal and financial
                    // dates from dtFinDate. This matches the DpChargesZoom2 export request except
                    // that no JV date is sent.
                    getTurnChargesRefund poInfo = new getTurnChargesRefund()
                    {
                        tdStartdate = Convert.ToDateTime(dtEntryDt.EditValue),
                        tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                        tnDatasessionid = 0,
                        tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                        tcSeriestag = "JV",
                        tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                        tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                        tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                        tcNarrationline1 = txtNarration1.Text,
                        tcNarrationline2 = txtNarration2.Text,
                        tcNarrationline3 = txtNarration3.Text,
                        tcNarrationline4 = txtNarration4.Text,
                        tcOffsetaccount = cboCrAccount.Text,
                        tcSpecialjv = lcSpecialJV,
                        tdJournaldate = Convert.ToDateTime(dtFinDate.DateTime),
                        tnRefundamount = refundAmt,
                        tnChargeamount = chargeAmt,
                        tcSpecialbooktypecode = lcSpecialbooktypecode,
                        tnSpecialvallan = lcSpecialvallan,
                        tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                        tnServiceTax = 0,
                        tcservicetaxaccount = "",
                        tcCgstchargecode = ctxtGCST.Text,
                        tcIgstchargecode = ctxtIGST.Text,
                        tcSgstchargecode = ctxtSGST.Text,
                        tcUgstchargecode = ctxtUGST.Text,
                        tcOptionType = OptionType,
                        tcCtcltype = this.cboCtclType.Text,
                        tcChargetype = this.cboChargetype.Text,
                        tccompressfile = this.tcXmlfile,
                        tdFindate = Convert.ToDateTime(this.dtFinDate.DateTime)
                    };

                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.ChequeBounceChargesDetailsCompleted += new EventHandler<ChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_ChequeBounceChargesDetailsCompleted);
                    loWebSrv.ChequeBounceChargesDetailsAsync(poInfo);
                }
                else if (OptionType.Equals("ClientSebiZoom"))
                {
                    // ClientSebiZoom refresh uploads the caller's rows the same way its export
                    // does; an empty list uploads nothing.
                    if(grConChargesRefund != null)
                    {
                        if(_Clientsebi.Count >0)
                        {
                            tcXmlfile = "ClientSebi.Zip";
                            byte[] lcCompressByteArray1 = ServerSerialization.Client.Serialize(_Clientsebi);
                            byte[] loCompressedByteArray1 = DeCompressor.GetCompressedByteArray(lcCompressByteArray1);
                            objUploader = new Uploader(tcXmlfile, loCompressedByteArray1);
                            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                    }
                    
                }
                else
                {
                    // This fallback covers HoldingTra2476 and any zoom mode whose selector did not
                    // match; they use the turnover endpoint marked as a Refresh click.
                    loInfo.tcButtonClick = "Refresh";
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getTurnoChargesRefundDetailsCompleted += new EventHandler<getTurnoChargesRefundDetailsCompletedEventArgs>(loWebSrv_getTurnoChargesRefundDetailsCompleted);
                    loWebSrv.getTurnoChargesRefundDetailsAsync(loInfo);
                }
            }
        }
        /// <summary>
        /// Shows the uploader's error text to the user.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Second step of every objUploader path: once the serialized rows are on the server, this
        /// sends the request that names them.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // After a cheque bounce export, the save service is called with the request and,
                // as a separate argument, the uploaded file name. The charge amount comes from the
                // market field and the refund is 0.
                if (Saveclick == true && OptionType == "HoldingTra2529")
                {
                    string lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
                    string lcSpecialbooktypecode = String.Empty;
                    int lcSpecialvallan = 0;
                    if (lcSpecialJV == "Y")
                    {
                        lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                        if (txtSettle.Text != "")
                            lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
                    }
                    double refundAmt = 0;
                    double chargeAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToDouble(txtMktRateAmt.Text);
                    getTurnChargesRefund loInfo = new getTurnChargesRefund()
                    {
                        tdStartdate = Convert.ToDateTime(dtStartDt.EditValue),
                        tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                        tnDatasessionid = 0,
                        tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                        tcSeriestag = "JV",
                        tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                        tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                        tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                        tcNarrationline1 = txtNarration1.Text,
                        tcNarrationline2 = txtNarration2.Text,
                        tcNarrationline3 = txtNarration3.Text,
                        tcNarrationline4 = txtNarration4.Text,
                        tcOffsetaccount = cboCrAccount.Text,
                        tcSpecialjv = lcSpecialJV,
                        tdJournaldate = Convert.ToDateTime(dtEntryDt.DateTime),
                        tnRefundamount = refundAmt,
                        tnChargeamount = chargeAmt,
                        tcSpecialbooktypecode = lcSpecialbooktypecode,
                        tnSpecialvallan = lcSpecialvallan,
                        tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                        tnServiceTax = 0,
                        tcservicetaxaccount = "",
                        tcCgstchargecode = ctxtGCST.Text,
                        tcIgstchargecode = ctxtIGST.Text,
                        tcSgstchargecode = ctxtSGST.Text,
                        tcUgstchargecode = ctxtUGST.Text,
                        tcOptionType = OptionType,
                        tcCtcltype = this.cboCtclType.Text,
                        tcChargetype = this.cboChargetype.Text,
                        tnAngleSelection = 0,
                        tnSeperateentry = chkSeperateentry.IsChecked == true ? 1 : 0,
                        tnUseChqbouncenarration = chkUseChqbouncenarration.IsChecked == true ? 1 : 0,
                        tnUsemastersetting = chkUseMasterCharges.IsChecked == true ? 1 : 0
                    };

                    // IsLoading is set for the save call and cleared in
                    // loWebSrv_SaveChequeBounceChargesDetailsCompleted.
                    IsLoading = true;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.SaveChequeBounceChargesDetailsCompleted += new EventHandler<SaveChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_SaveChequeBounceChargesDetailsCompleted);
                    loWebSrv.SaveChequeBounceChargesDetailsAsync(loInfo,tcXmlfile);
                }
                else                
                {
                    // The zoom-list uploads go to ChequeBounceChargesDetails with tccompressfile
                    // naming the upload. ExportFlag then decides in the completion whether rows
                    // fill the grid or a zip is offered.
                    string lcSpecialJV = (cboSpecialJV.SelectedItem as tblld).Str1;
                    string lcSpecialbooktypecode = String.Empty;
                    int lcSpecialvallan = 0;
                    if (lcSpecialJV == "Y")
                    {
                        lcSpecialbooktypecode = (cboBkpTyp.SelectedItem as Booktype).GroupCode;
                        if (txtSettle.Text != "")
                            lcSpecialvallan = Convert.ToInt32(txtSettle.Text);
                    }
                    // For the zoom modes the market field becomes refundAmt through
                    // Convert.ToInt32, so blank gives 0 and 300 gives 300.
                    double refundAmt = 0;
                    double chargeAmt = 0;
                    if (OptionType == "HoldingTra2529" || OptionType == "GeneralDed2708")
                        chargeAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToDouble(txtMktRateAmt.Text);
                    else
                        refundAmt = string.IsNullOrWhiteSpace(txtMktRateAmt.Text) ? 0 : Convert.ToInt32(txtMktRateAmt.Text);
                    if (OptionType == "GeneralDed2708")
                        refundAmt = string.IsNullOrWhiteSpace(txtChargeAmt.Text) ? 0 : Convert.ToInt32(txtChargeAmt.Text);
                    getTurnChargesRefund loInfo = new getTurnChargesRefund()
                    {
                        tdStartdate = Convert.ToDateTime(dtStartDt.EditValue),
                        tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                        tnDatasessionid = 0,
                        tcSeriescode = (cboSeriesCode.SelectedItem as getSeriesmaster).SERIESCODE,
                        tcSeriestag = "JV",
                        tcExchangecode = (cboExch.SelectedItem as getExchangemaster).CODE,
                        tcExchangeoperation = (cboExch.SelectedItem as getExchangemaster).OPERATION,
                        tcSegmentpermitted = (cboExch.SelectedItem as getExchangemaster).CSEGMENTPERMITTED,
                        tcNarrationline1 = txtNarration1.Text,
                        tcNarrationline2 = txtNarration2.Text,
                        tcNarrationline3 = txtNarration3.Text,
                        tcNarrationline4 = txtNarration4.Text,
                        tcOffsetaccount = cboCrAccount.Text,
                        tcSpecialjv = lcSpecialJV,
                        tdJournaldate = Convert.ToDateTime(dtEntryDt.DateTime),
                        tnRefundamount = refundAmt,
                        tnChargeamount = chargeAmt,
                        tcSpecialbooktypecode = lcSpecialbooktypecode,
                        tnSpecialvallan = lcSpecialvallan,
                        tcFileGenerate = (cboFileGen.SelectedItem as tblld).Str1,
                        tnServiceTax = 0,
                        tcservicetaxaccount = "",
                        tcCgstchargecode = ctxtGCST.Text,
                        tcIgstchargecode = ctxtIGST.Text,
                        tcSgstchargecode = ctxtSGST.Text,
                        tcUgstchargecode = ctxtUGST.Text,
                        tcOptionType = OptionType,
                        tcCtcltype = this.cboCtclType.Text,
                        tcChargetype = this.cboChargetype.Text,
                        tccompressfile = this.tcXmlfile

                    };
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.ChequeBounceChargesDetailsCompleted += new EventHandler<ChequeBounceChargesDetailsCompletedEventArgs>(loWebSrv_ChequeBounceChargesDetailsCompleted);
                    loWebSrv.ChequeBounceChargesDetailsAsync(loInfo);
                }
            }
            catch (Exception ex)
            {
                // A failure while building or sending the request, such as a combo without a
                // selection, is logged and the loading state cleared.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.IsLoading = false;
            }
        }
        /// <summary>
        /// Completion of the cheque bounce save. After a clean result it asks whether to save, then
        /// writes the returned JV zip to the chosen file, using the server-supplied name as the
        /// default.
        /// </summary>
        private void loWebSrv_SaveChequeBounceChargesDetailsCompleted(object sender, SaveChequeBounceChargesDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            // The handler detaches itself, because a fresh client is created and subscribed for
            // each save.
            loWebSrv.SaveChequeBounceChargesDetailsCompleted -= loWebSrv_SaveChequeBounceChargesDetailsCompleted;
            List<ListContainer> _ListContainer = null;
            // Both checks must pass: ErrorHandle for the call error, and Execute for unpacking the
            // result list.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _ListContainer))
            {
                ErrorWindow.Result mResult =  MessageHelper.Show("Do you want to Save ?", "Cheque Bounce Charges", MsgBoxBtnType.YesNo);
                if (mResult == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog oDialog = new SaveFileDialog
                    {
                        DefaultExt = "*.zip",
                        Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*",
                        DefaultFileName = e.JvOutFile.ZipName,
                        FilterIndex = 1
                    };
                    if (oDialog.ShowDialog() == true)
                    {
                        // The zip bytes are written in one block, and closing the writer also
                        // closes the dialog's stream.
                        BinaryWriter writer = new BinaryWriter(oDialog.OpenFile());
                        writer.Write(e.JvOutFile.ZipStream);
                        writer.Close();
                        // Both flags are cleared only once a file has been written; declining the
                        // prompt or the dialog leaves them as they were.
                        ExportFlag = false;
                        Saveclick = false;
                        ErrorWindow.Result nResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                        // Open lets the user unzip and open the saved file straight away.
                        if (nResult == ErrorWindow.Result.Open)
                            DeCompressor.UnZipFileOpen(oDialog.FileName);
                    }
                }
            }
        }
        /// <summary>
        /// Completion of ChequeBounceChargesDetails for refreshes, exports and upload follow-ups.
        /// It fills the grid when the request was not an export. During an export it offers the zip
        /// when file generation is Y, raises importJV, and for peradd22999 opens the returned JV in
        /// an import tab.
        /// </summary>
        private void loWebSrv_ChequeBounceChargesDetailsCompleted(object sender, ChequeBounceChargesDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            myFlipper.StopTimer();
            // Detaches itself, since every request creates a new client and attaches again.
            loWebSrv.ChequeBounceChargesDetailsCompleted -= loWebSrv_ChequeBounceChargesDetailsCompleted;
            List<ListContainer> _ListContainer = null;
            // The file-generation choice is read before the result is checked, so cboFileGen must
            // have a selection.
            string _completezip = (cboFileGen.SelectedItem as tblld).Str1;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _ListContainer))
            {
                ListFileName = e.Result.ZipName;
                // peradd22999 fills the grid even though its refresh is flagged as an export.
                if(!ExportFlag || OptionType == "peradd22999")
                {
                    grConChargesRefund.ItemsSource = DeCompressor.Execute<List<getTurnChargRefundDetail>>(_ListContainer[0].ListItem,"");
                }
                if (ExportFlag)
                {
                    // HoldingTra2529 skips this save step; its files come from the save service
                    // instead.
                    if (OptionType != "HoldingTra2529")
                    {
                        if (_completezip == "Y")
                        {
                            ErrorWindow.Result mResult = MessageHelper.Show("Do you want to Save ?", "Turnover Reversal Brokerage", MsgBoxBtnType.YesNo);
                            if (mResult == ErrorWindow.Result.Yes)
                            {
                                // The default name is the returned zip name with .zip appended.
                                SaveFileDialog oDialog = new SaveFileDialog
                                {
                                    DefaultExt = "*.zip",
                                    Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*",
                                    DefaultFileName = e.lozip.ZipName + ".zip",
                                    FilterIndex = 1
                                };
                                if (oDialog.ShowDialog() == true)
                                {
                                    BinaryWriter writer = new BinaryWriter(oDialog.OpenFile());
                                    writer.Write(e.lozip.ZipStream);
                                    writer.Close();
                                    // ExportFlag is cleared only after a successful write.
                                    ExportFlag = false;
                                    ErrorWindow.Result nResult =MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                                    if (nResult == ErrorWindow.Result.Open)
                                        DeCompressor.UnZipFileOpen(oDialog.FileName);
                                }
                            }
                            // importJV fires whether or not the user saved, but only when file
                            // generation is Y and a handler is subscribed.
                            if (importJV != null)
                            {
                                JvOutFile = e.JvOutFile;
                                importJV(this, e);
                            }
                        }
                        // Regardless of the file-generation choice, peradd22999 hands the returned
                        // JV stream to a PaymentImport screen in a new tab whenever the stream
                        // exists.
                        if (OptionType == "peradd22999" &&  e.JvOutFile != null && e.JvOutFile.ZipStream != null)
                        {
                            // The zip name is emptied before the import screen is built, so the
                            // screen receives an empty name.
                            e.JvOutFile.ZipName = "";
                            FenraTo.Import.PaymentImport impJv = new FenraTo.Import.PaymentImport(e.JvOutFile.ZipStream, "ImportUtil742", true, null, "",e.JvOutFile.ZipName);
                            AddTabItem(impJv, "JV Import-General Charges");
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Completion of the product brokerage update used by BrokerageV1851 Refresh and
        /// BrokerageV92 Ok. Only a clean result shows the success message and clears the loading
        /// state. The flipper timer is stopped only for modes other than BrokerageV92, whose Ok
        /// never starts it.
        /// </summary>
        void loWebSrv_getProductFOBrokerageCompleted(object sender, getProductFOBrokerageCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                MessageHelper.Show("Record Updated Successfully");
                if (OptionType == "BrokerageV92")
                {
                    IsLoading = false;
                }
                else
                {
                    IsLoading = false;
                    myFlipper.StopTimer();
                }
            }
        }
        /// <summary>
        /// Completion of the turnover endpoint. It records the returned CSV and list file names,
        /// fills the grid for a refresh, and for an export offers e.SaveFile when file generation
        /// is Y.
        /// </summary>
        void loWebSrv_getTurnoChargesRefundDetailsCompleted(object sender, getTurnoChargesRefundDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            myFlipper.StopTimer();
            // Detaches itself so the next request's fresh subscription is the only one.
            loWebSrv.getTurnoChargesRefundDetailsCompleted -= loWebSrv_getTurnoChargesRefundDetailsCompleted;
            List<ListContainer> _ListContainer = null;
            string _completezip = (cboFileGen.SelectedItem as tblld).Str1;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out _ListContainer))
            {
                CsvFileName = e.CsvFileName;
                ListFileName = e.Result.ZipName;
                if (!ExportFlag)
                {
                    grConChargesRefund.ItemsSource = DeCompressor.Execute<List<getTurnChargRefundDetail>>(_ListContainer[0].ListItem,"");
                }
                if (ExportFlag)
                {
                    if (_completezip == "Y")
                    {
                        ErrorWindow.Result mResult = MessageHelper.Show("Do you want to Save ?", "Turnover Reversal Brokerage", MsgBoxBtnType.YesNo);
                        if (mResult == ErrorWindow.Result.Yes)
                        {
                            // The default name is the returned zip name plus .zip. After writing,
                            // ExportFlag is cleared and the user may open the file.
                            SaveFileDialog oDialog = new SaveFileDialog
                            {
                                DefaultExt = "*.zip",
                                Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*",
                                DefaultFileName = e.SaveFile.ZipName + ".zip",
                                FilterIndex = 1
                            };
                            if (oDialog.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(oDialog.OpenFile());
                                writer.Write(e.SaveFile.ZipStream);
                                writer.Close();
                                ExportFlag = false;
                                ErrorWindow.Result nResult = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OkOpen);
                                if (nResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(oDialog.FileName);
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Starts an account search from one of the GST code edits. It sets up the columns, sends a
        /// fresh client request keyed by the edit's name, and opens the window straight away with
        /// its loading panel while the list arrives.
        /// </summary>
        void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // tcClientCode is cleared so nothing is filled until the list completion restores it
            // from UserState.
            tcClientCode = String.Empty;
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            mClient.getClientListAsync((sender as MySearchEdit).Name);
            Searchrecord();
        }
        /// <summary>
        /// Fills the search window with the returned accounts. listClient is replaced with an empty
        /// list first, so after a failed call the filters work on an empty list rather than the
        /// previous one.
        /// </summary>
        void mClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = false;
            mClient.getClientListCompleted -= mClient_getClientListCompleted;
            listClient = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClient, true, "", ""))
            {
                // Stored here so SearchDone and Closed know which edit to fill and refocus.
                tcClientCode = Convert.ToString(e.UserState);
                mSearchBox.ItemsSource = listClient;
            }
        }
        /// <summary>
        /// Opens the search window. The radio-button handler is added on each open, and
        /// mSearchBox_Closed removes it again.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }
        /// <summary>
        /// Filters the account list by the caption of the chosen radio button. All shows the full
        /// list; any other caption keeps accounts whose code starts with it, so caption A keeps
        /// A1001 and drops B200.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mSearchBox.GridControl.ItemsSource = null;
            string lcFilter = (sender as ContentControl).Content.ToString();
            if (lcFilter.Equals("All"))
            {
                lcFilter = String.Empty;
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // The full list is reassigned only after the loading panel is hidden, mirroring
                // the filtered path.
                mSearchBox.GridControl.ItemsSource = listClient;
            }
            else
            {
                List<getClientlisttable> _ClientValues = new List<getClientlisttable>();
                _ClientValues = (from p in listClient
                                 where p.OOWNCODE.StartsWith(lcFilter)
                                 select p).ToList();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = _ClientValues;
                _ClientValues = null;
                return;
            }
            lcFilter = null;
        }
        /// <summary>
        /// Index 0 is the first entry of listYesNo, which is N. When that entry is selected as
        /// focus leaves, the book type and settlement inputs are enabled.
        /// </summary>
        private void cboSpecialJV_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSpecialJV.SelectedIndex == 0)
            {
                cboBkpTyp.IsEnabled = true;
                txtSettle.IsEnabled = true;
            }
        }
        /// <summary>
        /// Re-filters the book types for the exchange chosen in cboExch through DataSelection;
        /// failures are logged.
        /// </summary>
        private void cboExch_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                DataSelection.cbcExchangeSelectedValue(cboExch, cboBkpTyp, _BookType);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Same book-type filtering on any key press in the exchange combo.
        /// </summary>
        private void cboExch_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                DataSelection.cbcExchangeSelectedValue(cboExch, cboBkpTyp, _BookType);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Has no body; Dispose still detaches it.
        /// </summary>
        private void cboBkpTyp_KeyDown(object sender, KeyEventArgs e)
        {
        }
        #endregion
        #region Narration Details
        /// <summary>
        /// Closing the narration popup copies the chosen code's four lines, the same as changing
        /// the selection.
        /// </summary>
        private void cboNarration_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            NarrationDetails();
        }
        /// <summary>
        /// Narration Details.
        /// </summary>
        /// <param name="sender">
        /// Sender Object
        /// </param>
        /// <param name="e">
        /// EventHandler Object
        /// </param>
        private void cboNarration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            NarrationDetails();
        }
        /// <summary>
        /// Copies the selected narration's four lines, trimmed, into the narration boxes and moves
        /// focus to the first one. The single &amp; evaluates both tests, neither of which depends
        /// on the other.
        /// </summary>
        private void NarrationDetails()
        {
            if (this.cboNarration.ItemsSource != null & this.cboNarration.Text != "")
            {
                getNarrationmaster loNarration = new getNarrationmaster();
                loNarration = this.cboNarration.SelectedItem as getNarrationmaster;
                this.txtNarration1.Focus();
                this.txtNarration1.Text = loNarration.NARRATION1.Trim();
                this.txtNarration2.Text = loNarration.NARRATION2.Trim();
                this.txtNarration3.Text = loNarration.NARRATION3.Trim();
                this.txtNarration4.Text = loNarration.NARRATION4.Trim();
            }
        }
        #endregion
        #endregion
        /// <summary>
        /// Prepares dates and grid columns, then asks the DayToDay service for the lookup lists.
        /// Zoom modes and GeneralDed2708 request the DpCharges set; all others, including
        /// peradd22999, request Both.
        /// </summary>
        private void FillDetails()
        {
            this.TextEnableDisable();
            this.GridColumnGenerator();
            IsLoading = true;
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.getTurnoverChargesDetailsCompleted += new EventHandler<getTurnoverChargesDetailsCompletedEventArgs>(loWebSrv_getTurnoverChargesDetailsCompleted);
            String lcOptionType=String.Empty;
            if (OptionType.Equals("DpChargesZoom") || OptionType.Equals("GeneralDed2708") || OptionType.Equals("AutopayZoom") || OptionType.Equals("ClientSebiZoom") || OptionType.Equals("DpChargesZoom2"))
                lcOptionType = "DpCharges";
            else
                lcOptionType = "Both";
            loWebSrv.getTurnoverChargesDetailsAsync(lcOptionType);
        }
        /// <summary>
        /// Fills the lookup combos from the list container by position: 0 series, 1 narrations, 2
        /// exchanges, 3 credit accounts, 4 book types, 5 products (read only for BrokerageV1851)
        /// and 6 states (read only for GeneralDed2708 and peradd22999). Most combos are set to
        /// their first item, so Refresh and Export find a SelectedItem.
        /// </summary>
        private void loWebSrv_getTurnoverChargesDetailsCompleted(object sender, getTurnoverChargesDetailsCompletedEventArgs e)
        {
            // Detached first so a later lookup load cannot trigger this handler twice.
            loWebSrv.getTurnoverChargesDetailsCompleted -= loWebSrv_getTurnoverChargesDetailsCompleted;
            IsLoading = false;
            List<ListContainer> _ListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListContainer, true, "", ""))
            {
                if (_ListContainer != null)
                {
                    if(OptionType=="BrokerageV1851")
                    {
                        this.cbcProduct.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(_ListContainer[5].ListItem, "");
                        this.cbcProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        this.cbcProduct.ValueMember = "NPRODUCTCODE";
                        this.cbcProduct.SelectedIndex = 0;
                    }
                    this.cboSeriesCode.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(_ListContainer[0].ListItem, "");
                    this.cboSeriesCode.DisplayMember = "SERIESCODE";
                    this.cboSeriesCode.ValueMember = "SERIESCODE";
                    this.cboSeriesCode.SelectedIndex = 0;
                    this.cboNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(_ListContainer[1].ListItem, "");
                    this.cboNarration.DisplayMember = "CODE";
                    this.cboNarration.ValueMember = "CODE";
                    this.cboExch.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(_ListContainer[2].ListItem, "");
                    this.cboExch.DisplayMember = "CODE";
                    this.cboExch.ValueMember = "CODE";
                    this.cboExch.SelectedIndex = 0;
                    this.cboCrAccount.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(_ListContainer[3].ListItem, "");
                    this.cboCrAccount.DisplayMember = "OOWNCODE";
                    this.cboCrAccount.ValueMember = "OOWNCODE";
                    this.cboCrAccount.SelectedIndex = 0;
                    // listYesNoFile starts with Y and listYesNo with N, so file generation
                    // defaults to Yes and special JV to No.
                    this.cboFileGen.ItemsSource = listYesNoFile();
                    this.cboFileGen.ValueMember = "Str1";
                    this.cboFileGen.DisplayMember = "Str2";
                    this.cboFileGen.SelectedIndex = 0;
                    this.cboSpecialJV.ItemsSource = listYesNo();
                    this.cboSpecialJV.ValueMember = "Str1";
                    this.cboSpecialJV.DisplayMember = "Str2";
                    this.cboSpecialJV.SelectedIndex = 0;
                    // Book types are narrowed to each selected exchange in turn. Each pass
                    // replaces cboBkpTyp's items, so the last selected exchange decides the list,
                    // and _BookType receives the full unfiltered list. With nothing selected, for
                    // example an empty exchange list, both stay unset.
                    for (int i = 0; i <= cboExch.SelectedItems.Count - 1; i++)
                    {
                        getExchangemaster cbcExchSelectedItem = (getExchangemaster)cboExch.SelectedItems[i];
                        List<Booktype> bk = new List<Booktype>();
                        bk.AddRange((from BookType in DeCompressor.Execute<List<Booktype>>(_ListContainer[4].ListItem, "")
                                     where BookType.Code == cbcExchSelectedItem.CODE
                                     select BookType).ToList());
                        this.cboBkpTyp.ItemsSource = bk;
                        this.cboBkpTyp.DisplayMember = "BookType";
                        this.cboBkpTyp.ValueMember = "BookType";
                        this.cboBkpTyp.SelectedIndex = 0;
                        _BookType = DeCompressor.Execute<List<Booktype>>(_ListContainer[4].ListItem, "");
                    }
                    // Only these two modes read the state list at position 6 into the state
                    // lookup.
                    if (OptionType.Equals("GeneralDed2708") || OptionType == "peradd22999")
                    {
                        List<StateSC> Statelist = DeCompressor.Execute<List<StateSC>>(_ListContainer[6].ListItem, "");
                        cboStateLookup.ItemsSource = Statelist;
                    }
                }
            }
        }
        /// <summary>
        /// Sets starting dates and their allowed ranges by mode. BrokerageV1851 and the default
        /// branch limit the entry date to the financial start through today, except that
        /// HoldingTra2529 gets no upper limit; the default branch also bounds the start and to
        /// dates the same way. GeneralDed2708, DpChargesZoom, AutopayZoom, ClientSebiZoom and
        /// peradd22999 only set the entry date to today.
        /// </summary>
        private void TextEnableDisable()
        {
            if (OptionType == "BrokerageV1851")
            {
                dtEntryDt.EditValue = System.DateTime.Today;
                dtEntryDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtEntryDt.MaxValue = DateTime.Today;
            }
            else if (OptionType.Equals("GeneralDed2708") || OptionType.Equals("DpChargesZoom") || OptionType.Equals("AutopayZoom") || OptionType.Equals("ClientSebiZoom") || OptionType == "peradd22999")
                this.dtEntryDt.EditValue = DateTime.Today;
            else
            {
                dtEntryDt.EditValue = System.DateTime.Today;
                dtStartDt.EditValue = System.DateTime.Today;
                dtToDate.EditValue = System.DateTime.Today;
                dtEntryDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                if (OptionType != "HoldingTra2529")
                    dtEntryDt.MaxValue = DateTime.Today;
                dtStartDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtStartDt.MaxValue = DateTime.Today;
                dtToDate.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
                dtToDate.MaxValue = DateTime.Today;
            }
        }
        /// <summary>
        /// Builds the result grid's columns from six parallel pipe-separated strings per mode.
        /// Entry n of each string describes column n, so a new column must be added to all six at
        /// the same position. Columns marked Y in the editable list can be changed in the grid, and
        /// for HoldingTra2529 those edited rows are what Export uploads.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox loReport = new SearchBox();
            string lcColmnVar;
            string lcColmnID;
            string lcVisible;
            string lcWidth;
            string lcFormat;
            string lcEditable;
            if(OptionType=="BrokerageV1851")
            {
                // These captions sit over the client code, name and branch fields, so the grid
                // shows whatever those fields hold in the result rows.
                lcColmnVar = "Voucher#|Description for Failure|Incorrect Value";
                lcWidth = "100|350|100";
                lcFormat = "C|C|C";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE";
                lcVisible = "Y|Y|Y";
                lcEditable = "N|N|N";
            }
            else if (OptionType == "HoldingTra2529")
            {
                // Cheque bounce rows allow edits to the cheque count, refund and tax amounts
                // before they are uploaded for saving.
                lcColmnVar = "Client Code|Client Name|Branch Code|Family Code|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Subfamily|Terminal Code|Total Cheques|Refund Amount|Service Tax|Cess Tax|KrishiKalyan Tax|Description1|Description2|Description3|Description4|CGST Amt|SGST Amt|IGST Amt|UGST Amt ";
                lcWidth = "100|150|100|100|100|100|100|100|100|100|80|80|100|100|100|100|100|100|100|80|80|80|80";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C|C|C|C|N2|N2|N2|N2";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|NTOTALCHEQUES|NREFUNDAMOUNT|NSERVICETAX|NCESSCHARGE|NKKCESS|CDESCRIPT1|CDESCRIPT2|CDESCRIPT3|CDESCRIPT4|nCgsttax|nSgsttax|nIgsttax|nUgsttax";
                lcVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "DpChargesZoom" || OptionType.Equals("AutopayZoom") || OptionType.Equals("ClientSebiZoom"))
            {
                lcColmnVar = "Client Code|Client Name|Br. Code|Family Code|Dealer Code|T.L.|Inro. Code|Relationship Code|Sub Family|Terminal Code|Bill Reff. No.|Bill Reff. Date|Client DP ID|Client DP Code|Req. Amt|Approved Cr.|Val. Pickup";
                lcWidth = "90|150|90|90|90|90|90|90|90|90|90|90|100|100|90|90|90";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|C|DT|C|C|N2|N2|N2";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|CBILLREFNO|DBILLREFDT|CCLIENTDPID|CCLIENTDPCODE|NREQAMOUNT|NAPPROVEDCREDIT|NVALPICKUP";
                lcVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
            }
            else if (OptionType == "DpChargesZoom2")
            {
                // Differs from the other DP layout by showing the branch code and keeping the
                // pickup column read-only.
                lcColmnVar = "Client Code|Client Name|Branch Code|Family Code|Dealer Code|TeamLeader Code|Introducer Code|Relationship Code|SubFamily|Terminal Code|Bill RefNo|Bill Ref Dt.|DP Id|Dp Code|Required Amt.|Approved Credit|PickUp";
                lcWidth = "100|150|100|100|100|100|100|100|100|100|120|120|120|120|120|120|120";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|C|D|C|C|N2|N2|N";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|CBILLREFNO|DBILLREFDT|CCLIENTDPID|CCLIENTDPCODE|NREQAMOUNT|NAPPROVEDCREDIT|NVALPICKUP";
                lcVisible = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N";
            }
            else if (OptionType == "GeneralDed2708")
            {
                lcColmnVar = "Client Code|Client Name|Br. Code|Family Code|Dealer Code|T.L.|Inro. Code|Relationship Code|Sub Family|Terminal Code|Active Days|Month days|Segment Active|Brokerage|Brokerage Breakup|Exceed Times|Charge Applicable|Charge Amount";
                lcWidth = "90|150|90|90|90|90|90|90|90|90|90|90|90|100|90|90|90|90";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|N|N|N|N2|C|N|N2|N2";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|NNOOFDAYS|NTOTDAYS|NTOTSEGACTIVE|NBROKERAGE|CBREAKUP|NEXCEEDCOUNTER|NCHARGETOBELEVIED|NCHARGEAMOUNT";
                lcVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y";
            }
            else if (OptionType == "peradd22999")
            {
                // peradd22999 lets the user edit the four GST percentages and the charge amount
                // for each client.
                lcColmnVar = "Client Code|Client Name|Branch|Family|Deler code|Team Leader|Introducer|Relationship|Sub Family|Terminal Code|CGST Per|SGST Per|IGST Per|UGST Per|Charge Amt";
                lcWidth = "100|150|70|90|90|90|90|90|90|90|90|90|90|90|90";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCHARGEAMOUNT";
                lcVisible = "Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
            }
            else
            {
                // Turnover refund rows: ten client attribute columns followed by editable total,
                // final and refund amounts.
                lcColmnVar = "Client Code|Client Name|Branch Code|Family Code|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Subfamily|Terminal Code|Total Amount|Final Amount|Refund Amount";
                lcWidth = "100|150|100|100|100|100|100|100|100|100|120|120|120";
                lcFormat = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2";
                lcColmnID = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|NTOTALAMOUNT|NFINALAMOUNT|NREFUNDAMOUNT";
                lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcEditable = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
            }
            loReport.Generate(lcColmnVar, lcColmnID, lcVisible, lcWidth, lcFormat, lcEditable,grConChargesRefund, "",false,"","");
        }
        /// <summary>
        /// N comes first, so index 0 means No wherever this list is bound.
        /// </summary>
        private List<tblld> listYesNo()
        {
            return new List<tblld>
            {
                new tblld {Str1 = "N", Str2 = "No"},
                new tblld {Str1 = "Y", Str2 = "Yes"}
            };
        }
        /// <summary>
        /// Y comes first, so the file-generation combo defaults to Yes and the completion handlers
        /// offer a zip unless the user changes it.
        /// </summary>
        private List<tblld> listYesNoFile()
        {
            return new List<tblld>
            {
                new tblld {Str1 = "Y", Str2 = "Yes"},
                new tblld {Str1 = "N", Str2 = "No"}
            };
        }
        /// <summary>
        /// Refilters book types on a selection change, but only once _BookType has been loaded;
        /// before that the null check skips it.
        /// </summary>
        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_BookType != null)
                {
                    DataSelection.cbcExchangeSelectedValue(cboExch, cboBkpTyp, _BookType);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Acts only when focus has really left the date editor. A blank date becomes now. When
        /// Helper.DateCheck accepts the date against the company start and end dates, settlements
        /// are loaded if none are loaded yet, or if none of the loaded ones is an NM, NN or RN
        /// group for that day.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (dtpTranDate != null && dtpTranDate.IsKeyboardFocusWithin == false)
                {
                    DateEdit tdEntrydate = sender as DateEdit;
                    if(tdEntrydate.EditValue==null)
                        tdEntrydate.DateTime = DateTime.Now;
                    if (Helper.DateCheck(dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                    {
                        if (leExchBookType.ItemsSource == null)
                            CallSettlement();
                        else
                        {
                            List<getSettlementMaster> _getSettlementMaster = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                            // For example, if settlements were loaded for one day and the user
                            // moves to the next day, the count is 0 and CallSettlement reloads for
                            // the new date.
                            int lnCount = (from p in _getSettlementMaster
                                           where p.OP_DATE.Equals(dtpTranDate.DateTime.Date) && ((p.GROUPCODE == "NM" || p.GROUPCODE == "NN") || p.GROUPCODE == "RN")
                                           select p).Count();
                            if (lnCount == 0)
                                CallSettlement();
                        }
                    }
                }
            }
            catch (Exception loEx)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loEx.Message, loEx.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checking separate entry enables the cheque-bounce narration option.
        /// </summary>
        private void chkSeperateentry_Checked(object sender, RoutedEventArgs e)
        {
            if (chkSeperateentry.IsChecked == true)
            {
                chkUseChqbouncenarration.IsEnabled = true;
            }
        }
        /// <summary>
        /// The narration option cannot stay checked unless separate entry is checked; otherwise it
        /// is unticked at once.
        /// </summary>
        private void chkUseChqbouncenarration_Checked(object sender, RoutedEventArgs e)
        {
            if (chkSeperateentry.IsChecked != true)
            {
                chkUseChqbouncenarration.IsChecked = false;
            }
        }
        /// <summary>
        /// Checks the date for the mode through Helper.DateCheck, then asks the main reports
        /// service for settlements on dtpTranDate. HoldingTra2476 and BrokerageV92 are checked
        /// against the company start and end dates, HoldingTra2529 against the financial year, and
        /// other modes skip the check. A rejected date returns before anything is requested.
        /// </summary>
        private void CallSettlement()
        {
            if (OptionType == "BrokerageV92" || OptionType == "HoldingTra2476")
            {
                if (!Helper.DateCheck(dtpTranDate, dtpTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate, null, true))
                    return;
            }
            else if (OptionType == "HoldingTra2476")
            {
                if (!Helper.DateCheck(dtStartDt, dtEntryDt, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate, null, true))
                    return;
            }
            else if (OptionType == "HoldingTra2529")
            {
                if (!Helper.DateCheck(dtpTranDate, dtpTranDate, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate, null, true))
                    return;
            }
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(loWebSrv_getSettlementmasterCompleted);
            // The request is keyed by the transaction date; its result goes through
            // loWebSrv_getSettlementmasterCompleted into getSettlement.
            loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, dtpTranDate.DateTime);
        }
        void loWebSrv_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            // Detached before processing so the next CallSettlement's subscription is the only
            // one.
            loMainWebSrv.getSettlementmasterCompleted -= loWebSrv_getSettlementmasterCompleted;
            IsLoading = false;
            List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true, "", ""))
                getSettlement(lstStlemntMstr);
        }
        /// <summary>
        /// An empty result leaves the previous settlement list in place. Otherwise the first
        /// settlement is selected and focused, and OkClick then reads that selection.
        /// </summary>
        private void getSettlement(List<getSettlementMaster> lstStlemntMstr)
        {
            if (lstStlemntMstr.Count > 0)
            {
                this.leExchBookType.ItemsSource = lstStlemntMstr;
                this.leExchBookType.SelectedIndex = 0;
                this.leExchBookType.Focus();
            }
        }
        #region Shortcuts
        /// <summary>
        /// BrokerageV92 lists only the Ok shortcut. Other modes list Refresh, Excel and Export,
        /// with the Refresh entry's fourth value empty for DpChargesZoom and journaladd otherwise.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loShortcutKeys = new List<tbllds>();
            if (OptionType == "BrokerageV92")
            {
                loShortcutKeys.Add(new tbllds() { STr1 = "OK", STr2 = "Alt + O", STr3 = "Update Data", STr4 = "DELIVERYBROK" });
                ShortcutKeyInfo.FillGrid(loShortcutKeys, true);
            }
            else
            {
                loShortcutKeys.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = OptionType == "DpChargesZoom" ? string.Empty : "journaladd" });
                loShortcutKeys.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
                loShortcutKeys.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
                ShortcutKeyInfo.FillGrid(loShortcutKeys, true);
            }
        }
        /// <summary>
        /// Forms the title.
        /// </summary>
        /// <returns>
        /// Title based on the option type
        /// </returns>
        public string GetTitle()
        {
            // HoldingTra2476, BrokerageV1851, AutopayZoom, ClientSebiZoom and any unlisted mode
            // fall back to Turnover Charges Refund.
            if (OptionType == "HoldingTra2529")
                return "Cheque Bounce Charges";
            else if (OptionType == "DpChargesZoom")
                return "DP Charges";
            else if (OptionType == "DpChargesZoom2")
                return "DP Recovery Charges";
            else if (OptionType == "GeneralDed2708")
                return "CTCL Charges";
            else if (OptionType == "BrokerageV92")
                return "Delivery Brokerage Markup";
            else if (OptionType == "peradd22999")
                return "General Charges";
            else
            return "Turnover Charges Refund";
        }
        #endregion

        /// <summary>
        /// The entry date editor gets first focus in every mode, including BrokerageV92, which
        /// works from dtpTranDate.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get 
            {
                return dtEntryDt;
            }
        }

        /// <summary>
        /// Dispose using for garbage collection.
        /// </summary>
        public void Dispose()
        {
            // Each open service client is aborted, its completion handlers are detached, and its
            // field is cleared.
            if(loWebSrv!=null)
            {
                loWebSrv.Abort();
                loWebSrv.getTurnoChargesRefundDetailsCompleted -= loWebSrv_getTurnoChargesRefundDetailsCompleted;
                loWebSrv.getTurnoverChargesDetailsCompleted -= loWebSrv_getTurnoverChargesDetailsCompleted;
                loWebSrv.getProductFOBrokerageCompleted -= loWebSrv_getProductFOBrokerageCompleted;
                loWebSrv.ChequeBounceChargesDetailsCompleted -= loWebSrv_ChequeBounceChargesDetailsCompleted;
                loWebSrv = null;
            }
            if(mClient!=null)
            {
                mClient.Abort();
                mClient.getClientListCompleted -= mClient_getClientListCompleted;
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Control event handlers are detached before the controls themselves are released.
            _BookType = null;
            this.cboBkpTyp.KeyDown -= new KeyEventHandler(cboBkpTyp_KeyDown);
            this.cboExch.KeyDown -= new KeyEventHandler(cboExch_KeyDown);
            this.cboExch.LostFocus -= new RoutedEventHandler(cboExch_LostFocus);
            this.cboExch.SelectedIndexChanged -= new RoutedEventHandler(cboExch_SelectedIndexChanged);
            this.cboNarration.PopupClosed -= new ClosePopupEventHandler(cboNarration_PopupClosed);
            this.cboNarration.SelectedIndexChanged -= new RoutedEventHandler(cboNarration_SelectedIndexChanged);
            this.cboSpecialJV.LostFocus -= new RoutedEventHandler(cboSpecialJV_LostFocus);
            this.chkSeperateentry.Checked -= new RoutedEventHandler(chkSeperateentry_Checked);
            this.chkUseChqbouncenarration.Checked -= new RoutedEventHandler(chkUseChqbouncenarration_Checked);
            grConChargesRefund = null;
            grdColumnGenerate = null;
            grVwChargesRefund = null;
            listClient = null;
            lo_UdsWnd = null;
            myFlipper = null;
            // The search window's handlers are removed before its reference is dropped.
            mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox = null;
            this.cbcProduct.ItemsSource = null;
            cbcProduct = null;
            this.cboBkpTyp.ItemsSource = null;
            cboBkpTyp = null;
            this.cboCrAccount.ItemsSource = null;
            cboCrAccount = null;
            this.cboExch.ItemsSource = null;
            cboExch = null;
            this.cboFileGen.ItemsSource = null;
            cboFileGen = null;
            this.cboNarration.ItemsSource = null;
            cboNarration = null;
            this.cboSeriesCode.ItemsSource = null;
            cboSeriesCode = null;
            this.cboSpecialJV.ItemsSource = null;
            cboSpecialJV = null;
            chkSeperateentry = null;
            chkUseChqbouncenarration = null;
            Crud = null;
            CsvFileName = null;
            ctxtGCST = null;
            ctxtIGST = null;
            ctxtSGST = null;
            ctxtUGST = null;
            dtEntryDt = null;
            dtStartDt = null;
            dtToDate = null;
            grpGCST = null;
            ListFileName = null;
            lyiFileGen = null;
            lyiNarration = null;
            lyiSerTax = null;
            lyiSettlement = null;
            lyiSpecialJV = null;
            lyoutgrpTurn = null;
            lytCrAcc = null;
            lytEntryMkt = null;
            lytExchBookType = null;
            lytFileCreditAct = null;
            lytFilePerScrip = null;
            lytFileServiceTax = null;
            lytMktAmt = null;
            lytNarration = null;
            lytNarrBtnsFlip = null;
            lytProduct = null;
            lySeperateentry = null;
            lyUseChqbouncenarration = null;
            lytStartTo = null;
            OptionType = null;
            tcClientCode = null;
            txtMktRateAmt = null;
            txtNarration1 = null;
            txtNarration2 = null;
            txtNarration3 = null;
            txtNarration4 = null;
            txtServiceTax = null;
            txtServiceTaxAc = null;
            txtSettle = null;
            _AutoPay = null;
            _Clientsebi = null;
            // Finally the layout root, content and data context are cleared, so the control keeps
            // no visual tree or bound data.
            this.layoutRoot = null;
            this.Content = null;
            this.DataContext = null; 
        }
    }
}
