/*
 * Two completion handlers for asynchronous report-service calls. One handles balance-sheet data
 * and the other handles schedule data. Each unpacks the returned zip as XML and opens one of two
 * report layouts. Each handler first detaches itself from its service event, clears the loading
 * state and stops the flipper timer, so a later request has to subscribe it again. The
 * lcOptionType field, set elsewhere in the class, decides which layout is built. Every branch
 * sends the company details, the date range, the unpacked file name and a short summary of six
 * filter selections.
 */
using AppControls;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.ReportDataProxy;
using DevExpress.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;

namespace FenraTo.MainReport.PLStatement
{
    public partial class PLPeriodicalBalance
    {
        /// <summary>
        /// Runs when getBalanceSheetCompleted fires. If lcOptionType is "BalanceShe1925" it builds
        /// a MonthBreakupBalance report; for any other value it builds a PeriodicalPL report.
        /// </summary>
        private void loRptSrv_getBalanceSheetCompleted(object sender, getBalanceSheetCompletedEventArgs e)
        {
            // Removing the handler here means each subscription produces at most one callback.
            // Without it, a caller that subscribes before every request would run this handler
            // several times per completion and open duplicate reports.
            loRptSrv.getBalanceSheetCompleted -= new EventHandler<getBalanceSheetCompletedEventArgs>(loRptSrv_getBalanceSheetCompleted);
            // Both resets happen before the error check, so the busy state and timer stop whether
            // the call failed or succeeded.
            IsLoading = false;
            myFlipper.StopTimer();

            // On failure the error is shown and nothing else runs: no file is unpacked and no
            // report is opened.
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                // The downloaded archive is unpacked before any report object is created, with
                // ".xml" as the extension argument.
                DeCompressor.UnZipFile(e.Result, ".xml", false);

                // This is an exact, case-sensitive match. Any other value, including null, falls
                // to the PeriodicalPL branch.
                if (lcOptionType == "BalanceShe1925")
                {
                    Web.Reports.MonthBreakupBalance loRpt = new Web.Reports.MonthBreakupBalance();
                    // The heading uses PreFinancialYear, while lcFinancialYear below takes
                    // CurrentCompany.FinancialYear, so the two parameters can come from different
                    // sources.
                    loRpt.Parameters["hdMainHeading"].Value = "MONTHLY BREAKUP BALANCE FOR F. Y. : " + PreFinancialYear;
                    loRpt.Parameters["hdReportNo"].Value = "358";
                    loRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loRpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    loRpt.Parameters["hdCompAddress1"].Value = CurrentCompany.address1;
                    loRpt.Parameters["hdCompAddress2"].Value = CurrentCompany.address2;

                    // The text is split on bare commas, so any spaces after a comma stay on the
                    // following piece.
                    String[] CurrentZones = cbcZone.Text.Split(',');
                    // The summary rule is the same for all six filters. A checked "All" box wins,
                    // and a null IsChecked counts as unchecked. Three or fewer pieces show the
                    // text unchanged: "North,South" splits into 2 pieces and stays "North,South".
                    // More pieces show the first three plus "...": "A,B,C,D" becomes "A, B, C...".
                    // Empty text splits into one empty piece, so the parameter becomes an empty
                    // string.
                    loRpt.Parameters["hdZone"].Value = (chkZone.IsChecked == true) ? "All" : CurrentZones.Count() <= 3 ? cbcZone.Text : CurrentZones[0] + ", " + CurrentZones[1] + ", " + CurrentZones[2] + "...";
                    
                    String[] CurrentRegions = leRegion.Text.Split(',');
                    loRpt.Parameters["hdRegion"].Value = (chkRegion.IsChecked == true) ? "All" : CurrentRegions.Count() <= 3 ? leRegion.Text : CurrentRegions[0] + ", " + CurrentRegions[1] + ", " + CurrentRegions[2] + "...";

                    String[] CurrentBranches = leBranch.Text.Split(',');
                    loRpt.Parameters["hdBranch"].Value = (chkBranch.IsChecked == true) ? "All" : CurrentBranches.Count() <= 3 ? leBranch.Text : CurrentBranches[0] + ", " + CurrentBranches[1] + ", " + CurrentBranches[2] + "...";

                    String[] CurrentExchange = cbcExchange.Text.Split(',');
                    loRpt.Parameters["hdExchange"].Value = (chkExchange.IsChecked == true) ? "All" : CurrentExchange.Count() <= 3 ? cbcExchange.Text : CurrentExchange[0] + ", " + CurrentExchange[1] + ", " + CurrentExchange[2] + "...";

                    String[] CurrentProduct = cbcProduct.Text.Split(',');
                    loRpt.Parameters["hdProduct"].Value = (chkProduct.IsChecked == true) ? "All" : CurrentProduct.Count() <= 3 ? cbcProduct.Text : CurrentProduct[0] + ", " + CurrentProduct[1] + ", " + CurrentProduct[2] + "...";

                    String[] CurrentFirm = cbcFirm.Text.Split(',');
                    // The value is "Yes" whenever the selection-criteria text contains this phrase
                    // anywhere, case-sensitively, and "No" otherwise.
                    loRpt.Parameters["hdPrevYearComp"].Value = (cboSelectionCriteria.Text.Contains("Previous Year Comparison"))?"Yes":"No";
                    loRpt.Parameters["hdFirmCode"].Value = (chkFirm.IsChecked == true) ? "All" : CurrentFirm.Count() <= 3 ? cbcFirm.Text : CurrentFirm[0] + ", " + CurrentFirm[1] + ", " + CurrentFirm[2] + "...";
                    // The date editors' DisplayText is sent here as formatted strings, unlike the
                    // PeriodicalPL branch, which sends DateTime values.
                    loRpt.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                    loRpt.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                    // Replace strips every occurrence of ".zip", not just a trailing one. For
                    // example, "bs42.zip" becomes "bs42".
                    loRpt.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    loRpt.Parameters["lcOptionType"].Value = lcOptionType;
                    // The ReportModel is not stored, so whatever showing the report involves has
                    // to happen inside its constructor.
                    new ReportModel(loRpt, this, null, true);
                }
                else
                {
                    // The PeriodicalPL layout uses "pc"-prefixed parameter names in place of the
                    // "hd" names used by MonthBreakupBalance.
                    FenraTo.Web.Reports.PeriodicalPL loRpt = new FenraTo.Web.Reports.PeriodicalPL();
                    loRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loRpt.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    // Here both the financial-year parameter and the heading come from
                    // PreFinancialYear.
                    loRpt.Parameters["pcFinanceyear"].Value = PreFinancialYear;
                    loRpt.Parameters["pcMainHeading"].Value = "BALANCE SHEET FOR THE FINANCIAL YEAR : " + PreFinancialYear;
                    loRpt.Parameters["pcCompanyAddress1"].Value = CurrentCompany.address1;
                    loRpt.Parameters["pcCompanyAddress2"].Value = CurrentCompany.address2;
                    // The date values are passed as DateTime objects rather than display text, so
                    // the report's own formatting decides how they appear.
                    loRpt.Parameters["pcFromDate"].Value = ddpdtStart.DateTime;
                    loRpt.Parameters["pcToDate"].Value = ddpdtEndTo.DateTime;
                    // The option type is the fixed string "BalanceShe1923" rather than the
                    // lcOptionType field.
                    loRpt.Parameters["pcOptionType"].Value = "BalanceShe1923";

                    // These six summaries follow the same three-way rule as the
                    // MonthBreakupBalance branch, only under different parameter names.
                    String[] CurrentZones = cbcZone.Text.Split(',');
                    loRpt.Parameters["pcZone"].Value = (chkZone.IsChecked == true) ? "All" : CurrentZones.Count() <= 3 ? cbcZone.Text : CurrentZones[0] + ", " + CurrentZones[1] + ", " + CurrentZones[2] + "...";

                    String[] CurrentRegions = leRegion.Text.Split(',');
                    loRpt.Parameters["pcRegion"].Value = (chkRegion.IsChecked == true) ? "All" : CurrentRegions.Count() <= 3 ? leRegion.Text : CurrentRegions[0] + ", " + CurrentRegions[1] + ", " + CurrentRegions[2] + "...";

                    String[] CurrentBranches = leBranch.Text.Split(',');
                    loRpt.Parameters["pcBranch"].Value = (chkBranch.IsChecked == true) ? "All" : CurrentBranches.Count() <= 3 ? leBranch.Text : CurrentBranches[0] + ", " + CurrentBranches[1] + ", " + CurrentBranches[2] + "...";

                    String[] CurrentExchange = cbcExchange.Text.Split(',');
                    loRpt.Parameters["pcExchange"].Value = (chkExchange.IsChecked == true) ? "All" : CurrentExchange.Count() <= 3 ? cbcExchange.Text : CurrentExchange[0] + ", " + CurrentExchange[1] + ", " + CurrentExchange[2] + "...";

                    String[] CurrentProduct = cbcProduct.Text.Split(',');
                    loRpt.Parameters["pcProduct"].Value = (chkProduct.IsChecked == true) ? "All" : CurrentProduct.Count() <= 3 ? cbcProduct.Text : CurrentProduct[0] + ", " + CurrentProduct[1] + ", " + CurrentProduct[2] + "...";

                    String[] CurrentFirm = cbcFirm.Text.Split(',');
                    // The firm summary goes to pcFirm here, whereas the other layout uses
                    // hdFirmCode.
                    loRpt.Parameters["pcFirm"].Value = (chkFirm.IsChecked == true) ? "All" : CurrentFirm.Count() <= 3 ? cbcFirm.Text : CurrentFirm[0] + ", " + CurrentFirm[1] + ", " + CurrentFirm[2] + "...";

                    new ReportModel(loRpt, this, null, true);
                }
            }
        }

