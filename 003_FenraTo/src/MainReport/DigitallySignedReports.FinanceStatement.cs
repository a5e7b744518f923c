/*
 * Builds a financial statement PDF batch and a margin status PDF run for the digitally signed
 * reports screen by chaining asynchronous service calls through their completion handlers.
 * getFinStatmnt fills two filter objects from the date range, shared parameters and the chosen
 * options, then asks for selection details. That handler derives the SebiNumber and requests the
 * report data; the next handler shows the grid, starts PDF generation on the duplex progress
 * service and waits for PDFCompleted. PDFCompleted triggers the dat file request, and once every
 * status slot is done CombineDatFiles returns a zip the user can save. The filter objects,
 * _EmailLogStatus and pdfStatuslist are class fields shared across these steps, so getFinStatmnt
 * must run first; marginstatus is a separate path that reads option flags into fields, checks
 * dates and calls PDFGeneration.
 */
using System;
using System.Windows;
using System.Linq;
using AppControls;
using System.Collections.Generic;
using DevExpress.Xpf.Grid;
using Model;
using System.IO;
using System.Windows.Controls;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using System.Reflection;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using DevExpress.Xpf.Printing;
using FenraTo.MainReports;
using System.ServiceModel;
using System.ComponentModel;
using FenraTo.ReportProgressDuplexProxy;

namespace FenraTo.MainReport
{
    public partial class DigitallySignedReports : IBaseControl
    {
        /// <summary>
        /// Sends pdfStatuslist and RptLocation to the main reports service so the per-report dat
        /// files are merged into one zip. A new client is created on each call, and the handler is
        /// attached before the async call so the completion is not missed.
        /// </summary>
        void CombineDatFiles()
        {
            this.IsLoading = true;
            _proxymain = ServiceFactory.CreateMainReportsClient();
            _proxymain.CombineDatFilesServCompleted += new EventHandler<FenraTo.MainReportProxy.CombineDatFilesServCompletedEventArgs>(_proxymain_CombineDatFilesServCompleted);
            _proxymain.CombineDatFilesServAsync(pdfStatuslist, RptLocation);
        }

