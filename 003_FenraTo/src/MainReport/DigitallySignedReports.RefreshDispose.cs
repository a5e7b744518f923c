/*
 * Runs the batch of digitally signed reports, loads the report rows the batch works from, and
 * tears the control down afterwards. The getreportdetails completion handler fills listreport and
 * sets default dates by report code. It also appends one PDFStatus per report row to pdfStatuslist
 * and then asks a fresh main-reports client for the user's download location. Refresh walks the
 * visible rows of gridselection by index, calls the generator tied to that index for each checked
 * row, and marks the matching pdfStatuslist entry Pending or Completed. Dispose detaches handlers
 * from every service proxy, aborts the proxies, and nulls controls and lists.
 */
using System;
using System.Linq;
using System.Data;
using System.Windows;
using System.Collections.Generic;
using System.Windows.Controls;
using AppControls;
using FenraTo.AddonProxy;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo;
using DevExpress.Xpf.Core;
using System.Windows.Markup;
using FenraTo.MainReportProxy;
using DevExpress.XtraPrinting;
using System.Reflection;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.ReportDataProxy;
using FenraTo.QueryDataProxy;
using FenraTo.Common;
using System.Windows.Interactivity;
using DevExpress.XtraReports.UI;
using FenraTo.LDErrorWriter;
using System.Windows.Forms;

