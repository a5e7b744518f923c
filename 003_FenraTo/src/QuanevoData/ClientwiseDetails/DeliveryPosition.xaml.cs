/*
 * Builds a delivery-position screen in three stages, each started by an asynchronous service call
 * whose completion handler starts the next. A date search loads settlement rows into the
 * exchange/booktype combo. The rows flagged NSelect are turned into SQL filter fragments, which
 * fetch the client list. Choosing a client (by lookup, typed code or pager) sends rewritten copies
 * of the combo's filter to the report service, which fills the demat transaction grid and the
 * delivery grid. FormType, fixed in the constructor, decides which settlement rows are dropped,
 * which table aliases are used and which procedure number is sent.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DeliveryPosition : BaseControl, IBaseControl
    {
        #region Members
        /// <summary>
        /// Set once by the constructor's switch; an unrecognised form string leaves it at
        /// default(FormTypeName), and that value then drives filtering, aliases and the title.
        /// </summary>
        private FormTypeName FormType { get; set;}
        /// <summary>
        /// Replaced by a new client for every settlement or client-list request; the completion
        /// handlers unsubscribe through this field, so it must still refer to the client that
        /// raised the event.
        /// </summary>
        private QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Holds the report client from the latest GetData call; Dispose aborts and unsubscribes
        /// only this one.
        /// </summary>
        private ReportDataProxy.MyServiceClient objReport = null;
        /// <summary>
        /// Settlement rows bound to the combo after filtering; FormatComboString reads their
        /// NSelect flags to decide whether a client request is made.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        private List<getSettlementMaster> _listselected = null;
        private string exch = string.Empty;
        private string strInnerQuery = string.Empty;
        /// <summary>
        /// Clients for the selected settlements: the lookup's source, the pager's range, and the
        /// table used to turn a typed code into its FIBSACCT name.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;
        protected internal List<getClientlisttable> listScrips = null;
        private Int32 _settlement = 0;
        string LostFocusOrOkClick = string.Empty;
        /// <summary>
        /// Passed to the report service; holds the form string for client and scrip wise and stays
        /// empty for stock exchange wise.
        /// </summary>
        string OptionType = string.Empty;
        /// <summary>
        /// Client code of the latest GetData call, checked against listClients when the report
        /// returns.
        /// </summary>
        string ClientFilter = string.Empty;
        #endregion 
        #region Constructor
        /// <summary>
        /// _FormType picks the mode: "brClientWise210" gives ClientWise with OptionType set,
        /// "brStockExcha176" gives StockExchWise with OptionType left empty, "brScripWiseD262"
        /// gives ScripWise with OptionType set.
        /// </summary>
        public DeliveryPosition(string _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            // Starts in typed-code mode, with the free-text code box shown and the lookup hidden,
            // until OKClick swaps them.
            leAccCode.Visibility = Visibility.Collapsed;
            ctxtAccCode.Visibility = Visibility.Visible;
            dtTransaction.DateTime = DateTime.Now;
            // Refresh and OK both end in OKClick, so they behave the same.
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return  true; };
            navCrudOK.OkFunc = () => { OKClick(); return true; };

            // Columns are built before FormType is known, so both grids have the same layout in
            // all three modes.
            GridColumnGenerator();
            switch (_FormType)
            {
                case "brClientWise210":
                    FormType = FormTypeName.ClientWise;
                    OptionType = _FormType;
                    break;
                    case "brStockExcha176":
                    FormType = FormTypeName.StockExchWise;
                    break;
                    case "brScripWiseD262":
                    FormType = FormTypeName.ScripWise;
                    OptionType = _FormType;
                    break;
            }
        }
        #endregion
        #region Methods
        /// <summary>
        /// Switches to lookup mode and selects the first client; when that changes the selection,
        /// leAccCode_SelectedIndexChanged calls GetData for it, so the client list must already be
        /// loaded for anything to show.
        /// </summary>
        private void OKClick()
        {
            leAccCode.Visibility = Visibility.Visible;
            ctxtAccCode.Visibility = Visibility.Collapsed;
            leAccCode.SelectedIndex = 0;
        }
        /// <summary>
        /// Each grid is described by six pipe-separated strings whose entries line up by position:
        /// for the demat grid the eighth entry of each gives column VALLAN, header Settlement,
        /// width 100, type N, visible Y, fixed N. The demat strings hold 26 entries, the delivery
        /// strings 27.
        /// </summary>
        public void GridColumnGenerator()
        {
           //DemaTransaction
            string Columns = "OOWNCODE|CLIENTNAME|DPCODE|DPID|EXCHCODE|BOOKTYPE|DEMAT|VALLAN|ISINCODE|EGROUP|TRANSFERDATE|COMPCODE|SHORTSCRIP|DIRCLINT|DIRNAME|RECQTY|GIVQTY|SERIAL|GIVDEPOSITORY|RECDEPOSITORY|TRANSFERFLAG|TRFEGROUP|TRFVALLAN|POOLTOPOOL|NEWTRANSACTION|NORIGINATEDFROM";
            string Headers = "Client Code|Client Name|Dp Code|Dp ID|Exchange|Book Type|Demat|Settlement|ISIN Code|E Group|Transfer Date|Comp Code|Short Scrip|Dir Client|Dir Name|Recv. Qty|Giv Qty|Serial No.|Giv Depository|Rec Depository|Transfer Flag|TRF Group|TRF Vallan|Pool To Pool|New Transaction|Originated From";
            string Widths = "100|200|100|100|100|100|100|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            string ColType = "C|C|C|C|C|C|C|N|C|C|Dt|C|C|C|C|N2|N2|N|C|C|C|C|N|C|N|N";
            string Visble = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // Only the receive and give quantities are marked Y here.
            string Fixcols = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N";
            SearchBox sb = new SearchBox();
            sb.Generate(Headers, Columns, Visble, Widths, ColType, Fixcols, gcDematTransaction, "", false, "", "");

            //Delivery Details
            Columns = "OOWNCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|EXCHCODE|CBOOKTYPECODE|BOOKTYPE|VALLAN|ISINCODE|CNDEL|NPRODUCTCODE|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NNETQTY|NNETVALUE|NDELQTY|NDELVALUE|NPHYSICALRECQTY|NNSDLRECQTY|NCDSLRECQTY|NRECTOTAL|NPHYSICALGIVQTY|NNSDLGIVQTY|NCDSLGIVQTY|NPAYTOTAL";
            Headers = "Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Booktype Code|Booktype|Settlement|ISIN Code|Delivery|Product Code|Purch Qty|Purch Value|Sales Qty|Sales Value|Net Qty|Net Value|Delivery Qty|Delivery Value|Physical Rec Qty|NSDL Rec Qty|CDSL Rec Qty|Rec Total|Physical Giv Qty|NSDL Giv Qty|CDSL Giv Qty|Pay Total";
            Widths = "100|200|100|200|100|100|100|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            ColType = "C|C|C|C|C|C|C|N|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            // The sixth slot, Booktype Code, is the only hidden column in the delivery grid.
            Visble = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            Fixcols = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            // A fresh SearchBox is created for the second grid rather than reusing the first.
            sb = new SearchBox();
            sb.Generate(Headers, Columns, Visble, Widths, ColType, Fixcols, gcDeliveryPosition, "", false, "", "");
        }
        /// <summary>
        /// Exports only the grids that already hold data, each paired with its own sheet name at
        /// the same list index; before any report is loaded both lists are passed empty.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                string caption = string.Empty;
                List<GridControl> lstgridControl = new List<GridControl>();
                List<string> lstViewControlName = new List<string>();
                
                if (gcDematTransaction.ItemsSource != null)
                {
                    lstgridControl.Add(gcDematTransaction);
                    lstViewControlName.Add("DematInstruction");
                }
                if (gcDeliveryPosition.ItemsSource != null)
                {
                    lstgridControl.Add(gcDeliveryPosition);
                    lstViewControlName.Add("DeliveryPosition");
                }
                // The header joins the financial year and the transaction date; the date is
                // written as day/month/year, so 5 March shows as 05/03 followed by the year.
                string strHeaders = string.Format("Delivery Position for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                strHeaders += string.Format("Transaction Date : {0}  ", dtTransaction.DateTime.ToString("dd/MM/yyyy"));
                TalteTra.ExportToExcel.ExportDataGrids(lstgridControl, "DeliveryPosition", lstViewControlName, strHeaders, CurrentCompany.Telnofen, string.Empty, "", AppResources.XLVersion, 0);
            }
            catch (Exception ex)
            {
                // Export failures are only written to the error log; the user sees no message from
                // this method.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Returns the filter text that Helper.ExchBookSettle builds from the combo's current
        /// selection; the exchange, book and settlement outputs are discarded and GetData uses only
        /// the returned text.
        /// </summary>
        public string GetDetails()
        {
            string strExch = string.Empty;
            string strBook = string.Empty;
            int nSettle = 0;
            string strReportTitle = string.Empty;
            strReportTitle = Helper.ExchBookSettle(cboExchangeBooktype, out strExch, out strBook, out nSettle,"");
            return strReportTitle;
        }
        #endregion
        #region Events
        /// <summary>
        /// Refresh does not reload settlements or clients; it only reselects the first client
        /// through OKClick.
        /// </summary>
        private void RefreshClick()
        {
            OKClick();
        }
        /// <summary>
        /// The decompressed result must hold at least two containers: index 0 feeds the demat grid
        /// and index 1 the delivery grid, both as modDeliveryPosition lists.
        /// </summary>
        private void objReport_DeliveryPositionCompleted(object sender, ReportDataProxy.DeliveryPositionCompletedEventArgs e)
        {
            IsLoading = false;
            List<ListContainer> lstLst = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out lstLst, true))
            {
                gcDematTransaction.ItemsSource = DeCompressor.Execute<List<modDeliveryPosition>>(lstLst[0].ListItem);
                gcDeliveryPosition.ItemsSource = DeCompressor.Execute<List<modDeliveryPosition>>(lstLst[1].ListItem);
                // Checks the requested code against the loaded client list. When listClients is
                // null no check is made; when it has no match the name box is cleared and a
                // message shown, though the grids are still filled.
                var DatalistClient = listClients == null ? null : (from p in listClients where p.OOWNCODE.Trim().Equals(ClientFilter.Trim()) select p).ToList();
                if (DatalistClient != null)
                {
                    if (!(DatalistClient.Count > 0))
                    {
                        MessageHelper.Show("Code Does not exist.");
                        txtAccName.Text = string.Empty;
                    }
                }
            }

        }
        /// <summary>
        /// First step of the chain, started by the date search; the busy flag stays set until the
        /// completion handler clears it.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                // Only the transaction date varies between calls; the other arguments are fixed.
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "", false);
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the busy flag and detaches itself first, so a failure further down still leaves
        /// the screen usable.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted(object sender, QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listSettlementEntity))
                {
                    // Filtering and preselection run only when rows came back; an empty list is
                    // still bound below, and FormatComboString then finds nothing selected.
                    if (_listSettlementEntity.Count > 0)
                    {
                        //All Auction Removed
                        _listSettlementEntity = _listSettlementEntity.Where(x => x.GROUPCODE != "FU" && x.GROUPCODE != "YA" && x.GROUPCODE != "YF").ToList();
                        // The NSelect flags set here are what FormatComboString reads to choose
                        // which settlements are queried for clients.
                        _listSettlementEntity.ForEach(x => { if (x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN") x.NSelect = true; });
                    }
                    // Scrip wise also drops rows whose SEGMENTPERMITTED is D.
                    if (FormType == FormTypeName.ScripWise)
                    {
                        _listSettlementEntity = _listSettlementEntity.Where(x => x.SEGMENTPERMITTED != "D").ToList();
                    }
                    // The combo is bound before FormatComboString runs, because that method reads
                    // the combo's text and selection.
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    FormatComboString();
                    // Refresh becomes available only after settlements load successfully.
                    navCrud.EnableButton(ButtonType.Refresh, true);
                }
                else { cboExchangeBooktype.ItemsSource = null; cboExchangeBooktype.Text = string.Empty; }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Second step of the chain: turns the preselected settlements into filter fragments and
        /// asks for the clients that match them.
        /// </summary>
        private void FormatComboString()
        {
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            // With nothing selected, no client request is made and the combo text is cleared.
            if (_listselected.Count > 0)
            {
                exch = string.Empty;_settlement = 0;
                string _NodelivQuery = string.Empty,_ScripQuery = string.Empty;Int32 _StProc = 0;

                // Fills _settlement from the combo's selection; both string outputs go to the same
                // field, exch.
                Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement, "");
                // ClientWise and ScripWise filter on the Sauda alias and StockExchWise on ExSauda;
                // all three use Demat for the second fragment and differ in the procedure number
                // sent.
                if (FormType == FormTypeName.ClientWise)
                {
                    _NodelivQuery = PrepareExchangeOption("Sauda");
                    _ScripQuery = PrepareExchangeOption("Demat");
                    _StProc = 17;
                }
                else if (FormType == FormTypeName.StockExchWise)
                {
                    _NodelivQuery = PrepareExchangeOption("ExSauda");
                    _ScripQuery = PrepareExchangeOption("Demat");
                    _StProc = 16;
                }
                else if (FormType == FormTypeName.ScripWise)
                {
                    _NodelivQuery = PrepareExchangeOption("Sauda");
                    _ScripQuery = PrepareExchangeOption("Demat");
                    _StProc = 20;
                }
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getDelSharesClListCompleted += new EventHandler<QueryDataProxy.getDelSharesClListCompletedEventArgs>(objQuanevo_getDelSharesClListCompleted);
                // Passes new DateTime() as the date rather than the transaction date.
                objQuanevo.getDelSharesClListAsync(_StProc, string.Empty, _NodelivQuery, _ScripQuery, new DateTime(), null);
            }
            else cboExchangeBooktype.Text = string.Empty;
        }
        /// <summary>
        /// Completes the second step by binding the client list to the lookup and sizing the pager.
        /// </summary>
        private void objQuanevo_getDelSharesClListCompleted(object sender, QueryDataProxy.getDelSharesClListCompletedEventArgs e)
        {
            IsLoading = false;
            objQuanevo.getDelSharesClListCompleted -= new EventHandler<QueryDataProxy.getDelSharesClListCompletedEventArgs>(objQuanevo_getDelSharesClListCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients))
                {
                    leAccCode.ItemsSource = listClients;
                    // The pager count equals the number of clients, and
                    // ActionControl_PagerIndexChanged matches its index against RECORDNUMBER.
                    navCrud.TotalCount = listClients.Count;
                }
                else
                {
                    // This branch runs whenever the error check or decompression fails, not only
                    // when the result is empty.
                    ErrorWindow.Result _msg = MessageHelper.Show("No record found for selected settlement.", "No Record");
                    if (_msg == ErrorWindow.Result.OK)
                        cboExchangeBooktype.Focus();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds a SQL condition from the combo text. Example: text "NSE-N-101;BSE-FU-45" with
        /// alias Sauda in client wise mode keeps only the first part and returns " and ( (
        /// Sauda.Exchcode = '...' and Sauda.Egroup = '...' and Sauda.Vallan = ... ) ) ", with the
        /// values passed through Helper.SqlText and Helper.SqlNumber.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            // The field is shared, so it is reset on every call; otherwise one alias's fragment
            // would carry into the next.
            strInnerQuery = string.Empty;
            string[] strByGroup, strExchbook; const char SEP = ';';
            string strValue = ((AppControls.MyLookUp)cboExchangeBooktype).Text;
            // Split returns at least one element, so empty combo text gives one empty part, which
            // has no '-' and is skipped below, leaving an empty result.
            strByGroup = strValue.Split(SEP);
            if (strByGroup.Length > 0)
                foreach (string strOpt in strByGroup)
                {
                    // Each part is read as exchange, group and settlement, in that order, at
                    // indexes 0, 1 and 2.
                    strExchbook = (strOpt).Split('-'); // Segment,Booktype,Settlement
                    if (strExchbook.Length > 1)
                    {
                        if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.ScripWise)
                        {
                            // The Sauda alias skips groups FU, YF, YE and FB; the final else
                            // branch, used for Demat, skips only FU, YF and YE, so FB settlements
                            // reach the Demat filter but not the Sauda one.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                // Each kept part adds one bracketed condition ending in "or", and
                                // the alias is written into every column reference.
                                if (strExchbook[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && strExchbook[1].Trim().ToUpperInvariant() != "YF" && strExchbook[1].Trim().ToUpperInvariant() != "YE" && strExchbook[1].Trim().ToUpperInvariant() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                            else if (_Alias.ToUpperInvariant() == "NODELIV")
                            {
                                if (strExchbook[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" && strExchbook[1].Trim().ToUpperInvariant() != "YF" && strExchbook[1].Trim().ToUpperInvariant() != "YE" && strExchbook[1].Trim().ToUpperInvariant() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                            else
                            {
                                if (strExchbook[1].Trim().ToUpperInvariant() != "FU" && strExchbook[1].Trim().ToUpperInvariant() != "YF" && strExchbook[1].Trim().ToUpperInvariant() != "YE")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                        }
                        else if (FormType == FormTypeName.StockExchWise)
                        {
                            // Stock exchange wise uses the same exclusions, applied to the ExSauda
                            // alias.
                            if (_Alias.ToUpperInvariant() == "EXSAUDA")
                            {
                                if (strExchbook[1].Trim().ToUpperInvariant() != "FU" & strExchbook[1].Trim().ToUpperInvariant() != "YF" & strExchbook[1].Trim().ToUpperInvariant() != "YE" & strExchbook[1].Trim().ToUpperInvariant() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                            else if (_Alias.ToUpperInvariant() == "NODELIV")
                            {
                                if (strExchbook[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & strExchbook[1].Trim().ToUpperInvariant() != "YF" & strExchbook[1].Trim().ToUpperInvariant() != "YE" & strExchbook[1].Trim().ToUpperInvariant() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchange = '{1}' and {2}.Booktype = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                            else
                            {
                                if (strExchbook[1].Trim().ToUpperInvariant() != "FU" && strExchbook[1].Trim().ToUpperInvariant() != "YF" && strExchbook[1].Trim().ToUpperInvariant() != "YE")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, Helper.SqlText(strExchbook[0].Trim().ToUpperInvariant()), _Alias, Helper.SqlText(strExchbook[1].Trim().ToUpperInvariant()), _Alias, Helper.SqlNumber(strExchbook[2]));
                            }
                        }
                        
                    }
                }
            // Removes the trailing "or" from the last condition and wraps everything so that the
            // caller can append it to an existing where clause; an empty string stays empty.
            if (strInnerQuery.Length > 0) strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            return strInnerQuery;
        }
        /// <summary>
        /// Uses the lookup's text as the client code and shows the selected row's FIBSACCT as the
        /// name.
        /// </summary>
        private void SelectedIndex()
        {
            if (leAccCode.SelectedItem != null)
            {
                GetData(leAccCode.Text);
                var v = (leAccCode.SelectedItem as getClientlisttable);
                txtAccName.Text = v.FIBSACCT;
            }
        }
        private void leAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SelectedIndex();

        }
        /// <summary>
        /// Third step: rewrites the combo's Sauda-based filter into one copy per table and sends
        /// them all to the report service together with the client code.
        /// </summary>
        private void GetData(string Client)
        {
            ClientFilter = Client;
            string strReportTitle = GetDetails();
            IsLoading = true;
            // Copied from the filter text but not used below.
            string nodelivBooking = strReportTitle;
            string final1 = strReportTitle.Replace("Sauda.", "Shrinout.");
            // FoSauda is replaced before Sauda so that "FoSauda." becomes "Demat." instead of
            // "FoDemat."; final3 below replaces only "Sauda.", so "FoSauda." becomes "FoDemat."
            // there.
            string Demat = strReportTitle.Replace("FoSauda.", "Demat.");
            Demat = Demat.Replace("Sauda.", "Demat.");
            string Sauda = strReportTitle.Replace("Sauda.", "Nodeliv.");
            string final3 = strReportTitle.Replace("Sauda.", "Demat.");
            // Points the main filter at the clearing columns: "Sauda.Exchcode = 'X'" becomes
            // "Sauda.cClearexchcode = 'X'".
            strReportTitle = strReportTitle.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
            strReportTitle = strReportTitle.Replace("Sauda.Egroup", "Sauda.cClearbooktypecode");
            strReportTitle = strReportTitle.Replace("Sauda.Vallan", "Sauda.nClearvallan");
            // Runs after the clearing renames, which match only the plain "Sauda." prefix; stock
            // exchange wise then turns "Sauda.cClearexchcode" into "ExSauda.cClearexchcode".
            if (FormType.Equals(FormTypeName.StockExchWise))
            {
                strReportTitle = strReportTitle.Replace("Sauda", "ExSauda");
            }

            // Each call creates a new report client and handler, and the field keeps only the
            // latest one.
            objReport = ServiceFactory.CreateMyReportsClient();
            objReport.DeliveryPositionCompleted += new EventHandler<ReportDataProxy.DeliveryPositionCompletedEventArgs>(objReport_DeliveryPositionCompleted);
            // Argument order: Demat filter, client code, the Nodeliv copy, the Shrinout copy,
            // final3, the clearing filter, OptionType.
            objReport.DeliveryPositionAsync(Demat, ClientFilter, string.Empty, "",  "", Sauda, final1, final3, strReportTitle, OptionType,
                string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, "");
        }
        /// <summary>
        /// A typed code is sent to the report even if it is not in the loaded list; in that case
        /// the report completion shows "Code Does not exist." and the name is looked up here only
        /// when a match exists.
        /// </summary>
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            
            List<getClientlisttable> DatalistClient;
            if (ctxtAccCode.Text != string.Empty)
            {
                GetData(ctxtAccCode.Text);
                DatalistClient = listClients == null ? null : (from p in listClients where p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim()) select p).ToList();
                if (DatalistClient != null)
                    if (DatalistClient.Count > 0)
                        txtAccName.Text = DatalistClient[0].FIBSACCT;
            }
            else
                MessageHelper.Show("Code cannot be left Empty.");
        }

        /// <summary>
        /// e is the pager position, matched against each client's RECORDNUMBER; the matched client
        /// is loaded and both the code and name boxes are synced to it.
        /// </summary>
        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            try
            {
                if (listClients != null)
                    if (listClients.Count > 0)
                    {
                        var DatalistClient = listClients.Where(p => p.RECORDNUMBER.Equals(e)).ToList();
                        if (DatalistClient.Count > 0)
                        {
                            GetData(DatalistClient[0].OOWNCODE);
                            txtAccName.Text = DatalistClient[0].FIBSACCT;
                            ctxtAccCode.Text = DatalistClient[0].OOWNCODE;
                        }
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private void gcDematTransaction_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            if (gcDematTransaction.ItemsSource == null) { return; }
        }
        /// <summary>
        /// The date search is the only entry point that reloads settlements, and so the client
        /// list.
        /// </summary>
        private void DateSearchClick_Click(object sender, RoutedEventArgs e)
        {
            CallSettlementDetails();
        }
        #endregion
        #region Shortcut keys

        /// <summary>
        /// Sets the base control's flag that shows the shortcut key panel.
        /// </summary>
        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the help grid with key names, key combinations and descriptions.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lst = new List<tbllds>();
            lst.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lst.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lst.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lst.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
            lst.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
            lst.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
            lst.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            ShortcutKeyInfo.FillGrid(lst, true);
        }
        #endregion
        #region IBaseControl

        /// <summary>
        /// An unrecognised form type gives an empty title.
        /// </summary>
        public string GetTitle()
        {
            string Title = string.Empty;
            if (FormType == FormTypeName.ClientWise) Title = "Client Wise Delivery Position";
            if (FormType == FormTypeName.ScripWise) Title = "Security Wise Delivery Position";
            if (FormType == FormTypeName.StockExchWise) Title = "Stock Exchange Wise Delivery Position";
            return Title;
        }
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focus starts on the date because the date search starts the whole load chain.
            get { return dtTransaction; }
        }
        #endregion
        #region Dispose
        /// <summary>
        /// Aborts any service clients still held, detaches handlers, unbinds the grids and lookups,
        /// then drops every control and data reference; the control cannot be used after this.
        /// </summary>
        public void Dispose()
        {
            if (objQuanevo != null)
                objQuanevo.Abort();
            if (objReport != null)
                objReport.Abort();

            leAccCode.SelectedIndexChanged -= new RoutedEventHandler(leAccCode_SelectedIndexChanged);
            ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
            navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(ActionControl_PagerIndexChanged);

            gcDematTransaction.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gcDematTransaction_CurrentItemChanged);

            DateSearchClick.Click -= new System.Windows.Input.MouseButtonEventHandler(DateSearchClick_Click);
            if (objReport != null)
                objReport.DeliveryPositionCompleted -= new EventHandler<ReportDataProxy.DeliveryPositionCompletedEventArgs>(objReport_DeliveryPositionCompleted);
            if (objQuanevo != null)
            {
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getDelSharesClListCompleted -= new EventHandler<QueryDataProxy.getDelSharesClListCompletedEventArgs>(objQuanevo_getDelSharesClListCompleted);
            }
            // Data sources are cleared while the control references still exist, before the
            // references are set to null below.
            cboExchangeBooktype.ItemsSource = null;
            leAccCode.ItemsSource = null;
            gcDematTransaction.ItemsSource = null;
            gcDeliveryPosition.ItemsSource = null;

            exch = null;
            strInnerQuery = null;
            LostFocusOrOkClick = null;
            OptionType = null;
            ClientFilter = null;

            this._CurrActionControl = null;
            ShortcutKeyInfo.FillGrid(null, true);
            this.navCrud.RefreshFunc = null;
            this.navCrud.ExportToExcelFunc = null;
            this.navCrud.PrintFunc = null;
            this.navCrudOK.OkFunc = null;
            this.cboExchangeBooktype = null;
            this.leAccCode = null;
            this.gcDematTransaction = null;
            this.gcDeliveryPosition = null;
            objQuanevo = null;
            objReport = null;
            _listSettlementEntity = null;
            _listselected = null;
            listClients = null;
            listScrips = null;            
            this.dtTransaction = null;
            this.cboExchangeBooktype = null;            
            this.navCrudOK = null;
            this.ctxtAccCode = null;
            this.txtAccName = null;
            this.navCrud = null;
            this.DataContext = null;
            this.Content = null;
            this.LayoutRoot = null;
            this.layoutGroup1 = null;
            this.layoutGroup2 = null;
            this.layoutGroup3 = null;
            this.layoutItem1 = null;
            this.layoutItem2 = null;
            this.layoutGroup22 = null;
            this.lcAcccode = null;
            this.TopLay = null;
        }
        #endregion
    }
}
