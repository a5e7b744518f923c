/*
 * Handles the replies to this screen's STT report requests: combining generated PDF files, live
 * progress updates over the duplex channel, the DOS annexure printout and the STT calculation
 * result. The request handlers clear IsLoading and pass e.Error to DeCompressor.ErrorHandle, using
 * the result only when that call returns true. Most of them also detach themselves from the proxy
 * that raised them. The STT calculation result goes one of three ways, chosen by the selected
 * output: a CSV zip saved to disk, a window preview built from one of several report classes
 * picked by OptionType and segment, or PrintFactory for DOS preview, file or printer. These
 * methods share the proxies _proxymain and _ReportProxy, the status rows in mlist and
 * pdfStatuslist, and the IsLoading flag.
 */
using System;
using System.Windows.Controls;
using Model;
using System.Linq;
using System.Windows;
using System.Collections.Generic;
using System.ComponentModel;
using FenraTo.CustomControl;
using FenraTo.MainReportProxy;
using System.IO;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Microsoft.Win32;
using AppControls;
using ErrorWindow = AppControls.ErrorWindow;
using FenraTo.Web.Reports;

namespace FenraTo.MainReport.StatutoryReports
{
    public partial class STTAnnexurePrintOut : BaseControl
    {
        /// <summary>
        /// Asks the user to confirm before anything is sent to the service; on any answer other
        /// than Ok the method returns without touching IsLoading or the proxy. On Ok it creates a
        /// fresh main reports client, attaches the completion handler and only then starts the
        /// call, so the reply cannot arrive before a handler is listening.
        /// </summary>
        private void CombineDatFiles()
        {

            lcMsgType = MessageHelper.Show("Combine PDF Files Generated Sucessfully. Click OK to Save Files.", "PDF Export Completed");
            if (lcMsgType == ErrorWindow.Result.Ok) // for ok
            {
                IsLoading = true;
                // The file name is read from the text box at the moment of the request, so later
                // edits do not change the file that is saved.
                var tcommonFileName = ctxtFileName.Text;

                _proxymain = ServiceFactory.CreateMainReportsClient();
                _proxymain.CombineDatFilesServCompleted += _proxymain_CombineDatFilesServCompleted;
                // pdfStatuslist is sent as it stands at call time, together with the common file
                // name for the combined output.
                _proxymain.CombineDatFilesServAsync(pdfStatuslist, tcommonFileName);

            }

        }

        #region mythreads
        /// <summary>
        /// Clears the loading state and unsubscribes from the client in _proxymain, so that client
        /// does not keep a reference to this handler. The success message appears only when
        /// ErrorHandle reports no error; otherwise ErrorHandle deals with the error and nothing
        /// more happens here.
        /// </summary>
        private void _proxymain_CombineDatFilesServCompleted(object sender, CombineDatFilesServCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymain.CombineDatFilesServCompleted -= _proxymain_CombineDatFilesServCompleted;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show("File Saved successfully");
            }
        }