        /// <summary>
        /// Completion of CombineDatFiles: clears the busy state, then offers to save the returned
        /// zip and optionally open it.
        /// </summary>
        void _proxymain_CombineDatFilesServCompleted(object sender, FenraTo.MainReportProxy.CombineDatFilesServCompletedEventArgs e)
        {
            this.IsLoading = false;
            // Removing with a new delegate instance works because delegates compare equal by
            // target and method, so this handler runs once per request.
            _proxymain.CombineDatFilesServCompleted -= new EventHandler<FenraTo.MainReportProxy.CombineDatFilesServCompletedEventArgs>(_proxymain_CombineDatFilesServCompleted);
            // Everything below runs only when DeCompressor.ErrorHandle accepts e.Error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // When the download box is unchecked or the service returned no result, no file is
                // written and only the success message is shown.
                if (chkDownloadDatFile.IsChecked == true && e.Result != null)
                {
                    // ZipStream holds the whole zip as bytes and is written to disk unchanged.
                    byte[] loZipByte = e.Result.ZipStream;
                    ErrorWindow.Result loresult;
                    loresult = MessageHelper.Show("Dat File Generated Sucessfully. Click OK to Save Files.", "Dat File Completed", MsgBoxBtnType.OK);
                    if (loresult == ErrorWindow.Result.OK)
                    {
                        try
                        {
                            SaveFileDialog sfd = new SaveFileDialog();
                            sfd.DefaultExt = "*.zip"; // Default file extension
                            sfd.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*"; // Filter files by extension 
                            // The dialog suggests the zip name chosen by the service.
                            sfd.DefaultFileName = e.Result.ZipName;
                            sfd.FilterIndex = 1;

                            // Show save file dialog box
                            Nullable<bool> result = sfd.ShowDialog();

                            // Process save file dialog box results 
                            if (result == true)
                            {
                                // Save Document 
                                BinaryWriter writer = new BinaryWriter(sfd.OpenFile());
                                // The whole byte array is written in one call; Close flushes it
                                // and releases the stream from OpenFile.
                                writer.Write(loZipByte);
                                writer.Close();
                                ErrorWindow.Result loresult2;
                                // The Yes/No answer decides whether the saved file is passed to
                                // DeCompressor.UnZipFileOpen by its full path.
                                loresult2 = MessageHelper.Show("File Saved Successfully", "Saved Completed", MsgBoxBtnType.YesNo);

                                if (loresult2 == ErrorWindow.Result.Yes)
                                    DeCompressor.UnZipFileOpen(sfd.FileName);
                            }
                        }
                        catch (Exception ex)
                        {
                            // Failures from the dialog, the stream or the unzip step are shown to
                            // the user, not logged.
                            MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                }
                else
                    MessageHelper.Show("File Saved successfully");
            }
        }

        #region Fin Statement

        /// <summary>
        /// First step of the financial statement chain: records the dates, builds both filter
        /// objects, applies the selected options, then requests selection details whose handler
        /// continues the chain.
        /// </summary>
        private void getFinStatmnt(DateTime strdt, DateTime enddt, object MultiSelction)
        {
            dailymultidata = new object();
            // MultiSelction is expected to be a List<object> of ComboBoxData holding the options
            // ticked by the user; null means no options.
            dailymultidata = MultiSelction;
            // New filter objects are created on every run so option flags from an earlier run fall
            // back to their defaults.
            objFinancialStGridFilter = new FinancialGridFilter();
            objFinStFilterCriteria = new FinanceFilterCriteria();
            FinStrtDate = strdt;
            FinEndDate = enddt;
            objFinanceForm.IsLoading = true;
            objFinStFilterCriteria.EntireAccounts = 1;
            objFinStFilterCriteria.StartDate = strdt;
            objFinStFilterCriteria.EndDate = enddt;
            objFinancialStGridFilter.StartDate = strdt;
            objFinancialStGridFilter.EndDate = enddt;
            objFinancialStGridFilter.ShowPageNumber = true;
            // Both exchange flags are 0 when ComnEntireExch is 1 and 1 otherwise; for example
            // ComnEntireExch 0 gives IgnoreExchange 1 and PerticularExchange 1.
            objFinancialStGridFilter.IgnoreExchange = param.ComnEntireExch == 1 ? 0 : 1;
            objFinancialStGridFilter.PerticularExchange = param.ComnEntireExch == 1 ? 0 : 1;
            objFinancialStGridFilter.ExchangeName = param.ComnExchtype;
            objFinStFilterCriteria.EntireSegment = param.EntrSegmnt;

            objFinancialStGridFilter.PerticularBranch = 0;
            objFinStFilterCriteria.IgnoreFirmNumber = 0;
            objFinancialStGridFilter.IgnoreFirmNumber = 0;
            objFinancialStGridFilter.strBackEnd = "Oracle";
            objFinancialStGridFilter.strSub = "";
            objFinancialStGridFilter.strDbFalias = " ";
            // 3 is the default; the "Merge Financial Margin A/c" and "Print Accounts Only
            // Transactions" options below overwrite it.
            objFinancialStGridFilter.AngleSelection = 3;
            objFinancialStGridFilter.FirmCodes = "";
            objFinStFilterCriteria.BranchCode = string.Empty;
            objFinStFilterCriteria.Criteria = " ";
            objFinStFilterCriteria.CriteriaEnum = ClientCriteria.All;
            objFinStFilterCriteria.EntireBranch = 1;
            objFinStFilterCriteria.EntireExchange = param.ComnEntireExch;
            objFinStFilterCriteria.EntireOperation = 1;
            // With EntireExchange 0 this carries ComnExchtype, which may be a ';'-separated list
            // read by CreateQueryForFinanceFilter and CreateSebiNo.
            objFinStFilterCriteria.ExchangeName = param.ComnEntireExch == 1 ? string.Empty : param.ComnExchtype;
            objFinStFilterCriteria.FinConfirmation = 0;
            objFinStFilterCriteria.SebiNumber = "";


            // GroupSelection 0 keeps the group clause out of the query, so GroupName has no effect
            // on it.
            objFinStFilterCriteria.GroupSelection = 0;
            objFinStFilterCriteria.GroupName = "Accounts Payable";
            objFinStFilterCriteria.OperationName = "A";
            objFinStFilterCriteria.QueryFilterCriteria = 1;
            objFinStFilterCriteria.SortingBy = "Client Name";
            objFinStFilterCriteria.AngleSelectionClient = 1;
            // The combo text is compared case-insensitively with CASH and DERIVATIVES when the
            // query is built.
            objFinStFilterCriteria.SegmentName = cmbSegment.Text;
            objFinStFilterCriteria.SingleLineNarr = 0;
            objFinStFilterCriteria.UDSSelected = 0;
            objFinStFilterCriteria.SortingBy = "Client Name";
            objFinStFilterCriteria.ProductName = "";
            objFinStFilterCriteria.OnlyClient = 0;
            objFinancialStGridFilter.OptionName = "PDF";

            // Must run after the criteria fields above are set, because the query is built from
            // them.
            objFinancialStGridFilter.strMain = CreateQueryForFinanceFilter();
            this.IsLoading = true;
            if (dailymultidata != null)
            {
                // The cast needs the selection to be a List<object>; any other collection type
                // throws InvalidCastException.
                multiDailydata = (List<object>)dailymultidata;

                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData obj = multiDailydata[i] as ComboBoxData;
                    // Options match by exact display text, and later items overwrite earlier ones;
                    // with "Merge Financial Margin A/c" first and "Print Accounts Only
                    // Transactions" after it, AngleSelection goes 13 then 3 and ends at 3.
                    if (obj.DisplayMember == "Merge Financial Margin A/c")
                    {
                        objFinancialStGridFilter.AngleSelection = 13;
                        objFinStFilterCriteria.IncludeMargin = 1;
                        objFinStFilterCriteria.AngleSelectionClient = 3;

                    }
                    if (obj.DisplayMember == "Only E-Confirmation Clients")
                    {
                        objFinancialStGridFilter.tnEconfirmFlag = 1;
                    }
                    if (obj.DisplayMember == "Exclude E-Confirmation")
                    {
                        objFinStFilterCriteria.ExcludeEConfirmation = 1;
                    }
                    if (obj.DisplayMember == "Single Line Narration")
                    {
                        objFinStFilterCriteria.SingleLineNarr = 1;
                    }
                    if (obj.DisplayMember == "Print Accounts Without Transactions")
                    {
                        objFinStFilterCriteria.PrintWithoutTxn = 1;
                    }
                    if (obj.DisplayMember == "Include InActive Clients")
                    {
                        objFinancialStGridFilter.tnOnlyactiveclients = 0;
                    }
                    if (obj.DisplayMember == "Only Client")
                    {
                        // The chained assignment sets OnlyClient to 1 on both filter objects.
                        objFinancialStGridFilter.OnlyClient = objFinStFilterCriteria.OnlyClient = 1;
                    }
                    if (obj.DisplayMember == "Financial Confirmation")
                    {
                        objFinStFilterCriteria.FinConfirmation = 1;
                    }

                    if (obj.DisplayMember == "Print Accounts Only Transactions")
                    {
                        objFinancialStGridFilter.AngleSelection = 3;
                        objFinStFilterCriteria.AngleSelectionClient = 3;
                        objFinStFilterCriteria.PrintWithoutTxn = 1;
                    }
                }
            }
            // Hands control to loMainWebSrv_getSelectionDetailsCompleted, which needs the exchange
            // master list before it can compute the SebiNumber.
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();
            loMainWebSrv.getSelectionDetailsCompleted += new EventHandler<getSelectionDetailsCompletedEventArgs>(loMainWebSrv_getSelectionDetailsCompleted);
            loMainWebSrv.getSelectionDetailsAsync();
        }

