/*
 * Handles the reply to a merged-contract data request and sends the result to the output the user
 * picked. It first clears the loading indicators. It then works out a numeric format code and a
 * page-header mode from several inputs: substrings in the selection-criteria text, the clear-corp
 * check box, the segments of the selected settlement rows and the exchange. A File or Printer
 * choice passes the zipped reply straight on. Otherwise the client list is decompressed and either
 * sent for PDF generation, rendered as one report tab per data file, or shown in the preview or
 * UDS window. The status handlers deserialize progress lists from the server, copy each status
 * onto the mlist row with the matching file path, and update the status panel.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using DevExpress.Xpf.Printing;
using AppControls;
using System.Data;
using System.IO;
using DevExpress.XtraReports.UI;
using System.Configuration;
using System.ServiceModel;
using System.ServiceModel.Channels;
using Model;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.Dialogs;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors;
using FenraTo.ReportProgressDuplexProxy;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for ContractPrintout.xaml
    /// </summary>
    public partial class ContractPrintout : BaseControl, IBaseControl
    {
        /// <summary>
        /// Completion callback for the asynchronous merged-contract call on _ReportData, whose
        /// result carries a zip, file paths and side files.
        /// </summary>
        private void mClient_MergedContractCompleted(object sender, FenraTo.ReportDataProxy.MergedContractCompletedEventArgs e)
        {

            // Detaches itself first, so a later request on the same client does not run this
            // handler twice.
            _ReportData.MergedContractCompleted -= new EventHandler<FenraTo.ReportDataProxy.MergedContractCompletedEventArgs>(mClient_MergedContractCompleted);

            // The loading flags are cleared before any early return, so a failed call does not
            // leave the grids showing their loading panels.
            IsLoading = false;
            grdCntrctDtls.ShowLoadingPanel = false;
            lo_UdsWnd.GridControl.ShowLoadingPanel = false;
            List<getContractClientMaster> lsttemp = new List<getContractClientMaster>();
            List<ListContainer> lstCtntrNew = null;
            List<string> files = null;
            int IsSinglePage = 0;
            int IsSinglePDF = 0;
            // Collects the distinct SEGMENTPERMITTED values of the ticked settlement rows. The
            // Contract Bill Format - New rules below act only when exactly one segment is
            // selected, such as a lone "C" or "D".
            lstSegment = (grdCntrctDtls.ItemsSource as List<getSettlementMaster>).Where(x => x.NSelect == true).Select(y => y.SEGMENTPERMITTED).Distinct().ToList();

            // Naming format read from the Str1 of the selected naming entry. It is read again
            // below if the naming is forced to E-signer.
            string format = ((ccboContractNaming.SelectedItem as tblld).Str1);
            // The format code is picked by substring tests on the criteria text, and the last
            // matching test wins. For example, "ObriRia Format (Detailed)" with clear-corp checked
            // ends as 11, not 4.
            if (cboSelectionCriteria.Text.Contains("Cumulative Other Levies"))
            {
                // Each test below may replace the code set by an earlier one. The code is later
                // sent as IsSinglePDF or pMCSFormat.
                IsSinglePDF = 1;
            }

            if (cboSelectionCriteria.Text.Contains("Without Other Levies"))
            {
                IsSinglePDF = 2;
            }
          
            if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)"))
            {
                IsSinglePDF = 4;
            }

            if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
            {
                IsSinglePDF = 5;
            }

            if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") && chkEnableclearcorp.IsChecked == true)
            {
                IsSinglePDF = 11;
            }
            if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)") && chkEnableclearcorp.IsChecked == true)
            {
                IsSinglePDF = 12;
            }
            // A commodity exchange overrides every criterion above with code 6 and forces the
            // naming to "E-signer". The CALTATRA plus Britevan test is already covered by the plain CALTATRA
            // test.
            if (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" || lcCALTATRAExchange.Trim().ToUpper() == "NCDX" || lcCALTATRAExchange.Trim().ToUpper() == "NMCE"
                 || (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" && cboSelectionCriteria.Text.Contains("Britevan Cydatix Format")))
            {
                IsSinglePDF = 6;
                // Setting Text is expected to move SelectedItem, so the next line reads Str1 from
                // the E-signer entry.
                ccboContractNaming.Text = "E-signer";
                format = ((ccboContractNaming.SelectedItem as tblld).Str1);
            }
            // When ErrorHandle rejects the error, the handler stops here with nothing else done.
            if (!DeCompressor.ErrorHandle(e.Error, ""))
            {
                return;
            }
            else if (DeCompressor.ErrorHandle(e.Error,"") && (ccboSendOutput.SelectedItem as tblld).Str1 == "File" && !string.IsNullOrWhiteSpace(e.Result.ZipName))
            {
                // File output with a zip name: the whole reply is handed to DownLoadDosFile and no
                // decompression takes place.
                DownLoadDosFile(e.Result);
            }
            else if ((DeCompressor.ErrorHandle(e.Error, "") && (ccboSendOutput.SelectedItem as tblld).Str1 == "Printer" && !string.IsNullOrWhiteSpace(e.Result.ZipName)))
            {
                // Printer output with a zip name: the zip name and stream go to PrintFactory
                // together with the output combo.
                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, ccboSendOutput, true);
            }
            else if (DeCompressor.ErrorHandle(e.Error, "")
                && e.Result.ZipStream != null && DeCompressor.Execute(e.Result,out lstCtntrNew,true, "", ""))
            {
                // Side files taken from the reply: baltemp is the finance balance file path and
                // files is the list of per-client data file paths.
                var baltemp = e.VFinanceBalFile;
                files = e.lstFilePaths;

                var FileNameOnly = System.IO.Path.GetFileName(e.vXmlFileName.ToString());
                var fulFilePath = e.vXmlFileName.ToString();
                int IsGst = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
                // The first container holds the contract client list. Its Count later decides
                // between the preview and the "no settlement details" message.
                lsttemp = DeCompressor.Execute<List<getContractClientMaster>>(lstCtntrNew[0].ListItem, "");

                // The data client is released here. The Entire PDF path creates a new one for its
                // own call.
                _ReportData = null;

                // The order is fixed, and the receiving services read entries by position. Index 0
                // is the E-confirm flag, 1 is the special message, 2 is the open-position file,
                // and 3 is the CALTATRA Britevan marker. The PDF branch adds the WhatsApp flag at 4,
                // and the Entire PDF branch adds the front/back flag at 4. Unused slots are filled
                // with "" so that later positions do not move.
                List<string> _lstCriteria = new List<string>();
                _lstCriteria.Add(cboSelectionCriteria.Text.Contains("Only E-Confirm Flag") ? "Y" : "N");
                _lstCriteria.Add(ctxtSpecialMessage.Text);
                if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format") || cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)")
                    || cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
                {
                    _lstCriteria.Add(e.VOpenPosFile);
                }
                else
                    _lstCriteria.Add("");
                if (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" && cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
                {
                    _lstCriteria.Add("ADITYAFORMAT");
                }
                else
                    _lstCriteria.Add("");
                var split = FileNameOnly.Split(new string[] { "_" }, StringSplitOptions.None);
                // Merged contracts go to one of three generators chosen by output. Non-merged
                // requests only fill a preview or the UDS list.
                if (chkMergedContract.IsChecked == true)
                {
                    if ((ccboSendOutput.SelectedItem as tblld).Str1 == "PDF")
                    {
                        // The PDF branch works out the format code again, starting from the value
                        // above. Example: "Contract Bill Format - New" with one selected segment
                        // "C" first becomes 8 and then 14. Clear-corp without Commodity or
                        // Contract Bill gives 10, unless "Without Other Levies" turns it back to
                        // 2.
                        IsGst = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
                        int IsOriginalCopy = cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0;

                        // Unlike the earlier exchange test, this one also counts ICEX, and it does
                        // not change the naming format.
                        if (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" || lcCALTATRAExchange.Trim().ToUpper() == "ICEX" || lcCALTATRAExchange.Trim().ToUpper() == "NCDX" || lcCALTATRAExchange.Trim().ToUpper() == "NMCE")
                            IsSinglePDF = 6;
                        if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                            IsSinglePDF = 7;
                        if (cboSelectionCriteria.Text.Contains("Contract Bill Format"))
                            IsSinglePDF = 8;
                        // This runs after the exchange test, so with clear-corp ticked a CALTATRA
                        // request ends as 10, not 6, unless a later rule applies.
                        if (!cboSelectionCriteria.Text.Contains("Commodity Merged Contract") && chkEnableclearcorp.IsChecked == true && !cboSelectionCriteria.Text.Contains("Contract Bill Format"))
                            IsSinglePDF = 10;
                        if (!cboSelectionCriteria.Text.Contains("Commodity Merged Contract") && chkEnableclearcorp.IsChecked == true && cboSelectionCriteria.Text.Contains("Without Other Levies"))
                            IsSinglePDF = 2;
                        if (lstSegment != null && lstSegment.Count == 1)
                        {
                            if (lstSegment[0] == "C" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                            {
                                IsSinglePDF = 14;
                            }
                        }
                        if (lstSegment != null && lstSegment.Count == 1)
                        {
                            if (lstSegment[0] == "D" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                            {
                                IsSinglePDF = 14;
                            }
                        }
                        if (cboSelectionCriteria.Text.Contains("Master Capital New Format"))
                            IsSinglePDF = 9;
                        if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") && chkEnableclearcorp.IsChecked == true)
                        {
                            IsSinglePDF = 11;
                        }
                        if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)") && chkEnableclearcorp.IsChecked == true)
                        {
                            IsSinglePDF = 12;
                        }
                        // Single Page Header comes last in this branch. It resets the format code
                        // to 0 and moves the choice into IsSinglePage: 2 with clear-corp, 1
                        // without.
                        if (cboSelectionCriteria.Text.Contains("Single Page Header"))
                        {
                            if (chkEnableclearcorp.IsChecked == true)
                            {
                                IsSinglePage = 2;
                                IsSinglePDF = 0;
                            }
                            else
                            {
                                IsSinglePage = 1;
                                IsSinglePDF = 0;
                            }
                        }
                        // Fills index 4 of the criteria list for the PDF service, as "True" or
                        // "False" from bool.ToString.
                        _lstCriteria.Add(WhatsAppCall.ToString());
                        IsLoading = true;
                        // The grid gets the client list before generation starts, so progress
                        // updates have rows in mlist to match by FILEPATH.
                        InitialiseChartGrid(lsttemp);
                        string licValue = app.lcLicVal;

                        // Progress comes through two channels. The proxy's GeneratePdfCompleted
                        // fires once at the end, and the static ServiceFactory count event fires
                        // for each status batch.
                        _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                        _ReportProgressDuplexProxy.GeneratePdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        // The count handler is removed again when the status panel raises
                        // PDFCompleted. Delegate equality lets a new delegate for the same method
                        // and instance remove the one added above.
                        DuplexExpStatus.PDFCompleted += (srv, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        };
                        // Dates are formatted as two-digit day, abbreviated month name and
                        // four-digit year, separated by slashes. The format string is passed, and
                        // the three empty strings and the licence value fill the remaining
                        // positions of the service signature.
                        _ReportProgressDuplexProxy.GeneratePdfAsync(fulFilePath, dtpTranDate.DateTime.ToString("dd/MMM/yyyy"), files,
                            (cboSelectionCriteria.Text.Contains("Alternate Colour") ? "Y" : "N"),
                            IsSinglePDF, _lstCriteria, baltemp, IsGst, lcCALTATRAExchange, IsOriginalCopy, IsSinglePage, format, "", "", "", licValue, "");

                        // Moves to the second tab and resets the status panel once the
                        // asynchronous call has been started.
                        MainTab.SelectedTabIndex = 1;
                        DuplexExpStatus.IntializeValue();
                    }
                    else if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Entire PDF")
                    {
                        IsLoading = true;
                        // The Entire PDF rules run in their own order. Clear-corp gives 10 first.
                        // The Britevan/ObriRia else-if chain then picks 3, 4 or 5, with Britevan
                        // winning when both texts appear.
                        if (chkEnableclearcorp.IsChecked == true)
                            IsSinglePDF = 10;
                        if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
                            IsSinglePDF = 3;
                        else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)"))
                            IsSinglePDF = 4;
                        else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
                            IsSinglePDF = 5;

                        if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") && chkEnableclearcorp.IsChecked == true)
                        {
                            IsSinglePDF = 11;
                        }
                        if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)") && chkEnableclearcorp.IsChecked == true)
                        {
                            IsSinglePDF = 12;
                        }

                        if (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" || lcCALTATRAExchange.Trim().ToUpper() == "NCDX" || lcCALTATRAExchange.Trim().ToUpper() == "NMCE"
                            || (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" && cboSelectionCriteria.Text.Contains("Britevan Cydatix Format")))
                        {
                            // The naming text is changed to E-signer here too, but format is not
                            // read again because this call takes no format argument.
                            IsSinglePDF = 6;
                            ccboContractNaming.Text = "E-signer";
                        }
                        if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                            IsSinglePDF = 7;
                        if (cboSelectionCriteria.Text.Contains("Contract Bill Format"))
                            IsSinglePDF = 8;
                        if (lstSegment != null && lstSegment.Count == 1)
                        {
                            if (lstSegment[0] == "C" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                            {
                                IsSinglePDF = 14;
                            }
                        }
                        if (lstSegment != null && lstSegment.Count == 1)
                        {
                            if (lstSegment[0] == "D" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                            {
                                IsSinglePDF = 14;
                            }
                        }
                        // Here Single Page Header comes before the Master Capital test. With both
                        // texts present, IsSinglePage stays 1 or 2 but the code ends as 9, not 0.
                        if (cboSelectionCriteria.Text.Contains("Single Page Header"))
                        {
                            if (chkEnableclearcorp.IsChecked == true)
                            {
                                IsSinglePage = 2;
                                IsSinglePDF = 0;
                            }
                            else
                            {
                                IsSinglePage = 1;
                                IsSinglePDF = 0;
                            }
                        }
                        if (cboSelectionCriteria.Text.Contains("Master Capital New Format"))
                            IsSinglePDF = 9;
                        if (cboSelectionCriteria.Text.Contains("Master Capital New Format"))
                            IsSinglePDF = 9;
                        // Index 4 in this branch is the front/back print flag, "Y" or "N".
                        _lstCriteria.Add(cboSelectionCriteria.Text.Contains("Front Back Print Setting") == true ? "Y" : "N");

                        int IsOriginalCopy = cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0;

                        IsGst = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;

                        // A new data client is created for this call, since _ReportData was set to
                        // null above. Its result goes to _ReportData_GenerateEntirePdfCompleted.
                        _ReportData = ServiceFactory.CreateMyReportsClient();
                        _ReportData.GenerateEntirePdfCompleted += new EventHandler<FenraTo.ReportDataProxy.GenerateEntirePdfCompletedEventArgs>(_ReportData_GenerateEntirePdfCompleted);
                        // Unlike the PDF branch, this call takes a Print Inland Letter flag and no
                        // naming format or licence value.
                        _ReportData.GenerateEntirePdfAsync(fulFilePath, dtpTranDate.DateTime.ToString("dd/MMM/yyyy"), files, (cboSelectionCriteria.Text.Contains("Print Inland Letter") ? true : false),
                            (cboSelectionCriteria.Text.Contains("Alternate Colour") ? "Y" : "N"),
                            IsSinglePDF, _lstCriteria, baltemp, IsGst, lcCALTATRAExchange, IsOriginalCopy, IsSinglePage, null);
                    }
                    else
                    {
                        // Every other merged output builds one report, and one tab, for each data
                        // file path returned by the service.
                        foreach (var dataFilePath in files)
                        {
                            // Service address is the company's ReportURI with the service file
                            // name appended, so ReportURI needs a trailing separator.
                            string url = string.Format("{0}LDReportService.svc", CurrentCompany.ReportURI);

                            string r = "";

                            // The report class name is chosen by the same last-match rules.
                            // Clear-corp selects the CORPN variants, and the licence value selects
                            // the GALVINIA variants.
                            if (chkEnableclearcorp.IsChecked == true)
                            {
                                if (app.lcLicVal == "FIN-000001")
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractCORPN_GALVINIA";
                                else
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractCORPN";
                            }
                            else
                            {
                                if (app.lcLicVal == "FIN-000001")
                                    r = "SolvoRa.Report.Report.MainReport.CommonContract_GALVINIA";
                                else
                                    r = "SolvoRa.Report.Report.MainReport.CommonContract";
                            }
                            if (cboSelectionCriteria.Text.Contains("Single Page Header"))
                            {
                                if (chkEnableclearcorp.IsChecked == true)
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractSingleCORPN";
                                else
                                if(chkEnableclearcorp.IsChecked==false)
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractSingle";
                            }

                            if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
                                r = "SolvoRa.Report.Report.MainReport.CommonContractBritevan";
                            else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") || cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
                            {
                                if (chkEnableclearcorp.IsChecked == true)
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractLanrorexCORPN";
                                else
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractLanrorex";
                            }

                            // The exchange parameter stays empty unless Master Capital New Format
                            // is selected.
                            string lcExchange = "";
                            if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                            {
                                r = "SolvoRa.Report.Report.MainReport.CommonContractCommodity";
                                // These assignments replace the format code from the top of the
                                // handler. Because IsSinglePDF is declared outside the loop, the
                                // value carries over between files, but each iteration sets it the
                                // same way.
                                IsSinglePDF = 7;
                            }

                            if (cboSelectionCriteria.Text.Contains("Contract Bill Format"))
                            {
                                r = "SolvoRa.Report.Report.MainReport.CommonContractMasterMart";
                                IsSinglePDF = 8;
                            }

                            if (lstSegment != null && lstSegment.Count == 1)
                            {
                                if (lstSegment[0] == "C" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                                {
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractMasterMart";
                                    IsSinglePDF = 14;
                                }
                            }

                            if (lstSegment != null && lstSegment.Count == 1)
                            {
                                if (lstSegment[0] == "D" && cboSelectionCriteria.Text.Contains("Contract Bill Format - New"))
                                {
                                    r = "SolvoRa.Report.Report.MainReport.CommonContractMasterMart";
                                    IsSinglePDF = 14;
                                }
                            }

                            if (cboSelectionCriteria.Text.Contains("Master Capital New Format"))
                            {
                                r = "SolvoRa.Report.Report.MainReport.CommonContractMasterNew";
                                IsSinglePDF = 9;
                                lcExchange = lcCALTATRAExchange.Trim().ToUpper();
                            }

                            // Creates the report by class name against the remote report service.
                            // Each parameter name below has to exist on that report.
                            ReportModel loRpt = new ReportModel(r, url, false);

                            loRpt.Parameters["pFilePath"].Value = e.vXmlFileName;
                            loRpt.Parameters["pTradeDate"].Value = dtpTranDate.DateTime.ToString("dd/MMM/yyyy");
                            loRpt.Parameters["pIsPdf"].Value = ((ccboSendOutput.SelectedItem as tblld).Str1 == "PDF" ? 1 : 0) == 1;
                            loRpt.Parameters["pDataFilePath"].Value = dataFilePath;
                            loRpt.Parameters["WhatsAppCall"].Value = (WhatsAppCall == true ? 1 : 0) == 1;
                            // The single-PDF flag is always false here, and the format code goes
                            // separately as a string in pMCSFormat.
                            loRpt.Parameters["pIsSinglePDF"].Value = (false);
                            loRpt.Parameters["pAlternateColour"].Value = (cboSelectionCriteria.Text.Contains("Alternate Colour") ? "Y" : "N");
                            loRpt.Parameters["pMCSFormat"].Value = Convert.ToString(IsSinglePDF);
                            loRpt.Parameters["pFinanceBalFilePath"].Value = baltemp;
                            loRpt.Parameters["pSpecialMessage"].Value = (ctxtSpecialMessage.Text);
                            loRpt.Parameters["pGSTContract"].Value = (cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0);
                            loRpt.Parameters["pExchange"].Value = lcExchange;
                            loRpt.Parameters["pOriginalCopy"].Value = (cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0);
                            // The open-position file is passed only for Britevan. The other
                            // formats leave pOpenPosition unset.
                            if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
                                loRpt.Parameters["pOpenPosition"].Value = e.VOpenPosFile;
                            // For commodity exchanges the report is given an empty pFormat.
                            if (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" || lcCALTATRAExchange.Trim().ToUpper() == "NCDX" || lcCALTATRAExchange.Trim().ToUpper() == "NMCE"
                                 || (lcCALTATRAExchange.Trim().ToUpper() == "CALTATRA" && cboSelectionCriteria.Text.Contains("Britevan Cydatix Format")))
                                loRpt.Parameters["pFormat"].Value = "";

                            // The document is built before the tab is added, so each tab opens on
                            // a rendered report.
                            loRpt.CreateDocument();
                            AddTabItem(loRpt);
                        }
                    }
                }
                else
                {
                    // The non-merged path uses the caller's UserState to tell a search or report
                    // preview from a UDS lookup. An empty list shows a message instead.
                    if (lsttemp.Count > 0)
                    {
                        if ((e.UserState.Equals("SEARCH")) || (e.UserState.Equals("Report")))
                        {
                            // The tab counter moves on only if earlier results are already stored,
                            // so the first result uses the starting index.
                            if (lstCntnrRptSrch.Count > 0)
                            {
                                _RptTabCntr++;
                            }
                            lstCntnrRptSrch.AddCollection(new object[] { lsttemp });
                            // The preview loads only when the reply named an XML file. The
                            // arguments select the Merged layout.
                            if (!string.IsNullOrWhiteSpace(fulFilePath)) LoadReportPreview("", "", "", "1", "", "Merged", 1, 1, "");
                        }
                        else if (e.UserState.Equals("UDS"))
                        {
                            // The client list is decompressed again from the same container, and
                            // the UDS grid gets this separate list as its source.
                            var lst = DeCompressor.Execute<List<getContractClientMaster>>(lstCtntrNew[0].ListItem, "");
                            lo_UdsWnd.ItemsSource = lst;
                        }

                    }
                    else
                    {
                        MessageHelper.Show("No Settlement Details Found for Selected Date.");
                    }
                }
            }
        }

        /// <summary>
        /// Status callback that deserializes the ClientDetails payload into ReportStatus items and
        /// passes them to FillStatusGrid.
        /// </summary>
        private void loRpt_PDFGenerates(ReportStatusByre ReportStatus)
        {
            List<ReportStatus> Reportstatus = new List<ReportStatus>();
            Reportstatus = (List<ReportStatus>)Serialization.Server.Deserialize(ReportStatus.ClientDetails);
            FillStatusGrid(Reportstatus);
        }

        /// <summary>
        /// Copies Status and sentFrom onto every mlist row whose FILEPATH equals the item's
        /// ClientName. Items with no matching row change nothing.
        /// </summary>
        private void FillStatusGrid(List<ReportStatus> _ReportStatus)
        {
            foreach (var item in _ReportStatus)
            {
                mlist.Where(X => X.FILEPATH == item.ClientName).Select(Y => Y).ToList().ForEach(i =>
                {
                    i.Status = item.Status; i.sentFrom = item.sentFrom;
                });
                // Queued through the Dispatcher so the control is touched on its own thread. Any
                // one of the four completion texts enables the status panel.
                Dispatcher.BeginInvoke(() =>
                {
                    if (item.Status == "Completed" || item.Status == "Completed Remarks Updated" || item.Status == "Completed ApiType Updated" || item.Status == "COMPLETED EMAIL")
                        DuplexExpStatus.IsEnabled = true;
                });
            }
        }

        /// <summary>
        /// Handler for the ServiceFactory count event subscribed in the PDF branch. Like
        /// FillStatusGrid, it updates mlist rows by file path but also pushes each status to the
        /// panel.
        /// </summary>
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                ReportStatusByre ReportStatus = e.ReportStatusn;
                List<ReportStatus> Reportstatus = null;
                Reportstatus = (List<ReportStatus>)Serialization.Server.Deserialize(ReportStatus.ClientDetails);
                foreach (var item in Reportstatus)
                {
                    mlist.Where(X => X.FILEPATH == item.ClientName).Select(Y => Y).ToList().ForEach(i =>
                    {
                        i.Status = item.Status; i.sentFrom = item.sentFrom;
                    });
                    // Outside WhatsApp mode the panel always shows the fixed text "PDF File
                    // Generation Completed". In WhatsApp mode it repeats the status itself.
                    if (!WhatsAppCall)
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
                    else
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, item.Status);
                }

            }
            catch (Exception ex) { }
        }
    }
}
