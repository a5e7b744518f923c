/*
 * A code-built DevExpress report screen that collects filters (zone, region, branch, exchange,
 * product, firm, dates, financial year and option checkboxes) for a trial balance and related
 * financial status reports. The screen's variant is picked by an option code string; each
 * constructor uses it to set the tab heading, build the controls, wire the action bar and show or
 * hide the financial year picker. InitializeComponent must run before anything touches a control
 * field, since it creates them all. The action bar's delegates route refresh, Excel export, print,
 * SMS and info clicks to handlers. CheckEditClick turns the per-selector flags into enabled
 * states.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using FenraTo.AddonProxy;
using DevExpress.Xpf.LayoutControl; using System.Text;
using System.IO;
using DevExpress.Xpf.Data;

namespace FenraTo.MainReports
{
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        #region Field Declaration

        #region List Declaration
        List<GetBranchMaster> _Branchcode = null;
        List<GetRegionMaster> _Regioncode;
        List<GetZonalMaster> _ZonalMaster;
        List<tblld> loSoftwareTyp = null;
        List<getExchangemaster> _ExchCode;
        List<GetSetupParameters> listFinyear = null;
        #endregion
        #region Int Declaration
        /// <summary>
        /// Counters for the zone, region, branch, exchange and product selections; all start at
        /// zero.
        /// </summary>
        int lnEntireZone = 0;
        int lnEntireRegion = 0;
        int lnEntireBranch = 0;
        int lnEntireExchange = 0;
        int lnEntireProduct = 0;
        /// <summary>
        /// Public filter strings per dimension; they start empty, and other code can read or set
        /// them because they are public.
        /// </summary>
        public string lcZoneFilter = string.Empty;
        public string lcRegionFilter = string.Empty;
        public string lcFirmFilter = string.Empty;
        public string lcBranchFilter = string.Empty;
        public string lcExchangeFilter = string.Empty;
        public string lcProductFilter = string.Empty;
        #endregion
        #region String Declaration
        string lcReportNo, lcReportSelect = string.Empty;
        public string lcIudsstring = string.Empty;
        public string lcAccountCode = string.Empty;
        string _loProductName = string.Empty;
        int tnAngleselection, tnIgnorefirmnumber, tnDatasessionid, tnIgnorestartdate, tnIgnoreExchange = 0;
        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        private string tcDbfalias = string.Empty;
        private string OptionType = string.Empty;
        private string tnReportOutput = string.Empty;
        private string PreFinancialYear;
        public string DfinancialStartdate;
        public string DfinancialEnddate;
        #endregion

        string lcMainHeading = "TRIAL BALANCE REPORT";
        public string lcZoneCode;
        /// <summary>
        /// Exchange column captions, two spaces each until set.
        /// </summary>
        string ln1stExch = "  ", ln2stExch = "  ", ln3stExch = "  ", ln4stExch = "  ", ln5stExch = "  ", ln6stExch = "  ", lnOthExch = "  ";
        /// <summary>
        /// Firm captions default to "Firm1" to "Firm4", and the codes on the next line to two
        /// spaces.
        /// </summary>
        string ln1stFirm = "Firm1", ln2stFirm = "Firm2", ln3stFirm = "Firm3", ln4stFirm = "Firm4", lnOthFirm = "  ";
        string ln1stFirmCd = "  ", ln2stFirmCd = "  ", ln3stFirmCd = "  ", ln4stFirmCd = "  ", lnOthFirmCd = "  ";
        /// <summary>
        /// Each flag sets whether its selector is enabled in CheckEditClick. Only the firm flag
        /// starts true, so at first the firm combo is the one enabled selector.
        /// </summary>
        bool chkExchFlag = false;
        bool chkProdFlag = false;
        bool chkZoneFlag = false;
        bool chkFirmFlag = true;
        bool chkBranchFlag = false;
        bool chkRegionFlag = false;
        DateTime ldEndDate, Day1DrCr, Day2DrCr, Day3DrCr;
        double netdebitTotal = 0, netCreditTotal = 0;
        /// <summary>
        /// Service clients for report queries, report data and option history; each is null until
        /// created. fnSmsClick creates the option history client on each SMS click.
        /// </summary>
        private FenraTo.MainReportProxy.MainReportsServiceClient loWebSrv = null;
        private FenraTo.ReportDataProxy.MyServiceClient loRptSrv = null;
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// SMS Setup
        /// </summary>
        /// 
        bool SortingFlag = false;
        /// <summary>
        /// SMS dialog built on each SMS click in fnSmsClick; null before the first one.
        /// </summary>
        private LDSendSMS gcSMS = null;
        /// <summary>
        /// Rows given to the SMS dialog grid, rebuilt on each SMS click.
        /// </summary>
        List<SMSSEND> _lcSortedList = null;


        #endregion

        #region Reports
        private TrialBalance sRepWndTrialBlScr = null;
        private TrialBalance sRepWndTrialBranchFinScr = null;
        private InCashBank_Op_Sel sRepCashbankReg = null;
        private FinanceScreen sRepWndFinScr = null;
        public BaseDXWindow TrialBalancePrintFile = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        #endregion

        private ReportPreviewModel model = null;
        private SearchBox grdColumnGenerate = new SearchBox();
        private LookUpEdit edit = null;
        List<GetFirmMaster> _getsource = null;
        string MainMenu = string.Empty;
        string MenuName = string.Empty;
        List<tblld> Ecode2 = new List<tblld>();
        List<ListContainer> mList = null;
        List<ListContainer> lo = null;
        List<GetFirmMaster> lstcboFirmSelection = null;
        List<GetFirmMaster> _leval = new List<GetFirmMaster>();

        private GridControl dGrid = null;
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        List<getFinancialSummary> loSum = new List<getFinancialSummary>();
        int nAspUniqueId = 0;

        List<string> lcProd = null;
        string SelectedText = string.Empty;
        string lcProductSel = string.Empty;
        string _loProductCode = string.Empty;
        string _ProductCode = string.Empty;
        string _ProductName = string.Empty;

        List<string> lcZone = null;
        List<string> lcRegion = null;
        List<string> lcBranch = null;
        List<string> lcProduct = null;

        string lcExchMessage = string.Empty;
        string lcZoneMessage = string.Empty;
        string lcRegionMessage = string.Empty;
        string lcBranchMessage = string.Empty;
        string lcProductMessage = string.Empty;
        string lcFirmMessage = string.Empty;

        string lcBalCheck = string.Empty;
        string BalHeader = string.Empty;
        string sRepHdr = string.Empty;
        string lcExcelFilename = string.Empty;
        string lcSheetName = string.Empty;

        bool _CtrlPressed = false;

        #region Layout Controls
        internal DevExpress.Xpf.LayoutControl.LayoutControl lyoutCtrl_SCR;
        internal LayoutGroup lyoutgrp;
        internal LayoutGroup lytZone;
        internal CheckEdit chkZone;
        internal LayoutItem lblZone;
        internal TextEdit cdZone;
        internal ComboBoxEdit cbcZone;
        internal CheckEdit chkRegion;
        internal LayoutItem lblRegion;
        internal TextEdit cdRegion;
        internal MyLookUp leRegion;
        internal LayoutGroup lygrpBranch;
        internal CheckEdit chkBranch;
        internal LayoutItem lblBranch;
        internal TextEdit cdBranch;
        internal MyLookUp leBranch;
        internal LayoutGroup lytExchange;
        internal CheckEdit chkExchange;
        internal LayoutItem lblExchange;
        internal TextEdit cdExchange;
        internal ComboBoxEdit cbcExchange;
        internal LayoutGroup lytExchangeRef;
        internal LayoutItem lblExchangeRef;
        internal LookUpEdit leExchRef;
        internal CheckEdit chkProduct;
        internal LayoutItem lblProduct;
        internal TextEdit cdProduct;
        internal ComboBoxEdit cbcProduct;
        internal LayoutGroup FirmLayout;
        internal CheckEdit chkFirm;
        internal LayoutItem lblFirm;
        internal TextEdit cdFirm;
        internal ComboBoxEdit cbcFirm;
        internal LayoutGroup lytDate;
        internal LayoutItem lbldtfrom;
        internal DateEdit ddpdtStart;
        internal LayoutItem lbldtTo;
        internal DateEdit ddpdtEndTo;
        internal LayoutItem layoutItemfinyear;
        internal ComboBoxEdit cboFinyear;
        internal LayoutItem lblIncludBank;
        internal CheckEdit chkIncBank;
        internal LayoutGroup lytIgBrk;
        internal LayoutItem lblIgnore;
        internal CheckEdit chkIgnore;
        internal LayoutItem lblInclude;
        internal CheckEdit chkInclude;
        internal LayoutGroup lytBal;
        internal LayoutItem lblGrpBreakup;
        internal CheckEdit chkGrpBreakup;
        internal LayoutItem lblBal;
        internal CheckEdit chkBal;
        internal LayoutItem lblClubMarg;
        internal CheckEdit chkClubMarg;
        internal LayoutItem lblIncldeDPBalance;
        internal CheckEdit chkIncldeDPBalance;
        internal LayoutGroup segselection;
        internal LayoutItem lblsegment;
        internal ComboBoxEdit cbcSegement;
        internal LayoutGroup lytCash;
        internal LayoutItem lbldtCashBill;
        internal DateEdit ddpdtCashBill;
        internal LayoutItem lbldtFoBill;
        internal DateEdit ddpdtFoBill;
        internal ActionControl BtnBasic;
        internal TimeFlipper myFlipper;
        internal GridControl grConTrialBalance;
        internal EvraNex grVwTrialBalanceView;
        internal GridControl grConGrpTrialBalance;
        internal EvraNex grVwGrpTrialBalanceView;
        internal TextBox txtOpt;
        internal BaseDXWindowControl TrialBalanceFile;
        internal MyBusyIndicator bsyIndctrs;
        internal LayoutItem lblOutPut;
        internal ComboBoxEdit cboOutPut;
        internal LayoutItem lblFilename;
        internal TextEdit ctxtFilename;
        internal LayoutItem lblNoOfCopies;
        internal SpinEdit spnCopies;
        internal LayoutItem lblBreakup;
        internal CheckEdit chkBreakup;
        internal LayoutItem lblReportOp;
        internal ComboBoxEdit cbcReport;
        internal LayoutItem lblStatus;
        internal ComboBoxEdit cbcStatus;
        internal ActionControl navCrudOK;
        #endregion

        #region Constructor
        /// <summary>
        /// Main constructor. The option code picks the heading, the action bar wiring and which
        /// extra controls show.
        /// </summary>
        public TrialBalance(string pOptionType)
        {
            // The heading is set first, while PreFinancialYear is still null, so it always uses
            // CurrentCompany.FinancialYear here.
            GetTabHeading(pOptionType);
            InitializeComponent();

            // BtnBasic exists only after InitializeComponent, so this and all later control access
            // must follow it.
            _CurrActionControl = BtnBasic;
            // OptionType must be set before CrudNavigation, which reads it to decide whether SMS
            // is shown.
            OptionType = pOptionType;
            CrudNavigation();
            GridColumnGenerator();
            FillDetails();
            ShortCutBind();

            // For these report codes the financial year picker is shown. Two of them also change
            // the ignore/include row.
            if (OptionType == "MainReport538" || OptionType == "AccountGro441" || OptionType == "TrialBalan1914" || OptionType == "TrialBalan1916"
                || OptionType == "MultiFirmC1136" || OptionType == "FinancialS200" || OptionType == "FinancialS202" || OptionType == "FinancialS1203"
                || OptionType == "CashBankDe946" || OptionType == "FamilyWise374" || OptionType == "SubBrokerW438" || OptionType == "BranchWise391"
                || OptionType == "BranchWise395" || OptionType == "PersonalAd2670" || OptionType == "StockExcha169")
            {
                // Only this code shows the Ignore checkbox, which InitializeComponent creates
                // collapsed, and drops the row padding.
                if (OptionType == "FinancialS200")
                {
                    lblIgnore.Visibility = Visibility.Visible;
                    lytIgBrk.Padding = new Thickness(0, 0, 0, 0);
                    chkIgnore.Visibility = Visibility.Visible;
                }

                // Drops the same row padding, but the Ignore checkbox stays hidden.
                if (OptionType == "FinancialS1203")
                    lytIgBrk.Padding = new Thickness(0, 0, 0, 0);

                // Both the layout item and the combo inside it were collapsed at build time, so
                // both must be made visible.
                layoutItemfinyear.Visibility = Visibility.Visible;
                cboFinyear.Visibility = Visibility.Visible;

            }
            // This code hides the Print button.
            if (OptionType == "PersonalAd2670")
                BtnBasic.ShowPrint = false;
        }

        /// <summary>
        /// Zoom constructor for a drill-down screen. The first code names the parent report, the
        /// second the zoom view, plus an account code and optionally a financial year and year
        /// list.
        /// </summary>
        public TrialBalance(string pOptionType, string pNOptionType, string pAccountCode, string tcFinyear = "", List<GetSetupParameters> listfin = null)
        {
            // Set before GetTabHeading because the heading uses it when it is not blank. For
            // example, with tcFinyear "X" and a zoom code of FinancialS200Zoom, the heading
            // becomes "Group Account Classification for the F.Y. X".
            PreFinancialYear = tcFinyear;

            // Three zoom codes take their own heading. Any other zoom code falls back to the
            // parent report's heading.
            if (pNOptionType.Equals("FinancialS200Zoom") || pNOptionType.Equals("FinancialS200SumZoom") || pNOptionType == "PeriodicBlZoom")
                GetTabHeading(pNOptionType);
            else
                GetTabHeading(pOptionType);
            InitializeComponent();

            _CurrActionControl = BtnBasic;
            // From here on the screen acts as the zoom variant, so OptionType holds the second
            // code, not the parent's.
            OptionType = pNOptionType;
            lcAccountCode = pAccountCode;

            // Only these two zoom codes load the filter details.
            if (pNOptionType == "PeriodicBlZoom" || pNOptionType == "FinancialS200Zoom")
                FillDetails();

            if (pNOptionType == "FinancialS200Zoom")
            {
                layoutItemfinyear.Visibility = Visibility.Visible;
                cboFinyear.Visibility = Visibility.Visible;
            }

            // Preferences and advanced options are off in every zoom screen.
            BtnBasic.EnableButton(ButtonType.Preferences, false);
            BtnBasic.EnableButton(ButtonType.AdvanceOptions, false);
            // ChangeOption runs before the zoom action wiring and grid columns, and uses the zoom
            // code just stored.
            ChangeOption(OptionType);
            CrudZoomNavigation();
            GridZoomColumnGenerator();
            // Removes the year-change handler that InitializeComponent attached, so the
            // PeriodicBlZoom screen ignores year changes.
            if (pNOptionType == "PeriodicBlZoom")
                cboFinyear.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(cboFinyear_SelectedIndexChanged);

            ShortCutBind();

            // Checks the parent code, not the zoom code. A family-wise parent always shows the
            // year picker.
            if (pOptionType == "FamilyWise374")
            {
                layoutItemfinyear.Visibility = Visibility.Visible;
                cboFinyear.Visibility = Visibility.Visible;
                // The passed years are copied into a new list for the combo. Selecting index 0 can
                // raise cboFinyear_SelectedIndexChanged unless the zoom code removed that handler.
                // With a null or empty list the combo stays unfilled.
                if (listfin != null && listfin.Count() > 0)
                {
                    listFinyear = new List<GetSetupParameters>(listfin);
                    cboFinyear.ItemsSource = listFinyear;
                    cboFinyear.SelectedIndex = 0;
                }

            }
        }
        #endregion

        #region Layout
        /// <summary>
        /// Builds the whole visual tree in code. Filter rows are horizontal groups stacked in one
        /// vertical group at the top. Below them is the action bar, with the timer docked right and
        /// BtnBasic filling the rest. The last row is a star-sized area where both grids, the
        /// hidden text box and the print options panel share one cell. The busy indicator spans all
        /// three rows and is added last, so it draws above the rest. The financial year picker,
        /// Ignore checkbox, group grid and text box start collapsed.
        /// </summary>
        private void InitializeComponent()
        {
            chkZone = new CheckEdit { Name = "chkZone" };
            cdZone = new TextEdit { Name = "cdZone" };
            cbcZone = new ComboBoxEdit { Name = "cbcZone" };
            lblZone = NewLayoutItem("lblZone", "Zone", cdZone);
            chkRegion = new CheckEdit { Name = "chkRegion" };
            cdRegion = new TextEdit { Name = "cdRegion" };
            leRegion = new MyLookUp { Name = "leRegion" };
            lblRegion = NewLayoutItem("lblRegion", "Region", cdRegion);
            lytZone = NewLayoutGroup("lytZone", Orientation.Horizontal, chkZone, lblZone, cbcZone, chkRegion, lblRegion, leRegion);

            chkBranch = new CheckEdit { Name = "chkBranch" };
            cdBranch = new TextEdit { Name = "cdBranch" };
            leBranch = new MyLookUp { Name = "leBranch" };
            lblBranch = NewLayoutItem("lblBranch", "Branch", cdBranch);
            lygrpBranch = NewLayoutGroup("lygrpBranch", Orientation.Horizontal, chkBranch, lblBranch, leBranch);

            chkExchange = new CheckEdit { Name = "chkExchange" };
            cdExchange = new TextEdit { Name = "cdExchange" };
            cbcExchange = new ComboBoxEdit { Name = "cbcExchange" };
            lblExchange = NewLayoutItem("lblExchange", "Exchange", cdExchange);
            lytExchange = NewLayoutGroup("lytExchange", Orientation.Horizontal, chkExchange, lblExchange, cbcExchange);

            leExchRef = new LookUpEdit { Name = "leExchRef" };
            lblExchangeRef = NewLayoutItem("lblExchangeRef", "Exchange", leExchRef);
            chkProduct = new CheckEdit { Name = "chkProduct" };
            cdProduct = new TextEdit { Name = "cdProduct" };
            cbcProduct = new ComboBoxEdit { Name = "cbcProduct" };
            lblProduct = NewLayoutItem("lblProduct", "Product", cdProduct);
            lytExchangeRef = NewLayoutGroup("lytExchangeRef", Orientation.Horizontal, lblExchangeRef, chkProduct, lblProduct, cbcProduct);

            chkFirm = new CheckEdit { Name = "chkFirm" };
            cdFirm = new TextEdit { Name = "cdFirm" };
            cbcFirm = new ComboBoxEdit { Name = "cbcFirm" };
            lblFirm = NewLayoutItem("lblFirm", "Firm", cdFirm);
            FirmLayout = NewLayoutGroup("FirmLayout", Orientation.Horizontal, chkFirm, lblFirm, cbcFirm);

            ddpdtStart = new DateEdit { Name = "ddpdtStart" };
            lbldtfrom = NewLayoutItem("lbldtfrom", "From Date", ddpdtStart);
            ddpdtEndTo = new DateEdit { Name = "ddpdtEndTo" };
            lbldtTo = NewLayoutItem("lbldtTo", "To Date", ddpdtEndTo);
            cboFinyear = new ComboBoxEdit { Name = "cboFinyear", Visibility = Visibility.Collapsed };
            cboFinyear.SelectedIndexChanged += new System.Windows.RoutedEventHandler(cboFinyear_SelectedIndexChanged);
            layoutItemfinyear = NewLayoutItem("layoutItemfinyear", "Financial Year", cboFinyear);
            layoutItemfinyear.Visibility = Visibility.Collapsed;
            chkIncBank = new CheckEdit { Name = "chkIncBank" };
            lblIncludBank = NewLayoutItem("lblIncludBank", "Include Bank", chkIncBank);
            lytDate = NewLayoutGroup("lytDate", Orientation.Horizontal, lbldtfrom, lbldtTo, layoutItemfinyear, lblIncludBank);

            chkIgnore = new CheckEdit { Name = "chkIgnore", Visibility = Visibility.Collapsed };
            lblIgnore = NewLayoutItem("lblIgnore", "Ignore", chkIgnore);
            lblIgnore.Visibility = Visibility.Collapsed;
            chkInclude = new CheckEdit { Name = "chkInclude" };
            lblInclude = NewLayoutItem("lblInclude", "Include", chkInclude);
            lytIgBrk = NewLayoutGroup("lytIgBrk", Orientation.Horizontal, lblIgnore, lblInclude);

            chkGrpBreakup = new CheckEdit { Name = "chkGrpBreakup" };
            lblGrpBreakup = NewLayoutItem("lblGrpBreakup", "Group Breakup", chkGrpBreakup);
            chkBal = new CheckEdit { Name = "chkBal" };
            lblBal = NewLayoutItem("lblBal", "Balance", chkBal);
            chkClubMarg = new CheckEdit { Name = "chkClubMarg" };
            lblClubMarg = NewLayoutItem("lblClubMarg", "Club Margin", chkClubMarg);
            chkIncldeDPBalance = new CheckEdit { Name = "chkIncldeDPBalance" };
            lblIncldeDPBalance = NewLayoutItem("lblIncldeDPBalance", "Include DP Balance", chkIncldeDPBalance);
            lytBal = NewLayoutGroup("lytBal", Orientation.Horizontal, lblGrpBreakup, lblBal, lblClubMarg, lblIncldeDPBalance);

            cbcSegement = new ComboBoxEdit { Name = "cbcSegement" };
            lblsegment = NewLayoutItem("lblsegment", "Segment", cbcSegement);
            segselection = NewLayoutGroup("segselection", Orientation.Horizontal, lblsegment);

            ddpdtCashBill = new DateEdit { Name = "ddpdtCashBill" };
            lbldtCashBill = NewLayoutItem("lbldtCashBill", "Cash Bill Date", ddpdtCashBill);
            ddpdtFoBill = new DateEdit { Name = "ddpdtFoBill" };
            lbldtFoBill = NewLayoutItem("lbldtFoBill", "F&O Bill Date", ddpdtFoBill);
            lytCash = NewLayoutGroup("lytCash", Orientation.Horizontal, lbldtCashBill, lbldtFoBill);

            lyoutgrp = NewLayoutGroup("lyoutgrp", Orientation.Vertical, lytZone, lygrpBranch, lytExchange, lytExchangeRef, FirmLayout, lytDate, lytIgBrk, lytBal, segselection, lytCash);
            lyoutCtrl_SCR = new DevExpress.Xpf.LayoutControl.LayoutControl { Name = "lyoutCtrl_SCR", Orientation = Orientation.Vertical };
            lyoutCtrl_SCR.Children.Add(lyoutgrp);

            BtnBasic = new ActionControl { Name = "BtnBasic" };
            myFlipper = new TimeFlipper { Name = "myFlipper" };
            var actionPanel = new DockPanel();
            DockPanel.SetDock(myFlipper, Dock.Right);
            actionPanel.Children.Add(myFlipper);
            actionPanel.Children.Add(BtnBasic);

            grVwTrialBalanceView = new EvraNex { Name = "grVwTrialBalanceView" };
            grConTrialBalance = new GridControl { Name = "grConTrialBalance", View = grVwTrialBalanceView };
            grVwGrpTrialBalanceView = new EvraNex { Name = "grVwGrpTrialBalanceView" };
            grConGrpTrialBalance = new GridControl { Name = "grConGrpTrialBalance", View = grVwGrpTrialBalanceView, Visibility = Visibility.Collapsed };
            txtOpt = new TextBox { Name = "txtOpt", Visibility = Visibility.Collapsed };

            cboOutPut = new ComboBoxEdit { Name = "cboOutPut" };
            lblOutPut = NewLayoutItem("lblOutPut", "Output", cboOutPut);
            ctxtFilename = new TextEdit { Name = "ctxtFilename" };
            lblFilename = NewLayoutItem("lblFilename", "File Name", ctxtFilename);
            spnCopies = new SpinEdit { Name = "spnCopies" };
            lblNoOfCopies = NewLayoutItem("lblNoOfCopies", "No. of Copies", spnCopies);
            chkBreakup = new CheckEdit { Name = "chkBreakup" };
            lblBreakup = NewLayoutItem("lblBreakup", "Breakup", chkBreakup);
            cbcReport = new ComboBoxEdit { Name = "cbcReport" };
            lblReportOp = NewLayoutItem("lblReportOp", "Report", cbcReport);
            cbcStatus = new ComboBoxEdit { Name = "cbcStatus" };
            lblStatus = NewLayoutItem("lblStatus", "Status", cbcStatus);
            navCrudOK = new ActionControl { Name = "navCrudOK" };
            var printLayout = new DevExpress.Xpf.LayoutControl.LayoutControl { Orientation = Orientation.Vertical };
            printLayout.Children.Add(lblOutPut);
            printLayout.Children.Add(lblFilename);
            printLayout.Children.Add(lblNoOfCopies);
            printLayout.Children.Add(lblBreakup);
            printLayout.Children.Add(lblReportOp);
            printLayout.Children.Add(lblStatus);
            printLayout.Children.Add(navCrudOK);
            TrialBalanceFile = new BaseDXWindowControl { Name = "TrialBalanceFile" };
            TrialBalanceFile.Content = printLayout;

            bsyIndctrs = new MyBusyIndicator { Name = "bsyIndctrs" };

            var root = new Grid();
            root.RowDefinitions.Add(new RowDefinition { Height = GridLength.Auto });
            root.RowDefinitions.Add(new RowDefinition { Height = GridLength.Auto });
            root.RowDefinitions.Add(new RowDefinition { Height = new GridLength(1, GridUnitType.Star) });
            Grid.SetRow(lyoutCtrl_SCR, 0);
            Grid.SetRow(actionPanel, 1);
            Grid.SetRow(grConTrialBalance, 2);
            Grid.SetRow(grConGrpTrialBalance, 2);
            Grid.SetRow(txtOpt, 2);
            Grid.SetRow(TrialBalanceFile, 2);
            Grid.SetRowSpan(bsyIndctrs, 3);
            root.Children.Add(lyoutCtrl_SCR);
            root.Children.Add(actionPanel);
            root.Children.Add(grConTrialBalance);
            root.Children.Add(grConGrpTrialBalance);
            root.Children.Add(txtOpt);
            root.Children.Add(TrialBalanceFile);
            root.Children.Add(bsyIndctrs);
            Content = root;
        }

        /// <summary>
        /// Wraps a control in a labelled layout item; the name is the one the other fields use.
        /// </summary>
        private static LayoutItem NewLayoutItem(string name, string label, UIElement content)
        {
            return new LayoutItem { Name = name, Label = label, Content = content };
        }

        /// <summary>
        /// Children are added in argument order, which is their order on screen.
        /// </summary>
        private static LayoutGroup NewLayoutGroup(string name, Orientation orientation, params UIElement[] children)
        {
            var group = new LayoutGroup { Name = name, Orientation = orientation };
            foreach (var child in children)
                group.Children.Add(child);
            return group;
        }
        #endregion

        /// <summary>
        /// The parameter hides the OptionType field, so the heading follows the passed code, not
        /// the stored one. Most headings end with PreFinancialYear, or the company year when it is
        /// blank. The sub-broker heading always uses the company year, and the exchange-wise client
        /// balances heading has no year.
        /// </summary>
        private void GetTabHeading(String OptionType)
        {
            // Default heading, kept for any code not matched below.
            TabHeader = "Trial Balance for the F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);

            // The first matching branch wins, so FinancialS200SumZoom gets the group
            // classification heading.
            if (OptionType == "FinancialS200")
                TabHeader = "Current Financial Status of all Client for F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "SubBrokerW438")
                TabHeader = "Sub-Broker Wise Financial Position for F.Y. " + CurrentCompany.FinancialYear;
            else if (OptionType == "AccountGro441")
                TabHeader = "Current Financial Status of all Client for F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "FinancialS202")
                TabHeader = "Current + Forthcoming Dr/Cr of all Clients for F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "CashBankDe946")
                TabHeader = "Current + Forthcoming Dr/Cr of all Bank A/c for F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "StockExcha169")
                TabHeader = "Current Financial Status of Exchanges for F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "FinancialS1203")
                TabHeader = "Client Financial Balances Exchangewise";
            else if (OptionType == "MultiFirmC1136")
                TabHeader = "Multi Firm Trial Balance for the F.Y." + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "FinancialS200Zoom" || OptionType == "FinancialS200SumZoom")
                TabHeader = "Group Account Classification for the F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
            else if (OptionType == "FinancialS200SumZoom")
                TabHeader = "Family Wise Financial Position";
            else if (OptionType == "FamilyWise374")
                TabHeader = "Family Wise Financial Summary for the F.Y. " + ((string.IsNullOrWhiteSpace(PreFinancialYear)) ? CurrentCompany.FinancialYear : PreFinancialYear);
        }

        #region CRUD Operations
        /// <summary>
        /// Wires the main screen's action bar. Each delegate calls a handler with null sender and
        /// args and returns true.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { btnRfrsh_Click(null, null); return true; };
            BtnBasic.ExportToExcelFunc = () => { btnExcel_Click(null, null); return true; };
            BtnBasic.PrintFunc = () => { btnBasic_PrintClick(null, null); return true; };
            BtnBasic.SMSFunc = () => { fnSmsClick(); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };

            // SMS is kept only for the exchange-wise balances report, the one case fnSmsClick
            // handles. Preferences are turned off either way.
            if (OptionType != "FinancialS1203")
            {
                BtnBasic.ShowSMS = false;
                BtnBasic.EnableButton(ButtonType.Preferences, false);
            }
            else
                BtnBasic.EnableButton(ButtonType.Preferences, false);
        }

        /// <summary>
        /// Zoom wiring is like the main wiring but sets no SMS delegate and changes no button
        /// state.
        /// </summary>
        private void CrudZoomNavigation()
        {
            BtnBasic.RefreshFunc = () => { btnRfrsh_Click(null, null); return true; };
            BtnBasic.ExportToExcelFunc = () => { btnExcel_Click(null, null); return true; };
            BtnBasic.PrintFunc = () => { btnBasic_PrintClick(null, null); return true; };
            BtnBasic.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Sends SMS from the exchange-wise balances grid. The click is logged first, then rows are
        /// filtered and the send dialog opens. Other codes do nothing.
        /// </summary>
        private void fnSmsClick()
        {
            if (OptionType == "FinancialS1203")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the click asynchronously with a fixed menu path and code 1203, whether or
                // not data is loaded.
                mOptionHistory.OptionHistoryAsync("Query Data", "Query Data-Client Wise Details-Financial Status-Exchange Breakup-SMS Click", 1203, null);
                // No grid data means Refresh has not run, so the user is told to download first.
                if (grConTrialBalance.ItemsSource != null)
                {
                    // A new dialog per click, sized 1060 by 600 and resizable. Its confirm and
                    // cancel buttons are enabled, confirm starts unchecked, and its grid shows a
                    // loading panel while rows are built.
                    gcSMS = new LDSendSMS();
                    gcSMS.Width = 1060;
                    gcSMS.Height = 600;
                    gcSMS.nReportCode = 1;
                    gcSMS.IsSizable = true;
                    gcSMS.btnSrchCnfm.IsEnabled = true;
                    gcSMS.btnSrchCncl.IsEnabled = true;
                    gcSMS.btnSrchCnfm.IsChecked = false;
                    gcSMS.GridControl.ShowLoadingPanel = true;

                    // Keeps rows with a mobile, a message and a send flag of "Y", maps each to a
                    // preselected SMS row with a blank status, and sorts by client name. For
                    // example, three rows where one has flag "N" give two dialog rows.
                    _lcSortedList = (grConTrialBalance.ItemsSource as List<getexchangwisedrcr>).Where(
                                                                                        a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != ""
                                                                            ).Select(
                                                                                        a => new SMSSEND
                                                                                        {
                                                                                            CCLIENTCODE = a.OOWNCODE,
                                                                                            CCLIENTNAME = a.ACCTNAME,
                                                                                            CMOBILE = a.CMOBILE,
                                                                                            CMESSAGE = a.CSMSMESSAGE,
                                                                                            CSTATUS = "",
                                                                                            NSelect = true
                                                                                        }
                                                                            ).OrderBy(a => a.CCLIENTNAME).ToList();
                    // The loading panel is turned off only after the rows are set, then the dialog
                    // opens modally.
                    gcSMS.GridControl.ItemsSource = _lcSortedList;
                    gcSMS.GridControl.ShowLoadingPanel = false;
                    gcSMS.ShowDialog();
                }
                else
                {
                    // The return leaves the method without opening any dialog.
                    MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
                    return;
                }
            }
        }
        #endregion

        /// <summary>
        /// Enables each selector from its flag. A dimension is editable only while its flag is
        /// true. The four date pickers are always enabled.
        /// </summary>
        public void CheckEditClick()
        {
            // Each selector has its own flag, so they turn on and off independently.
            cbcExchange.IsEnabled = chkExchFlag;
            cbcZone.IsEnabled = chkZoneFlag;
            cbcFirm.IsEnabled = chkFirmFlag;
            cbcProduct.IsEnabled = chkProdFlag;
            leBranch.IsEnabled = chkBranchFlag;
            leRegion.IsEnabled = chkRegionFlag;

            // The dates do not depend on any flag, so every call leaves all four enabled.
            ddpdtStart.IsEnabled = true;
            ddpdtEndTo.IsEnabled = true;
            ddpdtCashBill.IsEnabled = true;
            ddpdtFoBill.IsEnabled = true;
        }


    }
}
