/*
 * Handles two report flows on the digitally signed reports screen. The first is merged contract
 * notes and the second is the demat and financial statement. A merged-contract result is
 * decompressed into grid rows and sent to the report progress service for PDF generation, with a
 * command number chosen from the commodity, clearing-corporation and single-header settings. When
 * the status control reports its PDFs are done, a filter request goes to the main reports service,
 * and its .dat path is stored in pdfStatuslist before CombineDatFiles may run. Progress pushed
 * through ServiceFactory.PdfGeneratedCountReceived is matched against every populated grid list,
 * and the matching controls are refreshed. The demat path builds two filter objects from the
 * user's selection, loads client rows, then requests report data and finally PDFs.
 */
using AppControls;
using Serialization;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Model;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Grid;
using System.Windows.Threading;
using System.Drawing.Printing;
using FenraTo.ReportProgressDuplexProxy;
using System.ComponentModel;
using DevExpress.PdfViewer;
using ProtoBuf;
using DevExpress.Xpf.Core;
using ICSharpCode.SharpZipLib.Zip;
using DevExpress.Pdf;
using DevExpress.Export;
using DevExpress.XtraPrinting;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;
using System.Xml.Serialization;
using System.Management;
using DevExpress.Xpf.Printing;

namespace FenraTo.MainReport
{
    public partial class DigitallySignedReports : BaseControl, IBaseControl
    {
        /// <summary>
        /// Handles the report data service's merged-contract result for the main run and for the
        /// CALTATRA, NCDX and ICEX runs. On success it builds the grid, starts PDF generation, and
        /// for some runs arms the status control so that its completion triggers
        /// DuplexExpStatus_PDFCompleted.
        /// </summary>
        private void _ReportData_MergedContractCompleted(object sender, FenraTo.ReportDataProxy.MergedContractCompletedEventArgs e)
        {
            // An empty UserState marks the main merged run, and only that run detaches this
            // handler, so CALTATRA, NCDX and ICEX callbacks keep it attached for the calls still to
            // come.
            if (string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                _ReportData.MergedContractCompleted -= new EventHandler<FenraTo.ReportDataProxy.MergedContractCompletedEventArgs>(_ReportData_MergedContractCompleted);
            // Starts as an empty list and is replaced by the decompressed rows only when the
            // result passes every check below.
            var lstGridData = new List<getContractClientMaster>();
            List<ListContainer> listcontainer = null;
            List<string> lstpathofPDfs = null;
            string vveril = string.Empty;
            int llcmd = 0;
            // Cleared before any check, so the busy indicator stops even when the call failed and
            // nothing else in this handler runs.
            IsLoading = false;
            // The conditions short-circuit from left to right. Errors go to ErrorHandle first, a
            // null ZipStream skips decompression, and only a successful Execute fills
            // listcontainer. If any of them fails, no tab, grid or PDF request is made.
            if (DeCompressor.ErrorHandle(e.Error) && e.Result.ZipStream != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out listcontainer))
            {
                // Points gcFileNameCol at the file name column of DuplexExpStatus and makes it
                // visible before rows are loaded.
                gcFileNameCol = DuplexExpStatus.gceFileName;
                gcFileNameCol.Visible = true;
                // The main run adds its tab only when it is missing. If that tab already exists
                // and UserState is empty, none of the exchange branches match either, so no tab is
                // added. The exchange-specific runs call AddTabItem without a ContainsTab check
                // here.
                if (!ContainsTab("Daily Contract Status") && string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)))
                    AddTabItem(DuplexExpStatus, "Daily Contract Status");
                else if (Convert.ToString(e.UserState) == "CALTATRA")
                    AddTabItem(DuplexExpStatus, "Daily Contract Status CALTATRA");
                else if (Convert.ToString(e.UserState) == "NCDX")
                    AddTabItem(DuplexExpStatusNCDX, "Daily Contract Status NCDX");
                else if (Convert.ToString(e.UserState) == "ICEX")
                    AddTabItem(DuplexExpStatusICEX, "Daily Contract Status ICEX");
                // Element 0 of the container holds the compressed client list, so the call expects
                // at least one container. The rows come back through the second Execute overload.
                lstGridData = DeCompressor.Execute<List<getContractClientMaster>>(listcontainer[0].ListItem);

