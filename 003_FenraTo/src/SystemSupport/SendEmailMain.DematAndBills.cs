/*
 * Drives four per-client report mailings from one partial control: demat and financial statement,
 * client bill, demat holdings and initial margin statement. Each flow follows the same path. A
 * reply handler decompresses the service result into EmailLogGrid rows and keeps them in a
 * property. When OptionType is "Email" it adds the grid tab once, then fills the grid and starts
 * server-side PDF generation on a duplex progress client. When the grid control raises
 * PDFCompleted, the handler unhooks itself and calls getRptBody (Email) or SendFTP (anything
 * else). A Mail*Method later sends one email per row whose client code is in listClients and whose
 * CSENDSTATUS is "Success".
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.ReportDataProxy;
using System.Data;
using System.ServiceModel;
using System.Globalization;
using System.Security.Cryptography;
using Model;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.QueryDataProxy;
namespace FenraTo.SystemSupport
{
    /// <summary>
    /// Interaction logic for SendEmailMain.xaml
    /// </summary>
    public partial class SendEmailMain : BaseControl
    {
        #region FinancialandDematholding
        /// <summary>
        /// Handles the demat and financial statement row list. Nothing happens unless the reply has
        /// no error and decompresses into rows. Dematlist must be set here before
        /// MailDematFinMethod runs, because that method reads it without a null check. PDFCompleted
        /// is subscribed on every successful reply, and DuplexDematfinancial_PDFCompleted removes
        /// one subscription each time it fires.
        /// </summary>
        private void loWebSrv_getClientEmailInformationCompleted(object sender, FenraTo.MainReportProxy.getClientEmailInformationCompletedEventArgs e)
        {

            List<EmailLogGrid> lstDestructuredData;
            IsLoading = false;
            // The && short-circuits, so Execute is only tried when ErrorHandle reports no error,
            // and lstDestructuredData is only read inside the block where Execute succeeded.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out lstDestructuredData, false, "", ""))
            {
                Dematlist = lstDestructuredData;
                // The tab is added only in Email mode, and ContainsTab checks the header so a
                // repeated run does not add a second tab; FTP runs still fill the grid below.
                if (OptionType == "Email")
                {
                    if (!ContainsTab("Demat and Financial Statement"))
                        AddTabItem(DuplexDematfinancial, "Demat and Financial Statement");
                    DuplexDematfinancial.myFlipper.StartTimer();
                }
                DuplexDematfinancial.IntializeGrid(lstDestructuredData);
                DuplexDematfinancial.IntializeValue();
                DuplexDematfinancial.PDFCompleted += DuplexDematfinancial_PDFCompleted;
                // Each reply creates a new duplex client and stores it in the shared field,
                // replacing whatever client an earlier run left there.
                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();

                _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted += proxy_GetFinanceDematReportPDFCompleted;
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFAsync(objFinFilterCriteria, objFinancialGridFilter);
                // Removing before adding keeps a single copy of this instance's
                // proxy_PdfGeneratedCountReceived on the static ServiceFactory event, even when
                // several report flows on this control run one after another.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
            }
        }
        /// <summary>
        /// Walks Dematlist and queues one asynchronous send per qualifying row; rows with an
        /// unknown client code or a status other than "Success" are skipped without notice. The
        /// message argument becomes the body of every email in this batch.
        /// </summary>
        private void MailDematFinMethod(string message)
        {
            for (int i = 0; i < Dematlist.Count; i++)
            {
                // Client codes are compared as strings via ToString, so a code in listClients
                // matches CLIENTCODE only when the text is identical, including case and padding.
                if (listClients.Any(a => (a.cClientCode.ToString() == Dematlist[i].CLIENTCODE)) && Dematlist[i].CSENDSTATUS == "Success")
                {
                    // The Any test above guarantees a match, so IndexOf never returns -1 here; if
                    // listClients holds the same code twice, the first entry's addresses are used.
                    int index = listClients.IndexOf(listClients.FirstOrDefault(a => (a.cClientCode.ToString() == Dematlist[i].CLIENTCODE)));
                    EmailParameter loEmlprm = new EmailParameter();
                    // Blank or whitespace-only addresses are passed as null rather than as empty
                    // strings.
                    loEmlprm.ToAddress = !string.IsNullOrWhiteSpace(listClients[index].Email) ? listClients[index].Email : null;
                    loEmlprm.CcAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailCC) ? listClients[index].EmailCC : null;
                    loEmlprm.BccAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailBCC) ? listClients[index].EmailBCC : null;

                    loEmlprm.AttachmentPath = Dematlist[i].FILELOCATION;
                    loEmlprm.Subject = string.Format("Demat and Financial Statement for Client : {0} ", listClients[index].cClientCode);
                    loEmlprm.Message = message;
                   
                    // DematFinCount is reset to zero for every qualifying row, not once per loop.
                    DematFinCount = 0;
                    loEmlprm.ClientCode = listClients[index].cClientCode;
                    loEmlprm.ReportCode = "RPT-000022";
                    loEmlprm.TransactionDate = dttrasdate.DateTime;
                    IsLoading = true;
                    // Each row gets its own data client and its own SendEmailCompleted
                    // subscription. The user state tells the shared completion handler which
                    // report and client a reply belongs to, e.g. client 1001 gives
                    // "DematFinCall~1001".
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                    _proxyQueryData.SendEmailAsync(loEmlprm, string.Format("DematFinCall~{0}", listClients[index].cClientCode));

                }

            }


        }

        /// <summary>
        /// Runs once the demat-financial grid control reports its PDFs are done. Unsubscribing
        /// first means a later run's += does not leave this handler attached twice. Email mode
        /// passes report code RPT-000022 with the tag "DematFinRptCall" to getRptBody; any other
        /// mode sends through FTP with the tag "FTPDematFin".
        /// </summary>
        private void DuplexDematfinancial_PDFCompleted(object sender, EventArgs e)
        {
            DuplexDematfinancial.PDFCompleted -= new EventHandler(DuplexDematfinancial_PDFCompleted);
            if (OptionType == "Email")
                getRptBody("RPT-000022", "DematFinRptCall");
            else
            {
                SendFTP("FTPDematFin");
            }
        }

        /// <summary>
        /// Only clears the loading flag and routes any error to ErrorHandle; the next step of the
        /// flow comes from the grid control's PDFCompleted, not from this callback.
        /// </summary>
        void proxy_GetFinanceDematReportPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error, "", null);
        }


        #endregion

        #region ClientBillExport
        /// <summary>
        /// Rows from the last client bill export reply; MailBillMethod iterates this list.
        /// </summary>
        List<EmailLogGrid> ClientBillexportlist { get; set; }
        /// <summary>
        /// Stops with a message when no settlement rows were passed in. Otherwise it builds the
        /// bill filter strings for each bill kind from the prepared exchange selection, sets the
        /// transaction and financial-year-end dates, and requests the export list for clients whose
        /// cStatus is "Y".
        /// </summary>
        void ClientBill()
        {
            if (lstStlemntMstrpass.Count == 0)
            {
                MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
                return;
            }
            // prepareexch must run first, because every PrepareExchangeOption call below reads the
            // exch value it sets.
            prepareexch();
            objClientBillFilterCriteria.DrCashString = PrepareExchangeOption("Dbill", exch);
            objClientBillFilterCriteria.FoDString = PrepareExchangeOption("Fodbill", exch);
            objClientBillFilterCriteria.CrCashString = PrepareExchangeOption("Cbill", exch);
            objClientBillFilterCriteria.FoCString = PrepareExchangeOption("Focbill", exch);
            objClientBillFilterCriteria.BillFilterString = PrepareExchangeOption("Billsum", exch);

            objClientBillFilterCriteria.TransactionDate = dttrasdate.DateTime;
            // FinEnddate must be day/month/four-digit-year with slashes; any other layout makes
            // ParseExact throw FormatException, and the request is never sent.
            objClientBillFilterCriteria.FinEndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            _ReportData = ServiceFactory.CreateMyReportsClient();
            _ReportData.getClientBillExportListCompleted += _ReportData_getClientBillExportListCompleted;
            IsLoading = true;
            DateTime dtCurrent = dttrasdate.DateTime;
            int orgid = -1;
            // Codes are joined without quotes, e.g. A1 and B2 give "A1,B2". The same field is
            // later copied into tcClientfilter for the PDF request.
            clientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
            _ReportData.getClientBillExportListAsync(1, "", 1, "", tnStartsettlement, tnEndSettlement, 0, 1, "", objClientBillFilterCriteria.BillFilterString, "", "", "", "", "", 0, clientcode, false, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, 1, dtCurrent, dtCurrent, objClientBillFilterCriteria.ClientSelection, objClientBillFilterCriteria, "MainReport513", orgid, null);

        }
        /// <summary>
        /// Copies the reply rows into a new list, shows them in the Client Bill grid, and starts
        /// bill PDF generation. The XML file name and download location taken from this reply are
        /// passed straight into the PDF request.
        /// </summary>
        void _ReportData_getClientBillExportListCompleted(object sender, getClientBillExportListCompletedEventArgs e)
        {
            IsLoading = false;
            List<EmailLogGrid> loDestructuredData;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out loDestructuredData, false, "", ""))
            {

                List<EmailLogGrid> lstEmailLogGrid = new List<EmailLogGrid>();
                // A new list holding the same row objects, so later changes to the rows are seen
                // through both lists.
                loDestructuredData.ForEach(ExportClientsCode => { lstEmailLogGrid.Add(ExportClientsCode); });
                // clientcode was set by ClientBill before the request; if another run changed it
                // in between, the PDF request uses the newer list.
                objClientBillFilterCriteria.tcClientfilter = clientcode;
                ClientBillexportlist = lstEmailLogGrid;
                if (OptionType == "Email")
                {
                    if (!ContainsTab("Client Bill"))
                        AddTabItem(ClientBillExport, "Client Bill");
                    ClientBillExport.myFlipper.StartTimer();
                }
                ClientBillExport.IntializeGrid(lstEmailLogGrid);
                ClientBillExport.IntializeValue();

                _ReportProgressClientbill = ServiceFactory.CreateReportProgressServiceClient();

                _ReportProgressClientbill.GenerateClientBillPDFCompleted += _ReportProgressClientbill_GenerateClientBillPDFCompleted;
                _ReportProgressClientbill.GenerateClientBillPDFAsync(1, "", 1, "", tnStartsettlement, tnEndSettlement, 0, 1, 0, objClientBillFilterCriteria.tcClientfilter, "", "", "", false, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, objClientBillFilterCriteria.BillFilterString, "", 1, objClientBillFilterCriteria, e.tcXMLFileName.ToString(), _listGetClientBillEntity, e.DownloadLoc, "", "", "", "", "");

                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // Subscribed after the PDF request starts; ClientBillExport_PDFCompleted removes
                // it when it fires.
                ClientBillExport.PDFCompleted += ClientBillExport_PDFCompleted;
            }
        }

        /// <summary>
        /// Same per-row sending as MailDematFinMethod but for ClientBillexportlist, with Category
        /// "Bill", report code RPT-000006, a reset of BillCount on each qualifying row, and user
        /// state "BillCall~&lt;code&gt;".
        /// </summary>
        private void MailBillMethod(string message)
        {
            for (int i = 0; i < ClientBillexportlist.Count; i++)
            {
                if (listClients.Any(a => (a.cClientCode.ToString() == ClientBillexportlist[i].CLIENTCODE)) && ClientBillexportlist[i].CSENDSTATUS == "Success")
                {
                    int index = listClients.IndexOf(listClients.FirstOrDefault(a => (a.cClientCode.ToString() == ClientBillexportlist[i].CLIENTCODE)));
                    EmailParameter loEmlprm = new EmailParameter();
                    loEmlprm.ToAddress = !string.IsNullOrWhiteSpace(listClients[index].Email) ? listClients[index].Email : null;
                    loEmlprm.CcAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailCC) ? listClients[index].EmailCC : null;
                    loEmlprm.BccAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailBCC) ? listClients[index].EmailBCC : null;

                    loEmlprm.AttachmentPath = ClientBillexportlist[i].FILELOCATION;
                    loEmlprm.Subject = string.Format("Client Bill Note for Client : {0} ", listClients[index].cClientCode);
                    loEmlprm.Message = message;
                    BillCount = 0;
                    loEmlprm.ClientCode = listClients[index].cClientCode;
                    loEmlprm.Category = "Bill";
                    loEmlprm.ReportCode = "RPT-000006";
                    loEmlprm.TransactionDate = dttrasdate.DateTime;
                    IsLoading = true;
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                    _proxyQueryData.SendEmailAsync(loEmlprm, string.Format("BillCall~{0}", listClients[index].cClientCode));

                }

            }
        }
        /// <summary>
        /// Unhooks itself, then Email mode calls getRptBody with RPT-000006 and the tag
        /// "BillRptCall"; other modes call SendFTP with "FTPBill".
        /// </summary>
        void ClientBillExport_PDFCompleted(object sender, EventArgs e)
        {
            ClientBillExport.PDFCompleted -= ClientBillExport_PDFCompleted;
            if (OptionType == "Email")

                getRptBody("RPT-000006", "BillRptCall");
            else
            {
                SendFTP("FTPBill");
            }
        }


        /// <summary>
        /// Only clears the loading flag and reports any error; the bill flow continues from
        /// ClientBillExport_PDFCompleted.
        /// </summary>
        void _ReportProgressClientbill_GenerateClientBillPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error, "", null);
        }



        #endregion

        #region DematHoldings
        /// <summary>
        /// Rows from the demat holdings export reply; MailDematHlgsMethod iterates this list.
        /// </summary>
        List<EmailLogGrid> mlistDematHoldings { get; set; }

        /// <summary>
        /// Takes the date range from param and requests the demat export for active clients. Unlike
        /// the bill and margin flows, it does not check settlement rows first.
        /// </summary>
        void DematHodings()
        {
            StringBuilder sb = new StringBuilder();
            fromdt = param.StrFindate;
            todt = param.EndFindate;

            dematclientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
            // Turns the joined list into quoted values, e.g. A1,B2 becomes 'A1','B2'; with no
            // active clients the result is ''.
            dematclientcode = "'" + dematclientcode.Replace(",", "','") + "'";
            // Contractclientcode keeps the unquoted form of the same list and is not passed to the
            // request below.
            Contractclientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));

            _ReportProxy = ServiceFactory.CreateMyReportsClient();
            _ReportProxy.getExportdematCompleted += _ReportProxy_getExportdematCompleted;
            _ReportProxy.getExportdematAsync("Both", fromdt, todt, 1, 0, "", 1, 4, 1, "CLDECONF", "", "", "", "", dematclientcode, 1, 0, 1, 0, 1, 0, true);
            IsLoading = true;
        }

        /// <summary>
        /// The reply decompresses into containers, and the rows are read from the first container's
        /// ListItem, so an empty container list throws at index 0.
        /// </summary>
        private void _ReportProxy_getExportdematCompleted(object sender, getExportdematCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> loDestructuredData = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute(e.Result, out loDestructuredData, true, "", ""))
            {
                mlistDematHoldings = DeCompressor.Execute<List<EmailLogGrid>>(loDestructuredData[0].ListItem, "");
                if (OptionType == "Email")
                {

                    if (!ContainsTab("Demat Holdings"))
                        AddTabItem(DematHoldingsExport, "Demat Holdings");
                    DematHoldingsExport.myFlipper.StartTimer();
                }
                DematHoldingsExport.IntializeGrid(mlistDematHoldings);
                DematHoldingsExport.IntializeValue();

                _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                _loReportProgressServiceClient.getWindowRptdemattransCompleted += _loReportProgressServiceClient_getWindowRptdemattransCompleted;

                // Reads three entries of p_OutputType, so the reply must carry at least three or
                // an IndexOutOfRangeException is raised.
                _loReportProgressServiceClient.getWindowRptdemattransAsync("All", fromdt, todt, 1, e.p_OutputType[0], e.p_OutputType[1], e.p_OutputType[2], true);
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                DematHoldingsExport.PDFCompleted += new EventHandler(DematHoldingsExport_PDFCompleted);
            }
        }


        /// <summary>
        /// Same per-row sending as the other mail methods but over mlistDematHoldings, with
        /// Category "Demat", report code RPT-000008, a reset of DematCount on each row, and user
        /// state "DematCall~&lt;code&gt;".
        /// </summary>
        private void MailDematHlgsMethod(string message)
        {
            for (int i = 0; i < mlistDematHoldings.Count; i++)
            {
                if (listClients.Any(a => (a.cClientCode.ToString() == mlistDematHoldings[i].CLIENTCODE)) && mlistDematHoldings[i].CSENDSTATUS == "Success")
                {
                    int index = listClients.IndexOf(listClients.FirstOrDefault(a => (a.cClientCode.ToString() == mlistDematHoldings[i].CLIENTCODE)));
                    EmailParameter loEmlprm = new EmailParameter();
                    loEmlprm.ToAddress = !string.IsNullOrWhiteSpace(listClients[index].Email) ? listClients[index].Email : null;
                    loEmlprm.CcAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailCC) ? listClients[index].EmailCC : null;
                    loEmlprm.BccAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailBCC) ? listClients[index].EmailBCC : null;

                    loEmlprm.AttachmentPath = mlistDematHoldings[i].FILELOCATION;
                    loEmlprm.Subject = string.Format("Demat Holdings for Client : {0} ", listClients[index].cClientCode);
                    loEmlprm.Message = message;
                    DematCount = 0;
                    loEmlprm.ClientCode = listClients[index].cClientCode;
                    loEmlprm.Category = "Demat";
                    loEmlprm.ReportCode = "RPT-000008";
                    loEmlprm.TransactionDate = dttrasdate.DateTime;
                    IsLoading = true;
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                    _proxyQueryData.SendEmailAsync(loEmlprm, string.Format("DematCall~{0}", listClients[index].cClientCode));
                }
            }
        }

        /// <summary>
        /// Unhooks itself, then Email mode calls getRptBody with RPT-000008 and the tag
        /// "DematHlgsRptCall"; other modes call SendFTP with "FTPDematHlgs".
        /// </summary>
        private void DematHoldingsExport_PDFCompleted(object sender, EventArgs e)
        {
            DematHoldingsExport.PDFCompleted -= DematHoldingsExport_PDFCompleted;
            if (OptionType == "Email")
                getRptBody("RPT-000008", "DematHlgsRptCall");
            else
            {
                SendFTP("FTPDematHlgs");
            }
        }

        /// <summary>
        /// Only clears the loading flag and checks for an error; the flow continues from
        /// DematHoldingsExport_PDFCompleted.
        /// </summary>
        private void _loReportProgressServiceClient_getWindowRptdemattransCompleted(object sender, ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null))
            {
            }
        }
        #endregion


        #region InitialMarginStatment
        /// <summary>
        /// Rows from the initial margin reply; MailInitialMagrnMethod iterates this list.
        /// </summary>
        List<EmailLogGrid> InitialMrginexportlist { get; set; }

        /// <summary>
        /// Fills tcInitialMarginParam from the exchange selection, checkboxes and active clients,
        /// then requests the initial margin data. Like ClientBill, it stops with a message when no
        /// settlement rows exist.
        /// </summary>
        private void InitialMarginStatmnt()
        {
            if (lstStlemntMstrpass.Count == 0)
            {
                MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
                return;
            }
            prepareexch();
            tcInitialMarginParam.tcFosettlementfilter = PrepareExchangeOption("FOSAUDA", exch);
            tcInitialMarginParam.tcCashsettlementfilter = PrepareExchangeOption("SAUDA", exch);
            tcInitialMarginParam.tcFoBillchargesfilter = PrepareExchangeOption("BILLCHARGES", exch);
            tcInitialMarginParam.tcFodbillsettlementfilter = PrepareExchangeOption("Fodbill", exch);
            tcInitialMarginParam.tcFocbillsettlementfilter = PrepareExchangeOption("Focbill", exch);
            tcInitialMarginParam.tdTransactiondate = param.dttransdate;
            // Only settlement rows with NSelect set contribute exchange codes, e.g. NSE and BSE
            // selected gives "NSE,BSE".
            tcInitialMarginParam.tcExchangecode = string.Join(",", lstStlemntMstrpass.Where(x => x.NSelect).Select(y => y.EXCHCODE));
            tcInitialMarginParam.tnAngleselection = 1;
            tcInitialMarginParam.tlGlobalos = true;
            tcInitialMarginParam.tcBackend = "Oracle";
            Contractclientcode = string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode));
            tcInitialMarginParam.tcClientfilter = Contractclientcode;
            // The chained assignment clears every listed text filter to string.Empty; UDSSelect is
            // cleared here and then overwritten below.
            tcInitialMarginParam.tcGlobalclientfilter = tcInitialMarginParam.tcEndclientcode = tcInitialMarginParam.tcStartclientcode = tcInitialMarginParam.tcEndclientname = tcInitialMarginParam.tcStartclientname = tcInitialMarginParam.tcProductfilter = tcInitialMarginParam.tcSubstring = tcInitialMarginParam.tcMainstring = tcInitialMarginParam.tcNotionalfilter = tcInitialMarginParam.tcFoTransactiontype = tcInitialMarginParam.tcCashTransactiontype = tcInitialMarginParam.tcFohavingfilter = tcInitialMarginParam.tcCashhavingfilter = tcInitialMarginParam.tcScripfilter = tcInitialMarginParam.UDSSelect = string.Empty;
            tcInitialMarginParam.tnMarkethistory = 0;
            // An unchecked or null checkbox gives 0, and a checked one gives 1.
            tcInitialMarginParam.tnOnlyliquid = chkIgnIlliqddate.IsChecked.GetValueOrDefault() && chkIgnIlliqddate.IsChecked.HasValue ? 1 : 0;
            tcInitialMarginParam.tnOnlyApproved = chkOnlyApprovedScrip.IsChecked.GetValueOrDefault() && chkOnlyApprovedScrip.IsChecked.HasValue ? 1 : 0;
            tcInitialMarginParam.tdIlliquiddate = param.Illiquiddate;
            // Both market and previous dates take the same current local time.
            tcInitialMarginParam.tdPreviousdate = tcInitialMarginParam.tdMarketdate = DateTime.Now;
            // Active client codes in quoted form, e.g. A1,B2 gives 'A1','B2'.
            tcInitialMarginParam.UDSSelect = string.Format("'{0}'", string.Join(",", listClients.Where(x => x.cStatus == "Y").Select(y => y.cClientCode)).Replace(",", "','"));

            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            _ReportDataProxy.getDosInitialmarginCompleted += _ReportDataProxy_getDosInitialmarginCompleted;
            IsLoading = true;
            _ReportDataProxy.getDosInitialmarginAsync(tcInitialMarginParam, "INTIMAR", 1, 4, "", null);
        }

        /// <summary>
        /// Unhooks itself on entry, so each request gets exactly one handling. It requires a
        /// non-null result and decompresses the rows from the first container. An empty
        /// p_OutputType shows "No Data Found" and stops. With an output type but no rows it does
        /// nothing, and only a non-empty list continues to the grid and PDF generation.
        /// </summary>
        private void _ReportDataProxy_getDosInitialmarginCompleted(object sender, ReportDataProxy.getDosInitialmarginCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportDataProxy.getDosInitialmarginCompleted -= _ReportDataProxy_getDosInitialmarginCompleted;
            List<ListContainer> loDestructuredData = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null) && e.Result != null && DeCompressor.Execute(e.Result, out loDestructuredData, true, "", ""))
            {
                InitialMrginexportlist = DeCompressor.Execute<List<EmailLogGrid>>(loDestructuredData[0].ListItem, "");
                if (string.IsNullOrEmpty(e.p_OutputType))
                {
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }
                else if (InitialMrginexportlist != null && InitialMrginexportlist.Count > 0)
                {
                    if (OptionType == "Email")
                    {
                        if (!ContainsTab("Initial Margin Statement"))
                            AddTabItem(DuplexInitialMrgin, "Initial Margin Statement");
                        DuplexInitialMrgin.myFlipper.StartTimer();
                    }
                    DuplexInitialMrgin.IntializeGrid(InitialMrginexportlist);
                    DuplexInitialMrgin.IntializeValue();
                    _InitialloReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                    _InitialloReportProgressServiceClient.getWinInitialmarginCompleted += _InitialloReportProgressServiceClient_getWinInitialmarginCompleted;
                    // The transaction date is sent as text in dd/MM/yyyy form, taking only the
                    // date part.
                    _InitialloReportProgressServiceClient.getWinInitialmarginAsync(e.p_OutputType, param.dttransdate.Date.ToString("dd/MM/yyyy"));
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    DuplexInitialMrgin.PDFCompleted += new EventHandler(DuplexInitialMrgin_PDFCompleted);
                }

            }
        }

        /// <summary>
        /// Same per-row sending as the other mail methods but over InitialMrginexportlist, with
        /// Category "INITMAR", report code RPT-000014, a reset of InitialCount on each row, and
        /// user state "InitialCall~&lt;code&gt;".
        /// </summary>
        private void MailInitialMagrnMethod(string message)
        {
            for (int i = 0; i < InitialMrginexportlist.Count; i++)
            {
                if (listClients.Any(a => (a.cClientCode.ToString() == InitialMrginexportlist[i].CLIENTCODE)) && InitialMrginexportlist[i].CSENDSTATUS == "Success")
                {
                    int index = listClients.IndexOf(listClients.FirstOrDefault(a => (a.cClientCode.ToString() == InitialMrginexportlist[i].CLIENTCODE)));
                    EmailParameter loEmlprm = new EmailParameter();
                    loEmlprm.ToAddress = !string.IsNullOrWhiteSpace(listClients[index].Email) ? listClients[index].Email : null;
                    loEmlprm.CcAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailCC) ? listClients[index].EmailCC : null;
                    loEmlprm.BccAddress = !string.IsNullOrWhiteSpace(listClients[index].EmailBCC) ? listClients[index].EmailBCC : null;

                    loEmlprm.AttachmentPath = InitialMrginexportlist[i].FILELOCATION;
                    loEmlprm.Subject = string.Format("Initial Margin Statement for Client : {0} ", listClients[index].cClientCode);
                    loEmlprm.Message = message;
                    InitialCount = 0;
                    loEmlprm.ClientCode = listClients[index].cClientCode;
                    loEmlprm.Category = "INITMAR";
                    loEmlprm.ReportCode = "RPT-000014";
                    loEmlprm.TransactionDate = dttrasdate.DateTime;
                    IsLoading = true;
                    _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
                    _proxyQueryData.SendEmailCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_proxyQueryData_SendEmailCompleted);
                    _proxyQueryData.SendEmailAsync(loEmlprm, string.Format("InitialCall~{0}", listClients[index].cClientCode));

                }

            }
        }







        #endregion



    }
}