        /// <summary>
        /// Doubles single quotes so a value sits safely inside a quoted SQL literal, for example
        /// O'Neil becomes O''Neil; null is returned as null.
        /// </summary>
        private static string EscapeSqlValue(string value)
        {
            return value == null ? value : value.Replace("'", "''");
        }

        /// <summary>
        /// Returns a SQL fragment of " and ..." clauses for exchange, segment and group; an empty
        /// string means no extra filter.
        /// </summary>
        public string CreateQueryForFinanceFilter()
        {
            string query = string.Empty;
            try
            {
                if (objFinStFilterCriteria.EntireExchange == 0)
                {
                    if (objFinStFilterCriteria.ExchangeName.Contains(';'))
                    {
                        string[] exchange = objFinStFilterCriteria.ExchangeName.Split(';');

                        if (exchange.Length > 0)
                        {
                            foreach (string exch in exchange)
                            {
                                // Each exchange adds "Ledger.Exchange= 'X' or"; for "BSE;NSE" the
                                // loop yields " Ledger.Exchange= 'BSE' or Ledger.Exchange= 'NSE'
                                // or".
                                query += string.Format(" Ledger.Exchange= '{0}' or", EscapeSqlValue(exch));
                            }
                            // Removing the last two characters drops the final "or", so the
                            // example becomes " and ( Ledger.Exchange= 'BSE' or Ledger.Exchange=
                            // 'NSE'  ) "; an empty item from a trailing ';' adds a clause
                            // comparing with ''.
                            query = string.Format(" and ({0} ) ", query.Remove(query.Length - 2, 2));
                        }
                    }
                    else
                        query = string.Format(" and Ledger.Exchange= '{0}' ", EscapeSqlValue(objFinStFilterCriteria.ExchangeName));
                }

                if (objFinStFilterCriteria.EntireSegment == 0)
                {
                    // Any segment name other than CASH or DERIVATIVES adds no segment clause.
                    if (objFinStFilterCriteria.SegmentName.ToUpperInvariant() == "CASH")
                        query += string.Format(" and Ledger.Booktype!='{0}' ", "FU");
                    else if (objFinStFilterCriteria.SegmentName.ToUpperInvariant() == "DERIVATIVES")
                        query += string.Format(" and Ledger.Booktype='{0}' ", "FU");
                }

                if (objFinStFilterCriteria.GroupSelection == 1)
                    query += string.Format(" and Ldfibs.Fibstype = '{0}' ", EscapeSqlValue(objFinStFilterCriteria.GroupName));
            }
            catch (Exception ex)
            {
                // On an exception the error is logged and the fragment built so far is returned.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return query;

        }

        /// <summary>
        /// Second step: stores the exchange master list, sets the SebiNumber and requests the
        /// financial report data.
        /// </summary>
        private void loMainWebSrv_getSelectionDetailsCompleted(object sender, getSelectionDetailsCompletedEventArgs e)
        {
            loMainWebSrv.getSelectionDetailsCompleted -= new EventHandler<getSelectionDetailsCompletedEventArgs>(loMainWebSrv_getSelectionDetailsCompleted);
            this.IsLoading = false;
            try
            {
                List<ListContainer> loServResult;
                _listExchange = new List<getExchangemaster>();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Execute unpacks the compressed result into containers; the third container
                    // holds the exchange master rows.
                    if (DeCompressor.Execute(e.Result, out loServResult, false))
                    {
                        _listExchange = DeCompressor.Execute<List<getExchangemaster>>(loServResult[2].ListItem);
                        // CreateSebiNo reads _listExchange, so it has to follow the assignment
                        // above.
                        objFinStFilterCriteria.SebiNumber = CreateSebiNo();
                        objFinancialStGridFilter.OptionType = "brfinasip1903";
                        this.IsLoading = true;
                        objReport = ServiceFactory.CreateMyReportsClient();
                        objReport.GetFinancialReportNameCompleted += new EventHandler<FenraTo.ReportDataProxy.GetFinancialReportNameCompletedEventArgs>(objReport_GetFinancialReportNameCompleted);
                        // Both filter objects go to the report service with IsLedgerTableUsed and
                        // the "PDF" option; the reply arrives in
                        // objReport_GetFinancialReportNameCompleted.
                        objReport.GetFinancialReportNameAsync(objFinStFilterCriteria, objFinancialStGridFilter, IsLedgerTableUsed, "PDF");
                    }
                }
            }
            catch (Exception ex)
            {
                // Any exception here, including one from CreateSebiNo, is logged and the busy
                // state cleared, and the chain stops.
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Picks the SEBINO of the exchange in use: the first listed code for a ';' list, the
        /// single named exchange otherwise, or, for all exchanges, a record chosen by operation.
        /// </summary>
        private string CreateSebiNo()
        {
            string SebiNo = string.Empty;
            if (objFinStFilterCriteria.EntireExchange == 0)
            {
                if (objFinStFilterCriteria.ExchangeName.Contains(';'))
                {
                    string exchangeCode = objFinStFilterCriteria.ExchangeName.Split(';').FirstOrDefault();
                    var exchanges = _listExchange.Where(x => x.CODE.Equals(exchangeCode));
                    // First throws InvalidOperationException when no exchange code matches, which
                    // the caller's catch logs.
                    var ex = exchanges.First();
                    SebiNo = ex.SEBINO;
                }
                else
                {
                    if (objFinStFilterCriteria != null)
                    {
                        var exchanges = _listExchange.Where(x => x.CODE.Equals(objFinStFilterCriteria.ExchangeName));
                        var ex = exchanges.First();
                        SebiNo = ex.SEBINO;
                    }
                    else
                        SebiNo = "";
                }
            }
            else
            {
                if (objFinStFilterCriteria.EntireOperation == 1)
                {
                    // When all operations are used, the first record with a non-empty SEBINO is
                    // used; if there is none, the result stays an empty string.
                    var sebi = _listExchange.Where(x => x.SEBINO != "").ToList();
                    if (sebi.Count() > 0)
                    {
                        var ee = sebi[0];
                        SebiNo = ee.SEBINO;
                    }
                }
                else
                {
                    var data = _listExchange.Where(x => x.OPERATION.Equals(objFinFilterCriteria.OperationName)).ToList();
                    var sebi = data[0];
                    SebiNo = sebi.SEBINO;
                }
            }
            return SebiNo;
        }


        /// <summary>
        /// Third step: loads the client list, shows the status grid, and starts server-side PDF
        /// generation with progress callbacks.
        /// </summary>
        void objReport_GetFinancialReportNameCompleted(object sender, FenraTo.ReportDataProxy.GetFinancialReportNameCompletedEventArgs e)
        {
            objReport.GetFinancialReportNameCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetFinancialReportNameCompletedEventArgs>(objReport_GetFinancialReportNameCompleted);
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // _ClientDet is unpacked into _EmailLogStatus; an empty or null list ends the
                // chain with nothing shown.
                DeCompressor.Execute(e._ClientDet, out _EmailLogStatus, true);
                if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                {

                    // Both filters are serialized to bytes for getLedgerPdfAsync, grid filter
                    // first and criteria second, matching its argument order.
                    byte[] resultStream1 = Serialization.Server.Serialize(objFinancialStGridFilter);
                    byte[] resultStream = Serialization.Server.Serialize(objFinStFilterCriteria);
                    // The tab is added once and reused on later runs.
                    if (!ContainsTab("Financial Statement"))
                        AddTabItem(FinStatmnt, "Financial Statement");

                    FinStatmnt.IntializeGrid(_EmailLogStatus);
                    // The report is registered under the first entry of listreport, whose code is
                    // used again for status updates.
                    digital.AddReportsData(_EmailLogStatus, listreport[0].ReportCode, listreport[0].ReportName);

                    // The timer is stopped again in
                    // _ReportProgressDuplexProxyFin_getLedgerPdfCompleted.
                    FinStatmnt.myFlipper.StartTimer();

                    // headerargs is positional, so its order must stay as built here: phone,
                    // financial year, start and end dates, address, SebiNumber, period text,
                    // CiNumber, three flags, SplMsg, then four fixed values.
                    List<string> headerargs = new List<string>();

                    headerargs.Add(CurrentCompany.Telnofen);
                    headerargs.Add(CurrentCompany.FinancialYear);
                    headerargs.Add(objFinancialStGridFilter.StartDate.ToString("dd/MM/yyyy"));
                    headerargs.Add(objFinancialStGridFilter.EndDate.ToString("dd/MM/yyyy"));
                    headerargs.Add(CurrentCompany.address1 + " " + CurrentCompany.address2);


                    headerargs.Add(objFinStFilterCriteria.SebiNumber);
                    headerargs.Add(
                        "From : " + FinStrtDate.ToString("dd/MM/yyyy") + " To : "
                            + FinEndDate.ToString("dd/MM/yyyy") + " For the Financial Year " + CurrentCompany.FinancialYear);
                    headerargs.Add(CurrentCompany.CiNumber);

                    // Any nonzero FinConfirmation becomes the string "True"; 0 becomes "False".
                    headerargs.Add(
                        Convert.ToString(objFinStFilterCriteria.FinConfirmation == 0 ? false : true));
                    headerargs.Add(Convert.ToString(objFinancialStGridFilter.ShowPageNumber));
                    headerargs.Add(Convert.ToString(objFinStFilterCriteria.SingleLineNarr == 1 ? true : false));
                    headerargs.Add(objFinStFilterCriteria.SplMsg);
                    headerargs.Add("0");
                    headerargs.Add("PDF");
                    headerargs.Add("0");
                    headerargs.Add("0");

                    _ReportProgressDuplexProxyFin = ServiceFactory.CreateReportProgressServiceClient();
                    _ReportProgressDuplexProxyFin.getLedgerPdfCompleted += new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxyFin_getLedgerPdfCompleted);
                    _ReportProgressDuplexProxyFin.getLedgerPdfAsync(e.Result, headerargs, resultStream1, resultStream);
                    // Removing before adding leaves exactly one subscription even after repeated
                    // runs.
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    // This subscription is removed in FinStatmnt_PDFCompleted, so it fires once
                    // per run.
                    FinStatmnt.PDFCompleted += new EventHandler(FinStatmnt_PDFCompleted);
                }

            }
        }