namespace FenraTo.MainReport
{
    public partial class DigitallySignedReports : BaseControl, IBaseControl
    {
        #region Refresh Section
        /// <summary>
        /// Nothing happens unless both the layout validation and myvalidation pass. The grid row
        /// index alone decides which generator runs, so the row order in gridselection must match
        /// the order the branches expect. Rows past index 8 are read but start no work.
        /// pdfStatuslist is indexed with the grid row index, so it must hold at least
        /// VisibleRowCount entries.
        /// </summary>
        private void Refresh()
        {
            if (MyValidationHelper.IsValid(LayoutRoot) && myvalidation())
            {
                // Resets the digital control's count and clears FileName on every status entry, so
                // names from an earlier run do not carry into this one.
                digital.MakeCountZero();
                pdfStatuslist.ForEach(x => x.FileName = null);
                for (int i = 0; i < gridselection.VisibleRowCount; i++)
                {
                    // multidata and CheckValidation are shared fields overwritten on every row;
                    // the generator called in the same iteration uses the current values.
                    // Convert.ToBoolean returns false for a null cell, so an unset checkbox counts
                    // as unchecked.
                    multidata = gridselection.GetCellValue(i, "Multiselection");
                    CheckValidation = Convert.ToBoolean(gridselection.GetCellValue(i, "CheckSelctn"));
                    // Each branch reads its dates from its own row index with fixed column names.
                    // Convert.ToDateTime on a null cell gives DateTime.MinValue rather than
                    // throwing.
                    if (i == 0)
                    {
                        if (CheckValidation)
                        {
                            // Row 0 passes the row's financial start and end dates plus the row's
                            // multiselection value.
                            getFinStatmnt(Convert.ToDateTime(gridselection.GetCellValue(0, "Strtfinancial")),
                                Convert.ToDateTime(gridselection.GetCellValue(0, "Endfinancial")), multidata);
                            // Pending is set after the generator call returns. An unchecked row is
                            // marked Completed at once because nothing is generated for it.
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 1)
                    {
                        if (CheckValidation)
                        {
                            // Row 1 passes its transaction date, the multiselection value and an
                            // empty third argument.
                            DailyContract(Convert.ToDateTime(gridselection.GetCellValue(1, "Transdt")), multidata, "");
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }

                    else if (i == 2)
                    {
                        if (CheckValidation)
                        {
                            // Row 2 passes only its transaction date and the multiselection value.
                            ClientBill(Convert.ToDateTime(gridselection.GetCellValue(2, "Transdt")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 3)
                    {
                        if (CheckValidation)
                        {
                            // Row 3 uses the same start and end columns as row 0, read from row 3.
                            DematHodings(Convert.ToDateTime(gridselection.GetCellValue(3, "Strtfinancial")),
                                Convert.ToDateTime(gridselection.GetCellValue(3, "Endfinancial")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 4)
                    {
                        if (CheckValidation)
                        {
                            // Row 4 passes its transaction date, the same shape of call as rows 2
                            // and 8.
                            InitialMarginStatmnt(Convert.ToDateTime(gridselection.GetCellValue(4, "Transdt")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 5)
                    {
                        if (CheckValidation)
                        {
                            // Row 5 again takes a financial start and end pair from its own row.
                            DematFinacial(Convert.ToDateTime(gridselection.GetCellValue(5, "Strtfinancial")),
                                 Convert.ToDateTime(gridselection.GetCellValue(5, "Endfinancial")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 6)
                    {
                        if (CheckValidation)
                        {
                            // Row 6 is the only branch that mixes a transaction date with a
                            // financial start date, read in that order.
                            SebiMTFInit(Convert.ToDateTime(gridselection.GetCellValue(6, "Transdt")), 
                                Convert.ToDateTime(gridselection.GetCellValue(6, "Strtfinancial")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 7)
                    {
                        if (CheckValidation)
                        {
                            // Row 7 reads no date column; only the multiselection value is passed.
                            Form10DB(multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }
                    else if (i == 8)
                    {
                        if (CheckValidation)
                        {
                            // Row 8 is the last index with a branch; it passes its transaction
                            // date.
                            marginstatus(Convert.ToDateTime(gridselection.GetCellValue(8, "Transdt")), multidata);
                            pdfStatuslist[i].FileStatus = "Pending";
                        }
                        else
                            pdfStatuslist[i].FileStatus = "Completed";
                    }

                }
            }
        }
        #endregion

        /// <summary>
        /// Only raises the ShowShortcutKeyInfo flag; whatever displays the shortcut list reacts to
        /// that property.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #region Get Report Details

        /// <summary>
        /// Detaches itself first, so a later completion on the same proxy does not run this handler
        /// again. The rows come from the first container item after decompression. Default dates
        /// are then set by report code, settlement data is requested for today, and one status
        /// entry is appended per row. The call chain ends by requesting the download location
        /// through a newly created client.
        /// </summary>
        void _proxymain_getreportdetailsCompleted(object sender, getreportdetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _proxymain.getreportdetailsCompleted -= new EventHandler<getreportdetailsCompletedEventArgs>(_proxymain_getreportdetailsCompleted);
                // Both the error check and the decompression into mListContainer must succeed.
                // Otherwise listreport becomes an empty list and no status entries or
                // download-location request follow.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer, true, "", ""))
                {
                    listreport = DeCompressor.Execute<List<Reportdetails>>(mListContainer[0].ListItem, ""); //Fill the Joined forms in side Grid

                    // Reports RPT-000004, RPT-000008 and RPT-000022 get the current company's
                    // start and end dates as their financial range. The filter is repeated once
                    // for the start date and once for the end date.
                    listreport.Where(x => x.ReportCode == "RPT-000004" || x.ReportCode == "RPT-000008"
                        || x.ReportCode == "RPT-000022").ToList().ForEach(x => x.Strtfinancial
                        = Convert.ToDateTime(CurrentCompany.Startdate));
                    listreport.Where(x => x.ReportCode == "RPT-000004" || x.ReportCode == "RPT-000008"
                        || x.ReportCode == "RPT-000022").ToList().ForEach(x => x.Endfinancial
                        = Convert.ToDateTime(CurrentCompany.Enddate));
                    // Reports RPT-000005, RPT-000006, RPT-000014 and RPT-009999 default their
                    // transaction date to today.
                    listreport.Where(x => x.ReportCode == "RPT-000005" || x.ReportCode == "RPT-000006"
                        || x.ReportCode == "RPT-000014" || x.ReportCode == "RPT-009999")
                        .ToList().ForEach(x => x.Transdt = DateTime.Today);
                    // RPT-000027 gets today for both its transaction date and its financial start.
                    // Those are the two dates the branch for row 6 in Refresh reads.
                    listreport.Where(x => x.ReportCode == "RPT-000027").ToList().ForEach(x =>
                    {
                        x.Transdt = DateTime.Today;
                        x.Strtfinancial = DateTime.Today;
                    });
                    // Formloadcalled is raised before getsettlement runs with today's date and an
                    // empty second argument.
                    Formloadcalled = true;
                    getsettlement(DateTime.Today, "");
                    // One empty PDFStatus is appended per report row, giving Refresh an entry to
                    // index for each row. The list is appended to, not cleared, so each run of
                    // this handler adds another set.
                    for (int i = 0; i < listreport.Count; i++)
                    {
                        statusdata = new PDFStatus();
                        pdfStatuslist.Add(statusdata);
                    }
                    // Only reached with an empty list; the result stays an empty list.
                    if (listreport.Count == 0)
                        listreport = new List<Reportdetails>();
                    IsLoading = true;
                    // The new client replaces _proxymain, whose getreportdetails handler was
                    // already removed above. The completion handler is attached before the async
                    // call so its result is not missed.
                    _proxymain = ServiceFactory.CreateMainReportsClient();
                    _proxymain.getUserProfDownldLoctnCompleted += new EventHandler<getUserProfDownldLoctnCompletedEventArgs>(_proxymain_getUserProfDownldLoctnCompleted);
                    _proxymain.getUserProfDownldLoctnAsync(null);

                }
                else
                    listreport = new List<Reportdetails>();
            }
            catch (Exception ex)
            {
                // On any exception the rows reset to an empty list and the loading flag is
                // cleared. The error is logged with this method's name.
                listreport = new List<Reportdetails>();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region *** Dispose  ***

        /// <summary>
        /// Fixed title text for the hosting shell.
        /// </summary>
        public string GetTitle()
        { return "Digitally Signed Reports"; }

        /// <summary>
        /// Returning null leaves no control to receive focus by default.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        { get { return null; } }





        /// <summary>
        /// Each service proxy is handled the same way: remove its completion handlers, call Abort,
        /// then null the field, so a late reply cannot reach a half-torn-down control. Handlers on
        /// ServiceFactory.PdfGeneratedCountReceived are reached through the type rather than a
        /// proxy instance. They are removed alongside their proxy so that event no longer
        /// references this control.
        /// </summary>
        public void Dispose()
        {
            if (dailymultidata != null)
                dailymultidata = null;
            if (_listExchange != null)
            {
                _listExchange.Clear();
                _listExchange = null;
            }
            _SebiMTF = null;
            AlternateColor = null;
            dtILLLiqDate = null;
            if (loMainWebSrv != null)
            {
                loMainWebSrv.getSettlementmasterCompleted -= loMainWebSrv_getSettlementmasterCompleted;
                loMainWebSrv.getSelectionDetailsCompleted -= loMainWebSrv_getSelectionDetailsCompleted;
                loMainWebSrv.ContdigitalclifilterCompleted -= loMainWebSrv_ContdigitalclifilterCompleted;
                loMainWebSrv.Abort();
                loMainWebSrv = null;
            }
            if (_ReportData != null)
            {
                _ReportData.MergedContractCompleted -= _ReportData_MergedContractCompleted;
                _ReportData.getClientBillExportListCompleted -= _ReportData_getClientBillExportListCompleted;
                _ReportData.GetClientBillDatFilesCompleted -= _ReportData_GetClientBillDatFilesCompleted;
                _ReportData.Abort();
                _ReportData = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.GeneratePdfCompleted -= proxy_GeneratePdfCompleted;
                // Two different handlers are removed from the same ServiceFactory event in this
                // block, one named for the proxy field and one named for the duplex proxy.
                ServiceFactory.PdfGeneratedCountReceived -= proxy_PdfGeneratedCountReceived;
                _ReportProgressDuplexProxy.GetFinanceDematReportPDFCompleted -= proxy_GetFinanceDematReportPDFCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressDuplexProxy_PdfGeneratedCountReceived;
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy = null;
            }
            if (_ReportProgressClientbill != null)
            {
                _ReportProgressClientbill.GenerateClientBillPDFCompleted -= _ReportProgressClientbill_GenerateClientBillPDFCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressClientbill_PdfGeneratedCountReceived;
                _ReportProgressClientbill.Abort();
                _ReportProgressClientbill = null;
            }
            if (_proxyQueryData != null)
            {
                _proxyQueryData.getDematHldgsDatfilesCompleted -= _proxyQueryData_getDematHldgsDatfilesCompleted;
                _proxyQueryData.Abort();
                _proxyQueryData = null;
            }
            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.getWindowRptdemattransCompleted -= _loReportProgressServiceClient_getWindowRptdemattransCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= _loReportProgressServiceClient_PdfGeneratedCountReceived;
                _loReportProgressServiceClient.Abort();
                _loReportProgressServiceClient = null;
            }
            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.getDosInitialmarginCompleted -= _ReportDataProxy_getDosInitialmarginCompleted;
                _ReportDataProxy.GetMarginStatDatFilesCompleted -= _ReportDataProxy_GetMarginStatDatFilesCompleted;
                _ReportDataProxy.SebiMTFDatFilesCompleted -= _ReportDataProxy_SebiMTFDatFilesCompleted;
                _ReportDataProxy.Abort();
                _ReportDataProxy = null;
            }
            if (_InitialloReportProgressServiceClient != null)
            {
                _InitialloReportProgressServiceClient.getWinInitialmarginCompleted -= _InitialloReportProgressServiceClient_getWinInitialmarginCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= _InitialloReportProgressServiceClient_PdfGeneratedCountReceived;
                _InitialloReportProgressServiceClient.Abort();
                _InitialloReportProgressServiceClient = null;
            }
            if (_ReportProgressduplexformdb != null)
            {
                _ReportProgressduplexformdb.getSttcalculationPDFCompleted -= _ReportProgressduplexformdb_getSttcalculationPDFCompleted;
                ServiceFactory.PdfGeneratedCountReceived -= _ReportProgressduplexformdb_PdfGeneratedCountReceived;
                _ReportProgressduplexformdb.Abort();
                _ReportProgressduplexformdb = null;
            }
            if (_ReportProxy != null)
            {
                _ReportProxy.GetFinanceDematReportCompleted -= _ReportProxy_GetFinanceDematPDFCompleted;
                _ReportProxy.getExportdematCompleted -= _ReportProxy_getExportdematCompleted;
                _ReportProxy.getSTTClientListCompleted -= _ReportProxy_getSTTClientListCompleted;
                _ReportProxy.getForm10dbDatFilesCompleted -= _ReportProxy_getForm10dbDatFilesCompleted;
                _ReportProxy.Abort();
                _ReportProxy = null;
            }
            if (_proxyaddon != null)
            {
                _proxyaddon.getExchangeDetailsWithBookTypeCompleted -= _proxyaddon_getExchangeDetailsWithBookTypeCompleted;
                _proxyaddon.Abort();
                _proxyaddon = null;
            }
            if(_proxymain!=null)
            {
                _proxymain.FinancedigitalclifilterCompleted -= _proxymain_FinancedigitalclifilterCompleted;
                _proxymain.CombineDatFilesServCompleted -= _proxymain_CombineDatFilesServCompleted;
                _proxymain.CheckCommodityFirmCompleted -= _proxymain_CheckCommodityFirmCompleted;
                // This handler may already have been removed by its own completion. Removing a
                // delegate that is not attached leaves the event unchanged.
                _proxymain.getreportdetailsCompleted -=  _proxymain_getreportdetailsCompleted;
                _proxymain.getUserProfDownldLoctnCompleted -=_proxymain_getUserProfDownldLoctnCompleted;
                _proxymain.Abort();
                _proxymain = null;
            }
            
            
            if (chkMargnExch != null)
            {
                // A new delegate wrapping the same method and target compares equal to the
                // attached one, so this removal works.
                chkMargnExch.EditValueChanged -=
                     new EditValueChangedEventHandler(CheckEdit_EditValueChanged);
                 chkMargnExch.DataContext = null;
                chkMargnExch = null;
            }
            if (app != null)
            {
                app = null;
            }            
            // From here several controls and lists are used without a null check. Dispose expects
            // them still to be set, which holds on its first call.
            btnbasic.DataContext = null;            
            btnbasic = null;
            // The four angle and settlement counters are reset to zero in one chained assignment.
            lnClientAngleSelection = lnAngleSelection = tnEndSettlement = tnStartsettlement = 0; 
            if(InitialMrginexportlist!=null)
            {
                InitialMrginexportlist.Clear();
                InitialMrginexportlist = null;
            }  
            
            dwnldEng = null;
            // The Loaded handler is removed before the content flag is cleared. _contentLoaded is
            // the guard WPF's generated InitializeComponent checks, so clearing it lets that
            // method load the markup again.
            this.Loaded -= new RoutedEventHandler(DigitallySignedReports_Loaded); 
            _contentLoaded = false;
            if (chkEntrSegmnt != null)
            {               
                chkEntrSegmnt.DataContext = null;
                chkEntrSegmnt.EditValueChanged -=
                   new EditValueChangedEventHandler(chkEntrSegmnt_EditValueChanged);
                chkEntrSegmnt = null;
            }
            cmbBookType.DataContext = null;            
            cmbBookType = null;
            CmbPosition.DataContext = null;            
            CmbPosition = null;
            cmbSegment.DataContext = null;            
            cmbSegment = null;
            dtbentopool.DataContext = null;            
            dtbentopool = null;
            dtmrktrt.DataContext = null;            
            dtmrktrt = null;
            dttminustrans.DataContext = null;            
            dttminustrans = null;
            dttplusrec.DataContext = null;            
            dttplusrec = null;
            dtPrvsdate.DataContext = null;            
            dtPrvsdate = null;
            dtvarinitialdate.DataContext = null;            
            dtvarinitialdate = null;
            // Duplex progress controls have Content cleared before the field is nulled, releasing
            // whatever they display.
            DuplexInitialMrgin.Content = null;
            DuplexInitialMrgin.DataContext = null;            
            DuplexInitialMrgin = null;
            gcFileNameCol.DataContext = null;  
            gcFileNameCol = null;
            lstStlemntMstrClientBill.Clear();
            lstStlemntMstrClientBill = null;
            lstStlemntMstrClient.Clear();
            lstStlemntMstrClient = null;
            lstStlemntMstrDemat.Clear();
            lstStlemntMstrDemat = null;
            lstStlemntMstrIntlMargn.Clear();
            lstStlemntMstrIntlMargn = null;
            lstStlemntMstrpassmain.Clear();
            lstStlemntMstrpassmain = null;
            multiClientbilldata.Clear();
            multiClientbilldata = null;
            multiDailydata.Clear();
            multiDailydata = null;
            multiformdbdata.Clear();
            multiformdbdata = null;
            Positionlist.Clear();
            Positionlist = null;
            Segmenttlist.Clear();
            Segmenttlist = null;
            // tcInitialMarginParam ends as null.
            tcInitialMarginParam = new InitialMarginParam();
            tcInitialMarginParam = null;          
            objFinancialStGridFilter = null;
            objFinStFilterCriteria = null;
            statusdata = null;
            PreviousCall = null;
            RptLocation = null;
            _Exchanges = null;
            if (_ListFilled != null)
            {
                _ListFilled.Clear();
                _ListFilled = null;
            }
            _listGetClientBillEntity.Clear();
            _listGetClientBillEntity = null;
            ClientBillExport.Content = null;
            ClientBillExport.DataContext = null;           
            ClientBillExport = null;
            if (ClientBillexportlist != null)
            {
                ClientBillexportlist.Clear();
                ClientBillexportlist = null;
            }
            cmbexchselc.DataContext = null;
            cmbexchselc = null;
            cmboptfmt.DataContext = null;
            cmboptfmt = null;
            DematHoldingsExport.Content = null;
            DematHoldingsExport.DataContext = null;            
            DematHoldingsExport = null;
            if (Dematlist != null)
            {
                Dematlist.Clear();
                Dematlist = null;
            }
            digital.Content = null;
            digital.DataContext = null;
            digital = null;            
            DuplexDematfinancial.Content = null;
            DuplexDematfinancial.DataContext = null;
            DuplexDematfinancial = null;            
            DuplexExpStatus.Content = null;
            DuplexExpStatus.DataContext = null;
            DuplexExpStatus = null;
            DuplexExpStatus2.Content = null;            
            DuplexExpStatus2 = null;
            DuplexExpStatusICEX.Content = null;            
            DuplexExpStatusICEX = null;
            DuplexExpStatusNCDX.Content = null;            
            DuplexExpStatusNCDX = null;
            DuplexSebiMTF.Content = null;
            DuplexSebiMTF = null;
            FinStatmnt.Content = null;            
            FinStatmnt = null;
            DuplexForm10DB.Content = null;
            DuplexForm10DB.DataContext = null;
            DuplexForm10DB = null;
            DuplexMarginstatus.Content = null;
            DuplexMarginstatus.DataContext = null;
            DuplexMarginstatus = null;
            exch = null;
            // The exchange list is cleared before it is dropped.
            exchlist.Clear();
            exchlist = null;
            listreport.Clear();
            listreport = new List<Reportdetails>();
            listreport = null;
            // The selection grid loses its columns and item source before the reference is
            // dropped, so it no longer holds the report rows.
            if(gridselection!=null)
            {
                gridselection.DataContext = null;
                gridselection.Columns.Clear();
                gridselection.ItemsSource = null;
                gridselection = null;
            }
            
            cmbExchange.DataContext = null; 
            cmbExchange = null;
            lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            lstStlemntMstrpass.Clear();
            lstStlemntMstrpass = null;
            lstStlemntMstrDematDerivtvOnly.Clear();
            lstStlemntMstrDematDerivtvOnly = null;
            if (mlist != null)
            {
                mlist.Clear();
                mlist = null;
            }
            // mListContainer is cleared without a null check; it is set only when a decompression
            // has run.
            mListContainer.Clear();
            mListContainer = null;
            if (mlistDematHoldings != null)
            {
                mlistDematHoldings.Clear();
                mlistDematHoldings = null;
            }
            if (mlistForm10DB != null)
            {
                mlistForm10DB.Clear();
                mlistForm10DB = null;
            }
            if (mlistmarginstatus != null)
            {
                mlistmarginstatus.Clear();
                mlistmarginstatus = null;
            }
            objClientBillFilterCriteria = null;            
            if (objFinancialGridFilter != null)
                objFinancialGridFilter = null;
            if (objFinFilterCriteria != null)
                objFinFilterCriteria = null;
            outputfmtlist.Clear();
            outputfmtlist = null;
            strInnerQuery = null;
            // The chained assignment sets every listed filter string and the report name to null.
            tcContractFilter = tcContractFilter2 = tcDigitalfilter = tcExchangefilter = tcFosettlementfilter = tcFosettlementfilter2 = tcLedgerfilter 
                = tcCashsettlementfilter = tcCashsettlementfilter2 = tcBillChargesFilter = tcSettlementfilter =
                lcGlobalReportName = null;
            calledFrom = null;
            tcHeaderColor = null;
            if (userstates != null)
            {
                userstates.Clear();
                userstates = null;
            }
            if (xmlfilenames != null)
            {
                xmlfilenames.Clear();
                xmlfilenames = null;
            }
            if (viewselection != null)
            {
                // The table view's cell and editor handlers are removed before its grid is
                // emptied, so clearing columns and items raises no callbacks into this control.
                viewselection.CellValueChanged -= new CellValueChangedEventHandler(EvraNex_CellValueChanged);
                viewselection.ShowingEditor -= new ShowingEditorEventHandler(EvraNex_ShowingEditor);
                viewselection.CellValueChanging -= new CellValueChangedEventHandler(viewselection_CellValueChanging);
                viewselection.Grid.Columns.Clear();
                viewselection.Grid.ItemsSource = null;
                viewselection.Grid.DataContext = null;
                viewselection.DataContext = null;
                viewselection = null;
            }            
            // The status list is cleared late, after every proxy that might report progress
            // against it has been aborted.
            pdfStatuslist.Clear();
            pdfStatuslist = null;
            objFinanceForm.DataContext = null;
            objFinanceForm = null;
            // The tab control's items, data context and item source are all emptied before the
            // reference goes.
            TabControl.Items.Clear();
            TabControl.DataContext = null;
            TabControl.ItemsSource = null;
            TabControl = null;
            ZipFileName.Clear();
            ZipFileName = null;
            // Unlike most fields, param is replaced with a fresh instance instead of null.
            param = new modDigitallySignedReportsparam();
            // The root layout is released last, after every named child has been detached, and the
            // control's own Content and DataContext are cleared with it.
            LayoutRoot.DataContext = null;
            this.Content = null;
            this.DataContext = null;
            LayoutRoot = null;
        }
        #endregion
    }
}