                // Passing "Merged" sends the rows to mlist and DuplexExpStatus for every run,
                // whatever UserState is, including NCDX and ICEX.
                InitialiseChartGrid(lstGridData, "Merged");
                // Registers mlist with digital under report entry 1.
                // proxy_PdfGeneratedCountReceived later uses the same entry's ReportCode in
                // UpdateData.
                digital.AddReportsData(mlist, listreport[1].ReportCode, listreport[1].ReportName);
                // The file path and the list of PDF paths come from the event arguments and are
                // passed unchanged into GeneratePdfAsync.
                vveril = e.VFinanceBalFile;
                lstpathofPDfs = e.lstFilePaths;
                string vveriggllsm = e.vXmlFileName.ToString();
                // Builds a list of exactly five strings, passed as the sixth argument of
                // GeneratePdfAsync. The first is "Y" only when tnIgnoreeconfirm equals 2 and "N"
                // otherwise, the middle three are empty, and the last is "false".
                List<string> ccvernln = new List<string>();
                ccvernln.Add(tnIgnoreeconfirm == 2 ? "Y" : "N");
                ccvernln.Add("");
                ccvernln.Add("");
                ccvernln.Add("");
                ccvernln.Add("false");
                // This addon client is used here only to write the option-history entry at the
                // start of the merge PDF.
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                // The later checks below override llcmd in order, so the last true one wins. For
                // example, CommMergedCont = 1 with an CALTATRA filter gives 7, tnEnableclearcorp = 1
                // then changes it to 10, and SingleHeaderCont = 1 brings it back to 0.
                if (CommMergedCont == 1 && (tcExchangefilter.Contains("CALTATRA") || tcExchangefilter.Contains("NCDX") || tcExchangefilter.Contains("NMCE")))
                    llcmd = 7;
                // The commodity-merge command applies only when CommMergedCont is 0, the user
                // pressed merge, commodity mode is on and the filter names at least one of the
                // listed exchanges.
                if (CommMergedCont == 0)
                {
                    if (mergeclicked && checkCommodity == 1 && (tcExchangefilter.Contains("CALTATRA") || tcExchangefilter.Contains("NCDX") || tcExchangefilter.Contains("NMCE") || tcExchangefilter.Contains("ICEX")))
                    {
                        llcmd = 6;
                        // The exchange filter field is collapsed to "CALTATRA" and stays that way for
                        // every later call that reads it, including the GeneratePdfAsync just
                        // below.
                        tcExchangefilter = "CALTATRA";
                    }
                }
                // Each of these two checks can still replace the value chosen above. With both
                // flags at 1 the final command is 0.
                if (tnEnableclearcorp == 1)
                    llcmd = 10;
                if (SingleHeaderCont == 1)
                    llcmd = 0;
                // The licence value held by the running App instance is passed as the sixteenth
                // argument of GeneratePdfAsync.
                var mkg = ((FenraTo.App)Application.Current).lcLicVal;
                // The history entry is sent without waiting for a reply, and its completion is not
                // handled here.
                _proxyaddon.OptionHistoryAsync("Main Report", "Main Report-Contract Details - Merge Contract PDF Start", 2111);
                // Each run creates a new progress client, so the GeneratePdfCompleted subscription
                // belongs to that instance only.
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                _ReportProgressDuplexProxy.GeneratePdfCompleted += new EventHandler<AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                // ServiceFactory.PdfGeneratedCountReceived is a static event. Removing the handler
                // before adding it leaves one subscription however many runs reach this point, so
                // each progress push is processed once.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // The date is sent as day, abbreviated month name and four-digit year, separated
                // by slashes. tcExchangefilter may already have been collapsed to "CALTATRA"
                // above.
                _ReportProgressDuplexProxy.GeneratePdfAsync(vveriggllsm, passingdate.Date.ToString("dd/MMM/yyyy"), lstpathofPDfs, AlternateColor, llcmd, ccvernln, vveril, tnGSTContract, tcExchangefilter, 1, SingleHeaderCont, "", "", "", "", mkg, "");

                // Only the main and CALTATRA runs start the status timer and wait for its PDF
                // completion. The NCDX and ICEX completion handlers are empty.
                if (string.IsNullOrWhiteSpace(Convert.ToString(e.UserState)) || Convert.ToString(e.UserState) == "CALTATRA")
                {
                    // Resets the status control's counters and starts its timer before the
                    // completion handler is attached.
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.myFlipper.StartTimer();
                    // Removing the handler before adding it keeps a single subscription across
                    // repeated runs, so each completion raises the follow-up request once.
                    DuplexExpStatus.PDFCompleted -= new EventHandler(DuplexExpStatus_PDFCompleted);
                    DuplexExpStatus.PDFCompleted += new EventHandler(DuplexExpStatus_PDFCompleted);
                }

