/*
 * Handles two asynchronous service completions for the cash segment window: one builds and shows a
 * bill summary report from a zipped result, and the other passes a zipped result to CreateFile.
 * Each handler first unsubscribes itself from its proxy event, so it runs once per subscription
 * and must be attached again before the next request. Both handlers close the window on every
 * path, including exceptions, which are logged rather than rethrown.
 */
using System;
using Model;
using FenraTo.ReportDataProxy;
using AppControls;
using FenraTo.LDErrorWriter;
using System.Reflection;
using FenraTo.QueryDataProxy;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {

        private void objservice_getBillsummaryInformationCompleted(object sender, FenraTo.ReportDataProxy.getBillsummaryInformationCompletedEventArgs e)
        {
            try
            {
                objservice.getBillsummaryInformationCompleted -= objservice_getBillsummaryInformationCompleted;

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // A result whose text begins with "01~" means no data; text shorter than three
                    // characters makes Substring throw, which ends in the catch block.
                    if (e.Result.ToString().Substring(0, 3) != "01~")
                    {
                        DeCompressor.UnZipFile(e.Result, ".txt", false);

                        FenraTo.Web.Reports.QueryData.ClientwiseDetails.RPTBillSummary lcReport = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.RPTBillSummary();
                        lcReport.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                        lcReport.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                        lcReport.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                        lcReport.Parameters["Address2"].Value = CurrentCompany.address2.Trim();

                        lcReport.Parameters["TxnDate"].Value = string.Empty;
                        lcReport.Parameters["FileName"].Value = e.Result.ZipName;
                        lcReport.Parameters["tlPageskip"].Value = chkPageSkip.IsChecked;

                        // Only these two option codes set a header; any other OptionType leaves
                        // ReportHeader at the report's own value.
                        if (OptionType.Equals("ClientWise226"))
                            lcReport.Parameters["ReportHeader"].Value = "CLIENT WISE BILL SUMMARY";
                        else if (OptionType.Equals("StockExcha181"))
                            lcReport.Parameters["ReportHeader"].Value = "EXCHANGE BILL SUMMARY";

                        // The ReportModel is created only for the work its constructor does; no
                        // reference to it is kept.
                        new ReportModel(lcReport, _TransactionsScreen, "Bill Summary", true);

                        // An owner code that is blank or longer than ten characters, such as a
                        // twelve-character value, is replaced by lcClientFilter; the account code
                        // box is updated only when it is enabled.
                        if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || _objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
                        {
                            _objCashSegmentFilterCriteria.OOWNCODE = lcClientFilter;
                            if (_TransactionsScreen.ctxtAccCode.IsEnabled) _TransactionsScreen.ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                        }
                    }
                    else
                    {
                        MessageHelper.Show("Data does not Exist for Criteria Specified", "No Data");
                        // Clears the busy flag and closes the window before returning.
                        biNotioanlPrint.IsBusy = false;
                        this.Close();
                        return;
                    }
                }

                // Reached after a shown report and also when ErrorHandle returns false, so the
                // busy indicator is cleared in both cases.
                biNotioanlPrint.IsBusy = false;
                this.Close();
            }
            catch (Exception ex)
            {
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        private void objquery_getBillSummaryDosReportCompleted(object sender, getBillSummaryDosReportCompletedEventArgs e)
        {
            try
            {
                objquery.getBillSummaryDosReportCompleted -= objquery_getBillSummaryDosReportCompleted;
                // The busy flag and controls are reset before the result is checked, so the window
                // is restored even when no data arrives.
                biNotioanlPrint.IsBusy = false;
                EnableControls(true);

                // A failed ErrorHandle or a null result shows the message; otherwise the zip name
                // and stream go to CreateFile under the "BillSummary" label.
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
                    CreateFile(e.Result.ZipName, e.Result.ZipStream, "BillSummary");
                else
                    MessageHelper.Show("No Data Found.");

                this.Close();
            }
            catch (Exception ex)
            {
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