        /// <summary>
        /// Fourth step: asks the report service for the financial statement dat files using the
        /// same filters and RptLocation.
        /// </summary>
        void getFinStmtDatFile()
        {
            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.getFinStatmntDatFilesAsync(objFinStFilterCriteria, objFinancialStGridFilter, RptLocation);
            objReport.getFinStatmntDatFilesCompleted += new EventHandler<FenraTo.ReportDataProxy.getFinStatmntDatFilesCompletedEventArgs>(objReport_getFinStatmntDatFilesCompleted);
        }
        /// <summary>
        /// When the grid reports that the PDFs are finished, the dat file request starts.
        /// </summary>
        void FinStatmnt_PDFCompleted(object sender, EventArgs e)
        {
            FinStatmnt.PDFCompleted -= new EventHandler(FinStatmnt_PDFCompleted);
            this.IsLoading = true;
            getFinStmtDatFile();
        }

        void objReport_getFinStatmntDatFilesCompleted(object sender, FenraTo.ReportDataProxy.getFinStatmntDatFilesCompletedEventArgs e)
        {
            this.IsLoading = false;
            objReport.getFinStatmntDatFilesCompleted -= new EventHandler<FenraTo.ReportDataProxy.getFinStatmntDatFilesCompletedEventArgs>(objReport_getFinStatmntDatFilesCompleted);
            // Only the first status entry is marked here. The files are combined only when every
            // entry in pdfStatuslist reads "Completed" or "No data available".
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // The zip name from the service is recorded so CombineDatFiles can find this
                // report's file.
                pdfStatuslist[0].FileStatus = "Completed";
                pdfStatuslist[0].FileName = e.Result.ZipName;
                CheckPDFStaus = AllPdfSlotsDone();
                if (CheckPDFStaus)
                    CombineDatFiles();
            }
        }