        /// <summary>
        /// Runs when getScheduleCompleted fires and mirrors the balance-sheet handler: detach,
        /// reset busy state, show any error or unpack, then pick a layout. The layout is chosen by
        /// matching lcOptionType against "Schedule1922".
        /// </summary>
        private void loRptSrv_getScheduleCompleted(object sender, getScheduleCompletedEventArgs e)
        {
            // Detaching keeps one completion from firing this handler more than once if it is
            // subscribed before each request.
            loRptSrv.getScheduleCompleted -= new EventHandler<getScheduleCompletedEventArgs>(loRptSrv_getScheduleCompleted);
            IsLoading = false;
            myFlipper.StopTimer();

            if (e.Error != null)
            {
                // The method stops after showing the error; the result is never read on this path.
                MessageHelper.Show(e.Error);
            }
            else
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);

                // Exact match only. Every other option type, including null, produces the
                // PeriodicalPL schedule report.
                if (lcOptionType == "Schedule1922")
                {
                    Web.Reports.MonthBreakupBalance loRpt = new Web.Reports.MonthBreakupBalance();
                    // The schedule heading carries no financial year, and the report number is
                    // "359" rather than the balance sheet's "358".
                    loRpt.Parameters["hdMainHeading"].Value = "MONTHLY BREAKUP BALANCE";
                    loRpt.Parameters["hdReportNo"].Value = "359";
                    loRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loRpt.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                    loRpt.Parameters["hdCompAddress1"].Value = CurrentCompany.address1;
                    loRpt.Parameters["hdCompAddress2"].Value = CurrentCompany.address2;

                    // The same split-and-truncate summary is applied to each filter. For example,
                    // "Z1,Z2,Z3,Z4,Z5" becomes "Z1, Z2, Z3..." unless the zone "All" box is
                    // checked.
                    String[] CurrentZones = cbcZone.Text.Split(',');
                    loRpt.Parameters["hdZone"].Value = (chkZone.IsChecked == true) ? "All" : CurrentZones.Count() <= 3 ? cbcZone.Text : CurrentZones[0] + ", " + CurrentZones[1] + ", " + CurrentZones[2] + "...";

                    String[] CurrentRegions = leRegion.Text.Split(',');
                    loRpt.Parameters["hdRegion"].Value = (chkRegion.IsChecked == true) ? "All" : CurrentRegions.Count() <= 3 ? leRegion.Text : CurrentRegions[0] + ", " + CurrentRegions[1] + ", " + CurrentRegions[2] + "...";

                    String[] CurrentBranches = leBranch.Text.Split(',');
                    loRpt.Parameters["hdBranch"].Value = (chkBranch.IsChecked == true) ? "All" : CurrentBranches.Count() <= 3 ? leBranch.Text : CurrentBranches[0] + ", " + CurrentBranches[1] + ", " + CurrentBranches[2] + "...";

                    String[] CurrentExchange = cbcExchange.Text.Split(',');
                    loRpt.Parameters["hdExchange"].Value = (chkExchange.IsChecked == true) ? "All" : CurrentExchange.Count() <= 3 ? cbcExchange.Text : CurrentExchange[0] + ", " + CurrentExchange[1] + ", " + CurrentExchange[2] + "...";

                    String[] CurrentProduct = cbcProduct.Text.Split(',');
                    loRpt.Parameters["hdProduct"].Value = (chkProduct.IsChecked == true) ? "All" : CurrentProduct.Count() <= 3 ? cbcProduct.Text : CurrentProduct[0] + ", " + CurrentProduct[1] + ", " + CurrentProduct[2] + "...";

                    String[] CurrentFirm = cbcFirm.Text.Split(',');
                    // Here the firm summary is set before hdPrevYearComp, which is the reverse of
                    // the balance-sheet branch. Each assignment targets its own named parameter,
                    // so the order makes no difference.
                    loRpt.Parameters["hdFirmCode"].Value = (chkFirm.IsChecked == true) ? "All" : CurrentFirm.Count() <= 3 ? cbcFirm.Text : CurrentFirm[0] + ", " + CurrentFirm[1] + ", " + CurrentFirm[2] + "...";
                    loRpt.Parameters["hdPrevYearComp"].Value = (cboSelectionCriteria.Text.Contains("Previous Year Comparison")) ? "Yes" : "No";
                    loRpt.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                    loRpt.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                    // The file name passed to the report is the zip name with ".zip" removed.
                    loRpt.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    loRpt.Parameters["lcOptionType"].Value = lcOptionType;
                    new ReportModel(loRpt, this, null, true);
                }
                else
                {
                    // Unlike the balance-sheet PeriodicalPL branch, this one sets no
                    // pcMainHeading. That parameter keeps whatever value the report class gives
                    // it.
                    FenraTo.Web.Reports.PeriodicalPL loRpt = new FenraTo.Web.Reports.PeriodicalPL();
                    loRpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    loRpt.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    // Here the financial year comes from CurrentCompany.FinancialYear rather than
                    // PreFinancialYear.
                    loRpt.Parameters["pcFinanceyear"].Value = CurrentCompany.FinancialYear;
                    loRpt.Parameters["pcCompanyAddress1"].Value = CurrentCompany.address1;
                    loRpt.Parameters["pcCompanyAddress2"].Value = CurrentCompany.address2;
                    loRpt.Parameters["pcFromDate"].Value = ddpdtStart.DateTime;
                    loRpt.Parameters["pcToDate"].Value = ddpdtEndTo.DateTime;
                    // The option type is the fixed string "Schedule1920", not lcOptionType.
                    loRpt.Parameters["pcOptionType"].Value = "Schedule1920";

                    String[] CurrentZones = cbcZone.Text.Split(',');
                    loRpt.Parameters["pcZone"].Value = (chkZone.IsChecked == true) ? "All" : CurrentZones.Count() <= 3 ? cbcZone.Text : CurrentZones[0] + ", " + CurrentZones[1] + ", " + CurrentZones[2] + "...";

                    String[] CurrentRegions = leRegion.Text.Split(',');
                    loRpt.Parameters["pcRegion"].Value = (chkRegion.IsChecked == true) ? "All" : CurrentRegions.Count() <= 3 ? leRegion.Text : CurrentRegions[0] + ", " + CurrentRegions[1] + ", " + CurrentRegions[2] + "...";

                    String[] CurrentBranches = leBranch.Text.Split(',');
                    loRpt.Parameters["pcBranch"].Value = (chkBranch.IsChecked == true) ? "All" : CurrentBranches.Count() <= 3 ? leBranch.Text : CurrentBranches[0] + ", " + CurrentBranches[1] + ", " + CurrentBranches[2] + "...";

                    String[] CurrentExchange = cbcExchange.Text.Split(',');
                    loRpt.Parameters["pcExchange"].Value = (chkExchange.IsChecked == true) ? "All" : CurrentExchange.Count() <= 3 ? cbcExchange.Text : CurrentExchange[0] + ", " + CurrentExchange[1] + ", " + CurrentExchange[2] + "...";

                    String[] CurrentProduct = cbcProduct.Text.Split(',');
                    loRpt.Parameters["pcProduct"].Value = (chkProduct.IsChecked == true) ? "All" : CurrentProduct.Count() <= 3 ? cbcProduct.Text : CurrentProduct[0] + ", " + CurrentProduct[1] + ", " + CurrentProduct[2] + "...";

                    String[] CurrentFirm = cbcFirm.Text.Split(',');
                    // The firm summary uses the same rule as the other five filters: "All" when
                    // checked, otherwise the full text or the first three pieces plus "...".
                    loRpt.Parameters["pcFirm"].Value = (chkFirm.IsChecked == true) ? "All" : CurrentFirm.Count() <= 3 ? cbcFirm.Text : CurrentFirm[0] + ", " + CurrentFirm[1] + ", " + CurrentFirm[2] + "...";

                    // As in the other branches, the report model is created and dropped without
                    // being stored.
                    new ReportModel(loRpt, this, null, true);
                }
            }
        }


    }
}
