/*
 * Runs three report pipelines (Initial Margin Statement, Form 10 DB and Sebi MTF) and checks the
 * report-selection grid before a run. Each pipeline follows the same path: fetch client rows from
 * the reports client, show them in a tab, register them with `digital`, then start PDF generation
 * on the progress service. Per-client progress arrives through the static
 * `ServiceFactory.PdfGeneratedCountReceived` event and updates each row's `Status`. When a tab
 * raises `PDFCompleted`, its dat files are requested and its `pdfStatuslist` slot is marked
 * "Completed": slot 4 for Initial Margin, 6 for Sebi MTF and 7 for Form 10 DB. The last pipeline
 * to finish, as judged by `AllPdfSlotsDone`, calls `CombineDatFiles`.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Printing;
using System.Xml.Serialization;
using System.IO;
using AppControls;
using System.Windows.Documents;
using System.Windows;
using DevExpress.Xpf.Docking;
using System.Windows.Controls;
using Model;
using System.ComponentModel;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using FenraTo.CustomControl;
using FenraTo.ReportDataProxy;
using System.Windows.Forms;
using Serialization;
using FenraTo.ReportProgressDuplexProxy;
using System.Windows.Controls.Primitives;


namespace FenraTo.MainReport
{
    public partial class DigitallySignedReports : BaseControl
    {
        #region Declaration       
        /// <summary>
        /// Handles the Initial Margin data reply. On usable data it opens or refreshes the tab,
        /// starts the PDF run on the progress service and waits for the tab's `PDFCompleted` event.
        /// </summary>
        private void _ReportDataProxy_getDosInitialmarginCompleted(object sender, FenraTo.ReportDataProxy.getDosInitialmarginCompletedEventArgs e)
        {
            // The busy flag is cleared before any check, so a failed or empty reply also ends the
            // loading state.
            IsLoading = false;
           
            List<ListContainer> Result = null;
            // The body runs only when `ErrorHandle` returns true, a result exists and `Execute`
            // can unpack it into `ListContainer` items. The `&&` chain means a null `e.Result` is
            // never passed to `Execute`.
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute(e.Result, out Result))
            {
                // Only the first container is read, and its `ListItem` is unpacked again into the
                // grid rows.
                InitialMrginexportlist = DeCompressor.Execute<List<EmailLogGrid>>(Result[0].ListItem);
                // An empty `p_OutputType` is treated as "no data", even when rows were unpacked. A
                // non-empty type with an empty list does nothing and shows no message.
                if (string.IsNullOrEmpty(e.p_OutputType))
                {
                    MessageHelper.Show("No Data Found", "No Data");
                   
                }
                else
                {
                    // The service output type from this reply is later passed to
                    // `getWinInitialmarginAsync`, so the PDF run works on the same server output.
                    if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                    {
                        // The tab is added only once, while the grid is refilled on every run.
                        if (!ContainsTab("Initial Margin Statement"))
                            AddTabItem(DuplexInitialMrgin, "Initial Margin Statement");
                        DuplexInitialMrgin.IntializeGrid(InitialMrginexportlist);
                        DuplexInitialMrgin.IntializeValue();
                        DuplexInitialMrgin.myFlipper.StartTimer();
                        // Index 4 of `listreport` is the Initial Margin entry. It must stay in
                        // step with slot 4 of `pdfStatuslist`, which
                        // `_ReportDataProxy_GetMarginStatDatFilesCompleted` fills.
                        digital.AddReportsData(InitialMrginexportlist, listreport[4].ReportCode, listreport[4].ReportName);
                        // A new progress client is created per run, so only this run's instance
                        // carries the `getWinInitialmarginCompleted` handler.
                        _InitialloReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                        _InitialloReportProgressServiceClient.getWinInitialmarginCompleted += new EventHandler<getWinInitialmarginCompletedEventArgs>(_InitialloReportProgressServiceClient_getWinInitialmarginCompleted);
                       // The transaction date is sent as text in day/month/year order, with a
                       // two-digit day and month and a four-digit year.
                       _InitialloReportProgressServiceClient.getWinInitialmarginAsync(e.p_OutputType, trasdt.Date.ToString("dd/MM/yyyy"));
                      
                        // Removing the handler before adding it keeps a single subscription on the
                        // static event, however many reports or runs reach this point. Delegate
                        // equality is by target and method, so the new delegate matches the old
                        // one.
                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        // This subscription is removed again inside
                        // `DuplexInitialMrgin_PDFCompleted`, so the handler fires once per
                        // subscription.
                        DuplexInitialMrgin.PDFCompleted += new EventHandler(DuplexInitialMrgin_PDFCompleted);

                    }
                }
            }
        }

        /// <summary>
        /// Runs after the tab reports that PDF creation has finished. It asks the server for the
        /// margin statement dat files for the same parameters, location and transaction date.
        /// </summary>
        private void DuplexInitialMrgin_PDFCompleted(object sender, EventArgs e)
        {
            // Unsubscribing first makes this a one-shot reaction, so a later `PDFCompleted` does
            // not fetch the files twice.
            DuplexInitialMrgin.PDFCompleted -= new EventHandler(DuplexInitialMrgin_PDFCompleted);
            IsLoading = true;
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();            
            // A fresh client is created and the request is sent before the completion handler is
            // attached. The handler is removed again in
            // `_ReportDataProxy_GetMarginStatDatFilesCompleted`.
            _ReportDataProxy.GetMarginStatDatFilesAsync(tcInitialMarginParam,RptLocation,trasdt);
            _ReportDataProxy.GetMarginStatDatFilesCompleted += new EventHandler<GetMarginStatDatFilesCompletedEventArgs>(_ReportDataProxy_GetMarginStatDatFilesCompleted);
        }

        /// <summary>
        /// Records the Initial Margin dat file result in slot 4 and, if every slot is done, merges
        /// all dat files.
        /// </summary>
        void _ReportDataProxy_GetMarginStatDatFilesCompleted(object sender, GetMarginStatDatFilesCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaching here lets `DuplexInitialMrgin_PDFCompleted` attach again on a later run
            // without duplicate calls.
            _ReportDataProxy.GetMarginStatDatFilesCompleted -= new EventHandler<GetMarginStatDatFilesCompletedEventArgs>(_ReportDataProxy_GetMarginStatDatFilesCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // The slot is marked only on success. A failed request leaves slot 4 open, so
                // `CombineDatFiles` is not reached through this path.
                pdfStatuslist[4].FileStatus = "Completed";
                pdfStatuslist[4].FileName = e.Result.ZipName;
                // The check covers every slot, so whichever report finishes last triggers the
                // merge.
                CheckPDFStaus = AllPdfSlotsDone();

                if (CheckPDFStaus)
                    CombineDatFiles();
            }
        }
        
        
        //InitialTurnOver
        #region InitialTurnOver

        void _InitialloReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // Applies one batch of per-client PDF statuses to the Initial Margin grid and to
            // `digital`. The loading panel is restarted for each batch.
            StartLoadingPanel("Loading");
            Model.ReportStatusByre rsb = e.ReportStatusn;
            // `ClientDetails` is deserialised and cast straight to a list of `ReportStatus`. Each
            // entry pairs a client reference (`REFNO`) with a status.
            var Clientsstat = (List<ReportStatus>)Server.Deserialize(rsb.ClientDetails);
            foreach (var item in Clientsstat)
            {
                // Only rows that are ticked in the grid (`IsSelectedRows`) and whose
                // `AccountNumber` equals `REFNO` take the new status.
                InitialMrginexportlist.Where(X => X.AccountNumber == item.REFNO && X.IsSelectedRows).ToList().ForEach(Y => Y.Status = item.Status);

                // The full list is passed for each status entry, so the tab is refreshed once per
                // client in the batch.
                DuplexInitialMrgin.StatusUpdate(InitialMrginexportlist, item.Status,"PDF File Generation Completed");
            }
            // Slot 4 of `listreport` ties this batch to the Initial Margin report inside
            // `digital`.
            digital.UpdateData(Clientsstat, this.listreport[4].ReportCode);
        }

        /// <summary>
        /// On success, offers the server zip file named in the reply for download through a save
        /// dialog.
        /// </summary>
        void _InitialloReportProgressServiceClient_getWinInitialmarginCompleted(object sender, getWinInitialmarginCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                try
                {
                    // A new `DownloadEngine` is created for every reply. Its completion handler is
                    // attached before the user is asked, so a cancelled dialog leaves nothing
                    // running.
                    dwnldEng = new DownloadEngine();
                    dwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
                    var File_Name = e.Result.ZipName;
                    // The dialog is pre-filled with the server's zip name. That same name is later
                    // passed as the source to `DownloadReportFile`.
                    SaveFileDialog tlFileDialog = new SaveFileDialog() { FileName = File_Name };
                    bool? tlDialogResult = tlFileDialog.ShowDialog();
                    // Only an explicit OK starts the download. Cancel or close (false or null)
                    // skips it silently.
                    if (tlDialogResult == true)
                    {
                        // The engine receives an already opened stream to the chosen path and the
                        // dialog itself, then starts fetching the server file.
                        dwnldEng.fileStream = tlFileDialog.OpenFile();
                        dwnldEng.fileDialog = tlFileDialog;
                        dwnldEng.DownloadReportFile(File_Name, tlFileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    // Any exception from the dialog, the stream or the download start is shown to
                    // the user instead of being raised.
                    MessageHelper.Show(ex.Message, "Error");
                }
            }

        }

        /// <summary>
        /// Ends a download started in
        /// `_InitialloReportProgressServiceClient_getWinInitialmarginCompleted`.
        /// </summary>
        void dwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            // Detaches itself, so a reused engine would not report the same download twice.
            dwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
            IsLoading = false;
            MessageHelper.Show("File Downloaded Successfully");
        }

        #endregion
        
        #endregion


        //Form10DB
        #region Form10DB
        private List<EmailLogGrid> ped;
        /// <summary>
        /// Property over `ped` that collects the Form 10 DB grid rows from both client-list
        /// requests.
        /// </summary>
        private List<EmailLogGrid> mlistForm10DB { get { return ped; } set { ped = value; } }

        /// <summary>
        /// Starts Form 10 DB by reading the multi-select options and sending two client-list
        /// requests, one for operation type "B" and one for "N". The results meet in
        /// `_ReportProxy_getSTTClientListCompleted`.
        /// </summary>
        private void Form10DB(object _formdbmultidata)
        {
            formdbmultidata = _formdbmultidata;
            mlistForm10DB = new List<EmailLogGrid>();
            Form10DBCount = 0;
            // The e-confirmation mode starts at 0, becomes 1 for "Ignore E-Confirmation" and 2 for
            // "Only E-Confirmation Clients". If both are ticked, the one later in the list wins.
            lnIgnoreconfirm = 0;
            if (formdbmultidata != null)
            {
                multiformdbdata = (List<object>)formdbmultidata;
                // Each selected item is cast with `as` to `ComboBoxData`, so every element is
                // expected to be of that type.
                for (int i = 0; i < multiformdbdata.Count; i++)
                {
                    ComboBoxData value = multiformdbdata[i] as ComboBoxData;

                    if (value.DisplayMember == "Ignore E-Confirmation")
                        lnIgnoreconfirm = 1;
                    if (value.DisplayMember == "Only E-Confirmation Clients")
                        lnIgnoreconfirm = 2;
                }
            }
            // These two lists are filled side by side in completion order. Index i of one always
            // belongs to index i of the other when the PDF run starts.
            xmlfilenames = new List<string>();
            userstates = new List<string>();
            // Two requests run at once. `Form10DBCount` is reset above so the completion handler
            // can tell when both have answered.
            for (int i = 0; i < 2; i++)
            {
                IsLoading = true;
                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getSTTClientListCompleted += new EventHandler<FenraTo.ReportDataProxy.getSTTClientListCompletedEventArgs>(_ReportProxy_getSTTClientListCompleted);
                string operationType = i == 0 ? "B" : "N";
                // The operation type is passed both as a filter and as the last argument. The
                // completion handler reads it back from `e.UserState` to tag the rows.
                _ReportProxy.getSTTClientListAsync(lnAngleSelection, lnClientAngleSelection, 0, "", "", 1, "", 1, "", 1, 9999999, ldStDate, ldEdDate, "", "", "", "", operationType, lnIgnoreconfirm, ldStDate, ldEdDate, operationType);
            }
        }

        /// <summary>
        /// Gathers the results of the two client-list requests. Once the second reply arrives, it
        /// fills the Form 10 DB tab and starts one PDF run per collected operation type.
        /// </summary>
        void _ReportProxy_getSTTClientListCompleted(object sender, FenraTo.ReportDataProxy.getSTTClientListCompletedEventArgs e)
        {
            List<EmailLogGrid> s = null;
            // The counter rises even for failed replies, so loading ends after two answers
            // whatever their outcome.
            Form10DBCount++;
            if (Form10DBCount == 2)
                IsLoading = false;
            // The third argument `false` is passed on to `Execute` as given. When unpacking fails,
            // the reply's rows and its XML file name are not collected.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out s, false))
            {
                // The server XML file name is kept with its operation type, because each PDF
                // request must name the file that came from its own client-list query.
                xmlfilenames.Add(e.tcXMLFileName.ToString());
                userstates.Add(e.UserState.ToString());
                // Every row is tagged "B" or "N" by the request it came from, since both halves
                // share one grid.
                if (e.UserState.ToString() == "B")
                    s.ForEach(x => x.OperationType = "B");
                else
                    s.ForEach(x => x.OperationType = "N");
                mlistForm10DB.AddRange(s);
                // The tab is built only when the second reply succeeds. If the first reply failed,
                // the grid shows only the "B" or "N" half. If the second reply fails, no tab is
                // built.
                if (Form10DBCount == 2)
                {
                    if (!ContainsTab("Form 10 DB"))
                        AddTabItem(DuplexForm10DB, "Form 10 DB");
                    DuplexForm10DB.IntializeGrid(mlistForm10DB);
                    DuplexForm10DB.IntializeValue();
                    DuplexForm10DB.myFlipper.StartTimer();
                    // This handler is detached in `DuplexForm10DB_PDFCompleted`, so the dat-file
                    // step runs once per run.
                    DuplexForm10DB.PDFCompleted += new EventHandler(DuplexForm10DB_PDFCompleted);
                    digital.AddReportsData(mlistForm10DB, listreport[7].ReportCode, listreport[7].ReportName);
                    // Usually two iterations, one per successful reply. Each sends its own
                    // operation type and XML file name.
                    for (int i = 0; i < userstates.Count; i++)
                    {
                        _ReportProgressduplexformdb = ServiceFactory.CreateReportProgressServiceClient();
                        _ReportProgressduplexformdb.getSttcalculationPDFCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressduplexformdb_getSttcalculationPDFCompleted);
                        // Apart from the leading report name and segment, the arguments repeat the
                        // client-list filters, so the PDFs cover the same clients as the grid.
                        _ReportProgressduplexformdb.getSttcalculationPDFAsync("ConsentNot1261", "Cash", lnAngleSelection, lnClientAngleSelection, 0, "", "", 1, "", 1, "", 1, 9999999, ldStDate, ldEdDate, "", "", "", "", userstates[i], xmlfilenames[i]);

                        // Same remove-then-add guard as elsewhere. It keeps exactly one
                        // subscription to the static event even though the loop runs twice.
                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    }
                }

            }
        }

        /// <summary>
        /// Runs once PDFs for the Form 10 DB tab are done. It requests the dat files for "B" and
        /// "N" separately, and their replies are counted in
        /// `_ReportProxy_getForm10dbDatFilesCompleted`.
        /// </summary>
        private void DuplexForm10DB_PDFCompleted(object sender, EventArgs e)
        {
            // The counter is reset before the requests go out, so both replies are counted from
            // zero.
            Form10DBPDFCount = 0;
            DuplexForm10DB.PDFCompleted -= new EventHandler(DuplexForm10DB_PDFCompleted);
            // `_ReportProxy` is replaced on the second pass, but each client keeps its own handler
            // and both replies still arrive.
            for (int i = 0; i < 2; i++)
            {
                IsLoading = true;
                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getForm10dbDatFilesAsync(lnAngleSelection, 0, RptLocation, "", ldEdDate, i == 0 ? "B" : "N", "");
                _ReportProxy.getForm10dbDatFilesCompleted += new EventHandler<getForm10dbDatFilesCompletedEventArgs>(_ReportProxy_getForm10dbDatFilesCompleted);
            }

        }

        /// <summary>
        /// Combines the two Form 10 DB dat file replies into slot 7 and marks it complete after the
        /// second one.
        /// </summary>
        void _ReportProxy_getForm10dbDatFilesCompleted(object sender, getForm10dbDatFilesCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // Only successful replies are counted. If one request fails, the count stops at 1
                // and slot 7 never becomes "Completed".
                Form10DBPDFCount++;
                // The first reply to arrive supplies the first file name, whichever operation type
                // it was for.
                if (Form10DBPDFCount == 1)
                    pdfStatuslist[7].FileName = e.Result.ZipName;
                // On the second reply the two zip names are joined with the "~!@#" separator, for
                // example "a.zip~!@#b.zip", and the slot is closed.
                if (Form10DBPDFCount == 2)
                {
                    pdfStatuslist[7].FileStatus = "Completed";
                    pdfStatuslist[7].FileName = pdfStatuslist[7].FileName + "~!@#" + e.Result.ZipName;
                }
                // Checked after every reply, but slot 7 counts as done only after the second.
                CheckPDFStaus = AllPdfSlotsDone();

                if (CheckPDFStaus)
                    CombineDatFiles();
            }
        }

        /// <summary>
        /// Form 10 DB version of the status batch handler. It matches rows by `DPId + ClientId`
        /// against `REFNO` rather than by account number.
        /// </summary>
        void _ReportProgressduplexformdb_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            Model.ReportStatusByre rsb = e.ReportStatusn;
            var Clientsstat = (List<ReportStatus>)Server.Deserialize(rsb.ClientDetails);
            foreach (var item in Clientsstat)
            {
                // Only ticked rows whose combined `DPId + ClientId` equals the reference take the
                // new status.
                mlistForm10DB.Where(X => X.DPId + X.ClientId == item.REFNO && X.IsSelectedRows).ToList().ForEach(Y => Y.Status = item.Status);
                DuplexForm10DB.StatusUpdate(mlistForm10DB, item.Status,"PDF File Generation Completed");
            }
            // Index 7 of `listreport` binds this batch to the Form 10 DB entry in `digital`.
            digital.UpdateData(Clientsstat, this.listreport[7].ReportCode);
        }

        /// <summary>
        /// Ends a PDF run request. Loading is cleared only once both client-list replies were
        /// counted, and errors go through `ErrorHandle`.
        /// </summary>
        void _ReportProgressduplexformdb_getSttcalculationPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (Form10DBCount == 2)
                IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }
        #endregion
        //Sebi MTF
        #region Sebi MTF
        private void SebiMTFInit(DateTime tdTran, DateTime tdFin, object MultiSelction)
        {
            // Stores the selection and dates in fields, fills the shared `_SebiMTF` parameter
            // object and requests the Sebi MTF client data. The same object is sent again later by
            // `DuplexSebiMTF_PDFCompleted`.
            dailymultidata = new object();
            dailymultidata = MultiSelction;
            dtTrans = tdTran;
            dtFin = tdFin;
            // All seven option flags are reset to 0 first, so options from a previous run do not
            // carry over.
            _SebiMTF.tnIncludefobalance = 0;

            _SebiMTF.tnIncludemarginaccount = 0;

            _SebiMTF.tnTransfermodeclearance = 0;

            _SebiMTF.tnClearbalance = 0;

            _SebiMTF.tnFundedstockatcost = 0;

            _SebiMTF.tnIgnoreelm = 0;

            _SebiMTF.tnUseAgreementnumber = 0;

            if (dailymultidata != null)
            {
                multiDailydata = (List<object>)dailymultidata;
                // Each ticked item whose `DisplayMember` matches an option label sets that flag to
                // 1. Labels that match no option have no effect.
                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    ComboBoxData value = multiDailydata[i] as ComboBoxData;

                    if (value.DisplayMember == "Include FO Balance")
                        _SebiMTF.tnIncludefobalance = 1;
                    if (value.DisplayMember == "Include Margin A/c")
                        _SebiMTF.tnIncludemarginaccount = 1;
                    if (value.DisplayMember == "Transfer Mode Clearance")
                        _SebiMTF.tnTransfermodeclearance = 1;
                    if (value.DisplayMember == "Clear Balance")
                        _SebiMTF.tnClearbalance = 1;
                    if (value.DisplayMember == "Funded Stock at Cost")
                        _SebiMTF.tnFundedstockatcost = 1;
                    if (value.DisplayMember == "Ignore ELM")
                        _SebiMTF.tnIgnoreelm = 1;
                    if (value.DisplayMember == "Use Agreement Number")
                        _SebiMTF.tnUseAgreementnumber = 1;
                }
            }

            // These parameters are fixed for Sebi MTF. The client-range filters are cleared so
            // every client is covered.
            _SebiMTF.tnProductcode = 2;
            _SebiMTF.tcProducttype = "";
            _SebiMTF.tcProductfilter = "SEBI MTF";
            _SebiMTF.tdStartdate =tdTran;
            _SebiMTF.tdEnddate = tdFin;
            _SebiMTF.tcClientFilter = _SebiMTF.tcStartclientcode = _SebiMTF.tcEndclientcode = _SebiMTF.tcStartclientname = _SebiMTF.tcEndclientname = string.Empty;
            _SebiMTF.tnManualvalfactor = _SebiMTF.tnRiskpercentage = 0;
            // The pay-in, pay-out, funded stock and square-off dates come from the date pickers on
            // the control. They are not taken from the method's arguments.
            _SebiMTF.tdFoPayindate = dtmrktrt.DateTime;
            _SebiMTF.tnAngleselection = 1;
            _SebiMTF.tdFopayoutdate = dtvarinitialdate.DateTime;
            _SebiMTF.OptionTyp = "brVyajBadlaS2680";
            _SebiMTF.tcFirmFilter = CurrentCompany.Firmnumber;
            _SebiMTF.tdFundedstockdate = dtFundDt.DateTime;
            _SebiMTF.tdSqoffdate = dtSqOffDt.DateTime;
            _SebiMTFReportDataProxy = ServiceFactory.CreateMyReportsClient();
            _SebiMTFReportDataProxy.getDosClientTurnplusbrokCompleted += new EventHandler<getDosClientTurnplusbrokCompletedEventArgs>(ReportDataProxy_getDosClientTurnplusbrokCompleted);
            IsLoading = true;
            // The option type string is sent both inside `_SebiMTF` and as the last argument,
            // together with the report name "SEBIMTF".
            _SebiMTFReportDataProxy.getDosClientTurnplusbrokAsync(_SebiMTF, "SEBIMTF", 1, 4, "brVyajBadlaS2680");
        }

        /// <summary>
        /// Handles the Sebi MTF data reply. It mirrors the Initial Margin flow, but here an empty
        /// list shows a "No Data" message tied to the selection grid.
        /// </summary>
        void ReportDataProxy_getDosClientTurnplusbrokCompleted(object sender, getDosClientTurnplusbrokCompletedEventArgs e)
        {
            // On error `lst` is null. `ErrorHandle` is evaluated first in the condition, so
            // `lst[0]` is read only when there is no error.
            List<clsZipFile> lst = e.Error == null ? e.Result : null;
            // The list starts empty and is then replaced through the `out` parameter of `Execute`.
            _SebiMTFexportlist = new List<EmailLogGrid>();
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(lst[0], out _SebiMTFexportlist))
            {
                // An empty output type counts as no data, just as in the Initial Margin handler.
                if (string.IsNullOrEmpty(e.p_OutputType))
                {
                    MessageHelper.Show("No Data Found", "No Data");

                }
                else
                {
                    if (_SebiMTFexportlist != null && _SebiMTFexportlist.Count > 0)
                    {
                        if (!ContainsTab("Sebi MTF Details"))
                            AddTabItem(DuplexSebiMTF, "Sebi MTF Details");
                        DuplexSebiMTF.IntializeGrid(_SebiMTFexportlist);
                        DuplexSebiMTF.IntializeValue();
                        DuplexSebiMTF.myFlipper.StartTimer();

                        digital.AddReportsData(_SebiMTFexportlist, listreport[6].ReportCode, listreport[6].ReportName);
                        _SebiMTFProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                        _SebiMTFProgressServiceClient.getSebiMtfCompleted += new EventHandler<getSebiMtfCompletedEventArgs>(_SebiMTFProgressServiceClient_getSebiMtfCompleted);
                        _SebiMTFProgressServiceClient.getSebiMtfAsync(e.p_OutputType, dtTrans, dtFin, dtmrktrt.DateTime, "SEBI MTF", false, "");

                        ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        DuplexSebiMTF.PDFCompleted += new EventHandler(DuplexSebiMTF_PDFCompleted);
                        // Loading is set again after the PDF run starts and stays on until
                        // `_SebiMTFProgressServiceClient_getSebiMtfCompleted` clears it.
                        IsLoading = true;

                    }
                    else
                    {
                        // Reached when the service returned an output type but no rows.
                        MessageHelper.Show("No Data Found", "No Data", gridselection);
                    }
                }
                }
            }

        /// <summary>
        /// Detaches itself and clears loading once the Sebi MTF PDF request returns. Errors are
        /// only passed to `ErrorHandle`.
        /// </summary>
        void _SebiMTFProgressServiceClient_getSebiMtfCompleted(object sender, getSebiMtfCompletedEventArgs e)
        {
            _SebiMTFProgressServiceClient.getSebiMtfCompleted -= new EventHandler<getSebiMtfCompletedEventArgs>(_SebiMTFProgressServiceClient_getSebiMtfCompleted);
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
               
            }
        }

        /// <summary>
        /// After the Sebi MTF PDFs are done, it reuses the parameter object from `SebiMTFInit` to
        /// request the dat files, so that method must have run first.
        /// </summary>
        private void DuplexSebiMTF_PDFCompleted(object sender, EventArgs e)
        {
            DuplexSebiMTF.PDFCompleted -= new EventHandler(DuplexSebiMTF_PDFCompleted);
            IsLoading = true;
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            // The report location is written into the shared parameter object just before the
            // request, so the dat files use the current location.
            _SebiMTF.cFiletyp = RptLocation;
            _ReportDataProxy.SebiMTFDatFilesCompleted += new EventHandler<SebiMTFDatFilesCompletedEventArgs>(_ReportDataProxy_SebiMTFDatFilesCompleted);
            _ReportDataProxy.SebiMTFDatFilesAsync(_SebiMTF);
        }

        /// <summary>
        /// Records the Sebi MTF dat file result in slot 6 and merges all dat files if every slot is
        /// done.
        /// </summary>
        private void _ReportDataProxy_SebiMTFDatFilesCompleted(object sender, SebiMTFDatFilesCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportDataProxy.SebiMTFDatFilesCompleted -= new EventHandler<SebiMTFDatFilesCompletedEventArgs>(_ReportDataProxy_SebiMTFDatFilesCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // As with slot 4, only a successful reply marks the slot complete.
                pdfStatuslist[6].FileStatus = "Completed";
                pdfStatuslist[6].FileName = e.Result.ZipName;
                CheckPDFStaus = AllPdfSlotsDone();

                if (CheckPDFStaus)
                    CombineDatFiles();

            }
           
        }
        #endregion

        /// <summary>
        /// Checks every visible row of the selection grid and returns false at the first ticked
        /// report that lacks a date its report code needs. Unticked rows and other codes pass.
        /// </summary>
        private bool myvalidation()
        {
            // Rows are read by visible index, so filtered-out rows are never checked.
            for (int i = 0; i < gridselection.VisibleRowCount; i++)
            {
                var row = gridselection.GetRow(i) as Reportdetails;
                // Each row is focused as it is checked, so on failure the offending row stays
                // focused while the message is shown.
                viewselection.FocusedRowHandle = i;
                // `GetRow` is cast with `as`, so each visible row is expected to be a
                // `Reportdetails`.
                if (row.CheckSelctn)
                {
                    // RPT-000004 needs both financial dates. With only the start date set, the
                    // message points to the `Endfinancial` column.
                    if ((row.ReportCode == "RPT-000004") && (!row.Strtfinancial.HasValue || !row.Endfinancial.HasValue))
                    {
                        if (row.Strtfinancial.HasValue == false)
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Strtfinancial"]);
                        else
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Endfinancial"]);

                        return false;
                    }

                    // RPT-000005, -000006, -000014 and -009999 each need only the transaction
                    // date.
                    if ((row.ReportCode == "RPT-000005") && (!row.Transdt.HasValue))
                    {
                        MessageHelper.Show("Select Transaction Date", "Validation Problem", gridselection, gridselection.Columns["Transdt"]);
                        return false;
                    }

                    if ((row.ReportCode == "RPT-000006") && (!row.Transdt.HasValue))
                    {
                        MessageHelper.Show("Select Transaction Date", "Validation Problem", gridselection, gridselection.Columns["Transdt"]);
                        return false;
                    }

                    if ((row.ReportCode == "RPT-000008") && (!row.Strtfinancial.HasValue || !row.Endfinancial.HasValue))
                    {
                        if (row.Strtfinancial.HasValue == false)
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Strtfinancial"]);
                        else
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Endfinancial"]);
                        return false;
                    }

                    if ((row.ReportCode == "RPT-000014") && (!row.Transdt.HasValue))
                    {
                        MessageHelper.Show("Select Transaction Date", "Validation Problem", gridselection, gridselection.Columns["Transdt"]);
                        return false;
                    }

                    // RPT-000027 needs a transaction date and a start financial date. When both
                    // are missing, the message points to `Strtfinancial` first.
                    if ((row.ReportCode == "RPT-000027") && (!row.Transdt.HasValue || !row.Strtfinancial.HasValue))
                    {
                        // The message names the first missing field, checking the financial date
                        // before the transaction date.
                        if (row.Strtfinancial.HasValue == false)
                            MessageHelper.Show("Select Financial Date", "Validation Problem", gridselection, gridselection.Columns["Strtfinancial"]);
                        else
                            MessageHelper.Show("Select Transaction Date", "Validation Problem", gridselection, gridselection.Columns["Transdt"]);
                        return false;
                    }

                    if ((row.ReportCode == "RPT-000022") && (!row.Strtfinancial.HasValue || !row.Endfinancial.HasValue))
                    {
                        if (row.Strtfinancial.HasValue == false)
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Strtfinancial"]);
                        else
                            MessageHelper.Show("Select Start/End Financial Date", "Validation Problem", gridselection, gridselection.Columns["Endfinancial"]);

                        return false;
                    }

                    // Codes checked earlier return first, so only the first problem found is
                    // reported.
                    if ((row.ReportCode == "RPT-009999") && (!row.Transdt.HasValue))
                    {
                        MessageHelper.Show("Select Transaction Date", "Validation Problem", gridselection, gridselection.Columns["Transdt"]);
                        return false;
                    }
                }
            }
            // Also returned for an empty grid or when no row is ticked.
            return true;
        }
    }
}