        /// <summary>
        /// Progress callback: deserializes the status list sent by the server, updates grid rows
        /// and the report's data under listreport[0].ReportCode.
        /// </summary>
        void _ReportProgressDuplexProxyFin_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre loStatRes = e.ReportStatusn;
            List<ReportStatus> loStatus = (List<ReportStatus>)Serialization.Server.Deserialize(loStatRes.ClientDetails);
            foreach (ReportStatus item in loStatus)
            {
                // Client codes are compared after trimming and lower-casing, so " ab01 " matches
                // "AB01".
                _EmailLogStatus.Where(x => x.clientCode.Trim().ToLowerInvariant() == item.ClientCode.Trim().ToLowerInvariant()).Select(Y => Y).ToList().ForEach(x =>
                {
                    FinStatmnt.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
                });
                FinStatmnt.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
            }
            digital.UpdateData(loStatus, listreport[0].ReportCode);
        }

        /// <summary>
        /// Runs when the PDF request ends, with or without error, and only stops the progress
        /// timer.
        /// </summary>
        void _ReportProgressDuplexProxyFin_getLedgerPdfCompleted(object sender, AsyncCompletedEventArgs e)
        {
            FinStatmnt.myFlipper.StopTimer();
        }
        #endregion

        #region MarginStatus
        private List<EmailLogGrid> mlistmarginstatus { get; set; }
        /// <summary>
        /// Passed to the report service in GetFinancialReportNameAsync.
        /// </summary>
        public bool IsLedgerTableUsed { get; set; }
        /// <summary>
        /// Margin status path: reads the option flags, checks the dates against the company range,
        /// then calls PDFGeneration.
        /// </summary>
        void marginstatus(DateTime Margintrasdt, object MultiSelction)
        {
            dailymultidata = new object();
            dailymultidata = MultiSelction;
            Margintrasdtglobal = Margintrasdt;
            tnUseAgreementNumber = 0;
            // Every flag is reset to 0 before the options are read, so selections from an earlier
            // run do not carry over.
            tnPersonalstocks = tnLatestcircular = tnIncludePoastocks = tnScripvarmargin = tnClearbalance = tnMasterstock = tnExcludeEConfirmation = tnCustomreport = tnPrintonlybounced = tnPrintonlyFailures = tnIgnoreinstitution = tnMasterAsAddition = tntnBenToPoolActual = tnIgnorecusaaccount = tnHairCutApply = tnExposureMargin = tnIncludelasclientstock = tnPersonalvalfactor = 0;
            // "Y" is the default; selecting "Report Header Colour" changes it to "N".
            tcHeaderColor = "Y";
            if (dailymultidata != null)
            {
                multiDailydata = (List<object>)dailymultidata;
                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData obj = multiDailydata[i] as ComboBoxData;
                    if (obj.DisplayMember == "P-POA")
                        tnPersonalstocks = 1;
                    if (obj.DisplayMember == "Latest Circular")
                        tnLatestcircular = 1;
                    if (obj.DisplayMember == "Include POA Stocks")
                        tnIncludePoastocks = 1;
                    if (obj.DisplayMember == "Scrip Var Margin")
                        tnScripvarmargin = 1;
                    if (obj.DisplayMember == "T+1 Clear Balance")
                        tnClearbalance = 1;
                    if (obj.DisplayMember == "Master Stock Position")
                        tnMasterstock = 1;
                    // Exclusion gives 1 and "Only E-Confirmation" gives 2; if both are chosen, the
                    // one later in the list wins.
                    if (obj.DisplayMember == "Exclude E-Confirmation")
                        tnExcludeEConfirmation = 1;
                    if (obj.DisplayMember == "Only E-Confirmation")
                        tnExcludeEConfirmation = 2;
                    if (obj.DisplayMember == "Custom Report")
                        tnCustomreport = 1;
                    if (obj.DisplayMember == "Print Only Bounced")
                        tnPrintonlybounced = 1;
                    if (obj.DisplayMember == "Print Only Failures")
                        tnPrintonlyFailures = 1;
                    if (obj.DisplayMember == "Ignore Institution Trade")
                        tnIgnoreinstitution = 1;
                    if (obj.DisplayMember == "Master as Additional")
                        tnMasterAsAddition = 1;
                    if (obj.DisplayMember == "Ben to Pool Actual")
                        tntnBenToPoolActual = 1;




                    if (obj.DisplayMember == "Ignore CUSA Account")
                        tnIgnorecusaaccount = 1;

                    if (obj.DisplayMember == "Hair-Cut Apply")
                        tnHairCutApply = 1;
                    if (obj.DisplayMember == "Expose Margin as Additional")
                        tnExposureMargin = 1;
                    if (obj.DisplayMember == "Report Header Colour")
                        tcHeaderColor = "N";
                    if (obj.DisplayMember == "Include LAS Client")
                        tnIncludelasclientstock = 1;
                    if (obj.DisplayMember == "Personal Val. Factor")
                        tnPersonalvalfactor = 1;
                    if (obj.DisplayMember == "Use Agreement Number")
                        tnUseAgreementNumber = 1;
                }
            }

            string message = "";
            // The same message is used for both range checks below.
            message = " Transaction date does not fall within the dates Specified in the Range ( " + app.gcStartdate.ToString() + " - " + app.gcEnddate.ToString() + " ) ";
            // gcStartdate and gcEnddate must be exact dd/MM/yyyy strings or ParseExact throws
            // FormatException; a date equal to either bound passes.
            if (Margintrasdtglobal.Date < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")) || Margintrasdtglobal.Date > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
            {
                MessageHelper.Show(message);
                return;
            }
            if (param.tBenToPoolDate.Date < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")) || param.tBenToPoolDate.Date > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
            {
                MessageHelper.Show(message);
                return;
            }

            // The T+1 ledger date must be strictly later than the transaction date; equal dates
            // are rejected.
            if (param.tplusreceiptdate.Date <= Margintrasdtglobal.Date)
            {
                MessageHelper.Show("T+1 Ledger Date should be Greater than Transaction date");
                return;
            }
            // The busy state is set only after all checks pass, so the early returns leave it
            // unchanged.
            this.IsLoading = true;
            // Arguments are positional; the exchange type is empty when EntireExch is 1, and
            // several flags are passed twice in different positions.
            PDFGeneration(tnLatestcircular, param.tminusTrasdate, "", "", "", Margintrasdt, param.tBenToPoolDate, 1,
                "", tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks,
                param.tplusreceiptdate, tnClearbalance, param.EntireExch, param.EntireExch == 1 ? "" : param.Exchtype,
                param.Marketratedt, param.VarDt, tnMasterstock, "",
                tnExcludeEConfirmation, "", tnCustomreport, "", tnIncludePoastocks, tnPersonalstocks, tnExposureMargin, tnHairCutApply, tnScripvarmargin, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tntnBenToPoolActual, param.tBenToPoolendDate, tnIncludelasclientstock);
        }
        #endregion
    }
}
