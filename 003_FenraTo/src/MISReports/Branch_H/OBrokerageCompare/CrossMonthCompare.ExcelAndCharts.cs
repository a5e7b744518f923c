/*
 * Drives the actions of a cross-month brokerage comparison screen: refreshing the on-screen
 * report, exporting the main grid to Excel, building the export header from the filter controls,
 * and opening bar charts in new tabs. It also holds the handlers that enable or disable filter
 * controls as the "all" checkboxes change. Most paths branch on the OptionType string, which picks
 * the report variant, the history label and the export format. Excel export calls GenExcelHeader
 * first, which fills the message fields and sRepHdr, then logs the click through an addon service
 * client and writes the grid through ExportToExcel. The charts read grConCrossMonth.ItemsSource as
 * a list of getTurnOver rows, so the grid must be loaded before ChartClick or a bar click can
 * build anything.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Charts.Native;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using TalteTra;
using Model;
using FenraTo.AddonProxy;
using System.Windows.Input;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using System.IO;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : IBaseControl
    {
        #region Refresh
        /// <summary>
        /// Sets the CEXCHLEVEL column's visibility from the report-level combo, then hands off to
        /// OptionSelect for screen output. For the six option types listed in the condition, the
        /// column is left exactly as it is.
        /// </summary>
        private void RefreshClick()
        {
            if (!(OptionType.Equals("BranchHOBr1004") || OptionType.Equals("RegionalBr1324") || OptionType.Equals("zonebrok1344") || OptionType.Equals("ClientBrok2688") || OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847"))
            {
                // Index 0 hides the column and index 1 shows it. Any other index, such as -1 when
                // nothing is selected, leaves visibility unchanged.
                if (cbcReportLevel.SelectedIndex == 0)
                    grConCrossMonth.Columns["CEXCHLEVEL"].Visible = false; //Default -- Exchange Report Level
                else if (cbcReportLevel.SelectedIndex == 1)
                {
                    grConCrossMonth.Columns["CEXCHLEVEL"].Visible = true; //Changed  -- Segment Level Report
                    // Only BranchHOBr927 moves the column to visible position 2. Other option
                    // types keep the column's current position.
                    if (OptionType.Equals("BranchHOBr927"))
                        grConCrossMonth.Columns["CEXCHLEVEL"].VisibleIndex = 2;
                }
            }
            // The column state set above is already applied when OptionSelect builds the screen
            // output.
            OptionSelect("Screen", "");
        }
        #endregion
        #region Excel
        /// <summary>
        /// Exports the main grid to Excel after logging the click. The header is generated before
        /// anything else so that the sRepHdr field matches the current filters. The return value of
        /// GenExcelHeader is not used here because that method also stores the header in the field.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                IsLoading = true;
                GenExcelHeader();
                var grc = grConCrossMonth; //MAIN GRIDCONTROL - NORMAL REPORT
                // A null ItemsSource means no report has been loaded, and the else branch shows a
                // message instead. An empty but non-null list still goes through the export.
                if (grc.ItemsSource != null)
                {
                    // These three option types overwrite lcMenuName and lnMenuUniqueID so the
                    // history entry carries their label. Every other type logs whatever values
                    // those fields already hold.
                    if (OptionType == "RegionalBr2847")
                    {
                        lcMenuName = "Regional Brokerage Comparision - Notional Ranking - ";
                        lnMenuUniqueID = 2847;
                    }
                    if (OptionType == "zonebrok1332") // Zonal Brokerage - Cash 
                    {
                        lcMenuName = "Zonal Brokerage Comparision - Cash + Derivatives - ";
                        lnMenuUniqueID = 1332;
                    }
                    if (OptionType == "zonebrok1342") // Zonal Brokerage - Segment 
                    {
                        lcMenuName = "Zonal Brokerage Comparision - Segment Wise Zonal Turnover - ";
                        lnMenuUniqueID = 1342;
                    }
                    // A new service client is created on every click, and its completion handler
                    // is attached to that instance. The history call is asynchronous, so the
                    // export below runs without waiting for it.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("MISReports", lcMenuName + " Excel Click", lnMenuUniqueID);
                    #region "Export DataGrid to Excel"
                    // The two national-ranking variants use ExportDataGrids, which takes parallel
                    // lists of grids and sheet names. Here each list has exactly one matching
                    // entry.
                    if (OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847")
                    {
                        List<GridControl> lstGridCtrl = new List<GridControl>(); //GRIDCONTROL LIST
                        List<string> lstExcelShtNam = new List<string>(); //EXCEL SHEETNAME LIST
                        lstGridCtrl.Add(grc);
                        lstExcelShtNam.Add("National Ranking");
                        // This local sRepHdr holds only the financial-year header for the ranking
                        // export and hides the field inside this block. The filter header that
                        // GenExcelHeader stored in the field is left untouched.
                        string sRepHdr;
                        if (OptionType == "DealerBrok2845")
                        {
                            sRepHdr = "Dealer National Ranking Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                            lcStr = ExportToExcel.ExportDataGrids(lstGridCtrl, "Dealer National Ranking ", lstExcelShtNam, sRepHdr, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
                        }
                        else
                        {
                            sRepHdr = "Region National Ranking Details for the Financial Year : " + CurrentCompany.FinancialYear + "|";
                            lcStr = ExportToExcel.ExportDataGrids(lstGridCtrl, "Region National Ranking ", lstExcelShtNam, sRepHdr, CurrentCompany.Telnofen, "Description", "Cyan", AppResources.XLVersion, 0);
                        }
                        // The cursor is reset to the arrow only on this ranking branch.
                        Cursor = Cursors.Arrow;
                        IsLoading = false;
                    }
                    #endregion
                    #region "Export DataGrid to Excel"
                    else
                    {
                        lcStr = string.Empty;
                        // For these option types the ".xml" extension in lcExcelFileName is
                        // replaced with ".csv". The field itself is rewritten, so the change
                        // persists for later exports from this control. A name with no ".xml"
                        // stays unchanged.
                        if (OptionType == "ClientBrok1120" || OptionType == "RegionalBr1326" || OptionType == "famcomp1378" || OptionType == "BranchHOBr1122" || OptionType == "DealerBrok1371" || OptionType == "Introducer1988" || OptionType == "Teambrok1992")
                        {
                            lcExcelFileName = lcExcelFileName.Replace(".xml", ".csv");
                        }
                        // A non-blank return value is treated as a message for the user; a blank
                        // one means there is nothing to show.
                        lcStr = ExportToExcel.ExportDataGrid(grc, lcExcelFileName, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldName, lcColorStyle, AppResources.XLVersion, 2, null); //lcColorStyle @ Blue, Red, Cyan, Orange
                        if (!string.IsNullOrWhiteSpace(lcStr))
                        {
                            // A file-sharing error, such as when the target workbook is already
                            // open in another program, is replaced with a shorter message before
                            // it is shown.
                            if (lcStr.Contains("The process cannot access the file"))
                            {
                                lcStr = "File Already Open Cannot Save the File";
                            }
                            AppControls.MessageHelper.Show(lcStr, "Excel");
                        }
                        IsLoading = false;
                       
                    }
                    #endregion
                }
                else
                {
                    AppControls.MessageHelper.Show("No records found for Export to Excel");
                    IsLoading = false;
                }
            }
            catch (Exception ex)
            {
                // Any exception in the export path ends here, including a FormatException from the
                // settlement parsing in GenExcelHeader.
                AppControls.MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region"Excel Heading"
        /// <summary>
        /// Builds the sections of the report header separated by '|', and stores the result in
        /// sRepHdr as well as returning it. Each filter falls back to an "All ..." label when its
        /// filter string is empty. Several message fields are set here as side effects.
        /// </summary>
        private string GenExcelHeader()
        {
            // The product text is split on commas. When there is more than one part, only the
            // first two are kept and "..." is appended: "A,B,C" becomes "A,B...", and so does
            // "A,B". A single item is used as it is.
            String[] lcProdCatSel1 = cbcProdCat.Text.Split(',');
            lcProdCat = new List<string>(lcProdCatSel1);
            lcProdCatSel = string.Empty;
            if (lcProdCat.Count > 1)
            {
                lcProdCatSel = lcProdCatSel1[0] + "," + lcProdCatSel1[1] + "...";
            }
            else
            {
                lcProdCatSel = cbcProdCat.Text;
            }
            Int32 lnSettleFrom, lnSettleTo;
            // The checkboxes are compared with true, so an unset (null) state falls back to the
            // combo's text.
            lcExchMsg = chkEntireExch.IsChecked == true ? "All Exchange" : cbcExchange.Text;
            lcZoneMsg = lcZoneFilter == string.Empty ? "All Zone" : lcZoneFilter;
            lcRegionMsg = lcRegionFilter == string.Empty ? "All Region" : lcRegionFilter;
            lcBranchMsg = lcBranchFilter == string.Empty ? "All Branch" : lcBranchFilter;
            // Whether the product filter is empty is decided by lcProductFilter, but the label
            // shown is the shortened lcProdCatSel.
            lcProductMsg = lcProductFilter == string.Empty ? "All Product" : lcProdCatSel;
            lcBooktypeMsg = chkBookType.IsChecked == true ? "All Book Type" : cbcBookType.Text;
            lcCompanyMsg = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter;
            // Int32.Parse runs even when the spin edits are disabled. Empty or non-numeric text
            // throws, and the exception reaches ExcelClick's catch.
            lnSettleFrom = Int32.Parse(spnSettlement.Text);
            lnSettleTo = Int32.Parse(spnSettleTo.Text);
            // The settlement range is included when either spin edit is enabled, for example
            // "Settlement From :- 10 Settlement To :- 20". Otherwise it is an empty string, which
            // leaves the header ending in '|'. cbcBookType_PopupClosed and the checkbox handlers
            // decide whether these spin edits are enabled.
            loSettleMentHeading = (spnSettlement.IsEnabled || spnSettleTo.IsEnabled == true ? "Settlement From :- " + lnSettleFrom + " Settlement To :- " + lnSettleTo : "");
            // ExcelHeadingOption is called before lcHeading is read in the next statement.
            ExcelHeadingOption();
            sRepHdr = lcHeading + CurrentCompany.FinancialYear + "|Dates :" + ddpFromDate.DisplayText + " To :" + ddpToDate.DisplayText + "|Exchange :" + lcExchMsg + " -:- Book Type :" + lcBooktypeMsg + " -:- Zone :" + lcZoneMsg + " -:- Region :" + lcRegionMsg
                    + "|Branch :" + lcBranchMsg + " -:- Product :" + lcProductMsg + "-:-Firm :" + lcCompanyMsg + "|" + loSettleMentHeading;
            return sRepHdr;
        }
        #endregion     
        #region ComboBox Opened Event
        /// <summary>
        /// Forces the popup shut on a read-only combo, so opening it shows no list. On an editable
        /// combo the popup stays open.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            var cb = (ComboBoxEdit)sender;
            if (cb.IsReadOnly) cb.IsPopupOpen = false;
            else cb.IsPopupOpen = true;
        }
        /// <summary>
        /// Reacts only to the Space key. Other keys, and controls that are neither ComboBoxEdit nor
        /// LookUpEditBase, pass through untouched.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            var cb = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (cb is ComboBoxEdit)
                {
                    ComboBoxEdit cb1 = (ComboBoxEdit)cb;
                    if (cb1.IsPopupOpen)
                        cb1.ClosePopup();
                    else
                        cb1.ShowPopup();
                }
                if (cb is LookUpEditBase)
                {
                    LookUpEditBase cb1 = (LookUpEditBase)cb;
                    if (cb1.IsPopupOpen)
                        cb1.ShowPopup();
                    else
                        cb1.ClosePopup();
                }
            }
        }
        #endregion
        
        #region Charts
        /// <summary>
        /// First records a chart-click history entry for the option types listed below. These calls
        /// attach no completion handler, unlike the one in ExcelClick. Then it builds a bar chart
        /// of the top rows, but only when the grid is loaded, the method caption contains "Top" and
        /// the option type is in the list; otherwise it shows a message.
        /// </summary>
        private void ChartClick()
        {
            if (OptionType == "ClientBrok913")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Cash + derivatives - Chart Click", 913);
            }
            if (OptionType == "ClientBrok915")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Segment Wise TurnOver - Chart Click", 915);
            }
            if (OptionType == "brClientBrok1120")
            {
                // Branch - Client Brokerage Compare - Client Wise Cross Month TurnOver Camparison
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Client Wise Cross Month TurnOver Camparison - Chart Click", 1120);
            }
            if (OptionType == "ClientBrok1646")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Client Brokerage Compare - Scrip Wise Brokerage - Chart Click", 1646);
            }
            if (OptionType == "MISReports547")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Scrip Brokerage Compare - Chart Click", 547);
            }
            if (OptionType == "BranchHOBr927")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Cash + Derivatives - Chart Click", 927);
            }
            if (OptionType == "BranchHOBr1004")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Daily Cumulative Comparision - Chart Click", 1004);
            }
            if (OptionType == "BranchHOBr1122")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Branch-HO Brokerage Compare - Cross Month Comparison - Chart Click", 1122);
            }
            if (OptionType == "famcomp991")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Cash+Derivatives - Chart Click", 991);
            }
            if (OptionType == "famcomp993")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Segment Wise TurnOver - Chart Click", 993);
            }
            if (OptionType == "famcomp1378")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Family Brokerage Compare - Cross Month Comparison - Chart Click", 1378);
            }
            if (OptionType == "RegionalBr1320")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Cash+Derivatives - Chart Click", 1320);
            }
            if (OptionType == "RegionalBr1322")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Segment Wise TurnOver - Chart Click", 1322);
            }
            if (OptionType == "RegionalBr1324")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Daily Cumulative Comparison - Chart Click", 1324);
            }
            if (OptionType == "RegionalBr1326")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Regional Brokerage Compare - Cross Month Comparison - Chart Click", 1326);
            }
            if (OptionType == "zonebrok1332") // Zonal Brokerage - Cash 
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Zonal Brokerage Comparison - Cash + Derivatives - Chart Click", 1332);
            }
            if (OptionType == "zonebrok1342") // Zonal Brokerage - Segment 
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("MIS Reports", "Zonal Brokerage Comparison - Segment Wise Zonal Turnover - Chart Click", 1342);
            }
            // Every part of this condition must hold. The "Top" test is a case-sensitive substring
            // match on the method combo's STr1 caption.
            if (grConCrossMonth.ItemsSource != null && cbcMethod.SelectedItem != null && (cbcMethod.SelectedItem as AppControls.tbllds).STr1.Contains("Top") && (OptionType == "famcomp991" || OptionType == "BranchHOBr927" || OptionType == "ClientBrok913" || OptionType == "ClientBrok915" || OptionType == "ClientBrok1120" || OptionType == "ClientBrok1274" || OptionType == "ClientBrok1646" || OptionType == "ClientBrok1706" || OptionType == "ClientBrok2688" || OptionType == "MISReports547" || OptionType == "BranchHOBr927" || OptionType == "BranchHOBr929" || OptionType == "BranchHOBr1004" || OptionType == "BranchHOBr1122" || OptionType == "famcomp993" || OptionType == "famcomp1378" || OptionType == "FirmBroker555" || OptionType == "FirmBroker557" || OptionType == "FirmBroker922" || OptionType == "MISReports1002" || OptionType == "zonebrok1332" || OptionType == "zonebrok1342" || OptionType == "zonebrok1344" || OptionType == "zonebrok1346" || OptionType == "RegionalBr1320" || OptionType == "RegionalBr1322" || OptionType == "RegionalBr1324" || OptionType == "RegionalBr1326" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "Teambrok1990" || OptionType == "Teambrok1992" || OptionType == "Introducer1986" || OptionType == "Introducer1988" || OptionType == "DealerBrok1369" || OptionType == "DealerBrok1371"))
            {
                string sBrokerage = (cbcMethod.SelectedItem as AppControls.tbllds).STr1;
                string Valuemember1 = string.Empty;
                // Maps the selected caption to the row property that gets charted, for example
                // "Top Turnover" to NETVOLPER. A caption that contains "Top" but matches none of
                // these cases leaves Valuemember1 empty.
                switch (sBrokerage)
                {
                    case "Top Gross Brokerage":
                        Valuemember1 = "BROKERAGE";
                        break;
                    case "Top Net Brokerage":
                        Valuemember1 = "NETBROKERAGE";
                        break;
                    case "Top Refund":
                        Valuemember1 = "NREFUND";
                        break;
                    case "Top Turnover":
                        Valuemember1 = "NETVOLPER";
                        break;
                    case "Top Other Income":
                        Valuemember1 = "NOTHERINCOME";
                        break;
                }
                // A new chart control is built on every click, and its bar-click event opens the
                // detailed multi-series chart handled below.
                _ChartControl = new MyChartControl(Model.MyChartType.BarChart);
                _ChartControl.BarChart_Click+=new MyChartControl.BarChartClick_EventHandler(_ChartControl_BarChart_Click);
                // Client names are the chart arguments, and the chosen property is both the value
                // and the default argument. GetArgumentSource supplies the other columns the chart
                // can switch to.
                _ChartControl.ChartArgumentDataMember = "CLIENTNAME";
                _ChartControl.ChartValueMember = Valuemember1;
                _ChartControl.DefaultArgument = Valuemember1;
                _ChartControl.ArgumentSource = GetArgumentSource();
                // The grid's rows are read as a List of getTurnOver. The same row objects are then
                // passed to the chart.
                List<Model.getTurnOver> lstgetTurnOver = grConCrossMonth.ItemsSource as List<Model.getTurnOver>;
                // The trimming is done in place on the grid's own row objects, so the grid also
                // sees the trimmed names. A null name becomes an empty string.
                foreach (Model.getTurnOver _RG in lstgetTurnOver)
                {
                    _RG.CLIENTNAME = _RG.CLIENTNAME == null ? "" : _RG.CLIENTNAME.Trim();
                }
                _ChartControl.ChartSource = lstgetTurnOver;
                // The tab title joins the top-count text and _Title. For example, spnTopXNo "10"
                // gives "Top 10 " followed by _Title.
                AddTabItem(_ChartControl, "Top " + spnTopXNo.Text + " " + _Title);
            }
            else
            {
                MyMessageHelper.ShowMessage("Chart available for Top Category's and valid data.");
            }
        }
        /// <summary>
        /// Builds a multi-series bar chart from every grid row, not only the bar that was clicked;
        /// sender and e are not read. Each grid row expands into five new rows, so 10 grid rows
        /// give 50 chart points. CLIENTCODE holds the series label, CLIENTNAME the argument and
        /// NGROSSBRKPIE the value.
        /// </summary>
        void _ChartControl_BarChart_Click(object sender, EventArgs e)
        {
            // New getTurnOver objects are created here, so the grid's own rows are not changed by
            // this chart.
            List<Model.getTurnOver> lstgetTurnOver = new List<Model.getTurnOver>();
            List<Model.getTurnOver> _Source_List = grConCrossMonth.ItemsSource as List<Model.getTurnOver>;
            foreach (Model.getTurnOver lStr in _Source_List)
            {
                lstgetTurnOver.Add(new Model.getTurnOver() { CLIENTCODE = "Purchase", CLIENTNAME = lStr.CLIENTNAME, NGROSSBRKPIE = lStr.NGROSSBRKPIE });
                lstgetTurnOver.Add(new Model.getTurnOver() { CLIENTCODE = "Sales", CLIENTNAME = lStr.CLIENTNAME, NGROSSBRKPIE = lStr.GROSSPURCH });
                lstgetTurnOver.Add(new Model.getTurnOver() { CLIENTCODE = "Net Sales/Purchase", CLIENTNAME = lStr.CLIENTNAME, NGROSSBRKPIE = lStr.GROSSSALES });
                lstgetTurnOver.Add(new Model.getTurnOver() { CLIENTCODE = "Brokrage", CLIENTNAME = lStr.CLIENTNAME, NGROSSBRKPIE = lStr.BROKERAGE });
                lstgetTurnOver.Add(new Model.getTurnOver() { CLIENTCODE = "Turn Over", CLIENTNAME = lStr.CLIENTNAME, NGROSSBRKPIE = lStr.NTURNPIE });
            }
            _BarChartControl = new MyChartControl(Model.MyChartType.MultiBarChart);
            _BarChartControl.ChartSeriesDataMember = "CLIENTCODE";
            _BarChartControl.ChartArgumentDataMember = "CLIENTNAME";
            _BarChartControl.ChartValueMember = "NGROSSBRKPIE";
            // A null argument source gives this chart no alternate value list, unlike the top
            // chart.
            _BarChartControl.ArgumentSource = null;
            _BarChartControl.ChartSource = lstgetTurnOver;
            AddTabItem(_BarChartControl, "Bar Chart");
        }
        /// <summary>
        /// Returns the alternate value columns offered by the top chart: eleven display-name and
        /// column pairs for the listed option types, and an empty list for any other. The option
        /// list is the same as the one ChartClick checks, so when called from there the eleven
        /// entries are always returned.
        /// </summary>
        private List<ComboBoxData> GetArgumentSource()
        {
            List<ComboBoxData> _List = new List<ComboBoxData>();
            if (OptionType == "famcomp991" || OptionType == "BranchHOBr927" || OptionType == "ClientBrok913" || OptionType == "ClientBrok915" || OptionType == "ClientBrok1120" || OptionType == "ClientBrok1274" || OptionType == "ClientBrok1646" || OptionType == "ClientBrok1706" || OptionType == "ClientBrok2688" || OptionType == "MISReports547" || OptionType == "BranchHOBr927" || OptionType == "BranchHOBr929" || OptionType == "BranchHOBr1004" || OptionType == "BranchHOBr1122" || OptionType == "famcomp993" || OptionType == "famcomp1378" || OptionType == "FirmBroker555" || OptionType == "FirmBroker557" || OptionType == "FirmBroker922" || OptionType == "MISReports1002" || OptionType == "zonebrok1332" || OptionType == "zonebrok1342" || OptionType == "zonebrok1344" || OptionType == "zonebrok1346" || OptionType == "RegionalBr1320" || OptionType == "RegionalBr1322" || OptionType == "RegionalBr1324" || OptionType == "RegionalBr1326" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "Teambrok1990" || OptionType == "Teambrok1992" || OptionType == "Introducer1986" || OptionType == "Introducer1988" || OptionType == "DealerBrok1369" || OptionType == "DealerBrok1371")
            {
                _List.Add(new ComboBoxData { DisplayMember = "Gross Purchase", CValueMember = "GROSSPURCH" });
                _List.Add(new ComboBoxData { DisplayMember = "Gross Sales", CValueMember = "GROSSSALES" });
                _List.Add(new ComboBoxData { DisplayMember = "Total Volume", CValueMember = "TOTALVOL" });
                _List.Add(new ComboBoxData { DisplayMember = "Net Purchase", CValueMember = "NETPSVALUE" });
                _List.Add(new ComboBoxData { DisplayMember = "Brokerage", CValueMember = "BROKERAGE" });
                _List.Add(new ComboBoxData { DisplayMember = "Volume Percentage", CValueMember = "VOLPER" });
                _List.Add(new ComboBoxData { DisplayMember = "Net Brokerage", CValueMember = "NETBROKERAGE" });
                _List.Add(new ComboBoxData { DisplayMember = "Net Volume Percentage", CValueMember = "NETVOLPER" });
                _List.Add(new ComboBoxData { DisplayMember = "Inclusive Brokerage", CValueMember = "NINCLBROK" });
                _List.Add(new ComboBoxData { DisplayMember = "Refund", CValueMember = "NREFUND" });
                _List.Add(new ComboBoxData { DisplayMember = "Other Income", CValueMember = "NOTHERINCOME" });
            }
            return _List;
        }
        #endregion
        #region Closed
        /// <summary>
        /// Disables the settlement range when every book type is selected and enables it otherwise,
        /// which in turn decides whether GenExcelHeader adds the settlement line. The test only
        /// compares counts, so 4 of 4 selected disables it and 3 of 4 enables it. A null
        /// ItemsSource returns early. An ItemsSource that is not a List of Booktype makes mList
        /// null and takes the enabling branch.
        /// </summary>
        private void cbcBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cbcBookType.ItemsSource == null) return;
            IEnumerable<Model.Booktype> mList = cbcBookType.ItemsSource as List<Model.Booktype>;
            if (cbcBookType.SelectedItems != null && mList != null && cbcBookType.SelectedItems.Count == mList.Count())
            {
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
            }
            else
            {
                spnSettlement.IsEnabled = true;
                spnSettleTo.IsEnabled = true;
            }
        }
        #endregion
       
        /// <summary>
        /// Opens the preview output through OptionSelect. Any exception is shown as a message
        /// instead of propagating.
        /// </summary>
        private void btnExport_Click(object sender, BasicButtonArgs e)
        {
            try
            { 
                OptionSelect("Preview", ""); //PREVIEW FORM -- COMMON FOR BRANCH - HO BROKERAGE COMPARE - 927, 929, 931, CLIENT BROKERAGE - 1120, MATERIALITY REPORT - 549
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// DelayedExecute defers focusing the output combo until after the file window has finished
        /// opening.
        /// </summary>
        private void CrossMonthMainFile_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() => { cboOutPut.Focus(); });
        }

        #region checkbox_click

        /// <summary>
        /// Choosing the entire exchange disables the exchange and book-type combos, forces the
        /// all-book-type box checked and read-only, and turns off the settlement range. Setting
        /// chkBookType.IsChecked from false to true also raises chkBookType_Checked.
        /// </summary>
        private void chkEntireExch_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExch.IsChecked == true)
            {
                cbcExchange.IsEnabled = false;
                cbcBookType.IsEnabled = false;
                chkBookType.IsChecked = true;
                chkBookType.IsReadOnly = true;
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
                chkExchFlag = false;
            }
        }

        /// <summary>
        /// Disables the book-type combo and clears chkBooktypeFlag while all book types are chosen.
        /// </summary>
        private void chkBookType_Checked(object sender, RoutedEventArgs e)
        {
            if (chkBookType.IsChecked == true)
            {
                cbcBookType.IsEnabled = false;
                chkBooktypeFlag = false;
            }
        }

        /// <summary>
        /// Selects the combo's first item and locks the combo.
        /// </summary>
        private void chkProduct_Checked(object sender, RoutedEventArgs e)
        {
            cbcProdCat.IsEnabled = false;
            chkProdFlag = false;
            cbcProdCat.SelectedIndex = 0;
        }

        /// <summary>
        /// Selects every firm and locks the combo.
        /// </summary>
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = false;
            chkFirmFlag = false;
            cbcFirm.SelectAllItems();
        }

        
        /// <summary>
        /// Restores the current company's firm number as the only text in the combo.
        /// </summary>
        private void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
            cbcFirm.Text = CurrentCompany.Firmnumber.ToString();
            chkFirmFlag = true;
        }

        
        /// <summary>
        /// Re-enables the exchange combo and the settlement range and makes the book-type box
        /// editable again, but leaves it checked. cbcBookType therefore stays disabled until
        /// chkBookType is unchecked.
        /// </summary>
        private void chkEntireExch_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkEntireExch.IsChecked == false)
                {
                    cbcExchange.IsEnabled = true;
                    chkBookType.IsReadOnly = false;
                    spnSettlement.IsEnabled = true;
                    spnSettleTo.IsEnabled = true;
                    chkExchFlag = true;
                }
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Re-enables the book-type combo and the settlement range. A later popup close on
        /// cbcBookType may disable the settlement range again when every item is selected.
        /// </summary>
        private void chkBookType_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (chkBookType.IsChecked == false)
                {
                    cbcBookType.IsEnabled = true;
                    chkBooktypeFlag = true;
                    spnSettlement.IsEnabled = true;
                    spnSettleTo.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// The focus call is queued on the dispatcher, so it runs after the current checkbox event
        /// has finished.
        /// </summary>
        private void chkProduct_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcProdCat.IsEnabled = true;
            chkProdFlag = true;
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                cbcProdCat.Focus();
            }));
        }

        /// <summary>
        /// Only re-enables the firm combo. Unlike chkFirm_Unchecked, it neither sets chkFirmFlag
        /// nor resets the combo's text.
        /// </summary>
        private void chkCompany_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcFirm.IsEnabled = true;
        }

        /// <summary>
        /// _Branchcode must hold at least one entry, because First throws on an empty sequence. The
        /// first branch is marked selected, its code is shown, and the lookup is locked.
        /// </summary>
        private void chkBranch_Checked(object sender, RoutedEventArgs e)
        {
            _Branchcode.First().NSelect = true;
            leBranch.Text = _Branchcode.FirstOrDefault().BRANCHCODE;
            leBranch.IsEnabled = false;
            chkBranchFlag = false;
        }

        /// <summary>
        /// Re-enables the branch lookup without clearing the NSelect flag set when the box was
        /// checked.
        /// </summary>
        private void chkBranch_Unchecked(object sender, RoutedEventArgs e)
        {
            leBranch.IsEnabled = true;
            chkBranchFlag = true;
        }

        /// <summary>
        /// Selects every zone and locks the combo; any exception is shown as a message.
        /// </summary>
        private void chkZone_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                cbcZone.IsEnabled = false;
                chkZoneFlag = false;
                cbcZone.SelectAllItems();
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Re-enables the zone combo but keeps the full selection made when the box was checked.
        /// </summary>
        private void chkZone_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcZone.IsEnabled = true;
            chkZoneFlag = true;
        }

        #endregion
    }
}
