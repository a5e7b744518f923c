/*
 * Runs one reusable import screen whose layout and import path depend on the menu key given to the
 * constructor, which sets a caption, a role name and sometimes a sample-file type. Browse handlers
 * upload each chosen file to a web handler and keep the returned upload name in a per-slot field
 * (cash, F&O, currency or import file). Import validates those fields for the current caption and
 * starts the matching asynchronous service call. Its completion handler restores buttons, clears
 * the loading flag and shows a message or fills the result grid. The DP list, exchange list and
 * role check load asynchronously from the constructor, and Dispose aborts clients and nulls
 * everything.
 */
#pragma warning disable 1591

namespace FenraTo.MainReport
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Documents;
    using System.Windows.Ink;
    using System.Windows.Input;
    using System.Windows.Media;
    using System.Windows.Media.Animation;
    using System.Windows.Shapes;
    using FenraTo.MainReportProxy;
    using AppControls;
    using System.Windows.Interactivity;
    using System.Data;
    using DevExpress.Xpf.Core;
    using System.IO;
    using System.Windows.Threading;
    using System.IO.Compression;
    using FenraTo.DayToDayProxy;
    using FenraTo.Common;
    using FenraTo.SystemSupportProxy;
    using OpenFileDialog = Microsoft.Win32.OpenFileDialog;
    using DevExpress.Xpf.Editors;
    using FenraTo.UtilityServiceProxy;
    using DevExpress.Xpf.Controls;
    using System.Windows.Controls.Primitives;
    using FenraTo;
    using Model;

    public partial class ImportMarginStatement : BaseControl, IBaseControl
    {
        /// <summary>
        /// Raised from UploadProgressBar_FileUploadCompleted whenever one file of an UploadControl
        /// upload finishes, passing the upload control on as sender and the event args unchanged.
        /// Only uploads started through UploadFile reach it; the Uploader path used for CKYC files
        /// does not.
        /// </summary>
        public event EventHandler<UploadItemEventArgs> UploadedSuccessfully;

        /// <summary>
        /// Dialog kept for the life of the screen and used only by UploadFileckyc. The browse
        /// handlers declare their own local dialog with the same name, which hides this field
        /// inside them.
        /// </summary>
        OpenFileDialog objDialog = new OpenFileDialog();
        /// <summary>
        /// Uploader for CKYC files, replaced on every UploadFileckyc call. UploadVar_UploadError
        /// detaches itself from whichever instance the field holds when it runs.
        /// </summary>
        Uploader UploadVar = null;
        /// <summary>
        /// Main reports client, recreated by ImportClick, by the DP-list completion and by the
        /// Bloomberg File browse path. Completion handlers and Dispose work on whatever instance
        /// the field holds at the moment they run.
        /// </summary>
        MainReportsServiceClient loWebSrv = null;
        /// <summary>
        /// Addon client used for the exchange file name lookup at construction and for sample-file
        /// requests. CommandSampleFile and the two CKYC sample links replace it each time they run.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Upload names of the files chosen for the first, second and third file slots, as returned
        /// by UploadFile, UploadFileckyc or the Bloomberg File service call. ImportClick treats an
        /// empty value as no file in that slot. For F&amp;O Market Position the slots carry the
        /// market, client and TM position files; for BSE NSE Scrip Creation the first two carry the
        /// two scrip files.
        /// </summary>
        string lcCashMarginFile = string.Empty;
        string lcFandOMarginFile = string.Empty;
        string lcCurrencyMarginFile = string.Empty;
        string lcFile1 = string.Empty;
        string lcFile2 = string.Empty;
        string lcFile3 = string.Empty;
        /// <summary>
        /// Name of the browse button whose upload started last.
        /// UploadProgressBar_TotalUploadCompleted uses it to pick which control to inspect and
        /// which button to re-enable, so starting a second upload before the first finishes changes
        /// the slot that handler checks.
        /// </summary>
        string lcButtonCaption = string.Empty;
        /// <summary>
        /// Screen caption set by the constructor switch. GetTitle returns it, and nearly every
        /// layout and import branch compares against it. It is also sent as the category and user
        /// state for the POA merger call.
        /// </summary>
        string lcMnuOptionName = string.Empty;
        /// <summary>
        /// Items for whichever criteria combo the option shows: either two Margin Master criteria
        /// with values C and M, or a single segment entry for the Bloomberg File option.
        /// </summary>
        List<GetMarRiskMonitor> lstMarginMasterImportOptions = null;
        SystemSupportServiceClient lobentocl = null;
        string ComaExch = string.Empty;
        List<GetBenMaster> _listBenDpid = null;

        FenraTo.MISReportProxy.MISReportsServiceClient proxy = null;

        DayToDayServiceClient locontract = null;
        UtilityServiceClient loUtility = null;
        /// <summary>
        /// Sample-file type sent with getSampleFilesAsync. The constructor presets it for some
        /// options, and for two of them it equals the caption. CommandSampleFile fills it when it
        /// is still blank, and the CKYC sample links overwrite it.
        /// </summary>
        string lcFileTyp = string.Empty;
        List<Booktype> _listExchange = null;        
        /// <summary>
        /// Beneficiary DP code taken from the DP lookup selection. ImportClick sets it only for
        /// Beneficiary Details Upload, but every ImportMarginStatementAsync call sends it, so other
        /// options send whatever it last held, initially empty.
        /// </summary>
        string strDPCode = string.Empty;      
        /// <summary>
        /// Exchange code read from the exchange combo text in the F&amp;O Market Position branch.
        /// The ImportMarginStatementAsync calls send whatever value it holds at that time.
        /// </summary>
        string strExchangeCode = string.Empty;
        int iIsMutual = 0;

        /// <summary>
        /// GUID text created once per screen instance. The POA merger names its two uploads
        /// File1_&lt;guid&gt;.txt and File2_&lt;guid&gt;.txt and later sends the bare GUID as the
        /// file name, so the import call refers to the two uploads of this instance.
        /// </summary>
        string strFileGuid = string.Empty;
        string FormName = string.Empty;
        /// <summary>
        /// Role checked by CheckRole. An empty value skips the role check, so the controls keep the
        /// state the constructor gave them.
        /// </summary>
        string strRoleName = string.Empty;
        /// <summary>
        /// Upload controls for slots one to three and for the single import file. ImportClick uses
        /// their Name as a marker. These field-initialised controls have no Name, so a slot is
        /// skipped until its browse handler replaces the control with one named UploadVar1,
        /// UploadVar2, UploadVar3 or loUploadVar. The Bloomberg File path names UploadVar1 without
        /// uploading anything.
        /// </summary>
        UploadControl UploadVar1 = new UploadControl();
        UploadControl UploadVar2 = new UploadControl();
        UploadControl UploadVar3 = new UploadControl();
        UploadControl loUploadVar = new UploadControl();

        /// <summary>
        /// Upload name of the single import file used by Margin Master Import and Import Debarred
        /// Entity. ImportClick requires it for those two options instead of the three slot files.
        /// </summary>
        string lcImportFile = string.Empty;
        string tcNSEfilename = string.Empty;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Column generator for the result grid, kept so Dispose can clear the grid's columns. The
        /// six strings below are pipe-separated lists that hold one entry per column in the same
        /// order.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        string lcFieldHeader = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Local paths of the last file chosen for the import-file button and for slots one to
        /// three. The exchange file name callback pre-fills them, so the browse handlers, called
        /// with a null sender, can upload those files without a dialog. tcSourcebtnPath1 is also
        /// sent to ImportMarginStatementAsync and getImportPinDtlsAsync.
        /// </summary>
        string tcSourcebtnPath = string.Empty;
        string tcSourcebtnPath1 = string.Empty;
        string tcSourcebtnPath2 = string.Empty;
        string tcSourcebtnPath3 = string.Empty;
        /// <summary>
        /// Set from the role check result. The RTGS-NEFT exchange file callback auto-uploads its
        /// file only when this is true. It stays false whenever CheckRole is skipped.
        /// </summary>
        bool lOptionEnable = false;


        /// <summary>
        /// Configures the screen for one menu key, and the order matters. The switch first sets the
        /// caption, role and file type that every later step reads. FillDetails then starts the DP
        /// list load, which the two state/city options skip. Shortcut info, sample-file visibility
        /// and the navCrud delegates follow. The layout blocks then set labels and visibility by
        /// caption, and the role check starts last. The first layout chain is exclusive, but the
        /// F&amp;O, CKYC, brAddonUtili1428 and Margin Master blocks after it are separate ifs and
        /// can override what it set.
        /// </summary>
        public ImportMarginStatement(string OptionName)
        {
            InitializeComponent();
            strFileGuid = System.Guid.NewGuid().ToString();
            FormName = OptionName;
            // Keys that match no case leave the caption, role and file type empty.
            // brAddonUtili1428 has no case here, so its caption and role stay empty, CheckRole is
            // not called, and only the FormName block further down lays it out.
            switch (FormName)
            {
                case "brPersonalAd2183":
                    lcMnuOptionName = "Import Margin Statement";
                    strRoleName = "IMPMARGINSTATEMENT";
                    break;
                case "braddonpart22066":
                        lcFileTyp = lcMnuOptionName = "RMS Additional Margin";
                        strRoleName = "RMSADDITIONALMARGIN";                      
                    break;
                case "braddonpart21873":
                    lcMnuOptionName = "Margin Master Import";
                    strRoleName = "MARGINACIMPORT";
                    break;
                case "braddonpart22014":
                        lcFileTyp = lcMnuOptionName = "Bloomberg File";
                        strRoleName = "BLOOMBERGCODES";                   
                    break;
                case "braddonpart22006":
                    lcMnuOptionName = "Company Active/Inactive";
                    strRoleName = "COMPANYACTIVEINACTIVE";
                    lcFileTyp = "CompanyActive";
                    break;
                case "brImpindfile2340":
                    lcMnuOptionName = "PTST Scrips";
                    strRoleName = "PTSTINFORMATION";
                    break;
                case "braddonpart22002":
                    lcMnuOptionName = "Beneficiary Details Upload";
                    lcFileTyp = "SOH File";
                    strRoleName = "SOHFILEIMPORT";
                    break;
                case "braddonpart21947":
                    lcMnuOptionName = "Cash Bank Narration Change";
                    strRoleName = "CASHBANKNARRATION";
                    break;
                case "braddonpart21907":
                    lcMnuOptionName = "Auto Scrip Creation";
                    break;
                case "braddonpart21754":
                    lcMnuOptionName = "Journal Narration Change";
                    strRoleName = "NARRATIONCHANGE";
                    break;
                case "braddonpart21815":
                    lcMnuOptionName = "POA File Merger";
                    strRoleName = "POAFILEMERGER";
                    break;
                case "braddonpart21757":
                    lcMnuOptionName = "Import Debarred Entity";
                    strRoleName = "DEBARREDIMPORT";
                    break;

                case "brImpindfile2422":
                    lcMnuOptionName = "RTGS-NEFT RBI File";
                    strRoleName = "RTGSNEFTIFSCMPORT";
                    // For RTGS-NEFT and F&O Market Position the exchange file name is requested at
                    // once. mOptionHistory_getExchfilenameCompleted may then pre-fill the source
                    // paths and start uploads without the user opening a dialog. The third
                    // argument selects which kind of file name is asked for.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getExchfilenameCompleted += new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                    mOptionHistory.getExchfilenameAsync("", DateTime.Now, "RTGS-NEFT Code", "", "", "", 0, null);
                    break;
                case "brImpindfile2425":
                    lcMnuOptionName = "F&O Market Position File";
                    strRoleName = "OPENPOSLIMITIMPORT";
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getExchfilenameCompleted += new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                    mOptionHistory.getExchfilenameAsync("", DateTime.Now, "F&O Market Position File", "", "", "", 0, null);
                    break;
                case "braddonpart22507":
                    lcMnuOptionName = "Import State-City-Pin Details";
                    strRoleName = "STATEPIN";
                    lcFileTyp = "Import Pin";
                    break;
                case "braddonpart22508":
                    lcMnuOptionName = "BSE NSE Scrip Creation";
                    strRoleName = "COMPANYMASTER";
                    lcFileTyp = "BSE NSE Scrip Creation";
                    break;
                case "brImpindfile2944":
                    lcMnuOptionName = "Ckyc Status Update";
                    break;
                case "brperadd22971":
                    lcMnuOptionName = "Import State and City";
                    break;
            }

            // The two state/city options skip the DP and month lookups, so FillDetails never sets
            // the loading flag for them.
            if (FormName != "braddonpart22507" && FormName != "brperadd22971")
                FillDetails();

            ShortCutBind();
            // Shows the sample-file link for this list of keys. CKYC (brImpindfile2944) is not in
            // the list. ButtonFuncCall still wires the sample delegate for CKYC, but the CKYC
            // layout block keeps the link hidden and shows its own two sample links instead.
            if (FormName == "braddonpart21754" || FormName == "braddonpart21757" || FormName == "braddonpart21947" || FormName == "braddonpart21873" || FormName == "braddonpart22002" || FormName == "braddonpart22006" || FormName == "braddonpart22014" || FormName == "braddonpart22066" || FormName == "brImpindfile2422" || FormName == "braddonpart22507" || FormName == "braddonpart22508" || FormName == "brImpindfile2425" || FormName == "brperadd22971")
                navCrud.ShowSampleFile = true;
            _CurrActionControl = navCrud;
            ButtonFuncCall();

            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();

            // Formats today as dd/MM/yyyy and parses it back with the en-GB culture, giving
            // today's date with no time part. ImportClick later parses the editor's display text
            // with the same pattern.
            dtxtTransactiondate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // Triples the control's current width and height.
            this.Width = this.Width * 3;
            this.Height = this.Height * 3;

            // Single-file options that need only the download date label and the first file slot.
            // The F&O, currency, date and exchange groups are collapsed, and only the labels
            // differ between these options.
            if (lcMnuOptionName == "RMS Additional Margin" || lcMnuOptionName == "PTST Scrips" || lcMnuOptionName == "RTGS-NEFT RBI File")
            {
                if (lcMnuOptionName == "PTST Scrips")
                {
                    lblTransactionDate.Label = "Data Download Date ";
                    lblCashMarginStatement.Label = "PTST Scrip File";
                }
                if (lcMnuOptionName == "RMS Additional Margin")
                {
                    lblTransactionDate.Label = "Data Download Date";
                    lblCashMarginStatement.Label = "RMS Additional Margin";
                }
                if (lcMnuOptionName == "RTGS-NEFT RBI File")
                {
                    lblTransactionDate.Label = "Data Download Date ";
                    lblCashMarginStatement.Label = "RBI File ";
                }
                lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgDate.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Collapsed;
            }
            else if (lcMnuOptionName == "Beneficiary Details Upload")
            {
                // Beneficiary upload shows the DP lookup group, and ImportClick requires a
                // selection there before importing.
                lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgBenDPID.Visibility = System.Windows.Visibility.Visible;
                lgDate.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Collapsed;

                lblTransactionDate.Label = "Data Download Date ";
                lblCashMarginStatement.Label = "Data Download Date";
            }
            else if (lcMnuOptionName == "Cash Bank Narration Change" || lcMnuOptionName == "Journal Narration Change" || lcMnuOptionName == "POA File Merger" || lcMnuOptionName == "Import Debarred Entity" || lcMnuOptionName == "Import State-City-Pin Details" || lcMnuOptionName == "BSE NSE Scrip Creation" || lcMnuOptionName == "Import State and City") // added code for state pin details
            {
                lblCashMarginStatement.Visibility = System.Windows.Visibility.Visible;
                lgDateDP.Visibility = System.Windows.Visibility.Collapsed;
                lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgDate.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Collapsed;

                if (lcMnuOptionName == "Cash Bank Narration Change" || lcMnuOptionName == "Journal Narration Change" || lcMnuOptionName == "Import State-City-Pin Details" || lcMnuOptionName == "Import State and City")
                {
                    lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                    lblCashMarginStatement.Label = "Narration File";

                    if (lcMnuOptionName == "Import State-City-Pin Details" || lcMnuOptionName == "Import State and City")
                    {
                        lblCashMarginStatement.Label = "File Name";
                        // State/city options lay the upload group out horizontally and stretch the
                        // root and top groups to the available width.
                        lgUploadFile.Orientation = System.Windows.Controls.Orientation.Horizontal;
                        lgRootGroup.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                        lyoutTop.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                        lgUploadFile.ItemSpace = 10;
                        lgCashMarginStmt.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                        lgCommand.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                        if (lcMnuOptionName != "Import State-City-Pin Details" && lcMnuOptionName != "Import State and City")
                        {
                            lgResult.Visibility = System.Windows.Visibility.Visible;
                            lgResult.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                            GridColumnGenerator(grcResult);
                        }
                    }
                }
                // Debarred entity uses the single import-file group (btnPath and txtFileName)
                // instead of the first slot. It shows the PAN, client and result grid that its
                // completion handler fills.
                if (lcMnuOptionName == "Import Debarred Entity")
                {
                    lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                    lgCashMarginStmt.Visibility = System.Windows.Visibility.Collapsed;
                    lytgImportFile.Visibility = System.Windows.Visibility.Visible;
                    lgUploadFile.ItemSpace = 10;
                    lgUploadFile.Orientation = System.Windows.Controls.Orientation.Horizontal;
                    lgRootGroup.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    lyoutTop.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    lgCommand.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                    lgResult.Visibility = System.Windows.Visibility.Visible;
                    lgResult.HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch;
                    GridColumnGenerator(grcResult);
                }
                else if (lcMnuOptionName == "BSE NSE Scrip Creation")
                {
                    // BSE NSE Scrip Creation uses the first two slots for its two scrip files and
                    // shows a seven-column result grid.
                    lgFandOMarginStatement.Visibility = System.Windows.Visibility.Visible;
                    lblCashMarginStatement.Label = "BSe Scrip File";
                    lblFandOMarginStatement.Label = "NSE Scrip File";
                    lgResult.Visibility = System.Windows.Visibility.Visible;
                    GridColumnGenerator(grcResult);
                }
                if (lcMnuOptionName == "POA File Merger")
                {
                    lblCashMarginStatement.Label = "BSE POA File";
                    lblFandOMarginStatement.Label = "NSE POA File";
                }
            }
            // F&O Market Position shows all three file slots (market, client and TM position), the
            // month combo group and the exchange combo. This block runs after the exclusive chain
            // above, so these settings are the ones the screen ends with for this option.
            if (lcMnuOptionName == "F&O Market Position File")
            {
                lblTransMonth.Visibility = System.Windows.Visibility.Collapsed;
                lblTransactionDate.Visibility = System.Windows.Visibility.Collapsed;
                lblCashMarginStatement.Visibility = System.Windows.Visibility.Visible;
                lgDateDP.Visibility = System.Windows.Visibility.Visible;
                lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Visible;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Visible;
                lblCashMarginStatement.Label = "Market Position File";
                lblFandOMarginStatement.Label = "Client Position File";
                lblCurrencyMarginStatement.Label = "TM Position File";
                lgDate.Visibility = System.Windows.Visibility.Visible;
                leExchange.Visibility = System.Windows.Visibility.Visible;               
                cboExchange.IsEnabled = true;
                
            }
            // CKYC shows two file slots with their own sample links, the external-format check box
            // and a PAN and status grid. The check box decides in ImportClick whether the second
            // file is needed.
            if (lcMnuOptionName == "Ckyc Status Update")
            {
                lblTransMonth.Visibility = System.Windows.Visibility.Collapsed;
                lblTransactionDate.Visibility = System.Windows.Visibility.Collapsed;
                lblCashMarginStatement.Visibility = System.Windows.Visibility.Visible;
                lgResult.Visibility = System.Windows.Visibility.Visible;
                lgDateDP.Visibility = System.Windows.Visibility.Collapsed;
                lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lblCashMarginStatement.Label = "CVLKRA reference number file";
                lblFandOMarginStatement.Label = "Periodic response file";
                navCrud1.Visibility = navCrud2.Visibility = System.Windows.Visibility.Visible;
                lyexternalkycformat.Visibility = System.Windows.Visibility.Visible;
                lgDate.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Collapsed;
                navCrud.ShowSampleFile = false;
                GridColumnGenerator(grcResult);
            }
            // brAddonUtili1428 is matched by FormName because it has no caption. It shows one file
            // slot with the month group and the exchange combo, whose items are filtered in the
            // exchange completion handlers.
            if (FormName == "brAddonUtili1428")
            {
                lblTransMonth.Visibility = System.Windows.Visibility.Visible;
                lblTransactionDate.Visibility = System.Windows.Visibility.Collapsed;
                lblCashMarginStatement.Visibility = System.Windows.Visibility.Visible;
                lblCashMarginStatement.Label = "Select File ";
                lgDateDP.Visibility = System.Windows.Visibility.Visible;
                lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgDate.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Visible ;
                lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                leExchange.Visibility = System.Windows.Visibility.Visible ;
                cboExchange.Visibility = System.Windows.Visibility.Visible;
                cboExchange.IsEnabled = true;
            }
            // Options that take no transaction date and only one file. Each inner block then
            // decides between showing the criteria combo and the Bloomberg File combo.
            if (lcMnuOptionName == "Margin Master Import" || lcMnuOptionName == "Bloomberg File" || lcMnuOptionName == "Company Active/Inactive" || lcMnuOptionName == "Auto Scrip Creation")
            {
                lblTransactionDate.Visibility = System.Windows.Visibility.Collapsed;
                lgFandOMarginStatement.Visibility = System.Windows.Visibility.Collapsed;
                lgCurrencyMarginStatement.Visibility = System.Windows.Visibility.Collapsed;

                if (lcMnuOptionName == "Margin Master Import")
                {
                    // Margin Master uses the import-file group and a multi-select criteria combo
                    // with two entries. ImportClick copies the selected entries into the option
                    // list it sends to the service.
                    lstMarginMasterImportOptions = new List<GetMarRiskMonitor>();
                    liSelectionCriteria.Label = "Selection Criteria";
                    lgCashMarginStmt.Visibility = System.Windows.Visibility.Collapsed;
                    lytgImportFile.Visibility = System.Windows.Visibility.Visible;
                    lstMarginMasterImportOptions.Add(new GetMarRiskMonitor { Criteria = "Map Margin A/c to Client", ValueMem = "C" });
                    lstMarginMasterImportOptions.Add(new GetMarRiskMonitor { Criteria = "Post Span to Margin", ValueMem = "M" });

                    cbMarginMasterImportOption.ItemsSource = lstMarginMasterImportOptions;
                    cbMarginMasterImportOption.ValueMember = "ValueMem";
                    cbMarginMasterImportOption.DisplayMember = "Criteria";
                    lgBloombergOptions.Visibility = System.Windows.Visibility.Collapsed;
                }
                if (lcMnuOptionName == "Auto Scrip Creation")
                {
                    lblCashMarginStatement.Label = "Scrip Master File";
                    lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                    lgBloombergOptions.Visibility = System.Windows.Visibility.Collapsed;
                }
                if (lcMnuOptionName == "Bloomberg File")
                {
                    // The Bloomberg File option offers one segment and pre-selects it, because
                    // ImportClick casts the combo's SelectedItem to read its value for the first
                    // slot.
                    lstMarginMasterImportOptions = new List<GetMarRiskMonitor>();
                    liBloomBergOptions.Label = "Segment Selection";
                    lblCashMarginStatement.Label = "File Selection for Bloomberg";

                    lstMarginMasterImportOptions.Add(new GetMarRiskMonitor { Criteria = "Derivatives Segments", ValueMem = "Derivatives Segments" });

                    cbBloombergOptions.ItemsSource = lstMarginMasterImportOptions;
                    cbBloombergOptions.ValueMember = "ValueMem";
                    cbBloombergOptions.DisplayMember = "Criteria";
                    cbBloombergOptions.SelectedIndex = 0;
                    lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                }
                if (lcMnuOptionName == "Company Active/Inactive")
                {
                    lgBloombergOptions.Visibility = System.Windows.Visibility.Collapsed;
                    lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                    lblCashMarginStatement.Label = "ISIN File";
                }
            }
            else
            {
                lgMarginMasterImportOption.Visibility = System.Windows.Visibility.Collapsed;
                lgBloombergOptions.Visibility = System.Windows.Visibility.Collapsed;
            }
            // Starts the asynchronous role check last. Its completion can disable the buttons and
            // controls that were enabled above.
            if (strRoleName != string.Empty)
            {
                CheckRole();
            }
        }

        /// <summary>
        /// Browse handler for the single import file, used by Margin Master Import and Import
        /// Debarred Entity. Each click first replaces loUploadVar with a new control named
        /// loUploadVar, which ImportClick's loop recognises. If a file is chosen, it is uploaded
        /// and its upload name kept in lcImportFile; otherwise the previous name stays.
        /// </summary>
        private void btnPath_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                loUploadVar = new UploadControl();
                loUploadVar.Name = "loUploadVar";
                OpenFileDialog objDialog = new OpenFileDialog();
                objDialog.Filter = "(*.*)|*.*";
                objDialog.Multiselect = false;
                if (objDialog.ShowDialog() == true)
                {
                    tcSourcebtnPath = objDialog.FileName;
                    // UploadFile returns the file's name without its folder as the upload name, or
                    // null if starting the upload threw. That value is what the service later
                    // receives as the file name.
                    lcImportFile = UploadFile(new FileInfo(objDialog.FileName), "test", loUploadVar, "btnPath");

                    FileStream oF = (FileStream)objDialog.OpenFile();
                    oF.Close();

                    FileStream oSaveFileStream = (FileStream)objDialog.OpenFile();
                    byte[] bytes = new byte[oSaveFileStream.Length];
                    oSaveFileStream.Read(bytes, 0, bytes.Length);
                    oSaveFileStream.Close();

                    // The text box shows the upload name, not the local path.
                    txtFileName.Text = lcImportFile;
                    objDialog = null;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads lookup data. It fills the month combo with 1 to 12 only for F&amp;O Market
        /// Position, then requests the beneficiary DP list. IsLoading stays on until the DP-list
        /// completion, which for F&amp;O Market Position and brAddonUtili1428 goes on to request
        /// the exchange list.
        /// </summary>
        public void FillDetails()
        {
            try
            {
              
                if (FormName == "brImpindfile2425")
                {
                    for (int i = 1; i <= 12; i++)
                    {
                        dtxtTransMonth.Items.Add(i);
                    }

                }
                // Index 0 selects month 1 for F&O Market Position; for other options the combo has
                // no items at this point.
                dtxtTransMonth.SelectedIndex = 0;
                IsLoading = true;
                dtxtTransMonth.IsEnabled = true;
                lobentocl = ServiceFactory.CreateSystemSupportClient();
                lobentocl.GetBenDPlistCompleted += new EventHandler<FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs>(lobentocl_GetBenDPlistCompleted);
                lobentocl.GetBenDPlistAsync(null);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Connects the navCrud actions to this screen's handlers, with each delegate reporting
        /// true after calling its handler. The sample-file delegate is attached only for the listed
        /// keys, a list that also includes CKYC.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.ImportFunc = () =>
            {
                ImportClick();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            if (FormName == "braddonpart21754" || FormName == "braddonpart21757" || FormName == "braddonpart21947" || FormName == "braddonpart21873" || FormName == "braddonpart22002" || FormName == "braddonpart22006" || FormName == "braddonpart22014" || FormName == "braddonpart22066" || FormName == "brImpindfile2422" || FormName == "braddonpart22507" || FormName == "braddonpart22508" || FormName == "brImpindfile2425" || FormName == "brImpindfile2944" || FormName == "brperadd22971")
                navCrud.SampleFileFunc = () =>
                {
                    CommandSampleFile();
                    return true;
                };
        }
        /// <summary>
        /// Chooses the sample file type and format, then requests the sample. RTGS-NEFT, F&amp;O
        /// Market Position and State and City have fixed pairs; for example, RTGS-NEFT gives
        /// RBIRTGSMaster with Tilda Separator. Other keys keep any type the constructor preset,
        /// such as RMS Additional Margin, or derive one from the key, and use Pipe Delimited. No
        /// completion handler is attached here.
        /// </summary>
        private bool CommandSampleFile()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            string FileFormat = string.Empty;

            if (FormName == "brImpindfile2422")
            {
                lcFileTyp = "RBIRTGSMaster";
                FileFormat = "Tilda Separator";
            }
            else if (FormName == "brImpindfile2425")
            {
                lcFileTyp = "FnO Market Position";
                FileFormat = "Csv File";
            }
            else if (FormName == "brperadd22971")
            {
                lcFileTyp = "StateAndCity";
                FileFormat = "Pipe Delimited";
            }
            else
            {
                // A type preset by the constructor wins. The chain below runs only when the type
                // is blank, and keys without an entry in it end up with an empty type.
                if (string.IsNullOrWhiteSpace(lcFileTyp))
                    lcFileTyp = FormName == "braddonpart21754" ? "NarrationChange" :
                        FormName == "braddonpart21757" ? "DebarredEntity" :
                        FormName == "braddonpart21947" ? "CashBankNarration" :
                        FormName == "braddonpart21873" ? "MarginACImport" : FormName == "brImpindfile2425" ? "CKYCstatusupdate" : "";

                FileFormat = "Pipe Delimited";
            }

            if (FormName == "braddonpart22507" || FormName == "braddonpart22508")
                FileFormat = "Pipe Delimited";
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.getSampleFilesAsync(lcFileTyp, FileFormat, this, null);
            return true;

        }


        /// <summary>
        /// Shows the shortcut grid that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = strRoleName });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        /// <summary>
        /// Import action. BSE NSE Scrip Creation goes straight to the utility service with its two
        /// files. Every other option first passes shared validation (file presence, PTST date
        /// range, DP code) and disables the upload controls and Save. It then starts one service
        /// call per chosen slot in the loop, or the single POA, F&amp;O position or CKYC call
        /// further down. Any exception in these steps is logged, re-enables the upload controls and
        /// hides the progress bar.
        /// </summary>
        private void ImportClick()
        {
            try
            {
                if (lcMnuOptionName == "BSE NSE Scrip Creation")
                {
                    // At least one of the two scrip files is needed. For example, with only the
                    // second file chosen, the call runs with an empty first file name.
                    if (lcCashMarginFile.Trim() == string.Empty && lcFandOMarginFile == string.Empty)
                    {
                        MessageHelper.Show("Please Select at least one file to Import");
                        return;
                    }
                    // Clears the previous result before the new list arrives in
                    // loUtility_BSENseScripcreationCompleted.
                    grcResult.ItemsSource = null;
                    string lcbsefile = lcCashMarginFile;
                    string lcnsefile = lcFandOMarginFile;

                    if (lcCashMarginFile != string.Empty || lcFandOMarginFile != string.Empty)
                    {
                        IsLoading = true;
                        loUtility = ServiceFactory.CreateUtilityServiceClient();
                        loUtility.BSENseScripcreationCompleted += new EventHandler<BSENseScripcreationCompletedEventArgs>(loUtility_BSENseScripcreationCompleted);
                        loUtility.BSENseScripcreationAsync(lcbsefile, lcnsefile, "", DateTime.Today, "N", null);

                    }

                }
                else
                {
                    if (lcMnuOptionName == "POA File Merger")
                    {
                        if (lcCashMarginFile.Trim() == string.Empty && lcFandOMarginFile == string.Empty)
                        {
                            MessageHelper.Show("Please Select at least one file to Import");
                            return;
                        }
                    }

                    // Reads the date from the editor's display text, normalises it with
                    // Helper.year4Dig and parses it as dd/MM/yyyy. Text that does not parse throws
                    // and ends in the catch block, so no import starts.
                    DateTime lcTranDate = System.Convert.ToDateTime(DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")));
                    if (lcMnuOptionName == "PTST Scrips")
                    {
                        // PTST dates must lie between the company's start date and end date.
                        if (lcTranDate < Convert.ToDateTime(CurrentCompany.Startdate) || lcTranDate > Convert.ToDateTime(CurrentCompany.Enddate))
                        {
                            MessageHelper.Show("JV Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtxtTransactiondate);
                            return;
                        }
                    }

                    // Margin Master and Debarred check the single import file; every other option
                    // needs at least one of the three slot files. CKYC and F&O Market Position get
                    // stricter checks further down.
                    if (lcMnuOptionName != "Margin Master Import" && lcMnuOptionName != "Import Debarred Entity")
                    {
                        if (lcCashMarginFile.Trim() == "" && lcFandOMarginFile.Trim() == "" && lcCurrencyMarginFile.Trim() == "")
                        {
                            MessageHelper.Show("Please Select atleast one file to Import");
                            navCrud.EnableButton(ButtonType.Save, true);
                            return;
                        }
                    }
                    else
                    {
                        if (lcImportFile.Trim() == "")
                        {
                            MessageHelper.Show("Please Select file to Import");
                            navCrud.EnableButton(ButtonType.Save, true);
                            return;
                        }
                    }
                    // Only beneficiary upload needs a DP. Without a selection the import stops
                    // before anything is disabled.
                    if (lcMnuOptionName == "Beneficiary Details Upload")
                    {
                        if (leDpDetails.SelectedItem != null)
                            strDPCode = (((Model.GetBenMaster)(leDpDetails.SelectedItem)).CBENDPCODE).ToString();
                        else
                        {
                            MessageHelper.Show("Beneficiary Code cannot be Left Empty", "Beneficiary Problem");
                            return;
                        }
                    }
                    // From here on, the upload controls and Save stay disabled until a completion
                    // handler re-enables them.
                    EnableDisable(false);

                    navCrud.EnableButton(ButtonType.Save, false);

                    string lcFileName = string.Empty;
                    string lcCategory = string.Empty;
                    string lcOption = string.Empty;
                    loWebSrv = ServiceFactory.CreateMainReportsClient();

                    // Slots in a fixed order; the loop below picks each slot's file and category
                    // by the control's Name. For example, with Import Margin Statement and files
                    // chosen in slots one and two, two ImportMarginStatementAsync calls start,
                    // with categories Cash Margin Statement and F & O Margin Statement. Slot three
                    // and the import file are skipped because their controls are unnamed.
                    UploadControl[] Temp = { UploadVar1, UploadVar2, UploadVar3, loUploadVar };
                    // Copies the criteria selected in the multi-select combo into the list sent to
                    // the services.
                    GetMarRiskMonitor[] temp = new GetMarRiskMonitor[cbMarginMasterImportOption.SelectedItems.Count];
                    cbMarginMasterImportOption.SelectedItems.CopyTo(temp, 0);
                    List<GetMarRiskMonitor> lstOption = temp.ToList();

                    // F&O Market Position skips the per-slot loop and is handled by its own block
                    // below.
                    if (FormName != "brImpindfile2425")
                    {
                        foreach (UploadControl loUploadVar in Temp)
                        {
                            lcCategory = string.Empty;
                            lcFileName = string.Empty;
                            lcOption = string.Empty;
                            if (loUploadVar != null && !string.IsNullOrWhiteSpace(loUploadVar.Name))
                            {
                                // Debarred and state/city imports rely on the loading indicator
                                // instead of the progress bar.
                                if (lcMnuOptionName != "Import Debarred Entity" && lcMnuOptionName != "Import State-City-Pin Details" && lcMnuOptionName != "Import State and City")
                                    prgrBar.Visibility = System.Windows.Visibility.Visible;

                                if (loUploadVar.Name == "UploadVar1")
                                {
                                    btnPath1.IsEnabled = false;
                                    // Import Margin Statement maps each slot to its own statement
                                    // category. Other options send their caption, which the
                                    // completion handler uses to re-enable the right button.
                                    lcCategory = lcMnuOptionName == "Import Margin Statement" ? "Cash Margin Statement" : lcMnuOptionName;
                                    lcFileName = lcCashMarginFile;
                                    if (lcMnuOptionName == "Bloomberg File")
                                    {
                                        // The value of the pre-selected segment is sent as the
                                        // option argument for the Bloomberg File option.
                                        lcOption = ((Model.GetMarRiskMonitor)(cbBloombergOptions.SelectedItem)).ValueMem;
                                    }

                                }
                                else if (loUploadVar.Name == "UploadVar2")
                                {
                                    btnPath2.IsEnabled = false;
                                    lcCategory = lcMnuOptionName == "Import Margin Statement" ? "F & O Margin Statement" : lcMnuOptionName;
                                    lcFileName = lcFandOMarginFile;
                                }
                                else if (loUploadVar.Name == "UploadVar3")
                                {
                                    btnPath3.IsEnabled = false;
                                    lcCategory = "Currency Margin Statement";
                                    lcFileName = lcCurrencyMarginFile;
                                }
                                else if (loUploadVar.Name == "loUploadVar")
                                {
                                    btnPath.IsEnabled = false;
                                    // The import-file slot sends Import Debarred Entity for that
                                    // option and Margin Master Import for everything else.
                                    lcCategory = lcMnuOptionName == "Import Debarred Entity" ? "Import Debarred Entity" : "Margin Master Import";
                                    lcFileName = lcImportFile;
                                }
                                // Debarred entities go to their own service call, whose completion
                                // fills the result grid.
                                if (lcMnuOptionName == "Import Debarred Entity")
                                {
                                    IsLoading = true;
                                    loWebSrv.InsertDebarredEntiryCompleted += new EventHandler<FenraTo.MainReportProxy.InsertDebarredEntiryCompletedEventArgs>(loWebSrv_InsertDebarredEntiryCompleted);
                                    loWebSrv.InsertDebarredEntiryAsync(lcFileName, lcCategory, null);
                                }
                                else
                                {
                                    // State/city imports send the first slot's local source path
                                    // along with the upload name.
                                    if (lcMnuOptionName == "Import State-City-Pin Details" || lcMnuOptionName == "Import State and City")
                                    {
                                        IsLoading = true;
                                        loWebSrv.getImportPinDtlsCompleted += new EventHandler<FenraTo.MainReportProxy.getImportPinDtlsCompletedEventArgs>(loWebSrv_getImportPinDtlsCompleted);
                                        loWebSrv.getImportPinDtlsAsync(lcFileName, lcCategory, tcSourcebtnPath1, null);
                                    }
                                    else if (lcMnuOptionName != "POA File Merger" && lcMnuOptionName != "PTST Scrips" && lcMnuOptionName != "Ckyc Status Update")
                                    {
                                        // Removing before adding keeps a single subscription when
                                        // the loop makes several calls on the same client, so each
                                        // completion runs the handler once. The last argument, the
                                        // category, is the user state the handler switches on.
                                        loWebSrv.ImportMarginStatementCompleted -= new EventHandler<FenraTo.MainReportProxy.ImportMarginStatementCompletedEventArgs>(loWebSrv_ImportMarginStatementCompleted);
                                        loWebSrv.ImportMarginStatementCompleted += new EventHandler<FenraTo.MainReportProxy.ImportMarginStatementCompletedEventArgs>(loWebSrv_ImportMarginStatementCompleted);
                                        if (lcCategory != string.Empty)
                                        {
                                            loWebSrv.ImportMarginStatementAsync(lcFileName, lcCategory, lcTranDate, lstOption, strDPCode, lcOption, strExchangeCode, iIsMutual, tcSourcebtnPath1, lcCategory);
                                        }
                                        IsLoading = true;
                                    }

                                    // PTST imports return a zip, which the completion handler
                                    // offers to save.
                                    if (lcMnuOptionName == "PTST Scrips")
                                    {
                                        IsLoading = true;
                                        loWebSrv.ImportPTSTInfoCompleted += new EventHandler<FenraTo.MainReportProxy.ImportPTSTInfoCompletedEventArgs>(loWebSrv_ImportPTSTInfoCompleted);
                                        loWebSrv.ImportPTSTInfoAsync(lcFileName, lcTranDate, lstOption, null);
                                    }
                                }
                            }
                        }
                    }
                    // POA merger makes one call for both files. The GUID stands for the pair of
                    // uploads named with it, and the caption is sent as category and user state,
                    // matching the POA File Merger case in the completion handler.
                    if (lcMnuOptionName == "POA File Merger")
                    {                                          
                        lcFileName = strFileGuid;
                        loWebSrv.ImportMarginStatementCompleted += new EventHandler<FenraTo.MainReportProxy.ImportMarginStatementCompletedEventArgs>(loWebSrv_ImportMarginStatementCompleted);
                        loWebSrv.ImportMarginStatementAsync(lcFileName, lcMnuOptionName, lcTranDate, lstOption, strDPCode, lcOption, strExchangeCode, iIsMutual, lcMnuOptionName, lcMnuOptionName);
                    }
                    // Builds the first day of the chosen month from the financial year text.
                    // Months 4 to 12 take the four characters starting at index 5, and months 1 to
                    // 3 take the first four. For month 7 the text is 01/7/ followed by those four
                    // characters, since the month is not zero-padded.
                    if (FormName == "brImpindfile2425")
                    {
                        string lcDate = string.Empty;
                        int month = 0;
                        month = Convert.ToInt32(dtxtTransMonth.DisplayText);
                        if (month >= 4 && month <= 12)
                            lcDate = "01/" + month + "/" + CurrentCompany.FinancialYear.Substring(5, 4);
                        else
                            lcDate = "01/" + month + "/" + CurrentCompany.FinancialYear.Substring(0, 4);
                        strExchangeCode = cboExchange.Text.ToString();
                        string lcFile = lcCashMarginFile;
                        string lpFile = lcFandOMarginFile;
                        string lcTM = lcCurrencyMarginFile;

                        // The position import starts only when all three position files are
                        // chosen.
                        if (lcFile != string.Empty && lpFile != string.Empty && lcTM != string.Empty)
                        {
                            IsLoading = true;
                            loWebSrv.OpenPositionLimitCompleted += new EventHandler<FenraTo.MainReportProxy.OpenPositionLimitCompletedEventArgs>(loWebSrv_OpenPositionLimitCompleted);
                            loWebSrv.OpenPositionLimitAsync(lcMnuOptionName, lcDate, strExchangeCode, lcFile, lpFile, lcTM, null);
                        }
                    }
                    // CKYC: with the external-format box checked, only the first file is needed
                    // and status 1 is sent. With it unchecked, both files are needed and status 0
                    // is sent. The menu key itself is sent along with the files.
                    if (FormName == "brImpindfile2944")
                    {
                        int CkycStatus = 0;
                        CkycStatus = chkexternalkycformat.IsChecked == true ? 1 : 0;

                        if (CkycStatus == 1 && lcCashMarginFile.Trim() == string.Empty)
                        {
                            MessageHelper.Show("Please Select file to Import");
                            navCrud.EnableButton(ButtonType.Save, true);
                            return;
                        }
                        if (CkycStatus == 0)
                        {
                            if (lcCashMarginFile.Trim() == string.Empty || lcFandOMarginFile == string.Empty)
                            {
                                MessageHelper.Show("Please Select file to Import");
                                navCrud.EnableButton(ButtonType.Save, true);
                                return;
                            }
                        }
                        string LcFile1 = lcCashMarginFile;
                        string LcFile2 = lcFandOMarginFile;
                        IsLoading = true;
                        loUtility = ServiceFactory.CreateUtilityServiceClient();
                        loUtility.TransferNseBooktypeCompleted += new EventHandler<TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
                        loUtility.TransferNseBooktypeAsync(LcFile1, LcFile2, "", CkycStatus, FormName, "", DateTime.Today, "", null);
                    }
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                EnableDisable(true);
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Completion of the CKYC transfer. The success message appears only when
        /// DeCompressor.ErrorHandle accepts the error value and the result is exactly 99~. The
        /// returned detail list fills the grid whenever it has rows. Both CKYC browse buttons are
        /// re-enabled in every case.
        /// </summary>
        private void lodata_TransferNseBooktypeCompleted(object sender, TransferNseBooktypeCompletedEventArgs e)
        {
            IsLoading = false;
            grcResult.ItemsSource = null;
            navCrud.EnableButton(ButtonType.Save, true);
            List<BookTypeTransfer> ltemp = new List<BookTypeTransfer>();
            loUtility.TransferNseBooktypeCompleted -= new EventHandler<TransferNseBooktypeCompletedEventArgs>(lodata_TransferNseBooktypeCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "") && e.Result == "99~")
            {
                MessageHelper.Show("Ckyc Status file Uploaded Successfully.");
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            }

            ltemp = e.lstBSEScripDet;
            if (ltemp != null && ltemp.Count > 0)
            {
                grcResult.ItemsSource = ltemp;
            }
            btnPath1.IsEnabled = true;
            btnPath2.IsEnabled = true;

        }
        
         /// <summary>
         /// Toggles only the three slot upload controls; the import-file control and the browse
         /// buttons are handled elsewhere.
         /// </summary>
         private void EnableDisable(bool p_Opt)
        {           
            UploadVar1.IsEnabled = p_Opt;
            UploadVar2.IsEnabled = p_Opt;
            UploadVar3.IsEnabled = p_Opt;
           
        }
         /// <summary>
         /// Toggles the three slot browse buttons together with the role check result; btnPath is
         /// not included.
         /// </summary>
         private void EnabbleDisableUploadBtns(bool p_Opt)
         {
             btnPath1.IsEnabled = p_Opt;
             btnPath2.IsEnabled = p_Opt;
             btnPath3.IsEnabled = p_Opt;
         }

         /// <summary>
         /// Starts an upload of one local file through the given control and returns the name the
         /// server receives. It disables Save and the calling button, records the button in
         /// lcButtonCaption, and hands the opened file stream to the control. Completion comes back
         /// through the three handlers attached here, and UploadProgressBar_TotalUploadCompleted
         /// re-enables Save. On any exception it logs, re-enables Save and the button found by
         /// name, and returns null.
         /// </summary>
         public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar, string tcButton)
        {

            try
            {
                UploadProgressBar.Items.Clear();
                navCrud.EnableButton(ButtonType.Save, false);
                lcButtonCaption = tcButton;
                string lcUploadFile = vFileInfo.Name;
                // POA merger renames its two uploads after the instance GUID so the later merge
                // call can refer to them. Every other upload keeps the file's own name; a file
                // x.txt in any folder is uploaded as x.txt.
                if (tcButton == "btnPath1")
                {
                    if (lcMnuOptionName == "POA File Merger")
                        lcUploadFile = "File1_" + strFileGuid +".txt";
                    btnPath1.IsEnabled = false;
                }
                else if (tcButton == "btnPath2")
                {
                    if (lcMnuOptionName == "POA File Merger")
                        lcUploadFile = "File2_" + strFileGuid + ".txt";
                    btnPath2.IsEnabled = false;
                }
                else if (tcButton == "btnPath3")
                    btnPath3.IsEnabled = false;
                else if (tcButton == "btnPath")
                    btnPath.IsEnabled = false;

                System.IO.Stream filestream = null;
                filestream = vFileInfo.OpenRead();              
                

                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(lcUploadFile, filestream));
			   // The handler address is derived from the application's current service address by
			   // replacing /service1.svc with the handler path. If that text is absent, the
			   // address is used unchanged.
			   UploadProgressBar.WebHandlerUri = new Uri(((FenraTo.App)(Application.Current)).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));

                UploadProgressBar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.FileUploadCompleted += UploadProgressBar_FileUploadCompleted;
                UploadProgressBar.TotalUploadCompleted += UploadProgressBar_TotalUploadCompleted;
                UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
                UploadProgressBar.StartUpload();
                return lcUploadFile;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                navCrud.EnableButton(ButtonType.Save, true);
                System.Windows.Controls.Control loBtn = FindName(tcButton) as System.Windows.Controls.Control;
                if (loBtn != null)
                    loBtn.IsEnabled = true;
                return null;
            }
        }

        /// <summary>
        /// Defines the result grid columns for the current caption: seven for BSE NSE Scrip
        /// Creation, two for CKYC, and PAN, client name and result for the rest. Each
        /// pipe-separated list holds one entry per column in the same order. For BSE NSE the fifth
        /// column has header Face Value, field facevalue, width 100 and type N, is visible and has
        /// no summary.
        /// </summary>
        private void GridColumnGenerator(DevExpress.Xpf.Grid.GridControl grdResponse)
        {
            if (lcMnuOptionName == "BSE NSE Scrip Creation")
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Exchange|Scrip code|Scrip Name|Isin Code|Face Value|Market Lot|Status";
                lcColumnWidth = "100|100|250|100|100|100|300";
                lcDataType = "C|C|C|C|N|N|C";
                lcFieldName = "Exchange|Stkcode|Telnofen|ISINcode|facevalue|Marketlot|cStatus";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdResponse);
            }
            else if (lcMnuOptionName == "Ckyc Status Update")
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "PAN No.|Status";
                lcColumnWidth = "150|320";
                lcDataType = "C|C";
                lcFieldName = "cPanno|cRemark";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdResponse);
            }

            else
            {
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Pan No|Client Name|Result";
                lcColumnWidth = "100|500|100";
                lcDataType = "C|C|C";
                lcFieldName = "cPanNo|cClientName|cResult";

                lcColumnVisible = "Y|Y|Y";
                lcColumnSummary = "N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdResponse);
            }
        }

        /// <summary>
        /// Starts the role check for the option's role unless the current user id is LDBO. In that
        /// case nothing is requested, the controls stay as the constructor left them, and
        /// lOptionEnable stays false.
        /// </summary>
        public void CheckRole()
        {
            if (CurrentUser.Userid != "LDBO")
            {
                locontract = ServiceFactory.CreateDayToDayClient();
                locontract.RoleCheckCompleted += new EventHandler<RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract.RoleCheckAsync(strRoleName, strRoleName, null);
            }
        }

        /// <summary>
        /// Toggles the date editor and both criteria combos together with the role result.
        /// </summary>
        private void EnableDisableControls(bool optVal)
        {
            dtxtTransactiondate.IsEnabled = optVal;
            cbMarginMasterImportOption.IsEnabled = optVal;
            cbBloombergOptions.IsEnabled = optVal;
        }

    /// <summary>
    /// Uploads a CKYC file through an Uploader instead of an upload control. A non-blank
    /// paraFileName skips the dialog and is used as the path; otherwise the dialog is shown. The
    /// whole file is read into memory before the upload starts. It returns the file name without
    /// its folder, or an empty string when the dialog is cancelled, which ImportClick then reports
    /// as no file.
    /// </summary>
    public string UploadFileckyc(string paraFileName = "")
        {            
            string FileLoc = string.Empty;
            string FileName = string.Empty;

            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            if (!String.IsNullOrWhiteSpace(paraFileName) || objDialog.ShowDialog() == true)
            {
                if (!String.IsNullOrWhiteSpace(paraFileName))
                    objDialog.FileName = paraFileName;

                FileLoc = objDialog.FileName;
                FileName = objDialog.FileName;

                byte[] Uploadedbytes = System.IO.File.ReadAllBytes(FileLoc);
                UploadVar = new Uploader(FileName, Uploadedbytes);

                UploadVar.UploadError += new EventHandler<UploadErrorEventArgs>(UploadVar_UploadError);
                UploadVar.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(UploadVar_FileUploadCompleted);
                UploadVar.StartUpload();

            }
            return System.IO.Path.GetFileName(FileName);
        }

        /// <summary>
        /// Shows the debarred import result rows in the grid and restores the upload controls, Save
        /// and the first browse button. On failure it shows the error message, or Error In File
        /// when there is no error object, and restores the same controls.
        /// </summary>
        private void loWebSrv_InsertDebarredEntiryCompleted(object sender, FenraTo.MainReportProxy.InsertDebarredEntiryCompletedEventArgs e)
        {
            grcResult.ItemsSource = null;
            List<ClientUpdationResultSC> ltemp = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out ltemp))
            {
                if (ltemp != null && ltemp.Count > 0)
                    grcResult.ItemsSource = ltemp;

                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Save, true);
                btnPath1.IsEnabled = true;
                IsLoading = false;

            }
            else
            {
                IsLoading = false;
                MessageHelper.Show(e.Error != null ? e.Error.Message : "Error In File");
                EnableDisable(true);
                btnPath1.IsEnabled = true;
                navCrud.EnableButton(ButtonType.Save, true);
            }

        }

        /// <summary>
        /// Detaches itself, clears loading and re-enables Save and the upload controls. It then
        /// reports success or Error In File, depending on DeCompressor.ErrorHandle.
        /// </summary>
        private void loWebSrv_getImportPinDtlsCompleted(object sender, FenraTo.MainReportProxy.getImportPinDtlsCompletedEventArgs e)
        {
            loWebSrv.getImportPinDtlsCompleted -= new EventHandler<FenraTo.MainReportProxy.getImportPinDtlsCompletedEventArgs>(loWebSrv_getImportPinDtlsCompleted);
            IsLoading = false;
            navCrud.EnableButton(ButtonType.Save, true);
            string lcResult = string.Empty;

            if (DeCompressor.ErrorHandle(e.Error, ""))
                lcResult = "File Imported Successfully";
            else
                lcResult = "Error In File";
            
            MessageHelper.Show(lcResult, "Import");
            EnableDisable(true);
        }

        /// <summary>
        /// Completion of the position import. It detaches itself, re-enables Save and the first
        /// browse button, hides the progress bar and shows one of two fixed messages, depending on
        /// DeCompressor.ErrorHandle.
        /// </summary>
        private void loWebSrv_OpenPositionLimitCompleted(object sender, FenraTo.MainReportProxy.OpenPositionLimitCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.OpenPositionLimitCompleted -= new EventHandler<FenraTo.MainReportProxy.OpenPositionLimitCompletedEventArgs>(loWebSrv_OpenPositionLimitCompleted);
            try
            {
                navCrud.EnableButton(ButtonType.Save, true);
                string lcResult = string.Empty;
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    if (lcResult == string.Empty)
                        lcResult = "File Imported Successfully";
                    MessageHelper.Show(lcResult, "Import");
                }
                else
                {
                    if (lcResult == string.Empty)
                        lcResult = "Error In File";
                    MessageHelper.Show(lcResult, "Import");
                }
                EnableDisable(true);
                btnPath1.IsEnabled = true;
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            
        }
        /// <summary>
        /// Runs once per ImportMarginStatementAsync call, so a multi-slot import shows one message
        /// per file. The user state is the category or caption sent with the call. Statement
        /// categories get a named message and re-enable their own button. POA re-enables both
        /// buttons, and option captions re-enable the first button with generic text. The message
        /// appears only when DeCompressor.ErrorHandle returns true; Save, the upload controls and
        /// loading are restored either way.
        /// </summary>
        private void loWebSrv_ImportMarginStatementCompleted(object sender, FenraTo.MainReportProxy.ImportMarginStatementCompletedEventArgs e)
        {
            try
            {
                navCrud.EnableButton(ButtonType.Save, true);
                string lcResult = string.Empty;
                // Example: user state F & O Margin Statement re-enables the second browse button
                // and reports F & O Margin Statement Uploaded Successfully. A user state matching
                // no case leaves the buttons untouched and falls back to the generic text.
                switch (e.UserState.ToString().Trim())
                {
                    case "RMS Additional Margin":
                    case "Margin Master Import":
                    case "Bloomberg File":
                    case "Company Active/Inactive":
                    case "PTST Scrips":
                    case "Beneficiary Details Upload":
                    case "Cash Bank Narration Change":
                    case "Auto Scrip Creation":
                    case "Journal Narration Change":
                    case "Import Debarred Entity":
                    case "Import State-City-Pin Details":
                    case "Import State and City":
                        btnPath1.IsEnabled = true;
                        break;
                    case "Cash Margin Statement":
                        btnPath1.IsEnabled = true;
                        lcResult = e.UserState.ToString() + " Uploaded Successfully";
                        break;
                    case "F & O Margin Statement":
                        btnPath2.IsEnabled = true;
                        lcResult = e.UserState.ToString() + " Uploaded Successfully";
                        break;
                    case "Currency Margin Statement":
                        btnPath3.IsEnabled = true;
                        lcResult = e.UserState.ToString() + " Uploaded Successfully";
                        break;
                    case "POA File Merger":
                        btnPath1.IsEnabled = true;
                        btnPath2.IsEnabled = true;
                        lcResult = "Files Uploaded Successfully";
                        break;

                }
                prgrBar.Visibility = System.Windows.Visibility.Collapsed;
                if (DeCompressor.ErrorHandle(e.Error, e.UserState.ToString()))
                {
                    if (lcResult == string.Empty)
                        lcResult = "File Uploaded Successfully";
                    MessageHelper.Show(lcResult, "Import");
                }
                IsLoading = false;
                EnableDisable(true);
            }
            catch (Exception ex)
            {
                EnableDisable(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the exchange combo from the first container of the result. F&amp;O Market Position
        /// lists every exchange, while brAddonUtili1428 keeps only entries whose OPERATION is M or
        /// MC. The first entry is selected, and F&amp;O Market Position later reads its text as the
        /// exchange code.
        /// </summary>
        private void loWebSrv_GetExchangeCompleted(object sender, FenraTo.MainReportProxy.GetExchangeCompletedEventArgs e)
        {
            List<getExchangemaster> ExchangeMaster=null;
    loWebSrv.GetExchangeCompleted -= new EventHandler<FenraTo.MainReportProxy.GetExchangeCompletedEventArgs>(loWebSrv_GetExchangeCompleted);
	    List<ListContainer> ltemp = null;
    if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out ltemp))
    {

        List<getExchangemaster> lstexch = DeCompressor.Execute<List<getExchangemaster>>(ltemp[0].ListItem);
                if (FormName == "brImpindfile2425")
                {
                    cboExchange.ItemsSource = lstexch;
                    cboExchange.DisplayMember = "CODE";
                    cboExchange.ValueMember = "CODE";
                    cboExchange.SelectedIndex = 0;
                }
                else if (FormName == "brAddonUtili1428")
                {
                    ExchangeMaster = lstexch.Where(r=>r.OPERATION == "M" || r.OPERATION == "MC").ToList();
                    cboExchange.ItemsSource = ExchangeMaster;
                    cboExchange.DisplayMember = "CODE";
                    cboExchange.ValueMember = "CODE";
                    cboExchange.SelectedIndex = 0;
                }
            }
        }

        /// <summary>
        /// Completion of the PTST import. It restores the controls first, then on success asks
        /// whether to save the returned zip. On yes, the zip bytes are written to the file chosen
        /// in a save dialog that suggests the server's zip name. The file is unzipped and opened
        /// when the user picks Open in the follow-up message.
        /// </summary>
        private void loWebSrv_ImportPTSTInfoCompleted(object sender, FenraTo.MainReportProxy.ImportPTSTInfoCompletedEventArgs e)
        {
            loWebSrv.ImportPTSTInfoCompleted -= new EventHandler<FenraTo.MainReportProxy.ImportPTSTInfoCompletedEventArgs>(loWebSrv_ImportPTSTInfoCompleted);
            navCrud.EnableButton(ButtonType.Save, true);
            btnPath1.IsEnabled = true;
            EnableDisable(true);
            prgrBar.Visibility = System.Windows.Visibility.Collapsed;
            IsLoading = false;
            try
            {
                if (e.Error == null)
                {
                    FenraTo.ConfirmationWindow cw = new FenraTo.ConfirmationWindow("Would you Wish To Download DAT File ?", "Confirmation Window");
                    cw.WorkDone += delegate(bool paraFlag)
                    {
                        if (paraFlag)
                        {

                            SaveFileDialog dialog = new SaveFileDialog();
                            dialog.DefaultExt = "*.Zip";
                            dialog.Filter = "All files (*.Zip)|*.Zip";
                            string temp = e.Result.ZipName;
                            dialog.DefaultFileName = temp;
                            if (dialog.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(dialog.OpenFile());
                                writer.Write(e.Result.ZipStream);
                                writer.Close();
                                ErrorWindow.Result lResult = MessageHelper.Show("Data Exported Successfully", "Export Completed", MsgBoxBtnType.BtnOK);
                                if (lResult == ErrorWindow.Result.Open)
                                    DeCompressor.UnZipFileOpen(dialog.FileName);
                            }
                        }
                    };
                    cw.Show();
                }
                else
                    MessageHelper.Show(e.Error.Message, "Error");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error");
            }
        }

        /// <summary>
        /// Completion of the Bloomberg File request. The server returns a file name, which is
        /// stored as the first slot's upload name, source path and text. Naming UploadVar1 makes
        /// ImportClick's loop include this slot, although nothing was uploaded from the client.
        /// </summary>
        private void loWebSrv_BloombergcodeCompleted(object sender, FenraTo.MainReportProxy.BloombergcodeCompletedEventArgs e)
        {
            loWebSrv.BloombergcodeCompleted -= new EventHandler<FenraTo.MainReportProxy.BloombergcodeCompletedEventArgs>(loWebSrv_BloombergcodeCompleted);
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                textFileName2.Text = lcCashMarginFile = tcSourcebtnPath1 = e.Result ;
                UploadVar1.Name = "UploadVar1";
            }

        }

        /// <summary>
        /// Handles the exchange file name lookup started in the constructor. For RTGS-NEFT the
        /// whole result becomes the first slot's source path and is uploaded at once if
        /// lOptionEnable is already true. If the role check has not completed yet, no upload
        /// starts. If that path is missing on disk, the browse handler opens its dialog instead.
        /// </summary>
        private void mOptionHistory_getExchfilenameCompleted(object sender, FenraTo.AddonProxy.getExchfilenameCompletedEventArgs e)
        {
            mOptionHistory.getExchfilenameCompleted -= new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
            if (e.Error == null)
            {
                if (lcMnuOptionName == "RTGS-NEFT RBI File")
                {
                    tcSourcebtnPath1 = e.Result;

                    if (lOptionEnable)
                        btnPath1_Click(null, null);
                }
                if (!string.IsNullOrWhiteSpace(e.Result) && e.Result.Contains("|"))
                {
                    // A result containing pipes is expected to split into three paths, one per
                    // slot; for example a|b|c gives a, b and c. Each path that exists on disk is
                    // uploaded through its browse handler with a null sender, which skips the
                    // dialog.
                    string[] lcPath = e.Result.Split(new string[] { "|" }, StringSplitOptions.None);

                    if (!string.IsNullOrWhiteSpace(lcPath[0]) && System.IO.File.Exists(lcPath[0]))
                    {
                        tcSourcebtnPath1 = lcPath[0];
                        btnPath1_Click(null, null);
                    }
                    if (!string.IsNullOrWhiteSpace(lcPath[1]) && System.IO.File.Exists(lcPath[1]))
                    {
                        tcSourcebtnPath2 = lcPath[1];
                        btnPath2_Click(null, null);
                    }
                    if (!string.IsNullOrWhiteSpace(lcPath[2]) && System.IO.File.Exists(lcPath[2]))
                    {
                        tcSourcebtnPath3 = lcPath[2];
                        btnPath3_Click(null, null);
                    }
                }
            }
        }

        /// <summary>
        /// Completion of BSE NSE scrip creation. It detaches itself, re-enables Save, and on
        /// success shows the returned per-scrip rows in the grid. Otherwise it shows the error
        /// message or Error In File.
        /// </summary>
        private void loUtility_BSENseScripcreationCompleted(object sender, FenraTo.UtilityServiceProxy.BSENseScripcreationCompletedEventArgs e)
        {
            IsLoading = false;
            grcResult.ItemsSource = null;
            navCrud.EnableButton(ButtonType.Save, true);
            List<Model.Bsensescripimp> ltemp = new List<Model.Bsensescripimp>();
            loUtility.BSENseScripcreationCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.BSENseScripcreationCompletedEventArgs>(loUtility_BSENseScripcreationCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out ltemp))
            {
                grcResult.ItemsSource = ltemp;
                MessageHelper.Show("BSE NSE Scrip file is Imported. Please check status");
            }
            else
                MessageHelper.Show(e.Error != null ? e.Error.Message : "Error In File");

        }

        /// <summary>
        /// Fills the exchange combo the same way as loWebSrv_GetExchangeCompleted, but from the MIS
        /// report proxy's exchange details result, binding the Code member. Any exception is
        /// ignored.
        /// </summary>
        private void proxy_getExchangeDetailsWithBookTypeCompleted(object sender, FenraTo.MISReportProxy.getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {

            try
            {
                List<getExchangemaster> ExchangeMaster = null;
                proxy.getExchangeDetailsWithBookTypeCompleted -= proxy_getExchangeDetailsWithBookTypeCompleted;
                List<ListContainer> ltemp = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out ltemp))
                {

                    List<getExchangemaster> lstexch = DeCompressor.Execute<List<getExchangemaster>>(ltemp[0].ListItem);
                    if (FormName == "brImpindfile2425")
                    {
                        cboExchange.ItemsSource = lstexch;
                        cboExchange.DisplayMember = "Code";
                        cboExchange.ValueMember = "Code";
                        cboExchange.SelectedIndex = 0;
                    }

                    else if (FormName == "brAddonUtili1428")
                    {
                        ExchangeMaster = lstexch.Where(r => r.OPERATION == "M" || r.OPERATION == "MC").ToList();
                        cboExchange.ItemsSource = ExchangeMaster;
                        cboExchange.DisplayMember = "Code";
                        cboExchange.ValueMember = "Code";
                        cboExchange.SelectedIndex = 0;
                    }
                }

            }
            catch (Exception)
            {
            }


        }
        /// <summary>
        /// Completion of the DP list request: binds the beneficiary lookup and selects its first
        /// entry. F&amp;O Market Position and brAddonUtili1428 request the exchange list only after
        /// this succeeds, so the exchange combo depends on the DP list loading. IsLoading is
        /// cleared whether or not the result was usable.
        /// </summary>
        public void lobentocl_GetBenDPlistCompleted(object sender, FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs e)
        {
            try
            {
                lobentocl.GetBenDPlistCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs>(lobentocl_GetBenDPlistCompleted);
                List<Model.ListContainer> ltemp = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out ltemp))
                {

                    // The first container of the result holds the DP list.
                    _listBenDpid = DeCompressor.Execute<List<Model.GetBenMaster>>(ltemp[0].ListItem);
                    leDpDetails.ItemsSource = _listBenDpid;
                    leDpDetails.SelectedIndex = 0;

                  if (FormName == "brImpindfile2425" || FormName == "brAddonUtili1428")
                    {
                        loWebSrv = ServiceFactory.CreateMainReportsClient();
                        loWebSrv.GetExchangeCompleted += new EventHandler<FenraTo.MainReportProxy.GetExchangeCompletedEventArgs>(loWebSrv_GetExchangeCompleted);
                        loWebSrv.GetExchangeAsync("", null);
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Applies the role check. The first result entry is parsed into lOptionEnable. The text
        /// true enables Save, the slot upload controls, the browse buttons, the date and both
        /// combos. Any other text disables them and tells the user. An empty result list changes
        /// nothing, and a value Convert.ToBoolean cannot parse is logged.
        /// </summary>
        private void locontract_RoleCheckCompleted(object sender, RoleCheckCompletedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.Result != null)
                {
                    if (e.Result.Count > 0)
                    {
                        lOptionEnable = Convert.ToBoolean(e.Result[0]);
                        if (e.Result[0].Equals("true"))
                        {
                            navCrud.EnableButton(ButtonType.Save, true);
                            EnableDisable(true);
                            EnabbleDisableUploadBtns(true); EnableDisableControls(true);
                        }
                        else
                        {
                            navCrud.EnableButton(ButtonType.Save, false);
                            EnableDisable(false);
                            EnabbleDisableUploadBtns(false); EnableDisableControls(false);
                            MessageHelper.Show("User does not have rights to access this option");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void AllCombo_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cmb = new ComboBoxEdit();
                if (cmb.IsPopupOpen) cmb.ClosePopup(); else cmb.ShowPopup();
            }
        }
        /// <summary>
        /// Space opens the exchange combo's popup.
        /// </summary>
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            ComboBoxEdit CheckcboBranType = sender as ComboBoxEdit;
            if (e.Key == Key.Space)
                CheckcboBranType.ShowPopup();
        }

/// <summary>
/// Browse handler for the first slot, also called with a null sender from the exchange file
/// callback. The Bloomberg File option asks the server for the file instead of uploading, and CKYC
/// uploads through UploadFileckyc. Every other option replaces UploadVar1 with a new named control
/// and uploads through UploadFile, storing the upload name in lcCashMarginFile and the local path
/// in tcSourcebtnPath1.
/// </summary>
private void btnPath1_Click(object sender, RoutedEventArgs e)
{
    try
    {
        if (lcMnuOptionName == "Bloomberg File")
        {            
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.BloombergcodeCompleted += new EventHandler<FenraTo.MainReportProxy.BloombergcodeCompletedEventArgs>(loWebSrv_BloombergcodeCompleted);
            loWebSrv.BloombergcodeAsync(null);
        }
        else if (FormName == "brImpindfile2944")
        {
            // CKYC keeps the returned name as the first slot's upload name; the name is empty when
            // the dialog was cancelled.
            lcCashMarginFile = UploadFileckyc();
            textFileName2.Text = lcCashMarginFile;
        }
        else
        {
            // Replaced before the dialog opens, so even a cancelled dialog leaves a named
            // UploadVar1. ImportClick's loop will then visit it with the previous file name.
            UploadVar1 = new UploadControl();
            UploadVar1.Name = "UploadVar1";
            OpenFileDialog objDialog = new OpenFileDialog();
            objDialog.Filter = "(*.*)|*.*";
            objDialog.Multiselect = false;
            // When called without a sender and a pre-set source path exists on disk, the dialog is
            // skipped and that file is uploaded directly. This is how the exchange-file callback
            // triggers the upload with a null sender; a Browse click always opens the dialog.
            if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath1) && System.IO.File.Exists(tcSourcebtnPath1) || objDialog.ShowDialog() == true)
            {
                if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath1) && System.IO.File.Exists(tcSourcebtnPath1)) objDialog.FileName = tcSourcebtnPath1;
                tcSourcebtnPath1 = objDialog.FileName;
                lcCashMarginFile = UploadFile(new FileInfo(objDialog.FileName), "test", UploadVar1, "btnPath1");

                FileStream oF = (FileStream)objDialog.OpenFile();
                oF.Close();

                FileStream oSaveFileStream = (FileStream)objDialog.OpenFile();
                byte[] bytes = new byte[oSaveFileStream.Length];
                oSaveFileStream.Read(bytes, 0, bytes.Length);
                oSaveFileStream.Close();
                // The text box shows the upload name, not the local path.
                textFileName2.Text = lcCashMarginFile;
                objDialog = null;
            }
        }
    }
    catch (Exception ex)
    {
        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
    }
}

        /// <summary>
        /// Second-slot browse handler, following the same flow as btnPath1_Click but for
        /// lcFandOMarginFile and tcSourcebtnPath2. CKYC uses UploadFileckyc for its periodic
        /// response file.
        /// </summary>
        private void btnPath2_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                if (FormName == "brImpindfile2944")
                {
                    lcFandOMarginFile = UploadFileckyc();
                    textFileName3.Text = lcFandOMarginFile;
                }
                else
                {
                    // Named before the dialog opens, as in the first slot, so a cancelled dialog
                    // still leaves the slot visible to ImportClick.
                    UploadVar2 = new UploadControl();
                    UploadVar2.Name = "UploadVar2";
                    OpenFileDialog objDialog = new OpenFileDialog();
                    objDialog.Filter = "(*.*)|*.*";
                    objDialog.Multiselect = false;
                    if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath2) && System.IO.File.Exists(tcSourcebtnPath2) || objDialog.ShowDialog() == true)
                    {
                        if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath2) && System.IO.File.Exists(tcSourcebtnPath2)) objDialog.FileName = tcSourcebtnPath2;
                        tcSourcebtnPath2 = objDialog.FileName;

                        lcFandOMarginFile = UploadFile(new FileInfo(objDialog.FileName), "test", UploadVar2, "btnPath2");

                        FileStream oF = (FileStream)objDialog.OpenFile();
                        oF.Close();

                        FileStream oSaveFileStream = (FileStream)objDialog.OpenFile();
                        byte[] bytes = new byte[oSaveFileStream.Length];
                        oSaveFileStream.Read(bytes, 0, bytes.Length);
                        oSaveFileStream.Close();
                        textFileName3.Text = lcFandOMarginFile;
                        objDialog = null;
                        if (FormName == "brImpindfile2944")
                            btnPath2.IsEnabled = true;
                    }
                }


            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Third-slot browse handler for lcCurrencyMarginFile and tcSourcebtnPath3. It has no CKYC
        /// or Bloomberg File branch.
        /// </summary>
        private void btnPath3_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                    UploadVar3 = new UploadControl();
                    UploadVar3.Name = "UploadVar3";
                    OpenFileDialog objDialog = new OpenFileDialog();
                    objDialog.Filter = "(*.*)|*.*";
                    objDialog.Multiselect = false;
                    if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath3) && System.IO.File.Exists(tcSourcebtnPath3) || objDialog.ShowDialog() == true)
                    {
                        if (sender == null && !String.IsNullOrWhiteSpace(tcSourcebtnPath3) && System.IO.File.Exists(tcSourcebtnPath3)) objDialog.FileName = tcSourcebtnPath3;
                        tcSourcebtnPath3 = objDialog.FileName;

                        lcCurrencyMarginFile = UploadFile(new FileInfo(objDialog.FileName), "test", UploadVar3, "btnPath3");

                        FileStream oF = (FileStream)objDialog.OpenFile();
                        oF.Close();

                        FileStream oSaveFileStream = (FileStream)objDialog.OpenFile();
                        byte[] bytes = new byte[oSaveFileStream.Length];
                        oSaveFileStream.Read(bytes, 0, bytes.Length);
                        oSaveFileStream.Close();
                        textFileName4.Text = lcCurrencyMarginFile;
                        objDialog = null;
                    }


            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the upload control's error text.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Forwards each finished file to UploadedSuccessfully listeners; a listener exception is
        /// logged, not rethrown.
        /// </summary>
        private void UploadProgressBar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {         
            try
            {
                if (UploadedSuccessfully != null)
                    UploadedSuccessfully(sender, e);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs when an upload control finishes all its items. It looks only at the control for the
        /// button named in lcButtonCaption and re-enables Save when that control holds items. Slot
        /// buttons are re-enabled as well, but the import-file button stays disabled after its
        /// upload.
        /// </summary>
        private void UploadProgressBar_TotalUploadCompleted(object sender, EventArgs e)
        {
            try
            {
                if (lcButtonCaption == "btnPath")
                {
                    if (loUploadVar.Items.Count > 0)
                    {
                        navCrud.EnableButton(ButtonType.Save, true);
                        btnPath.IsEnabled = false;
                    }
                }
                if (lcButtonCaption == "btnPath1")
                {
                    if (UploadVar1.Items.Count > 0)
                    {
                        navCrud.EnableButton(ButtonType.Save, true);
                        btnPath1.IsEnabled = true;
                    }
                }
                else if (lcButtonCaption == "btnPath2")
                {
                    if (UploadVar2.Items.Count > 0)
                    {
                        navCrud.EnableButton(ButtonType.Save, true);
                        btnPath2.IsEnabled = true;
                    }
                }
                else if (lcButtonCaption == "btnPath3")
                {
                    if (UploadVar3.Items.Count > 0)
                    {
                        navCrud.EnableButton(ButtonType.Save, true);
                        btnPath3.IsEnabled = true;
                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }    

        private void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            { }
        }
        /// <summary>
        /// Detaches itself from the uploader in UploadVar before showing the error, so that
        /// uploader reports at most one error through this handler.
        /// </summary>
        private void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            UploadVar.UploadError -= UploadVar_UploadError;
            AppControls.MyMessageHelper.ShowError(e.Message);
        }

        /// <summary>
        /// Requests the pipe-delimited sample for the CKYC reference number file, independent of
        /// the navCrud sample action.
        /// </summary>
        private void navCrud1_Click(object sender, MouseButtonEventArgs e)
        {
                string FileFormat = "Pipe Delimited";
                this.lcFileTyp = "CKYCStatusUpdate-CVLKRA-reference-number-file";

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, FileFormat, this, null);
        }

        private void navCrud2_Click(object sender, MouseButtonEventArgs e)
        {
                string FileFormat = "Pipe Delimited";
                // Second CKYC sample link. The type text is sent exactly as written, including its
                // trailing space.
                this.lcFileTyp = "CKYCStatusUpdate-Periodic-response-file ";

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFileTyp, FileFormat, this, null);
        }

        /// <summary>
        /// The external KYC format needs only the first file, so the second slot's text box and
        /// button are disabled, matching the check in ImportClick.
        /// </summary>
        private void chkexternalkycformat_Checked(object sender, RoutedEventArgs e)
        {
            lblCashMarginStatement.IsEnabled = true;
            lblFandOMarginStatement.IsEnabled = false;
            textFileName3.IsEnabled = btnPath2.IsEnabled = false;
        }

        /// <summary>
        /// When unchecked, both CKYC files are required again, so the second slot is enabled.
        /// </summary>
        private void chkexternalkycformat_Unchecked(object sender, RoutedEventArgs e)
        {
            lblCashMarginStatement.IsEnabled = true;
            lblFandOMarginStatement.IsEnabled = true;
            textFileName3.IsEnabled = btnPath2.IsEnabled = true;
        }
        #region IBaseControl Members ===========================================

        /// <summary>
        /// The screen title is the option caption, which is empty for keys the constructor switch
        /// does not know.
        /// </summary>
        public string GetTitle()
        {
            return lcMnuOptionName;
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dtxtTransactiondate; }
        }

        #endregion
        /// <summary>
        /// Tear-down. It aborts the reports, addon, system-support, day-to-day and utility clients
        /// and detaches this screen's handlers from them. It disposes the upload controls after
        /// detaching their handlers, clears the result grid, then nulls fields and layout elements.
        /// The screen cannot be used afterwards, because the controls its handlers touch are null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.ImportMarginStatementCompleted -= loWebSrv_ImportMarginStatementCompleted;
                loWebSrv.OpenPositionLimitCompleted -= new EventHandler<FenraTo.MainReportProxy.OpenPositionLimitCompletedEventArgs>(loWebSrv_OpenPositionLimitCompleted);
                loWebSrv.GetExchangeCompleted -= new EventHandler<FenraTo.MainReportProxy.GetExchangeCompletedEventArgs>(loWebSrv_GetExchangeCompleted);
                loWebSrv.InsertDebarredEntiryCompleted -= new EventHandler<FenraTo.MainReportProxy.InsertDebarredEntiryCompletedEventArgs>(loWebSrv_InsertDebarredEntiryCompleted);
                loWebSrv.getImportPinDtlsCompleted -= new EventHandler<FenraTo.MainReportProxy.getImportPinDtlsCompletedEventArgs>(loWebSrv_getImportPinDtlsCompleted);
                loWebSrv.ImportPTSTInfoCompleted -= new EventHandler<FenraTo.MainReportProxy.ImportPTSTInfoCompletedEventArgs>(loWebSrv_ImportPTSTInfoCompleted);
                loWebSrv.BloombergcodeCompleted -= new EventHandler<FenraTo.MainReportProxy.BloombergcodeCompletedEventArgs>(loWebSrv_BloombergcodeCompleted);
                loWebSrv = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.getExchfilenameCompleted -= new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            if (lobentocl != null)
            {
                lobentocl.Abort();
                lobentocl.GetBenDPlistCompleted -= new EventHandler<FenraTo.SystemSupportProxy.GetBenDPlistCompletedEventArgs>(lobentocl_GetBenDPlistCompleted);
                lobentocl = null;

            }

            if (locontract != null)
            {
                locontract.Abort();
                locontract.RoleCheckCompleted -= new EventHandler<FenraTo.DayToDayProxy.RoleCheckCompletedEventArgs>(locontract_RoleCheckCompleted);
                locontract = null;

            }

            if (loUtility != null)
            {
                loUtility.Abort();
                loUtility.BSENseScripcreationCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.BSENseScripcreationCompletedEventArgs>(loUtility_BSENseScripcreationCompleted);
                loUtility = null;
            }
            btnPath1.Click -= new RoutedEventHandler(btnPath1_Click);
            btnPath2.Click -= new RoutedEventHandler(btnPath2_Click);
            btnPath3.Click -= new RoutedEventHandler(btnPath3_Click);

            if (UploadVar1 != null)
            {
                UploadVar1.UploadError -= UploadProgressBar_UploadError;
                UploadVar1.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
                UploadVar1.TotalUploadCompleted -= UploadProgressBar_TotalUploadCompleted;
                UploadVar1.Dispose();
            }
            UploadVar1 = null;
            if (UploadVar2 != null)
            {
                UploadVar2.UploadError -= UploadProgressBar_UploadError;
                UploadVar2.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
                UploadVar2.TotalUploadCompleted -= UploadProgressBar_TotalUploadCompleted;
                UploadVar2.Dispose();
            }
            UploadVar2 = null;
            if (UploadVar3 != null)
            {
                UploadVar3.UploadError -= UploadProgressBar_UploadError;
                UploadVar3.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
                UploadVar3.TotalUploadCompleted -= UploadProgressBar_TotalUploadCompleted;
                UploadVar3.Dispose();
            }
            UploadVar3 = null;
            if (loUploadVar != null)
            {
                loUploadVar.UploadError -= UploadProgressBar_UploadError;
                loUploadVar.FileUploadCompleted -= UploadProgressBar_FileUploadCompleted;
                loUploadVar.TotalUploadCompleted -= UploadProgressBar_TotalUploadCompleted;
                loUploadVar.Dispose();
            }
            loUploadVar = null;

            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;

            lcCashMarginFile = lcFandOMarginFile = lcCurrencyMarginFile = lcFile1 = lcFile2 = lcFile3 = lcButtonCaption = lcMnuOptionName = ComaExch = FormName = null;
            strDPCode = strExchangeCode = strFileGuid = strRoleName = lcImportFile = tcNSEfilename = null;
            lcFieldHeader = lcColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;
            tcSourcebtnPath = tcSourcebtnPath1 = tcSourcebtnPath2 = tcSourcebtnPath3 = null;

            if (lstMarginMasterImportOptions != null)
                lstMarginMasterImportOptions.Clear();
            lstMarginMasterImportOptions = null;
            if (_listBenDpid != null)
                _listBenDpid.Clear();
            _listBenDpid = null;
            if (_listExchange != null)
                _listExchange.Clear();
            _listExchange = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            UploadedSuccessfully = null;
            prgrBar = null;
            proxy = null;

            lgRootGroup.Children.Clear(); lgRootGroup.Header = null; lgRootGroup = null;
            lgUploadFile.Children.Clear(); lgUploadFile.Header = null; lgUploadFile = null;
            lyoutTop.Children.Clear(); lyoutTop.Header = null; lyoutTop = null;
            lgDateDP.Children.Clear(); lgDateDP.Header = null; lgDateDP = null;
            lblTransactionDate.Label = null; lblTransactionDate.Content = null; lblTransactionDate = null;
            dtxtTransactiondate.Mask = null; dtxtTransactiondate = null;
            leExchange.Label = null; leExchange.Content = null; leExchange = null;
            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;
            lblBenID.Label = null; lblBenID.Content = null; lblBenID = null;
            if (leDpDetails != null && leDpDetails.GetGridControl() != null)
            {
                leDpDetails.ItemsSource = null;
                leDpDetails.GetGridControl().Columns.Clear();
                leDpDetails.PopupContentTemplate = null;
            }
            leDpDetails = null;
            lgBenDPID.Children.Clear(); lgBenDPID.Header = null; lgBenDPID = null;
            lblTransMonth.Label = null; lblTransMonth.Content = null; lblTransMonth = null;
            lgDate.Children.Clear(); lgDate.Header = null; lgDate = null;
            if (dtxtTransMonth != null)
            {
                dtxtTransMonth.DataContext = null;
                dtxtTransMonth.ItemsSource = null;
                dtxtTransMonth.DisplayMember = null;
                dtxtTransMonth.ValueMember = null;
            }
            dtxtTransMonth = null;
            lblCashMarginStatement.Label = null; lblCashMarginStatement.Content = null; lblCashMarginStatement = null;
            lblImportFile.Label = null; lblImportFile.Content = null; lblImportFile = null;
            lblFandOMarginStatement.Label = null; lblFandOMarginStatement.Content = null; lblFandOMarginStatement = null;
            lblCurrencyMarginStatement.Label = null; lblCurrencyMarginStatement.Content = null; lblCurrencyMarginStatement = null;
            txtFileName.Text = null; txtFileName.Mask = null; txtFileName.EditValue = null; txtFileName = null;
            textFileName2.Text = null; textFileName2.Mask = null; textFileName2.EditValue = null; textFileName2 = null;
            textFileName3.Text = null; textFileName3.Mask = null; textFileName3.EditValue = null; textFileName3 = null;
            textFileName4.Text = null; textFileName4.Mask = null; textFileName4.EditValue = null; textFileName4 = null;

            lgCashMarginStmt.Children.Clear(); lgCashMarginStmt.Header = null; lgCashMarginStmt = null;
            lytgImportFile.Children.Clear(); lytgImportFile.Header = null; lytgImportFile = null;
            lgFandOMarginStatement.Children.Clear(); lgFandOMarginStatement.Header = null; lgFandOMarginStatement = null;
            lgCurrencyMarginStatement.Children.Clear(); lgCurrencyMarginStatement.Header = null; lgCurrencyMarginStatement = null;
            btnPath.Content = null; btnPath = null;
            btnPath2.Content = null; btnPath2 = null;
            btnPath3.Content = null; btnPath3 = null;
            lgMarginMasterImportOption.Children.Clear(); lgMarginMasterImportOption.Header = null; lgMarginMasterImportOption = null;
            liSelectionCriteria.Label = null; liSelectionCriteria.Content = null; liSelectionCriteria = null;
            if (cbMarginMasterImportOption != null)
            {
                cbMarginMasterImportOption.StyleSettings = null;
                cbMarginMasterImportOption.DataContext = null;
                cbMarginMasterImportOption.ItemsSource = null;
                cbMarginMasterImportOption.DisplayMember = null;
                cbMarginMasterImportOption.ValueMember = null;
            }
            cbMarginMasterImportOption = null;
            lgBloombergOptions.Children.Clear(); lgBloombergOptions.Header = null; lgBloombergOptions = null;
            liBloomBergOptions.Label = null; liBloomBergOptions.Content = null; liBloomBergOptions = null;
            if (cbBloombergOptions != null)
            {
                cbBloombergOptions.DataContext = null;
                cbBloombergOptions.ItemsSource = null;
                cbBloombergOptions.DisplayMember = null;
                cbBloombergOptions.ValueMember = null;
            }
            cbBloombergOptions = null;

            lgCommand.Children.Clear(); lgCommand.Header = null; lgCommand = null;
            lytItm1.Label = null; lytItm1.Content = null; lytItm1 = null;

            prgrBar = null;
            navCrud = null;

            lgResult.Children.Clear(); lgResult.Header = null; lgResult = null;
            if (grcResult != null)
            {
                grcResult.DataContext = null;
                grcResult.TotalSummary.Clear();
                grcResult.GroupSummary.Clear();
                grcResult.ItemsSource = null;
                grcResult.Columns.Clear();
            }
            dgvwResult = null;
            grcResult = null;
            layoutItems.DataContext = null;
            layoutItems.Children.Clear();
            layoutItems = null;
        }
    }
}
