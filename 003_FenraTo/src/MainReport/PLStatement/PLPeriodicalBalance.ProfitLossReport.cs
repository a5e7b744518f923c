/*
 * Handles the completion of the asynchronous profit-and-loss request by building a printable
 * report from the server result. The handler first detaches itself and clears the busy state, then
 * shows any error. Otherwise the field lcOptionType picks the report: code PLStatemen1919 builds a
 * MonthBreakupBalance, and every other code builds a PeriodicalPL. The chosen report is filled
 * with company details, the date range, the result's file name and a summary of each filter
 * selection, then passed to ReportModel with this control.
 */
using System;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Bars;
using System.Windows.Controls;
using System.Windows;
using System.IO.Compression;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Data;
using AppControls;
using DevExpress.Xpf.Printing;
using DevExpress.Pdf;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Docking;
using System.Windows.Controls.Primitives;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.RichEdit;
using DevExpress.Xpf.Charts;
using AppControls.Helpers;
using DevExpress.XtraReports.UI;
using DevExpress.XtraRichEdit.Export;
using DevExpress.XtraRichEdit.Export.Rtf;
using DevExpress.XtraPrinting.BarCode;
using DevExpress.XtraReports;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.Xpf.PdfViewer;
using Microsoft.Win32;
using System.Windows.Forms;
using System.Windows.Threading;
using Microsoft.VisualBasic;
using FenraTo.Web.Reports;


