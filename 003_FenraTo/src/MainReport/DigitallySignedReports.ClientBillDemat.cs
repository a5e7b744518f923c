/*
 * Drives several report batches on the digitally signed reports screen through one asynchronous
 * pipeline: client bills, demat holdings, the financial statement's final step and the start of
 * the initial margin statement. The client bill and demat holdings flows turn user selections into
 * filter values, fetch the client rows, show them in their own tab, register them with digital
 * under a fixed listreport index and ask a progress service to generate PDFs. Per-client progress
 * pushed through ServiceFactory.PdfGeneratedCountReceived updates grid statuses. When a grid
 * raises PDFCompleted, its .dat files are requested, and that reply marks a fixed pdfStatuslist
 * slot (2 client bill, 3 demat holdings, 5 financial). Once AllPdfSlotsDone reports all slots
 * finished, CombineDatFiles merges the output.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using AppControls;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using Serialization;
using Microsoft.VisualBasic.FileIO;
using System.Collections.Generic;
using Microsoft.Win32;
using System.IO;
using AppControls;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraPrinting;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System.Security;
using Path = System.IO.Path;
using FenraTo.QueryDataProxy;
using FenraTo.MainReportProxy;
using System.Windows.Threading;
using ICSharpCode.SharpZipLib.Zip;
using Microsoft.VisualBasic.FileIO;
using System.Resources;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for DigitallySignedReports.xaml
    /// </summary>
    public partial class DigitallySignedReports : BaseControl, IBaseControl
    {
        /// <summary>
        /// Runs once the financial grid reports its PDFs done; it asks the main report service for
        /// the financial statement's files for the DematStartdt–DematEnddt range, using the saved
        /// financial filter options and RptLocation as the output folder.
        /// </summary>
        private void DuplexDematfinancial_PDFCompleted(object sender, EventArgs e)
        {
            // Detaches itself first, so one PDFCompleted raise starts exactly one file request
            // even if the grid raises the event again later.
            DuplexDematfinancial.PDFCompleted -= new EventHandler(DuplexDematfinancial_PDFCompleted);
            IsLoading = true;
        _proxymain.FinancedigitalclifilterAsync("",1,DematStartdt,DematEnddt, objFinancialStGridFilter.OnlyClient , 2, "", "Ft", objFinFilterCriteria.IncludeMargin, objFinFilterCriteria.PrintWithoutTxn, objFinancialGridFilter.tnOnlyactiveclients , RptLocation,null);
            _proxymain.FinancedigitalclifilterCompleted += new EventHandler<FinancedigitalclifilterCompletedEventArgs>(_proxymain_FinancedigitalclifilterCompleted);
        }
        private void _proxymain_FinancedigitalclifilterCompleted(object sender, FinancedigitalclifilterCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymain.FinancedigitalclifilterCompleted -= new EventHandler<FinancedigitalclifilterCompletedEventArgs>(_proxymain_FinancedigitalclifilterCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                // Slot 5 of pdfStatuslist tracks the financial statement; the combined step runs
                // only when every slot reads "Completed" or "No data available", so this callback
                // alone never triggers CombineDatFiles unless the other reports are already done.
                pdfStatuslist[5].FileStatus = "Completed";
                // The service answers with a zip name, but the slot stores the .dat path under
                // RptLocation: a result of "Fin_01.zip" becomes RptLocation + "Fin_01.dat". Slots
                // 2 and 3 store ZipName unchanged.
                pdfStatuslist[5].FileName = RptLocation + e.Result.ZipName.Replace(".zip", ".dat");
                CheckPDFStaus = AllPdfSlotsDone();
                if (CheckPDFStaus)
                    CombineDatFiles();

            }

        }
        /// <summary>
        /// Applies a pushed batch of per-client PDF statuses to the financial grid and then to
        /// digital's record for listreport[5].
        /// </summary>
        private void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {


            ReportStatusByre lByre = e.ReportStatusn;
            // ClientDetails arrives serialized; Server.Deserialize rebuilds it, and the cast
            // assumes the payload is a List<ReportStatus>.
            List<ReportStatus> lstReports = (List<ReportStatus>)Server.Deserialize(lByre.ClientDetails);

            foreach (ReportStatus item in lstReports)
            {

                // Rows match a status only when both ClientID and OperationType agree, so one
                // client can appear once per operation type.
                List<EmailLogGrid> lstMargin = Dematlist
                    .Where(Y => Y.ClientID == item.ClientID && Y.OperationType == item.OperationType).ToList().Select(Y => Y
                    ).ToList();
                // StatusUpdate is given the whole Dematlist rather than the matched row, so it
                // runs once per matching row and once more on the next line, whether or not any
                // row matched.
                lstMargin.ForEach(Y => DuplexDematfinancial.StatusUpdate(Dematlist,item.Status, "PDF File Generation Completed"));
                DuplexDematfinancial.StatusUpdate(Dematlist, item.Status, "PDF File Generation Completed");
            }
            // digital tracks the financial report under listreport[5].ReportCode, the same index
            // as the financial slot in pdfStatuslist.
            digital.UpdateData(lstReports, listreport[5].ReportCode);
        }
        /// <summary>
        /// Finishes the financial PDF generation call: it only clears the busy state and routes any
        /// error to DeCompressor.ErrorHandle. Statuses arrive through the progress event, and
        /// completion arrives through the grid's PDFCompleted.
        /// </summary>
        private void proxy_GetFinanceDematReportPDFCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);

        }



        #region Property

        private List<EmailLogGrid> pea;
        /// <summary>
        /// Client bill rows kept after the cancelled filter; progress callbacks search this list by
        /// ClientID and OperationType, so it must be set before PDF generation starts.
        /// </summary>
        private List<EmailLogGrid> ClientBillexportlist
        {
            get { return pea; }

            set { pea = value; }
        }
        #endregion

        /// <summary>
        /// Starts the client bill batch for one transaction date. It narrows the settlement master
        /// to the chosen exchanges and book types, builds the per-table settlement filter strings
        /// and requests the bill export list. Trasdt is saved in ClntBilldt because the later .dat
        /// request needs the same date.
        /// </summary>
        private void ClientBill(DateTime Trasdt, object MultiSelction)
        {
            ClntBilldt = Trasdt;
            Clientbillmultidata = MultiSelction;
            objClientBillFilterCriteria = new NotionalPrfLossFilterCriteria();
            lstStlemntMstrpassmain = new List<getSettlementMaster>();
            lstStlemntMstrClient = new List<getSettlementMaster>();

            // A book type is always required. Returning here happens before any service call, so
            // IsLoading is never raised for a rejected request.
            if (string.IsNullOrWhiteSpace(param.BookType))
            {
                MessageHelper.Show("No BookType Code has been selected", "BookType Selection Problem", cmbBookType);
                return;
            }


            // ComnEntireExch of 0 means specific exchanges were picked; any other value takes the
            // whole client bill settlement master.
            if (param.ComnEntireExch == 0)
            {

                if (string.IsNullOrWhiteSpace(param.ComnExchtype))
                {
                    MessageHelper.Show("No Exchange Code has been selected", "Exchange Selection Problem", cmbExchange);
                    return;
                }

                // ComnExchtype is a comma list of exchange codes, and rows are added once per
                // listed code. "A,B" collects the A rows then the B rows; a code listed twice adds
                // its rows twice.
                string[] aqString = param.ComnExchtype.Split(',');
                foreach (var item in aqString)
                {
                    lstStlemntMstrpassmain.AddRange(lstStlemntMstrClientBill.Where(x => x.EXCHCODE == item));
                }

            }
            else
            {
                lstStlemntMstrpassmain = lstStlemntMstrClientBill;
            }

            // The book type list filters on CTCLID the same way, taking from the exchange-filtered
            // rows, so a row survives only if both its exchange and its book type were chosen.
            string[] aqString1 = param.BookType.Split(',');
            foreach (var item in aqString1)
            {
                lstStlemntMstrClient.AddRange(lstStlemntMstrpassmain.Where(x => x.CTCLID == item));
            }



            // An empty result after both filters stops the batch with a message and no service
            // call.
            if (lstStlemntMstrClient.Count == 0)
            {
                MessageHelper.Show("Settelement Details does not exist for selected Exchange/BookType", "No Data Found");
                return;
            }

            // From here on lstStlemntMstrpassmain holds only the rows matching both exchange and
            // book type.
            lstStlemntMstrpassmain = lstStlemntMstrClient;

            prepareexch();
            // The five strings are built from exch with table keys (Dbill, Fodbill, Cbill,
            // Focbill, Billsum); they go to both the export list call and the PDF generation call,
            // so both see the same settlements.
            objClientBillFilterCriteria.DrCashString = PrepareExchangeOption("Dbill", exch);
            objClientBillFilterCriteria.FoDString = PrepareExchangeOption("Fodbill", exch);
            objClientBillFilterCriteria.CrCashString = PrepareExchangeOption("Cbill", exch);
            objClientBillFilterCriteria.FoCString = PrepareExchangeOption("Focbill", exch);
            objClientBillFilterCriteria.BillFilterString = PrepareExchangeOption("Billsum",exch);


            objClientBillFilterCriteria.TransactionDate = Trasdt;


            // The display text of each selected option sets ClientSelection: All Clients 0, Non
            // E-Confirm 1, Only E-Confirm 2. When several are selected, the last one in the list
            // wins. When none matches, the value the new criteria object starts with is kept.
            if (Clientbillmultidata != null)
            {

                multiClientbilldata = (List<object>)Clientbillmultidata;
                for (int i = 0; i < multiClientbilldata.Count; i++)
                {
                    var item1 = multiClientbilldata[i] as ComboBoxData;
                    if (item1.DisplayMember == "All Clients")
                        objClientBillFilterCriteria.ClientSelection = 0;
                    if (item1.DisplayMember == "Only E-Confirm")
                        objClientBillFilterCriteria.ClientSelection = 2;
                    if (item1.DisplayMember == "Non E-Confirm")
                        objClientBillFilterCriteria.ClientSelection = 1;
                }
            }
            _ReportData = ServiceFactory.CreateMyReportsClient();

            // FinEnddate must be exactly dd/MM/yyyy; ParseExact throws a FormatException for any
            // other shape, before the service call is made.
            objClientBillFilterCriteria.FinEndDate = DateTime.ParseExact(CurrentCompany.FinEnddate,
                                         "dd/MM/yyyy",
                                          new System.Globalization.CultureInfo("en-GB"));


            int clientId = -1;

            // The completion handler is attached before the async call and detaches itself when it
            // runs, so each ClientBill call gets one callback.
            _ReportData.getClientBillExportListCompleted += new EventHandler<getClientBillExportListCompletedEventArgs>(_ReportData_getClientBillExportListCompleted);
            IsLoading = true;
            _ReportData.getClientBillExportListAsync(1, "", 1, "", tnStartsettlement, tnEndSettlement, 0, 1, "", objClientBillFilterCriteria.BillFilterString, "", "", "", "", "", 0, "", false, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, 1, Trasdt, Trasdt, objClientBillFilterCriteria.ClientSelection, objClientBillFilterCriteria, string.Empty, clientId, null);
        }
        #region Client bill report
        /// <summary>
        /// Handles the bill export list. Only rows whose CancelledStatus is "N" in any case are
        /// kept; rows with a null status are dropped. The kept rows go to the Client Bill tab and
        /// to digital, then PDF generation starts.
        /// </summary>
        private void _ReportData_getClientBillExportListCompleted(object sender, getClientBillExportListCompletedEventArgs e)
        {
            _ReportData.getClientBillExportListCompleted -= new EventHandler<getClientBillExportListCompletedEventArgs>(_ReportData_getClientBillExportListCompleted);
            IsLoading = false;
            List<EmailLogGrid> lstEmailLogGrid;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstEmailLogGrid))
            {
                List<EmailLogGrid> lstAvaliableData = new List<EmailLogGrid>();

                lstEmailLogGrid.ForEach(item =>
                {

                    if (item.CancelledStatus != null)
                    {
                        if (item.CancelledStatus.ToUpper() == "N")
                        {
                            lstAvaliableData.Add(item);
                        }

                    }

                });


                ClientBillexportlist = lstAvaliableData;
                // The tab is added only once; later runs reuse it and only reload the grid.
                if (!ContainsTab("Client Bill"))
                    AddTabItem(ClientBillExport, "Client Bill");
                ClientBillExport.IntializeGrid(lstAvaliableData);
                ClientBillExport.IntializeValue();
                ClientBillExport.myFlipper.StartTimer();

                // digital registers the client bill rows under listreport[2], matching
                // pdfStatuslist slot 2 set when the .dat files return.
                digital.AddReportsData(ClientBillexportlist, listreport[2].ReportCode, listreport[2].ReportName);
                _ReportProgressClientbill = ServiceFactory.CreateReportProgressServiceClient();

                _ReportProgressClientbill.GenerateClientBillPDFCompleted += new EventHandler<GenerateClientBillPDFCompletedEventArgs>(_ReportProgressClientbill_GenerateClientBillPDFCompleted);

                // Removing before adding keeps exactly one proxy_PdfGeneratedCountReceived
                // subscription on the ServiceFactory event, however many times a batch is run.
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);

                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                // The grid's PDFCompleted starts the .dat file request; its handler removes
                // itself, so this subscription is made again on each run.
                ClientBillExport.PDFCompleted += new EventHandler(ClientBillExport_PDFCompleted);

                // The XML file name and download location come from the export list result, tying
                // generation to the list just shown.
                _ReportProgressClientbill.GenerateClientBillPDFAsync(1, "", 1, "", tnStartsettlement, tnEndSettlement, 0, 1, 0, objClientBillFilterCriteria.tcClientfilter, "", "", "", false, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, objClientBillFilterCriteria.BillFilterString, "", 1, objClientBillFilterCriteria, e.tcXMLFileName.ToString(), _listGetClientBillEntity, e.DownloadLoc,"" ,"","","","");


            }
        }

        /// <summary>
        /// Runs once the client bill grid reports its PDFs done and requests the bill .dat files
        /// for the saved bill filter, RptLocation and ClntBilldt.
        /// </summary>
        private void ClientBillExport_PDFCompleted(object sender, EventArgs e)
        {
            ClientBillExport.PDFCompleted -= new EventHandler(ClientBillExport_PDFCompleted);
            IsLoading = true;
            _ReportData = ServiceFactory.CreateMyReportsClient();

            _ReportData.GetClientBillDatFilesAsync(1, "", objClientBillFilterCriteria.BillFilterString, "", "", "", "", "", RptLocation, ClntBilldt, null);
            _ReportData.GetClientBillDatFilesCompleted += new EventHandler<GetClientBillDatFilesCompletedEventArgs>(_ReportData_GetClientBillDatFilesCompleted);
        }

        /// <summary>
        /// Handles the client bill .dat reply: it marks slot 2 Completed with the returned zip name
        /// and merges all files only if the other slots have already finished.
        /// </summary>
        private void _ReportData_GetClientBillDatFilesCompleted(object sender, GetClientBillDatFilesCompletedEventArgs e)
        {
            IsLoading = false;
            _ReportData.GetClientBillDatFilesCompleted -= new EventHandler<GetClientBillDatFilesCompletedEventArgs>(_ReportData_GetClientBillDatFilesCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                pdfStatuslist[2].FileStatus = "Completed";
                pdfStatuslist[2].FileName = e.Result.ZipName;
                CheckPDFStaus = AllPdfSlotsDone();
                if (CheckPDFStaus)
                    CombineDatFiles();

            }
        }

        /// <summary>
        /// Applies a pushed batch of client bill statuses. Each status is first appended to the
        /// Clientbilldup log as ClientID|FileName|OperationType|Status, then the grid rows and
        /// digital's listreport[2] record are updated.
        /// </summary>
        private void _ReportProgressClientbill_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre lByre = e.ReportStatusn;
            List<ReportStatus> lstReports = (List<ReportStatus>)Server.Deserialize(lByre.ClientDetails);

            foreach (ReportStatus item in lstReports)
            {
                bllBase.FileWrite("Clientbilldup", $"{item.ClientID}|{item.FileName}|{item.OperationType}|{item.Status}");
                List<EmailLogGrid> lstMargin = ClientBillexportlist
                    .Where(Y => Y.ClientID == item.ClientID && Y.OperationType == item.OperationType).ToList().Select(Y => Y)
                    .ToList();
                // As in the financial handler, StatusUpdate takes the whole list, so it runs once
                // per matched row and once more unconditionally.
                lstMargin.ForEach(Y => ClientBillExport.StatusUpdate(ClientBillexportlist, item.Status, "PDF File Generation Completed"));
                ClientBillExport.StatusUpdate(ClientBillexportlist, item.Status, "PDF File Generation Completed");
            }
            digital.UpdateData(lstReports, listreport[2].ReportCode);

        }
        /// <summary>
        /// Ends the generation call only; it clears the busy flag and reports any error, while the
        /// actual completion signal comes from the grid's PDFCompleted.
        /// </summary>
        private void _ReportProgressClientbill_GenerateClientBillPDFCompleted(object sender, AsyncCompletedEventArgs e)
        {
            _ReportProgressClientbill.GenerateClientBillPDFCompleted -= new EventHandler<GenerateClientBillPDFCompletedEventArgs>(_ReportProgressClientbill_GenerateClientBillPDFCompleted);
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }

        #endregion

        #region Property
        private List<EmailLogGrid> peb;
        /// <summary>
        /// Demat holdings rows as returned by the export call; unlike client bills, no
        /// cancelled-status filter is applied.
        /// </summary>
        private List<EmailLogGrid> mlistDematHoldings
        {
            get { return peb; }

            set { peb = value; }
        }
        #endregion

        #region Demat Report Export
        /// <summary>
        /// Starts the demat holdings batch for a date range. Both flags are reset to 0 first, so
        /// options left unselected in this run never carry over from an earlier one.
        /// </summary>
        private void DematHodings(DateTime fromdtparam, DateTime todtparam, object MultiSelction)
        {
            fromdt = fromdtparam;
            todt = todtparam;
            dailymultidata = MultiSelction;

            dematconfstatmnt = tnEconfirmFlag = 0;
            if (dailymultidata != null)
            {
                multiDailydata = (List<object>)dailymultidata;
                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    var item1 = multiDailydata[i] as ComboBoxData;
                    if (item1.DisplayMember == "Demat Confirmation")
                        dematconfstatmnt = 1;
                    // Only E-Confirmation Clients sets 1 and Exclude E-Confirmation sets 2; if
                    // both are selected, whichever comes later in the list wins.
                    if (item1.DisplayMember == "Only E-Confirmation Clients")
                        tnEconfirmFlag = 1;
                    if (item1.DisplayMember == "Exclude E-Confirmation")
                        tnEconfirmFlag = 2;
                }
            }
            IsLoading = true;
            _ReportProxy = ServiceFactory.CreateMyReportsClient();
            _ReportProxy.getExportdematCompleted += new EventHandler<getExportdematCompletedEventArgs>(_ReportProxy_getExportdematCompleted);
            _ReportProxy.getExportdematAsync("Both", fromdt, todt, 1, 0, "", dematconfstatmnt, 4, 1, "CLDECONF", "", "", "", "", "", 1, 1, 0, 1, 1, tnEconfirmFlag, true);
        }
        /// <summary>
        /// Handles the demat export reply. The result unpacks into containers, and the first
        /// container's ListItem holds the compressed grid rows. The handler stays attached because
        /// each DematHodings call creates a new proxy.
        /// </summary>
        private void _ReportProxy_getExportdematCompleted(object sender, getExportdematCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> listContainer = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listContainer,true))
            {
                mlistDematHoldings = DeCompressor.Execute<List<EmailLogGrid>>(listContainer[0].ListItem);
                if (!ContainsTab("Demat Holdings"))
                    AddTabItem(DematHoldingsExport, "Demat Holdings");


                DematHoldingsExport.IntializeGrid(mlistDematHoldings);
                DematHoldingsExport.IntializeValue();
                DematHoldingsExport.myFlipper.StartTimer();
                // PDFCompleted is hooked before generation is requested, so the grid can report
                // completion to DematHoldingsExport_PDFCompleted.
                DematHoldingsExport.PDFCompleted += new EventHandler(DematHoldingsExport_PDFCompleted);

                digital.AddReportsData(mlistDematHoldings, listreport[3].ReportCode, listreport[3].ReportName);
                _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                _loReportProgressServiceClient.getWindowRptdemattransCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs>(_loReportProgressServiceClient_getWindowRptdemattransCompleted);
                // The three output-type values passed to generation come from the export reply's
                // p_OutputType, positions 0 to 2.
                _loReportProgressServiceClient.getWindowRptdemattransAsync("All", fromdt, todt, dematconfstatmnt, e.p_OutputType[0], e.p_OutputType[1], e.p_OutputType[2], false);

                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);

                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);

            }
        }

        /// <summary>
        /// Requests the demat holdings .dat files once the grid reports its PDFs done, for the same
        /// fromdt–todt range.
        /// </summary>
        private void DematHoldingsExport_PDFCompleted(object sender, EventArgs e)
        {
            DematHoldingsExport.PDFCompleted -= new EventHandler(DematHoldingsExport_PDFCompleted);
            IsLoading = true;
            _proxyQueryData = ServiceFactory.CreateQuanevoDataClient();
            _proxyQueryData.getDematHldgsDatfilesCompleted += new EventHandler<getDematHldgsDatfilesCompletedEventArgs>(_proxyQueryData_getDematHldgsDatfilesCompleted);
            string _loAritaqeconfirm = string.Empty;
            // Only flag 1 (Only E-Confirmation Clients) is sent as "1"; flag 0 and flag 2 (Exclude
            // E-Confirmation) are both sent as "0".
            if (tnEconfirmFlag == 1)
                _loAritaqeconfirm = "1";
            else
                _loAritaqeconfirm = "0";
            _proxyQueryData.getDematHldgsDatfilesAsync(1, 0, "", "", _loAritaqeconfirm, "", "Oracle", RptLocation, "", fromdt, todt, "", null);
        }

        /// <summary>
        /// Handles the demat .dat reply: it marks slot 3 with the returned zip name and merges all
        /// files once every slot is done.
        /// </summary>
        private void _proxyQueryData_getDematHldgsDatfilesCompleted(object sender, getDematHldgsDatfilesCompletedEventArgs e)
        {
            IsLoading = false;
            _proxyQueryData.getDematHldgsDatfilesCompleted -= new EventHandler<getDematHldgsDatfilesCompletedEventArgs>(_proxyQueryData_getDematHldgsDatfilesCompleted);

            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                pdfStatuslist[3].FileStatus = "Completed";
                pdfStatuslist[3].FileName = e.Result.ZipName;
                CheckPDFStaus = AllPdfSlotsDone();
                if (CheckPDFStaus)
                    CombineDatFiles();

            }
        }

        /// <summary>
        /// Applies pushed demat statuses to the holdings grid and to digital's listreport[3]
        /// record, showing the loading panel first.
        /// </summary>
        private void _loReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            StartLoadingPanel("Loading");
            ReportStatusByre lByre = e.ReportStatusn;
            List<ReportStatus> lstReports = (List<ReportStatus>)Server.Deserialize(lByre.ClientDetails);

            foreach (ReportStatus item in lstReports)
            {

                // Rows are matched by ClientID and OperationType; StatusUpdate again receives the
                // whole mlistDematHoldings.
                List<EmailLogGrid> lstMargin = mlistDematHoldings
                    .Where(Y => Y.ClientID == item.ClientID && Y.OperationType == item.OperationType).ToList().Select(Y => Y
                    ).ToList();
                lstMargin.ForEach(Y => DematHoldingsExport.StatusUpdate(mlistDematHoldings,item.Status, "PDF File Generation Completed"));
                DematHoldingsExport.StatusUpdate(mlistDematHoldings, item.Status, "PDF File Generation Completed");
            }
            digital.UpdateData(lstReports, listreport[3].ReportCode);
        }
        private void _loReportProgressServiceClient_getWindowRptdemattransCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getWindowRptdemattransCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {

            }
        }

        #endregion
       

        #region property
        private List<EmailLogGrid> pec;
        private List<EmailLogGrid> InitialMrginexportlist
        {
            get { return pec; }

            set { pec = value; }

        }
        #endregion

        #region Initial Margin Report
        /// <summary>
        /// Builds the initial margin parameters for one transaction date and requests the report.
        /// Unlike the client bill flow, it filters only by exchange and checks no book type.
        /// </summary>
        private void InitialMarginStatmnt(DateTime trasdtparam, object MultiSelction)
        {
            dailymultidata = new object();
            dailymultidata = MultiSelction;
            trasdt = trasdtparam;
            lstStlemntMstrpassmain = new List<getSettlementMaster>();
            if (param.ComnEntireExch == 0)
            {
                // Each comma-separated exchange code adds its settlement rows from the initial
                // margin master; a repeated code adds its rows again.
                string[] aqString = param.ComnExchtype.Split(',');
                foreach (var item in aqString)
                {
                    lstStlemntMstrpassmain.AddRange(lstStlemntMstrIntlMargn.Where(x => x.EXCHCODE == item));
                }

            }
            else
            {
                lstStlemntMstrpassmain = lstStlemntMstrIntlMargn;
            }
            // With no settlement rows for the chosen exchanges, the request stops with a message
            // before any parameters are built.
            if (lstStlemntMstrpassmain.Count == 0)
            {
                MessageHelper.Show("Settelement Details does not exist for selected Exchange", "Exchange Selection Problem");
                return;
            }


            prepareexch();


            // The five filter strings use table keys FOSAUDA, SAUDA, BILLCHARGES, Fodbill and
            // Focbill, all derived from exch.
            tcInitialMarginParam.tcFosettlementfilter = PrepareExchangeOption("FOSAUDA", exch);
            tcInitialMarginParam.tcCashsettlementfilter = PrepareExchangeOption("SAUDA", exch);
            tcInitialMarginParam.tcFoBillchargesfilter = PrepareExchangeOption("BILLCHARGES", exch);
            tcInitialMarginParam.tcFodbillsettlementfilter = PrepareExchangeOption("Fodbill", exch);
            tcInitialMarginParam.tcFocbillsettlementfilter = PrepareExchangeOption("Focbill", exch);
            // One code per settlement row, so rows A, A, B produce "A,A,B" rather than a distinct
            // list.
            tcInitialMarginParam.tcExchangecode = string.Join(",", lstStlemntMstrpassmain.Select(y => y.EXCHCODE));
            // Print and scrip option flags are reset to 0 and then set to 1 only for selected
            // options matched by display text; tcInitialMarginParam is reused across runs, so
            // without the reset old choices would stay.
            tcInitialMarginParam.tnOnlyApproved = tcInitialMarginParam.tnOnlyliquid = tcInitialMarginParam.NPrintTrans = tcInitialMarginParam.NPrintNetOSSumm = tcInitialMarginParam.NPrintBullBear = tcInitialMarginParam.NPrintSripSpan = 0;
            if (dailymultidata != null)
            {
                multiDailydata = (List<object>)dailymultidata;
                for (int i = 0; i < multiDailydata.Count; i++)
                {
                    var item1 = multiDailydata[i] as ComboBoxData;
                    if (item1.DisplayMember == "Only Approved Scrip")
                        tcInitialMarginParam.tnOnlyApproved = 1;
                    if (item1.DisplayMember == "Ignore Illiquid Scrips")
                        tcInitialMarginParam.tnOnlyliquid = 1;
                    if (item1.DisplayMember == "Print Transactions")
                        tcInitialMarginParam.NPrintTrans = 1;
                    if (item1.DisplayMember == "Print Net O/S Summary")
                        tcInitialMarginParam.NPrintNetOSSumm = 1;
                    if (item1.DisplayMember == "Print Bullish-Bearish Position")
                        tcInitialMarginParam.NPrintBullBear = 1;
                    if (item1.DisplayMember == "Print Scrip Span Breakup")
                        tcInitialMarginParam.NPrintSripSpan = 1;
                }
            }

            tcInitialMarginParam.tdTransactiondate = trasdt;
            tcInitialMarginParam.tnAngleselection = 1;
            // tlGlobalos is true only when the position combo shows exactly "Global Position".
            tcInitialMarginParam.tlGlobalos = CmbPosition.DisplayText == "Global Position" ? true : false;
            tcInitialMarginParam.tcBackend = "Oracle";
            // All text filters are cleared to empty strings, so no client, scrip or product range
            // from a previous run remains.
            tcInitialMarginParam.tcGlobalclientfilter = tcInitialMarginParam.tcScripfilter = tcInitialMarginParam.UDSSelect = tcInitialMarginParam.tcClientfilter = tcInitialMarginParam.tcCashTransactiontype = tcInitialMarginParam.tcFoTransactiontype = tcInitialMarginParam.tcNotionalfilter = tcInitialMarginParam.tcMainstring = tcInitialMarginParam.tcSubstring = tcInitialMarginParam.tcProductfilter = tcInitialMarginParam.tcStartclientname = tcInitialMarginParam.tcEndclientname = tcInitialMarginParam.tcStartclientcode = tcInitialMarginParam.tcEndclientcode = tcInitialMarginParam.tcFohavingfilter = tcInitialMarginParam.tcCashhavingfilter = string.Empty;
            tcInitialMarginParam.tnMarkethistory = 0;
            // The previous date must be strictly earlier than the transaction date: the same day
            // is rejected, one day earlier is accepted. This check runs after the parameters were
            // filled, so a rejected run leaves them set but sends nothing.
            if (param.PrvsDt >= trasdt)
            {
                MessageHelper.Show("Previous date cannot be greater than or Equal to Transaction Date", "Previous Date Problem", dtPrvsdate);
                return;
            }
            tcInitialMarginParam.tdPreviousdate = param.PrvsDt;
            // The illiquid and market dates always take the current day, whatever transaction date
            // was chosen.
            tcInitialMarginParam.tdIlliquiddate = tcInitialMarginParam.tdMarketdate = DateTime.Today;
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            _ReportDataProxy.getDosInitialmarginCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosInitialmarginCompletedEventArgs>(_ReportDataProxy_getDosInitialmarginCompleted);
            IsLoading = true;
            // The handler is attached before the call; "INTIMAR" and the numeric arguments are
            // passed as they stand to the report service.
            _ReportDataProxy.getDosInitialmarginAsync(tcInitialMarginParam, "INTIMAR", 1, 4, "", null);
        }
        #endregion
    }
}
