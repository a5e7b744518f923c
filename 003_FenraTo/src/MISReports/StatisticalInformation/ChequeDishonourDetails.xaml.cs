/*
 * Runs one report screen, and the option name given to the constructor decides how it behaves.
 * That name sets the layout of the filter editors and toolbar and the grid columns. On Refresh it
 * also picks one of several service clients, whose completed-event handler decodes the reply and
 * binds it to the grid. Toolbar actions are delegates wired to BtnBasic, and each branches again
 * on the same option name. For the span penalty JV options, the refresh reply holds one container
 * per exchange, each shown as its own tab and grid in two parallel lists. Export and mail upload
 * the checked rows and call the JV service again, dispatching the reply on its user state.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraReports.UI;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.LDErrorWriter;
using FenraTo.UtilityServiceProxy;
using Model;
using Xceed.Wpf.Toolkit;
using DevExpress.Xpf.Ribbon;
using TalteTra;
using FenraTo.QueryDataProxy;
using AppControls;
using FenraTo.ReportDataProxy;

using DevExpress.Xpf.Core;
using DevExpress.Xpf.Controls;
using DevExpress.Office.Utilities;
using SolvoRa.Report.Report.MISReports;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for ChequeDishonourDetails.xaml
    /// </summary>
    public partial class ChequeDishonourDetails : BaseControl, IBaseControl
    {

        #region ReportUserValue
        /// <summary>
        /// Name of the last zip returned by a data service. It is set by the completed handlers and
        /// sent back with the DOS file request in OptionSelect.
        /// </summary>
        private string tcOutputFileName = string.Empty;
        /// <summary>
        /// Report code for the print and preview paths. OptionSelect sets it to "361" for
        /// brMISReports577 and "288" otherwise. The window preview handlers then copy it into the
        /// report's ReportCode parameter.
        /// </summary>
        private string lcReportCode = string.Empty;
        /// <summary>
        /// Set to "R" by RefreshClick and cleared by the Window Preview path of OptionSelect. The
        /// preview handlers read it to choose between opening a report and binding rows to the
        /// grid.
        /// </summary>
        private string _flag = string.Empty;
        /// <summary>
        /// Menu option key passed to the constructor. Nearly every method compares it against fixed
        /// option strings to pick layout, columns, service calls and texts.
        /// </summary>
        private string _OptionName = string.Empty;
        /// <summary>
        /// Title returned by GetTitle. It is filled only when FormType is Master, and otherwise
        /// stays empty.
        /// </summary>
        private string _Title = string.Empty;
        #endregion

        #region ReportDeclarations
        /// <summary>
        /// Report header text. GetReportHeader rebuilds it, and ExcelClick passes it to the Excel
        /// export. Its parts are joined with "|".
        /// </summary>
        private string sRepHdr = string.Empty;
        /// <summary>
        /// File name and sheet name for a single-grid Excel export. ExcelClick resets both and then
        /// sets them per option.
        /// </summary>
        string lcExcelFilename = string.Empty;
        string lcSheetName = string.Empty;
        /// <summary>
        /// Field name and colour style handed to ExportDataGrid. ExcelClick fixes them to
        /// "ACCTNAME" and "Cyan" before exporting.
        /// </summary>
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        #endregion

        #region Variables

        #region OptionUser logging

        /// <summary>
        /// The six lc column strings are pipe-separated lists consumed by SearchBox.Generate in
        /// GridColumnGenerator. Their entries line up by position, so adding a column means adding
        /// one entry to every list at the same place.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Name of the uploaded file as returned by UploadFile, or the print file name read in
        /// OptionSelect. For braddon32983 it is part of the option string sent by fillData.
        /// </summary>
        string FileName = string.Empty;
        /// <summary>
        /// Company run date and run time joined by "|". OptionSelect sends it with the DOS file
        /// request.
        /// </summary>
        string RunDateTime = string.Empty;
        /// <summary>
        /// Main menu label, menu label and numeric id sent to OptionHistoryAsync. ExcelClick sets
        /// all three per option before logging the click.
        /// </summary>
        string lcMainMenu = string.Empty;
        string lcMenuName = string.Empty;
        /// <summary>
        /// XML file name set by the pledge details handler from the service reply. ExportClick
        /// sends it back to ExportExcPledgeScripAsync, so a pledge refresh must come before the
        /// export.
        /// </summary>
        string lcExportFile = string.Empty;
        int lnMenuUniqueID = 0;
        /// <summary>
        /// Exchange code and operation taken from the selected exchange item just before
        /// ExportExcPledgeScripAsync. They keep their earlier values when nothing is selected.
        /// </summary>
        string lcExchange = string.Empty;
        string lcOperation = string.Empty;
        /// <summary>
        /// "Export" or "SendEmail". It is set before SendRecord and read after the upload completes
        /// to choose the JV request arguments. It is also passed as the last argument of
        /// GetManualSpanJVDetAsync, whose handler branches on e.UserState.
        /// </summary>
        string lcOptFunc = string.Empty;
        /// <summary>
        /// Column lists for the account search grid. SearchColumnGenerator fills them with four
        /// entries each.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        /// <summary>
        /// Query condition text appended by the search service. It restricts results to codes
        /// starting "Fa" and excludes the Cash and Bank Accounts types.
        /// </summary>
        string lcSubmainstring = string.Empty;
        /// <summary>
        /// Filter taken from the search window's radio button. "All" becomes empty, "0-9" passes
        /// unchanged, and any other value gets "%" appended, so "A" becomes "A%".
        /// </summary>
        string lcFilter = string.Empty;
        /// <summary>
        /// The search handler binds results only while this is false. Every assignment in this
        /// class sets it to false.
        /// </summary>
        bool lbClientCheck = false;
        /// <summary>
        /// Full path of the file picked in CommandImport. For braddon32983, fillData joins it with
        /// the option name and FileName using "~".
        /// </summary>
        string tcMailFileName = string.Empty;
        #endregion

        /// <summary>
        /// Cheque dishonour rows from the last successful reply. SendsmsClick builds its message
        /// list from them for the options that are not JV options.
        /// </summary>
        private List<ChequesDishonourSC> _lstChequeDish = new List<ChequesDishonourSC>();
        /// <summary>
        /// VAR margin rows decoded by either VAR margin handler.
        /// </summary>
        private List<ChequesDishonourSC> _lstVarMargin = new List<ChequesDishonourSC>();
        /// <summary>
        /// Scratch list of span penalty rows. The refresh handler, the SendEmail distribution and
        /// select-all each overwrite it, and SendsmsClick reads whichever list it last held.
        /// </summary>
        private List<ManualSpanPnenatyJV> _lstSpanPenalty = new List<ManualSpanPnenatyJV>();
        /// <summary>
        /// ListGrid[i] is the grid for the exchange named ListsheetNames[i], and index 0 is always
        /// grdChequeDishonour. The JV refresh handler fills both together, and ExcelClick,
        /// SendRecord and the SendEmail reply rely on them staying in step.
        /// </summary>
        private List<GridControl> ListGrid = new List<GridControl>();
        private List<string> ListsheetNames = new List<string>();

        /// <summary>
        /// Start, market and end dates parsed from the editors' display text in "dd/MM/yyyy" form
        /// with the en-GB culture.
        /// </summary>
        private DateTime ldStartdate, ldmarketdate, ldEnddate;
        /// <summary>
        /// Read by GetTitle. Only the Master value sets the title and first tab header.
        /// </summary>
        public FormTypeName FormType { get; set; }
        /// <summary>
        /// Service clients are created anew for each request, and each field holds only the latest
        /// one. Completed handlers detach themselves from these fields, and Dispose aborts whatever
        /// they hold.
        /// </summary>
        FenraTo.QueryDataProxy.QuanevoDataServiceClient objClient = null;
        FenraTo.ReportDataProxy.MyServiceClient lowebsrv = null;
        FenraTo.UtilityServiceProxy.UtilityServiceClient loutil = null;
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        FenraTo.DayToDayProxy.DayToDayServiceClient loData = null;
        /// <summary>
        /// Shortcut rows built by ShortCutBind and shown by the ShortcutKeyInfo grid.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Set to grdChequeDishonour in ExcelClick and used as the single grid to export. Dispose
        /// clears its columns and data.
        /// </summary>
        DevExpress.Xpf.Grid.GridControl dGrid;
        private SearchBox generateCol;

        /// <summary>
        /// Dialog that hosts the lytPrint layout while print options are chosen.
        /// </summary>
        BaseDXWindow dxBillPrint = null;

        /// <summary>
        /// Latest extra exchange grid created by the JV refresh handler. Earlier extra grids stay
        /// reachable only through ListGrid and their tabs.
        /// </summary>
        private DevExpress.Xpf.Grid.GridControl mGridControl = null;

        /// <summary>
        /// Latest tab created for an extra exchange grid.
        /// </summary>
        private DXTabItem dtTab = null;

        /// <summary>
        /// Column generator kept from the last GridColumnGenerator call so Dispose can clear its
        /// grid.
        /// </summary>
        private SearchBox grdColumnGenerate = null;


        /// <summary>
        /// Rows shown in the SMS dialog. SendsmsClick rebuilds it on every click.
        /// </summary>
        private List<SMSSEND> _lcSortedList = null;
        /// <summary>
        /// Output choices for the print dialog. Their order (Print, File, Dos Preview, Window
        /// Preview) must match the index checks in OK_Click and cboOutPut_SelectedIndexChanged.
        /// </summary>
        private List<tblld> Ecode = null;
        /// <summary>
        /// SMS dialog created by SendsmsClick and disposed in Dispose.
        /// </summary>
        LDSendSMS gcSMS = null;


        /// <summary>
        /// Exchange list built by getExchdet from the current combo selection.
        /// </summary>
        private List<getExchangemaster> listExch = null;
        /// <summary>
        /// Containers decoded from the JV service reply. After a refresh each entry holds one
        /// exchange's rows. In Export mode, entry 0 holds the import error rows and entry 1 the JV
        /// file bytes.
        /// </summary>
        private List<ListContainer> mContainer = null;
        /// <summary>
        /// Pledge rows from the last GetClientPldgeDetails reply.
        /// </summary>
        private List<ClientPledgeRegister> lstClientDet = null;
        /// <summary>
        /// Exchange masters from FOGetExchList, copied into _ExchSpanMar for the combo.
        /// </summary>
        private List<getExchangemaster> lstExchange = null;
        /// <summary>
        /// Items bound to cbcExchange. Their EXCHCODE is both the display and the value member.
        /// </summary>
        private List<ExchSpanMarginSC> _ExchSpanMar = null;

        /// <summary>
        /// Uploader created by SendRecord for the compressed selected rows. Its completion
        /// continues in objUploader_FileUploadCompleted.
        /// </summary>
        Uploader oUpload = null;
        Uploader objUploader = null;

        /// <summary>
        /// Checked rows collected across all exchange grids by SendRecord. They are read again
        /// after the upload to pick one exchange master per row.
        /// </summary>
        private List<ManualSpanPnenatyJV> _listselected;
        /// <summary>
        /// Exchange list sent with the last JV request.
        /// </summary>
        private List<getExchangemaster> lstExch;
        /// <summary>
        /// Containers from getSpanPenaltyMasters. The handler reads entry 0 as series masters and
        /// entry 2 as narration masters.
        /// </summary>
        private List<ListContainer> lstSpanPenaltyMasters = null;
        /// <summary>
        /// Import screen opened in a new tab to show JV import errors after an Export reply.
        /// </summary>
        FenraTo.Import.PaymentImport loJvobj = null;

        /// <summary>
        /// Single account search window reused for every search. Searchrecord attaches its handlers
        /// and mSearchBox_Closed detaches them.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Account search rows from the last GetsearchClient reply.
        /// </summary>
        private List<getSearchData> _Searchcl = null;
        #endregion

        /// <summary>
        /// Builds the screen for one option. XAML setup runs first, then JV-specific sizing, column
        /// generation, default dates, toolbar delegates and shortcut rows, and finally per-option
        /// visibility and report codes. Some branches start asynchronous loads whose handlers fill
        /// the series, narration and exchange lists later.
        /// </summary>
        public ChequeDishonourDetails(String OptionName)
        {
            InitializeComponent();

            _OptionName = OptionName;

            // The three JV options share one compact layout: their filter editors are set to 100
            // wide and their labels and content are left-aligned.
            if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                // Only braddon32983 shows the sample file button. CommandSampleFile still checks
                // the option and exchange.
                if (_OptionName == "braddon32983") BtnBasic.ShowSampleFile = true;
                cbcExchange.Width = 100;
                dtRevDate.Width = 100;
                dtFromdate.Width = 100;
                ccboNarrationcode.Width = 100;
                dtTodate.Width = 100;
                cTxtDivDrAcc.Width = 100;
                leSeries.Width = 100;
                dtJvDate.Width = 100;
                lyExchange.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lyExchange.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lytRevDate.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lytRevDate.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lystdate.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lystdate.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lblNarration.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lblNarration.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lyendate.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lyendate.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                layoutItem1.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                layoutItem1.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lblJvSer.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lblJvSer.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
                lblJvDate.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lblJvDate.HorizontalContentAlignment = System.Windows.HorizontalAlignment.Left;
            }
            // Columns must exist on the main grid before any data is bound. The JV refresh handler
            // later calls the same method for each extra grid.
            GridColumnGenerator();
            // Formats today as "dd/MM/yyyy" and parses it back with the en-GB culture, which gives
            // today at midnight as the default date.
            dtFromdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtTodate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Wires the toolbar buttons to this class's handlers. The Show flags set below only
            // decide which of those buttons appear.
            Crudnavigation();
            ShortCutBind();

            // The two pledge transaction options show the Export button. All other options keep
            // BtnBasic's default for it.
            if (_OptionName == "brSEBIInspec2777" || _OptionName == "brSEBIInspec2628")
                BtnBasic.ShowExport = true;

            // Send mail stays visible only for the three JV options.
            if (_OptionName != "braddonpart22619" && _OptionName != "braddon32942" && _OptionName != "braddon32983")
                BtnBasic.ShowSendMail = false;

            if (_OptionName == "brMISReports577")
            {
                // The grid's report code is chosen per option: "361" here, "463" for the JV
                // options, "466" or "998" for the pledge options and "996" for brSEBIInspec2798.
                grVwChequedishonour.ReportCode = "361";
                BtnBasic.ShowSMS = false;
                lblJvDate.Visibility = System.Windows.Visibility.Collapsed;
            }
            else if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                // The two peak and FAR options also show the other-short checkbox. Its state is
                // sent as lnOtherShort with every JV request.
                if (_OptionName == "braddon32942" || _OptionName == "braddon32983") lblOtherShort.Visibility = System.Windows.Visibility.Visible;
                lyExchange.Visibility = System.Windows.Visibility.Visible;
                layoutItem1.Visibility = System.Windows.Visibility.Visible;
                lblJvSer.Visibility = System.Windows.Visibility.Visible;
                lblJvDate.Visibility = System.Windows.Visibility.Visible;
                lblSplJv.Visibility = System.Windows.Visibility.Visible;
                lytGrp4.Visibility = System.Windows.Visibility.Visible;
                BtnBasic.ShowSMS = true;
                BtnBasic.ShowPrint = false;
                BtnBasic.ShowExport = BtnBasic.ShowSendMail = true;
                // Negative top margin pulls the exchange row up into the space of the layout above
                // it.
                lyExchange.Margin = new System.Windows.Thickness(0, -25, 0, 0);
                grVwChequedishonour.ReportCode = "463";
                // JV date and reversal date default to today. objUploader_FileUploadCompleted
                // sends them as the date pair for an Export.
                dtJvDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtRevDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Starts loading the JV series and narration masters. leSeries and the narration
                // boxes stay empty until the reply arrives.
                getJvDetails();
                FillExchange();
                // braddon32983 is an import-driven screen. It hides the reversal date, end date,
                // special JV, other-short and tabs, shows Import, and hides refresh, Excel,
                // export, SMS and mail.
                if (_OptionName == "braddon32983")
                {
                    lblOtherShort.Visibility = lytRevDate.Visibility = lyendate.Visibility = lblSplJv.Visibility = TabCtrl.Visibility = System.Windows.Visibility.Collapsed;
                    BtnBasic.ShowImport = true;
                    BtnBasic.ShowRefresh = BtnBasic.ShowExportToExcel = BtnBasic.ShowExport = BtnBasic.ShowSMS = BtnBasic.ShowSendMail = false;
                    lystdate.Label = "Transaction Date";
                }
            }
            else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777")
            {
                // Pledge options use a transaction date and a market date instead of a date range.
                // That is why RefreshClick skips the start/end order check for them.
                lyendate.Visibility = System.Windows.Visibility.Collapsed;
                BtnBasic.EnableButton(AppControls.ButtonType.SampleFile, false);
                BtnBasic.EnableButton(AppControls.ButtonType.SelectAll, false);
                lymtdate.Visibility = System.Windows.Visibility.Visible;
                lystdate.Label = "Transaction Date";
                dtMarketdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                BtnBasic.ShowSMS = false;
                BtnBasic.ShowPrint = false;
                grVwChequedishonour.ReportCode = "466";
                // brSEBIInspec2777 also filters by exchange. Its report code replaces the "466"
                // set just above, and the exchange combo is loaded.
                if (_OptionName == "brSEBIInspec2777")
                {
                    grVwChequedishonour.ReportCode = "998";
                    lyExchange.Visibility = System.Windows.Visibility.Visible;
                    BtnBasic.EnableButton(AppControls.ButtonType.ExportToExcel, true);
                    BtnBasic.ShowExport = true;
                    cbcExchange.StyleSettings = null;
                    cbcExchange.Width = 90;
                    FillExchange();
                }
            }
            else if (_OptionName == "brSEBIInspec2798")
            {
                // Client-wise pledge/unpledge keeps both dates. Its refresh sends the end date
                // where the other pledge options send the market date.
                BtnBasic.ShowSMS = false;
                BtnBasic.ShowPrint = false;
                grVwChequedishonour.ReportCode = "996";
            }
            else if (_OptionName == "brSEBIInspec2874")
            {
                // Profit-loss summary defaults its range to the company's global start and end
                // dates in "dd/MM/yyyy" form. Those replace the today defaults set earlier.
                BtnBasic.ShowSMS = false;
                BtnBasic.ShowPrint = false;
                lblJvDate.Visibility = System.Windows.Visibility.Collapsed;
                BtnBasic.VerticalAlignment = System.Windows.VerticalAlignment.Top;
                dtFromdate.VerticalAlignment = dtTodate.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                dtFromdate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtTodate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
            // Marks BtnBasic as this screen's current action control.
            _CurrActionControl = BtnBasic;
        }

        #region For CRUD Operation
        /// <summary>
        /// Each toolbar delegate returns a bool to BtnBasic. The Print, Info and Export wrappers
        /// always return true, whatever their handler does.
        /// </summary>
        public void Crudnavigation()
        {
            BtnBasic.RefreshFunc = () => { return RefreshClick(); };
            BtnBasic.ExportToExcelFunc = () => { return ExcelClick(); };
            BtnBasic.SMSFunc = () => { return SendsmsClick(); };
            BtnBasic.PrintFunc = () => { Print_Click(); return true; };
            BtnBasic.SendMailFunc = () => { return SendEMail(); };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
            BtnBasic.ExportFunc = () => { ExportClick(); return true; };
            BtnBasic.ImportFunc = () => { return CommandImport(); };
            BtnBasic.SampleFileFunc = () => { return CommandSampleFile(); };
        }
        /// <summary>
        /// Needs an exchange selected in cbcExchange, because the cast result is dereferenced at
        /// once. Only braddon32983 with NSEF requests a sample file; every other case shows a
        /// notice. Returns true in every case.
        /// </summary>
        private bool CommandSampleFile()
        {
            string lcExchCode = (cbcExchange.SelectedItem as ExchSpanMarginSC).EXCHCODE.Trim().ToUpper();
            if (_OptionName == "braddon32983" && lcExchCode == "NSEF")
            {
                // Logs the click under id 32983, then asks for the sample file by form name and
                // file type, passing this control as the call's state.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("General Utilities", "Addon Utilies III - FO FAR Month Dr-Cr - Sample File Clicked", 32983);
                String lcFormName = "FO-FAR-Month-Dr-Cr";
                String lcFileType = "Comma Seperated";
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSampleFilesAsync(lcFormName, lcFileType, this);
            }
            else
                MessageHelper.Show("At Present Sample-File of NSEF only is available", "Sample-File");
            return true;
        }
        /// <summary>
        /// Shows the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Lets the user pick one file of any type. On confirm it records the full path in
        /// tcMailFileName and the short name in FileName, then starts the upload. Returns true even
        /// when the dialog is cancelled.
        /// </summary>
        private bool CommandImport()
        {
            Microsoft.Win32.OpenFileDialog dialog = new Microsoft.Win32.OpenFileDialog();
            UploadControl UploadProgressBar = new UploadControl();
            dialog.Filter = "(*.*)|*.*";
            dialog.Multiselect = false;
            if (dialog.ShowDialog() == true)
            {
                // Loading stays on until the upload error handler or the refresh started on upload
                // completion clears it.
                IsLoading = true;
                tcMailFileName = dialog.FileName;
                FileName = UploadFile(new FileInfo(dialog.FileName), dialog.FileName, UploadProgressBar);
            }
            return true;
        }
        /// <summary>
        /// Queues the opened file stream on the upload control and starts sending it to a handler
        /// URL. That URL is derived from the application's service URL by replacing "/service1.svc"
        /// with "/Handler/ImportHairCut.ashx". Returns only the file's name without its folder.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            Stream TempStream = null;

            UploadProgressBar.Items.Clear();

            TempStream = vFileInfo.OpenRead();

            UploadProgressBar.Items.Add(new ItemInfo(FileName, TempStream, null));
            UploadProgressBar.WebHandlerUri = new System.Uri(((App)System.Windows.Application.Current).Current_Url.Replace("/service1.svc", "/Handler/ImportHairCut.ashx"));
            // The error handler clears the loading state and shows the upload control's message.
            UploadProgressBar.UploadError += UploadProgressBar_UploadError;
            UploadProgressBar.Visibility = System.Windows.Visibility.Visible;
            UploadProgressBar.StartUpload();

            // When the upload finishes, RefreshClick runs. For braddon32983 that refresh sends
            // "braddon32983~" + FileName + "~" + tcMailFileName, for example
            // "braddon32983~data.csv~C:\in\data.csv".
            UploadProgressBar.FileUploadCompleted += UploadProgressBar_FileUploadCompleted;

            return vFileInfo.Name;
        }

        /// <summary>
        /// Reloads the grid once the uploaded file has been received.
        /// </summary>
        void UploadProgressBar_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            RefreshClick();
        }

        void UploadProgressBar_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// JV options export the checked rows through SendRecord, and the JV file arrives later in
        /// the Export branch of the JV handler. Other options need loaded rows. They request an
        /// export of the pledge data using ldStartdate and lcExportFile from the last refresh,
        /// adding exchange and operation when an exchange is selected.
        /// </summary>
        private void ExportClick()
        {
            if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                lcOptFunc = "Export";
                SendRecord();
                }
            else 
            {
                if (grdChequeDishonour.ItemsSource == null)
                {
                    MessageHelper.Show("No Data found for Export", "No Data");
                    return;
                }
                IsLoading = true;
                if (cbcExchange.SelectedItem != null)
                {
                    lcExchange = (cbcExchange.SelectedItem as ExchSpanMarginSC).EXCHCODE;
                    lcOperation = (cbcExchange.SelectedItem as ExchSpanMarginSC).OPERATION;
                }
                loutil = ServiceFactory.CreateUtilityServiceClient();
                // The completed handler detaches itself, so attaching it here for each export does
                // not pile up handlers on the new client.
                loutil.ExportExcPledgeScripCompleted += loutil_ExportExcPledgeScripCompleted;
                loutil.ExportExcPledgeScripAsync(ldStartdate, lcExportFile, lcExchange, lcOperation);
            }
        }

        /// <summary>
        /// Builds the shortcut rows listed by the Info button, per option group. Every group has
        /// Excel and Refresh. JV options add Send Email and Export, the final branch adds SMS, and
        /// brMISReports577 adds Print and Select All. STr4 carries a tag on some rows.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (_OptionName == "brMISReports577")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Select All", STr2 = "Alt + A", STr3 = "Select All Data" });
            }
            else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777" || _OptionName == "brSEBIInspec2798")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            }
            else if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email", STr4="SENDEMAIL"});
                lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = "" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = "SENDSMS" });
            }

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion
        /// <summary>
        /// Only errors thrown while starting the request are logged here. Reply errors go to
        /// loSrv_getSpanPenaltyMastersCompleted through DeCompressor.ErrorHandle.
        /// </summary>
        private void getJvDetails()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getSpanPenaltyMastersCompleted += new EventHandler<getSpanPenaltyMastersCompletedEventArgs>(loSrv_getSpanPenaltyMastersCompleted);
                mOptionHistory.getSpanPenaltyMastersAsync();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets loading until the exchange list reply clears it.
        /// </summary>
        private void FillExchange()
        {
            IsLoading = true;
            loutil = ServiceFactory.CreateUtilityServiceClient();
            loutil.FOGetExchListCompleted += new EventHandler<FOGetExchListCompletedEventArgs>(loutil_FOGetExchListCompleted);
            loutil.FOGetExchListAsync();
        }
        /// <summary>
        /// Sets the refresh flag, clears the grid, parses both dates and calls fillData. Pledge
        /// options skip the date order check because they do not use the end date as a range end.
        /// Returns false only when an exception is caught; a failed date check still returns true.
        /// </summary>
        public bool RefreshClick()
        {
            IsLoading = true;
            _flag = "R";
            // The grid is emptied before the request so stale rows never sit next to new filter
            // values. Handlers that fail leave it empty.
            if (grdChequeDishonour.ItemsSource != null) grdChequeDishonour.ItemsSource = null;
            try
            {
                // ParseExact needs exactly "dd/MM/yyyy" after Helper.year4Dig. Any other text
                // throws, and the catch below logs it and clears loading.
                ldStartdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ldEnddate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lowebsrv = ServiceFactory.CreateMyReportsClient();

                if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777" || _OptionName == "brSEBIInspec2798") fillData();
                else
                {
                    // A start date later than the end date blocks the fetch. Equal dates pass
                    // because Compare returns 0.
                    if (DateTime.Compare(dtFromdate.DateTime, dtTodate.DateTime) > 0)
                    {
                        MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", dtTodate);
                        IsLoading = false;
                    }
                    else
                        fillData();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sets the log labels and file and sheet names per option, logs the click, then exports.
        /// JV options export every grid in ListGrid, one sheet per exchange name. Other options
        /// export the main grid if it has rows. Returns false only when an exception is caught.
        /// </summary>
        private bool ExcelClick()
        {
            try
            {
                IsLoading = true;
                // The single-grid export and Dispose both work through dGrid, which is the main
                // grid.
                dGrid = grdChequeDishonour;
                #region initial values
                // Clears values left by an earlier click so an option that sets no file name
                // cannot reuse another's.
                sRepHdr = string.Empty;
                lcExcelFilename = string.Empty;
                lcSheetName = string.Empty;
                lcFieldname = string.Empty;
                lcColorStyle = string.Empty;
                #endregion

                #region Option Name Specific Assignment
                if (_OptionName == "brMISReports577")
                {
                    lcMainMenu = "MISReports";
                    lcMenuName = "Var Margin - Excel Click";
                    lnMenuUniqueID = 577;
                    // GetReportHeader also stores the header in sRepHdr, so assigning its result
                    // again here leaves the same text.
                    sRepHdr = GetReportHeader(_OptionName);
                    lcExcelFilename = "VAR Margin Details.xml";
                    lcSheetName = "VAR Margin Details";
                }
                else if (_OptionName == "braddonpart22619")
                {
                    lcMainMenu = "GeneralUtilities";
                    lcMenuName = "Addon Utilities II - Manual Span Penalty JV - Excel Click";
                    lnMenuUniqueID = 2619;
                    sRepHdr = GetReportHeader(_OptionName);
                }
                else if (_OptionName == "braddon32942")
                {
                    lcMainMenu = "GeneralUtilities";
                    lcMenuName = "Addon Utilities III - Manual Peak Span Penalty JV- Excel Click";
                    lnMenuUniqueID = 2942;
                    sRepHdr = GetReportHeader(_OptionName);
                }
                  else if (_OptionName == "braddon32983")
                {
                    lcMainMenu = "GeneralUtilities";
                    lcMenuName = "Addon Utilities III - FO FAR Month Dr/Cr- Excel Click";
                    lnMenuUniqueID = 2983;
                    sRepHdr = GetReportHeader(_OptionName);
                }
                else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777")
                {
                    lcMainMenu = "GeneralUtilities";
                    if (_OptionName == "brSEBIInspec2628")
                    {
                        lcMenuName = "SEBI Inspection Report - Pledgee Scrip Transaction Details - Excel Click";
                        lnMenuUniqueID = 2628;
                    }
                    else
                    {
                        lcMenuName = "SEBI Inspection Report -Exchange Pledgee Scrip Transaction Details - Excel Click";
                        lnMenuUniqueID = 2777;
                    }
                    sRepHdr = GetReportHeader(_OptionName);
                    lcExcelFilename = "PledgeeDet.xml";
                    lcSheetName = "PledgeeDet";
                }
                else if (_OptionName == "brSEBIInspec2798")
                {
                    lcMainMenu = "General Utility";
                    lcMenuName = "Sebi Inspection-Client Wise Pledge/Unpledge - Excel Click";
                    lnMenuUniqueID = 2798;
                    sRepHdr = GetReportHeader(_OptionName);
                    lcExcelFilename = "ClientPledgeUnPledge.xml";
                    lcSheetName = "ClientPledgeUnPledge";
                }
                else if (_OptionName == "brSEBIInspec2874")
                {
                    lcMainMenu = "General Utility";
                    lcMenuName = "SEBI Inspection Report - Transaction Profit-Loss Summary - Excel Click";
                    lnMenuUniqueID = 2874;
                    sRepHdr = GetReportHeader(_OptionName);
                    lcExcelFilename = "TransactionProfit-LossSummary.xml";
                    lcSheetName = "TransactionProfit-LossSummary";
                }
                else
                {
                    lcMainMenu = "MISReports";
                    lcMenuName = "Client Statistical Information - Cheques Dishonour - Excel Click";
                    lnMenuUniqueID = 1195;
                    sRepHdr = GetReportHeader(_OptionName);
                    lcExcelFilename = "ChequesDishonourDetails.xml";
                    lcSheetName = "Cheques Dishonour Details";
                }
                #endregion

                #region Menu Log
                // Logs the click under the option's menu labels and id before the export runs.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);
                #endregion

                lcFieldname = "ACCTNAME";
                lcColorStyle = "Cyan";


                // Sends all exchange grids with their sheet names and two colour styles,
                // "Cyan|Yellow". The grids and names must still be in step from the last JV
                // refresh.
                if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
                {
                    ExportToExcel.ExportDataGrids(ListGrid, "ManualSpanPenalty", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "Cyan|Yellow", AppResources.XLVersion);
                }
                else
                {
                    if (grdChequeDishonour.ItemsSource != null)
                    {
                        // ExportDataGrid returns a message. Any non-blank text is shown to the
                        // user, with the locked-file text replaced by a shorter notice.
                        var excpFilename = ExportToExcel.ExportDataGrid(dGrid, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, dtFromdate);
                        if (!string.IsNullOrWhiteSpace(excpFilename))
                        {
                            if (excpFilename.Contains("The process cannot access the file")) excpFilename = "File Already Open Cannot Save the File";
                            MessageHelper.Show(excpFilename, "Excel", dtFromdate);
                            // Focus goes back to the start date both right away on the dispatcher
                            // and after a delayed execution.
                            MyExtendedMethods.BeginInvoke(Dispatcher, () => dtFromdate.Focus());
                        }
                        DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => dtFromdate.Focus());
                    }
                    else
                        MessageHelper.Show("No records found for Export to Excel");
                }

                // Loading is cleared on every normal exit, including when no rows were found.
                IsLoading = false;
                return true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Builds the header for the option, stores it in sRepHdr and returns it. The parameter
        /// hides the field of the same name, and every caller passes that field. Pledge options
        /// show only the start date. Other options give "&lt;title&gt; for Financial Year :
        /// &lt;year&gt;|Dates : &lt;from&gt;  To &lt;to&gt;", with dates in "dd/MM/yyyy".
        /// </summary>
        private string GetReportHeader(string _OptionName)
        {
            if (_OptionName == "brMISReports577")
            {
                sRepHdr = "VAR Margin Details for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            else if (_OptionName == "braddonpart22619")
            {
                sRepHdr = "Manual Span Penalty JV Details for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            else if (_OptionName == "braddon32942")
            {
                sRepHdr = "Manual Peak Span Penalty JV Details for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
             else if (_OptionName == "braddon32983")
            {
                sRepHdr = "FO FAR Month Dr/Cr Details for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777")
            {
                if (_OptionName == "brSEBIInspec2777")
                    sRepHdr = "Exchange Pledgee Scrip Transaction for Financial Year : " + CurrentCompany.FinancialYear +
                              "|Dates : " + dtFromdate.DateTime.ToString("dd/MM/yyyy");
                else
                    sRepHdr = "Pledgee Scrip Transaction for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                              dtFromdate.DateTime.ToString("dd/MM/yyyy");
            }
            else if (_OptionName == "brSEBIInspec2874")
            {
                sRepHdr = "Transaction Profit-Loss Summary for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            else if (_OptionName == "brSEBIInspec2798")
            {
                sRepHdr = "Client Wise Pledge/Unpledge for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            else
            {
                sRepHdr = "Cheques Dishonour Status for Financial Year : " + CurrentCompany.FinancialYear + "|Dates : " +
                          dtFromdate.DateTime.ToString("dd/MM/yyyy") + "  To " + dtTodate.DateTime.ToString("dd/MM/yyyy");
            }
            return sRepHdr;
        }

        /// <summary>
        /// Opens the SMS dialog with one row per record that has a mobile number, a send flag of
        /// "Y" and a message, sorted by client name and preselected. JV options read
        /// _lstSpanPenalty; other options read _lstChequeDish. Both paths first need rows on the
        /// main grid.
        /// </summary>
        private bool SendsmsClick()
        {
            try
            {
                if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
                {
                    if (grdChequeDishonour.ItemsSource != null)
                    {
                        gcSMS = new LDSendSMS();
                        gcSMS.Width = 1060;
                        gcSMS.Height = 500;
                        gcSMS.nReportCode = 1;
                        gcSMS.IsSizable = true;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;
                        _lcSortedList = null;
                        // A row with Mobile "" or with SendSMS "N" is skipped. A row with a
                        // mobile, "Y" and a message becomes an SMSSEND with an empty status.
                        _lcSortedList = _lstSpanPenalty.Where(a => (a.Mobile != "" && a.SendSMS == "Y" && a.SMSMessage != "")).Select(a => new SMSSEND { CCLIENTCODE = a.CCLIENTCODE, CCLIENTNAME = a.CCLIENTNAME, CMOBILE = a.Mobile, CMESSAGE = a.SMSMessage, CSTATUS = "", NSelect = true }).OrderBy(a => a.CCLIENTNAME).ToList();
                        if (_lcSortedList == null)
                            MessageHelper.Show("No Data Found ", "MessageBox", dtFromdate);
                        else
                        {
                            gcSMS.GridControl.ItemsSource = _lcSortedList;
                            gcSMS.GridControl.ShowLoadingPanel = false;
                        }
                        gcSMS.ShowDialog();
                    }
                    else
                        MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                }
                else
                {
                    if (grdChequeDishonour.ItemsSource != null)
                    {
                        gcSMS = new LDSendSMS();
                        gcSMS.Width = 1060;
                        gcSMS.Height = 500;
                        gcSMS.nReportCode = 1;
                        gcSMS.IsSizable = true;
                        gcSMS.btnSrchCnfm.IsEnabled = true;
                        gcSMS.btnSrchCncl.IsEnabled = true;
                        gcSMS.btnSrchCnfm.IsChecked = false;
                        gcSMS.GridControl.ShowLoadingPanel = true;

                        _lcSortedList = null;
                        // Same rule as the JV branch, but on the cheque dishonour fields CMOBILE,
                        // CSENDSMS and CSMSMESSAGE.
                        _lcSortedList = _lstChequeDish.Where(a => (a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != ""))
                                                   .Select(a => new SMSSEND { CCLIENTCODE = a.CCLIENTCODE, CCLIENTNAME = a.CCLIENTNAME, CMOBILE = a.CMOBILE, CMESSAGE = a.CSMSMESSAGE, CSTATUS = "", NSelect = true })
                                                   .OrderBy(a => a.CCLIENTNAME)
                                                   .ToList();
                        if (_lcSortedList == null)
                            MessageHelper.Show("No Data Found ", "MessageBox", dtFromdate);
                        else
                        {
                            gcSMS.GridControl.ItemsSource = _lcSortedList;
                            gcSMS.GridControl.ShowLoadingPanel = false;
                        }
                        gcSMS.ShowDialog();
                    }
                    else
                        MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                }
                // Returns true whether or not any rows were shown. Only a caught exception returns
                // false.
                return true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        #region To fill dotNet Grid
        /// <summary>
        /// Picks the parallel column lists for the option and generates the columns on the given
        /// grid, or on the main grid when none is given. The JV refresh handler calls it for each
        /// extra exchange grid, so all exchange tabs share the main grid's layout.
        /// </summary>
        public void GridColumnGenerator(GridControl vGridcontrol = null)
        {
            // A null argument means the main grid. That is how the constructor calls it.
            if (vGridcontrol == null) vGridcontrol = grdChequeDishonour;

            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcDataType = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            // A new generator is made on each call, and the field keeps the last one for Dispose.
            grdColumnGenerate = new SearchBox();

            // VAR margin shows only the first seven columns and NMTMVALUE. Summaries are on
            // NVARMARGIN and NMTMVALUE, the 7th and 42nd entries.
            if (_OptionName == "brMISReports577")
            {
                lcFieldHeader = "Txn.Date|Exchange|Client Code|Client Name|Scrip Code|Scrip Name|Var Margin|Total Var Margin|Family|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Branch Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Code|Branch Name|MTM Margin|Total MTM Margin";
                lcColumnWidth = "80|70|80|200|80|200|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcFieldName = "DTRANSACTIONDATE|CEXCHCODE|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NVARMARGIN|NTOTALVAR|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHCODE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|BrCode|CBRANCHNAME|NMTMVALUE|NTOTALMTMVALUE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                lcDataType = "DT|C|C|C|C|C|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                lcColumnSummary = "N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
            }
            else if(_OptionName == "braddonpart22619")
            {
                lcFieldHeader = "Select|Txn.Date|Client Code|Client Name|Family|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Settle Rank|More Than5 |Conti. 3 Times|Exchange Margin|Exchange Margin Collection|Exchange Short Margin|Email ID|Penalty|Email Status|Term Code|Mobile|Send SMS|SMS Message";
                lcColumnWidth = "80|80|80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|100|80|120|100|90|80|150";
                lcFieldName = "Nselect|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NSETTLERANK|CMORETHAN5|CCONTI3TIMES|NNSEFMAR|NNSEFMARCOLL|NNSEFSHORTMAR|CEMAILADDRESS|NPENALTY|Status|CTERMCODE|Mobile|SendSMS|SMSMessage";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                lcDataType = "K|D|C|C|C|C|C|C|C|C|C|N|C|C|N|N|N|C|N|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; 
            }
            else if (_OptionName == "braddon32942")
            {
                lcFieldHeader = "Select|Txn.Date|Client Code|Client Name|Family|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Settle Rank|Margin Type|More Than5 |Conti. 3 Times|Margin collected|Total Short Margin|Peak Margin|Email ID|Penalty|Email Status|Term Code|Mobile|Send SMS|SMS Message";
                lcColumnWidth = "80|80|80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|80|120|100|90|80|150";
                lcFieldName = "Nselect|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NSETTLERANK|CMARGINTYPE|CMORETHAN5|CCONTI3TIMES|NMARGINCOLL|NTOTALMARSHORT|NTOTALMARGIN|CEMAILADDRESS|NPENALTY|Status|CTERMCODE|Mobile|SendSMS|SMSMessage";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                lcDataType = "K|D|C|C|C|C|C|C|C|C|C|N|C|C|C|N2|N2|N2|C|N|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|N|N|N|N|N";
            }
            else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777")
            {
                lcFieldHeader = "Pledgee Code|Pledgee Name|Scrip Code|Scrip Name|Pledgee Dp Code|Pledgee Dp ID|Ben DP Code|Ben DP ID|ISIN Code|Funding Allowed|Agreement No.|Closure Date|Pledge Qty.|UnPledge Qty.|Market Rate|Pledge Amount|UnPledge Amount";
                lcColumnWidth = "80|180|80|180|80|80|80|80|100|110|80|80|80|80|80|80|80";
                lcFieldName = "CPLEDGEECODE|CPLEDGEENAME|CSCRIPCODE|CSCRIPNAME|CPLEDGEDPCODE|CPLEDGEDPID|CBENDPCODE|CBENDPID|CISINCODE|NFUNDINGALLOWED|CAGREENMENTNUMBER|DCLOSUREDATE|NPLEDGEQTY|NUNPLEDGEQTY|nMarketrate|nPledgeAmount|nUnPledgeAmount";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcDataType = "C|C|C|C|C|C|C|C|C|N|C|D|N|N|N2|N2|N2";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (_OptionName == "brSEBIInspec2798")
            {
                lcFieldHeader = "Client Code|Client Name|Branch Code|Trans.Date|Pledgee Code|Scrip Code|Scrip Name|Pledge Qty.|UnPledge Qty.";
                lcColumnWidth = "100|200|80|110|100|100|200|100|100";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|BRCODE|DCLOSUREDATE|CPLEDGEECODE|CSCRIPCODE|CSCRIPNAME|NPLEDGEQTY|NUNPLEDGEQTY";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcDataType = "C|C|C|D|C|C|C|N2|N2";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N";
            }
            else if (_OptionName == "brSEBIInspec2874")
            {
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|NPROFITLOSS";
                lcFieldHeader = "Client Code|Client Name|Branch Code|Term Code|Profit & Loss";
                lcDataType = "C|C|C|C|N2";
                lcColumnWidth = "90|220|80|85|95";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y";
            }
            else
            {
                lcFieldHeader = "Date|Voucher|Client Code|Client Name|Description|T.T|Amount|Term Code|Family|Sub code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|CashBank Type|Send SMS|Indicator|Value|Mobile|ISD NO.|STD NO.|Telephone|Fax|SMS Message|Total Times|Total Amount|Last Bounce Dt|Last Bounce Amount|Ledger Balance|Cheque";
                lcFieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Branch Name";
                lcColumnWidth = "80|120|80|200|250|22|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|80|100|100|100|100|80";
                lcColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcFieldName = "DVOUCHERDATE|CVOUCHERNUMBER|CCLIENTCODE|CCLIENTNAME|CDESCRIPTION|CTRANSACTIONTYPE|NAMOUNT|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CREALATIONSHIPCODE|NCASHBANKTYPE|CSENDSMS|CINDICATOR|NVALUE|CMOBILE|NISDNO|CSTDNO|CTELEPHONE|CFAX|CSMSMESSAGE|NTOTALTIMES|NTOTALAMT|DLASTBOUNCEDT|NLASTBOUNCEAMOUNT|NLEDGERBALANCE|CHEQUE";
                lcFieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cbranchname";
                // Visible are the first seven columns (date to amount) and the six from Total
                // Times to Cheque. The rest stay hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcDataType = "DT|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|NI|C|C|N2|C|N|C|C|C|C|N|N2|DT|N2|N2|C";
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, vGridcontrol);

            // For the two span penalty options the Nselect header is replaced by the
            // gridHeaderTemplate resource from this control. Dispose later clears that resource.
            if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942") vGridcontrol.Columns["Nselect"].HeaderTemplate = this.FindResource("gridHeaderTemplate") as System.Windows.DataTemplate;
        }
        #endregion

        #region Print

        /// <summary>
        /// UserState chooses the output. "Print", "File" and "Dos Preview" ask the reports service
        /// for a DOS file. "Window Preview" clears the refresh flag and refetches through
        /// fillWindowPreview.
        /// </summary>
        public void OptionSelect(string UserState)
        {
            int nosofCopies = Convert.ToInt32(spnCopies.Value);
            FileName = ctxtFilename.Text;
            RunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
            lowebsrv = ServiceFactory.CreateMyReportsClient();

            // VAR margin always uses the file name "VARMARG", replacing whatever the text box
            // holds.
            if (_OptionName == "brMISReports577") FileName = "VARMARG";

            if (string.IsNullOrEmpty(FileName))
            {
                MessageHelper.Show("File Name cannot be left empty.");
                return;
            }

            // Must be set before either request, because the preview handlers copy lcReportCode
            // into the report.
            if (_OptionName == "brMISReports577")
                lcReportCode = "361";
            else
                lcReportCode = "288";

            if (UserState == "File" || UserState == "Print" || UserState == "Dos Preview")
            {
                IsLoading = true;
                ldStartdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ldEnddate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // A new client is created above, so this handler is attached once per request.
                lowebsrv.getChequeDishonourDosFileCompleted += new EventHandler<getChequeDishonourDosFileCompletedEventArgs>(lowebsrv_getChequeDishonourDosFileCompleted);
                lowebsrv.getChequeDishonourDosFileAsync(ldStartdate, ldEnddate, RunDateTime, nosofCopies, CurrentCompany.Telnofen, tcOutputFileName, FileName, UserState, _OptionName);
            }
            else if (UserState == "Window Preview")
            {
                IsLoading = true;
                // Clearing the flag makes the preview handlers open a report instead of binding
                // the grid.
                _flag = string.Empty;
                fillWindowPreview();
            }
        }

        /// <summary>
        /// Moves the lytPrint layout into a new dialog, fills the output choices, and routes the
        /// dialog's OK to OK_Click.
        /// </summary>
        private void Print_Click()
        {
            dxBillPrint = new BaseDXWindow();
            dxBillPrint.Title = "Print Option";
            dxBillPrint.Content = lytPrint;
            dxBillPrint._CurrActionControl = navCrudOK;
            lblOutPut.Focus();
            FillPrintOption();
            navCrudOK.OkFunc = () => { OK_Click(); return true; };
            dxBillPrint.ShowDialog();
        }

        /// <summary>
        /// Maps the output index to a UserState: 0 Print, 1 File, 2 Dos Preview, 3 Window Preview,
        /// following Ecode's order. Closes the dialog once the file name check passes.
        /// </summary>
        private void OK_Click()
        {
            if (ctxtFilename.Text == string.Empty)
            {
                MessageHelper.Show("File Name cannot be left Empty");
                return;
            }

            if (cboOutPut.SelectedIndex == 0) OptionSelect("Print");
            else if (cboOutPut.SelectedIndex == 1) OptionSelect("File");
            else if (cboOutPut.SelectedIndex == 2) OptionSelect("Dos Preview");
            else if (cboOutPut.SelectedIndex == 3) OptionSelect("Window Preview");
            dxBillPrint.Close();
        }

        /// <summary>
        /// Maps the output text to the mode passed to PrintFactory: Print gives 1, File gives 2 and
        /// Dos Preview gives 4. Window Preview never reaches this handler, so 0 is not used in
        /// practice.
        /// </summary>
        void lowebsrv_getChequeDishonourDosFileCompleted(object sender, getChequeDishonourDosFileCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // Printing runs only when ErrorHandle accepts the reply. Exceptions from the print
                // step are shown rather than logged.
                if (DeCompressor.ErrorHandle(e.Error, "Message Box"))
                {
                    int OutPutSelect = 0;
                    if (cboOutPut.Text == "Print") OutPutSelect = 1;
                    else if (cboOutPut.Text == "File") OutPutSelect = 2;
                    else if (cboOutPut.Text == "Dos Preview") OutPutSelect = 4;

                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, OutPutSelect, null);
                }
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }

        /// <summary>
        /// Makes the file name read-only and fills it with "VARMARG" or "CQDIS". It then lists the
        /// four outputs and focuses the output combo through the dispatcher.
        /// </summary>
        private void FillPrintOption()
        {
            try
            {
                ctxtFilename.IsReadOnly = true;

                #region FileName Generation
                if (_OptionName == "brMISReports577") ctxtFilename.Text = "VARMARG";
                else ctxtFilename.Text = "CQDIS";
                #endregion

                #region PrintOption
                Ecode = new List<tblld>();

                Ecode.Add(new tblld { Str1 = "Print" });
                Ecode.Add(new tblld { Str1 = "File" });
                Ecode.Add(new tblld { Str1 = "Dos Preview" });
                Ecode.Add(new tblld { Str1 = "Window Preview" });

                cboOutPut.ValueMember = "Str1";
                cboOutPut.DisplayMember = "Str1";
                cboOutPut.SelectedIndex = 0;
                cboOutPut.ItemsSource = Ecode;

                MyExtendedMethods.BeginInvoke(Dispatcher, () => cboOutPut.Focus());
                #endregion
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }

        /// <summary>
        /// Copies each selected exchange (code, operation, permitted segment) into the master type
        /// the JV service takes. With no selection it returns an empty list. It is rebuilt on every
        /// call, so it always follows the current combo selection.
        /// </summary>
        private List<getExchangemaster> getExchdet()
        {
            listExch = new List<getExchangemaster>();
            foreach (ExchSpanMarginSC ls in cbcExchange.SelectedItems)
                listExch.Add(new getExchangemaster() { EXCHANGE = ls.EXCHCODE, OPERATION = ls.OPERATION, CSEGMENTPERMITTED = ls.CSEGMENTPERMITTED });
            return listExch;
        }

        /// <summary>
        /// Parses the dates again and sends the option's data request. Each branch attaches its own
        /// completed handler to a newly created client. lnOtherShort is 1 when the other-short box
        /// is ticked and 0 otherwise.
        /// </summary>
        private void fillData()
        {
            ldStartdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            ldEnddate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lnOtherShort = (chkOtherShort.IsChecked == true) ? 1 : 0;
            if (_OptionName == "brMISReports577")
            {
                lowebsrv = ServiceFactory.CreateMyReportsClient();
                lowebsrv.GetVarMarginDetailsCompleted += new EventHandler<GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted);
                lowebsrv.GetVarMarginDetailsAsync(ldStartdate, ldEnddate, "");
            }
            else if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                loutil = ServiceFactory.CreateUtilityServiceClient();
                loutil.GetManualSpanJVDetCompleted += new EventHandler<GetManualSpanJVDetCompletedEventArgs>(loutil_GetManualSpanJVDetCompleted);
                lstExch = getExchdet();
                // braddon32983 sends the JV date, the series code (a series must be selected),
                // four narration lines, the special JV flag, the offset account and lcOptFunc. The
                // other JV options send only the dates and the option name, which also goes in the
                // last position.
                if (_OptionName == "braddon32983") loutil.GetManualSpanJVDetAsync(lstExch, ldStartdate, dtJvDate.DateTime, _OptionName + "~" + FileName + "~" + tcMailFileName, (leSeries.SelectedItem as getSeriesmaster).SERIESCODE, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, chkSplJv.IsChecked == true ? "Y" : "N", cTxtDivDrAcc.Text, lnOtherShort,lcOptFunc);
                else loutil.GetManualSpanJVDetAsync(lstExch, ldStartdate, ldEnddate, _OptionName, "", "", "", "", "", "", "", lnOtherShort, _OptionName);
            }
            else if (_OptionName == "brSEBIInspec2628" || _OptionName == "brSEBIInspec2777")
            {
                // The market date is read only for the two pledge transaction options.
                ldmarketdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtMarketdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                loutil = ServiceFactory.CreateUtilityServiceClient();
                loutil.GetClientPldgeDetailsCompleted += new EventHandler<GetClientPldgeDetailsCompletedEventArgs>(loutil_GetClientPldgeDetailsCompleted);
                // The two pledge transaction options differ only in the last argument, 0 or 1.
                // brSEBIInspec2798 passes 2 and sends its end date in the same position.
                if (_OptionName == "brSEBIInspec2628")
                    loutil.GetClientPldgeDetailsAsync(ldStartdate, ldmarketdate, 0);
                else
                    loutil.GetClientPldgeDetailsAsync(ldStartdate, ldmarketdate, 1);
            }
            else if (_OptionName == "brSEBIInspec2798")
            {
                loutil = ServiceFactory.CreateUtilityServiceClient();
                loutil.GetClientPldgeDetailsCompleted += new EventHandler<GetClientPldgeDetailsCompletedEventArgs>(loutil_GetClientPldgeDetailsCompleted);
                loutil.GetClientPldgeDetailsAsync(ldStartdate, ldEnddate, 2);
            }
            else if (_OptionName == "brSEBIInspec2874")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the refresh click and sets loading again before the request.
                mOptionHistory.OptionHistoryAsync("General Utility", "SEBI Inspection Report - Transaction Profit-Loss Summary - Refresh Click", 2874);
                IsLoading = true;
                objClient = ServiceFactory.CreateQuanevoDataClient();
                objClient.getCashSegmentCostBasisDetailsCompleted += new EventHandler<getCashSegmentCostBasisDetailsCompletedEventArgs>(objClient_getCashSegmentCostBasisDetailsCompleted);
                // All argument values are fixed except the date range, the company back end and
                // the firm number.
                objClient.getCashSegmentCostBasisDetailsAsync(1, "", 1, "", 1, 0, ldStartdate, ldEnddate, 0, 1002, 0, CurrentCompany.BackEnd, "", "", "", CurrentCompany.Firmnumber, 1, DateTime.Today, "", 0);
            }
            else
            {
                lowebsrv = ServiceFactory.CreateMyReportsClient();
                lowebsrv.GetChequeDishonourDetCompleted += new EventHandler<GetChequeDishonourDetCompletedEventArgs>(lowebsrv_GetChequeDishonourDetCompleted);
                lowebsrv.GetChequeDishonourDetAsync(ldStartdate, ldEnddate, "");
            }
        }
        /// <summary>
        /// Binds the cost basis rows only when the reply has no error and decodes. Otherwise the
        /// grid stays as RefreshClick left it, which is empty.
        /// </summary>
        void objClient_getCashSegmentCostBasisDetailsCompleted(object sender, getCashSegmentCostBasisDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<CashSegmentCostPriceSC> lstCashSegmentCostPrice = new List<CashSegmentCostPriceSC>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstCashSegmentCostPrice))
            {
                grdChequeDishonour.ItemsSource = lstCashSegmentCostPrice;
            }
        }

        /// <summary>
        /// Sends the same requests as a VAR margin or cheque dishonour refresh but with the flag
        /// "Window Preview". The replies go to the handlers ending in 1.
        /// </summary>
        private void fillWindowPreview()
        {
            ldStartdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            ldEnddate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

            lowebsrv = ServiceFactory.CreateMyReportsClient();

            if (_OptionName == "brMISReports577")
            {
                string lcFlag = "Window Preview";
                lowebsrv.GetVarMarginDetailsCompleted += new EventHandler<GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted1);
                lowebsrv.GetVarMarginDetailsAsync(ldStartdate, ldEnddate, lcFlag);
            }
            else
            {
                string lcFlag = "Window Preview";
                lowebsrv.GetChequeDishonourDetCompleted += new EventHandler<GetChequeDishonourDetCompletedEventArgs>(lowebsrv_GetChequeDishonourDetCompleted1);
                lowebsrv.GetChequeDishonourDetAsync(ldStartdate, ldEnddate, lcFlag);
            }
        }

        /// <summary>
        /// With _flag not "R", it unzips the reply to XML and opens VARMarginRpt through
        /// ReportModel. The report gets company, date and file parameters, and the file name is the
        /// zip name without ".zip". With _flag "R" it binds the rows instead, and only while the
        /// output combo shows Window Preview.
        /// </summary>
        void lowebsrv_GetVarMarginDetailsCompleted1(object sender, GetVarMarginDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                // A service error shows "No Data Found" and skips both the report and the grid.
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    if (_flag != "R")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);

                        VARMarginRpt x = new VARMarginRpt();

                        x.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                        x.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                        x.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                        x.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                        // For example, a zip named "VARMARG.zip" gives "VARMARG" as the report
                        // file parameter.
                        x.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        x.Parameters["Address1"].Value = CurrentCompany.address1;
                        x.Parameters["Address2"].Value = CurrentCompany.address2;
                        x.Parameters["StartDate"].Value = ldStartdate.ToShortDateString();
                        x.Parameters["EndDate"].Value = ldEnddate.ToShortDateString();
                        x.Parameters["ReportCode"].Value = lcReportCode;

                        new ReportModel(x, this, null, true);

                    }
                    else if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out _lstVarMargin))
                    {
                        tcOutputFileName = e.Result.ZipName;
                        if (cboOutPut.Text == "Window Preview")
                        {
                            if (_flag == "R")
                            {
                                grdChequeDishonour.ItemsSource = _lstVarMargin;
                                grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                            }
                            else
                                grdChequeDishonour.ItemsSource = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Cheque dishonour preview. It empties the grid first, then opens ChequeDishonourRpt when
        /// Window Preview is selected and _flag is not "R". Otherwise it decodes the rows and binds
        /// them under the same Window Preview and refresh conditions as the VAR margin preview.
        /// </summary>
        void lowebsrv_GetChequeDishonourDetCompleted1(object sender, GetChequeDishonourDetCompletedEventArgs e)
        {
            IsLoading = false;
            grdChequeDishonour.ItemsSource = null;
            try
            {
                if (cboOutPut.Text == "Window Preview" && _flag != "R")
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    ChequeDishonourRpt x = new ChequeDishonourRpt();
                    x.Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    x.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    x.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    x.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    x.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    x.Parameters["Address1"].Value = CurrentCompany.address1;
                    x.Parameters["Address2"].Value = CurrentCompany.address2;
                    x.Parameters["StartDate"].Value = ldStartdate.ToShortDateString();
                    x.Parameters["EndDate"].Value = ldEnddate.ToShortDateString();
                    x.Parameters["ReportCode"].Value = lcReportCode;
                    new ReportModel(x, this, null, true);

                }
                else
                {
                    if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out _lstChequeDish))
                    {
                        tcOutputFileName = e.Result.ZipName;
                        if (cboOutPut.Text == "Window Preview")
                        {
                            if (_flag == "R")
                            {
                                grdChequeDishonour.ItemsSource = _lstChequeDish;
                                grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                            }
                            else
                                grdChequeDishonour.ItemsSource = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles every GetManualSpanJVDet reply and detaches itself first, so each request gets
        /// one reply handled. e.UserState selects the path: "SendEmail" refills the existing
        /// exchange grids, "Export" saves the JV file and lists import errors, and any other value
        /// rebuilds the exchange tabs.
        /// </summary>
        void loutil_GetManualSpanJVDetCompleted(object sender, GetManualSpanJVDetCompletedEventArgs e)
        {
            IsLoading = false;
            loutil.GetManualSpanJVDetCompleted -= loutil_GetManualSpanJVDetCompleted;
            mContainer = null;
            try
            {
                // Needs ListGrid and ListsheetNames from an earlier refresh. Rows from container 0
                // are sorted by Exchange and split by matching Exchange to the sheet names. With
                // sheets A and B and rows A, B, A, sheet A gets two rows and sheet B one. Rows
                // matching no sheet are dropped.
                if (Convert.ToString(e.UserState) == "SendEmail")
                {
                    if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) &&
                    DeCompressor.Execute(e.Result, out mContainer))
                    {
                        grdChequeDishonour.ItemsSource = null;
                        _lstSpanPenalty = new List<ManualSpanPnenatyJV>();
                        lstExch = getExchdet();
                        if (mContainer != null && mContainer.Count > 0)
                        {
                            _lstSpanPenalty = DeCompressor.Execute<List<ManualSpanPnenatyJV>>(mContainer[0].ListItem).OrderBy(x => x.Exchange).ToList();
                            List<ManualSpanPnenatyJV>[] sheetvalues = new List<ManualSpanPnenatyJV>[ListsheetNames.Count];
                            // When the reply has no rows, the sheet lists stay null, so every grid
                            // is unbound.
                            if (_lstSpanPenalty.Count > 0)
                            {
                                for (int j = 0; j < ListsheetNames.Count; j++)
                                {
                                    if (sheetvalues[j] == null) sheetvalues[j] = new List<ManualSpanPnenatyJV>();
                                    foreach (var item in _lstSpanPenalty.Where(x => x.Exchange == ListsheetNames[j]).ToList())
                                    {
                                        sheetvalues[j].Add(item);
                                    }
                                }
                            }
                            // Rebinding each grid shows the status values that came back for its
                            // rows.
                            for (int i = 0; i < ListsheetNames.Count; i++)
                            {
                                ListGrid[i].ItemsSource = sheetvalues[i];
                            }
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error) && Convert.ToString(e.UserState) == "Export")
                {
                    DeCompressor.Execute(e.Result, out mContainer);
                    if (mContainer != null && mContainer.Count > 1)
                    {

                        if (mContainer[1].ListItem != null) Helper.SaveFileDialog(mContainer[1].ListItem, "JVFile_" + bllBase.getFileName());
                        List<ScJvImport> lstImpErrList = new List<ScJvImport>();
                        lstImpErrList = DeCompressor.Execute<List<ScJvImport>>(mContainer[0].ListItem);
                        // The error rows open in a new "Jv Import" tab on a PaymentImport screen
                        // created with no file bytes.
                        loJvobj = new PaymentImport((byte[])null, "ImportUtil742");
                        AddTabItem(loJvobj, "Jv Import");
                        loJvobj.grdPaymentImport.ItemsSource = lstImpErrList;
                        lstImpErrList = null;
                    }
                }
                else
                {
                    // The refresh path rebuilds one tab and grid per non-empty exchange container.
                    // Container 0 always goes to the main grid and names the first tab.
                    if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        _lstSpanPenalty = new List<ManualSpanPnenatyJV>();
                        lstExch = getExchdet();
                        if (mContainer != null && mContainer.Count > 0)
                        {
                            ListGrid.Clear();
                            ListsheetNames.Clear();
                            // Tabs are removed from the end so earlier indices stay valid. The
                            // first tab stays because it holds the main grid.
                            for (int i = TabCtrl.Items.Count - 1; i > 0; i--)
                            {
                                TabCtrl.Items.RemoveAt(i);
                            }

                            grdChequeDishonour.ItemsSource = DeCompressor.Execute<List<ManualSpanPnenatyJV>>(mContainer[0].ListItem).ToList();
                            // The first tab's header is the Exchange of the first row in container
                            // 0. If that container is empty, the index throws and the catch below
                            // logs it.
                            grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                            ((DXTabItem)TabCtrl.Items[0]).Header = ((List<ManualSpanPnenatyJV>)grdChequeDishonour.ItemsSource)[0].Exchange; 
                            ListGrid.Add(grdChequeDishonour);
                            ListsheetNames.Add(((DXTabItem)TabCtrl.Items[0]).Header.ToString());
                            // Each further container gets a new grid with an EvraNex view and the
                            // same columns. A tab is added only when the grid has rows. With row
                            // counts 5, 0 and 2, tabs exist for containers 0 and 2, and ListGrid
                            // holds two grids.
                            for (int i = 1; i < mContainer.Count; i++)
                            {
                                mGridControl = new GridControl();
                                mGridControl.Name = "GridControl" + i;
                                mGridControl.View = new EvraNex();
                                GridColumnGenerator(mGridControl);

                                // _lstSpanPenalty ends holding the last container's rows.
                                // SendsmsClick later reads that list.
                                _lstSpanPenalty = DeCompressor.Execute<List<ManualSpanPnenatyJV>>(mContainer[i].ListItem);
                                if (_lstSpanPenalty.Count > 0)
                                {
                                    dtTab = new DXTabItem();
                                    dtTab.Name = "Tab" + i;
                                    dtTab.Header = _lstSpanPenalty[0].Exchange;
                                    mGridControl.ItemsSource = _lstSpanPenalty;
                                    dtTab.Content = mGridControl;
                                    ListGrid.Add(mGridControl);
                                    ListsheetNames.Add(dtTab.Header.ToString());
                                    TabCtrl.Items.Add(dtTab);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Detaches itself, then asks where to save the returned bytes as a .zip file. The default
        /// name drops ".xml" and ".dat" from the reply's file name and adds ".zip", so
        /// "PledgeeDet.xml" becomes "PledgeeDet.zip". After writing, it offers to open the zip.
        /// </summary>
        void loutil_ExportExcPledgeScripCompleted(object sender, ExportExcPledgeScripCompletedEventArgs e)
        {
            IsLoading = false;
            loutil.ExportExcPledgeScripCompleted -= new EventHandler<ExportExcPledgeScripCompletedEventArgs>(loutil_ExportExcPledgeScripCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                byte[] result = e.Result.ZipStream;
                SaveFileDialog sfd = new SaveFileDialog();
                sfd.DefaultExt = "*.zip";
                sfd.Filter = "All files (*.zip)|*.zip";
                sfd.DefaultFileName = Path.GetFileName(e.Result.ZipName).Replace(".xml", "").Replace(".dat", "") + ".zip";
                sfd.FilterIndex = 1;
                if (sfd.ShowDialog() == true)
                {
                    // The bytes are written exactly as the service returned them.
                    BinaryWriter writer = new BinaryWriter(sfd.OpenFile());
                    writer.Write(result);
                    writer.Close();
                    writer = null;

                    ErrorWindow.Result? res = MessageHelper.Show("File Downloaded Successfully ", "Export Completed", MsgBoxBtnType.YesNo);
                    if (res == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(sfd.FileName);
                }
            }
        }

        /// <summary>
        /// Detaches itself, empties the grid, and binds the pledge rows when there are any.
        /// lcExportFile comes from the reply's XML name plus ".xml" and is set before the row count
        /// check, so ExportClick can use it even when no rows came back.
        /// </summary>
        void loutil_GetClientPldgeDetailsCompleted(object sender, GetClientPldgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            loutil.GetClientPldgeDetailsCompleted -= loutil_GetClientPldgeDetailsCompleted;
            lstClientDet = new List<ClientPledgeRegister>();
            grdChequeDishonour.ItemsSource = null;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out lstClientDet))
                {
                    lcExportFile = e.lcXmlFileName + ".xml";
                    if (lstClientDet != null && lstClientDet.Count > 0)
                    {
                        grdChequeDishonour.ItemsSource = lstClientDet;
                        grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                    }
                    else
                        MessageHelper.Show("No Details exist", "Message", dtFromdate);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds VAR margin rows sorted by transaction date, then client name, and sets the grid's
        /// header. An empty result shows a message and leaves the grid empty.
        /// </summary>
        void lowebsrv_GetVarMarginDetailsCompleted(object sender, GetVarMarginDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            grdChequeDishonour.ItemsSource = null;

            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out _lstVarMargin))
                {
                    tcOutputFileName = e.Result.ZipName;
                    if (_lstVarMargin.Count > 0)
                    {
                        grdChequeDishonour.ItemsSource = _lstVarMargin.OrderBy(a => a.DTRANSACTIONDATE).ThenBy(a => a.CCLIENTNAME);
                        grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                    }
                    else
                        MessageHelper.Show("No Details exist", "Message", dtFromdate);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Detaches itself, then turns each exchange master into a combo item. CODE becomes
        /// EXCHCODE, and operation and permitted segment are copied over. The first exchange is
        /// selected and the combo is focused through the dispatcher.
        /// </summary>
        void loutil_FOGetExchListCompleted(object sender, FOGetExchListCompletedEventArgs e)
        {
            IsLoading = false;
            loutil.FOGetExchListCompleted -=  loutil_FOGetExchListCompleted;
            try
            {
                lstExchange = new List<getExchangemaster>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out lstExchange))
                {
                    _ExchSpanMar = new List<ExchSpanMarginSC>();
                    var q = from r in lstExchange.AsEnumerable() select r;
                    foreach (var r in q)
                    {
                        _ExchSpanMar.Add(new ExchSpanMarginSC()
                        {
                            EXCHCODE = r.CODE,
                            OPERATION = r.OPERATION,
                            CSEGMENTPERMITTED = r.CSEGMENTPERMITTED
                        });
                    }
                    cbcExchange.ItemsSource = _ExchSpanMar;
                    cbcExchange.DisplayMember = "EXCHCODE";
                    cbcExchange.ValueMember = "EXCHCODE";
                    // Selecting index 0 gives getExchdet and CommandSampleFile an exchange even if
                    // the user never opens the combo.
                    cbcExchange.SelectedIndex = 0;
                    MyExtendedMethods.BeginInvoke(Dispatcher, () => cbcExchange.Focus());
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds cheque dishonour rows sorted by voucher date, then client name. The zip name is
        /// kept for the DOS file request.
        /// </summary>
        void lowebsrv_GetChequeDishonourDetCompleted(object sender, GetChequeDishonourDetCompletedEventArgs e)
        {
            IsLoading = false;
            grdChequeDishonour.ItemsSource = null;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", dtFromdate) && DeCompressor.Execute(e.Result, out _lstChequeDish))
                {
                    tcOutputFileName = e.Result.ZipName;
                    if (_lstChequeDish.Count > 0)
                    {
                        grdChequeDishonour.ItemsSource = _lstChequeDish.OrderBy(a => a._DVOUCHERDATE).ThenBy(a => a.CCLIENTNAME);
                        grVwChequedishonour.CustomReportHeader = GetReportHeader(_OptionName);
                    }
                    else
                        MessageHelper.Show("No Details exist", "Message", dtFromdate);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }
        #endregion

        #region Window Loaded Event
        /// <summary>
        /// For Master forms it sets the title and the first tab's header from the option. Options
        /// with no branch of their own get "Cheques Dishonour Details". For other form types it
        /// returns the title unchanged, which is empty unless set earlier.
        /// </summary>
        public string GetTitle()
        {
            if (FormType == FormTypeName.Master)
            {
                if (_OptionName == "brMISReports577")
                {
                    _Title = "VAR Margin + Notional Profit/Loss";
                    ((DXTabItem)TabControl.Items[0]).Header = "VAR Margin + Notional Profit/Loss";
                }
                else if (_OptionName == "braddonpart22619")
                {
                    _Title = "Manual Span Penalty JV";
                    ((DXTabItem)TabControl.Items[0]).Header = "Manual Span Penalty JV";
                }
                else if (_OptionName == "braddon32942")
                {
                    _Title = "Manual Peak Span Penalty JV";
                    ((DXTabItem)TabControl.Items[0]).Header = "Manual Peak Span Penalty JV";
                }
                else if (_OptionName == "braddon32983")
                {
                    _Title = "FO FAR Month Dr/Cr";
                    ((DXTabItem)TabControl.Items[0]).Header = "FO FAR Month Dr/Cr";
                }
                else if (_OptionName == "brSEBIInspec2628")
                {
                    _Title = "Pledgee Scrip Transaction Details";
                    ((DXTabItem)TabControl.Items[0]).Header = "Pledgee Scrip Transaction Details";
                }
                else if (_OptionName == "brSEBIInspec2777")
                {
                    _Title = "Exchange Pledgee Scrip Transaction Details";
                    ((DXTabItem)TabControl.Items[0]).Header = "Exchange Pledgee Scrip Transaction Details";
                }
                else if (_OptionName == "brSEBIInspec2798")
                {
                    _Title = "Client Wise Pledge/Unpledge";
                    ((DXTabItem)TabControl.Items[0]).Header = "Client Wise Pledge/Unpledge";
                }
                else if (_OptionName == "brSEBIInspec2874")
                {
                    _Title = "Transaction Profit-Loss Summary";
                    ((DXTabItem)TabControl.Items[0]).Header = "Transaction Profit-Loss Summary";
                }
                else
                {
                    _Title = "Cheques Dishonour Details";
                    ((DXTabItem)TabControl.Items[0]).Header = "Cheques Dishonour Details";
                }
            }
            return _Title;
        }

        /// <summary>
        /// brSEBIInspec2777 starts on the exchange combo, and every other option starts on the
        /// start date.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                if (_OptionName == "brSEBIInspec2777") return cbcExchange;
                else return dtFromdate;
            }
        }
        #endregion

        #region Generate SMS

        /// <summary>
        /// When IsKeepFirstTab is true, index 0 is kept and renamed "Grid Details". The loop calls
        /// RemoveTabItem for each other index as it reaches it, and the first tab is selected
        /// afterwards.
        /// </summary>
        private void ClearTabControlItems(bool IsKeepFirstTab = true)
        {
            for (int i = 0; i < TabCtrl.Items.Count; i++)
            {
                if (i == 0 && IsKeepFirstTab) (TabCtrl.Items[0] as DXTabItem).Header = "Grid Details";
                else TabCtrl.RemoveTabItem(i);
            }
            TabCtrl.SelectedIndex = 0;
        }

        /// <summary>
        /// Collects rows with Nselect true from every grid in ListGrid, whose ItemsSource must be a
        /// List&lt;ManualSpanPnenatyJV&gt;. It then compresses them to bytes and uploads them. The
        /// JV request runs in objUploader_FileUploadCompleted once the upload finishes. Returns
        /// false and shows a message when nothing is checked.
        /// </summary>
        private bool SendRecord()
        {
            _listselected = new List<ManualSpanPnenatyJV>();
            for (int i = 0; i < ListGrid.Count; i++)
            {
                List<ManualSpanPnenatyJV> _lstSear1 = ((ListGrid[i].ItemsSource as List<ManualSpanPnenatyJV>).Where(x => x.Nselect == true).ToList());
                if (_lstSear1 != null && _lstSear1.Count > 0) _listselected.AddRange(_lstSear1);
            }
            if (_listselected.Count != 0)
            {
                var lcJvJsonAuto = DeCompressor.ExecuteCompressInByte(_listselected);

                // The uploader is given an empty name. The completion handler sends
                // e.ItemInfo.Name to the service after lcOptFunc and "~".
                oUpload = new Uploader("", lcJvJsonAuto);
                oUpload.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                oUpload.StartUpload();
                IsLoading = true;
                return true;
            }
            else
            {
                MessageHelper.Show("No selected for Grid Value", "Selection Problem", cbcExchange);
                return false;
            }
        }
        /// <summary>
        /// Needs rows on the main grid, or it returns false at once. JV options mark the action
        /// "SendEmail" and upload the checked rows. Other options request GetManualSpanJVDet
        /// directly with blank JV fields, and that reply goes to the refresh path of the handler.
        /// </summary>
        private bool SendEMail()
        {
            int lnOtherShort = (chkOtherShort.IsChecked == true) ? 1 : 0;
            if (grdChequeDishonour.ItemsSource == null) return false;
            if (_OptionName == "braddonpart22619" || _OptionName == "braddon32942" || _OptionName == "braddon32983")
            {
                lcOptFunc = "SendEmail";
                return SendRecord();
            }
            else
            {
                loutil = ServiceFactory.CreateUtilityServiceClient();
                loutil.GetManualSpanJVDetCompleted += new EventHandler<GetManualSpanJVDetCompletedEventArgs>(loutil_GetManualSpanJVDetCompleted);
                lstExch = getExchdet();
                loutil.GetManualSpanJVDetAsync(lstExch, ldStartdate, ldEnddate, "", "", "", "", "", "", "", "", lnOtherShort, "");
                return true;
            }
        }
        
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Runs after the checked rows are uploaded. For each checked row it takes the first
        /// selected exchange with the same code, giving null when none matches. Three rows on
        /// exchange A and one on B give [A, A, A, B], one entry per row.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            int lnOtherShort = (chkOtherShort.IsChecked == true) ? 1 : 0;
            loutil = ServiceFactory.CreateUtilityServiceClient();
            loutil.GetManualSpanJVDetCompleted += new EventHandler<GetManualSpanJVDetCompletedEventArgs>(loutil_GetManualSpanJVDetCompleted);
            lstExch = getExchdet();
            List<getExchangemaster> lstExchange = new List<getExchangemaster>();
            foreach (var item in _listselected)
            {
                var lstMasters = lstExch.Where(p => item.Exchange == p.EXCHANGE).FirstOrDefault();
                lstExchange.Add(lstMasters);
            }

            // Export sends the JV date and reversal date as its date pair, with "Export~<uploaded
            // name>", the series, narrations, special JV flag and offset account. SendEmail sends
            // the refresh dates with "SendEmail~<uploaded name>" and blank JV fields.
            if (lcOptFunc == "Export")
            {
                // An empty offset account stops the export before any request and clears loading.
                if (string.IsNullOrWhiteSpace(cTxtDivDrAcc.Text)) { IsLoading = false; MessageHelper.Show("Offset A/c cannot be left empty"); return; }
                loutil.GetManualSpanJVDetAsync(lstExchange, dtJvDate.DateTime, dtRevDate.DateTime, lcOptFunc + "~" + e.ItemInfo.Name, (leSeries.SelectedItem as getSeriesmaster).SERIESCODE, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, chkSplJv.IsChecked == true ? "Y" : "N", cTxtDivDrAcc.Text, lnOtherShort, lcOptFunc);
            }
            else loutil.GetManualSpanJVDetAsync(lstExchange, ldStartdate, ldEnddate, lcOptFunc + "~" + e.ItemInfo.Name, "", "", "", "", "", "", "", lnOtherShort, lcOptFunc);
            // Loading stays on until loutil_GetManualSpanJVDetCompleted clears it.
            IsLoading = true;
        }

        /// <summary>
        /// Detaches itself. From the masters it keeps only series with tag "JV" from container 0
        /// and all narrations from container 2. It selects the first of each and copies that
        /// narration's four lines into the text boxes. At least three containers and one narration
        /// must come back.
        /// </summary>
        private void loSrv_getSpanPenaltyMastersCompleted(object sender, getSpanPenaltyMastersCompletedEventArgs e)
        {
            mOptionHistory.getSpanPenaltyMastersCompleted -= new EventHandler<getSpanPenaltyMastersCompletedEventArgs>(loSrv_getSpanPenaltyMastersCompleted);
            lstSpanPenaltyMasters = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstSpanPenaltyMasters))
            {
                List<getSeriesmaster> lstSeriesmasters = DeCompressor.Execute<List<getSeriesmaster>>(lstSpanPenaltyMasters[0].ListItem);
                List<getNarrationmaster> lstNarrationmaster = DeCompressor.Execute<List<getNarrationmaster>>(lstSpanPenaltyMasters[2].ListItem);

                lstSeriesmasters = lstSeriesmasters.Where(X => X.SERIESTAG == "JV").ToList();
                leSeries.ItemsSource = lstSeriesmasters;
                leSeries.SelectedIndex = 0;

                ccboNarrationcode.ItemsSource = lstNarrationmaster;
                ccboNarrationcode.ValueMember = "CODE";
                ccboNarrationcode.DisplayMember = "CODE";
                ccboNarrationcode.SelectedIndex = 0;

                getNarrationmaster lstNarration = ccboNarrationcode.SelectedItem as getNarrationmaster;
                ctxtNarrat1.Text = lstNarration.NARRATION1;
                ctxtNarrat2.Text = lstNarration.NARRATION2;
                ctxtNarrat3.Text = lstNarration.NARRATION3;
                ctxtNarrat4.Text = lstNarration.NARRATION4;
            }
        }
        #endregion
        /// <summary>
        /// Attached to dtTodate's Validate event, as Dispose shows. The start date is refreshed
        /// whenever its text is present. The end date and the order check apply only while the
        /// value is changing. A start later than the end warns the user, with a different caption
        /// for brSEBIInspec2798.
        /// </summary>
        private void dtTodate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (!(string.IsNullOrWhiteSpace(dtFromdate.DisplayText)))
                ldStartdate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            if (!(string.IsNullOrWhiteSpace(dtTodate.DisplayText)) && e.UpdateSource == UpdateEditorSource.ValueChanging)
                ldEnddate = DateTime.ParseExact(FenraTo.Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
           
            if (e.UpdateSource == UpdateEditorSource.ValueChanging &&
                DateTime.Compare(dtFromdate.DateTime, dtTodate.DateTime) > 0)
            {
                if (_OptionName == "brSEBIInspec2798") MessageHelper.Show("End Date Should be Greater than Start Date", "Date problem", dtTodate);
                else MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", dtTodate);
                IsLoading = false;
            }
        }
        /// <summary>
        /// Only File (index 1) enables the copy count and lets the file name be edited. Print, Dos
        /// Preview and Window Preview lock both.
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            try
            {
                if (cboOutPut.SelectedIndex == 0 ||
                    cboOutPut.SelectedIndex == 1 ||
                    cboOutPut.SelectedIndex == 2 ||
                    cboOutPut.SelectedIndex == 3)
                {
                    if (cboOutPut.SelectedIndex == 1)
                    {
                        lblNoOfCopies.IsEnabled = true;
                        spnCopies.IsEnabled = true;
                        ctxtFilename.IsReadOnly = false;
                    }
                    else
                    {
                        lblNoOfCopies.IsEnabled = false;
                        spnCopies.IsEnabled = false;
                        ctxtFilename.IsReadOnly = true;
                    }

                }
            }
            catch (Exception exp)
            {
                MessageHelper.Show(exp.Message);
            }
        }
        /// <summary>
        /// Space toggles the popup of any ComboBoxEdit this handler is attached to. Other keys are
        /// ignored.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            var cbo = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (cbo is ComboBoxEdit)
                {
                    var comboBoxEdit = (ComboBoxEdit)cbo;
                    if (comboBoxEdit.IsPopupOpen) comboBoxEdit.ClosePopup();
                    else comboBoxEdit.ShowPopup();
                }
            }
        }
        #region To select All the records
        /// <summary>
        /// Ticks or clears Nselect on every row of the current tab's grid, or of the main grid on
        /// tab 0. Clearing also blanks Status. Nothing changes when the grid's source is not a
        /// List&lt;ManualSpanPnenatyJV&gt;.
        /// </summary>
        private void nchkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (TabCtrl.SelectedIndex != 0)
            {
                DevExpress.Xpf.Core.DXTabItem dTabItem = (DevExpress.Xpf.Core.DXTabItem)TabCtrl.SelectedItem;
                _lstSpanPenalty = (dTabItem.Content as GridControl).ItemsSource as List<ManualSpanPnenatyJV>;
                if ((bool)e.NewValue == true && _lstSpanPenalty != null)
                    _lstSpanPenalty.ForEach(x => x.Nselect = true);
                else if (_lstSpanPenalty != null)
                    _lstSpanPenalty.ForEach(x => { x.Nselect = false; x.Status = string.Empty; });
                (dTabItem.Content as GridControl).ItemsSource = null;
                (dTabItem.Content as GridControl).ItemsSource = _lstSpanPenalty;
            }
            else
            {
                _lstSpanPenalty = grdChequeDishonour.ItemsSource as List<ManualSpanPnenatyJV>;
                if ((bool)e.NewValue == true && _lstSpanPenalty != null)
                    _lstSpanPenalty.ForEach(x => x.Nselect = true);
                else if (_lstSpanPenalty != null)
                    _lstSpanPenalty.ForEach(x => { x.Nselect = false; x.Status = string.Empty;});
                grdChequeDishonour.ItemsSource = null;
                grdChequeDishonour.ItemsSource = _lstSpanPenalty;
            }
        }
        #endregion

        #region Generate ClientSearch

        /// <summary>
        /// Defines four search columns (code, name, terminal, branch) on the search window's grid.
        /// The SearchBox used to generate them is disposed right after.
        /// </summary>
        private void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "100|250|120|100";
                DataType = "C|C|C|C";
                ColumnSummary = "N|N|N|N";
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Clears the previous results, rebuilds the columns and attaches the search handlers
        /// before showing the window. mSearchBox_Closed detaches them so they do not pile up over
        /// repeated searches.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            SearchColumnGenerator();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Detaches the search handlers and hides the window, which is reused for the next search.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Hide();
        }

        /// <summary>
        /// When a search finishes on a valid focused row, that row's client code becomes the offset
        /// account. The window is hidden either way.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.TableView.FocusedRowHandle))
                    {
                        var pSchArry = mSearchBox.GridControl.SelectedItem as getSearchData;
                        cTxtDivDrAcc.Text = pSchArry.CCLIENTCODE;
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Each radio button starts a new account search. The button's text is the filter, and the
        /// condition keeps codes starting "Fa" that are not Cash or Bank Accounts.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lbClientCheck = false;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();

                lcSubmainstring = "and Substr(Ldfibs.code, 1,2)='Fa' and trim(Ldfibs.fibstype)!='Cash' and trim(Ldfibs.fibstype)!='Bank Accounts' ";

                if (lcFilter.Equals("All"))
                    lcFilter = string.Empty;
                else if (!lcFilter.Equals("0-9"))
                {
                    lcFilter += "%";
                }

                // A new client is created per search, and the completed handler detaches itself
                // from the one in loData.
                loData = ServiceFactory.CreateDayToDayClient();
                loData.GetsearchClientCompleted += new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, lcFilter, "", lcSubmainstring);
            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the results when there are rows. With no rows or a failed reply it warns and
        /// clears the offset account. Either way it re-enables the account box that the lost-focus
        /// check disabled.
        /// </summary>
        void loData_GetsearchClientCompleted(object sender, GetsearchClientCompletedEventArgs e)
        {
            loData.GetsearchClientCompleted -= new System.EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted); 
            try
            {
                _Searchcl = new List<getSearchData>();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Searchcl))
                {
                    if (_Searchcl.Count > 0)
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        if (!lbClientCheck)
                            mSearchBox.ItemsSource = _Searchcl;
                    }
                    else
                    {
                        MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                        cTxtDivDrAcc.Clear();
                    }
                }
                else
                {
                    MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                    cTxtDivDrAcc.Clear();
                }
                cTxtDivDrAcc.IsEnabled = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtDivDrAcc.IsEnabled = true;
            }
        }

        private void cTxtDivDrAcc_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            Searchrecord();
        }

        /// <summary>
        /// Checks a typed offset account by searching with an owner code condition. Single quotes
        /// are doubled, so "O'N" is sent as "O''N". The box stays disabled until the reply handler
        /// re-enables it.
        /// </summary>
        private void ctxtDivDrAcc_LostFocus(object sender, System.Windows.RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(cTxtDivDrAcc.Text))
            {
                lbClientCheck = false;
                loData = ServiceFactory.CreateDayToDayClient();
                lcSubmainstring = " and ldfibs.oOwncode='" + cTxtDivDrAcc.Text.Replace("'", "''") + "' and Substr(Ldfibs.code, 1,2)='Fa' and trim(Ldfibs.fibstype)!='Cash' and trim(Ldfibs.fibstype)!='Bank Accounts' ";
                cTxtDivDrAcc.IsEnabled = false;
                loData.GetsearchClientCompleted += new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, "", "", lcSubmainstring);
            }
        }
        #endregion


        /// <summary>
        /// Copies the four narration lines of the selected narration code. A narration must be
        /// selected, because the cast result is used directly.
        /// </summary>
        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            getNarrationmaster lstNarration = ccboNarrationcode.SelectedItem as getNarrationmaster;
            ctxtNarrat1.Text = lstNarration.NARRATION1;
            ctxtNarrat2.Text = lstNarration.NARRATION2;
            ctxtNarrat3.Text = lstNarration.NARRATION3;
            ctxtNarrat4.Text = lstNarration.NARRATION4;
        }

        /// <summary>
        /// Same copy as the key handler, run whenever another narration code is chosen.
        /// </summary>
        private void ccboNarrationcode_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            getNarrationmaster lstNarration = ccboNarrationcode.SelectedItem as getNarrationmaster;
            ctxtNarrat1.Text = lstNarration.NARRATION1;
            ctxtNarrat2.Text = lstNarration.NARRATION2;
            ctxtNarrat3.Text = lstNarration.NARRATION3;
            ctxtNarrat4.Text = lstNarration.NARRATION4;
        }

        #region Dispose
        /// <summary>
        /// Tears the screen down. It aborts each service client still held and detaches its
        /// handlers, disposes the dialogs and uploaders, and empties grids, layouts and lists.
        /// Finally it drops the header template resource and the content. Named elements are set to
        /// null, so the screen cannot be shown again afterwards.
        /// </summary>
        public void Dispose()
        {
            // Clients are aborted before their handlers are detached and before the controls those
            // handlers update are nulled.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (lowebsrv != null)
            {
                lowebsrv.Abort();
                lowebsrv.GetChequeDishonourDetCompleted -= new System.EventHandler<GetChequeDishonourDetCompletedEventArgs>(lowebsrv_GetChequeDishonourDetCompleted);
                lowebsrv.getChequeDishonourDosFileCompleted -= new System.EventHandler<getChequeDishonourDosFileCompletedEventArgs>(lowebsrv_getChequeDishonourDosFileCompleted);
                lowebsrv.GetVarMarginDetailsCompleted -= new System.EventHandler<GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted);
                lowebsrv.GetVarMarginDetailsCompleted -= new System.EventHandler<GetVarMarginDetailsCompletedEventArgs>(lowebsrv_GetVarMarginDetailsCompleted1);
                lowebsrv.GetChequeDishonourDetCompleted -= new System.EventHandler<GetChequeDishonourDetCompletedEventArgs>(lowebsrv_GetChequeDishonourDetCompleted1);
                lowebsrv = null;
            }
            if (loutil != null)
            {
                loutil.Abort();
                loutil.GetManualSpanJVDetCompleted -= loutil_GetManualSpanJVDetCompleted;
                loutil.GetClientPldgeDetailsCompleted -= loutil_GetClientPldgeDetailsCompleted;
                loutil.FOGetExchListCompleted -= loutil_FOGetExchListCompleted;
                loutil = null;
            }
            if (loData != null)
            {
                loData.Abort();
                loData.GetsearchClientCompleted -= new EventHandler<GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData = null;
            }

            // Detaches the XAML-wired handlers of the end date, output combo and exchange combo.
            dtTodate.Validate -= dtTodate_LostFocus;
            this.cboOutPut.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.cboOutPut_SelectedIndexChanged);
            this.cbcExchange.KeyDown -= new System.Windows.Input.KeyEventHandler(this.ComboBoxKeyEvent);

            if (oUpload != null) { oUpload.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted); oUpload.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError); }

            // The null assignment after each Dispose runs on every path, not only when the object
            // existed.
            if (gcSMS != null) gcSMS.Dispose(); gcSMS = null;
            if (oUpload != null) oUpload.Dispose(); oUpload = null;
            if (dxBillPrint != null) dxBillPrint.Dispose(); dxBillPrint = null;

            // Only the last extra exchange grid is cleared here. The earlier ones are released
            // with the tab control's items below.
            if (mGridControl != null)
            {
                mGridControl.DataContext = null;
                mGridControl.TotalSummary.Clear();
                mGridControl.GroupSummary.Clear();
                mGridControl.ItemsSource = null;
                mGridControl.Columns.Clear();
                mGridControl.View = null;
            }
            mGridControl = null;

            if (dtTab != null) dtTab.Content = null;
            dtTab = null;

            if (dGrid != null)
            {
                dGrid.DataContext = null;
                dGrid.TotalSummary.Clear();
                dGrid.GroupSummary.Clear();
                dGrid.ItemsSource = null;
                dGrid.Columns.Clear();
                dGrid.View = null;
            }
            dGrid = null;

            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;

            if (objUploader != null) objUploader.Dispose(); objUploader = null;

            lstSpanPenaltyMasters = null;
            
            // Each layout group loses its children and header before its field is nulled.
            lytGrp1.Children.Clear(); lytGrp1.Header = null; lytGrp1 = null;
            lytGrp2.Children.Clear(); lytGrp2.Header = null; lytGrp2 = null;
            lytPrint.Children.Clear(); lytPrint.Header = null; lytPrint = null;
            lytGrp3.Children.Clear(); lytGrp3.Header = null; lytGrp3 = null;
            lgmain.Children.Clear(); lgmain.Header = null; lgmain = null;

            lblNoOfCopies.Label = null; lblNoOfCopies.Content = null; lblNoOfCopies = null;
            lblFilename.Label = null; lblFilename.Content = null; lblFilename = null;
            lblOutPut.Label = null; lblOutPut.Content = null; lblOutPut = null;
            lyendate.Label = null; lyendate.Content = null; lyendate = null;
            lymtdate.Label = null; lymtdate.Content = null; lymtdate = null;
            lystdate.Label = null; lystdate.Content = null; lystdate = null;
            lyExchange.Label = null; lyExchange.Content = null; lyExchange = null;

            if (ChkDishonourFile != null) ChkDishonourFile.Content = null; ChkDishonourFile = null;
            if (tbItmPage != null) tbItmPage.Content = null;
            tbItmPage = null;
            // Removing all tab items also drops the extra exchange grids held in them.
            if (TabCtrl != null) TabCtrl.Items.Clear();
            TabCtrl = null;
            prgrBar = null;
            navCrudOK = null;
            spnCopies = null;
            BtnBasic = null;
            
            dtTodate = null;
            dtMarketdate = null;
            dtFromdate = null;

            ctxtFilename.Text = null; 
            ctxtFilename.Mask = null;
            ctxtFilename.EditValue = null;
            ctxtFilename = null;

            if (cboOutPut != null)
            {
                cboOutPut.DataContext = null;
                cboOutPut.ItemsSource = null;
                cboOutPut.DisplayMember = null;
                cboOutPut.ValueMember = null;
            }
            cboOutPut = null;

            // The main grid loses its data and summaries first, and then its view field and the
            // grid field are nulled.
            if (grdChequeDishonour != null)
            {
                grdChequeDishonour.DataContext = null;
                grdChequeDishonour.TotalSummary.Clear();
                grdChequeDishonour.GroupSummary.Clear();
                grdChequeDishonour.ItemsSource = null;
                grdChequeDishonour.Columns.Clear();
            }
            grVwChequedishonour = null;
            grdChequeDishonour = null;


            if (cbcExchange != null)
            {
                cbcExchange.ItemTemplate = null;
                cbcExchange.StyleSettings = null;
                cbcExchange.DataContext = null;
                cbcExchange.ItemsSource = null;
                cbcExchange.DisplayMember = null;
                cbcExchange.ValueMember = null;
            }
            cbcExchange = null;

            mainlayout.DataContext = null;
            mainlayout.Children.Clear();
            mainlayout = null;

            #region Clears OptionUserLogging
            // Clears every string field used for logging, column lists and report headers.
            lcOperation = null; lcExchange = null; lcExportFile = null; lcMenuName = null; lcMainMenu = null; RunDateTime = null; FileName = null; lcColumnSummary = null; lcColumnVisible = null; lcColumnWidth = null; lcDataType = null; lcFieldName = null; lcFieldHeader = null;
            lcColorStyle = null; lcFieldname = null; lcSheetName = null; lcExcelFilename = null; sRepHdr = null; _Title = null; _OptionName = null; _flag = null; lcReportCode = null; tcOutputFileName = null;
            #endregion

            #region Dispose
            // Each list is emptied before its field is nulled.
            if (_lstChequeDish != null) _lstChequeDish.Clear(); _lstChequeDish = null;
            if (_lstVarMargin != null) _lstVarMargin.Clear(); _lstVarMargin = null;
            if (_lstSpanPenalty != null) _lstSpanPenalty.Clear(); _lstSpanPenalty = null;
            if (ListGrid != null) ListGrid.Clear(); ListGrid = null;
            if (ListsheetNames != null) ListsheetNames.Clear(); ListsheetNames = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (_listselected != null) _listselected.Clear(); _listselected = null;
            if (lstExch != null) lstExch.Clear(); lstExch = null;
            if (_lcSortedList != null) _lcSortedList.Clear(); _lcSortedList = null;
            if (Ecode != null) Ecode.Clear(); Ecode = null;
            if (listExch != null) listExch.Clear(); listExch = null;
            if (mContainer != null) mContainer.Clear(); mContainer = null;
            if (lstClientDet != null) lstClientDet.Clear(); lstClientDet = null;
            if (lstExchange != null) lstExchange.Clear(); lstExchange = null;
            if (_ExchSpanMar != null) _ExchSpanMar.Clear(); _ExchSpanMar = null;
            #endregion

            // Clears the header template used for the Nselect column and detaches the whole visual
            // tree from this control.
            this.Resources["gridHeaderTemplate"] = null;
            this.Content = null;
        }
        #endregion
    }
}
