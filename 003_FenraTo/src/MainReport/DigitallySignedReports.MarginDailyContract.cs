/*
 * Generates digitally signed margin reports and daily contract PDFs by chaining asynchronous
 * service calls and keeping on-screen status grids in step with their progress. For margin
 * reports, PDFGeneration builds a pipe-delimited report descriptor and fetches the client list. It
 * then seeds a status grid, asks the duplex service to create margin bills and requests the
 * digital list, while PdfStatusReceived callbacks mark clients done and push their statuses to the
 * digital store. Slot 8 of pdfStatuslist and listreport belongs to the margin report and slot 1 to
 * the derivative contract. CombineDatFiles runs only when AllPdfSlotsDone reports every slot
 * finished. DailyContract validates the book type, exchange and option selections, narrows the
 * settlement masters and starts either a derivative contract job or a merged contract job, using
 * the download folder stored in RptLocation by the user-profile callback.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;
using FenraTo.DuplexProxy;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using Microsoft.VisualBasic;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Xml.Serialization;

namespace FenraTo.MainReport
{
    public partial class DigitallySignedReports : AppControls.BaseControl
    {

        #region Contract Methods

        /// <summary>
        /// Starts the margin report chain: MarginClientList, then CreateMarginBill, then
        /// Marginclientdigitallist, with later steps reached only from completion handlers. No
        /// parameter is validated here. Most values are only forwarded to CreateMarginBillAsync,
        /// and the lambdas capture them so the nested callbacks can still use them after this
        /// method returns.
        /// </summary>
        private void PDFGeneration(
int tnLatestcircular,
    System.DateTime tdEnddate,
    string tcMainstring,
    string tcSubstring,
    string tcClispecfilter,
    System.DateTime tdTodaydate,
    System.DateTime tdBentopooldate,
    int tnAngleselection,
    string tcClientfilter,
    int tnIncludePoastocks,
    int tnScripvarmargin,
    int tnPersonalstocks,
    System.DateTime tdT1receiptsdate,
    int tnClearbalance,
    int tnEntireexchange,
    string tcExchangetype,
    System.DateTime tdMarketdate,
    System.DateTime tdVardate,
    int tnMasterstock,
    string tcClientNameFilter,
    int tnExcludeEConfirmation,
    string FileMiddleName,
    int tnCustomreport,
    string reportTypeName,
    int tnPOAValue,
    int tnPPOAValue,
    int tnExposureMargin,
    int tnHairCutApply, int tnScripVarMargin, int tnPrintonlybounced, int tnPrintonlyFailures, int tnIgnoreinstitution, int tnMasterAsAddition, int tntnBenToPoolActual, System.DateTime tdBentopoolenddate, int tnIncludelasclientstock
)
        {
            string tcFilename; // output file name to pass
            string lcTelnofen; // to pass name for passing on header
            string lcAddress; //address
            string lcPhone; //phone
            string lcWebsite; // website
            string lcEmail; // email id
            // The output format comes from the shared param object rather than from a parameter,
            // so it matches whatever the screen last stored there.
            string tcOutputFormat = param.cOutputFormat; //pdf/image/both
            lcTelnofen = string.Empty;
            lcAddress = string.Empty;
            lcPhone = string.Empty;
            lcWebsite = string.Empty;
            lcEmail = string.Empty;
            // Segment 0 is what gets sent to MarginClientListAsync below.
            int tnSegment = 0;
            lcTelnofen = CurrentCompany.Telnofen;
            lcAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;
            lcPhone = CurrentCompany.telephone;
            lcWebsite = CurrentCompany.WebSite;
            lcEmail = CurrentCompany.emailID;
            // A new GUID on each run gives the server a unique base file name, so one run's output
            // does not reuse another run's name.
            tcFilename = System.Guid.NewGuid().ToString();
            //sent file name        
            string ReportName = string.Empty;
            // Fields are joined with "|" in a fixed order, so the server reads them by position.
            // For example, format "PDF", POA 1, PPOA 0, exposure 1, haircut 0, scrip VaR 0 and
            // custom 0 give guid|telnofen|dd/MM/yyyy|PDF|1|0|1|0|Ld|0|0|Digital|.
            ReportName = tcFilename + "|" + lcTelnofen
                                                + "|" + tdTodaydate.Date.ToString("dd/MM/yyyy")                                            
                                                + "|" + tcOutputFormat + "|" + tnPOAValue.ToString().Trim() + "|" + tnPPOAValue.ToString().Trim() + "|"
                                                + tnExposureMargin.ToString().Trim() + "|" + tnHairCutApply.ToString().Trim() + "|" + "Ld|" + tnScripVarMargin.ToString().Trim()
                                                + "|" + tnCustomreport.ToString().Trim() + "|Digital|";
            //sent file name + compname + todays date + options            
            ReportName = ReportName + tcHeaderColor + "|| |" + tnLatestcircular.ToString().Trim();

            // New proxies are created on each run so that handlers attached below belong only to
            // this run's clients.
            initclient = ServiceFactoryDuplex.CreateDuplex();
            loMainWebSrv = ServiceFactory.CreateMainReportsClient();

            // The handler is attached before MarginClientListAsync is called at the end of the
            // method, so the completion cannot be missed.
            loMainWebSrv.MarginClientListCompleted += (s, eve) =>
            {
                base.IsLoading = false;
                try
                {
                    // Every later step runs only when ErrorHandle returns true for the client-list
                    // call.
                    if (DeCompressor.ErrorHandle(eve.Error, "", null, ""))
                    {
                        List<Model.MainReport> loMarginClients;
                        // The result arrives compressed; Execute unpacks it into MainReport rows
                        // and returns false if it cannot.
                        if (eve.Result != null && DeCompressor.Execute(eve.Result, out loMarginClients))
                        {
                            if (loMarginClients.Count > 0)
                            {
                                // The status list is rebuilt on every run. Each row starts as
                                // Pending with SentType 1 and "N" markers, and
                                // loWebSrv_PdfStatusReceived later switches matching rows to
                                // SentType 2.
                                mlistmarginstatus = new List<Model.EmailLogGrid>();
                                foreach (Model.MainReport item in loMarginClients)
                                {
                                    mlistmarginstatus.Add(new Model.EmailLogGrid { ClientName = item.ClientName, GroupName = item.GroupName, ClientCode = item.ClientCode, Distance = item.Distance, AgeingDays = item.AgeingDays, TransDate = item.TransDate.ToString(), PANGIR = item.Pangir, Email = item.Email, EmailStatus = item.Emailstatus, SMS = item.SMS, SMSStatus = item.SMSstatus, CallTrace = item.CallTrace, CALTATRA = item.CALTATRA, NSE = item.NSE, NSECD = item.NSECD, NSX = item.NSX, NCDX = item.NCDX, NMCE = item.NMCE, NMCECD = item.NMCECD, NCHX = item.NCHX, Remarks = item.Remarks, Status = "Pending", StartTime = "", EndTime = "", TimeCompleted = "", TimeTaken = "", FileName = "N", SentType = 1, SentTo = "N", GroupCode = item.GroupCode, TransFrom = item.TransFrom, TransTo = item.TransTo, BranchCode = item.BranchCode, SubBroker = item.SubBroker, Trader = item.Trader, Participant = item.Participant, CustodialParticipant = item.CustodialParticipant, TotalCount = item.TotalCount, FileType = "N" });
                                }
                                // The status tab is created and initialised before the rows are
                                // handed to the digital store, so status callbacks find a ready
                                // grid.
                                DuplexMarginstatus = new MarginDigitalStatus();
                                base.AddTabItem(DuplexMarginstatus, "Margin"); // Margin call and Exchange Margin Call Status
                                DuplexMarginstatus.IntializeValuecolumn("Margin");
                                DuplexMarginstatus.IntializeValue();
                                digital.AddReportsData(mlistmarginstatus, listreport[8].ReportCode, listreport[8].ReportName);
                                initclient = ServiceFactoryDuplex.CreateDuplex();
                                // Removing the handler before adding it keeps a single
                                // subscription when the report is generated again on the same
                                // screen.
                                ServiceFactoryDuplex.PdfStatusReceived -= new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                                ServiceFactoryDuplex.PdfStatusReceived += new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                                int Create = 0;
                                // CreateMarginBill must finish before the digital list is
                                // requested, so that request is made only from this completion.
                                initclient.CreateMarginBillCompleted += (s1, e1) =>
                                {
                                    if (DeCompressor.ErrorHandle(e1.Error, "", null, "")) // Margin call and Exchange Margin Call Status
                                    {
                                        // The loading flag and the flipper timer stay on while
                                        // PDFs are generated. PDFCompleted is hooked here so that
                                        // the follow-up list request in
                                        // DuplexMarginstatus_PDFCompleted fires once generation
                                        // ends.
                                        base.IsLoading = true;
                                        DuplexMarginstatus.myFlipper.StartTimer();
                                        DuplexMarginstatus.PDFCompleted += DuplexMarginstatus_PDFCompleted;
                                        pdfStatuslist[8].FileStatus = "Processing";
                                        // The transaction date is kept in a field because
                                        // DuplexMarginstatus_PDFCompleted runs after this lambda
                                        // and cannot see its parameters.
                                        Margintrasdtglobal = tdTodaydate;
                                        // This first request passes 0 and 1 together with the full
                                        // ReportName descriptor, while the follow-up in
                                        // DuplexMarginstatus_PDFCompleted passes 1 and 0 with an
                                        // empty name.
                                        initclient.MarginclientdigitallistAsync(tdTodaydate, tdEnddate, 0, 1, ReportName, "", tnExcludeEConfirmation, "Ld", RptLocation, "", tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tdVardate, 1);
                                    }
                                    else
                                    {
                                        // When bill creation fails, the margin slot counts as
                                        // finished with no data, so the other report slots can
                                        // still trigger CombineDatFiles.
                                        pdfStatuslist[8].FileStatus = "No data available";
                                        pdfStatuslist[8].EndDateTime = DateTime.Now;
                                        DuplexMarginstatus.UpdateChart_Margin(pdfStatuslist);
                                        CheckPDFStaus = AllPdfSlotsDone();
                                        if (CheckPDFStaus) CombineDatFiles();
                                    }
                                };
                                // Bill creation runs under the "E-signer" naming and the "Margin"
                                // type code 7, using the Create flag and the shared
                                // param.tnCliforshortstockdays value.
                                initclient.CreateMarginBillAsync(tdTodaydate, tdEnddate, tdVardate, tdBentopooldate, tnAngleselection, ReportName
                                , tcClientfilter, tcMainstring, tcSubstring, tcClispecfilter, tnIncludePoastocks, tnScripvarmargin
                                , tnPersonalstocks, tdT1receiptsdate, tnClearbalance, tnEntireexchange, tcExchangetype, tdMarketdate
                                , tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, FileMiddleName, 0, tcOutputFormat, RptLocation, "E-signer"
                                , "Margin", 7, tnIncludelasclientstock, param.tnCliforshortstockdays, Create, tntnBenToPoolActual, tdBentopoolenddate, "", "");

                            } // if (eve.Result.Count>0)
                            else
                            {
                                // An empty client list ends the chain with a message and no status
                                // tab.
                                base.IsLoading = false;
                                AppControls.MessageHelper.Show("No Data Available for the Selection", "No Data Available");
                            }
                        }
                    }

                }
                catch (Exception em)
                {
                    base.IsLoading = false;
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(em.Message, em.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            };
            // The VaR date sent here is read from the dtvarinitialdate editor, whereas
            // CreateMarginBillAsync receives tdVardate.
            loMainWebSrv.MarginClientListAsync(tdTodaydate, tdEnddate, 2, tcClientfilter, "", tnExcludeEConfirmation
                , tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, dtvarinitialdate.DateTime, tnSegment, null);
        }

        /// <summary>
        /// Runs when the margin status control reports that PDF generation has finished. It
        /// detaches itself first, so a second PDFCompleted from the same control does not send
        /// another request; PDFGeneration re-attaches it on each run.
        /// </summary>
        private void DuplexMarginstatus_PDFCompleted(object sender, EventArgs e)
        {
            int l = 0;
            DuplexMarginstatus.PDFCompleted -= DuplexMarginstatus_PDFCompleted;
            base.IsLoading = true;
            initclient = ServiceFactoryDuplex.CreateDuplex();
            // The follow-up request uses the saved date, param.tminusTrasdate as the end date,
            // param.VarDt, and 0 as the last argument, where the first request passed 1.
            initclient.MarginclientdigitallistAsync(Margintrasdtglobal, param.tminusTrasdate, 1, 0
            , "", "", tnExcludeEConfirmation
            , "Ld", RptLocation, "", tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, param.VarDt, l);
            initclient.MarginclientdigitallistCompleted += initclient_MarginclientdigitallistCompleted;
        }

        /// <summary>
        /// Finishes the margin slot once the final digital list returns, storing the zip name the
        /// server produced.
        /// </summary>
        private void initclient_MarginclientdigitallistCompleted(object sender, FenraTo.DuplexProxy.MarginclientdigitallistCompletedEventArgs e)
        {
            base.IsLoading = false;
            // The handler detaches itself so that the next run's request does not complete into a
            // stale subscription as well.
            initclient.MarginclientdigitallistCompleted -= initclient_MarginclientdigitallistCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // When Result is null, the slot stays at "Processing" and no combine is attempted.
                if (e.Result != null)
                {
                    pdfStatuslist[8].FileStatus = "Completed";
                    pdfStatuslist[8].FileName = e.Result.ZipName;
                    // As in the failure path, both "Completed" and "No data available" count
                    // here, so a slot already marked as having no data does not block
                    // CombineDatFiles.
                    CheckPDFStaus = AllPdfSlotsDone();
                    if (CheckPDFStaus) CombineDatFiles();
                }
            }
        }

        private List<Model.EmailLogGrid> mlist { get; set; }
        //  Margin call and Exchange Margin Call Status
        void mClient_MarginexcircallPDFCompleted(object sender, FenraTo.DuplexProxy.MarginexcircallPDFCompletedEventArgs e)
        {
            // While the screen is closing the callback is ignored, so the status grid's timer is
            // not touched.
            if (isClosing == true) { } else
                try
                {
                    base.IsLoading = false;
                    DuplexMarginstatus.myFlipper.StopTimer();
                    // The ErrorHandle result is not checked because nothing else follows in this
                    // handler.
                    DeCompressor.ErrorHandle(e.Error, "", null, "");
                }
                catch (Exception em)
                {
                    base.IsLoading = false;
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(em.Message, em.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
        }

        /// <summary>
        /// Saves the zip returned by the download service to a file chosen by the user and offers
        /// to open it.
        /// </summary>
        private void loWebSrv_DownloadFileCompleted(object sender, FenraTo.DuplexProxy.DownloadFileCompletedEventArgs e1)
        {
            if (DeCompressor.ErrorHandle(e1.Error, "", null, "") && e1.Result != null)
            {
                byte[] zipBytes = e1.Result.ZipStream;
                // The save dialog appears only after the user presses OK on this message.
                AppControls.ErrorWindow.Result saveResult = AppControls.MessageHelper.Show("Client Wise PDF File Generated Sucessfully. Click OK to Save Files.", "PDF Export Completed", AppControls.MsgBoxBtnType.OK);
                if (saveResult == AppControls.ErrorWindow.Result.OK)
                {
                    try
                    {
                        SaveFileDialog saveDialog = new SaveFileDialog();
                        saveDialog.DefaultExt = "*.zip";
                        saveDialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        saveDialog.DefaultFileName = e1.Result.ZipName;
                        saveDialog.FilterIndex = 1;
                        // ShowDialog returns a nullable bool, so a cancelled dialog writes
                        // nothing.
                        if (saveDialog.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(saveDialog.OpenFile());
                            writer.Write(zipBytes);
                            writer.Close();
                            AppControls.ErrorWindow.Result openResult = AppControls.MessageHelper.Show("File Saved Successfully", "Saved Completed", AppControls.MsgBoxBtnType.YesNo);
                            // Answering Yes passes the saved path to UnZipFileOpen.
                            if (openResult == AppControls.ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(saveDialog.FileName);
                        }
                    }
                    catch (Exception ex)
                    {
                        AppControls.MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
        }

        /// <summary>
        /// Handles a progress push for the margin report. Each push carries serialized DuplexStatus
        /// rows; the matching grid rows are marked as generated, and the same statuses are then
        /// sent to the digital store under the margin report code.
        /// </summary>
        private void loWebSrv_PdfStatusReceived(object sender, ServiceFactoryDuplex.PdfStatusReceivedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                // Pushes are ignored until PDFGeneration has filled mlistmarginstatus with at
                // least one row.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && mlistmarginstatus != null && mlistmarginstatus.Count > 0)
                {
                    var Item = e.ReportStatusn;
                    var _Reportstatus = (List<Model.DuplexStatus>)Serialization.Server.Deserialize(Item.ClientDetails);
                    foreach (var item in _Reportstatus)
                    {
                        // Each client code is written with a timestamp to the "MarginDic" log
                        // before the grid is updated.
                        bllBase.FileWrite("MarginDic", item.ClientCode + "   -   " + DateTime.Now.ToString());
                        var matchedClients = mlistmarginstatus.Where(c => c.ClientCode == item.ClientCode).ToList();
                        if (matchedClients != null && matchedClients.Count > 0)
                        {
                            // Every row with the same client code is updated, so duplicate codes
                            // in the client list all change together.
                            mlistmarginstatus.Where(c => c.ClientCode == item.ClientCode).Select(Y => Y).ToList().ForEach(Y =>
                            {
                                Y.Status = "PDF File Generation Completed";
                                Y.FileType = "N"; Y.SentType = 2; Y.EmailStatus = "N"; Y.SentTo = "N";
                            });
                        }
                        // StatusUpdate is called for every pushed item, including ones that
                        // matched no grid row.
                        DuplexMarginstatus.StatusUpdate(mlistmarginstatus, item.status, "PDF File Generation Completed");
                    }
                    bllBase.FileWrite("MarginDic", "      -New   -   " + DateTime.Now.ToString());
                    List<Model.ReportStatus> _ReportStatuspass = new List<Model.ReportStatus>();
                    // Only code, email, file, status, SMS and VaR date are carried over into each
                    // ReportStatus.
                    _Reportstatus.ForEach(d =>
                    {
                        _ReportStatuspass.Add(new Model.ReportStatus
                        {
                            ClientCode = d.ClientCode,
                            Email = d.Email,
                            EmailStatus = d.EmailStatus,
                            FileName = d.FileName,
                            fileStatus = d.status,
                            SMS = d.SMSstatus,
                            VarDt = d.VarDate
                        });
                    });
                    digital.UpdateData(_ReportStatuspass, listreport[8].ReportCode);
                }
            }
            catch (Exception em)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(em.Message, em.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private List<Model.EmailLogGrid> mlistDerivatives { get; set; }

        /// <summary>
        /// Handles a progress push for the derivative contract, marking rows in mlistDerivatives
        /// and forwarding the statuses under report slot 1.
        /// </summary>
        void proxyDuplxDervtive_PdfStatusReceived(object sender, ServiceFactoryDuplex.PdfStatusReceivedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                var Item = e.ReportStatusn;
                var _Reportstatus = (List<Model.DuplexStatus>)Serialization.Server.Deserialize(Item.ClientDetails);
                foreach (var item in _Reportstatus)
                {
                    // Only rows with a non-blank email that contains "@" are marked, so clients
                    // without a usable address keep their earlier status.
                    mlistDerivatives.Where(c => c.ClientCode == item.ClientCode && c.Email.Trim() != "" && c.Email.Contains("@")).Select(Y => Y).ToList().ForEach(Y =>
                    {
                        Y.Status = "PDF File Generation Completed";
                        Y.FileType = "N"; Y.SentType = 2; Y.EmailStatus = "N"; Y.SentTo = "N";
                    });
                    DuplexExpStatus2.StatusUpdate(mlistDerivatives, item.status, "PDF File Generation Completed");
                }
                List<Model.ReportStatus> _ReportStatuspass = new List<Model.ReportStatus>();
                _Reportstatus.ForEach(d =>
                {
                    // The dates come from dailydt, which DailyContract set, and the exchange is
                    // always sent as "NSE,NMCE". Every other field not taken from the pushed item
                    // is left null or zero.
                    _ReportStatuspass.Add(new Model.ReportStatus
                    {
                        TransDate = dailydt,
                        Exchange = "NSE,NMCE",
                        TransFrom = dailydt,
                        TransTo = dailydt,
                        AccountCode = null,
                        Content = null,
                        EmailSubject = null,
                        FileName = d.FileName,
                        fileStatus = d.status,
                        GroupCode = null,
                        Option1 = null,
                        platformmobile = null,
                        ReportCode = null,
                        ResultData = null,
                        RptDataSource = null,
                        reportFlag = null,
                        ReportProcType = null,
                        Segment = null,
                        SendMailLoginID = null,
                        smsLoginID = null,
                        Status = null,
                        totalCount = 0,
                        UserName = null,
                        ClientCode = d.ClientCode,
                        Email = d.Email,
                        EmailStatus = d.EmailStatus,
                        Filename_pwd = null,
                        SMS = d.SMSstatus,
                        VarDt = d.VarDate
                    });
                });
                digital.UpdateData(_ReportStatuspass, listreport[1].ReportCode);
            }
        }

        /// <summary>
        /// The body is empty, so the final-PDF result is not used here.
        /// </summary>
        void proxyDuplxDervtive_derivativescontractFinalPDFCompleted(object sender, FenraTo.DuplexProxy.derivativescontractFinalPDFCompletedEventArgs e)
        {

        }

        /// <summary>
        /// Stores the download folder from the user profile in RptLocation, which the margin and
        /// contract requests send to the server.
        /// </summary>
        private void _proxymain_getUserProfDownldLoctnCompleted(object sender, getUserProfDownldLoctnCompletedEventArgs e)
        {
            base.IsLoading = false;
            // The handler detaches itself so that the next profile request does not also run this
            // one.
            _proxymain.getUserProfDownldLoctnCompleted -= _proxymain_getUserProfDownldLoctnCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    // A blank path leaves RptLocation unchanged and shows a message instead.
                    if (!string.IsNullOrWhiteSpace(e.Result.ToString()))
                        RptLocation = e.Result.ToString();
                    else
                    {
                        AppControls.MessageHelper.Show("No Download Directory available in User Profile Settings", "No Directory");
                        return;
                    }
                }
            }
            catch (Exception em)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(em.Message, em.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }

        /// <summary>
        /// Prepares and starts a daily contract job. It filters the settlement masters by the
        /// selected exchanges and book types, builds the table filters, reads the option checkboxes
        /// and checks their combinations. It then starts either a derivative contract PDF job or a
        /// merged contract job.
        /// </summary>
        private void DailyContract(DateTime dailytrasdt, object MultiSelction, string tcExchCode = "")
        {
            // Per-run state is reset first, so the previous run's lists and bothdatfiles flag do
            // not carry over.
            CommMergedCont = 0;
            dailydt = dailytrasdt;
            dailymultidata = MultiSelction;
            lstStlemntMstrpassmain = new List<Model.getSettlementMaster>();
            lstStlemntMstrDemat = new List<Model.getSettlementMaster>();
            bothdatfiles = false;
            // Without a book type, nothing is filtered and no request is sent.
            if (string.IsNullOrWhiteSpace(param.BookType))
            {
                AppControls.MessageHelper.Show("No BookType Code has been selected", "BookType Selection Problem", cmbBookType);
                return;
            }
            else
            {
                if (param.ComnEntireExch == 0)
                {
                    if (string.IsNullOrWhiteSpace(param.ComnExchtype))
                    {
                        AppControls.MessageHelper.Show("No Exchange Code has been selected", "Exchange Selection Problem", cmbExchange);
                        return;
                    }
                    // Rows are gathered for each comma-separated exchange code in turn; for
                    // example "NSE,NCDX" collects all NSE rows and then all NCDX rows.
                    string[] Split = param.ComnExchtype.Split(',');
                    foreach (var item in Split)
                    {
                        lstStlemntMstrpassmain.AddRange(lstStlemntMstrpass.Where(y => y.EXCHCODE == item));
                    }
                }
                else
                {
                    // With the entire-exchange option on, the full settlement list is used as it
                    // is.
                    lstStlemntMstrpassmain = lstStlemntMstrpass;
                }

                // Text in the book type combo overrides the stored merge book type, which in turn
                // takes precedence over param.BookType.
                if (!string.IsNullOrWhiteSpace(cmbBookType.Text)) param.MergeBookType = cmbBookType.Text;
                var SplitBookType = string.IsNullOrWhiteSpace(param.MergeBookType) ? param.BookType.Split(',') : param.MergeBookType.Split(',');
                foreach (var item in SplitBookType)
                {
                    // Only rows whose SEGMENTPERMITTED equals one of the book type codes are kept.
                    lstStlemntMstrDemat.AddRange(lstStlemntMstrpassmain.Where(y => y.SEGMENTPERMITTED == item));
                }
                if (lstStlemntMstrDemat.Count == 0)
                {
                    AppControls.MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
                    return;
                }
                else
                {
                    lstStlemntMstrpassmain = lstStlemntMstrDemat;
                }
                // prepareexch must run before the filters, because PrepareExchangeOption reads
                // exch for each table name.
                prepareexch();
                tcCashsettlementfilter = PrepareExchangeOption("SAUDA", exch); // it will give cash cocde (CALTATRA,NSE,NSECD,NMCE,NMCECD are excluded in prepare exchange method)
                tcFosettlementfilter = PrepareExchangeOption("FOSAUDA", exch); // it will give fo cocde (INDEX,STOCK are excluded in prepare exchange method)
                tcSettlementfilter = PrepareExchangeOption("SETTLE", exch);    // All exch  
                tcLedgerfilter = PrepareExchangeOption("LEDGER", exch);
                tcDigitalfilter = PrepareExchangeOption("TBLDIGITALREPORTS", exch);
                tcContractFilter = PrepareExchangeOption("CONTRACT", exch);
                tcBillChargesFilter = PrepareExchangeOption("BILLCHARGES", exch);
                // The exchange filter lists the code of every remaining row, such as "NSE,NCDX".
                tcExchangefilter = string.Join(",", lstStlemntMstrDemat.Select(y => y.EXCHCODE));
                // The flags are reset on each call, but SingleHeaderCont, IncludeBF and OtherLivies
                // are not reset here and keep their values from the previous call.
                tnGSTContract = tnentirecontract = tnMutualFund = tnignoreinstitution = tnIgnoreeconfirm = tnEnableclearcorp = 0;
                AlternateColor = "N";
                mergeclicked = mutualclicked = GSTclicked = false;
                if (dailymultidata != null)
                {
                    // The selection is expected to be a List of ComboBoxData items, each
                    // identified by its display text.
                    multiDailydata = (List<object>)dailymultidata;
                    for (int i = 0; i < multiDailydata.Count; i++)
                    {
                        var item = (multiDailydata[i] as Model.ComboBoxData);
                        if (item.DisplayMember == "Alternate Colour") AlternateColor = "Y";
                        if (item.DisplayMember == "Ignore Institution") tnignoreinstitution = 1;
                        if (item.DisplayMember == "Merge Contract")
                        {
                            tnentirecontract = 1;
                            mergeclicked = true;
                        }
                        if (item.DisplayMember == "Mutual Fund")
                        {
                            tnMutualFund = 1;
                            mutualclicked = true;
                        }
                        if (item.DisplayMember == "Only E-Confirmation Clients") tnIgnoreeconfirm = 2;
                        if (item.DisplayMember == "GST Implementation")
                        {
                            tnGSTContract = 1;
                            GSTclicked = true;
                        }
                        if (item.DisplayMember == "Commodity Merged Contract") CommMergedCont = 1;
                        if (item.DisplayMember == "Single Page Header") SingleHeaderCont = 1;
                        if (item.DisplayMember == "Include B/F") IncludeBF = true;
                        if (item.DisplayMember == "Without Other Levies") OtherLivies = 1;
                        if (item.DisplayMember == "Enable Clear Corp")
                        {
                            tnentirecontract = 1;
                            tnEnableclearcorp = 1;
                        }
                        // The check sits inside the loop, so the method returns as soon as both
                        // Merge Contract and Mutual Fund have been seen.
                        if (mergeclicked && mutualclicked)
                        {
                            AppControls.MessageHelper.Show("You can select either Merge Contract or Mutual Fund", "Selection Problem");
                            return;
                        }
                    }
                    // GST and merging must go together. Merge plus GST passes, Merge alone is
                    // rejected, and GST without Merge or Clear Corp is rejected.
                    if (GSTclicked)
                    {
                        if (!mergeclicked && tnEnableclearcorp == 0)
                        {
                            AppControls.MessageHelper.Show("You can select GST Implementation only when you have selected Merge Contract or Enable Clear Corp", "Selection Problem");
                            return;
                        }
                    }
                    else
                    {
                        if (mergeclicked || tnEnableclearcorp == 1)
                        {
                            AppControls.MessageHelper.Show("You will have to Select GST Implementation When you have Selected Merge Contract or Enable Clear Corp", "Selection Problem");
                            return;
                        }
                    }
                }
                // Two data files are needed for an entire-contract run across several exchanges
                // that include NCDX, with commodity on and no commodity merge, or whenever an
                // exchange code is passed in. For example, "NSE,NCDX" with checkCommodity 1 sets
                // bothdatfiles.
                if ((tnentirecontract == 1
                    && tcExchangefilter.Contains(",") == true && tcExchangefilter.Contains("NCDX") == true
                    && checkCommodity == 1 && CommMergedCont == 0) || !string.IsNullOrWhiteSpace(tcExchCode))
                {
                    bothdatfiles = true;
                }

                // Angle 1 is the default; the merged branch below can change it to 4, 5 or 51.
                contractangleselection = 1;

                // This branch starts the derivative contract job, and its second set of filters is
                // built first.
                if ((tnEnableclearcorp == 0 && !mergeclicked && CommMergedCont == 0 && (tnentirecontract == 0 || (tnentirecontract == 1 && tcExchangefilter.Contains("NCDX") && checkCommodity == 1))))
                {
                    tcCashsettlementfilter2 = PrepareExchangeOption("SAUDA", exch);
                    tcFosettlementfilter2 = PrepareExchangeOption("FOSAUDA", exch);
                    tcContractFilter2 = PrepareExchangeOption("CONTRACT", exch);
                    // what it does when entire exch checkbox or only ncdx is block,
                    // means other all exchanges excluding ncdx create derivative PDF seperately     
                    if (bothdatfiles)
                    {
                        // lstStlemntMstrDemat keeps only NCDX rows from here on, so the request
                        // below uses the first NCDX row, while the main list is restored once the
                        // NCDX filters are built.
                        lstStlemntMstrDemat = lstStlemntMstrDemat.Where(x => x.EXCHCODE == "NCDX").ToList();
                        lstStlemntMstrDematDerivtvOnly = lstStlemntMstrpassmain;
                        lstStlemntMstrpassmain = lstStlemntMstrDemat;
                        prepareexch();
                        tcCashsettlementfilter2 = PrepareExchangeOption("SAUDA", exch);
                        tcFosettlementfilter2 = PrepareExchangeOption("FOSAUDA", exch);
                        tcContractFilter2 = PrepareExchangeOption("CONTRACT", exch);
                        lstStlemntMstrpassmain = lstStlemntMstrDematDerivtvOnly;
                    }
                    // Template the pdf
                    ContractPrintout _ctlContractprintout = new ContractPrintout("ContractNo2111");

                    _ctlContractprintout.ctxtFileName.Text = this.RptLocation;
                    // A segment of "C" names the option Cash; any other segment names it
                    // Derivative.
                    _ctlContractprintout.OptionName = lstStlemntMstrDemat[0].SEGMENTPERMITTED.ToString().Trim() == "C" ? "Cash" : "Derivative";
                    _ctlContractprintout.dtpTranDate.DateTime = dailytrasdt;
                    _ctlContractprintout.ccboContractNaming.Text = "E-signer";
                    // Name of the pdf file to be saveds
                    string lcReportName = _ctlContractprintout.ReportStringGeneration(lstStlemntMstrDemat[0].EXCHCODE, lstStlemntMstrDemat[0].GROUPNAME, lstStlemntMstrDemat[0].GROUPCODE, Convert.ToString(lstStlemntMstrDemat[0].VALLAN), lstStlemntMstrDemat[0].OPERATION, "", 0, 2, lstStlemntMstrDemat[0].WAPOPERATION);

                    // The report name is kept for the final-PDF request in
                    // loWebSrv_derivativescontractPDFCompleted.
                    lcGlobalReportName = lcReportName;
                    base.IsLoading = true;
                    seconddatfile = false; // what it does, it does not create derivative file for normal selection just like when verify deriv only to be created

                    proxyDuplxDervtive = ServiceFactoryDuplex.CreateDuplex();
                    // The settlement list is sent only when Mutual Fund is selected; otherwise
                    // null is passed.
                    proxyDuplxDervtive.derivativescontractPDFAsync((lcReportName), lstStlemntMstrDemat[0].EXCHCODE, lstStlemntMstrDemat[0].GROUPCODE, lstStlemntMstrDemat[0].GROUPNAME, lstStlemntMstrDemat[0].VALLAN, "", dailytrasdt, 0, 0, 1, true, lstStlemntMstrDemat[0].OPERATION, "", 2, 1, 0, 0, 0, tnIgnoreeconfirm, 0, "", "", "", tnMutualFund == 1 ? lstStlemntMstrDemat : null, "", "", "", "", "", 0);
                    proxyDuplxDervtive.derivativescontractPDFCompleted += loWebSrv_derivativescontractPDFCompleted;

                    // A single data file ends the method here.
                    if (!bothdatfiles) return;
                } // if(entireexch==0 || (entireexch and .includes(",NCDx")==true))
                else
                {
                    if (tnentirecontract == 1)
                    {
                        // Commodity merged contracts use angle 4, or 5 with Include B/F. Without
                        // Other Levies then overrides either value with 51, so all three options
                        // together give 51.
                        if (CommMergedCont == 1)
                        {
                            contractangleselection = 4;
                            if (IncludeBF) contractangleselection = 5;
                        }
                        if (OtherLivies == 1)
                            contractangleselection = 51;
                        int clicontent = 0;
                        firstdatfile = false;
                        base.IsLoading = true;
                        _ReportData = ServiceFactory.CreateMyReportsClient();
                        _ReportData.MergedContractCompleted += _ReportData_MergedContractCompleted;
                        // The completion is attached before the call, and a new report client is
                        // created for each run.
                        _ReportData.MergedContractAsync(tcCashsettlementfilter, tcFosettlementfilter, tcSettlementfilter, tcLedgerfilter, tcDigitalfilter, tcContractFilter, tcBillChargesFilter, "", tcExchangefilter, dailytrasdt, 0, 0, contractangleselection
                                , true, "", "", 2, 1, 0, 0, 0, tnIgnoreeconfirm, 0, "", tnignoreinstitution, "", "", 0, "", 0, false, "", "", "", "", "", "PDF", RptLocation, "E-signer", "ContractNo2111", 1, tnGSTContract, clicontent, tnEnableclearcorp, 0, 0, tcExchCode);
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the derivative contract data is ready. It builds the status tab from the first
        /// returned container, registers the rows under report slot 1 and asks for the final PDF of
        /// the returned XML file.
        /// </summary>
        private void loWebSrv_derivativescontractPDFCompleted(object sender, FenraTo.DuplexProxy.derivativescontractPDFCompletedEventArgs e)
        {
            base.IsLoading = false;
            List<Model.getContractClientMaster> lstclientdetailsnew = new List<Model.getContractClientMaster>();
            List<Model.ListContainer> listserver;
            // On any error, only the loading flag is cleared and no tab is added.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listserver, true, "", ""))
            {
                DuplexExpStatus2 = new DuplexExportStatus();
                lstclientdetailsnew = DeCompressor.Execute<List<Model.getContractClientMaster>>(listserver[0].ListItem, "");
                // derivaties contract
                base.AddTabItem(DuplexExpStatus2, "Daily Contract Status-Derivative");
                InitialiseChartGrid(lstclientdetailsnew, "Derivaties");
                DuplexExpStatus2.IntializeValue();
                digital.AddReportsData(mlistDerivatives, listreport[1].ReportCode, listreport[1].ReportName);

                FenraTo.DuplexProxy.DuplexServiceClient DupProxyLoc = ServiceFactoryDuplex.CreateDuplex();

                var strlist = new List<string> { e.vXmlFileName };

                proxyDuplxDervtive = ServiceFactoryDuplex.CreateDuplex();
                // The final PDF uses the name DailyContract stored and a list holding only the XML
                // file name from this result.
                proxyDuplxDervtive.derivativescontractFinalPDFAsync((lcGlobalReportName), strlist);
                proxyDuplxDervtive.derivativescontractFinalPDFCompleted += proxyDuplxDervtive_derivativescontractFinalPDFCompleted;

                // Removing before adding keeps one status subscription across repeated runs.
                ServiceFactoryDuplex.PdfStatusReceived -= new ServiceFactoryDuplex.PdfStatusRecd(proxyDuplxDervtive_PdfStatusReceived);
                ServiceFactoryDuplex.PdfStatusReceived += new ServiceFactoryDuplex.PdfStatusRecd(proxyDuplxDervtive_PdfStatusReceived);

                DuplexExpStatus2.myFlipper.StartTimer();
                DuplexExpStatus2.PDFCompleted += DuplexExpStatus2_PDFCompleted;
                // calledFrom records that the derivative chain started the status timer.
                calledFrom = "Derivative";
            }

        }

        #endregion
    }
}