namespace FenraTo.MainReport.PLStatement
{
    public partial class PLPeriodicalBalance : BaseControl, AppControls.IBaseControl
    {
        private void loRptSrv_getProfitlossCompleted(object sender, getProfitlossCompletedEventArgs e)
        {
            // The handler unsubscribes itself, so it runs at most once per subscription. Each new
            // request must attach it again before calling the service.
            loRptSrv.getProfitlossCompleted -= loRptSrv_getProfitlossCompleted;
            // Loading is turned off and the flipper timer stopped before the error check, so the
            // busy state clears even when the call fails.
            IsLoading = false;
            myFlipper.StopTimer();

            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else
            {
                // Only this exact code selects the monthly breakup layout. Any other value,
                // including an unrecognised one, falls through to PeriodicalPL.
                if (lcOptionType == "PLStatemen1919")
                {
                    // The returned archive is unpacked with the .xml extension before the report
                    // is created. The report later receives the archive name without ".zip" as its
                    // file-name parameter.
                    DeCompressor.UnZipFile(e.Result, ".xml");

                    MonthBreakupBalance rpt = new MonthBreakupBalance();
                    rpt.Parameters["hdMainHeading"].Value = "MONTHLY BREAKUP BALANCE FOR F. Y. : " + PreFinancialYear;
                    rpt.Parameters["hdReportNo"].Value = "357";
                    rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    // A blank or whitespace-only PreFinancialYear falls back to the company's
                    // current financial year for this parameter. The heading above uses
                    // PreFinancialYear as it is.
                    rpt.Parameters["lcFinancialYear"].Value = (string.IsNullOrWhiteSpace(PreFinancialYear) ? CurrentCompany.FinancialYear : PreFinancialYear);
                    rpt.Parameters["hdCompAddress1"].Value = CurrentCompany.address1;
                    rpt.Parameters["hdCompAddress2"].Value = CurrentCompany.address2;


                    // Each filter summary follows the same rule. A ticked "all" checkbox gives
                    // "All". Three or fewer comma-separated items show the text unchanged. More
                    // items keep the first three joined by ", " plus "...", so "A,B,C,D" becomes
                    // "A, B, C...". Empty text splits into one empty item and is shown as empty.
                    string[] lsZones = cbcZone.Text.Split(',');
                    rpt.Parameters["hdZone"].Value = (chkZone.IsChecked == true ? "All" : (lsZones.Count() <= 3 ? cbcZone.Text : lsZones[0] + ", " + lsZones[1] + ", " + lsZones[2] + "..."));

                    string[] lsRegion = leRegion.Text.Split(',');
                    rpt.Parameters["hdRegion"].Value = (chkRegion.IsChecked == true ? "All" : (lsRegion.Count() <= 3 ? leRegion.Text : lsRegion[0] + ", " + lsRegion[1] + ", " + lsRegion[2] + "..."));

                    string[] lsBranch = leBranch.Text.Split(',');
                    rpt.Parameters["hdBranch"].Value = (chkBranch.IsChecked == true ? "All" : (lsBranch.Count() <= 3 ? leBranch.Text : lsBranch[0] + ", " + lsBranch[1] + ", " + lsBranch[2] + "..."));

                    string[] lsExchange = cbcExchange.Text.Split(',');
                    rpt.Parameters["hdExchange"].Value = (chkExchange.IsChecked == true ? "All" : (lsExchange.Count() <= 3 ? cbcExchange.Text : lsExchange[0] + ", " + lsExchange[1] + ", " + lsExchange[2] + "..."));

                    string[] lsProduct = cbcProduct.Text.Split(',');
                    rpt.Parameters["hdProduct"].Value = (chkProduct.IsChecked == true ? "All" : (lsProduct.Count() <= 3 ? cbcProduct.Text : lsProduct[0] + ", " + lsProduct[1] + ", " + lsProduct[2] + "..."));

                    string[] lsFirm = cbcFirm.Text.Split(',');
                    rpt.Parameters["hdFirmCode"].Value = (chkFirm.IsChecked == true ? "All" : (lsFirm.Count() <= 3 ? cbcFirm.Text : lsFirm[0] + ", " + lsFirm[1] + ", " + lsFirm[2] + "..."));
                    // The result is "Yes" whenever the selection-criteria text contains the
                    // comparison phrase anywhere, not only on an exact match.
                    rpt.Parameters["hdPrevYearComp"].Value = (cboSelectionCriteria.Text.Contains("Previous Year Comparison") ? "Yes" : "No");
                    // This report takes the date pickers' display text as strings. PeriodicalPL
                    // below is given their DateTime values instead.
                    rpt.Parameters["hdStartDate"].Value = this.ddpdtStart.DisplayText;
                    rpt.Parameters["hdEndDate"].Value = this.ddpdtEndTo.DisplayText;
                    rpt.Parameters["lcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    rpt.Parameters["lcOptionType"].Value = lcOptionType;
                    ReportModel model = new ReportModel(rpt, this);
                }
                else
                {
                    DeCompressor.UnZipFile(e.Result, ".xml");
                    FenraTo.Web.Reports.PeriodicalPL rpt = new PeriodicalPL();
                    rpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;


                    // Only the three listed codes set pcMainHeading. Any other code leaves that
                    // parameter as the report already had it.
                    if (lcOptionType == "PLStatemen1917")
                        rpt.Parameters["pcMainHeading"].Value = "PROFIT & LOSS FOR THE FINANCIAL YEAR :" + PreFinancialYear;
                    else if (lcOptionType == "PLStatemen1942")
                        rpt.Parameters["pcMainHeading"].Value = "ACTUAL VS BUDGET DETAILS FOR THE FINANCIAL YEAR :" + PreFinancialYear;
                    else if (lcOptionType == "PLStatemen2682")
                        rpt.Parameters["pcMainHeading"].Value = "STATE WISE PROFIT & LOSS DETAILS FOR THE FINANCIAL YEAR :" + PreFinancialYear;

                    rpt.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    rpt.Parameters["pcFinanceyear"].Value = (string.IsNullOrWhiteSpace(PreFinancialYear) ? CurrentCompany.FinancialYear : PreFinancialYear);
                    rpt.Parameters["pcCompanyAddress1"].Value = CurrentCompany.address1;
                    rpt.Parameters["pcCompanyAddress2"].Value = CurrentCompany.address2;

                    // The from and to dates are passed as DateTime values, so formatting is left
                    // to the report rather than to the editors' display text.
                    rpt.Parameters["pcFromDate"].Value = ddpdtStart.DateTime;
                    rpt.Parameters["pcToDate"].Value = ddpdtEndTo.DateTime;
                    rpt.Parameters["pcOptionType"].Value = (lcOptionType == "PLStatemen1917" ? "PLStatemen1917" : "PLStatemen2682");

                    // These pc-prefixed filter parameters use the same "All" and three-item
                    // truncation rule as the monthly breakup branch.
                    string[] lsZones = cbcZone.Text.Split(',');
                    rpt.Parameters["pcZone"].Value = (chkZone.IsChecked == true ? "All" : (lsZones.Count() <= 3 ? cbcZone.Text : lsZones[0] + ", " + lsZones[1] + ", " + lsZones[2] + "..."));

                    string[] lsRegion = leRegion.Text.Split(',');
                    rpt.Parameters["pcRegion"].Value = (chkRegion.IsChecked == true ? "All" : (lsRegion.Count() <= 3 ? leRegion.Text : lsRegion[0] + ", " + lsRegion[1] + ", " + lsRegion[2] + "..."));

                    string[] lsBranch = leBranch.Text.Split(',');
                    rpt.Parameters["pcBranch"].Value = (chkBranch.IsChecked == true ? "All" : (lsBranch.Count() <= 3 ? leBranch.Text : lsBranch[0] + ", " + lsBranch[1] + ", " + lsBranch[2] + "..."));

                    string[] lsExchange = cbcExchange.Text.Split(',');
                    rpt.Parameters["pcExchange"].Value = (chkExchange.IsChecked == true ? "All" : (lsExchange.Count() <= 3 ? cbcExchange.Text : lsExchange[0] + ", " + lsExchange[1] + ", " + lsExchange[2] + "..."));

                    string[] lsProduct = cbcProduct.Text.Split(',');
                    rpt.Parameters["pcProduct"].Value = (chkProduct.IsChecked == true ? "All" : (lsProduct.Count() <= 3 ? cbcProduct.Text : lsProduct[0] + ", " + lsProduct[1] + ", " + lsProduct[2] + "..."));

                    string[] lsFirm = cbcFirm.Text.Split(',');
                    rpt.Parameters["pcFirm"].Value = (chkFirm.IsChecked == true ? "All" : (lsFirm.Count() <= 3 ? cbcFirm.Text : lsFirm[0] + ", " + lsFirm[1] + ", " + lsFirm[2] + "..."));

                    ReportModel model = new ReportModel(rpt, this);
                }
            }
        }
    }
}
