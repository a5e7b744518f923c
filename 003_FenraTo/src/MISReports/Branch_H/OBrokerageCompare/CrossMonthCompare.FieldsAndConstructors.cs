/*
 * Holds the selection state and setup for a WPF report control that compares brokerage and
 * turnover figures across months. Both constructors build the UI, store an option code, then run
 * the same steps in order: generate grid columns, wire the toolbar actions, fill details, map the
 * option code to a report number, and bind shortcuts. The second constructor builds a read-only
 * drill-down view. It fixes the option code, unpacks a pipe-delimited selection string into the
 * filter controls and locks each of them. ReportAssign passes the chosen report number to the
 * grid. CrudNavigation decides from the same option code whether the toolbar offers a chart.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using AppControls;
using Model;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl
    {
        /// <summary>
        /// Lookup lists of book types, regions, branches and zones; they have no initializer, so
        /// they are null until some method assigns them.
        /// </summary>
        private List<Booktype> _BookType;
        private List<GetRegionMaster> _Regioncode;
        private List<GetBranchMaster> _Branchcode;
        private List<GetZonalMaster> _ZonalMaster;

        /// <summary>
        /// Runs as a field initializer, before either constructor body. The cast yields null if
        /// Application.Current is null, and throws if the current application is not an App.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Service clients start as null and must be created before any call goes through them.
        /// </summary>
        FenraTo.MISReportProxy.MISReportsServiceClient loWebSrv = null;
        FenraTo.ReportDataProxy.MyServiceClient loRptCmnthSrv = null; 
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Chart controls start as null; nothing here creates them.
        /// </summary>
        MyChartControl _ChartControl = null;
        MyChartControl _BarChartControl = null;

        public BaseDXWindow CrossMonthPrintFile = null;

        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Typed as this class itself; null until assigned.
        /// </summary>
        private CrossMonthCompare _frmZoom = null;
        /// <summary>
        /// Keeps the raw pipe-delimited selection passed to the drill-down constructor; it stays
        /// empty when the single-argument constructor is used.
        /// </summary>
        string lcSelValue = string.Empty;
        /// <summary>
        /// These integers act as flags and counters. Only tnEntireexchange and tnEntirebooktype
        /// start at 1; every other one starts at 0.
        /// </summary>
        int tnEntireexchange = 1, lnEntireZone = 0, lnEntireRegion = 0, lnstkprice = 0, lnEntireBranch = 0, tnStartsettlement = 0, tnEndSettlement = 0, lnpreviousyear = 0, tnIgnorefirmnumber = 0, tnEntirebooktype = 1, lnEntireProduct = 0;
        int tnAngleSelect = 0,lnMenuUniqueID = 0 ;
        string tnReportOutput = string.Empty, lcReportNo = string.Empty, tcBooktypecode = string.Empty,tcBooktypeName = string.Empty,
            lcHeading = string.Empty, lcCodeHeading = string.Empty, lcNameHeading = string.Empty, lcClientCode = string.Empty,
            lcExcelFileName = string.Empty, lcSheetName = string.Empty, lcClientName = string.Empty,tcExchangeCode =string.Empty; 
        /// <summary>
        /// Public filter strings, so code outside the class can read or set the active zone,
        /// region, firm, branch, exchange and product filters.
        /// </summary>
        public string lcZoneFilter = string.Empty,lcRegionFilter = string.Empty, lcFirmFilter = string.Empty, lcBranchFilter=string.Empty, lcExchangeFilter = string.Empty, lcProductFilter = string.Empty;
        public string lcIudsstring = string.Empty, lcColorStyle = string.Empty;
        string OptionType = string.Empty, sRepHdr = string.Empty, _Title = string.Empty, lcFieldHeader = string.Empty,
            lcFieldName = string.Empty, lcDataType = string.Empty, lcColumnWidth = string.Empty, lcColumnVisible = string.Empty,
            lcColumnSummary = string.Empty, lcCrossHeaderMsg = string.Empty, CrossMonthFieldName = string.Empty,
            CrossMonthColor = string.Empty, CashDerivateFieldName = string.Empty, CashDerivateColor = string.Empty, lcMenuName = string.Empty;

        string BookTypeSelected = string.Empty, lcBooktypeSel = string.Empty, SelectedText=string.Empty, lcProductSel = string.Empty;
        /// <summary>
        /// chkFirmFlag is the only one of these flags that starts true.
        /// </summary>
        bool chkExchFlag = false, chkProdFlag = false, chkZoneFlag = false, chkFirmFlag = true, chkBranchFlag = false,
            chkRegionFlag = false, chkBooktypeFlag = false, _Shift = false;
        string tcMainString = string.Empty, tcSubString = string.Empty, tcDbfalias = string.Empty, ctxtDosFile = string.Empty, lcMsg = string.Empty, lcOption = string.Empty,
            lcStr = string.Empty, lcExchMsg = string.Empty, lcZoneMsg = string.Empty, lcRegionMsg = string.Empty, lcBranchMsg = string.Empty, lcProductMsg = string.Empty,
            lcBooktypeMsg = string.Empty, lcCompanyMsg = string.Empty, loSettleMentHeading = string.Empty, lcSelZone = string.Empty, lcSelRegion = string.Empty,
            lcSelBranch = string.Empty, lcBookTypSel = string.Empty, lcProdCatSel = string.Empty, lcExchCatSel = string.Empty, lcExchMessage = string.Empty,
            lcZoneMessage = string.Empty, lcRegionMessage = string.Empty, lcBranchMessage = string.Empty, lcBookTypeMessage = string.Empty,
            lcProductMessage = string.Empty, lcSettlementfrom = string.Empty, lcSettlementto = string.Empty, lcOptionTurnover = string.Empty,
            lcFile = string.Empty, lcSelExch = string.Empty, reportTypeName = string.Empty;
        string lcSelBook = string.Empty, lcSelProduct = string.Empty, lcFirmMessage = string.Empty;
        /// <summary>
        /// This is the only result list created at construction; the other lists below start as
        /// null, so code that reads them has to assign them first or check for null.
        /// </summary>
        List<ModDailyCumulativeCompSC> _DailyCumulative = new List<ModDailyCumulativeCompSC>();
        List<getFamilyCrossMonth> loFamilyList = null, loBranchList = null, loClientList = null;List<ListContainer> lo = null;  List<clsZipFile> mContainer = null;
        private List<getFamilyCrossMonth> loSum = null;
        private List<getInstrumentTurn> loInstSum = null;
        private List<getFamilyCrossMonth> loIntroList = null, loTeamList = null, loDealerList = null;
        private List<getFamilyCrossMonth> loRegionList = null, loZonalList = null;
        private List<string> lcZone = null, lcRegion = null, lcBranch = null, lcBookType = null, lcProdCat = null, lcExchCat = null;
        private List<ListContainer> mList = null;
        private List<Booktype> lstBookType = null;List<tblld> Ecode = null;
        List<getTurnOver> lstSum = null; List<string> lcExch = null, lcBook = null, lcProduct = null;List<tblld> Ecode2 = null;
        List<tbllds> lstShortcutInfo = null;
        List<tbllds> loMethod = null;
        dealerranking vpram = new dealerranking();

        /// <summary>
        /// Builds the standard report view for the given option code. GetTabHeder runs before
        /// OptionType is stored, so it can only work from its argument. OptionType is assigned
        /// before CrudNavigation and ReportAssign run, because both branch on it.
        /// </summary>
        public CrossMonthCompare(string pOptionType)
        {
            GetTabHeder(pOptionType);
            InitializeComponent();
            // BtnBasic is a named element, so this assignment and the delegate wiring in
            // CrudNavigation need InitializeComponent to have run first.
            _CurrActionControl = BtnBasic;
            OptionType = pOptionType;
            this.GridColumnGenerator();
            this.CrudNavigation();
            this.FillDetails();
            this.ReportAssign();
            this.ShortCutBind();
        }

        /// <summary>
        /// Builds a locked drill-down view. pOptionType is not read; the option code is always
        /// "ClientBrok2924Zoom", which ReportAssign maps to report 1066. That code is not in
        /// CrudNavigation's chart list, so this view gets no chart button.
        /// </summary>
        public CrossMonthCompare(string pOptionType, string tcSelValue)
        {
            GetTabHeder("ClientBrok2924Zoom");
            InitializeComponent();
            _CurrActionControl = BtnBasic;
            OptionType = "ClientBrok2924Zoom";
            lcSelValue = tcSelValue;
            this.GridColumnGenerator();
            this.CrudNavigation();
            this.FillDetails();
            this.ReportAssign();
            this.ShortCutBind();

            // StringSplitOptions.None keeps empty entries, so every field stays at its fixed
            // position; for example, "A||B" splits into "A", "", "B". The lines below read indices
            // 0 through 18, so the string must have at least 19 parts, or indexing throws
            // IndexOutOfRangeException.
            string[] a = tcSelValue.Split(new string[] { "|" }, StringSplitOptions.None);
            cbcReportLevel.IsEnabled = false; cbcReportLevel.Text = a[0];
            // Only the exact text "1" checks the box; "0", an empty part or any other text leaves
            // it unchecked.
            chkEntireExch.IsEnabled = false; chkEntireExch.IsChecked = (a[1] == "1" ? true : false);
            cbcExchange.IsEnabled = false; cbcExchange.Text = a[2];
            chkBookType.IsEnabled = false; chkBookType.IsChecked = (a[3] == "1" ? true : false);
            cbcBookType.IsEnabled = false; cbcBookType.Text = a[4];
            // Settlement bounds, Top-X count and dates are copied as text into the spinner and
            // date controls, so those controls parse them.
            spnSettlement.IsEnabled = false; spnSettlement.Text = a[5];
            spnSettleTo.IsEnabled = false; spnSettleTo.Text = a[6];
            chkProduct.IsEnabled = false; chkProduct.IsChecked = (a[7] == "1" ? true : false);
            cbcProdCat.IsEnabled = false; cbcProdCat.Text = a[8];
            cbcMethod.IsEnabled = false; cbcMethod.Text = a[9];
            spnTopXNo.IsEnabled = false; spnTopXNo.Text = a[10];
            ddpFromDate.IsEnabled = false; ddpFromDate.Text = a[11];
            ddpToDate.IsEnabled = false; ddpToDate.Text = a[12];
            chkOption.IsEnabled = false; chkOption.IsChecked = (a[13] == "1" ? true : false);
            chkPY.IsEnabled = false; chkPY.IsChecked = (a[14] == "1" ? true : false);
            cbcZone.IsEnabled = false; cbcZone.Text = a[15];
            leRegion.IsEnabled = false;leRegion.Text = a[16];
            leBranch.IsEnabled = false;leBranch.Text = a[17];
            cbcFirm.IsEnabled = false; cbcFirm.Text = a[18];
            // With the filters locked, the Info button is also disabled. IsLoading and the busy
            // indicator are switched on, so the view shows as busy from the moment it is built.
            BtnBasic.EnableButton(ButtonType.Info, false);
            IsLoading = true;
            bsyIndctr.IsBusy = true;
        }

        /// <summary>
        /// Maps the option code to a report number, for example "famcomp991" gives "247". A code
        /// with no case leaves lcReportNo unchanged, which is the empty string unless something set
        /// it earlier.
        /// </summary>
        private void ReportAssign()
        {
            switch (OptionType)
            {
                case "BranchHOBr1122":
                    lcReportNo = "246";
                    break;
                case "famcomp991":
                    lcReportNo = "247";
                    break;
                case "DealerBrok1371":
                    lcReportNo = "255";
                    break;
                case "RegionalBr1326":
                    lcReportNo = "250";
                    break;
                case "zonebrok1346":
                    lcReportNo = "252";
                    break;
                case "famcomp1378":
                    lcReportNo = "248";
                    break;
                case "ClientBrok1120":
                    lcReportNo = "239";
                    break;
                case "Introducer1988":
                    lcReportNo = "256";
                    break;
                case "Teambrok1992":
                    lcReportNo = "257";
                    break;
                case "ClientBrok1274":
                    lcReportNo = "240";
                    break;
                case "PersonalAd2565":
                    lcReportNo = "440";
                    break;
                case "ClientBrok1706":
                    lcReportNo = "242";
                    break;
                case "ClientTurn580":
                    lcReportNo = "258";
                    break;
                case "FamilyWise377":
                    lcReportNo = "235";
                    break;
                case "SubGroupWi930":
                    lcReportNo = "236";
                    break;
                case "ClientTurn582":
                    lcReportNo = "259";
                    break;
                case "ClientBrok913":
                    lcReportNo = "237";
                    break;
                case "BranchHOBr927":
                    lcReportNo = "244";
                    break;
                case "MISReports547":
                    lcReportNo = "243";
                    break;
                case "MISReports1002":
                    lcReportNo = "253";
                    break;
                case "RegionalBr1320":
                    lcReportNo = "249";
                    break;
                case "zonebrok1332":
                    lcReportNo = "251";
                    break;
                case "DealerBrok1369":
                    lcReportNo = "254";
                    break;
                // The normal view and its drill-down use neighbouring report numbers: 1065 here
                // and 1066 for the Zoom code below.
                case "ClientBrok2924":
                    lcReportNo = "1065";
                    break;
                case "ClientBrok2924Zoom":
                    lcReportNo = "1066";
                    break;
                case "Teambrok1990":
                    lcReportNo = "260";
                    break;
                case "Introducer1986":
                    lcReportNo = "261";
                    break;
                case "Introducer1407":
                    lcReportNo = "452";
                    break;
                case "Teambrok1412":
                    lcReportNo = "155";
                    break;
                case "ClientBrok915":
                    lcReportNo = "238";
                    break;
                case "BranchHOBr929":
                    lcReportNo = "245";
                    break;
                case "zonebrok1342":
                    lcReportNo = "262";
                    break;
                case "RegionalBr1322":
                    lcReportNo = "263";
                    break;
                case "FirmBroker555":
                    lcReportNo = "264";
                    break;
                case "ClientTurn1654":
                    lcReportNo = "265";
                    break;
                case "ClientBrok1646":
                    lcReportNo = "241";
                    break;
                case "BranchHOBr1004":
                    lcReportNo = "299";
                    break;
                case "RegionalBr1324":
                    lcReportNo = "300";
                    break;
                case "zonebrok1344":
                    lcReportNo = "301";
                    break;
                case "famcomp993":
                    lcReportNo = "303";
                    break;
                case "FirmBroker557":
                    lcReportNo = "306";
                    break;
                case "FirmBroker922":
                    lcReportNo = "307";
                    break;
                case "ClientBrok2688":
                    lcReportNo = "610";
                    break;
                case "DealerBrok2845":
                    lcReportNo = "1021";
                    break;
                case "RegionalBr2847":
                    lcReportNo = "1022";
                    break;
            }
            // This runs for every option, matched or not, so an unknown code sends an empty report
            // code to the grid.
            grVwCrossMonthView.ReportCode = lcReportNo;
        }

        /// <summary>
        /// Binds the refresh, export, print and info toolbar actions to this control's click
        /// handlers. Each delegate returns true after its handler finishes. A chart action is added
        /// only for the option codes listed in the condition.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () => { this.RefreshClick(); return true; };
            BtnBasic.ExportToExcelFunc = () => { this.ExcelClick(); return true; };
            BtnBasic.PrintFunc = () => { this.PrintClick(); return true; };
            BtnBasic.InfoFunc = () => { this.InfoClick(); return true; };
            // For example, "zonebrok1346" turns the chart on, while "ClientBrok1274",
            // "PersonalAd2565" and "ClientBrok2924Zoom" are not listed and get no chart.
            if (OptionType == "famcomp991" || OptionType == "BranchHOBr927" || OptionType == "ClientBrok913" || OptionType == "ClientBrok2924" || OptionType == "ClientBrok915" || OptionType == "ClientBrok1120" || OptionType == "ClientBrok1646" || OptionType == "MISReports547"
                || OptionType == "BranchHOBr927" || OptionType == "BranchHOBr929" || OptionType == "BranchHOBr1004" || OptionType == "BranchHOBr1122"
                || OptionType == "famcomp993" || OptionType == "famcomp1378" || OptionType == "FirmBroker555" || OptionType == "FirmBroker557" || OptionType == "FirmBroker922" || OptionType == "MISReports1002"
                || OptionType == "zonebrok1332" || OptionType == "zonebrok1342" || OptionType == "zonebrok1344" || OptionType == "zonebrok1346" || OptionType == "RegionalBr1320" || OptionType == "RegionalBr1322" || OptionType == "RegionalBr1324" || OptionType == "RegionalBr1326"
                || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "Teambrok1990" || OptionType == "Teambrok1992" || OptionType == "Introducer1986" || OptionType == "Introducer1988"
                || OptionType == "DealerBrok1369" || OptionType == "DealerBrok1371")
            {
                // ShowChart and ChartFunc are set together, so a shown chart button always has a
                // handler.
                BtnBasic.ShowChart = true;
                BtnBasic.ChartFunc = () => { this.ChartClick(); return true; };
            }
        }
    }
}
