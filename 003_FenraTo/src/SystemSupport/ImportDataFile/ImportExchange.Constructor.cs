/*
 * Sets up one shared import/export screen from an option code passed to the constructor. The code
 * is stored in OptionName, and two codes switch the control into tab mode before the XAML is
 * built. After InitializeComponent, a single if/else-if chain picks the branch for that code. Each
 * branch shows, hides, relabels and reorders grid columns, toggles toolbar buttons, fills combo
 * sources and attaches event handlers; some also call CheckTradeRole or FillGrid, or start an
 * asynchronous service call. Every code, including one that matches no branch, then gets the
 * transaction date, CrudNavigation, ShortCutBind and a final check that may set the main tab
 * header to "Details".
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Linq;
using Microsoft.Win32;
using DevExpress.Xpf.Grid;
using System.Data;
using AppControls;
using DevExpress.Xpf.Printing;
using System.Globalization;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ImportProxy;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.SystemSupportProxy;
using Model;
using DevExpress.Xpf.LayoutControl;
using FenraTo.MISReportProxy;
using DevExpress.Xpf.RichEdit;
using FenraTo.SystemSupport.TransactionUpload;
namespace FenraTo.SystemSupport.ImportDataFile
{
    public partial class ImportExchange : BaseControl
    {
        #region Variable Declaration

        /// <summary>
        /// List of PledgeeDetails; the constructor never adds to it, so it starts empty.
        /// </summary>
        List<PledgeeDetails> _PledgeeDetails = new List<PledgeeDetails>();   
        /// <summary>
        /// The service client fields from here down stay null until created; in this constructor
        /// only mOptionHistory is created, and only in the brImpindfile2538/brImpindfile2539
        /// branch.
        /// </summary>
        private DayToDayServiceClient loData = null;
        private SystemSupportServiceClient mClient = null;
        private QuanevoDataServiceClient objQuanevo = null;
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Has two uses depending on the branch: as depository rows (TrType "CDSL"/"NSDL") bound to
        /// grdImportExchange, or as ordering choices (CORDERBY) bound to ccboOrderby.
        /// </summary>
        private List<ExchSpanMarginSC> _ExchSpanMar = new List<ExchSpanMarginSC>();
        private MasterServiceClient mClientDt = null;
        private ImportServiceClient loWebSrv = null;
        private MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// Starts as an empty string; the constructor does not change it.
        /// </summary>
        string lcSpanInterestOnFile =string.Empty;
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Set first in the constructor and compared against literal codes in every branch, so it
        /// must hold the raw code exactly as passed.
        /// </summary>
        private string OptionName = String.Empty;
        private string _Title = String.Empty;
        private string tcMainstring = String.Empty;


        private List<getClientlisttable> _MainClientDeatails = new List<getClientlisttable>();
        /// <summary>
        /// The same LDSearchWindow instance is reused; its Closed and SearchDone handlers are
        /// attached only in the brexpindfl2367, brexpindfl2884 and brexpindfl2346 branches.
        /// </summary>
        private LDSearchWindow search = new LDSearchWindow();
        private List<tblFocloseTbl1SC> _Foclostab = new List<tblFocloseTbl1SC>();
        private List<GetCompanyListTbl> _Companylist = new List<GetCompanyListTbl>();
        private List<DpMasterSC> _DpmasterDetails = new List<DpMasterSC>();
        private List<ModdpreasonSC> _Dpperson = new List<ModdpreasonSC>();
        private List<ModSettleExchMast> _membercode = new List<ModSettleExchMast>();
        private List<GetSetupParameters> _Setuppar = new List<GetSetupParameters>();
        private List<ModOrderDetailSC> _OrderUpd = new List<ModOrderDetailSC>();
        /// <summary>
        /// Items for cboFileType: "Exchange"/"AMFI" for brImpindfile2338 and "CDSL"/"NSDL" for
        /// brImpindfile2341, bound sorted by TrType.
        /// </summary>
        private List<GetTransactionType> FileType = new List<GetTransactionType>();
        /// <summary>
        /// Settlement-number formats for cboSettleFormat, filled only in the brImpindfile2341
        /// branch and bound sorted by Year.
        /// </summary>
        private List<tblYear> SettleType = new List<tblYear>();
        private List<getExchangemaster> listExchange = new List<getExchangemaster>();
        /// <summary>
        /// Stays 0 unless the option is brexpindfl2884, which sets it to 3.
        /// </summary>
        int Flagserach = 0;
        /// <summary>
        /// Stays null after construction; no branch here assigns it.
        /// </summary>
        private List<SampleFiles>
            loSampleFiles = null;
        private List<Booktype> _BookType = new List<Booktype>();
           
        private Uploader objUploader = null;
        List<ModDematCDSLTab1> _DematCDSLTab = new List<ModDematCDSLTab1>();
        List<ModDematNSDLTab1> _DematNSDLTab = new List<ModDematNSDLTab1>();
        /// <summary>
        /// grid1, grid2, dgv1, dgv2, dxTab and tabItemDNSDL are created here, but the
        /// brexpindfl2346 branch replaces them with fresh instances before adding the tabs to
        /// tabDemat.
        /// </summary>
        GridControl grid1 = new GridControl();
        GridControl grid2 = new GridControl();
        EvraNex dgv1 = new EvraNex();
        EvraNex dgv2 = new EvraNex();
        DevExpress.Xpf.Core.DXTabItem dxTab = new DevExpress.Xpf.Core.DXTabItem();
        /// <summary>
        /// The constructor does not add dxExposure to any tab control.
        /// </summary>
        DevExpress.Xpf.Core.DXTabItem dxExposure = new DevExpress.Xpf.Core.DXTabItem();
        DevExpress.Xpf.Core.DXTabItem tabItemDNSDL = new DevExpress.Xpf.Core.DXTabItem();
        private SearchBox grdColumnGenerate = new SearchBox();
        private AutoTransUpload objAutoTrade = null;
        DevExpress.Xpf.Grid.LookUp.LookUpEditSettings _BookCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();

        List<Booktype> _loBooktype = new List<Booktype>();
        DevExpress.Xpf.Grid.LookUp.LookUpEdit mLookUpEdit = null;
        /// <summary>
        /// Rows for cbMethodType: Str1 is the text shown and Str2 the value returned ("1", "2",
        /// "3"); bryearend644 and brexpindfl2884 each create a new list.
        /// </summary>
        private List<tblld> lstMethodType = new List<tblld>();
        private string fileName = string.Empty;
        /// <summary>
        /// Starts at 0; the constructor does not change it.
        /// </summary>
        private int rowhandle = 0;
        
        #endregion

        /// <summary>
        /// Constructer
        /// </summary>
        #region Constructor

        public ImportExchange(String OptionType)
        {
            // OptionType and OptionName hold the same value from here on, so branches that test
            // the parameter and branches that test the field agree.
            OptionName = OptionType;
            // These two checks run before InitializeComponent and set only base-class members
            // (ActAsTabControl, TabHeader), because the XAML-named elements do not exist yet.
            if (OptionType == "brexpindfl2367")
            {
                ActAsTabControl = true;
                TabHeader = "Close Out";
            }
            if (OptionType == "brImpindfile2735")
            {
                ActAsTabControl = true;
                TabHeader = "FO Delivery";
            }
            // Creates and assigns every XAML-named control (btnbasic, grid columns, tabs, combos);
            // every line below uses them, and moving any of them above this call would throw
            // NullReferenceException.
            InitializeComponent();
            // Makes btnbasic the active toolbar for the base control.
            _CurrActionControl = btnbasic;
            // Only bryearend650 gets an Ok button, with Import and Save hidden; every other code
            // has Ok hidden.
            if (OptionName == "bryearend650")
            {
                btnbasic.ShowImport = false;
                btnbasic.ShowSave = false; 
                btnbasic.ShowOk = true;
            }
            else
                btnbasic.ShowOk = false;
            // Three codes share one setup: the close-out export tab is collapsed, Load is
            // disabled, and the grid is cut down to the book and file columns.
            if (OptionName == "brImpindfile2331" || OptionName == "brexpindfl2361" || OptionName == "bryearend650")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                btnbasic.EnableButton(ButtonType.Load, false);
                if (OptionName == "brexpindfl2361")
                {
                   // brexpindfl2361 relabels the file column and checks trade rights; the other
                   // two codes start from "Exchange Obligation File".
                   gcMargineFile.Header = "Mutual Trade Comparision";

                   CheckTradeRole();
                }
                else
                {
                    
                    gcMargineFile.Header = "Exchange Obligation File";
                }
                // Chained assignment is evaluated right to left, so all seven columns end up with
                // Visible = false.
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                // The result column is widened to fill the space left by the hidden columns.
                gcResult.Width = 350;
                if (OptionName == "brImpindfile2331")
                {
                    // brImpindfile2331 adds sample-file and DOBG-file columns and a second
                    // obligation-file column. Its header "Exchange Obligation File - 1" replaces
                    // the one set just above.
                    gcSampleFile.Visible = true;
                    gcOmnesysFile.Visible = true;
                    gcOmnesysFile.VisibleIndex = 5;
                    gcOmnesysFile.Header = "DOBG File";
                    gcMargineFile.Header = "Exchange Obligation File - 1";
                    gcMargineFile_1.Visible = true;
                    // Only brImpindfile2331, brImpindfile2332 and brImpindfile2858 attach the
                    // RowDoubleClick handler.
                    tblImportExchange.RowDoubleClick += new RowDoubleClickEventHandler(tblImportExchange_RowDoubleClick);
                }
                if (OptionName == "bryearend650")
                {
                    // bryearend650 enables Ok and swaps the row selector and file column for the
                    // year-end pair, with SelectRowYear first and gcPrevYearSettle at position 4.
                    btnbasic.EnableButton(ButtonType.Ok, true);
                    gcMargineFile.Visible = SelectRow.Visible = false;
                    gcPrevYearSettle.Visible = SelectRowYear.Visible = true;
                    SelectRowYear.VisibleIndex = 0;
                    gcPrevYearSettle.VisibleIndex = 4;

                    CheckTradeRole();
                }
                
            }
            else if (OptionName == "brImpindfile2332")
            {
                // The main tab is shown and titled for STT; the column trimming is the same as in
                // the shared block above.
                tabExportCloseout.Visibility = Visibility.Collapsed;
                TabItemDematMain.Visibility = Visibility.Visible;
                TabItemDematMain.Header = "Exchange STT";
                gcMargineFile.Header = "Exchange STT File";
                btnbasic.EnableButton(ButtonType.Load, false);
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                gcResult.Width = 350;
                // Sets ReportCode on tblImportExchange for this option; brImpindfile2333 and
                // brImpindfile2866 set a different code further down.
                tblImportExchange.ReportCode = "767";
                tblImportExchange.RowDoubleClick += new RowDoubleClickEventHandler(tblImportExchange_RowDoubleClick);
            }
            else if (OptionName == "brImpindfile2858")
            {
                // Same shape as the STT branch, plus a sample-file column and a trade-role check
                // before the row handler is attached.
                gcSampleFile.Visible = true;
                tabExportCloseout.Visibility = Visibility.Collapsed;
                TabItemDematMain.Visibility = Visibility.Visible;
                TabItemDematMain.Header = "Exchange Stamp";
                gcMargineFile.Header = "Exchange Stamp File";
                btnbasic.EnableButton(ButtonType.Load, false);
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                gcResult.Width = 350;
                CheckTradeRole();
                tblImportExchange.RowDoubleClick += new RowDoubleClickEventHandler(tblImportExchange_RowDoubleClick);
            }
            else if (OptionName == "brImpindfile2735")
            {
                // brImpindfile2735 has no Save. It wires the BookCombo default button and shows
                // the trade-upload layout and transfer columns (book, book type, settlement,
                // member code), while hiding the scrip and file columns.
                btnbasic.ShowSave = false;
                BookCombo.DefaultButtonClick += new System.Windows.RoutedEventHandler(BookCombo_DefaultButtonClick);
                TabItemDematMain.Visibility = Visibility.Visible;
                tabExportCloseout.Visibility = Visibility.Visible;
                lyTradeUpload.Visibility = Visibility.Visible;
                gcSampleFile.Visible=true;
                gcTrfExchBook.Visible = gcTrfBookType.Visible = gcTrfSettlementNo.Visible = colMemberCode.Visible=true;
                gcScripName.Visible = false;
                gcScripCode.Visible = gcSepratorFile.Visible = gcMargineFile.Visible = false;
                CheckTradeRole();
            }
            else if (OptionName == "brexpindfl2367")
            {
                // brexpindfl2367 is export-only: Import, Save and several columns are hidden,
                // Export is shown, and the ignore-brokerage column is placed right after the
                // separator column, at positions 4 and 5.
                TabItemDematMain.Visibility = Visibility.Visible;//for demat & depository combo
                tabExportCloseout.Visibility = Visibility.Visible;
                lyTradeUpload.Visibility = Visibility.Visible;
                gcIgnoreBrokerage.Visible = true;
                gcSepratorFile.VisibleIndex = 4;
                gcIgnoreBrokerage.VisibleIndex = 5;
                gcMargineFile.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible=btnbasic.ShowImport = btnbasic.ShowSave = false;
                btnbasic.ShowExport = true;
                // Handlers go on the shared search window; they are attached once per
                // construction, so building a new control attaches them again to that control's
                // own window.
                search.Closed += new System.EventHandler(search_Closed);
                search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
                CheckTradeRole();
            }
            else if (OptionName == "brImpindfile2337" || OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539")
            {
                // Only brImpindfile2337 shows the main tab and the only-cash column;
                // brImpindfile2538 and brImpindfile2539 continue from the common setup below.
                if (OptionName == "brImpindfile2337")
                {
                    TabItemDematMain.Visibility = Visibility.Visible;
                    gcOnlyCash.Visible = true;
                }
                tabExportCloseout.Visibility = Visibility.Collapsed;
                gcApprovedScrip.Visible = true;
                gcMargineFile.Header = "Illiquid Scrips File";
                // Besides the usual columns, book type and settlement number are hidden, leaving
                // the book, approval and file columns that are positioned next.
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                btnbasic.EnableButton(ButtonType.Load, false);
                btnbasic.ShowSave = false;
                gcResult.Width = 350;
                // Sets the column order: select row at 1, book at 2, approved scrip at 3, only
                // cash at 4, collateral scrip at 5, file at 6 and result at 7.
                gcExchBook.VisibleIndex = 2;
                SelectRow.VisibleIndex = 1;
                gcApprovedScrip.VisibleIndex = 3;
                gcOnlyCash.VisibleIndex = 4;
                gcCollScrip.VisibleIndex = 5;
                gcMargineFile.VisibleIndex = 6;
                gcResult.VisibleIndex = 7;
                // The date label is set to "Data Download Date" here; brImpindfile2538 and
                // brImpindfile2539 overwrite it just below.
                layoutItem1.Label = "Data Download Date";
                lytmargin.Visibility = Visibility.Collapsed;
                #region Folio Wise IN cm
                if (OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539")
                {
                    // The pool option keeps the date field and names its file column "Pool
                    // Transaction File". The beneficiary option collapses the date field and uses
                    // "Beneficiary Transaction File".
                    layoutItem1.Label = "Transaction Date";
                    if (OptionName == "brImpindfile2539") gcMargineFile.Header = "Pool Transaction File";
                    else { gcMargineFile.Header = "Beneficiary Transaction File"; layoutItem1.Visibility = Visibility.Collapsed; }
                    gcSampleFile.Visible = true;
                    gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                    gcApprovedScrip.Visible =false;
                    gcExchBook.Header = "Depository";
                    // Two fixed rows, one per depository, become the grid's data. gcExchBook is
                    // rebound to TrType and renamed "Depository", so each row shows CDSL or NSDL
                    // in that column.
                    _ExchSpanMar.Add(new ExchSpanMarginSC { TrType = "CDSL"});
                    _ExchSpanMar.Add(new ExchSpanMarginSC { TrType = "NSDL" });
                    gcExchBook.FieldName = "TrType";
                    grdImportExchange.ItemsSource = _ExchSpanMar;
                    // The completion handler is attached before the async call starts, so the
                    // result event cannot arrive with no listener.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.getExchfilenameCompleted += new EventHandler<FenraTo.AddonProxy.getExchfilenameCompletedEventArgs>(mOptionHistory_getExchfilenameCompleted);
                    // The third argument comes from the header set above with " File" removed,
                    // e.g. "Pool Transaction File" becomes "Pool Transaction". Changing the header
                    // text therefore changes what is sent to getExchfilenameAsync.
                    mOptionHistory.getExchfilenameAsync("", DateTime.Now, gcMargineFile.Header.ToString().Replace(" File", ""), "", "", "", 0, null);
                }
                #endregion
                // Only brImpindfile2337 shows the collateral-scrip column and calls FillGrid; the
                // pool and beneficiary options use the two-row list built above as grid data.
                if (OptionName == "brImpindfile2337")
                {
                    gcCollScrip.Visible = true;
                    FillGrid();
                }
            }
            else if (OptionName == "brImpindfile2333" || OptionName == "brImpindfile2866")
            {
                // brImpindfile2333 and brImpindfile2866 share the Var Margin tab, the exchange-cut
                // column and the download-date label.
                tabExportCloseout.Visibility = Visibility.Collapsed;
                TabItemDematMain.Visibility = Visibility.Visible;
                TabItemDematMain.Header = "Var Margin";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                layoutItem1.Label = "Data Download Date";
                gcMargineFile.Header = "Var Margin File";
                gcExchcut.Visible = true;
                // The haircut and scrip-class columns appear only for brImpindfile2333;
                // brImpindfile2866 relabels the exchange-cut column as the provisional file and
                // hides Save.
                if (OptionName != "brImpindfile2866")
                {
                    gcNiftyScrip.Visible =
                gcValFact.Visible = gcMutualfundHc.Visible =
                gcT2TScrips.Visible = gcApprovedhaircut.Visible = true;
                }
                if (OptionName == "brImpindfile2866")
                {
                    gcExchcut.Header = "Provisional File";
                    btnbasic.ShowSave = false;
                }
                // Only brImpindfile2333 disables Load and checks trade rights.
                if (OptionName == "brImpindfile2333")
                {
                    btnbasic.EnableButton(ButtonType.Load, false);
                    CheckTradeRole();
                }
                // Both Var Margin options share this ReportCode.
                this.tblImportExchange.ReportCode = "543";
            }
            #region For Exposer & Leading

            else if (OptionName == "brImpindfile2338" || OptionName == "brImpindfile2442")
            {
                // brImpindfile2338 fills cboFileType with "Exchange" and "AMFI"; sorting by TrType
                // lists "AMFI" first.
                if (OptionName == "brImpindfile2338")
                {
                     TabItemDematMain.Visibility = Visibility.Visible;
                    FileType.Add(new GetTransactionType() { TrType = "Exchange" });
                    FileType.Add(new GetTransactionType() { TrType = "AMFI" });
                   
                    cboFileType.DisplayMember = "TrType";
                    cboFileType.ValueMember = "TrType";
                    cboSettleFormat.AutoComplete = true;
                    cboSettleFormat.ImmediatePopup = true;
                    cboFileType.ItemsSource = FileType.OrderBy(x => x.TrType).Distinct().ToList();
                    gcFileType.Visible = true;
                }
                // Steps shared by brImpindfile2338 and brImpindfile2442: NAV headers, trimmed
                // columns, Load disabled, Save hidden, then FillGrid.
                tabExportCloseout.Visibility = Visibility.Collapsed;
                gcApprovedScrip.Visible = false;
                gcMargineFile.Header = "NAV Details File";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                gcResult.Width = 350;
                TabItemDematMain.Visibility = Visibility.Visible;
                TabItemDematMain.Header = "NAV Details";
                lytmargin.Visibility = Visibility.Collapsed;
                btnbasic.EnableButton(ButtonType.Load, false);
                btnbasic.ShowSave = false;
                FillGrid();
                // For brImpindfile2442, FillGrid has already run with the NAV setup before
                // ExposureGridGenerator runs and the file header changes to "Exposure Margin
                // File". brImpindfile2338 instead hides the date field.
                if (OptionName == "brImpindfile2442")
                {
                    gcSampleFile.Visible = true;
                    layoutItem1.Visibility = Visibility.Visible;
                    ExposureGridGenerator();
                    gcMargineFile.Header = "Exposure Margin File";

                }
                else layoutItem1.Visibility = Visibility.Collapsed;
            }
            #endregion
            else if (OptionName == "brImpindfile2341")
            {
                if (OptionName == "brImpindfile2341")
                {
                    TabItemDematMain.Visibility = Visibility.Visible;
                }
                tabExportCloseout.Visibility = Visibility.Collapsed;
                gcApprovedScrip.Visible = false;
                gcMargineFile.Header = "Settlement Master File";
                // The mutual-fund column is reused here under the header "Mutual Fund", next to
                // the file type and settle format columns.
                gcMutualfundHc.Header = "Mutual Fund";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                gcFileType.Visible = gcMutualfundHc.Visible = true;
                gcSettleFormat.Visible=true; 
                // Sets the column order: book 1, file 2, mutual fund 3, file type 4, settle format
                // 5, result 6.
                gcExchBook.VisibleIndex = 1;
                gcMargineFile.VisibleIndex = 2;
                gcMutualfundHc.VisibleIndex = 3;
                gcFileType.VisibleIndex = 4;
                gcSettleFormat.VisibleIndex = 5;
                gcResult.VisibleIndex = 6;
                gcResult.Width = 350;
                gcSampleFile.Visible = true;
                layoutItem1.Visibility = Visibility.Collapsed;
                lytmargin.Visibility = Visibility.Collapsed;
                btnbasic.EnableButton(ButtonType.Load, false);
                // cboFileType offers "CDSL" and "NSDL", bound in TrType order.
                FileType.Add(new GetTransactionType() { TrType = "CDSL" });
                FileType.Add(new GetTransactionType() { TrType = "NSDL" });
                cboFileType.DisplayMember = "TrType";
                cboFileType.ValueMember = "TrType";
                cboSettleFormat.AutoComplete = true;
                cboSettleFormat.ImmediatePopup = true;
                cboFileType.ItemsSource = FileType.OrderBy(x => x.TrType).Distinct().ToList();
                // Sorted by Year, the combo lists "Financial Year", "Only Settlement #", then
                // "YYYY Format", not the order in which they are added.
                SettleType.Add(new tblYear() { Year = "Only Settlement #" });
                SettleType.Add(new tblYear() { Year = "Financial Year" });
                SettleType.Add(new tblYear() { Year = "YYYY Format" });
                cboSettleFormat.DisplayMember = "Year";
                cboSettleFormat.ValueMember = "Year";
                cboSettleFormat.ItemsSource = SettleType.OrderBy(x => x.Year).Distinct().ToList();

                cboSettleFormat.AutoComplete = true;
                cboSettleFormat.ImmediatePopup = true;
                btnbasic.ShowSave = false;
                // FillGrid runs after every column and combo is configured, and the trade-role
                // check follows it.
                FillGrid();
                CheckTradeRole();
            }
            else if (OptionName == "braddonpart21786" || OptionName == "braddonpart22504" || OptionName == "brImpindfile2945")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                TabItemDematMain.Visibility = Visibility.Visible;
                gcSampleFile.Visible = true;
                // braddonpart21786 uses the product-code header; the other two start with the SIP
                // header, and brImpindfile2945 then replaces it with the CP code header and hides
                // the Omnesys column.
                if (OptionName == "braddonpart21786") TabItemDematMain.Header = "Product Code Details";
                else TabItemDematMain.Header = "SIP Code Details";
                gcMargineFile.Header = "Product Code Updation";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                gcOmnesysFile.Visible = true;
                gcOmnesysFile.VisibleIndex = 5;
                if (OptionName == "brImpindfile2945")
                {
                    TabItemDematMain.Header = "Update CP CODE";
                    gcOmnesysFile.Visible = false;
                    gcMargineFile.Header = "CP Code Updation";
                }
                gcResult.Width = 350;
                // Load is the action for these options: it is enabled while Import is disabled and
                // hidden.
                btnbasic.EnableButton(ButtonType.Load, true);
                btnbasic.EnableButton(ButtonType.Import, false);
                btnbasic.ShowImport = false;
            }
            else if (OptionName == "bryearend644")
            {
                // bryearend644 hides the file and scrip columns and shows the previous-year
                // settlement and internal-code columns, with the result column renamed "Remark" at
                // position 6.
                tabExportCloseout.Visibility = Visibility.Collapsed;
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = false;
                gcMargineFile.Visible = false;
                gcPrevYrLastSett.Visible = true;
                gcUseIntCode.Visible = true;
                gcResult.VisibleIndex = 6;
                gcResult.Header = "Remark";
                gcResult.Width = 300;
                btnbasic.EnableButton(ButtonType.Load, true);
                btnbasic.EnableButton(ButtonType.Import, false);
                btnbasic.ShowImport = false;
                lyMethodType.Visibility = Visibility.Visible;
                lyMethodType.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                lyMethodType.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                lstMethodType = new List<tblld>();
                // The method combo shows the text and returns Str2: "Global Outstanding" gives "1"
                // and "Actual Trade Method" gives "2".
                lstMethodType.Add(new tblld() { Str1 = "Global Outstanding", Str2 = "1" });
                lstMethodType.Add(new tblld() { Str1 = "Actual Trade Method", Str2 = "2" });
                cbMethodType.ItemsSource = lstMethodType;
                cbMethodType.DisplayMember = "Str1";
                cbMethodType.ValueMember = "Str2";
                // Further setup waits for the Loaded event, after the control is in the visual
                // tree.
                Loaded += new System.Windows.RoutedEventHandler(ImportExchange_Loaded);
            }
            else if (OptionName == "brexpindfl2884")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                // brexpindfl2884 shows the method, POA DP code and POA DP id fields together with
                // the main tab.
                lyMethodType.Visibility = lyPoaDpCode.Visibility = lyPoaDpId.Visibility = TabItemDematMain.Visibility = Visibility.Visible;
                lyMethodType.Label = "Pledge Type";
                lstMethodType = new List<tblld>();
                // The combo is relabelled "Pledge Type" and gives "1" for Pledge, "2" for
                // Un-Pledge and "3" for Both; SelectedIndex 0 makes Pledge the default.
                lstMethodType.Add(new tblld() { Str1 = "Pledge", Str2 = "1" });
                lstMethodType.Add(new tblld() { Str1 = "Un-Pledge", Str2 = "2" });
                lstMethodType.Add(new tblld() { Str1 = "Both", Str2 = "3" });
                cbMethodType.ItemsSource = lstMethodType;
                cbMethodType.DisplayMember = "Str1";
                cbMethodType.ValueMember = "Str2";
                cbMethodType.SelectedIndex = 0;
                // The fixed margins place the date field and the three inputs on one row; the
                // negative left margin on lyMethodType pulls it back over the 200-unit offset
                // given to the date field.
                layoutItem1.Margin = new System.Windows.Thickness(200, 0, 0, 0);
                lyMethodType.Margin = new System.Windows.Thickness(-450, 13, 0, 0);
                lyPoaDpId.Margin = new System.Windows.Thickness(0, 13, 0, 0);
                lyPoaDpCode.Margin = new System.Windows.Thickness(0, 13, 0, 0);

                btnbasic.ShowImport = false;
                btnbasic.ShowExport = true;
                btnbasic.ShowClearData = true;
                TabItemDematMain.Header = "Poa Margin Pledge Request Details";
                // Some columns appear in both this hide list and the show list on the next line
                // (scrip code, CDSL settle, execution date, result, direct CDSL/NSDL, speed
                // upload). Because the show list runs second, those end up visible.
                gcSepratorFile.Visible = gcScripCode.Visible = gcScripName.Visible = gcClubCommISIN.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = gcMargineFile.Visible = gcDirCDSLNSDL.Visible = gcSpeedAutoupl.Visible = gcCDSLsettle.Visible = gcNSDLdpm.Visible = gcExcuDt.Visible = gcPhyBatch.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcResult.Visible = gcPrfxFormat.Visible = gcTrfReson.Visible = gcNineReson.Visible = gcCertifSub.Visible = false;
                gcEntireSeries.Visible = gcStartSeris.Visible = gcEndSeris.Visible = gcOrderby.Visible = gcStocHold.Visible = gcExchBook.Visible = gcBenAccTrf.Visible = gcCDSLsettle.Visible = gcExcuDt.Visible = gcResult.Visible = gcDirCDSLNSDL.Visible = gcSpeedAutoupl.Visible = gcScripCode.Visible = true;

                gcScripName.Visible = true;
                // Existing columns are relabelled for pledge data: client code and name become the
                // pledge DP id and name, and scrip code and name become the POA code and id.
                gcClientCode.Header = "Pledge DP Id";
                gcClientName.Header = "Pledge DP Name";
                gcScripCode.Header = "POA Code";
                gcScripName.Header = "POA ID";
                gcBenAccTrf.Header = "Encrypted File";
                gcCDSLsettle.Header = "Gross Level RRQ";
                // Sets the column order from 0 to 16, from the row selector through to the result
                // column.
                SelectRow.VisibleIndex = 0;
                gcExchBook.VisibleIndex = 1;
                gcEntireSeries.VisibleIndex = 2;
                gcStartSeris.Header = "Start PRF number";
                gcStartSeris.VisibleIndex = 3;
                gcEndSeris.Header = "End PRF number";
                gcEndSeris.VisibleIndex = 4;
                gcClientCode.VisibleIndex = 5;
                gcClientName.VisibleIndex = 6;
                gcScripCode.VisibleIndex = 7;
                gcScripName.VisibleIndex = 8;
                gcDirCDSLNSDL.VisibleIndex = 9;
                gcStocHold.VisibleIndex = 10;
                gcSpeedAutoupl.VisibleIndex = 11;
                gcBenAccTrf.VisibleIndex = 12;
                gcCDSLsettle.VisibleIndex = 13;
                gcOrderby.VisibleIndex = 14;
                gcExcuDt.VisibleIndex = 15;
                gcResult.VisibleIndex = 16;
                gcResult.Width = 200;
                // The previous-year settlement column is taken out of the grid's column collection
                // entirely rather than hidden.
                grdImportExchange.Columns.Remove(gcPrevYearSettle);
                btnbasic.ShowSave = false;
                btnbasic.ShowWhatsApp = true;
                // _ExchSpanMar supplies the two ordering choices for ccboOrderby; ToList binds a
                // separate list, so later additions to the field do not reach the combo.
                _ExchSpanMar.Add(new ExchSpanMarginSC { CORDERBY = "Scripwise-Clientwise" });
                _ExchSpanMar.Add(new ExchSpanMarginSC { CORDERBY = "Clientwise-Scripwise" });
                ccboOrderby.ItemsSource = _ExchSpanMar.ToList();
                // Flagserach is set to 3 for this option only.
                Flagserach = 3;
                search.Closed += new System.EventHandler(search_Closed);
                search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            }
            else if (OptionName == "brexpindfl2346")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                TabItemDematMain.Visibility = Visibility.Visible;
                btnbasic.ShowImport = false;
                btnbasic.ShowExport = true;
                // brexpindfl2346 builds a second tab strip at runtime: a "Demat Export" tab
                // holding grid1, whose columns come from DematGridColumnGenerator, and a "Demat
                // NSDL" tab holding grid2, which gets no generated columns here.
                dxTab = new DevExpress.Xpf.Core.DXTabItem { Header = "Demat Export" };
                grid1 = new GridControl() { HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch, VerticalAlignment = System.Windows.VerticalAlignment.Stretch };
                dgv1 = new EvraNex
                {
                    ShowTotalSummary = true,
                    ShowGroupPanel = false
                };
                // Each grid gets its own EvraNex view with a total summary and no group panel; the
                // view is assigned before column generation so the generator works on a grid that
                // already has its view.
                grid1.View = dgv1;
                DematGridColumnGenerator(grid1,"");
                dxTab.Content = grid1;
                grid2 = new GridControl()
                { HorizontalAlignment = System.Windows.HorizontalAlignment.Stretch, VerticalAlignment = System.Windows.VerticalAlignment.Stretch };
                dgv2 = new EvraNex
                {
                    ShowTotalSummary = true,ShowGroupPanel = false
                };
                tabItemDNSDL = new DevExpress.Xpf.Core.DXTabItem { Header = "Demat NSDL" };
                grid2.View = dgv2;
                tabDemat.Items.Add(dxTab);
                tabItemDNSDL.Content = grid2;
                tabDemat.Items.Add(tabItemDNSDL);
                // Both tabs are added before selecting index 0, so the Demat Export tab opens
                // first.
                tabDemat.SelectedIndex = 0;
                gcSepratorFile.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = gcMargineFile.Visible = false;
                // Shows the demat transfer settings columns, then places them from 0 to 26 below;
                // the client columns are relabelled as the DP code and name.
                gcEASIFormat.Visible = gcCertifSub.Visible = gcNineReson.Visible = gcTrfReson.Visible = gcPrfxFormat.Visible = gcPhyBatch.Visible = gcExcuDt.Visible = gcOrderby.Visible = gcNSDLdpm.Visible = gcCDSLsettle.Visible = gcBenAccTrf.Visible = gcSpeedAutoupl.Visible = gcStocHold.Visible = gcDirCDSLNSDL.Visible = gcClubCommISIN.Visible = gcEndSeris.Visible = gcStartSeris.Visible = gcEntireSeries.Visible = true;
                gcEncryFile.Visible = gcUCCcompulsory.Visible = true;
                gcClientCode.Header = "DP Code";
                gcClientName.Header = "DP Name";
                SelectRow.VisibleIndex = 0;
                gcExchBook.VisibleIndex = 1;
                gcBookType.VisibleIndex = 2;
                gcSettlementNo.VisibleIndex = 3;
                gcEntireSeries.VisibleIndex = 4;
                gcStartSeris.VisibleIndex = 5;
                gcEndSeris.VisibleIndex = 6;
                gcClientCode.VisibleIndex = 7;
                gcClientName.VisibleIndex = 8;
                gcClubCommISIN.VisibleIndex = 9;
                gcCertifSub.VisibleIndex = 10;
                gcDirCDSLNSDL.VisibleIndex = 11;
                gcStocHold.VisibleIndex = 12;
                gcSpeedAutoupl.VisibleIndex = 13;
                gcBenAccTrf.VisibleIndex = 14;
                gcCDSLsettle.VisibleIndex = 15;
                gcNSDLdpm.VisibleIndex = 16;
                gcOrderby.VisibleIndex = 17;
                gcExcuDt.VisibleIndex = 18;
                gcPhyBatch.VisibleIndex = 19;
                gcPrfxFormat.VisibleIndex = 20;
                gcEASIFormat.VisibleIndex = 21;
                gcEncryFile.VisibleIndex = 22;
                gcUCCcompulsory.VisibleIndex = 23;
                gcTrfReson.VisibleIndex = 24;
                gcNineReson.VisibleIndex = 25;
                gcResult.VisibleIndex = 26;
                gcResult.Width = 200;
                // As in the pledge option, the previous-year settlement column is removed, Save is
                // hidden and the two ordering choices feed ccboOrderby.
                grdImportExchange.Columns.Remove(gcPrevYearSettle);
                btnbasic.ShowSave = false;
                _ExchSpanMar.Add(new ExchSpanMarginSC { CORDERBY = "Scripwise-Clientwise" });
                _ExchSpanMar.Add(new ExchSpanMarginSC { CORDERBY = "Clientwise-Scripwise" });
                ccboOrderby.ItemsSource = _ExchSpanMar.ToList();
                search.Closed += new System.EventHandler(search_Closed);
                search.SearchDone += new LDSearchWindow.WorkDoneEventHandler(search_SearchDone);
            }
            else if (OptionName == "brAddonUtili1401")
            {
                TabItemDematMain.Visibility = Visibility.Visible;
                // brAddonUtili1401 hides the client, scrip, hierarchy, contract and trade-quantity
                // columns; a few names appear twice in the chain, and each is simply set to false
                // again.
                gcCcode.Visible =gcCname.Visible =grdFcode.Visible =grdSgroup.Visible =gBranchcode.Visible =
                grdcSubFamily.Visible =grdcDealercode.Visible =grdcTeamleader.Visible =grdcIntroducercode.Visible =
                grdcRelationshipcode.Visible =grScrippcode.Visible =grScripName.Visible =grProduct.Visible =
                grMultipl.Visible =grExch.Visible =grBooktyp.Visible =grSettl.Visible =
                dDDTOFTRAN.Visible =nstricprice.Visible =grOptiontyp.Visible =grInstyp.Visible =
                nBaseunit.Visible =grCUNITOFMEASUREMENT.Visible =grCUNITOFTRADING.Visible =grNTRADEABLELOT.Visible =
                grNPRICENUMERATOR.Visible =grNPRICEDENOMINATOR.Visible =grNGENERALNUMERATOR.Visible =grNGENERALDENOMINATOR.Visible =
                gDEXPIRYDATE.Visible =gCOPERATION.Visible =gNTRADINGMEMBEREXIST.Visible =gCFUTCLEARING.Visible =
                gCMEMBERSHIPCODE.Visible =gCOLDCLIENTID.Visible =gCTRADINGMEMBERCODE.Visible =gNPURCHQTY.Visible =
                gNPURCHVALUE.Visible =gNSALESQTY.Visible =gNSALESVALUE.Visible =gNNETQTY.Visible =
                gNNETVALUE.Visible =gNDELQUANTITY.Visible =gCSCRIPDOWNLOADCODE.Visible =gNTRADINGMEMBERCODE.Visible =
                gNHAVALARATE.Visible =gNMARKETRATE.Visible =grdFcode.Visible =
                grdSgroup.Visible =grdcSubFamily.Visible =grdcDealercode.Visible =grdcTeamleader.Visible =
                grdcIntroducercode.Visible =grdcRelationshipcode.Visible =grMultipl.Visible =nBaseunit.Visible =
                grCUNITOFMEASUREMENT.Visible =grCUNITOFTRADING.Visible =grNTRADEABLELOT.Visible =grNPRICENUMERATOR.Visible =
                grNPRICEDENOMINATOR.Visible =grNGENERALNUMERATOR.Visible =grNGENERALDENOMINATOR.Visible = false;

                // These columns are also removed from the column chooser, so users cannot bring
                // them back from there.
                gNDELQUANTITY.ShowInColumnChooser= grNGENERALDENOMINATOR.ShowInColumnChooser= grNGENERALNUMERATOR.ShowInColumnChooser=
                grNPRICEDENOMINATOR.ShowInColumnChooser= grNPRICENUMERATOR.ShowInColumnChooser= grNTRADEABLELOT.ShowInColumnChooser=
                grCUNITOFTRADING.ShowInColumnChooser= grCUNITOFMEASUREMENT.ShowInColumnChooser= nBaseunit.ShowInColumnChooser=
                grMultipl.ShowInColumnChooser= grdcRelationshipcode.ShowInColumnChooser= grdcIntroducercode.ShowInColumnChooser=
                grdcTeamleader.ShowInColumnChooser= grdcDealercode.ShowInColumnChooser= grdcSubFamily.ShowInColumnChooser=
                grdSgroup.ShowInColumnChooser= grdFcode.ShowInColumnChooser= false;

                // Only the order and trade number and time columns stay visible from that set, at
                // positions 1 to 4.
                grOrderTm.Visible = gcOrderNo.Visible = gcTradeNo.Visible = true;
                grTradeTm.Visible = true;
                gcOrderNo.VisibleIndex = 1;
                gcTradeNo.VisibleIndex = 2;
                grOrderTm.VisibleIndex = 3;
                grTradeTm.VisibleIndex = 4;

                TabCloseout1.Header = "Order Time";
                gcMargineFile.Header = "Order Time File";

                // The file-name column is made editable for this option only.
                gcMargineFile.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                gcResult.Width = 300;
                // The row selector, Save and Import are all hidden through one chained assignment.
                SelectRow.Visible = 
                btnbasic.ShowSave = btnbasic.ShowImport = false;
                TabItemDematMain.Header = "Settlement Details";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = false;
            }
            else if (OptionName == "brImportUtil2370")
            {
                gcMargineFile.Header = "Import Span File";
                // The chain includes btnbasic.ShowSave, so Save is hidden together with the
                // columns.
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = btnbasic.ShowSave = gcScripCode.Visible = false;
                gcScripName.Visible = false;
                gcResult.Width = 350;
                tabExportCloseout.Visibility = Visibility.Collapsed;
            }
            else if (OptionName == "braddonpart21637")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                // The header is assigned twice in this branch; the grid shows the later value,
                // "File Name".
                gcMargineFile.Header = "Terminal # Updation";
                // Book, book type, settlement and file columns are shown and the exchange-cut
                // column is hidden before the trade-role check.
                gcMargineFile.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcExchBook.Visible = true;
                gcSepratorFile.Visible = gcExchcut.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = false;
                gcScripName.Visible = false;
                gcMargineFile.Header = "File Name";
                btnbasic.ShowSave = false;
                CheckTradeRole();
            }
            else if (OptionType == "brImpindfile2342" || OptionType == "brImpindfile2668")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                btnbasic.EnableButton(ButtonType.Load, false);
                btnbasic.ShowSave = false;
                // Only brImpindfile2668 shows the member-code column; only brImpindfile2342 runs
                // CheckTradeRole.
                if (OptionName == "brImpindfile2668")
                {
                    colMemberCode.Visible = true;
                }
                gcMargineFile.Header = "Import File";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                // The execution-date column is reused as the "Data Download Date" column.
                gcExcuDt.Header = "Data Download Date";
                gcExcuDt.Visible = true;
                gcResult.Width = 350;
                // Sets the column order: select 0, book 1, book type 2, settlement 3, date 4, file
                // 5, member code 6, sample file 7.
                SelectRow.VisibleIndex = 0;
                gcExchBook.VisibleIndex = 1;
                gcBookType.VisibleIndex = 2;
                gcSettlementNo.VisibleIndex = 3;
                gcExcuDt.VisibleIndex = 4;
                gcMargineFile.VisibleIndex = 5;
                colMemberCode.VisibleIndex = 6;
                gcSampleFile.Visible = true;
                gcSampleFile.VisibleIndex = 7;
                if (OptionType == "brImpindfile2342")
                    CheckTradeRole();
            }
            else if (OptionName == "brAddonUtili1428")
            {
                tabExportCloseout.Visibility = Visibility.Collapsed;
                gcApprovedScrip.Visible = false;
                gcMargineFile.Header = "Select File";
                gcSepratorFile.Visible = gcClientCode.Visible = gcClientName.Visible = gcScripCode.Visible = gcScripName.Visible = gcBookType.Visible = gcSettlementNo.Visible = gcPrevYrLastSett.Visible = gcUseIntCode.Visible = false;
                // The tradeable-lot column is rebound to field nTradelot for this option.
                gcResult.Width = 350;gcSampleFile.Visible = true;grNTRADEABLELOT.FieldName = "nTradelot";
                lytmargin.Visibility = Visibility.Collapsed;
                btnbasic.EnableButton(ButtonType.Load, false);
                btnbasic.ShowSave = false;
                layoutItem1.Visibility = Visibility.Collapsed;
                lytmargin.Visibility = Visibility.Collapsed;
                FillGrid();
                CheckTradeRole();
            }
            // This runs for every option after its branch. sysDate must be day-first dd/MM/yyyy
            // text; any other layout makes ParseExact throw FormatException, and the en-GB culture
            // fixes how it is read.
            dtTransaction.EditValue = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
            // Runs for every option once its branch has finished configuring the buttons and grid.
            CrudNavigation();
            ShortCutBind();
            // Runs last, so for these listed codes the main tab is always visible and titled
            // "Details" whatever the branch set before.
            if (OptionName == "brImpindfile2342" || OptionName == "brAddonUtili1428" || OptionName == "braddonpart21637" || OptionName == "brImportUtil2370" ||
                OptionName == "bryearend644" || OptionName == "brImpindfile2538" || OptionName == "brImpindfile2539" ||
                OptionName == "brImpindfile2331" || OptionName == "brexpindfl2361" || OptionName == "bryearend650" || OptionName == "brImpindfile2668")
            {
                TabItemDematMain.Visibility = Visibility.Visible;
                TabItemDematMain.Header = "Details";
            }
        }

        #endregion
    }
}
