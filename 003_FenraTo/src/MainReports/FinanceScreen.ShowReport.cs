/*
 * Produces a finance ledger statement in one of several output modes and handles the asynchronous
 * callbacks those modes start. ShowReport serializes the two filter objects once, may log the
 * click, and then branches on the option type. A window preview builds one report tab per file.
 * PDF or Email hands the file list and a positional parameter list to a report service, and the
 * callbacks further down update the export-status grid. Excel export saves a server file through a
 * dialog. The file also uploads email log rows, and after a grid filter it recomputes the running
 * balance over the visible rows.
 */
using System;
using System.Collections.Generic;
using System.IO;
using AppControls;
using Model;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using System.Data;

namespace FenraTo.MainReports {
    /// <summary>
    /// Interaction logic for FinanceScreen.xaml
    /// </summary>

    public partial class FinanceScreen : BaseControl, IBaseControl {

        #region Finance report
        /// <summary>
        /// Every branch reads the serialized filters built here, and the handlers below depend on
        /// the fields set at the start. An OptType that matches none of the three branches does
        /// nothing beyond the optional history log.
        /// </summary>
        public void ShowReport(List<string> FileList, FinancialGridFilter objFinancialGridFilter, FinanceFilterCriteria objFinFilterCriteria, DateTime dtStart, DateTime dtEnd, bool chkSingleLine, string OptType, clsZipFile _ClientDet, bool blwhatsappcall) {

            // Both filter objects are serialized once, before branching. The same byte arrays go
            // into preview parameters as Base64 text and into the PDF service call as raw bytes.
            byte[] _ObjArray = Serialization.Server.Serialize(objFinancialGridFilter);
            byte[] _ObjArray_FilterCriteria = Serialization.Server.Serialize(objFinFilterCriteria);

            // These are stored in fields rather than locals, so state outside this method can see
            // the chosen mode and flag.
            lcOptType = OptType;
            WhatsAppCall = blwhatsappcall;

            string FileName = "";
            // History is logged only for this exact OptionName value; any other screen skips
            // logging.
            if (OptionName == "brfinasip1903")
            {
                string lcOptionCode = "";
                // The logged code is "WhatsAppCall" only for a PDF request with the flag set. Any
                // other pair logs OptType itself, for example "Email".
                if (OptType == "PDF" && WhatsAppCall == true) {
                    lcOptionCode = "WhatsAppCall";
                }
                else {
                    lcOptionCode = OptType;
                }

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // The call is started asynchronously and its result is not awaited. If OOWNCODE is
                // " A1 ", the message ends "A/C Code : A1". If OOWNCODE is blank, the start and
                // end dates are appended instead.
                mOptionHistory.OptionHistoryAsync("MainReport", "Financial statement - Normal Ledger - " + lcOptionCode + " Click - A/C Code : " + (!string.IsNullOrWhiteSpace(objFinancialGridFilter.OOWNCODE) ? objFinancialGridFilter.OOWNCODE.Trim() : "  Start Date: " + objFilterOfGrid.StartDate.ToString(("dd/MM/yyyy")) + " End Date : " + objFilterOfGrid.EndDate.ToString(("dd/MM/yyyy"))), 1903);
            }
            #region "Window Report Start"

            if (lcOptType == "WINDOW PREVIEW") {

                // The counter is incremented before use, so tab titles run "Finance-1",
                // "Finance-2" and so on. Blank entries still consume a number.
                int i = 0;

                foreach (string _file in FileList) {
                    i++;

                    // When ShowLedgerDetails is 0, the file is downloaded and rendered by a local
                    // report class. Any other value renders it through the server-side report
                    // service below.
                    if (objFilterCriteria.ShowLedgerDetails == 0) {

                        if (!string.IsNullOrWhiteSpace(_file)) {
                            // Only the bare file name is sent to DownloadFile and used as the
                            // local target name.
                            FileName = System.IO.Path.GetFileName(_file.ToString());
                            objReport = ServiceFactory.CreateMyReportsClient();
                            var _ZipClient = objReport.DownloadFile(FileName);
                            if (_ZipClient != null) {
                                DeCompressor.UnZipFile(_ZipClient, ".txt", false);
                                // The unzipped file is renamed from the zip name (".txt" swapped
                                // to ".zip") to the requested file name in the download folder.
                                // File.Move throws an IOException if a file with that name already
                                // exists there.
                                System.IO.File.Move(bllBase.getDownloadPath() + _ZipClient.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FileName);
                            }
                        }

                        // Only this exact firm number selects the RptFinLedger_Galvinia layout.
                        // Every other firm gets RptFinLedger with the identical parameter set.
                        if (CurrentCompany.Firmnumber == "FIN-000001") {

                            FenraTo.Web.Reports.RptFinLedger_Galvinia report = new Web.Reports.RptFinLedger_Galvinia();
                            report.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                            report.Parameters["tcfinanceyear"].Value = objFinancialGridFilter.PreFinancialYear;
                            report.Parameters["tdfromdate"].Value = objFinancialGridFilter.StartDate;
                            report.Parameters["tdtodate"].Value = objFinancialGridFilter.EndDate;
                            // With EnableProduct true, the product name is used, or an empty
                            // string if it is blank. With it false, the text is "All Product".
                            report.Parameters["tcProduct"].Value = objFinFilterCriteria.EnableProduct == true ? (string.IsNullOrWhiteSpace(objFinFilterCriteria.ProductName) ? "" : objFinFilterCriteria.ProductName) : "All Product";
                            report.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                            report.Parameters["ExchangeSebiNo"].Value = objFinFilterCriteria.SebiNumber;
                            report.Parameters["tcFromDate"].Value = "From : " + dtStart.ToString("dd/MM/yyyy") + " To : " + dtEnd.ToString("dd/MM/yyyy") + " For the Financial Year " + objFinancialGridFilter.PreFinancialYear;

                            report.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;


                            report.Parameters["tcFileName"].Value = FileName;
                            // Any nonzero FinConfirmation becomes true.
                            report.Parameters["tlFinConfirmation"].Value = objFinFilterCriteria.FinConfirmation == 0 ? false : true;  // Finance Confirmation
                            report.Parameters["tlShowPageNumber"].Value = objFinancialGridFilter.ShowPageNumber;
                            report.Parameters["tnSkipPage"].Value = objFinancialGridFilter.tnSkipPage;
                            report.Parameters["tnAuthSignEveryPage"].Value = objFinancialGridFilter.tnAuthSignEveryPage;


                            // The parameter is assigned only when the box is checked. Otherwise it
                            // is left untouched, so whatever value the report already holds
                            // stands.
                            if (chkSingleLine) {
                                report.Parameters["tlSingleLine"].Value = true;
                            }
                            // The byte arrays serialized at the start are Base64-encoded into
                            // string parameters.
                            report.Parameters["strFinanceGridFilter"].Value = Convert.ToBase64String(_ObjArray);
                            report.Parameters["strFinanceFilterCriteria"].Value = Convert.ToBase64String(_ObjArray_FilterCriteria);
                            report.Parameters["tcSpecialMessage"].Value = string.IsNullOrWhiteSpace(objFinFilterCriteria.SplMsg) ? string.Empty : objFinFilterCriteria.SplMsg.ToString();


                            // The constructed ReportModel is not stored; it receives the report,
                            // this screen and the tab title.
                            new ReportModel(report, this, "Finance-" + i);

                        }
                        else {
                            FenraTo.Web.Reports.RptFinLedger report = new Web.Reports.RptFinLedger();
                            report.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                            report.Parameters["tcfinanceyear"].Value = objFinancialGridFilter.PreFinancialYear;
                            report.Parameters["tdfromdate"].Value = objFinancialGridFilter.StartDate;
                            report.Parameters["tdtodate"].Value = objFinancialGridFilter.EndDate;
                            report.Parameters["tcProduct"].Value = objFinFilterCriteria.EnableProduct == true ? (string.IsNullOrWhiteSpace(objFinFilterCriteria.ProductName) ? "" : objFinFilterCriteria.ProductName) : "All Product";
                            report.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;

                            report.Parameters["ExchangeSebiNo"].Value = objFinFilterCriteria.SebiNumber;
                            report.Parameters["tcFromDate"].Value = "From : " + dtStart.ToString("dd/MM/yyyy") + " To : " + dtEnd.ToString("dd/MM/yyyy") + " For the Financial Year " + objFinancialGridFilter.PreFinancialYear;

                            report.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                            report.Parameters["tcFileName"].Value = FileName;
                            report.Parameters["tlFinConfirmation"].Value = objFinFilterCriteria.FinConfirmation == 0 ? false : true;  // Finance Confirmation
                            report.Parameters["tlShowPageNumber"].Value = objFinancialGridFilter.ShowPageNumber;
                            report.Parameters["tnSkipPage"].Value = objFinancialGridFilter.tnSkipPage;
                            report.Parameters["tnAuthSignEveryPage"].Value = objFinancialGridFilter.tnAuthSignEveryPage;

                            if (chkSingleLine) {
                                report.Parameters["tlSingleLine"].Value = true;
                            }
                            report.Parameters["strFinanceGridFilter"].Value = Convert.ToBase64String(_ObjArray);
                            report.Parameters["strFinanceFilterCriteria"].Value = Convert.ToBase64String(_ObjArray_FilterCriteria);
                            report.Parameters["tcSpecialMessage"].Value = string.IsNullOrWhiteSpace(objFinFilterCriteria.SplMsg) ? string.Empty : objFinFilterCriteria.SplMsg.ToString();

                            new ReportModel(report, this, "Finance-" + i);
                        }

                    }
                    else {
                        // This path names the report by its type-name string and obtains the
                        // service proxy from ReportServiceFactory.Instance, so rendering happens
                        // on the report service.
                        ReportServicePreviewModel model = new ReportServicePreviewModel {
                            ReportName = "LDMain.Web.Reports.RptFinLedgerDTLS",
                            // Specify factory class to be used for getting client proxy to service
                            ServiceClientFactory = ReportServiceFactory.Instance
                        };
                        model.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                        model.Parameters["tcfinanceyear"].Value = objFinancialGridFilter.PreFinancialYear;
                        model.Parameters["tdfromdate"].Value = objFinancialGridFilter.StartDate;
                        model.Parameters["tdtodate"].Value = objFinancialGridFilter.EndDate;
                        // In this path the product is always "All Product", regardless of
                        // EnableProduct.
                        model.Parameters["tcProduct"].Value = "All Product";
                        model.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                        model.Parameters["ExchangeSebiNo"].Value = objFinFilterCriteria.SebiNumber;
                        model.Parameters["tcFromDate"].Value = "From : " + dtStart.ToString("dd/MM/yyyy") + " To : " + dtEnd.ToString("dd/MM/yyyy") + " For the Financial Year " + objFinancialGridFilter.PreFinancialYear;
                        model.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                        // This path passes the full list entry, not only its file name, and
                        // downloads nothing locally.
                        model.Parameters["tcFileName"].Value = _file;
                        model.Parameters["tlFinConfirmation"].Value = objFinFilterCriteria.FinConfirmation == 0 ? false : true;  // Finance Confirmation
                        model.Parameters["tlShowPageNumber"].Value = objFinancialGridFilter.ShowPageNumber;
                        model.Parameters["tnSkipPage"].Value = objFinancialGridFilter.tnSkipPage;
                        model.Parameters["tnAuthSignEveryPage"].Value = objFinancialGridFilter.tnAuthSignEveryPage;
                        if (chkSingleLine) {
                            model.Parameters["tlSingleLine"].Value = true;
                        }
                        model.Parameters["strFinanceGridFilter"].Value = Convert.ToBase64String(_ObjArray);
                        model.Parameters["strFinanceFilterCriteria"].Value = Convert.ToBase64String(_ObjArray_FilterCriteria);
                        model.Parameters["tcSpecialMessage"].Value = string.IsNullOrWhiteSpace(objFinFilterCriteria.SplMsg) ? string.Empty : objFinFilterCriteria.SplMsg.ToString();

                        // The parameters panel is suppressed because every parameter is already
                        // filled in code.
                        model.AutoShowParametersPanel = false; // hide left navigation
                        DocumentPreview report2 = new DocumentPreview();
                        report2.Model = model;
                        // The model is attached to the preview and its document is created before
                        // the preview is added as a tab.
                        model.CreateDocument();
                        AddTabItem(report2, "Finance-" + i);

                    }
                }
                #endregion "Window Report End"

            }
            else if (lcOptType == "PDF" || lcOptType == "Email") {

                // DeCompressor.Execute fills _EmailLogStatus from the client details, and the
                // status tab is shown with those rows. The PDF-count handler later updates those
                // same rows.
                DeCompressor.Execute<List<EmailLogGrid>>(_ClientDet, out _EmailLogStatus);
                AddTabItem(DuplexExpStatus, "Export Status");
                DuplexExpStatus.IntializeGrid(_EmailLogStatus);


                // The timer started here is stopped in
                // _ReportProgressDuplexProxy_getLedgerPdfCompleted.
                DuplexExpStatus.myFlipper.StartTimer();
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();


                // The list carries no keys, so only an entry's position identifies it. It holds 17
                // entries, and inserting or reordering one shifts every later position.
                List<string> _listAssocAccParameters = new List<string>();

                _listAssocAccParameters.Add(CurrentCompany.Telnofen);
                _listAssocAccParameters.Add(objFinancialGridFilter.PreFinancialYear);
                _listAssocAccParameters.Add(objFinancialGridFilter.StartDate.ToString("dd/MM/yyyy"));
                _listAssocAccParameters.Add(objFinancialGridFilter.EndDate.ToString("dd/MM/yyyy"));
                _listAssocAccParameters.Add(CurrentCompany.address1 + " " + CurrentCompany.address2);
                _listAssocAccParameters.Add(objFinFilterCriteria.SebiNumber);
                _listAssocAccParameters.Add("From : " + dtStart.ToString("dd/MM/yyyy") + " To : " + dtEnd.ToString("dd/MM/yyyy") + " For the Financial Year " + objFinancialGridFilter.PreFinancialYear);
                _listAssocAccParameters.Add(CurrentCompany.CiNumber);
                _listAssocAccParameters.Add(Convert.ToString(objFinFilterCriteria.FinConfirmation == 0 ? false : true));  // Finance Confirmation
                _listAssocAccParameters.Add(Convert.ToString(objFinancialGridFilter.ShowPageNumber));
                _listAssocAccParameters.Add(Convert.ToString(chkSingleLine));
                _listAssocAccParameters.Add(objFinFilterCriteria.SplMsg);
                _listAssocAccParameters.Add(Convert.ToString(objFinancialGridFilter.tnAuthSignEveryPage));
                _listAssocAccParameters.Add(OptType);
                _listAssocAccParameters.Add(Convert.ToString(objFinancialGridFilter.tnSkipPage));
                _listAssocAccParameters.Add(Convert.ToString(objFinFilterCriteria.ShowLedgerDetails));
                _listAssocAccParameters.Add(WhatsAppCall == true ? "true" : "flase");

                // With DuplexEnable set, the progress proxy reports generated-PDF counts while it
                // works. Otherwise the plain report client signals only completion.
                if (CurrentUser.DuplexEnable)
                {
                    // All handlers are attached before getLedgerPdfAsync is called, so no event
                    // can be raised before a listener exists.
                    _ReportProgressDuplexProxy.getLedgerPdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getLedgerPdfCompleted);
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
                    // The count handler stays subscribed to the static ServiceFactory event until
                    // the status grid raises PDFCompleted.
                    DuplexExpStatus.PDFCompleted += (s1, e1) => { ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived); };
                    _ReportProgressDuplexProxy.getLedgerPdfAsync(FileList, _listAssocAccParameters, _ObjArray, _ObjArray_FilterCriteria);
                }
                else
                {
                    objReport = ServiceFactory.CreateMyReportsClient();
                    objReport.getLedgerPdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(objReport_getLedgerPdfCompleted);
                    objReport.getLedgerPdfAsync(FileList, _listAssocAccParameters, _ObjArray, _ObjArray_FilterCriteria);
                }


            }
            else if (lcOptType == "EXPORTTOEXCEL") {
                #region "new excel"
                // The try block covers engine setup, the dialog and starting the download. Any
                // exception becomes an error message, including the one an empty FileList raises
                // at FileList[0].
                try {
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                    // The first list entry serves both as the suggested save name and as the file
                    // requested from the server.
                    string lcdeafultname = FileList[0];

                    var dialog = new SaveFileDialog();
                    dialog.DefaultFileName = lcdeafultname;

                    bool? dialogResult = dialog.ShowDialog();

                    // ShowDialog returns a nullable bool, and only true proceeds; cancelling
                    // leaves nothing started.
                    if (dialogResult == true)
                    {
                        // The engine writes into the stream opened by the dialog, and
                        // DownloadEngine_DownloadFileCompleted handles the end of the transfer.
                        DownloadEngine.fileStream = dialog.OpenFile();
                        DownloadEngine.fileDialog = dialog;
                        DownloadEngine.DownloadReportFile(lcdeafultname, dialog.FileName);

                        // The panel is started after the download begins; the completion handler
                        // sets IsLoading back to false.
                        StartLoadingPanel("Downloading Files..");
                    }

                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }

                #endregion "new excel"

            }
        }
        #endregion "Finance Report"

        /// <summary>
        /// Runs when the Excel download finishes. It detaches itself, clears the loading state and
        /// offers to open the downloaded file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

            IsLoading = false;

            ErrorWindow.Result _Result  = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.YESNO);

            // Only a YES answer opens the file, through DeCompressor.UnZipFileOpen; NO leaves it
            // saved.
            if (_Result == ErrorWindow.Result.YES) 
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
                      
            }

        }



        /// <summary>
        /// Runs when the non-duplex PDF call ends. It detaches itself so the handler does not stay
        /// on objReport.
        /// </summary>
        void objReport_getLedgerPdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e) {


           objReport.getLedgerPdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(objReport_getLedgerPdfCompleted);
            // The completion message appears only when DeCompressor.ErrorHandle returns true for
            // e.Error.
            if (DeCompressor.ErrorHandle(e.Error,""))
                MessageHelper.Show("PDF Generation completed");        

        }

        /// <summary>
        /// Runs on each count event from the duplex service. Each deserialized status marks the
        /// matching rows of _EmailLogStatus in the status grid.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e) {

            Model.ReportStatusByre _ReportStatusn = e.ReportStatusn;

            // The cast requires ClientDetails to deserialize to exactly List<ReportStatus>; any
            // other type throws InvalidCastException.
            List<ReportStatus> listReportStatus = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatusn.ClientDetails);

            foreach (var item in listReportStatus) {

                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");

            }

        }




        #region ExportToEmail
        /// <summary>
        /// Turns email grid rows into log records, serializes and compresses them, and uploads them
        /// as a file. The upload-completed handler then asks the duplex service to insert the log
        /// from that uploaded file.
        /// </summary>
        private void InsertEmailLog(List<EmailLogGrid> mList) {

            List<EmailLogger> values = new List<EmailLogger>();

            // Category, report code, empty read fields and today's mailer and send dates are fixed
            // for every record. The transaction date comes from the dtFrom control.
            values = mList.Select(a => new EmailLogger {

                CCATEGORY = "LDGR",
                CCLIENTCODE = a.CCLIENTCODE,
                CENTRYID = "",
                CFILENAME = a.FILENAME,
                CFIRMNUMBER = CurrentCompany.Firmnumber,
                CREADSTATUS = "N",
                CREADTIME = "",
                CREPORTCODE = "RPT-000004",
                CSENDER = CurrentUser.Userid,
                CSENDSTATUS = a.CSENDSTATUS=="Success"?"Y":a.CSENDSTATUS=="Failed"?"N":"C",
                CVERIFY = "",
                DMAILERDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                DREADDATE = "",
                DSENDDATE = DateTime.Today.ToString("dd/MM/yyyy"),               
                DTRANSACTIONDATE = dtFrom.DateTime.ToString("dd/MM/yyyy"),
            }).ToList();

            // The upload name is a generated name with ".txt" appended.
            string LocalFileName = bllBase.getFileName() + ".txt";

            byte[] ObjArray = ServerSerialization.Client.Serialize(values);
            // The serialized record list is compressed before upload, so the uploaded file holds
            // compressed bytes.
            byte[] emailBytes = DeCompressor.GetCompressedByteArray(ObjArray);

            objUploader = new Uploader(LocalFileName, emailBytes);
            // Both handlers are attached before StartUpload so neither outcome is missed.
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
            objUploader.StartUpload();

        }


        /// <summary>
        /// Clears the loading state, shows the upload error and detaches only this error handler.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e) {
            IsLoading = false;
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
        }

        void objUploader_FileUploadCompletedForInsertMail(object sender, UploadItemEventArgs e) {
            // The state is compared by its string form. For any state other than "Uploaded"
            // nothing happens and the handler stays attached for the next event.
            if (e.ItemInfo.State.ToString() == "Uploaded") {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompletedForInsertMail);
                DuplexServiceProxy.DuplexServiceClient proxy = ServiceFactorySEBI.CreateDuplexServiceClient();
                proxy.InsertEmailLogCompleted += new EventHandler<DuplexServiceProxy.InsertEmailLogCompletedEventArgs>(proxy_InsertEmailLogCompleted);
                // Only the uploaded item's name is sent, so the service works from the file
                // already uploaded.
                proxy.InsertEmailLogAsync(e.ItemInfo.Name);
            }

        }


        void proxy_InsertEmailLogCompleted(object sender, DuplexServiceProxy.InsertEmailLogCompletedEventArgs e) {
        }

        #endregion

        #region Calculation
        /// <summary>
        /// After a grid filter changes, each visible row's FinalAmt is rebuilt as a running balance
        /// in display order. For example, rows Dr 100/Cr 0 and Dr 0/Cr 30 get FinalAmt 100 and then
        /// 70.
        /// </summary>
        private void gridFinanceStatement_FilterChanged(object sender, RoutedEventArgs e) {
            List<FinancialStatementEntity> objCalculate = new List<FinancialStatementEntity>();

            double LCAmount = 0;
            for (int k = 0; k < gridFinanceStatement.VisibleRowCount; k++)
            {
                // The as-cast yields null for a row that is not a FinancialStatementEntity.
                FinancialStatementEntity dd = gridFinanceStatement.GetRow(k) as FinancialStatementEntity;
                objCalculate.Add(dd);
                LCAmount += dd.DrAmt - dd.CrAmt;
            dd.FinalAmt = LCAmount;
            }

            // The opening total is recalculated from the visible rows only, and RefreshData
            // redraws the updated balances.
            CalculateOpeningTotal(objCalculate);
            gridFinanceStatement.RefreshData();
        }
        #endregion

/// <summary>
/// Ends a duplex PDF run. It detaches itself, stops the timer started when the export began and
/// reports completion.
/// </summary>
void _ReportProgressDuplexProxy_getLedgerPdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
{
    _ReportProgressDuplexProxy.getLedgerPdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getLedgerPdfCompleted);
    DuplexExpStatus.myFlipper.StopTimer();
    MessageHelper.Show("PDF Generated");
}
    }
}
