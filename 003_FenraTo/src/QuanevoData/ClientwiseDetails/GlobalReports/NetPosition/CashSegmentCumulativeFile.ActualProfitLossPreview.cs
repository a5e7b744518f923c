/*
 * Handles the completion of an asynchronous profit-and-loss preview request. When no error is
 * reported and an output id comes back, it downloads the XML file named by that id and fills a
 * dynamically typed report's parameters from the spec parameters and the option type. It then
 * passes the report to a ReportModel with a title chosen by option type. The window closes after
 * that handoff, or on any exception.
 */
using System;
using System.Diagnostics;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Model;
using AppControls;
using System.Windows.Resources;
using System.IO;
using TalteTra;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Accordion;
using Microsoft.CSharp.RuntimeBinder;


namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegmentCumulativeFile.xaml
    /// </summary>
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        private void objservice_getWinActualprofitloss4PreviewCompleted(object sender, FenraTo.ReportDataProxy.getWinActualprofitloss4PreviewCompletedEventArgs e)
        {
            try
            {

                // The busy indicator is cleared before any branch, so it stops even when an error
                // or empty result ends the method early.
                biNotioanlPrint.IsBusy = false;
                // The handler detaches itself so that one completed request runs it once, not once
                // per earlier subscription.
                objservice.getWinActualprofitloss4PreviewCompleted -= new EventHandler<FenraTo.ReportDataProxy.getWinActualprofitloss4PreviewCompletedEventArgs>(objservice_getWinActualprofitloss4PreviewCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null,""))
                {
                    // An empty output id means no data; the method returns here and leaves the
                    // window open.
                    if (string.IsNullOrEmpty(e.p_OutputType))
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                        return;
                    }
                    // Declared dynamic so its Parameters entries resolve at run time; only the two
                    // transaction-wise option codes assign a report object here.
                    dynamic qryName = null;
                    if (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336"))
                        qryName = new FenraTo.Web.Reports.ProLossTransSegmentRpt();

                    string strClientID = e.p_OutputType;
                    if (!string.IsNullOrWhiteSpace(strClientID))
                    {
                        clsZipFile objZipFile = objservice.DownloadFile(strClientID + ".xml");
                        if (objZipFile != null)
                        {
                            DeCompressor.UnZipFile(objZipFile, ".xml", false);
                            // This renames the file in the download folder whose name is ZipName
                            // with ".xml" replaced by ".zip" to the output id plus ".xml"; for
                            // ZipName "r1.xml" and id "A7", "r1.zip" becomes "A7.xml".
                            File.Move(bllBase.getDownloadPath() + objZipFile.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + strClientID + ".xml");
                
                        }
                    }
                    // The id is set whether or not a file was downloaded.
                    qryName.Parameters["XMLCLIENTSPEC"].Value = strClientID;

                    string strExchange = _objSpecParam.tcExchangecode;
                    string[] arrExchange = strExchange.Split(',');

                    string strBookType = _objSpecParam.tcBooktypecode;
                    string[] arrBooktype = strBookType.Split(',');

                    // Lists at most three codes: "BSE,NSE,CALTATRA,NCDEX" shows as "BSE, NSE, CALTATRA...",
                    // while three or fewer show the raw comma-separated string.
                    qryName.Parameters["tcExchange"].Value = _objSpecParam.tnEntireexchange == 1 ? "All" : arrExchange.Count() > 3 ? arrExchange[0] + ", " + arrExchange[1] + ", " + arrExchange[2] + "..." : _objSpecParam.tcExchangecode;
                    // Book types use the same "All" or three-code rule as exchanges.
                    qryName.Parameters["tcBookType"].Value = _objSpecParam.tnEntirebooktype == 1 ? "All" : arrBooktype.Count() > 3 ? arrBooktype[0] + ", " + arrBooktype[1] + ", " + arrBooktype[2] + "..." : _objSpecParam.tcBooktypecode;
                    qryName.Parameters["tdFromdate"].Value = _objSpecParam.tdStartdate.ToString("dd/MM/yyyy");
                    qryName.Parameters["tdTodate"].Value = _objSpecParam.tdEnddate.ToString("dd/MM/yyyy");
                    // For the transaction-wise codes the page skip is appended, so a skip of 2
                    // gives "gltrcader1334,2".
                    if (OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336"))
                        qryName.Parameters["tcOptionType"].Value = OptionType + "," + _objSpecParam.tnPageSkip;
                    else
                        qryName.Parameters["tcOptionType"].Value = OptionType;

                    // The title falls back to an empty string for any option type not listed.
                    new ReportModel(qryName, _TransactionsScreen, OptionType.Equals("alcader251") || OptionType.Equals("alcader1375") || OptionType.Equals("alcader253") ? "CLIENT DELI.+ SPEC." :
                        OptionType.Equals("Sglobal290") ? "SCRIP WISE DELI.+ SPEC." : OptionType.Equals("gltrcader1334") || OptionType.Equals("gltrcader1336") ? "Transaction wise Profit-Loss" :
                          OptionType.Equals("glnocade1338") || OptionType.Equals("scnofo2485") ? "G. DERI. NET" : string.Empty);

                    this.Close();
                }
            }
            catch (Exception ex)
            {
                // Any exception also closes the window; its message, stack trace and this method's
                // name go to the error log.
                this.Close();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