        /// <summary>
        /// Only clears the loading state and lets ErrorHandle deal with any error; a successful
        /// reply produces no further action here.
        /// </summary>
        private void proxy_getSttcalculationPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error))
            {

            }
        }
        /// <summary>
        /// Runs for each progress message pushed over the duplex channel. The serialized
        /// ClientDetails payload is turned back into a list of ReportStatus. Each entry's Status is
        /// copied onto the matching rows of mlist, and the status display is refreshed. An empty
        /// list changes nothing.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre cReportStatusByre = e.ReportStatusn;
            List<Model.ReportStatus> updatelist = (List<Model.ReportStatus>)Serialization.Server.Deserialize(cReportStatusByre.ClientDetails);

            foreach (var item in updatelist)
            {
                // Matching uses a substring test, so one ClientId can update several rows; for
                // example, ClientId "C1" matches both "C1_bill.pdf" and "C10_bill.pdf".
                var emaillog = mlist.Where(Y => Y.cBillnoWithFile.Contains(item.ClientId)).Select(Y => Y).ToList();
                emaillog.ForEach(z =>
                {
                    z.Status = item.Status;
                });
                // The whole mlist is passed on every pass of the loop, so the display is refreshed
                // once per received entry, each time with that entry's status.
                this.DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");

            }

        }
        /// <summary>
        /// Completion of the DOS annexure printout request. The handler detaches itself and clears
        /// the loading state first, so these run even when the call failed.
        /// </summary>
        private void _ReportProxy_GetDosSTTAnnexurePrintOutCompleted(object sender, GetDosSTTAnnexurePrintOutCompletedEventArgs e)
        {
            _ReportProxy.GetDosSTTAnnexurePrintOutCompleted -= _ReportProxy_GetDosSTTAnnexurePrintOutCompleted;
            this.IsLoading = false;
            
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // e.UserState is the token given when the request was started. "File" maps to page
                // mode 2 and "Printer" to 1; any other token, "DOS Preview" included, maps to 4.
                int lcPagemode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                // For a DOS preview the user must agree before anything is printed or shown. Every
                // other token goes straight to PrintFactory with the page mode worked out above.
                if (e.UserState.Equals("DOS Preview"))
                {
                    ErrorWindow.Result lcPreviewResult = MessageHelper.Show("Do you want to open DOS Preview?", "Message Box", MsgBoxBtnType.YesNo);
                    if (lcPreviewResult == ErrorWindow.Result.Ok)
                    {
                        if (lcPreviewResult == ErrorWindow.Result.Ok)
                        {
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcPagemode, null, true);

                        }
                    }

                }

                else
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcPagemode, null, true);
            }
        }

        /// <summary>
        /// Completion of the STT calculation request. It detaches itself, clears the loading state,
        /// re-enables controls for the ConsentNot1261 option, and then sends the result on
        /// according to the text of the selected output.
        /// </summary>
        private void _ReportProxy_getSttcalculationCompleted(object sender, getSttcalculationCompletedEventArgs e)
        {
            _ReportProxy.getSttcalculationCompleted -= _ReportProxy_getSttcalculationCompleted;
            this.IsLoading = false;
            #region enable all controls on request complete

            // Only the ConsentNot1261 option turns the controls back on here, including the output
            // combo, which is made editable again; the other options leave the controls as they
            // are.
            if (OptionType == "ConsentNot1261")
            {
                EnableAll();
                ccboSendOutput.IsReadOnly = false;
                ccboSendOutput.IsEnabled = true;
                chkPageSkip.IsEnabled = true;
                chkEntireAc.IsEnabled = true;
            }

            #endregion

            // CSV export is handled only for ConsentNot1206 and ConsentNot1245. For any other
            // option the method ends without calling ErrorHandle and without showing a message.
            if (ccboSendOutput.DisplayText == "Export to CSV")
            {
                if (OptionType == "ConsentNot1206" || OptionType == "ConsentNot1245")
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {

                        // A null result is skipped silently, with no dialog.
                        if (e.Result != null)
                        {
                            byte[] lcZipStream = e.Result.ZipStream;

                            ErrorWindow.Result lcDownloadResult = MessageHelper.Show("Would you Wish To Download the File ?", "Confirmation Window", MsgBoxBtnType.YesNo);
                            if (lcDownloadResult == ErrorWindow.Result.Ok) // for ok
                            {
                                SaveFileDialog savedialog = new SaveFileDialog();
                                savedialog.DefaultExt = "*.Zip";
                                savedialog.Filter = @"All files (*.Zip)|*.Zip";
                                string mystr = e.Result.ZipName;
                                // The server's file name is reused with ".csv" changed to ".zip",
                                // because the bytes are a zip archive; for example, "STT_1206.csv"
                                // becomes "STT_1206.zip". Replace changes every occurrence in the
                                // name.
                                mystr = mystr.Replace(".csv", ".zip");
                                savedialog.FileName = mystr;
                                if (savedialog.ShowDialog() == true)
                                {
                                    // The received bytes are written unchanged to the stream
                                    // opened by the dialog, and closing the writer also closes
                                    // that stream.
                                    var savefile = new BinaryWriter(savedialog.OpenFile());
                                    savefile.Write(lcZipStream);
                                    savefile.Close();
                                    ErrorWindow.Result lcOpenResult = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.OkCancel);
                                    // The saved archive is unpacked and opened only when the
                                    // message box returns Yes; any other result leaves the file
                                    // just saved.
                                    if (lcOpenResult == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(savedialog.FileName);
                                }
                            }
                        }
                    }
                }

            }
            else
            {
                // Every output other than CSV goes through error handling first; when it reports
                // an error, nothing is previewed or printed.
                if (DeCompressor.ErrorHandle(e.Error))
                {

                    // For a window preview the report class depends on OptionType: ConsentNot1206
                    // gives the client break-up report and ConsentNot1245 the client summary, each
                    // with a Cash version and a "Derv" version. ConsentNot1261 gives Form10DB
                    // whatever the segment. Any other option shows nothing.
                    if (ccboSendOutput.DisplayText == "Window Preview")
                    {
                        if (OptionType == "ConsentNot1206")
                        {
                            // The test is an exact text match, so any segment text other than
                            // "Cash", an empty one included, uses the Derv report.
                            if (ccboSegment.Text == "Cash")
                            {

                                // The returned zip is unpacked for its .xml content before the
                                // report object is created and given its parameters.
                                DeCompressor.UnZipFile(e.Result, ".xml");
                                STTClientBreakUp xrpt = new STTClientBreakUp();

                                xrpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                                xrpt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                                // The two company address lines are joined with a single space
                                // into one parameter; Form10DB instead takes them as two separate
                                // parameters.
                                xrpt.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                                xrpt.Parameters["pcFileName"].Value = e.tcFileName;


                                var lcHdExchangeValue = ccboExchange.Text.Split(',');
                                // Header text for the exchange filter. Whole exchange shows "All
                                // ", up to three picks show the raw text, and more show the first
                                // three plus "...". For example, "NSE,BSE,CALTATRA,NCDEX" gives "NSE,
                                // BSE, CALTATRA...". Items keep any spaces they had around the commas.
                                xrpt.Parameters["hdExchange"].Value = (chkEntireExchange.IsChecked == true)
                                    ? "All "
                                    : (lcHdExchangeValue.Count() <= 3) ? ccboExchange.Text : lcHdExchangeValue[0] + ", " + lcHdExchangeValue[1] + ", " + lcHdExchangeValue[2] + "...";
                                // Book type header text follows the same rule as the exchange
                                // header: "All " when the whole range is ticked, the raw text for
                                // up to three picks, otherwise the first three followed by "...".
                                var lcHdBookTypeValue = cbcBookType.Text.Split(',');
                                xrpt.Parameters["hdBookType"].Value = (chkEntireBookType.IsChecked == true)
                                    ? "All "
                                    : (lcHdBookTypeValue.Count() <= 3) ? cbcBookType.Text : lcHdBookTypeValue[0] + ", " + lcHdBookTypeValue[1] + ", " + lcHdBookTypeValue[2] + "...";
                                xrpt.Parameters["hdSettlement"].Value = spnSettlement.Text;

                                xrpt.Parameters["hdSettlementTo"].Value = spnSettleTo.Text;

                                // The date pickers' DateTime values are passed as they are; any
                                // formatting is left to the report.
                                xrpt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                                xrpt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                                // IsChecked is a nullable bool, so comparing it with true maps
                                // both unchecked and indeterminate to false.
                                xrpt.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                                // The ReportModel is created for the side effects of its
                                // constructor; the instance is not kept.
                                new ReportModel(xrpt, this);

                            }
                            else
                            {
                                DeCompressor.UnZipFile(e.Result, ".xml");
                                // Derivative version of the break-up report; apart from the report
                                // class, its parameters are filled in exactly as in the Cash case.
                                STTClientBreakUpDerv xrpt = new STTClientBreakUpDerv();
                                xrpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                                xrpt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                                xrpt.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                                xrpt.Parameters["pcFileName"].Value = e.tcFileName;


                                var lcHdExchangeValue = ccboExchange.Text.Split(',');
                                xrpt.Parameters["hdExchange"].Value = (chkEntireExchange.IsChecked == true)
                                    ? "All "
                                    : (lcHdExchangeValue.Count() <= 3) ? ccboExchange.Text : lcHdExchangeValue[0] + ", " + lcHdExchangeValue[1] + ", " + lcHdExchangeValue[2] + "...";
                                var lcHdBookTypeValue = cbcBookType.Text.Split(',');
                                xrpt.Parameters["hdBookType"].Value = (chkEntireBookType.IsChecked == true)
                                    ? "All "
                                    : (lcHdBookTypeValue.Count() <= 3) ? cbcBookType.Text : lcHdBookTypeValue[0] + ", " + lcHdBookTypeValue[1] + ", " + lcHdBookTypeValue[2] + "...";
                                xrpt.Parameters["hdSettlement"].Value = spnSettlement.Text;

                                xrpt.Parameters["hdSettlementTo"].Value = spnSettleTo.Text;
                                xrpt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                                xrpt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                                xrpt.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                                new ReportModel(xrpt, this);
                            }
                        }
                        else if (OptionType == "ConsentNot1245")
                        {
                            if (ccboSegment.Text == "Cash")
                            {
                                DeCompressor.UnZipFile(e.Result, ".xml");
                                // Client summary report for the Cash segment, with the same
                                // company and header parameters as the break-up report.
                                STTClientSummary xrpt = new STTClientSummary();

                                xrpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                                xrpt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                                xrpt.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                                xrpt.Parameters["pcFileName"].Value = e.tcFileName;

                                var lcHdExchangeValue = ccboExchange.Text.Split(',');
                                xrpt.Parameters["hdExchange"].Value = (chkEntireExchange.IsChecked == true)
                                    ? "All "
                                    : (lcHdExchangeValue.Count() <= 3) ? ccboExchange.Text : lcHdExchangeValue[0] + ", " + lcHdExchangeValue[1] + ", " + lcHdExchangeValue[2] + "...";
                                var lcHdBookTypeValue = cbcBookType.Text.Split(',');
                                xrpt.Parameters["hdBookType"].Value = (chkEntireBookType.IsChecked == true)
                                    ? "All "
                                    : (lcHdBookTypeValue.Count() <= 3) ? cbcBookType.Text : lcHdBookTypeValue[0] + ", " + lcHdBookTypeValue[1] + ", " + lcHdBookTypeValue[2] + "...";
                                xrpt.Parameters["hdSettlement"].Value = spnSettlement.Text;

                                xrpt.Parameters["hdSettlementTo"].Value = spnSettleTo.Text;
                                xrpt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                                xrpt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                                xrpt.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                                new ReportModel(xrpt, this);

                            }
                            else
                            {
                                DeCompressor.UnZipFile(e.Result, ".xml");
                                // Derivative version of the client summary, used for any segment
                                // text other than "Cash".
                                STTClientSummaryDerv xrpt = new STTClientSummaryDerv();
                                xrpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                                xrpt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                                xrpt.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                                xrpt.Parameters["pcFileName"].Value = e.tcFileName;

                                var lcHdExchangeValue = ccboExchange.Text.Split(',');
                                xrpt.Parameters["hdExchange"].Value = (chkEntireExchange.IsChecked == true)
                                    ? "All "
                                    : (lcHdExchangeValue.Count() <= 3) ? ccboExchange.Text : lcHdExchangeValue[0] + ", " + lcHdExchangeValue[1] + ", " + lcHdExchangeValue[2] + "...";
                                var lcHdBookTypeValue = cbcBookType.Text.Split(',');
                                xrpt.Parameters["hdBookType"].Value = (chkEntireBookType.IsChecked == true)
                                    ? "All "
                                    : (lcHdBookTypeValue.Count() <= 3) ? cbcBookType.Text : lcHdBookTypeValue[0] + ", " + lcHdBookTypeValue[1] + ", " + lcHdBookTypeValue[2] + "...";
                                xrpt.Parameters["hdSettlement"].Value = spnSettlement.Text;

                                xrpt.Parameters["hdSettlementTo"].Value = spnSettleTo.Text;
                                xrpt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                                xrpt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                                xrpt.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;
                                new ReportModel(xrpt, this);
                            }
                        }

                        else if (OptionType == "ConsentNot1261")
                        {
                                // ConsentNot1261 has no segment split, so Form10DB is used for
                                // every segment.
                                DeCompressor.UnZipFile(e.Result, ".xml");
                                Form10DB xrpt = new Form10DB();
                                xrpt.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                                xrpt.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                                xrpt.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1;
                                xrpt.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address2;
                                xrpt.Parameters["pcFileName"].Value = e.tcFileName;

                                var lcHdExchangeValue = ccboExchange.Text.Split(',');
                                xrpt.Parameters["hdExchange"].Value = (chkEntireExchange.IsChecked == true)
                                    ? "All "
                                    : (lcHdExchangeValue.Count() <= 3) ? ccboExchange.Text : lcHdExchangeValue[0] + ", " + lcHdExchangeValue[1] + ", " + lcHdExchangeValue[2] + "...";
                                var lcHdBookTypeValue = cbcBookType.Text.Split(',');
                                xrpt.Parameters["hdBookType"].Value = (chkEntireBookType.IsChecked == true)
                                    ? "All "
                                    : (lcHdBookTypeValue.Count() <= 3) ? cbcBookType.Text : lcHdBookTypeValue[0] + ", " + lcHdBookTypeValue[1] + ", " + lcHdBookTypeValue[2] + "...";
                                xrpt.Parameters["hdSettlement"].Value = spnSettlement.Text;

                                xrpt.Parameters["hdSettlementTo"].Value = spnSettleTo.Text;
                                xrpt.Parameters["hdFromDate"].Value = dtpFromDate.DateTime;
                                xrpt.Parameters["hdToDate"].Value = dtpToDate.DateTime;
                                xrpt.Parameters["hdSkipPage"].Value = chkPageSkip.IsChecked == true;

                                // Turns the one-letter operation type into the full exchange name
                                // shown on the form: "N", "B" and "M" each have their own name,
                                // and any other value, including an empty one, falls through to
                                // the National Commodity & Derivatives Exchange.
                                xrpt.Parameters["hdExchangeOperation"].Value = ((cboOperationType.DisplayText == "N") ? "The National Stock Exchange"
                                       : ((cboOperationType.DisplayText == "B") ? "The Bombay Stock Exchange"
                                       : ((cboOperationType.DisplayText == "M") ? "Multi Commodity Exchange of India Ltd "
                                       : "National Commodity & Derivatives Exchange ")));
                                // The member code comes from the service reply, not from a control
                                // on this screen.
                                xrpt.Parameters["hdMemberCode"].Value = e.tcMemberCode;

                                new ReportModel(xrpt, this);

                        }


                    }

                    else if (ccboSendOutput.DisplayText == "DOS Preview" || ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Printer")
                    {
                        if (DeCompressor.ErrorHandle(e.Error))
                        {
                            // Same page mode mapping as the DOS annexure handler: "File" gives 2,
                            // "Printer" gives 1 and anything else gives 4. This relies on
                            // UserState carrying the output text chosen when the request was sent.
                            int lcPagemode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcPagemode, null, true);
                        }
                    }
                }
            }
        }



        #endregion

        /// <summary>
        /// Keeps the current selection in lcPreviousUDS, with leading and trailing whitespace
        /// removed, before LoadUDSWindow opens the "UDS" selection window.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {

            lcPreviousUDS = txtUdsSelection.Text.Trim();
            LoadUDSWindow("UDS");
        }
    }
}
