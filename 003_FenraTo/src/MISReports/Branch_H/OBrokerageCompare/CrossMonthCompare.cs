/*
 * Supplies the report-type headings, startup focus, shortcut-key list and teardown for a WPF
 * report control that compares turnover and brokerage across months. Most behaviour branches on
 * the string OptionType, which selects one of many report variants (branch, client, family,
 * dealer, region, zone and others) that share this single control. GetTitle and
 * DefaultFocusableControl read OptionType, while ShortCutBind and InfoClick feed the shortcut-info
 * panel. Dispose is the counterpart to setup: it detaches handlers from editors, charts and three
 * asynchronous service proxies, aborts those proxies, resets the filter state and drops the
 * control references.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using AppControls;
using Microsoft.VisualBasic;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        /// <summary>
        /// Sets the tab caption to one fixed zoomed dealer-performance title. The OptionType
        /// argument is not read, so every caller gets the same text, matching what GetTitle returns
        /// for "ClientBrok2924Zoom".
        /// </summary>
        void GetTabHeading(string OptionType)
        {
            TabHeader = "Dealer Performance (Mapped Basis) - Zoomed";
        }

        /// <summary>
        /// Only raises the ShowShortcutKeyInfo flag. This method never clears it.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        void ShortCutBind()
        {
            // A fresh list replaces the inherited one on each call, so binding again yields three
            // rows instead of appending duplicates.
            base.lstShortcutInfo = new System.Collections.Generic.List<tbllds>();
            // Each row holds the action name, its key chord and a description for the shortcut
            // grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Printer", STr2 = "Alt + P", STr3 = "Print Option" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        public string GetTitle()
        {
            // The export header is assigned before any heading lookup, so it is refreshed even
            // when OptionType matches no branch and the method returns an empty string.
            grVwCrossMonthView.CustomReportHeader = GenExcelHeader();
            string lcHeading = string.Empty;

            // String equality here is ordinal and case-sensitive, so "clientbrok2924" would match
            // nothing. Several codes share a heading: "DealerBrok2845" and "RegionalBr2847" both
            // give "National Ranking", and "Introducer1409" and "Introducer1986" both give the
            // introducer brokerage title.
            if (OptionType == "BranchHOBr1122")
                lcHeading = "Branch Wise Cross Month Turnover Comparison";
            else if (OptionType == "MISReports547")
                lcHeading = "Scrip Wise Turnover + Brokerage Comparison";
            else if (OptionType == "famcomp1378")
                lcHeading = "Family Wise Cross Month Turnover Comparison";
            else if (OptionType == "ClientBrok1120")
                lcHeading = "Client Wise Cross Month Turnover Comparison";
            else if (OptionType == "DealerBrok1369")
                lcHeading = "Dealer Turnover + Brokerage Comparison";
            else if (OptionType == "DealerBrok1371")
                lcHeading = "Dealer Wise Cross Month Turnover Comparison";
            else if (OptionType == "Introducer1988")
                lcHeading = "Introducer Wise Cross Month Turnover Comparison";
            else if (OptionType == "Teambrok1992")
                lcHeading = "Team Leader Wise Cross Month Turnover Comparison";
            else if (OptionType == "RegionalBr1326")
                lcHeading = "Region Wise Cross Month Turnover Comparison";
            else if (OptionType == "zonebrok1346")
                lcHeading = "Zonal Wise Cross Month Turnover Comparison";
            else if (OptionType == "ClientBrok1646")
                lcHeading = "Client's/Scrip Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok1706")
                lcHeading = "Instrument Wise Turnover";
            else if (OptionType == "ClientBrok913")
                lcHeading = "Client's Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok915")
                lcHeading = "Segment Wise Client's Turnover + Brokerage Comparison";
            else if (OptionType == "famcomp991")
                lcHeading = "Family Turnover + Brokerage Comparison";
            else if (OptionType == "BranchHOBr927")
                lcHeading = "Branch Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok1274")
                lcHeading = "Client's Extra Charges Bifurcation";
            else if (OptionType == "PersonalAd2565")
                lcHeading = "Client's Extra Charges - Brokerage";
            else if (OptionType == "RegionalBr1320")
                lcHeading = "Regional Turnover + Brokerage Comparison";
            else if (OptionType == "zonebrok1332")
                lcHeading = "Zonal Turnover + Brokerage Comparison";
            else if (OptionType == "zonebrok1342")
                lcHeading = "Segment Wise Zonal Turnover + Brokerage Comparison";
            else if (OptionType == "BranchHOBr929")
                lcHeading = "Segment Wise Branch Turnover + Brokerage Comparison";
            else if (OptionType == "ClientTurn580")
                lcHeading = "Client Wise Bifurcation Turnover Comparison";
            else if (OptionType == "ClientTurn582")
                lcHeading = "Scrip Wise Bifurcation Turnover Comparison";
            else if (OptionType == "Teambrok1990")
                lcHeading = "Team Leader Turnover + Brokerage Comparison";
            else if (OptionType == "Introducer1409")
                lcHeading = "Introducer Turnover + Brokerage Comparison";
            else if (OptionType == "MISReports1002")
                lcHeading = "Terminal Wise Turnover + Brokerage Comparison";
            else if (OptionType == "FamilyWise377")
                lcHeading = "Family's Turnover Bifurcation";
            else if (OptionType == "SubGroupWi930")
                lcHeading = "Sub-Group Turnover Bifurcation";
            else if (OptionType == "Introducer1986")
                lcHeading = "Introducer Turnover + Brokerage Comparison";
            else if (OptionType == "RegionalBr1322")
                lcHeading = "Segment Wise Region Turnover + Brokerage Comparison";
            else if (OptionType == "FirmBroker555")
                lcHeading = "Firm's Turnover + Brokerage Comparison";
            else if (OptionType == "ClientTurn1654")
                lcHeading = "Clearing Member Details";
            else if (OptionType == "BranchHOBr1004")
                lcHeading = "Branch Daily-Cumulative Comparision";
            else if (OptionType == "RegionalBr1324")
                lcHeading = "Regional Daily-Cumulative Comparision";
            else if (OptionType == "zonebrok1344")
                lcHeading = "Zonal Daily-Cumulative Comparision";
            else if (OptionType == "famcomp993")
                lcHeading = "Segment Wise Family Turnover + Brokerage Comparison";
            else if (OptionType == "FirmBroker557")
                lcHeading = "Datewise Client's Turnover + Brokerage Comparison";
            else if (OptionType == "FirmBroker922")
                lcHeading = "Date Wise Segment Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok2688")
                lcHeading = "Delayed Payment Charges";
            else if (OptionType == "DealerBrok2845")
                lcHeading = "National Ranking";
            else if (OptionType == "RegionalBr2847")
                lcHeading = "National Ranking";
            else if (OptionType == "ClientBrok2924")
                lcHeading = "Dealer Performance (Mapped Basis)";
            else if (OptionType == "ClientBrok2924Zoom")
                lcHeading = "Dealer Performance (Mapped Basis) - Zoomed";
            
            // An unrecognised or null OptionType falls through every test and yields string.Empty,
            // never null. For example, "Teambrok1992" returns the team leader cross-month title,
            // but "Teambrok1993" returns "".
            return lcHeading;
        }

        /// <summary>
        /// Chooses which editor gets focus first, based on the report variant.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                // These three codes are the daily-cumulative variants (branch, regional, zonal in
                // GetTitle), which start on the entire-exchange check box. Every other variant,
                // including unknown codes, starts on the report-level combo. After Dispose has
                // nulled both controls, this property returns null.
                if(OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344") 
                    return chkEntireExch;
                else
                    return cbcReportLevel;
            }
        }
        
        #region Dispose
        public void Dispose()
        {
            // Editor event handlers are removed first, while the control references are still set.
            // The same controls are nulled further down, and unsubscribing after that point would
            // throw NullReferenceException.
            cboOutPut.SelectedIndexChanged -= new RoutedEventHandler(cboOutPut_SelectedIndexChanged);
            cbcZone.SelectedIndexChanged -= new RoutedEventHandler(cbcZone_SelectedIndexChanged);
            cbcExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            // One shared ComboBoxKeyEvent handler serves all the listed combos and lookup editors.
            // Each one must be detached separately.
            cbcBookType.KeyDown -= ComboBoxKeyEvent;
            cbcData.KeyDown -= ComboBoxKeyEvent;
            cbcExchange.KeyDown -= ComboBoxKeyEvent;
            cbcFirm.KeyDown -= ComboBoxKeyEvent;
            cbcProdCat.KeyDown -= ComboBoxKeyEvent;
            cbcReportLevel.KeyDown -= ComboBoxKeyEvent;
            cbcZone.KeyDown -= ComboBoxKeyEvent;
            cboOutPut.KeyDown -= ComboBoxKeyEvent;
            leBranch.KeyDown -= ComboBoxKeyEvent;
            leRegion.KeyDown -= ComboBoxKeyEvent;
            leBranch.PopupClosed -= leBranch_PopupClosed;
            leRegion.PopupClosed -= leRegion_PopupClosed;
            cbcBookType.PopupClosed -= cbcBookType_PopupClosed;
            // The bar chart may never have been created, so its click handler is detached only
            // when the chart exists. Disposal of the chart itself comes at the end.
            if (_BarChartControl != null)
                _BarChartControl.BarChart_Click -= _ChartControl_BarChart_Click;

            // The main report proxy is aborted to stop any request in flight. It is then unhooked
            // from each of its completion events (cross-month, DOS-file, turnover, extra levies
            // and details). Nulling it makes a second Dispose call skip this block.
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.getCrossmonthCompleted -= loWebSrv_getCrossmonthCompleted;
                loWebSrv.getCrossMonthDosFileCompleted -= loWebSrv_getDosFileCompleted;
                loWebSrv.GetTurnoverCompleted -= loWebSrv_GetTurnoverCompleted;
                loWebSrv.getTurnOverDosFileCompleted -= loWebSrv_getTurnOverDosFileCompleted;
                loWebSrv.getExtraLeviesCompleted -= loWebSrv_getExtraLeviesCompleted;
                loWebSrv.getExtraLeviesDosFileCompleted -= loWebSrv_getExtraLeviesDosFileCompleted;
                loWebSrv.getCrossMonthDetailsCompleted -= loWebSrv_getCrossMonthDetailsCompleted;
                loWebSrv = null;
            }
            // A second proxy carries its own cross-month, levies and turnover completions. Its
            // handlers are separate methods from those on loWebSrv, so it needs its own unhooking.
            if (loRptCmnthSrv != null)
            {
                loRptCmnthSrv.Abort();
                loRptCmnthSrv.getCrossmonthCompleted -= loRptCmnthSrv_getCrossmonthCompleted;
                loRptCmnthSrv.getExtraLeviesCompleted -= loRptLevies_getExtraLeviesCompleted;
                loRptCmnthSrv.GetTurnoverCompleted -= loRptSrv_GetTurnoverCompleted;
                loRptCmnthSrv = null;
            }
            // The option-history proxy follows the same abort, unhook and null sequence.
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }

            _BookType = null;
            _Regioncode = null; _Branchcode = null; _ZonalMaster = null;

            // Every text filter and heading string is set to null, not empty. Any code that reads
            // them after disposal must cope with null.
            lcHeading = lcCodeHeading = lcNameHeading = lcClientCode = lcExcelFileName = lcSheetName = lcClientName = tcExchangeCode = tnReportOutput = lcReportNo = tcBooktypecode = lcZoneFilter = lcRegionFilter = lcFirmFilter = lcBranchFilter = lcExchangeFilter = lcProductFilter = lcIudsstring = lcColorStyle = lcFieldName = null;
            // Numeric settings, including settlement range bounds and the entire-zone,
            // entire-region and entire-branch switches, all return to zero.
            lnEntireZone = lnEntireRegion = lnstkprice = lnEntireBranch = tnStartsettlement = tnEndSettlement = lnpreviousyear = tnIgnorefirmnumber = 0;
            _Shift = false;
            tnEntireexchange= tnEntirebooktype = lnEntireProduct = 0;
            chkExchFlag = chkProdFlag = chkZoneFlag = chkBooktypeFlag = false;
            // Unlike the other check flags, the firm flag is reset to true rather than false.
            chkFirmFlag = true;
            chkBranchFlag = chkRegionFlag = false;

            loMethod = null;

            // Dropping the layout and editor references lets the visual tree and its data be
            // collected while the host still holds this control. From here on, members that touch
            // these controls, such as GetTitle with grVwCrossMonthView, would throw.
            lyoutCtrl = null; lyoutgrp = null; lyoutgr1 = null; lytReport = null; cbcReportLevel = null;
            lblExch =null; chkEntireExch =null; cbcExchange =null; chkBookType =null; cbcBookType =null; NSelect =null;
            spnSettlement =null; spnSettleTo =null;
            lytProduct =null; cbcProdCat =null;
            lblDateFrom =null; ddpFromDate =null; lblDateTo =null; ddpToDate =null;
            lytGrpOption =null; lblOptions =null; chkOption =null;
            lblpy = null; chkPY = null;
            lytZone =null; cbcZone =null;
            lblRegion =null; leRegion =null;
            lygrpBranch =null;chkBranch =null; lblBranch =null; leBranch =null;
            lblFirm =null; cbcFirm =null;
            myFlipper =null; BtnBasic =null;
            grConCrossMonth =null; grVwCrossMonthView =null; ctxtOpt = null;
            prgrBar1 = null; CrossMonthMainFile =null; bsyIndctr =null;
            lblOutPut=null; cboOutPut=null; lblFilename=null; ctxtFilename=null; lblNoOfCopies=null;
            spnCopies=null; lblOrderDataBy =null; cbcData=null; lblAscend =null; chkAscending =null;
            navCrudOK=null; prgrBar=null;

            // The pie chart control is disposed before its reference is cleared. If it was never
            // created, only the null assignment runs.
            if (_ChartControl != null)
                _ChartControl.Dispose();
            _ChartControl = null;
            // The bar chart's click handler was already removed above, so only its own disposal
            // remains here.
            if (_BarChartControl != null)
                _BarChartControl.Dispose();
            _BarChartControl = null;

        }

        #endregion
    }
}
