/*
 * Validates the report filter panel, turns its selections into flags, text filters and a report
 * selector, and sends one asynchronous report request whose completion handler builds the output.
 * OptionSelect picks a path by UserState: "Screen" calls the main reports service, "Preview" calls
 * the report data service for a window preview, and any other value requests file or printer
 * output with a copy count. Each path sets the shared busy flag, starts the flipper timer, creates
 * a fresh client and subscribes a completion handler before calling. Fields such as lcOptionType,
 * tnAngleSelection, the filter strings and PreFinancialYear are written here and read later by
 * those handlers. FillDetails sets the opening dates and control states and requests trial balance
 * details for the current option code.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Microsoft.Win32;
using Model;
using System;
using System.Data.SqlClient;
using System.Globalization;
using System.Reflection;
using System.Windows;
using System.Windows.Threading;
using Xceed.Wpf.Toolkit.Core;

namespace FenraTo.MainReport.PLStatement
{
    /// <summary>
    /// Interaction logic for PLPeriodicalBalance.xaml
    /// </summary>
    public partial class PLPeriodicalBalance : BaseControl
    {
        #region MENUBAR FUNTION

        /// <summary>
        /// Runs when a report option is chosen, and lcReportType is not read here. Validation comes
        /// first, and any failed check returns before the busy flag or timer is touched.
        /// </summary>
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            try
            {
                #region Validations

                // A filter whose All box is unchecked needs text. Checks run in order, so only the
                // first missing filter is reported, and no request is sent.
                if (chkZone.IsChecked == false && string.IsNullOrWhiteSpace(cbcZone.Text.Trim()))
                {
                    AppControls.MessageHelper.Show("No Zone Selected", "Message", cbcZone);
                    return;
                }
                else if (chkRegion.IsChecked == false &&
                (string.IsNullOrWhiteSpace(leRegion.Text.Trim()) | leRegion.Text.Trim() == "(Not Selected)"))
                {
                    AppControls.MessageHelper.Show("No Region Selected", "Message", leRegion);
                    return;
                }
                else if (chkBranch.IsChecked == false &&
                (string.IsNullOrWhiteSpace(leBranch.Text.Trim()) | leBranch.Text.Trim() == "(Not Selected)"))
                {
                    AppControls.MessageHelper.Show("No Branch Selected", "Message", leBranch);
                    return;
                }
                else if (chkExchange.IsChecked == false && string.IsNullOrWhiteSpace(cbcExchange.Text.Trim()))
                {
                    AppControls.MessageHelper.Show("No Exchange Selected", "Message", cbcExchange);
                    return;
                }
                else if (chkProduct.IsChecked == false && string.IsNullOrWhiteSpace(cbcProduct.Text.Trim()))
                {
                    AppControls.MessageHelper.Show("No Product Selected", "Message", cbcProduct);
                    return;
                }
                else if (chkFirm.IsChecked == false && string.IsNullOrWhiteSpace(cbcFirm.Text.Trim()))
                {
                    AppControls.MessageHelper.Show("No Firm Selected", "Message", cbcFirm);
                    return;
                }

                // Convert.ToDateTime turns a null EditValue into DateTime.MinValue, so an empty
                // end date with a set start date fails this check.
                if (Convert.ToDateTime(ddpdtEndTo.EditValue) < Convert.ToDateTime(ddpdtStart.EditValue))
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "Message", ddpdtEndTo);
                    return;
                }

                // Only the state-wise code needs a state, because its selection becomes the branch
                // state clause built below.
                if (lcOptionType == "PLStatemen2682")
                {
                    if (string.IsNullOrWhiteSpace(cboState.Text.Trim()))
                    {
                        MessageHelper.Show("No State Selected", "Message", cboState);
                        return;
                    }
                }

                #endregion Validations

                // Sets the default report selector from the option code. Codes not listed, such as
                // PLStatemen1917, get 1, and the Screen path may replace that value for
                // PLStatemen1917.
                if (lcOptionType == "PLStatemen1919" || lcOptionType == "BalanceShe1925" || lcOptionType == "Schedule1922")
                    tnAngleSelection = 2;
                else if (lcOptionType == "PLStatemen1942")
                    tnAngleSelection = 3;
                else if (lcOptionType == "PLStatemen2682")
                    tnAngleSelection = 4;
                else
                    tnAngleSelection = 1;

                // tcMainString and tcSubString are fields, reset on every call so an earlier state
                // clause never carries over. tnNo is always sent as 0.
                int tnNo = 0; tcMainString = ""; tcSubString = "";
                // A checked All box sends 1 with an empty text filter for zone, region, branch and
                // exchange. Product gets only the empty text, and firm always sends its text.
                int tcZone = chkZone.IsChecked == true ? 1 : 0;
                int tcRegion = chkRegion.IsChecked == true ? 1 : 0;
                int tcBranch = chkBranch.IsChecked == true ? 1 : 0;
                int tcExchange = chkExchange.IsChecked == true ? 1 : 0;

                tcZoneFilter = chkZone.IsChecked == true ? "" : cbcZone.Text;
                tcRegionFilter = chkRegion.IsChecked == true ? "" : leRegion.Text;
                tcBranchFilter = chkBranch.IsChecked == true ? "" : leBranch.Text;
                tcExchangeCode = chkExchange.IsChecked == true ? "" : cbcExchange.Text;
                tcProductFilter = chkProduct.IsChecked == true ? "" : cbcProduct.Text;
                tcFirmFilter = cbcFirm.Text;

                DateTime tcStartDt = ddpdtStart.DateTime;
                DateTime tcEndDt = ddpdtEndTo.DateTime;
                // This is a substring match, so any selection text containing the phrase sends 1.
                int includeYearClosingEntry = cboSelectionCriteria.Text.Contains("Previous Year Comparison") ? 1 : 0;
                // Single quotes are doubled and semicolon-separated states become OR terms. For
                // example, "A;B" gives " and (Branch.cState = 'A' Or Branch.cState = 'B')".
                if (lcOptionType == "PLStatemen2682" && !string.IsNullOrWhiteSpace(cboState.Text))
                    tcMainString = " and (Branch.cState = '" + cboState.Text.Replace("'", "''").Replace(";", "' Or Branch.cState = '") + "')";

                if (UserState == "Screen")
                {
                    // PreFinancialYear is refreshed only on the Screen path. Preview and output
                    // requests reuse whatever value an earlier Screen call left, or the field's
                    // starting value.
                    PreFinancialYear = cboFinyear.Text;
                    if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen2682" || lcOptionType == "PLStatemen1919" || lcOptionType == "PLStatemen1942")
                    {
                        if (lcOptionType == "PLStatemen1917")
                        {
                            // With DP balances included, the Str1/Str2 pair in the first
                            // loSoftwareTyp entry picks the selector: Y/N gives 148, N/Y gives 149
                            // and Y/Y gives 150. Any other pair keeps the earlier value, which is
                            // 1 for this code.
                            if (cboSelectionCriteria.Text.Contains("Include DP Balances"))
                            {
                                if (loSoftwareTyp[0].Str1 == "Y" && loSoftwareTyp[0].Str2 == "N") tnAngleSelection = 148;
                                else if (loSoftwareTyp[0].Str1 == "N" && loSoftwareTyp[0].Str2 == "Y") tnAngleSelection = 149;
                                else if (loSoftwareTyp[0].Str1 == "Y" && loSoftwareTyp[0].Str2 == "Y") tnAngleSelection = 150;
                            }
                            else tnAngleSelection = 1;
                        }

                        // Each request creates a new client and subscribes its handler to that
                        // client, so the handler is bound to this request's client only.
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        loWebSrv = ServiceFactory.CreateMainReportsClient();
                        loWebSrv.getProfitlossCompleted += new EventHandler<FenraTo.MainReportProxy.getProfitlossCompletedEventArgs>(loWebSrv_getProfitlossCompleted);
                        loWebSrv.getProfitlossAsync(tnAngleSelection, tnNo, tcMainString, tcSubString, tcStartDt,tcEndDt,
                        tcFirmFilter,tcProductFilter,tcBranch,tcBranchFilter,tcZone,tcZoneFilter,tcRegion, tcRegionFilter,
                        tcExchange,tcExchangeCode, includeYearClosingEntry,PreFinancialYear,null);
                    }
                    else if (lcOptionType == "BalanceShe1923" || lcOptionType == "BalanceShe1925")
                    {
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        loWebSrv = ServiceFactory.CreateMainReportsClient();
                        loWebSrv.getBalanceSheetCompleted += new EventHandler<FenraTo.MainReportProxy.getBalanceSheetCompletedEventArgs>(loWebSrv_getBalanceSheetCompleted);
                        loWebSrv.getBalanceSheetAsync(tnAngleSelection, tnNo, tcMainString, tcSubString, tcStartDt, tcEndDt,
                        tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                        tcExchange, tcExchangeCode, includeYearClosingEntry, PreFinancialYear, null);
                    }
                    else if (lcOptionType == "Schedule1920" || lcOptionType == "Schedule1922")
                    {
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        loWebSrv = ServiceFactory.CreateMainReportsClient();
                        loWebSrv.getScheduleCompleted += new EventHandler<FenraTo.MainReportProxy.getScheduleCompletedEventArgs>(loWebSrv_getScheduleCompleted);
                        // Unlike the profit and loss and balance sheet calls, the schedule call
                        // takes no financial year argument.
                        loWebSrv.getScheduleAsync(tnAngleSelection, tnNo, tcMainString, tcSubString, tcStartDt, tcEndDt,
                        tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                        tcExchange, tcExchangeCode, includeYearClosingEntry, null);
                    }
                }
                else if (UserState == "Preview")
                {
                    if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen2682" || lcOptionType == "PLStatemen1942" || lcOptionType == "PLStatemen1919")
                    {
                        // The print file is closed before each preview or output request starts.
                        PeriodicalBalancePrintFile.Close();
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        // The server receives the main clause and a preview marker joined by "|".
                        // With no state clause, the value is just "|Window Preview".
                        string lcName = tcMainString + "|Window Preview";
                        loRptSrv = ServiceFactory.CreateMyReportsClient();
                        loRptSrv.getProfitlossCompleted += new EventHandler<FenraTo.ReportDataProxy.getProfitlossCompletedEventArgs>(loRptSrv_getProfitlossCompleted);
                        if (lcOptionType == "PLStatemen1917" || lcOptionType == "PLStatemen1919" ||
                        lcOptionType == "PLStatemen1942" || lcOptionType == "PLStatemen2682")
                            loRptSrv.getProfitlossAsync(tnAngleSelection, tnNo, lcName, tcSubString, tcStartDt, tcEndDt,
                            tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                            tcExchange, tcExchangeCode, includeYearClosingEntry, PreFinancialYear, null);
                        else
                            loRptSrv.getProfitlossAsync(tnAngleSelection, tnNo, tcMainString, tcSubString, tcStartDt, tcEndDt,
                            tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                            tcExchange, tcExchangeCode, includeYearClosingEntry, "", null);
                    }
                    else if (lcOptionType == "BalanceShe1923" || lcOptionType == "BalanceShe1925")
                    {
                        PeriodicalBalancePrintFile.Close();
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        string lcName = tcMainString + "|Window Preview";
                        loRptSrv = ServiceFactory.CreateMyReportsClient();
                        loRptSrv.getBalanceSheetCompleted += new EventHandler<FenraTo.ReportDataProxy.getBalanceSheetCompletedEventArgs>(loRptSrv_getBalanceSheetCompleted);
                        loRptSrv.getBalanceSheetAsync(tnAngleSelection, tnNo, lcName, tcSubString, tcStartDt, tcEndDt,
                        tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                        tcExchange, tcExchangeCode, includeYearClosingEntry, PreFinancialYear, null);
                    }
                    else if (lcOptionType == "Schedule1920" || lcOptionType == "Schedule1922")
                    {
                        PeriodicalBalancePrintFile.Close();
                        base.IsLoading = true;
                        myFlipper.StartTimer();
                        loRptSrv = ServiceFactory.CreateMyReportsClient();
                        string lcName = tcMainString + "|Window Preview";
                        loRptSrv.getScheduleCompleted += new EventHandler<FenraTo.ReportDataProxy.getScheduleCompletedEventArgs>(loRptSrv_getScheduleCompleted);
                        loRptSrv.getScheduleAsync(tnAngleSelection, tnNo, lcName, tcSubString, tcStartDt, tcEndDt,
                        tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                        tcExchange, tcExchangeCode, includeYearClosingEntry, null);
                    }
                }
                else
                {
                    // The copy count comes from the spinner only for output indexes 0 and 1, and
                    // is 1 otherwise. Non-numeric spinner text throws here and ends in the catch
                    // below.
                    int tnNoOfCopies = cboOutPut.SelectedIndex == 0 || cboOutPut.SelectedIndex == 1 ? Convert.ToInt32(spnCopies.Text) : 1;
                    PeriodicalBalancePrintFile.Close();
                    base.IsLoading = true;
                    myFlipper.StartTimer();
                    loRptSrv = ServiceFactory.CreateMyReportsClient();
                    loRptSrv.getDosProfitlossCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosProfitlossCompletedEventArgs>(loRptSrv_getDosProfitlossCompleted);
                    // Any UserState other than Screen or Preview lands here. The call sends the
                    // option code, target file name, copy count, output index and its display
                    // text, and a blank PreFinancialYear is sent as an empty string.
                    loRptSrv.getDosProfitlossAsync(tnAngleSelection, tnNo, lcOptionType, tcMainString, tcSubString, tcStartDt, tcEndDt,
                    tcFirmFilter, tcProductFilter, tcBranch, tcBranchFilter, tcZone, tcZoneFilter, tcRegion, tcRegionFilter,
                    tcExchange, tcExchangeCode, includeYearClosingEntry, ctxtFilename.Text, tnNoOfCopies, cboOutPut.SelectedIndex,
                    !string.IsNullOrWhiteSpace(PreFinancialYear) ? PreFinancialYear : "", cboOutPut.DisplayText);
                }
            }
            catch (Exception ex)
            {
                // Clears the busy flag so a failed request does not leave the control marked as
                // loading, then logs the message, stack trace and method name.
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sets the base flag that shows the shortcut key help.
        /// </summary>
        void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        #endregion MainReport

        /// <summary>
        /// Resets the filter panel to its opening state. Exchange, product, branch, zone and region
        /// start disabled, the dates are filled, and trial balance details for lcOptionType are
        /// requested.
        /// </summary>
        protected void FillDetails()
        {
            try
            {
                cbcExchange.IsEnabled = false;
                cbcProduct.IsEnabled = false;
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                leRegion.IsEnabled = false;
                cbcFirm.IsEnabled = true;

                // The firm picker stays usable only when AppResources.LDDalvezo is false, which
                // overrides the true set just above.
                cbcFirm.IsEnabled = !AppResources.LDDalvezo;

                // The start date is the company's financial year start, and that text must be in
                // dd/MM/yyyy form.
                ddpdtStart.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The end date is today, taken as the part of DateTime.Now.ToString() before the
                // first space and parsed as dd/MM/yyyy. The current culture must print dates that
                // way, or the parse throws and the catch logs it.
                ddpdtEndTo.EditValue = DateTime.ParseExact(DateTime.Now.ToString().Substring(0, DateTime.Now.ToString().IndexOf(" ")), "dd/MM/yyyy", new CultureInfo("en-GB"));

                loWebSrv = ServiceFactory.CreateMainReportsClient();
                grVwPBalanceView.getDefaultStream();
                base.IsLoading = true;

                // The completion handler is attached before the asynchronous call starts, and the
                // busy flag is already set.
                loWebSrv.getTrialBalanceDetailsCompleted += new EventHandler<FenraTo.MainReportProxy.getTrialBalanceDetailsCompletedEventArgs>(loWebSrv_getTrialBalanceDetailsCompleted);
                loWebSrv.getTrialBalanceDetailsAsync(lcOptionType, null);

                if (chkZone != null)
                {
                    // Focus on the zone box is deferred through DelayedExecute, and chkZone is
                    // tested again inside because the action runs later.
                    this.DelayedExecute(() =>
                    {
                        if (chkZone != null)
                            chkZone.Focus();
                    });
                    chkZone.BorderBrush = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Orange);
                }

                // The firm All box follows the same LDDalvezo rule as the firm picker.
                if (chkFirm != null)
                {
                    chkFirm.IsEnabled = !AppResources.LDDalvezo;
                }
                if (cbcFirm != null)
                {
                    cbcFirm.IsEnabled = !AppResources.LDDalvezo;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