                // Set after every successful run, whichever exchange it was for.
                calledFrom = "Cash";
            }
        }
        /// <summary>
        /// Fires when the second status control finishes. The handler removes itself first, so each
        /// subscription triggers one follow-up request. It marks the second .dat file as requested
        /// and asks for the filter with the second set of settlement and contract filters, contract
        /// selection 1 and merge 0.
        /// </summary>
        private void DuplexExpStatus2_PDFCompleted(object sender, EventArgs e)
        {
            DuplexExpStatus2.PDFCompleted -= new EventHandler(DuplexExpStatus2_PDFCompleted);
            int phg = 0;
            seconddatfile = true;
            IsLoading = true;
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.ContdigitalclifilterAsync(dailydt, 1, 0, "", "", "E-signer", 0, 0, tcCashsettlementfilter2, tcFosettlementfilter2, tnIgnoreeconfirm, 0, 0, 1, 0, 0, tcContractFilter2, 0, RptLocation, tnignoreinstitution, phg);
            // The completion handler is added to the same client that received the request. It
            // detaches itself when it runs.
            loMainWebSrv.ContdigitalclifilterCompleted += new EventHandler<ContdigitalclifilterCompletedEventArgs>(loMainWebSrv_ContdigitalclifilterCompleted);
        }
        /// <summary>
        /// Empty completion handler for the ICEX status control.
        /// </summary>
        private void DuplexExpStatusICEX_PDFCompleted(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// Empty completion handler for the NCDX status control.
        /// </summary>
        private void DuplexExpStatusNCDX_PDFCompleted(object sender, EventArgs e)
        {
        }
        /// <summary>
        /// Fires when the main status control finishes its PDFs. It marks the first .dat file as
        /// requested and asks the main reports service for the e-signer filter output with the main
        /// settlement and contract filters.
        /// </summary>
        private void DuplexExpStatus_PDFCompleted(object sender, EventArgs e)
        {
            int val = 0;
            firstdatfile = true;
            IsLoading = true;
            // The merge flag follows the merge button unless commodity mode is on, in which case
            // CommMergedCont is used. For example, with merge pressed, checkCommodity = 1 and
            // CommMergedCont = 0, the request is sent with 0.
            int mergecont = mergeclicked == true ? 1 : 0;
            if (checkCommodity == 1)
                mergecont = CommMergedCont;
            // Replaces the shared loMainWebSrv field. The completion handler detaches through this
            // field, so it refers to whichever client was created last.
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.ContdigitalclifilterAsync(dailydt, contractangleselection, 0, "", "", "E-signer", 0, 0, tcCashsettlementfilter, tcFosettlementfilter, tnIgnoreeconfirm, 0, mergecont, 1, 0, 0, tcContractFilter, 0, RptLocation, tnignoreinstitution, val);
            loMainWebSrv.ContdigitalclifilterCompleted += new EventHandler<ContdigitalclifilterCompletedEventArgs>(loMainWebSrv_ContdigitalclifilterCompleted);
        }
        /// <summary>
        /// Runs once per filter request and records the generated .dat path in slot 1 of
        /// pdfStatuslist. Merging starts only when every slot reports "Completed" or "No data
        /// available".
        /// </summary>
        private void loMainWebSrv_ContdigitalclifilterCompleted(object sender, ContdigitalclifilterCompletedEventArgs e)
        {
            // Clears the busy flag and detaches this handler before inspecting the result, so a
            // failed call leaves no subscription behind.
            IsLoading = false;
            loMainWebSrv.ContdigitalclifilterCompleted -= new EventHandler<ContdigitalclifilterCompletedEventArgs>(loMainWebSrv_ContdigitalclifilterCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // When two .dat files are expected, a result that arrives while only one of the
                // two request flags is set stores just its own path. A result that arrives once
                // both flags are set marks slot 1 Completed and appends its path after the stored
                // one with the "~!@#" separator. For example, A.zip then B.zip gives RptLocation +
                // "A.dat" + "~!@#" + RptLocation + "B.dat".
                if (bothdatfiles == true)
                {
                    if (firstdatfile == true && seconddatfile == true)
                    {
                        pdfStatuslist[1].FileStatus = "Completed";
                        pdfStatuslist[1].FileName = pdfStatuslist[1].FileName + "~!@#" + RptLocation + e.Result.ZipName.Replace(".zip", ".dat");
                    }
                    else
                    {
                        // This overwrites any earlier path in the slot. Its status is left
                        // unchanged, so the slot is not yet reported as complete.
                        pdfStatuslist[1].FileName = RptLocation + e.Result.ZipName.Replace(".zip", ".dat");
                    }
                }
                else
                {
                    // With a single file expected, the first successful result completes the slot
                    // at once. Replace changes every ".zip" in the returned name to ".dat".
                    pdfStatuslist[1].FileStatus = "Completed";
                    pdfStatuslist[1].FileName = RptLocation + e.Result.ZipName.Replace(".zip", ".dat");
                }

                // The result is stored in the CheckPDFStaus field as well as being tested right
                // away, so other code reading the field sees the latest check.
                CheckPDFStaus = AllPdfSlotsDone();

                if (CheckPDFStaus)
                    CombineDatFiles();
            }

        }
        #region Initialise Method
        /// <summary>
        /// Copies each contract-client row into a new EmailLogGrid, keeping the input order, and
        /// hands the list to one of two status controls. An empty input still replaces the target
        /// list and initialises the grid with no rows.
        /// </summary>
        public void InitialiseChartGrid(List<getContractClientMaster> loCntrctLst, string CalledFrom)
        {
            List<EmailLogGrid> lstEmailLogGrid = new List<EmailLogGrid>();
            loCntrctLst.ForEach(Y =>
            {
                EmailLogGrid objEmailLogGrid = new EmailLogGrid();

                objEmailLogGrid.Address = Y.Address;
                objEmailLogGrid.FirmNumber = Y.FirmNumber;
                objEmailLogGrid.ClientID = Y.ClientID;

                objEmailLogGrid.ClientIDFinalPdf = Y.ClientIDFinalPdf;
                objEmailLogGrid.BranchCode = Y.BranchCode;
                objEmailLogGrid.BranchName = Y.BranchName;
                objEmailLogGrid.Dispatchmode = Y.Dispatchmode;

                objEmailLogGrid.EmailCCMessage = Y.EmailCCMessage;
                objEmailLogGrid.EmailID = Y.EmailID;

                objEmailLogGrid.EmailMessage = Y.EmailMessage;
                objEmailLogGrid.EmailSubject = Y.EmailSubject;
                objEmailLogGrid.ExchangeName = Y.ExchangeName;
                objEmailLogGrid.FileName = Y.FileName;
                objEmailLogGrid.FIRMName = Y.FIRMName;
                objEmailLogGrid.AttachFileName = Y.AttachFileName;
                objEmailLogGrid.FooterImg = Y.FooterImg;
                objEmailLogGrid.FooterImgPath = Y.FooterImgPath;
                objEmailLogGrid.FooterImgUrl = Y.FooterImgUrl;

                objEmailLogGrid.InvoiceFileName = Y.InvoiceFileName;
                objEmailLogGrid.InvoiceHeaderImg = Y.InvoiceHeaderImg;
                objEmailLogGrid.IsPDFFilegeneratedOrNot = Y.IsPDFFilegeneratedOrNot;
                objEmailLogGrid.JPEGFileCount = Y.JPEGFileCount;

                objEmailLogGrid.JPEGFileName = Y.JPEGFileName;
                objEmailLogGrid.JPEGPath = Y.JPEGPath;
                objEmailLogGrid.LogId = Y.LogId;
                objEmailLogGrid.LogRequiredData = Y.LogRequiredData;
                objEmailLogGrid.MailCount = Y.MailCount;
                objEmailLogGrid.PasswordDocument = Y.PasswordDocument;

                objEmailLogGrid.PasswordRequired = Y.PasswordRequired;
                objEmailLogGrid.PasswordValue = Y.PasswordValue;
                objEmailLogGrid.ClientPassword = Y.ClientPassword;

                objEmailLogGrid.PDFJPEGZipPath = Y.PDFJPEGZipPath;
                objEmailLogGrid.PDFPassword = Y.PDFPassword;
                objEmailLogGrid.PDFPath = Y.PDFPath;
                objEmailLogGrid.PDFPath = Y.PDFPath;
                objEmailLogGrid.PDFForEmail = Y.PDFForEmail;
                objEmailLogGrid.PDFZipPath = Y.PDFZipPath;
                objEmailLogGrid.PostingFlag = Y.PostingFlag;
                objEmailLogGrid.RecipientType = Y.RecipientType;
                objEmailLogGrid.SecurityFlag = Y.SecurityFlag;

                objEmailLogGrid.SoftECRequired = Y.SoftECRequired;
                objEmailLogGrid.SoftECDocument = Y.SoftECDocument;

                objEmailLogGrid.SubjectMessage = Y.SubjectMessage;

                objEmailLogGrid.TextMessage = Y.TextMessage;
                objEmailLogGrid.TextMessageFilePath = Y.TextMessageFilePath;
                objEmailLogGrid.VersionNumber = Y.VersionNumber;

                lstEmailLogGrid.Add(objEmailLogGrid);
            });
            // Only the exact string "Merged" selects mlist and DuplexExpStatus. Any other value,
            // including a different casing, goes to mlistDerivatives and DuplexExpStatus2.
            if (CalledFrom == "Merged")
            {
                mlist = lstEmailLogGrid;
                DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
            }
            else
            {
                mlistDerivatives = lstEmailLogGrid;
                DuplexExpStatus2.IntializeGrid(lstEmailLogGrid);
            }
        }
        #endregion 
        #region Proxy_Methods
        /// <summary>
        /// Receives each progress push from the PDF service. It decodes the per-client statuses,
        /// copies them onto the matching rows of every populated grid list, refreshes those grids
        /// and forwards the statuses to digital. Any exception is caught and dropped, so updates
        /// already made before it stay in place.
        /// </summary>
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                // Cleared on each push, so the busy flag goes off once the first progress report
                // arrives.
                IsLoading = false;
                ReportStatusByre contractGenerated = e.ReportStatusn;
                // ClientDetails is deserialised by Serialization.Server and cast to a
                // List<ReportStatus>. A different payload type throws and ends up in the catch
                // below.
                List<ReportStatus> reportStatuslist = (List<ReportStatus>)Serialization.Server.Deserialize(contractGenerated.ClientDetails);
                foreach (var item in reportStatuslist)
                {
                    // Writes one line per status to the "Mergcont" log, giving client, option name
                    // and the current time.
                    bllBase.FileWrite("Mergcont", item.ClientID + " - " + item.OptionName + "   -   " + DateTime.Now.ToString());
                    // A row matches when ClientID is equal, the part of FileName before its first
                    // '.' equals OptionName, and VersionNumber as a string equals iverseoid. For
                    // example, a row with FileName "CN01.pdf" matches OptionName "CN01". ToList
                    // takes a snapshot of the matches before the fields are changed.
                    if (mlist != null && mlist.Count > 0)
                        mlist.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            // Builds the created-file label from three flags. A status with
                            // watermark, password and signature gives "Watermark, Password,Digital
                            // Signature", and a status with only a password gives " Password".
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            // Once the digital signature is done, the row no longer needs a soft
                            // EC, so the requirement is set to "N" and the document name is
                            // cleared.
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });

                    // Applies the same match and field copy to the client bill export rows.
                    if (ClientBillexportlist != null && ClientBillexportlist.Count > 0)
                        ClientBillexportlist.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the financial statement email rows
                    // in _EmailLogStatus.
                    if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                        _EmailLogStatus.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the demat and financial rows filled
                    // by DematFinacial.
                    if (Dematlist != null && Dematlist.Count > 0)
                        Dematlist.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the demat holdings rows.
                    if (mlistDematHoldings != null && mlistDematHoldings.Count > 0)
                        mlistDematHoldings.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the initial margin rows.
                    if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                        InitialMrginexportlist.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the Form 10DB rows.
                    if (mlistForm10DB != null && mlistForm10DB.Count > 0)
                        mlistForm10DB.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                    // Applies the same match and field copy to the SEBI MTF rows.
                    if (_SebiMTFexportlist != null && _SebiMTFexportlist.Count > 0)
                        _SebiMTFexportlist.Where(Y => Y.ClientID == item.ClientID && Convert.ToString(Y.FileName.Split('.')[0]) == item.OptionName && Convert.ToString(Y.VersionNumber) == item.iverseoid).Select(Y => Y).ToList()
                        .ForEach(Z => {
                            Z.FilePassword = item.FilePassword;
                            Z.PostingFlag = item.PostingFlag;
                            Z.PostJpegPath = item.PostJpegPath;
                            Z.PDFJPEGZipPathPost = item.PDFJPEGZipPathPost;
                            Z.JPEGPath = item.JPEGPath;
                            Z.FileCreatedMessage = (item.WaterMkFile != "" ? "Watermark," : "") + (item.FilePassword != "" ? " Password" : "") + (item.DigitalSignMessage != "" ? ",Digital Signature" : "");
                            Z.JPEGFileCount = item.JPEGFileCount;
                            Z.PDFZipPath = item.PDFZipPath;
                            if (item.DigitalSignCompleted == true)
                            {
                                Z.SoftECRequired = "N";
                                Z.SoftECDocument = string.Empty;
                            }
                        });
                }
                // Writes a marker line after the whole batch so that batches can be told apart in
                // the log.
                bllBase.FileWrite("Mergcont", "          New-   -   " + DateTime.Now.ToString());
                // Each status control is refreshed only when its list has rows. Each refresh
                // passes the full list, not only the rows this push matched.
                if (mlist != null && mlist.Count > 0)
                    DuplexExpStatus.StatusUpdateDigi(mlist, "", true);
                if (ClientBillexportlist != null && ClientBillexportlist.Count > 0)
                    ClientBillExport.StatusUpdateDigi(ClientBillexportlist, "", true);
                if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                    FinStatmnt.StatusUpdateDigi(_EmailLogStatus, "", true);
                if (Dematlist != null && Dematlist.Count > 0)
                    DuplexDematfinancial.StatusUpdateDigi(Dematlist, "", true);
                if (mlistDematHoldings != null && mlistDematHoldings.Count > 0)
                    DematHoldingsExport.StatusUpdateDigi(mlistDematHoldings, "", true);
                if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                    DuplexInitialMrgin.StatusUpdateDigi(InitialMrginexportlist, "", true);
                if (mlistForm10DB != null && mlistForm10DB.Count > 0)
                    DuplexForm10DB.StatusUpdateDigi(mlistForm10DB, "", true);
                if (_SebiMTFexportlist != null && _SebiMTFexportlist.Count > 0)
                    DuplexSebiMTF.StatusUpdateDigi(_SebiMTFexportlist, "", true);
                // All statuses in this push go to digital under report entry 1, whichever list
                // they matched.
                digital.UpdateData(reportStatuslist, listreport[1].ReportCode);
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Ends the GeneratePdf call by clearing the busy flag and passing any error to
        /// ErrorHandle. Per-file progress arrives through proxy_PdfGeneratedCountReceived instead.
        /// </summary>
        private void proxy_GeneratePdfCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            bool generatingPdfSucceufly = DeCompressor.ErrorHandle(e.Error);
        }
        #endregion
        #region DematFinacial
        /// <summary>
        /// Backing field for Dematlist. DematFinacial sets it from the client rows, and the
        /// progress handler updates it from PDF status pushes.
        /// </summary>
        private List<EmailLogGrid> pdz;
        private List<EmailLogGrid> Dematlist
        {
            get { return pdz; }
            set { pdz = value; }
        }
        /// <summary>
        /// Starts the demat and financial statement run. It checks the dates, builds the finance
        /// criteria and grid filter from the multi-select options, and requests client FD
        /// information. The callback for that request starts the report data call, whose completion
        /// then requests the PDFs.
        /// </summary>
        private void DematFinacial(DateTime DematStartdtparam, DateTime DematEnddtparam, object MultiSelction)
        {
            dailymultidata = MultiSelction;
            // Equal start and end dates are allowed. An earlier end date shows a message and
            // returns before any state except dailymultidata is changed.
            if (DematEnddtparam.Date < DematStartdtparam.Date)
            { MessageHelper.Show("End Date cannot be Less than Start Date"); return; }
            int Angleorder = 2;
            DematStartdt = DematStartdtparam;
            DematEnddt = DematEnddtparam;
            // Every option flag starts at 0, and each one is raised only if its option appears in
            // the selection below.
            objFinFilterCriteria = new FinanceFilterCriteria
            {
                FinConfirmation = 0,
                ConfirmStatement = 0,
                ExcludeEConfirmation = 0,
                IncludeMargin = 0,
                PrintWithoutTxn = 0
            };
            objFinancialGridFilter = new FinancialGridFilter();

            // The default angle is 3 and the default is active clients only. The margin option
            // below changes the angle to 13.
            objFinancialGridFilter.AngleSelection = 3;
            objFinancialGridFilter.tnOnlyactiveclients = 1;
            if (dailymultidata != null)
            {
                // The selection is expected to be a List<object> of ComboBoxData items, and their
                // DisplayMember text decides which flags are set. A null selection keeps all the
                // defaults.
                multiDailydata = (List<object>)dailymultidata;
                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData comboData = multiDailydata[i] as ComboBoxData;
                    if (comboData.DisplayMember == "Financial Confirmation")
                    {
                        objFinFilterCriteria.ConfirmStatement = 1;
                        objFinFilterCriteria.FinConfirmation = 1;
                    }
                    if (comboData.DisplayMember == "Exclude E-Confirmation")
                        objFinFilterCriteria.ExcludeEConfirmation = 2;
                    if (comboData.DisplayMember == "Merge Financial Margin A/c")
                    {
                        Angleorder = 4;
                        objFinFilterCriteria.IncludeMargin = 1;
                        objFinancialGridFilter.AngleSelection = 13;
                    }
                    if (comboData.DisplayMember == "Print Accounts Without Transactions")
                    {
                        objFinFilterCriteria.PrintWithoutTxn = 1;
                    }
                    // Selecting "Include InActive Clients" anywhere in the selection clears this
                    // flag. Otherwise it keeps its default of 1.
                    if (comboData.DisplayMember == "Include InActive Clients")
                        objFinancialGridFilter.tnOnlyactiveclients = 0;
                }
            }

            // Set before the request is built. Both the FD information callback and the report
            // data completion clear it.
            IsLoading = true;


            objFinancialGridFilter.BranchCode = " ";
            objFinancialGridFilter.DataSessionID = 0;
            objFinancialGridFilter.StartDate = DematStartdt;
            objFinancialGridFilter.EndDate = DematEnddt;
            objFinancialGridFilter.IgnoreFirmNumber = 0;
            objFinancialGridFilter.IgnoreStartDate = 0;
            objFinancialGridFilter.IgnoreExchange = 0;
            // Both filter objects take the exchange from the shared param object, so the grid
            // filter and the criteria always name the same exchange.
            objFinancialGridFilter.ExchangeName = param.ComnExchtype;
            objFinancialGridFilter.PerticularBranch = 0;
            objFinancialGridFilter.PerticularExchange = 0;
            objFinancialGridFilter.FIBSACCT = "";
            objFinancialGridFilter.FirmCodes = CurrentCompany.Firmnumber;
            objFinancialGridFilter.OnlyClient = 0;
            objFinancialGridFilter.OOWNCODE = "";
            objFinancialGridFilter.SortingBy = null;
            objFinancialGridFilter.strBackEnd = "Oracle";
            objFinancialGridFilter.strDbFalias = " ";
            objFinancialGridFilter.strMain = "";
            objFinancialGridFilter.strSub = "";

            string strfileName = string.Empty;
            objFinFilterCriteria.SendOutPutTo = "PDF";
            objFinFilterCriteria.AngleSelectionClient = 2;
            objFinFilterCriteria.BranchCode = null;
            objFinFilterCriteria.Criteria = null;
            objFinFilterCriteria.EnableBranch = true;
            objFinFilterCriteria.EnableClient = false;
            objFinFilterCriteria.EnableExchange = false;
            objFinFilterCriteria.EnableGroup = false;
            objFinFilterCriteria.EnableOperation = false;
            objFinFilterCriteria.EnableProduct = false;
            objFinFilterCriteria.EnableSegment = false;
            objFinFilterCriteria.EndCode = null;
            objFinFilterCriteria.StartDate = DematStartdt;
            objFinFilterCriteria.EndDate = DematEnddt;
            objFinFilterCriteria.EntireAccounts = 1;
            objFinFilterCriteria.EntireAlphabeticalSelect = 1;
            objFinFilterCriteria.EntireBranch = 0;
            // Inverts the shared flag: ComnEntireExch = 1 gives 0, and any other value gives 1.
            // FDEntireExchange below uses the same rule.
            objFinFilterCriteria.EntireExchange = param.ComnEntireExch == 1 ? 0 : 1;
            objFinFilterCriteria.ExchangeName = param.ComnExchtype;
            // Marks a particular exchange only when the exchange name is not blank. A null, empty
            // or whitespace name gives 0.
            objFinFilterCriteria.tnParticularExchange = (string.IsNullOrWhiteSpace(objFinFilterCriteria.ExchangeName)) ? 0 : 1;
            objFinFilterCriteria.EntireOperation = 1;
            objFinFilterCriteria.EntireRange = 0;
            objFinFilterCriteria.EntireSegment = 1;
            objFinFilterCriteria.FamilySelection = 0;
            objFinFilterCriteria.FirmCodes = CurrentCompany.Firmnumber;
            objFinFilterCriteria.GroupName = null;
            objFinFilterCriteria.GroupSelection = 0;
            objFinFilterCriteria.IgnoreFirmNumber = 0;
            objFinFilterCriteria.OnlyClient = 0;
            objFinFilterCriteria.OperationName = "A";
            objFinFilterCriteria.OrderBy = 1;
            objFinFilterCriteria.ProductCode = 0;
            objFinFilterCriteria.ProductName = null;
            objFinFilterCriteria.ProductSelection = 0;
            objFinFilterCriteria.QueryFilterCriteria = 0;
            objFinFilterCriteria.SebiNumber = null;
            objFinFilterCriteria.SegmentName = "Cash";

            objFinFilterCriteria.SingleLineNarr = 0;
            objFinFilterCriteria.SortingBy = "Client Name";

            // The special message is read from the text box at the moment the run starts.
            objFinFilterCriteria.SplMsg = ctxtSpecialMessage.Text;
            objFinFilterCriteria.StartCode = null;

            objFinFilterCriteria.DataCriteria = "Both";
            objFinFilterCriteria.IncludeBeneficiary = 1;
            objFinFilterCriteria.FDEntireExchange = param.ComnEntireExch == 1 ? 0 : 1;
            objFinFilterCriteria.FDExchange = param.ComnExchtype;
            objFinFilterCriteria.FileType = 0;
            objFinFilterCriteria.NoOfCopies = 1;
            objFinFilterCriteria.FileName = "FDCONF";
            objFinFilterCriteria.FromName = "";
            objFinFilterCriteria.ToName = "";
            objFinFilterCriteria.ClientNameFrom = "";
            objFinFilterCriteria.ClientNameTo = "";
            objFinFilterCriteria.UDSString = "";
            objFinFilterCriteria.redAlpha = 1;
            objFinFilterCriteria.RangeSelected = 1;
            objFinFilterCriteria.UDSSelected = 0;
            objFinFilterCriteria.EntAcc = 1;
            objFinFilterCriteria.AlphaSel = 1;
            objFinFilterCriteria.PdfOnly = false;
            objFinFilterCriteria.NamingConvention = "Ft";
            objFinFilterCriteria.DatFilePath = "FDCONF";
            // Carries the exclusion value, either 0 or 2, into the grid filter that is sent with
            // both the FD information request and the report data request.
            objFinancialGridFilter.tnEconfirmFlag = objFinFilterCriteria.ExcludeEConfirmation;
            // FileType is set a second time here, so the criteria are sent with 2.
            objFinFilterCriteria.FileType = 2;
            FenraTo.MainReportProxy.MainReportsServiceClient lc = ServiceFactory.CreateMainReportsClient();
            lc.getClientFDInformationCompleted += new EventHandler<FenraTo.MainReportProxy.getClientFDInformationCompletedEventArgs>(
                (src, ex) =>
                {
                    List<EmailLogGrid> lelogs = null;
                    IsLoading = false;
                    // The decompression call passes false as its third argument. Rows are used
                    // only when there is no error and decompression succeeds.
                    if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<EmailLogGrid>>(ex.Result, out lelogs, false))
                    {
                        Dematlist = lelogs;
                        // The tab is added once, and later runs reuse it.
                        if (!ContainsTab("Demat and Financial Statement"))
                            AddTabItem(DuplexDematfinancial, "Demat and Financial Statement");
                        DuplexDematfinancial.IntializeGrid(lelogs);
                        DuplexDematfinancial.IntializeValue();
                        // Starts the status timer and subscribes DuplexDematfinancial_PDFCompleted
                        // with a plain +=.
                        DuplexDematfinancial.myFlipper.StartTimer();
                        DuplexDematfinancial.PDFCompleted += new EventHandler(DuplexDematfinancial_PDFCompleted);
                        // Registers the demat rows with digital under report entry 5.
                        digital.AddReportsData(Dematlist, listreport[5].ReportCode, listreport[5].ReportName);
                        // The report data call reuses the criteria and grid filter fields. Its
                        // completion handler then fills the output lists on the same grid filter.
                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.GetFinanceDematReportCompleted += new EventHandler<FenraTo.ReportDataProxy.GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematPDFCompleted);
                        _ReportProxy.GetFinanceDematReportAsync(objFinFilterCriteria, objFinancialGridFilter, null);
                    }
                });
            // Sends 4 when the margin account is merged and 2 otherwise, together with a fixed
            // branch-code condition string.
            int lvalCheck = objFinFilterCriteria.IncludeMargin == 1 ? 4 : 2;
            lc.getClientFDInformationAsync(strfileName, 1, DematStartdt, DematEnddt, objFinancialStGridFilter.OnlyClient, lvalCheck, objFinFilterCriteria.tnParticularExchange, objFinFilterCriteria.ExchangeName, "  and Substr(Ldfibs.Code,1,2)='In' ", objFinFilterCriteria.PrintWithoutTxn, objFinancialGridFilter.tnEconfirmFlag, objFinancialGridFilter.tnOnlyactiveclients);
        }
        /// <summary>
        /// Detaches itself and, when the call succeeded, stores the returned output types and
        /// report list on the shared grid filter. It then sends the criteria and filter to a new
        /// progress client for PDF generation.
        /// </summary>
        private void _ReportProxy_GetFinanceDematPDFCompleted(object sender, FenraTo.ReportDataProxy.GetFinanceDematReportCompletedEventArgs e)
        {
            _ReportProxy.GetFinanceDematReportCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetFinanceDematReportCompletedEventArgs>(_ReportProxy_GetFinanceDematPDFCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                objFinancialGridFilter.lstpOutPutLst = new List<string>();
                objFinancialGridFilter.lstpOutPutLst = e.p_OutputType;
                objFinancialGridFilter.lstList = new List<string>();
                objFinancialGridFilter.lstList = e.Result;
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted += new EventHandler<AsyncCompletedEventArgs>(
                 proxy_GetFinanceDematReportPDFCompleted);

                // Uses the same remove-then-add on the static progress event as the merged flow,
                // so demat progress is handled once by proxy_PdfGeneratedCountReceived alongside
                // the other grid lists.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // PDF completion is reported to proxy_GetFinanceDematReportPDFCompleted, and
                // per-file status arrives through the progress event.
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFAsync(objFinFilterCriteria, objFinancialGridFilter);
            }
        }
        #endregion
    }
}
