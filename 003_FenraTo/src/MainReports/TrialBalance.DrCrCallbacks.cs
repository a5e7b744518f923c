/*
 * Completion handlers for the trial balance screen's asynchronous service calls. The report-data
 * handlers (loRptSrv) turn the filters into heading text, download and unzip the result file,
 * rename it and open a report from it through ReportModel. The main-report handlers (loWebSrv)
 * either pass a DOS file to PrintFactory or, when the call's UserState is "Screen", decode the
 * first returned container into the grid. Each handler resets the loading flags and re-enables the
 * form's controls. It writes any exception to the error log and shows nothing to the user. Several
 * handlers share form fields such as lo, lcZone, lcRegion, PreFinancialYear and loSum, so a later
 * call overwrites what an earlier one left there.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using System.IO;


namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        #region Completed Event

        /// <summary>
        /// Builds the exchange-wise DR/CR report. It does not look at e.Error and reads
        /// e.Result.ZipName directly.
        /// </summary>
        void loRptSrv_getExchangewisedrcrCompleted(object sender, ReportDataProxy.getExchangewisedrcrCompletedEventArgs e)
        {
            try
            {
                // The busy and loading state is cleared before any other work, so the form is
                // usable again even if a later step throws. The catch block clears only IsBusy.
                bsyIndctrs.IsBusy = false;
                IsLoading = false;
                DosOptionEnable(true);

                // The server reports a .txt name. The .xml form is both the name asked of
                // DownloadFile and the final file name on disk, e.g. "R1.txt" becomes "R1.xml".
                string loString = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");

                string lcExchange = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;

                // Shortens a comma-separated filter for the heading and stores the split list in
                // lcZone. With three or more items, the first three are kept and "..." is added:
                // "Z1,Z2,Z3,Z4" and "Z1,Z2,Z3" both become "Z1,Z2,Z3...", while "Z1,Z2" stays as
                // it is. An empty filter splits to one empty item, so it takes the else branch.
                string lcZoneValue = lcZoneFilter;
                var lczone = lcZoneValue.Split(',');
                lcZone = new List<string>(lczone);
                string lcZoneNo = string.Empty;
                if (lcZone.Count > 2)
                    lcZoneNo = lczone[0] + "," + lczone[1] + "," + lczone[2] + "...";
                else
                    lcZoneNo = this.lcZoneFilter;

                // Same shortening for regions, stored in lcRegion.
                string lcRegionValue = lcRegionFilter;
                var lcregion = lcRegionValue.Split(',');
                lcRegion = new List<string>(lcregion);

                string lcRegionNo = string.Empty;
                if (lcRegion.Count > 2)
                    lcRegionNo = lcregion[0] + "," + lcregion[1] + "," + lcregion[2] + "...";
                else
                    lcRegionNo = this.lcRegionFilter;

                // Same shortening for branches, stored in lcBranch.
                string lcBranchValue = lcBranchFilter;
                var lcbranch = lcBranchValue.Split(',');
                lcBranch = new List<string>(lcbranch);
                string lcBranchNo = string.Empty;
                if (lcBranch.Count > 2)
                    lcBranchNo = lcbranch[0] + "," + lcbranch[1] + "," + lcbranch[2] + "...";
                else
                    lcBranchNo = this.lcBranchFilter;

                string lcProductName = _loProductName;
                var lcproduct = lcProductName.Split(',');
                lcProd = new List<string>(lcproduct);
                string lcProductNammme = string.Empty;
                if (lcProd.Count > 2)
                    lcProductNammme = lcproduct[0] + "," + lcproduct[1] + "," + lcproduct[2] + "...";
                else
                    lcProductNammme = this._loProductName;

                // An empty filter becomes an "All ..." label; otherwise the shortened text is
                // used.
                string lcZonee = lcZoneFilter == string.Empty ? "All Zone" : lcZoneNo;  
                string lcRegionn = lcRegionFilter == string.Empty ? "All Region" : lcRegionNo; 
                string lcBranchh = lcBranchFilter == string.Empty ? "All Branch" : lcBranchNo; 
                string lcProductt = lcProductFilter == string.Empty ? "All Product" : lcProductNammme; 
                // The firm label is "All Firm" whenever chkFirm is checked, whatever lcFirmFilter
                // holds.
                string lcFirm = lcFirmFilter == string.Empty || chkFirm.IsChecked == true ? "All Firm" : lcFirmFilter; 

                // A file is fetched only when the server gave a non-blank name.
                if (!string.IsNullOrWhiteSpace(loString))
                {
                    Model.clsZipFile loFile = loRptSrv.DownloadFile(loString);
                    if (loFile != null)
                    {
                        // The archive is unpacked into the download path.
                        DeCompressor.UnZipFile(loFile, ".xml");

                        // The unpacked file, found under the zip's name with ".xml" turned to
                        // ".zip", is renamed to loString so lcFileName below points at it. If that
                        // path is missing, File.Move throws, the catch logs it, and no report is
                        // shown.
                        File.Move(bllBase.getDownloadPath() + loFile.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + loString);
                    }
                }

                // Controls are restored and the print dialog hidden before the report opens.
                TextEnable();
                CheckEditClick();
                TrialBalancePrintFile.Hide();

                FenraTo.Web.ExchBreakup  xrLedger = new FenraTo.Web.ExchBreakup ();
                // PreFinancialYear is a form field. The current and forthcoming handler also reads
                // it for its own option types.
                PreFinancialYear = cboFinyear.Text;
                xrLedger.Parameters["hdMainHeading"].Value = "EXCHANGE WISE FINANCIAL STATUS";
                xrLedger.Parameters["hdReportNo"].Value = lcReportNo;
                xrLedger.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                if (OptionType == "FinancialS1203")
                    xrLedger.Parameters["lcFinancialYear"].Value = PreFinancialYear;
                else
                    xrLedger.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                // Each of the six exchange columns falls back to a generic heading when its
                // exchange name is blank.
                xrLedger.Parameters["Exch1Heading"].Value = !string.IsNullOrWhiteSpace(ln1stExch) ? ln1stExch : "Exch 1 DR-CR ";
                xrLedger.Parameters["Exch2Heading"].Value = !string.IsNullOrWhiteSpace(ln2stExch) ? ln2stExch : "Exch 2 DR-CR ";
                xrLedger.Parameters["Exch3Heading"].Value = !string.IsNullOrWhiteSpace(ln3stExch) ? ln3stExch : "Exch 3 DR-CR ";
                xrLedger.Parameters["Exch4Heading"].Value = !string.IsNullOrWhiteSpace(ln4stExch) ? ln4stExch : "Exch 4 DR-CR ";
                xrLedger.Parameters["Exch5Heading"].Value = !string.IsNullOrWhiteSpace(ln5stExch) ? ln5stExch : "Exch 5 DR-CR ";
                xrLedger.Parameters["Exch6Heading"].Value = !string.IsNullOrWhiteSpace(ln6stExch) ? ln6stExch : "Exch 6 DR-CR ";
                // Joins the non-blank exchange names, each followed by a comma. For example,
                // "NSE", "", "BSE" and three blanks give "NSE,BSE,". Only ln6stExch is trimmed, so
                // spaces in the other names carry through.
                string addheading = ln1stExch + ((!string.IsNullOrWhiteSpace(ln1stExch))? "," : "") + ln2stExch + ((!string.IsNullOrWhiteSpace(ln2stExch)) ? "," : "") + ln3stExch + ((!string.IsNullOrWhiteSpace(ln3stExch)) ? "," : "") + ln4stExch + ((!string.IsNullOrWhiteSpace(ln4stExch)) ? "," : "") + ln5stExch + ((!string.IsNullOrWhiteSpace(ln5stExch)) ? "," : "") + ln6stExch.Trim() + ((!string.IsNullOrWhiteSpace(ln6stExch)) ? "," : "");
                // Each non-blank exchange name is followed by a comma, so this drops the trailing
                // one. If the string is empty, it is passed on as it is.
                xrLedger.Parameters["hdExchange"].Value = addheading.Length > 0 ? addheading.Substring(0, addheading.Length - 1) : addheading;
                xrLedger.Parameters["hdZone"].Value = lcZonee;
                xrLedger.Parameters["hdRegion"].Value = lcRegionn;
                xrLedger.Parameters["hdBranch"].Value = lcBranchh;
                xrLedger.Parameters["hdProduct"].Value = lcProductt;
                xrLedger.Parameters["hdFirmCode"].Value = lcFirm;
                xrLedger.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                xrLedger.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                // The report receives the file name and tnReportOutput as one comma-joined string.
                xrLedger.Parameters["lcFileName"].Value = string.Format("{0}", loString) + "," + tnReportOutput;
                // Both address lines are joined with a space here.
                xrLedger.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                // The ReportModel object is not stored, so its constructor alone shows the report.
                new ReportModel(xrLedger, this, null, true);
            }
            catch (Exception ex)
            {
                // On failure only the busy indicator is cleared and the error logged; nothing is
                // shown to the user.
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Sends a DOS-format file for the exchange-wise report to the chosen output. The UI is
        /// reset and the flipper timer stopped before the result is checked.
        /// </summary>
        void loWebSrv_getExchangewisedrcrDosFileCompleted(object sender, MainReportProxy.getExchangewisedrcrDosFileCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();
                bsyIndctrs.IsBusy = false;
                // Output happens only when ErrorHandle returns true for e.Error.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // Output codes: "Print" is 1, "File" is 2, "Dos Preview" is 4, and any other
                    // text leaves 0.
                    int lcOutputType = 0;
                    if (cboOutPut.Text == "Print") { lcOutputType = 1; }
                    else if (cboOutPut.Text == "File") { lcOutputType = 2; }
                    else if (cboOutPut.Text == "Dos Preview") { lcOutputType = 4; }
                    // PrintFactory receives the server's file name and stream together with the
                    // output combo.
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOutputType, cboOutPut, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                // Focus is moved back to the output combo through the dispatcher, so it runs after
                // this handler returns.
                Dispatcher.BeginInvoke(() => cboOutPut.Focus());
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the exchange-wise DOS handler for the multi-trial file. Its catch block
        /// does not restore focus.
        /// </summary>
        void loWebSrv_getMultiTrialDosFileCompleted(object sender, MainReportProxy.getMultiTrialDosFileCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();
                bsyIndctrs.IsBusy = false;
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    int lcOutputType = 0;
                    if (cboOutPut.Text == "Print") { lcOutputType = 1; }
                    else if (cboOutPut.Text == "File") { lcOutputType = 2; }
                    else if (cboOutPut.Text == "Dos Preview") { lcOutputType = 4; }
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcOutputType, cboOutPut, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the multi-firm trial balance in the grid.
        /// </summary>
        void loWebSrv_getMultiFirmTrialCompleted(object sender, MainReportProxy.getMultiFirmTrialCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                DosOptionEnable(true);
                myFlipper.StopTimer();
                IsLoading = false;
                // Both checks must pass. Execute fills the shared field lo with the returned
                // containers.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lo))
                {
                    // Grid binding happens only when the call was made with UserState "Screen". A
                    // null UserState throws here and is logged.
                    if (e.UserState.ToString() == "Screen")
                    {
                        // Only the first container's ListItem is decoded into the grid's rows.
                        grConTrialBalance.ItemsSource = DeCompressor.Execute<List<Model.getMultiFirmTrialBalance>>(lo[0].ListItem);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow as the multi-firm handler for the exchange-wise DR/CR screen view.
        /// </summary>
        void loWebSrv_getExchangewisedrcrCompleted(object sender, MainReportProxy.getExchangewisedrcrCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                DosOptionEnable(true);
                myFlipper.StopTimer();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lo))
                {
                    if (e.UserState.ToString() == "Screen")
                    {
                        // The PDF button is enabled before the rows are bound, and only for a
                        // screen result.
                        BtnBasic.EnableButton(ButtonType.PDF, true);
                        grConTrialBalance.ItemsSource = DeCompressor.Execute<List<Model.getexchangwisedrcr>>(lo[0].ListItem);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Shows the current and forthcoming DR/CR summary on screen and computes its totals.
        /// </summary>
        void loWebSrv_getcurrentandfuturedrcrCompleted(object sender, MainReportProxy.getcurrentandfuturedrcrCompletedEventArgs e)
        {
            try
            {
                TextEnable();
                CheckEditClick();
                myFlipper.StopTimer();
                DosOptionEnable(true);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out lo))
                {
                    if (e.UserState.ToString() == "Screen")
                    {
                        // Scans every column except the last and gives any column whose FieldName
                        // is ACCTNAME the DebitColumnTemplate resource.
                        for (int col = 0; col < grConTrialBalance.Columns.Count - 1; col++)
                        {
                            if (grConTrialBalance.Columns[col].FieldName == "ACCTNAME")
                            {
                                grConTrialBalance.Columns[col].DisplayTemplate = (ControlTemplate)Resources["DebitColumnTemplate"];
                            }
                        }
                        grConTrialBalance.ItemsSource = DeCompressor.Execute<List<Model.getFinancialSummary>>(lo[0].ListItem);
                        // loSum keeps a separately decoded copy of the full list. The totals below
                        // are taken from it.
                        loSum = DeCompressor.Execute<List<Model.getFinancialSummary>>(lo[0].ListItem);
                        // Keeps rows with a positive net credit or net debit. A row with both at 0
                        // is dropped, and so is one with only negative figures; a row with DR
                        // 150.5 and CR 0 stays.
                        var filtered = loSum.Where(lo1 => (lo1.CRNETFIG > 0.00) || (lo1.DRNETFIG > 0.00)).ToList();
                        if (chkBal.IsChecked == true)
                        {
                            grConTrialBalance.ItemsSource = filtered;
                        }
                        else if (chkBal.IsChecked == false)
                        {
                            grConTrialBalance.ItemsSource = DeCompressor.Execute<List<Model.getFinancialSummary>>(lo[0].ListItem);

                        }
                        // Collapses the layout group once the result has been bound.
                        lyoutgrp.IsCollapsed = true;
                        TextEnable();
                        cbcFirm.IsEnabled = true;
                        // This second assignment overrides the one above, so the firm box stays
                        // disabled when AppResources.LDDalvezo is set.
                        cbcFirm.IsEnabled = !AppResources.LDDalvezo;
                        CheckEditClick();
                        // Totals come from the unfiltered loSum, so they include rows hidden by
                        // the chkBal filter.
                        netdebitTotal = loSum.Sum(item => item.DRNETFIG);
                        netCreditTotal = loSum.Sum(item => item.CRNETFIG);
                        grVwTrialBalanceView.ShowTotalSummary = true;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the current and forthcoming DR/CR report from the report-data service.
        /// </summary>
        void loRptSrv_getcurrentandfuturedrcrCompleted(object sender, ReportDataProxy.getcurrentandfuturedrcrCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                DosOptionEnable(true);
                myFlipper.StopTimer();
                string loString = string.Empty;
                // On a service error the message is shown and loString stays empty. The download
                // is then skipped, but the report is still built, with an empty file name.
                if (e.Error == null)
                {
                    loString = Convert.ToString(e.Result.ZipName).Replace(".txt", ".xml");
                }
                else
                {
                    MessageHelper.Show(e.Error.Message.ToString(), "Message", cboOutPut);
                }
                string lcExchange = lcExchangeFilter == string.Empty ? "All Exchange" : lcExchangeFilter;

                // Zone, region, branch and product are shortened the same way as in the
                // exchange-wise handler and stored in the same shared lists.
                string lcZoneValue = lcZoneFilter;
                var lczone = lcZoneValue.Split(',');
                lcZone = new List<string>(lczone);

                string lcZoneNo = string.Empty;
                if (lcZone.Count > 2)
                    lcZoneNo = lczone[0] + "," + lczone[1] + "," + lczone[2] + "...";
                else
                    lcZoneNo = this.lcZoneFilter;

                string lcRegionValue = lcRegionFilter;
                var lcregion = lcRegionValue.Split(',');
                lcRegion = new List<string>(lcregion);

                string lcRegionNo = string.Empty;
                if (lcRegion.Count > 2)
                    lcRegionNo = lcregion[0] + "," + lcregion[1] + "," + lcregion[2] + "...";
                else
                    lcRegionNo = this.lcRegionFilter;

                string lcBranchValue = lcBranchFilter;
                var lcbranch = lcBranchValue.Split(',');
                lcBranch = new List<string>(lcbranch);
                string lcBranchNo = string.Empty;
                if (lcBranch.Count > 2)
                    lcBranchNo = lcbranch[0] + "," + lcbranch[1] + "," + lcbranch[2] + "...";
                else
                    lcBranchNo = this.lcBranchFilter;

                string lcProductName = _loProductName;
                var lcproduct = lcProductName.Split(',');
                lcProd = new List<string>(lcproduct);
                string lcProductNammme = string.Empty;
                if (lcProd.Count > 2)
                    lcProductNammme = lcproduct[0] + "," + lcproduct[1] + "," + lcproduct[2] + "...";
                else
                    lcProductNammme = this._loProductName;

                string lcZonee = lcZoneFilter == string.Empty ? "All Zone" : lcZoneNo;  
                string lcRegionn = lcRegionFilter == string.Empty ? "All Region" : lcRegionNo;  
                string lcBranchh = lcBranchFilter == string.Empty ? "All Branch" : lcBranchNo;
                string lcProductt = lcProductFilter == string.Empty ? "All Product" : lcProductNammme; 
                // Unlike the exchange-wise report, the firm label here ignores chkFirm.
                string lcFirm = lcFirmFilter == string.Empty ? "All Firm" : lcFirmFilter; 

                if (!string.IsNullOrWhiteSpace(loString))
                {
                    // Downloads, unpacks and renames the file under the .xml name, as in the
                    // exchange-wise handler.
                    Model.clsZipFile loFile = loRptSrv.DownloadFile(loString);
                    if (loFile != null)
                    {
                        DeCompressor.UnZipFile(loFile, ".xml");

                        File.Move(bllBase.getDownloadPath() + loFile.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + loString);
                    }
                }
                FenraTo.Web.CurrForthcoming xrLedger = new FenraTo.Web.CurrForthcoming();
                // The main heading is lcMainHeading with a fixed suffix.
                xrLedger.Parameters["hdMainHeading"].Value = lcMainHeading + " CURRENT + FORTHCOMING DR/CR";
                xrLedger.Parameters["hdReportNo"].Value = lcReportNo;
                xrLedger.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                // PreFinancialYear is not set in this method. These two option types use whatever
                // value the field last held, such as the one the exchange-wise handler copies from
                // cboFinyear.
                if (OptionType == "FinancialS202" || OptionType == "CashBankDe946")
                    xrLedger.Parameters["lcFinancialYear"].Value = PreFinancialYear;
                else
                    xrLedger.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                // This report uses the single exchange filter, or "All Exchange" when the filter
                // is empty.
                xrLedger.Parameters["hdExchange"].Value = lcExchange;
                xrLedger.Parameters["hdZone"].Value = lcZonee;
                xrLedger.Parameters["hdRegion"].Value = lcRegionn;
                xrLedger.Parameters["hdBranch"].Value = lcBranchh;
                xrLedger.Parameters["hdProduct"].Value = lcProductt;
                xrLedger.Parameters["hdFirmCode"].Value = lcFirm;
                xrLedger.Parameters["hdStartDate"].Value = ddpdtStart.DisplayText;
                xrLedger.Parameters["hdEndDate"].Value = ddpdtEndTo.DisplayText;
                // Here the file name is paired with the status combo's text.
                xrLedger.Parameters["lcFileName"].Value = string.Format("{0}", loString) + "," + cbcStatus.Text;
                // The two address lines are joined with no separator.
                xrLedger.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + CurrentCompany.address2;
                // Only report numbers 267 and 270 receive the three day dates, formatted with
                // ToShortDateString in the current culture's short pattern.
                if (lcReportNo == "267" || lcReportNo == "270")
                {
                    xrLedger.Parameters["Day1DrCr"].Value = Day1DrCr.ToShortDateString();
                    xrLedger.Parameters["Day2DrCr"].Value = Day2DrCr.ToShortDateString();
                    xrLedger.Parameters["Day3DrCr"].Value = Day3DrCr.ToShortDateString();
                }
                // Busy state is cleared only after the download and parameters succeed. An earlier
                // exception reaches the catch block, which clears it.
                bsyIndctrs.IsBusy = false;
                TextEnable();
                CheckEditClick();
                // Here the report is opened before the print dialog is hidden, the reverse of the
                // exchange-wise handler.
                new ReportModel(xrLedger, this, null, true);
                TrialBalancePrintFile.Hide();
            }
            catch (Exception ex)
            {
                // The catch block only clears the busy indicator and logs. IsLoading was already
                // reset at the start.
                bsyIndctrs.IsBusy = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion
    }
}
