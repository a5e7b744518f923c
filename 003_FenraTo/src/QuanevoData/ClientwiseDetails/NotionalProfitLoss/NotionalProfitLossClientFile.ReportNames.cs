/*
 * Handles the completion of two asynchronous report-name requests made through objReport, one for
 * the notional profit and loss report and one for the span margin report. Each handler
 * unsubscribes itself, hides the loading state and re-enables printing. If
 * DeCompressor.ErrorHandle accepts the outcome, it fetches the named zip file, unzips it and
 * renames the download to .xml. It then fills a report with company details, the filter criteria
 * and the file name, and passes it to ReportModel together with its screen.
 */
using AppControls;
using Model;
using FenraTo.ReportDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using Serialization;
using DevExpress.Xpf.RichEdit;
using System;
using System.Windows;
using System.Windows.Interop;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.NotionalProfitLoss;

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossClientFile.xaml
    /// </summary>
    public partial class NotionalProfitLossClientFile : BaseControl, IBaseControl
    {
        void objReport_GetNotionalReportNameCompleted(object sender, GetNotionalReportNameCompletedEventArgs e)
        {
            ShowLoading(false);
            // Detaching here means the handler runs only once per request, even if it is attached
            // again for the next print.
            objReport.GetNotionalReportNameCompleted -= new EventHandler<GetNotionalReportNameCompletedEventArgs>(objReport_GetNotionalReportNameCompleted);
            navCrud.EnableButton(ButtonType.BtnPrint, true);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                string zipFileDownloadedName = string.Empty;
                // e.Result is the file name without an extension; a null result skips the unzip,
                // so zipFileDownloadedName stays empty and the FileName parameter below becomes
                // "".
                clsZipFile _objClszip = this.objReport.FiletoClszip(e.Result + ".xml");
                if (_objClszip != null)
                {
                    DeCompressor.UnZipFile(_objClszip, ".xml", false);
                    // For example, a ZipName of "abc.zip" gives "abc.xml". The move below renames
                    // downloadPath+"abc.zip" to downloadPath+"abc.xml", and FileName becomes
                    // "abc".
                    zipFileDownloadedName = _objClszip.ZipName.Replace(".zip", ".xml");
                    System.IO.File.Move(bllBase.getDownloadPath() + _objClszip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + zipFileDownloadedName);
                }

                NotionalProfitLossReport myReport = new NotionalProfitLossReport();
                myReport.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                myReport.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                myReport.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                myReport.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                myReport.Parameters["TxnDate"].Value = _objNotionalPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy");
                var data = Serialization.Server.Serialize(_objNotionalPrfLossFilterCriteria);
                // The criteria are serialized to bytes and Base64-encoded because a report
                // parameter carries them as a string.
                myReport.Parameters["CustomeParameter"].Value = Convert.ToBase64String(data);
                myReport.Parameters["FileName"].Value = zipFileDownloadedName.Replace(".xml", "");

              
                // The ReportModel instance is not stored, so any effect comes from its
                // constructor.
                ReportModel reportModel = new ReportModel(myReport, _NotionalProfitLossDerScreen, null, true);
            }
            // This runs whether or not the request failed. A blank OOWNCODE, or one longer than 10
            // characters, is reset to lcClientFilter before the control closes.
            if (string.IsNullOrWhiteSpace(_objNotionalPrfLossFilterCriteria.OOWNCODE) || _objNotionalPrfLossFilterCriteria.OOWNCODE.Length > 10)
            { _objNotionalPrfLossFilterCriteria.OOWNCODE = lcClientFilter; }
            this.Close();
        }
        void objReport_GetSpanMarginReportNameCompleted(object sender, GetSpanMarginReportNameCompletedEventArgs e)
        {
            // The control closes before the result is processed, unlike the notional handler,
            // which closes last.
            Close();
            ShowLoading(false);
            objReport.GetSpanMarginReportNameCompleted -= new EventHandler<GetSpanMarginReportNameCompletedEventArgs>(objReport_GetSpanMarginReportNameCompleted);
            navCrud.EnableButton(ButtonType.BtnPrint, true);

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // A result beginning with "01~" is treated as no matching data and produces the
                // message below instead of a report.
                if (e.Result.Substring(0, 3) != "01~")
                {
                    string zipFileDownloadedName = string.Empty;
                    clsZipFile _objClszip = this.objReport.FiletoClszip(e.Result + ".xml");
                    if (_objClszip != null)
                    {
                        DeCompressor.UnZipFile(_objClszip, ".xml", false);
                        zipFileDownloadedName = _objClszip.ZipName.Replace(".zip", ".xml");
                        System.IO.File.Move(bllBase.getDownloadPath() + _objClszip.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + zipFileDownloadedName);
                    }

                    FenraTo.Web.Reports.QueryData.ClientwiseDetails.SpanMarginReport myReport = new FenraTo.Web.Reports.QueryData.ClientwiseDetails.SpanMarginReport();
                    myReport.Parameters["TelnoFen"].Value = CurrentCompany.Telnofen;
                    myReport.Parameters["FinYear"].Value = CurrentCompany.FinancialYear;
                    myReport.Parameters["Address1"].Value = CurrentCompany.address1.Trim();
                    myReport.Parameters["Address2"].Value = CurrentCompany.address2.Trim();
                    // The same parameter set is used as for the notional report, but it is taken
                    // from the span margin criteria.
                    myReport.Parameters["TxnDate"].Value = _objClientSpanMarginCriteria.TransactionDate.ToString("dd/MM/yyyy");
                    var data = Serialization.Server.Serialize(_objClientSpanMarginCriteria);
                    myReport.Parameters["CustomeParameter"].Value = Convert.ToBase64String(data);
                    myReport.Parameters["FileName"].Value = zipFileDownloadedName.Replace(".xml", "");

                    ReportModel reportModel = new ReportModel(myReport, _SpanMargin, null, true);
                }
                else
                {
                    MessageHelper.Show("Data does not Exist for Criteria Specified", "No Data");
                }
            }
        }
    }
}
