/*
 * Prints institutional contract notes for one trade date. The caller's summary rows are
 * serialized, compressed and uploaded as Contractlist.zip, and once the upload reports Uploaded
 * the contract service is asked to build contracts for the chosen output. The reply is routed by
 * the output combo text to one of five paths: contract number generation, per-file zip downloads,
 * direct printing, report preview tabs, or server-side PDF generation whose per-client progress
 * arrives through a duplex callback into a status grid. The Print button is turned off when a run
 * starts and turned back on by the completion handlers. tnReportCount counts down outstanding
 * previews or downloads so the last one can end the run and, when STP generation was asked for,
 * open an STP tab. The default download path is fetched when the control is built and decides
 * whether downloads ask for a bare file name or the full returned path.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using Model;
using FenraTo;
using FenraTo.DayToDayProxy;
using FenraTo.ReportDataProxy;
using System.IO;
using FenraTo.CustomControl;
using System.ComponentModel;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.DocumentServices.ServiceModel.Client;
using DevExpress.DocumentServices.ServiceModel.DataContracts;
using DevExpress.Xpf.Core.ServerMode;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.XtraReports;
using FenraTo.ReportProgressDuplexProxy;
using System.Windows.Interactivity;
using DevExpress.Mvvm.Native;

namespace FenraTo.DayToDay.General_Deductions {
    public partial class InstitutionalContractPrinting : BaseControl, IBaseControl {
        string p_Error = string.Empty;
        /// <summary>
        /// Name under which the serialized client list is uploaded; set in getContractPrinting just
        /// before the upload starts.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Scrip and client filters come from the caller through SetRecord and are passed unchanged
        /// to GetExContractprintAsync.
        /// </summary>
        string lcScripfilter = string.Empty;
        string lcClientfilter = string.Empty;
        /// <summary>
        /// Menu option code: "britsmbreak1435" locks the strike price box off and sends "CASH" as
        /// the segment argument, and "britsmbreak1437" selects the derivative title for the STP
        /// screen.
        /// </summary>
        string tcOptionname = string.Empty;
        string tcBuysellindicator = string.Empty;

        /// <summary>
        /// These 0/1 flags and the sort order are stored by SetRecord and forwarded as they are to
        /// the contract service; lnSortorder is also passed to the old-format preview report.
        /// </summary>
        private int lnIgnoresubbroker = 0;
        private int lnIgnoreeconfirm = 0;
        private int lnIgnoreFamily = 0;
        private int lnPrintbouncedcontract = 0;
        private int lnOnlyfailures = 0;
        private int lnSortorder = 0;
        /// <summary>
        /// Number of preview tabs or file downloads still outstanding. It is set to the size of the
        /// returned output list and decremented once per LoadReportPreview call or download
        /// completion; reaching zero ends the run.
        /// </summary>
        private int tnReportCount = 0;
        /// <summary>
        /// Holds the same list object the caller passed in, so changes made here (inInstMark in
        /// STPExport, Clear in Dispose) are seen by the caller.
        /// </summary>
        private List<Institutionalsumm> _listClient;
        /// <summary>
        /// Hosting window, closed after a successful contract number or file run when no STP export
        /// follows.
        /// </summary>
        private BaseDXWindow dxZoom = null;
        /// <summary>
        /// When true, a successful run finishes by opening the STP tab through STPExport, and
        /// GetTitle reports the combined title.
        /// </summary>
        private bool lbGeneratestp;
        public bool lbFormclose = false;
        List<DuplexExchangeStatus> DupExchStatus = new List<DuplexExchangeStatus>();
        /// <summary>
        /// Rows of the PDF status grid, built by InitialiseChartGrid and updated in place by
        /// proxy_PdfGeneratedCountReceived as progress messages arrive.
        /// </summary>
        private List<EmailLogGrid> mlist { get; set; }

        ListContainerObj lstCntnrRptSrch = new ListContainerObj();
        /// <summary>
        /// Reports client for the contract request; the File branch replaces it with a fresh client
        /// before starting the downloads.
        /// </summary>
        MyServiceClient loContract = null;
        /// <summary>
        /// Used only for the one-time default download path lookup started from the constructor.
        /// </summary>
        DayToDayServiceClient loInstsumm = null;
        DXTabItem tabItem = null;
        Uploader objUploader = null;
        /// <summary>
        /// Default download folder from the server; stays empty if the lookup fails or returns no
        /// rows, which makes downloads ask for the bare file name.
        /// </summary>
        string tcDefaultdownload = string.Empty;
        /// <summary>
        /// Duplex client for server-side PDF generation; created anew for each PDF run.
        /// </summary>
        FenraTo.ReportProgressDuplexProxy.ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        /// <summary>
        /// Builds the screen from the caller's list and filter settings and starts the asynchronous
        /// download path lookup; tdtrandate must be in dd/MM/yyyy form.
        /// </summary>
        public InstitutionalContractPrinting(List<Institutionalsumm> _listInst, string tdtrandate, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, bool tbGeneratestp, string tcSTPMainsfilter, string tcStpclientfilter, string tcContractfilter, string tcMenuoption, string lcBuysellIndicator, BaseDXWindow dxZoom = null) {
            InitializeComponent();
            // To confirm whether dxZoom is enabled
            if (dxZoom != null)
                this.dxZoom = dxZoom;
            _CurrActionControl = btnBasic;
            this.AllowMultipleInstance = false;
            _listClient = new List<Institutionalsumm>();
            _listClient = _listInst;
            _listClient.OrderBy(p => p.icClientcode);
            // Must be assigned before SetRecord runs, because SetRecord reads it to decide whether
            // the strike price box is locked.
            tcOptionname = tcMenuoption;
            lbGeneratestp = tbGeneratestp;
            SetRecord(tdtrandate, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, tcScripfilter, tnPrintbouncedcontract, tcClientfilter, tnOnlyfailures, tnSortorder, tbGeneratestp, tcSTPMainsfilter, tcStpclientfilter, tcContractfilter, lcBuysellIndicator);
            // To make the button actions
            ActionFunction();
            // To set the default output and paper type
            Fillcombo();
            // To pick the default download path
            Getdownload();
        }

        private void SetRecord(string tdtrandate, int tnIgnoresubbroker, int tnIgnoreeconfirm, int tnIgnoreFamily, string tcScripfilter, int tnPrintbouncedcontract, string tcClientfilter, int tnOnlyfailures, int tnSortorder, bool tbGeneratestp, string tcSTPMainsfilter, string tcStpclientfilter, string tcContractfilter, string tcBuysellind) {
            // ParseExact throws FormatException unless the string is exactly two-digit day,
            // two-digit month and four-digit year separated by slashes, so a bad caller date fails
            // construction.
            dtpTransactiondate.EditValue = DateTime.ParseExact(tdtrandate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            lcScripfilter = tcScripfilter;
            lcClientfilter = tcClientfilter;
            this.lnIgnoreeconfirm = tnIgnoreeconfirm;
            this.lnIgnoresubbroker = tnIgnoresubbroker;
            this.lnIgnoreFamily = tnIgnoreFamily;
            this.lnPrintbouncedcontract = tnPrintbouncedcontract;
            this.lnOnlyfailures = tnOnlyfailures;
            this.lnSortorder = tnSortorder;
            tcBuysellindicator = tcBuysellind;
            // The file name is fixed at CONTRACT and cannot be edited; paper length starts at 36
            // but stays editable.
            ctxtFilename.Text = "CONTRACT";
            ntxtPaperlength.Text = "36";
            ctxtFilename.IsReadOnly = true;
            ntxtPaperlength.IsReadOnly = false;
            ctxtSpecialmessage.IsReadOnly = false;
            // Every option checkbox starts ticked; the caller cannot change these defaults through
            // the constructor.
            chkInstRateupdate.IsChecked = chkUsestrikeprice.IsChecked = chkNewFormat.IsChecked = true;
            chkEnableclearcorp.IsChecked = chkgstcontract.IsChecked = chkOriginalcopy.IsChecked = chklasttrddt.IsChecked = true;
            // For the cash option code the strike price setting is forced off and locked, so the
            // request always sends 0 for it unless EnableDisablecontrols later unlocks the box.
            if (tcOptionname.Equals("britsmbreak1435"))
            {
                chkUsestrikeprice.IsChecked = false;
                chkUsestrikeprice.IsEnabled = false;
            }
        }

        /// <summary>
        /// Routes the shared button bar's OK action to btnOk_Click and turns Print on; the delegate
        /// always returns true, whatever the validation result.
        /// </summary>
        private void ActionFunction() {
            btnBasic.OkFunc = delegate () {
                btnOk_Click(null, null);
                return true;
            };

            btnBasic.EnableButton(AppControls.ButtonType.Print, true);
        }

        /// <summary>
        /// Starts the default download path lookup; the answer arrives in
        /// loInstsumm_getdefaultdownloadCompleted and may come after the user has already pressed
        /// Print.
        /// </summary>
        private void Getdownload() {
            loInstsumm = ServiceFactory.CreateDayToDayClient();
            loInstsumm.getdefaultdownloadCompleted += loInstsumm_getdefaultdownloadCompleted;
            loInstsumm.getdefaultdownloadAsync();

        }

        /// <summary>
        /// Sets the input controls' enabled state from lbEnable, but always turns Print off
        /// whichever value is passed; Print comes back only through a completion or error handler.
        /// </summary>
        private void EnableDisablecontrols(bool lbEnable) {
            btnBasic.EnableButton(AppControls.ButtonType.Print, false);
            ctxtFilename.IsEnabled = lbEnable;
            ctxtSpecialmessage.IsEnabled = lbEnable;
            ntxtPaperlength.IsEnabled = lbEnable;
            nspnCopies.IsEnabled = lbEnable;
            cboOutPut.IsEnabled = lbEnable;
            cboPapertype.IsEnabled = lbEnable;
            chkOriginalcopy.IsEnabled = lbEnable;
            // For the cash option code the strike price box is enabled whatever lbEnable is; for
            // other options it follows lbEnable.
            if (tcOptionname.Equals("britsmbreak1435"))
            {
                chkUsestrikeprice.IsEnabled = true;
            }
            else
            {
                chkUsestrikeprice.IsEnabled = lbEnable;
            }
            chkNewFormat.IsEnabled = chkEnableclearcorp.IsEnabled = lbEnable;
        }

        /// <summary>
        /// Adds one preview tab for a single contract output file and, on the last outstanding
        /// call, locks the inputs and starts the STP export if requested. Only the Window Preview
        /// output builds anything; the tnSortorder argument is used only by the old-format report.
        /// </summary>
        private void LoadReportPreview(string tcExchangecode, string tcGroupName, string tcBooktypecode, string tnSettlement, string tcExchangeOperation, string tcFileName, int tnRptTabCntr, double tnSortorder) {
            try {
                // Decremented before anything else, so a call that later fails still counts toward
                // finishing the run.
                tnReportCount--;
                string tcReportName = string.Empty;
                // Exchange operation B, SX or N picks the report name used by the old format; any
                // other code leaves the name empty.
                if (tcExchangeOperation.Equals("B"))
                {
                    tcReportName = "FenraTo.Web.Reports.BSECashContract";
                }
                else if (tcExchangeOperation.Equals("SX"))
                {
                    tcReportName = "FenraTo.Web.Reports.CALTATRADerivativesContract";
                }
                else if (tcExchangeOperation.Equals("N"))
                {
                    tcReportName = "FenraTo.Web.Reports.NSECashContract";
                }
                if (cboOutPut.DisplayText.Equals("Window Preview"))
                {
                    // New format renders through the LDReportService endpoint under the company's
                    // report URI; the old format below uses the report preview service with
                    // tcReportName.
                    if (chkNewFormat.IsChecked == true)
                    {
                        string Uri = string.Format("{0}LDReportService.svc", CurrentCompany.ReportURI);
                        var fileClassName = "";
                        // Clearing corporation ticked picks the CORPN variant of the common
                        // contract report.
                        if (chkEnableclearcorp.IsChecked == true)
                            fileClassName = "SolvoRa.Report.Report.MainReport.CommonContractCORPN";
                        else
                            fileClassName = "SolvoRa.Report.Report.MainReport.CommonContract";
                        var filetype = new ReportModel(fileClassName, Uri, false);

                        // The original copy flag is sent as 1 or 0 in pOriginalCopy.
                        int lvORIGINAL = 0;
                        if (chkOriginalcopy.IsChecked == true)
                            lvORIGINAL = 1;

                        filetype.Parameters["pFilePath"].Value = tcExchangeOperation;
                        // Trade date is sent as text in dd/MMM/yyyy form, with an abbreviated
                        // month name rather than a number.
                        filetype.Parameters["pTradeDate"].Value = dtpTransactiondate.DateTime.ToString("dd/MMM/yyyy");
                        filetype.Parameters["pIsPdf"].Value = false;
                        filetype.Parameters["pDataFilePath"].Value = tcFileName;
                        filetype.Parameters["pIsSinglePDF"].Value = false;
                        filetype.Parameters["pAlternateColour"].Value = "N";
                        filetype.Parameters["pMCSFormat"].Value = "0";
                        filetype.Parameters["pFinanceBalFilePath"].Value = "";
                        filetype.Parameters["pGSTContract"].Value = chkgstcontract.IsChecked == true ? 1 : 0;
                        filetype.Parameters["pOriginalCopy"].Value = lvORIGINAL;
                        filetype.CreateDocument();

                        // Header is exchange / book type code / settlement, so a second output for
                        // the same combination replaces the earlier tab instead of adding another.
                        string Tabheader = tcExchangecode.ToString() + " / " + tcBooktypecode.ToString() + " / " + tnSettlement.ToString();
                        // Walks the tabs by selecting each one in turn and removes any whose
                        // header matches the new tab's header.
                        for (int lncnt = 0; lncnt < tbCntlMain.Items.Count; lncnt++)
                        {
                            tbCntlMain.SelectedIndex = lncnt;
                            if (Tabheader.ToString().Equals(tbCntlMain.SelectedTabItem.Header.ToString()))
                            {
                                tbCntlMain.RemoveTabItem(lncnt);
                            }
                        }
                        // A new local tab is created on each call; the class-level tabItem field
                        // is not touched.
                        DXTabItem tabItem = new DXTabItem();
                        // The tag holds the output's position in the returned list, as passed by
                        // the caller.
                        tabItem.Tag = tnRptTabCntr.ToString();
                        tabItem.Content = filetype;
                        tabItem.Header = Tabheader;
                        tbCntlMain.Items.Add(tabItem);
                        tbCntlMain.SelectedItem = tabItem;
                        // The control is widened and moved to the top-left corner so the preview
                        // tabs fit.
                        tbCntlMain.Width = 1290;
                        this.Width = 1300;
                        DevExpress.Xpf.Core.FrameworkElementExtensions.SetTop(this, 0);
                        DevExpress.Xpf.Core.FrameworkElementExtensions.SetLeft(this, 0);
                    }
                    else
                    {
                        // Old format: the report is resolved by tcReportName and gets its data
                        // file, telephone number, report date and sort order as parameters.
                        ReportPreviewModel filetype = new ReportPreviewModel
                        {
                            ServiceClientFactory = ReportServiceFactory.Instance,
                            ReportName = tcReportName
                        };
                        filetype.Parameters["pcXmlFileName"].Value = tcFileName;
                        filetype.Parameters["tcTelnoFen"].Value = CurrentCompany.Telnofen;
                        filetype.Parameters["tdReportDate"].Value = dtpTransactiondate.DateTime;
                        filetype.Parameters["tnSortingOrder"].Value = tnSortorder;

                        DocumentPreview tab = new DocumentPreview();
                        tab.Model = filetype;
                        filetype.CreateDocument();

                        string Tabheader = tcExchangecode.ToString() + " / " + tcBooktypecode.ToString() + " / " + tnSettlement.ToString();
                        for (int lncnt = 0; lncnt < tbCntlMain.Items.Count; lncnt++)
                        {
                            tbCntlMain.SelectedIndex = lncnt;
                            if (Tabheader.ToString().Equals(tbCntlMain.SelectedTabItem.Header.ToString()))
                            {
                                tbCntlMain.RemoveTabItem(lncnt);
                            }
                        }
                        DXTabItem tabItem = new DXTabItem();
                        tabItem.Tag = tnRptTabCntr.ToString();
                        tabItem.Content = tab;
                        tabItem.Header = Tabheader;
                        tbCntlMain.Items.Add(tabItem);
                        tbCntlMain.SelectedItem = tabItem;
                        tbCntlMain.Width = 1290;
                        this.Width = 1300;
                        DevExpress.Xpf.Core.FrameworkElementExtensions.SetTop(this, 0);
                        DevExpress.Xpf.Core.FrameworkElementExtensions.SetLeft(this, 0);
                    }

                    // Zero means this was the last outstanding output; for example three outputs
                    // set the count to 3, and the third call brings it to 0.
                    if (tnReportCount.Equals(0))
                    {
                        EnableDisablecontrols(false);
                        if (lbGeneratestp)
                            STPExport();
                    }

                }
            }

            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Default selection is the first output entry and the second paper type entry.
        /// </summary>
        private void Fillcombo() {
            cboOutPut.SelectedIndex = 0;
            cboPapertype.SelectedIndex = 1;
        }

        /// <summary>
        /// First step of a run: uploads the client list and leaves the next step to
        /// objUploader_FileUploadCompleted or objUploader_UploadError.
        /// </summary>
        private void getContractPrinting() {
            try {
                this.prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
                this.prgrBar.Margin = new Thickness();
                lcXmlFileName = "Contractlist.zip";
                // The list is serialized to bytes and then compressed before upload; the
                // server-side request reads the uploaded zip by this name.
                byte[] binaryDataResult = ServerSerialization.Client.Serialize(_listClient);
                byte[] compressedBytes = DeCompressor.GetCompressedByteArray(binaryDataResult);
                objUploader = new Uploader(lcXmlFileName, compressedBytes);

                // Handlers are attached before StartUpload so neither completion nor error can be
                // missed.
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens or replaces the STP tab built from summary rows with an update state and an STP
        /// provider; it is called after the last preview, file download or contract number
        /// confirmation.
        /// </summary>
        private void STPExport() {
            List<Institutionalsumm> lstProvider = new List<Institutionalsumm>();
            // Only rows whose trimmed RowState is "U" and whose provider is not blank are used;
            // with none, a message is shown and no tab is opened.
            lstProvider = _listClient.Where<Institutionalsumm>(p => p.RowState.Trim().Equals("U") && !string.IsNullOrWhiteSpace(p.icProvider)).ToList();
            if (lstProvider.Count == 0) {
                AppControls.MessageHelper.Show("STP Provider is not given", "Institutional Summary");
                return;
            }
            List<getSettlementMaster> lstSettlement = new List<getSettlementMaster>();
            foreach (Institutionalsumm item in lstProvider) {
                // A zero inInstMark is set to 1 on the shared row before it is handed to the STP
                // screen, so the caller's list is changed too.
                if (item.inInstMark == 0)
                    item.inInstMark = 1;

                // One settlement entry per selected row, pre-selected, carrying its exchange, book
                // type and settlement number.
                lstSettlement.Add(new getSettlementMaster {
                    NSelect = true,
                    EXCHCODE = item.icExchCode,
                    GROUPCODE = item.icBooktypecode,
                    GROUPNAME = item.icBooktype,
                    VALLAN = Convert.ToInt32(item.inVallan)

                });
            }

            string tcDate = dtpTransactiondate.DisplayText;
            // The date is passed as the picker's display text; the derivative title is used only
            // for option code britsmbreak1437, and every other code gets the cash title.
            STP STPScreen = new STP(tcDate, lstSettlement, lstProvider, tcOptionname, tcOptionname.Equals("britsmbreak1437") ? "Institutional Summary-Derivative" : "Institutional Summary-Cash", null, true);
            STPScreen.HorizontalAlignment = HorizontalAlignment.Left;
            STPScreen.Width = 1290;
            string Tabheader = "STP Institutional File";

            // Any earlier STP tab with the same header is removed, so repeated runs keep a single
            // STP tab.
            for (int lncnt = 0; lncnt < tbCntlMain.Items.Count; lncnt++) {
                tbCntlMain.SelectedIndex = lncnt;
                if (Tabheader.ToString().Equals(tbCntlMain.SelectedTabItem.Header.ToString())) {
                    tbCntlMain.RemoveTabItem(lncnt);
                }
            }

            DXTabItem tabItem = new DXTabItem();
            tabItem.Content = STPScreen;
            tabItem.Tag = 1;
            tabItem.Header = Tabheader;
            tbCntlMain.Items.Add(tabItem);
            tbCntlMain.SelectedItem = tabItem;
            tbCntlMain.Width = 1300;
            this.Width = 1305;
            this.Height = 600;
            DevExpress.Xpf.Core.FrameworkElementExtensions.SetTop(this, 0);
            DevExpress.Xpf.Core.FrameworkElementExtensions.SetLeft(this, 0);
        }

        /// <summary>
        /// Checks that an output is chosen, then locks the button and starts the upload. Every
        /// later step runs from event handlers.
        /// </summary>
        private void btnOk_Click(object sender, BasicButtonArgs e) {
            try {
                if (string.IsNullOrEmpty(cboOutPut.Text)) {
                    MessageHelper.Show("File Outout cannot be left blank", "Contract Printing", cboOutPut);
                    return;
                }

                // Passing true keeps the inputs enabled but turns Print off, so the run cannot be
                // started twice while it is in progress.
                EnableDisablecontrols(true);
                getContractPrinting();

            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// Space opens the output drop-down, giving keyboard access to the list.
        /// </summary>
        private void cboOutPut_KeyDown(object sender, KeyEventArgs e) {
            if (e.Key == Key.Space)
                ((ComboBoxEdit)sender).ShowPopup();
        }
        /// <summary>
        /// Sets the base class closing flag when the control is unloaded.
        /// </summary>
        void Form_unload(object sender, RoutedEventArgs e) {
            isClosing = true;
        }

        /// <summary>
        /// Takes the first row's file transfer path as the default download folder when the call
        /// succeeds and returns rows.
        /// </summary>
        void loInstsumm_getdefaultdownloadCompleted(object sender, getdefaultdownloadCompletedEventArgs e) {
            try {
                // Unsubscribed first so the handler runs once even if the event fires again.
                loInstsumm.getdefaultdownloadCompleted -= loInstsumm_getdefaultdownloadCompleted;
                List<Filepathname> _Result = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") &&
                    DeCompressor.Execute(e.Result, out _Result, false, "DayToDay", "InstitutionalContractPrinting.xaml-loInstsumm_getdefaultdownloadCompleted"))
                {
                    if (_Result != null && _Result.Count > 0)
                        tcDefaultdownload = _Result[0].cFilepathforFT;
                }
            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void objUploader_UploadError(object sender, UploadErrorEventArgs e) {
            btnBasic.EnableButton(AppControls.ButtonType.Print, true);
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Second step of a run: once the upload has finished, asks the contract service to build
        /// contracts for the chosen output.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e) {
            try {
                // Any other upload state is ignored, which leaves Print disabled until an error
                // handler or a later run turns it back on.
                if (e.ItemInfo.State.ToString().Equals("Uploaded")) {

                    if (cboOutPut.Text.Equals("Contract Number Generation"))
                        StartLoadingPanel("Generating Contract Number");
                    else
                        StartLoadingPanel("Generating Contract");

                    string ldTradeDate = Convert.ToString(dtpTransactiondate.EditValue);
                    // The date is parsed from the picker's display text, so that text must be in
                    // dd/MM/yyyy form or the parse throws and the catch below turns Print back on.
                    DateTime dttrandate = DateTime.ParseExact(dtpTransactiondate.DisplayText, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                int lninstra, lnwithcash, lncountrecd, lnshowfreshcontract;
                // Rate update comes from its checkbox; cash inclusion and fresh contract display
                // are always off and record counting is always on.
                lninstra = (chkInstRateupdate.IsChecked == true ? 1 : 0);
                lnwithcash = 0;
                lncountrecd = 1;
                lnshowfreshcontract = 0;
                // A new reports client is created for each request and kept in loContract for the
                // completion handler and Dispose.
                loContract = ServiceFactory.CreateMyReportsClient();
                    loContract.GetExContractprintCompleted += loContract_GetExContractprintCompleted;
                    // The output text is passed again as the last argument, which the service
                    // returns as UserState; the Printer branch reads it back to pick the print
                    // format. Convert.ToInt16 on the copies box throws if the text is not a
                    // number.
                    loContract.GetExContractprintAsync(_listClient, dttrandate, lninstra, cboOutPut.Text, lnIgnoresubbroker, lnIgnoreeconfirm, lnIgnoreFamily, lcScripfilter, lnwithcash, lcClientfilter, lnOnlyfailures, lnSortorder, chkNewFormat.IsChecked == true ? 1 : 0, chkUsestrikeprice.IsChecked == true ? 1 : 0, tcOptionname.Equals("britsmbreak1435") ? "CASH" : "", chklasttrddt.IsChecked == true, "", Convert.ToInt16(nspnCopies.Text) , chkgstcontract.IsChecked == true ? 1 : 0, tcBuysellindicator, chkEnableclearcorp.IsChecked == true ? 1 : 0, lncountrecd, lnshowfreshcontract, Convert.ToString(cboOutPut.Text));

                }
            }
            catch (Exception ex) {
                // On any failure the run is ended here: Print returns and the loading state is
                // cleared.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(AppControls.ButtonType.Print, true);
                this.IsLoading = false;
            }
        }

        /// <summary>
        /// Third step: sends the service result to the path matching the output combo text. Each
        /// branch decodes the result with DeCompressor and ends the run itself or starts the next
        /// asynchronous step.
        /// </summary>
        void loContract_GetExContractprintCompleted(object sender, FenraTo.ReportDataProxy.GetExContractprintCompletedEventArgs e) {
            try {
                // Loading is cleared at once; branches that start downloads set it again.
                this.IsLoading = false;
                loContract.GetExContractprintCompleted -= loContract_GetExContractprintCompleted;
                string DownloadPath = string.Empty;
                string lcFilename = string.Empty;
                string lcExchangecode = string.Empty;
                string lcGroupname = string.Empty;
                string lcBooktype = string.Empty;
                string lnVallan = string.Empty;
                string lcExchopers = string.Empty;
                List<Outputtable> lstOutput = new List<Outputtable>();
                // Contract number generation returns no files; success is only confirmed to the
                // user.
                if (cboOutPut.Text.Equals("Contract Number Generation")) {
                    
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "")) {
                        btnBasic.EnableButton(AppControls.ButtonType.Print, true);
                        AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("Contract Number is generated successfully");
                        // The else binds to the inner if: after OK, the STP export runs when
                        // requested, otherwise the hosting window closes if there is one.
                        if (res == AppControls.ErrorWindow.Result.Ok)
                            if (lbGeneratestp)
                                STPExport();
                            else if (dxZoom != null)
                                dxZoom.Close();
                    }
                }
                else if (cboOutPut.Text.Equals("File") && !string.IsNullOrWhiteSpace(e.Result.ZipName)) {
                    // File output: each returned output zip is downloaded separately, and
                    // loContract_DownloadFileCompleted counts them back down to zero.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstOutput, true, "DayToDay", " InstitutionalContractPrinting.xaml-loContract_GetExContractprintCompleted")) {
                        try {
                            tnReportCount = lstOutput.Count;
                            // A fresh reports client carries all the downloads of this run, and
                            // its completion handler decrements tnReportCount once per file.
                            loContract = ServiceFactory.CreateMyReportsClient();

                            for (int k = 0; k <= lstOutput.Count - 1; k++) {

                                // Without a default download folder only the file name part of the
                                // returned path is requested; with one, the full returned path is
                                // sent. Either way .txt is replaced by .zip.
                                if (string.IsNullOrWhiteSpace(tcDefaultdownload)) {
                                    string tcFileName = Path.GetFileName(lstOutput[k].lodosfile.ZipName.ToString());
                                    this.IsLoading = true;
                                    // Removing before adding keeps exactly one subscription on the
                                    // shared client, however many files are queued in the loop.
                                    loContract.DownloadFileCompleted -= loContract_DownloadFileCompleted;
                                    loContract.DownloadFileCompleted += loContract_DownloadFileCompleted;
                                    loContract.DownloadFileAsync(tcFileName.Replace(".txt", ".zip"));
                                }
                                else {

                                    this.IsLoading = true;
                                    loContract.DownloadFileCompleted -= loContract_DownloadFileCompleted;
                                    loContract.DownloadFileCompleted += loContract_DownloadFileCompleted;
                                    loContract.DownloadFileAsync(lstOutput[k].lodosfile.ZipName.Replace(".txt", ".zip"));
                                }
                            }
                        }
                        catch (Exception ex) {
                            AppControls.MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }

                else if (cboOutPut.Text.Equals("Printer") && DeCompressor.ErrorHandle(e.Error, "", null, "") && !string.IsNullOrWhiteSpace(e.Result.ZipName) && DeCompressor.Execute(e.Result, out lstOutput, true, "DayToDay", "InstitutionalContractPrinting.xaml-loContract_GetExContractprintCompleted")) {

                    // UserState is the output text sent with the request: "File" gives format 2,
                    // "Printer" gives 1 and anything else gives 4. Only the first returned output
                    // is printed.
                    int pritnFormat = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(lstOutput[0].lodosfile.ZipName, lstOutput[0].lodosfile.ZipStream, pritnFormat, null, false);
                    btnBasic.EnableButton(AppControls.ButtonType.Print, true);

                    }


                    else if (cboOutPut.Text.Equals("Window Preview")) {
                    // Window Preview: one tab per output with a file name, built through
                    // LoadReportPreview; the count is set first so the last call can finish the
                    // run.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstOutput, true, "DayToDay", "InstitutionalContractPrinting.xaml-loContract_GetExContractprintCompleted")) {
                        if (lstOutput.Count > 0)
                        {
                            tnReportCount = lstOutput.Count;
                            for (int k = 0; k <= lstOutput.Count - 1; k++)
                            {
                                string tcFileName = Path.GetFileName(lstOutput[k].lcFilename.ToString());

                                string tcTcPdffileName = lstOutput[k].lcFilename.ToString();
                                if (!string.IsNullOrWhiteSpace(tcTcPdffileName))
                                {
                                    // The loop index is passed as the tab counter, and the
                                    // class-level sort order is passed for the old-format report.
                                    LoadReportPreview(lstOutput[k].lcExch, lstOutput[k].lcBooktype, lstOutput[k].lcBooktypecode, lstOutput[k].lnVallan, lstOutput[k].lcExchOperation, tcTcPdffileName, k, lnSortorder);
                                }

                            }
                        }

                    }
                    else
                    {
                        // Decoding failed, so no tabs are built and loading is cleared here.
                        this.IsLoading = false;
                    }
                    // Print returns after the loop, even though the last LoadReportPreview call
                    // turned it off through EnableDisablecontrols.
                    btnBasic.EnableButton(AppControls.ButtonType.Print, true);
                }
                else if (cboOutPut.Text.Equals("PDF") || cboOutPut.Text.Equals("Client Wise PDF"))
                {
                    // PDF output: file names are handed to the duplex report service, which
                    // generates the PDFs and reports per-client progress back into the status
                    // grid.
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstOutput, true, "DayToDay", "InstitutionalContractPrinting.xaml-loContract_GetExContractprintCompleted"))
                    {
                        if (cboOutPut.Text.Equals("Client Wise PDF"))
                        {
                            // Client wise PDF shows one grid row per distinct client name, using
                            // the first summary row of each group; plain PDF shows one row per
                            // summary row.
                            List<Institutionalsumm> lstFilets = _listClient.GroupBy(p => p.icClientname).Select(g => g.FirstOrDefault()).ToList();
                            InitialiseChartGrid(lstFilets);
                        }
                        else
                            InitialiseChartGrid(_listClient);
                        string tcReportWaterMark = string.Empty;
                        List<string> loParamlist = new List<string>();
                        // Positional parameter list for GeneratePdfAsync; only the seventh entry
                        // varies, Y for client wise PDF and N otherwise.
                        loParamlist.Add("N");
                        loParamlist.Add("");
                        loParamlist.Add("");
                        loParamlist.Add("");
                        loParamlist.Add("False");
                        loParamlist.Add("Y");
                        loParamlist.Add(cboOutPut.Text.Equals("Client Wise PDF") ? "Y" : "N");
                        string sExchangeOperation = "";
                        List<string> result = new List<string>();
                        // All file names are sent, but the exchange operation that is sent comes
                        // from the last output in the list.
                        for (int k = 0; k <= lstOutput.Count - 1; k++)
                        {
                            result.Add(lstOutput[k].lcFilename.ToString());
                            sExchangeOperation = lstOutput[k].lcExchOperation;
                        }
                        // Progress arrives through ServiceFactory.PdfGeneratedCountReceived and
                        // final completion through GeneratePdfCompleted; the progress handler is
                        // removed when the status control raises PDFCompleted.
                        _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                        _ReportProgressDuplexProxy.GeneratePdfCompleted += proxy_GeneratePdfCompleted;
                        ServiceFactory.PdfGeneratedCountReceived += proxy_PdfGeneratedCountReceived;
                        DuplexExpStatus.PDFCompleted += (srv, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= proxy_PdfGeneratedCountReceived;

                        };
                        _ReportProgressDuplexProxy.GeneratePdfAsync(sExchangeOperation, dtpTransactiondate.DateTime.ToString("dd/MMM/yyyy"), result, "N", 10, loParamlist, tcReportWaterMark, chkgstcontract.IsChecked == true ? 1 : 0, "",1,1, "E-signer", "", "", "", "", "");
                        // Switches to the second tab and resets the status control before progress
                        // messages come in.
                        tbCntlMain.SelectedIndex = 1;
                        this.DuplexExpStatus.IntializeValue();
                    }
                }
            }
            catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                btnBasic.EnableButton(AppControls.ButtonType.Print, true);
                this.IsLoading = false;
            }
        }
        /// <summary>
        /// Ends a PDF run: unhooks itself, clears loading, turns Print back on and reports any
        /// service error.
        /// </summary>
        private void proxy_GeneratePdfCompleted(object sender, AsyncCompletedEventArgs e) {
            _ReportProgressDuplexProxy.GeneratePdfCompleted -= proxy_GeneratePdfCompleted;
            this.IsLoading = false;
            btnBasic.EnableButton(AppControls.ButtonType.Print, true);
            DeCompressor.ErrorHandle(e.Error, "", null, "");
        }
        /// <summary>
        /// Copies each progress record from the server onto the matching status grid rows and
        /// refreshes the grid. Any exception is swallowed, so a bad message just stops that update.
        /// </summary>
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e) {
            try {
                ReportStatusByre oDuplexExpClntStatus = e.ReportStatusn;
                List<ReportStatus> lstclientDetails = (List<ReportStatus>)Serialization.Server.Deserialize(oDuplexExpClntStatus.ClientDetails);
                if (cboOutPut.Text.Equals("Client Wise PDF")) {
                    foreach (var item in lstclientDetails) {
                        // Client wise rows match on the trimmed client code alone; several rows
                        // with the same code are all updated.
                        List<EmailLogGrid> change = mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList();
                        change.ForEach(Z => {
                            Z.CSENDSTATUS = item.Status;
                            Z.ErrorDescription = item.ErrorDescription;
                            Z.FILENAME = item.FileName;
                            Z.FILELOCATION = item.FileLocation;
                            Z.TRDATE = item.TRDATE;
                        });
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, item.Status);
                    }
                }
                else {
                    foreach (var item in lstclientDetails) {
                        // Contract-wise rows also match on the contract number, which
                        // InitialiseChartGrid stored in CBRANCHCODE.
                        List<EmailLogGrid> change = mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.CBRANCHCODE == item.CONTRACT).Select(Y => Y).ToList();
                        change.ForEach(Z => {
                            Z.CSENDSTATUS = item.Status;
                            Z.ErrorDescription = item.ErrorDescription;
                            Z.FILENAME = item.FileName;
                            Z.FILELOCATION = item.FileLocation;
                            Z.TRDATE = item.TRDATE;
                        });
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, item.Status);
                    }
                }
            }
            catch (Exception) {
            }
        }
        /// <summary>
        /// Builds the PDF status grid with one Pending row per entry, storing the contract number
        /// in CBRANCHCODE, and keeps the rows in mlist for later progress updates.
        /// </summary>
        public void InitialiseChartGrid(List<Institutionalsumm> loCntrctLst) {
            List<EmailLogGrid> lstEmailLogGrid = new List<EmailLogGrid>();
            loCntrctLst.ForEach(X =>
            {
                lstEmailLogGrid.Add(new EmailLogGrid
                {
                    CCLIENTCODE = X.icClientcode,
                    CCLIENTNAME = X.icClientname,
                    CSENDSTATUS = "Pending",
                    CBRANCHCODE = X.icContract
                });
            });
            // The third grid column is hidden for client wise output and relabelled Contract No.
            // otherwise, because only contract-wise rows carry a contract number.
            if (cboOutPut.Text.Equals("Client Wise PDF"))
                ((GridColumn)DuplexExpStatus.grSendStatus.Columns[2]).Visible = false;
            else
                ((GridColumn)DuplexExpStatus.grSendStatus.Columns[2]).Header = "Contract No.";
            this.mlist = lstEmailLogGrid;
            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
        }
        /// <summary>
        /// Handles one finished file download from the File branch; the counter falls on every
        /// call, failed downloads included, so the last call ends the run.
        /// </summary>
        void loContract_DownloadFileCompleted(object sender, DownloadFileCompletedEventArgs e) {
            // At zero the handler is unhooked, loading is cleared and Print returns, before the
            // error check, so the run ends even if the last download failed.
            tnReportCount--;
            if (tnReportCount.Equals(0)) {
                loContract.DownloadFileCompleted -= loContract_DownloadFileCompleted;
                IsLoading = false;
                btnBasic.EnableButton(AppControls.ButtonType.Print, true);
            }
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")) {

                // The user confirms each file separately; on Yes the zip bytes are written to a
                // file chosen in a save dialog.
                ConfirmationWindow oConfrmtn = new ConfirmationWindow("Would you Wish To Download the file ?", "Confirmation Window");
                oConfrmtn.WorkDone += delegate (bool paraFlag) {

                    if (paraFlag) {

                        SaveFileDialog sfd = new SaveFileDialog();
                        sfd.DefaultExt = "*.Zip";
                        sfd.Filter = "All files (*.Zip)|*.Zip";
                        string tsFilename = e.Result.ZipName;
                        // The suggested name swaps a .csv extension for .zip; other names are
                        // offered as returned.
                        tsFilename = tsFilename.Replace(".csv", ".zip");

                        sfd.DefaultFileName = tsFilename;
                        if (sfd.ShowDialog() == true) {
                            // The raw zip bytes from the result are written to the chosen file and
                            // the writer is then closed.
                            BinaryWriter bw = new BinaryWriter(sfd.OpenFile());
                            bw.Write(e.Result.ZipStream);
                            bw.Close();
                        }
                    }

                };
                oConfrmtn.Show();
                // After the last download succeeds a success message follows, and on OK either the
                // STP export runs or the hosting window closes, as in the contract number branch.
                if (tnReportCount == 0) {
                    AppControls.ErrorWindow.Result res =  AppControls.MessageHelper.Show("File is generated successfully");
                    if (res == AppControls.ErrorWindow.Result.Ok)
                        if (lbGeneratestp)
                            STPExport();
                        else if (dxZoom != null)
                            dxZoom.Close();
                }

            }
        }
        /// <summary>
        /// Clears loading, then asks whether to open the downloaded file; on Yes it is unzipped and
        /// opened through DeCompressor.UnZipFileOpen.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile) {
            this.IsLoading = false;
            AppControls.ErrorWindow.Result res = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", AppControls.MsgBoxBtnType.YesNo);
            if (res == AppControls.ErrorWindow.Result.Yes)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        #region IBaseControl Members

        /// <summary>
        /// The title names STP details only when STP generation was requested.
        /// </summary>
        public string GetTitle() {
            if (lbGeneratestp)
                return "Institutional Contract + STP Details";
            else
                return "Institutional Contract Details";
        }
        public Control DefaultFocusableControl { get { return cboOutPut; } }
        #endregion

        #region IDisposable - Event Clean-up
        /// <summary>
        /// Unhooks and aborts the service clients, detaches the uploader and releases references to
        /// fields and controls.
        /// </summary>
        public void Dispose() {
            if (loContract != null) {
                loContract.GetExContractprintCompleted -= loContract_GetExContractprintCompleted;
                loContract.Abort();
                loContract = null;
            }
            if (loInstsumm != null) {

                loInstsumm.getdefaultdownloadCompleted -= loInstsumm_getdefaultdownloadCompleted;
                loInstsumm.Abort();
                loInstsumm = null;
            }
            cboOutPut.KeyDown -= new KeyEventHandler(cboOutPut_KeyDown);
                this.Unloaded -= new RoutedEventHandler(Form_unload);
            if (objUploader != null) {
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
                objUploader = null;
            }

            lcXmlFileName = lcScripfilter = lcClientfilter = tcOptionname = tcDefaultdownload = tcBuysellindicator = p_Error =  null;
            dxZoom = null;
            // _listClient is the caller's own list, so clearing it here also empties the list the
            // caller passed to the constructor.
            _listClient.Clear();
            _listClient = null;
            DupExchStatus.Clear();
            DupExchStatus = null;
            lstCntnrRptSrch = null;
            dtpTransactiondate = null;
            chkOriginalcopy = chkEnableclearcorp = chkNewFormat = chkgstcontract = chkUsestrikeprice = chklasttrddt = chkInstRateupdate = null;
            if (cboOutPut != null) {
                cboOutPut.DataContext = null;
                cboOutPut.ItemsSource = null;
                cboOutPut.DisplayMember = null;
                cboOutPut.ValueMember = null;
                cboOutPut = null;
            }
            if (cboPapertype != null) {
                cboPapertype.DataContext = null;
                cboPapertype.ItemsSource = null;
                cboPapertype.DisplayMember = null;
                cboPapertype.ValueMember = null;
                cboPapertype = null;
            }
            ctxtFilename.Mask = null;
            ctxtFilename.Text = null;
            ctxtFilename = null;
            nspnCopies.MaxValue = nspnCopies.MinValue = null;
            nspnCopies.EditValue = null;
            nspnCopies = null;
            ntxtPaperlength.Mask = null;
            ntxtPaperlength.Text = null;
            ntxtPaperlength = null;
            ctxtSpecialmessage.Mask = null;
            ctxtSpecialmessage.Text = null;
            ctxtSpecialmessage = null;
            prgrBar = null;
        }
        #endregion


    }
}
