/*
 * Handles the completion of the asynchronous client turnover request by either starting a
 * progress-tracked PDF or email export or showing a report on screen. For the PDF and email
 * outputs, the first zipped result is decoded into email log rows. A duplex progress client then
 * starts server-side generation with the chosen dates and product. For other outputs, the XML
 * named by e.p_OutputType is placed in the download folder and passed through the CFile parameter
 * to one of three report layouts, which ReportModel then displays.
 */
using System;
using System.Linq;
using DevExpress.XtraReports.UI;
using TalteTra;
using FenraTo.CustomControl;
using System.IO;
using AppControls;
using System.Windows;
using AppControls.UserControls;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Management;
using System.ServiceModel;
using System.Net.NetworkInformation;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using Model;
using FenraTo.Web.Reports;
namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class Turnoverdetails
    {
        private void ReportDataProxy_getDosClientTurnplusbrokCompleted(object sender, ReportDataProxy.getDosClientTurnplusbrokCompletedEventArgs e)
        {
            // IsLoading is cleared before anything else, so the busy state also ends on every
            // early return and error path below.
            IsLoading = false;

            // The handler detaches itself on each completion, so it runs at most once per
            // subscription, and whatever starts the next request must attach it again.
            ReportDataProxy.getDosClientTurnplusbrokCompleted -= new EventHandler<ReportDataProxy.getDosClientTurnplusbrokCompletedEventArgs>(ReportDataProxy_getDosClientTurnplusbrokCompleted);
            // When ErrorHandle reports a failure, the handler does nothing further, and the
            // cleared busy state is the only effect.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The value of p_OutputType is also the base file name used by the on-screen
                // branches, so an empty value is treated as no data.
                if (String.IsNullOrEmpty(e.p_OutputType))
                {
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }
                // These display texts are compared literally, so any other output choice,
                // including a renamed item, falls through to the on-screen report path.
                if (ReportClientDematConf.ccboOutput.DisplayText == "Export To PDF" ||
                   ReportClientDematConf.ccboOutput.DisplayText == "Email" ||
                   ReportClientDematConf.ccboOutput.DisplayText == "Entire PDF")
                {
                    List<clsZipFile> ReportList = e.Result;
                    _EmailLogStatus = new List<EmailLogGrid>();
                    // Only the first zip entry in e.Result is decoded into the email log list that
                    // feeds the status grid.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<EmailLogGrid>>(ReportList[0], out _EmailLogStatus))
                    {
                        if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                        {
                            // With "Entire PDF", the per-client status grid is not filled and,
                            // further down, no PDF-count subscription is made.
                            if (ReportClientDematConf.ccboOutput.DisplayText != "Entire PDF")
                                DuplexExpStatus.IntializeGrid(_EmailLogStatus);

                            _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                            _loReportProgressServiceClient.getSebiMtfCompleted += new EventHandler<ReportProgressDuplexProxy.getSebiMtfCompletedEventArgs>(_loReportProgressServiceClient_getSebiMtfCompleted);
                            // The email flag is true only for "Email", and the raw display text is
                            // sent as well so that "Export To PDF" and "Entire PDF" can be told
                            // apart.
                            _loReportProgressServiceClient.getSebiMtfAsync(
                                e.p_OutputType,
                                dtTrans.DateTime,
                                dtFin.DateTime,
                                dtMkt.DateTime,
                                cboProduct.Text,
                                ReportClientDematConf.ccboOutput.DisplayText == "Email" ? true : false,
                                ReportClientDematConf.ccboOutput.DisplayText);

                            if (ReportClientDematConf.ccboOutput.DisplayText != "Entire PDF")
                            {
                                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                                // The lambda removes the count handler when the grid reports
                                // PDFCompleted, and a new delegate for the same method and target
                                // matches the earlier one, so removal works.
                                DuplexExpStatus.PDFCompleted += (s1, e1) =>
                                {
                                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                                };
                            }
                            // Busy is shown again while the server generates the files, because
                            // the earlier reset only covered this call's own work.
                            IsLoading = true;
                        }
                        else
                        {
                            MessageHelper.Show("No Data Found", "No Data", cboAccount);
                        }
                    }

                    // Returning here keeps export modes out of the on-screen report code below.
                    return;
                }
                else
                {
                    if (OptionName == "brClientWise208")
                    {
                        // In this branch the zipped XML comes inside e.Result, and CFile receives
                        // the full download path. OptionName is always "brClientWise208" here, so
                        // the date text is always "Period From : dd/MM/yyyy To dd/MM/yyyy".
                        DeCompressor.UnZipFile(e.Result[0], ".xml", false);
                        string processOutput = bllBase.getDownloadPath() + e.p_OutputType + ".xml"; // Get the name of the decompressed XML file
                        TurnoverdetailsRpt _osTurnoverdetailsRpt = new TurnoverdetailsRpt();
                        _osTurnoverdetailsRpt.Parameters["CFile"].Value = processOutput;
                        _osTurnoverdetailsRpt.Parameters["DtFromTo"].Value = (OptionName.Equals("brCglobal1469") ? "Cash From : " + dtStart.DateTime.ToString("dd/MM/yyyy") : "Period From : " + dtStart.DateTime.ToString("dd/MM/yyyy")) + " To " + dtEnd.DateTime.ToString("dd/MM/yyyy");
                        _osTurnoverdetailsRpt.Parameters["OptTyp"].Value = OptionName;
                        new ReportModel(_osTurnoverdetailsRpt, this, IsShare: true);
                    }
                    else if (OptionName.Equals("brVyajBadlaS2680"))
                    {
                        string processOutput = e.p_OutputType;
                        if (!string.IsNullOrWhiteSpace(processOutput))
                        {
                            // The XML is fetched with a separate download, unzipped under ZipName
                            // with ".xml" replaced by ".zip", and then renamed to processOutput +
                            // ".xml". File.Move throws if that target already exists.
                            clsZipFile zipFile = ReportDataProxy.DownloadFile(processOutput + ".xml");
                            if (zipFile != null)
                            {
                                DeCompressor.UnZipFile(zipFile, ".xml", false);
                                System.IO.File.Move(bllBase.getDownloadPath() + (zipFile.ZipName.Replace(".xml", ".zip")), (bllBase.getDownloadPath() + (processOutput + ".xml")));
                            }
                        }
                        SebiMTFRpt _osTurnoverdetailsRpt = new SebiMTFRpt();
                        // Unlike the brClientWise208 branch, CFile here is the bare output name
                        // and not a full path.
                        _osTurnoverdetailsRpt.Parameters["CFile"].Value = processOutput;
                        _osTurnoverdetailsRpt.Parameters["dtTrans"].Value = dtTrans.DateTime.ToString("dd/MM/yyyy");
                        _osTurnoverdetailsRpt.Parameters["dtFin"].Value = dtFin.DateTime.ToString("dd/MM/yyyy");
                        _osTurnoverdetailsRpt.Parameters["dtMkt"].Value = dtMkt.DateTime.ToString("dd/MM/yyyy");
                        _osTurnoverdetailsRpt.Parameters["tcProd"].Value = cboProduct.Text;
                        new ReportModel(_osTurnoverdetailsRpt, this, IsShare: true);
                    }
                    else
                    {
                        string processOutput = e.p_OutputType;
                        if (!string.IsNullOrWhiteSpace(processOutput))
                        {
                            clsZipFile zipFile = ReportDataProxy.DownloadFile(processOutput + ".xml");
                            if (zipFile != null)
                            {
                                DeCompressor.UnZipFile(zipFile, ".xml", false);
                                System.IO.File.Move(bllBase.getDownloadPath() + (zipFile.ZipName.Replace(".xml", ".zip")), (bllBase.getDownloadPath() + (processOutput + ".xml")));
                            }
                        }
                        // A dynamic variable lets BillLedgerRpt and TurnoverdetailsRpt share the
                        // parameter code below, and the null checks skip any parameter a layout
                        // does not define.
                        dynamic _osTurnoverdetailsRpt = null;

                        if (OptionName.Equals("brCglobal1469"))
                            _osTurnoverdetailsRpt = new BillLedgerRpt();
                        else
                            _osTurnoverdetailsRpt = new TurnoverdetailsRpt();
                        
                        _osTurnoverdetailsRpt.Parameters["CFile"].Value = processOutput;
                        if (_osTurnoverdetailsRpt.Parameters["DtFromTo"] != null)
                            _osTurnoverdetailsRpt.Parameters["DtFromTo"].Value = (OptionName.Equals("brCglobal1469")?"Cash From : "+dtStart.DateTime.ToString("dd/MM/yyyy"): "Period From : " + dtStart.DateTime.ToString("dd/MM/yyyy")) + " To " + dtEnd.DateTime.ToString("dd/MM/yyyy");
                        
                        if (_osTurnoverdetailsRpt.Parameters["FoFromTo"] != null)
                            _osTurnoverdetailsRpt.Parameters["FoFromTo"].Value = "FO From : " + dtFoStart.DateTime.ToString("dd/MM/yyyy") + " To " + dtFoEnd.DateTime.ToString("dd/MM/yyyy");
                        
                        if (_osTurnoverdetailsRpt.Parameters["OptTyp"] != null)
                            _osTurnoverdetailsRpt.Parameters["OptTyp"].Value = OptionName;

                        string[] exchanges = cboExch.Text.Split(';');
                        // If chkExch is checked, the text is "All". For "A;B;C;D", it is "A, B,
                        // C..." because more than three entries keep the first three. For "A;B",
                        // it is "A,B", with the semicolons swapped for commas and no space.
                        if (_osTurnoverdetailsRpt.Parameters["EXCH"] != null)
                            _osTurnoverdetailsRpt.Parameters["EXCH"].Value = chkExch.IsChecked == true ? "All" : exchanges.Count() > 3 ? exchanges[0] + ", " + exchanges[1] + ", " + exchanges[2] + "..." : cboExch.Text.Replace(";", ",");

                        // Unlike the other two branches, this report is opened without IsShare.
                        new ReportModel(_osTurnoverdetailsRpt, this);
                    }
                }
            }
        }
    }
}
