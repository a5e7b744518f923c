/*
 * Shows one client's brokerage figures in three grids: two are fed by a turnover report service
 * and one by an internet trading volume service. On Loaded the grid columns are built from
 * pipe-delimited definition strings. GetBrokerageDet reads ClientCode and the date fields, clears
 * the grids, reports Loading through the static UpdateTabIndicator callback and starts three
 * asynchronous requests. Each completion handler binds its grid and sets one of three flags, and
 * Loaded is reported only after all three flags are set. Dispose aborts the service clients,
 * detaches their handlers and empties the grids and layout containers.
 */
using System;
using System.Windows.Controls;
using AppControls;
using Model;
using System.Windows;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using FenraTo.SystemSupportProxy;
using FenraTo.MISReportProxy;
namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    public partial class BrokerageDashBoard : BaseControl, IBaseControl
    {
        #region Global Declarations

        /// <summary>
        /// The six column-definition strings below are overwritten once per grid in
        /// GridColumnGenerator and passed to SearchBox.Generate; entries at the same position in
        /// each string describe one column.
        /// </summary>
        private String lcFieldHeader = String.Empty;
        private String lnColumnWidth = String.Empty;
        private String lcDataType = String.Empty;
        private String lcFieldName = String.Empty;
        private String lcColumnVisible = String.Empty;
        private String lcColumnSummary = String.Empty;
        private SearchBox _GridGenerator = null;
        String _ClientCode;
        /// <summary>
        /// Read only when GetBrokerageDet starts, and sent as the client argument of all three
        /// service requests, so changing it later does not affect requests already sent.
        /// </summary>
        public String ClientCode
        {
            get { return _ClientCode; }
            set { _ClientCode = value; }
        }
        /// <summary>
        /// Static, so one handler is shared by every instance of this control; it receives Loading
        /// when a fetch starts and Loaded once all three grids have reported, and each call site
        /// checks it for null first.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Recreated on each GetBrokerageDet; both turnover requests go through this one instance
        /// and share one completion handler.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;
        SystemSupportServiceClient loSys = null;
        /// <summary>
        /// Start and end of the period sent to all three requests; both default to the day the
        /// control is constructed.
        /// </summary>
        public DateTime tdStartDate = DateTime.Today;
        public DateTime tdEndDate = DateTime.Today;
        String lcFirmFilter = string.Empty;
        /// <summary>
        /// Completion flags for grdBrok1, grdBrok2 and grdBrok3 respectively; chekIndicator reports
        /// Loaded only when all three are true.
        /// </summary>
        bool gr1 = false;
        bool gr2 = false;
        bool gr3 = false;
        #endregion
        public BrokerageDashBoard()
        {
            InitializeComponent();
            // WPF can raise Loaded more than once, for example when the control is re-added to the
            // visual tree, and GridColumnGenerator runs again each time.
            Loaded += DashBoardScreen_Loaded;
            
        }

        private void DashBoardScreen_Loaded(object sender, RoutedEventArgs e)
        {
            GridColumnGenerator();
           

        }
        /// <summary>
        /// For each grid it assigns the six shared definition strings and then calls Generate on a
        /// new SearchBox with that grid, so each assignment block must stay ahead of its own
        /// Generate call.
        /// </summary>
        private void GridColumnGenerator()
        {
            
            // First grid, one row per exchange type. The field and header lists hold 36 entries
            // each; percentage columns are typed N4 and amounts N2, and the first three columns,
            // every percentage column and the last two turnover columns are marked N in the
            // summary list.
            lcFieldName = "OOWNCODE|CEXCHTYPE|DLASTTRADEDATE|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER|NNETJOBPER|NNETDELPER|NNETFUTPER|NNETOPTPER|NNETTOTPER|NEXOPTVOL|NASOPTVOL";
            lcFieldHeader = "Client Code|Exch. Type|Last Trade Date|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %|Net Job %|Net Del %|Net Fut %|Net Opt %|Net Tot %|Ex. Turnover|As. Turnover";
            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "90|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|100|100";
            lcDataType = "C|C|D|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4|N4|N4|N4|N4|N4|N2|N2";
            lcColumnSummary = "N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
            _GridGenerator = new SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBrok1, "", false, "", "");

            // Same layout as the first grid except the second column, which is the month instead
            // of the exchange type and is 80 wide instead of 120.
            lcFieldName = "OOWNCODE|CMONTH|DLASTTRADEDATE|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER|NNETJOBPER|NNETDELPER|NNETFUTPER|NNETOPTPER|NNETTOTPER|NEXOPTVOL|NASOPTVOL";
            lcFieldHeader = "Client Code|Month|Last Trade Date|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %|Net Job %|Net Del %|Net Fut %|Net Opt %|Net Tot %|Ex. Turnover|As. Turnover";
            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "90|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|100|100";
            lcDataType = "C|C|D|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4|N4|N4|N4|N4|N4|N2|N2";
            lcColumnSummary = "N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
            _GridGenerator = new SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBrok2, "", false, "", "");

            // Third grid, for the internet trading volume rows: ten columns with the client code
            // hidden, the date typed DT and the trade count typed N; every column from Tot. Trades
            // on is summed.
            lcFieldName = "CSOURCETYPE|CCLIENTCODE|DTRANSACTIONDATE|NTOTALTRADES|NPURCHTURN|NSALESTURN|NTOTALTURN|NGROSSBROK|NSUBBROKERAGE|NREFUNDBROK";
            lcFieldHeader = "Source Type|Client Code|Last Trade Dt|Tot. Trades|Purch. Turn|Sales Turn|Total Turn|Gross Brok.|Sub Brok.|Refund Brok.";
            lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "60|100|70|70|100|100|100|100|100|100";
            lcDataType = "C|C|DT|N|N2|N2|N2|N2|N2|N2";
            lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y";
            _GridGenerator = new SearchBox();
            _GridGenerator.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBrok3, "", false, "", "");
        }
        /// <summary>
        /// Results arrive on the completion handlers, not here, so the grids are still empty when
        /// this method returns.
        /// </summary>
        public void GetBrokerageDet()
        {
            int pnOrderBy = 1;
            String pcFilter = "";
            int pnLocationCode = 1;
            String pcFirmFilter = "";
            int pnNodeType = 1;
            int pnNodeCode = 9999999;
            DateTime pdStartDate = tdStartDate;
            DateTime pdEndDate = tdEndDate;
            int pnSourceMode = 0;
            String pcCostFile = "ClientTurn580";
            String pcClient = this.ClientCode;
            // Clearing the sources first means a failed or empty reply leaves its grid blank
            // instead of showing the previous client's rows.
            grdBrok1.ItemsSource = null;
            grdBrok3.ItemsSource = grdBrok1.ItemsSource = grdBrok2.ItemsSource = null;
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.BrokerageDashBoard, PageStatus.Loading);
            // Removing the handler from the previous client keeps its late replies from binding
            // stale rows when this method runs again before they arrive.
            if (loWebSrv != null)
                loWebSrv.GetTurnoverCompleted -= new EventHandler<GetTurnoverCompletedEventArgs>(loWebSrv_GetTurnoverCompleted);
            // The handler is attached before either request is sent, so neither reply can arrive
            // unhandled.
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.GetTurnoverCompleted += new EventHandler<GetTurnoverCompletedEventArgs>(loWebSrv_GetTurnoverCompleted);
            // The two turnover requests differ only in the code 1012 versus 1013 and in the
            // user-state tag, Brok1 or Brok2, which the shared completion handler uses to choose
            // the grid.
            loWebSrv.GetTurnoverAsync(pnOrderBy, pcFilter, pnLocationCode,
                pcFirmFilter, pnNodeType, pnNodeCode, pdStartDate, pdEndDate, pnSourceMode, 1012, 0, 
                CurrentCompany.BackEnd, "", "", 1, 0, 1, lcFirmFilter,1, "", 1, "", 1, "", "", "", pcCostFile, "", "", 1, 1, 0, 0, pcClient, "Brok1"
            );
            loWebSrv.GetTurnoverAsync(pnOrderBy, pcFilter, pnLocationCode,
               pcFirmFilter, pnNodeType, pnNodeCode, pdStartDate, pdEndDate, pnSourceMode, 1013, 0,
               CurrentCompany.BackEnd, "", "", 1, 0, 1, lcFirmFilter, 1, "", 1, "", 1, "", "", "", pcCostFile, "", "", 1, 1, 0, 0, pcClient, "Brok2"
           );
            if (loSys != null)
                loSys.getInternetTradingvolumeCompleted -= new EventHandler<getInternetTradingvolumeCompletedEventArgs>(loSys_getInternetTradingvolumeCompleted);
            loSys = ServiceFactory.CreateSystemSupportClient();
            // This handler is added fresh on every call and is detached inside the completion
            // handler, or from the previous client when a reload starts first, so the count stays at one.
            loSys.getInternetTradingvolumeCompleted += new EventHandler<getInternetTradingvolumeCompletedEventArgs>(loSys_getInternetTradingvolumeCompleted);
            // The last argument is the user state, passed as null because this reply has a handler
            // of its own.
            loSys.getInternetTradingvolumeAsync(0,pdStartDate,pdEndDate,"", 1, pcClient,null);
        }

        /// <summary>
        /// Fills grdBrok3 from the first decompressed container. The handler detaches itself on
        /// entry, so each attachment made in GetBrokerageDet serves exactly one reply.
        /// </summary>
        private void loSys_getInternetTradingvolumeCompleted(object sender, getInternetTradingvolumeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loSys.getInternetTradingvolumeCompleted -= new EventHandler<getInternetTradingvolumeCompletedEventArgs>(loSys_getInternetTradingvolumeCompleted);
                List<ListContainer> loVal;
                // Only when the error check and the decompression both succeed is gr3 set and
                // chekIndicator called; otherwise Loaded is not reported for this load.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loVal))
                {
                    gr3 = true;
                    List<ModIntTradVolSC> LoRes = new List<ModIntTradVolSC>();
                    LoRes = DeCompressor.Execute<List<ModIntTradVolSC>>(loVal[0].ListItem);
                    // A null or empty list leaves grdBrok3 with the null source set in
                    // GetBrokerageDet, but gr3 is already true, so the indicator can still
                    // complete.
                    if (LoRes != null && LoRes.Count > 0)
                        grdBrok3.ItemsSource = LoRes;
                    chekIndicator();
                }
            }
            catch (Exception ex)
            {
                // Any exception, including a missing container at index 0, is logged with the
                // method name and not rethrown.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Both turnover replies come here; e.UserState decides whether the rows go to grdBrok1 or
        /// grdBrok2. Unlike the volume handler, this one stays attached so it can receive the
        /// second reply.
        /// </summary>
        void loWebSrv_GetTurnoverCompleted(object sender, GetTurnoverCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<ListContainer> loVal;
                // The extra arguments give ErrorHandle a caption and the text for an empty result;
                // if the check or the decompression fails, no flag is set and no grid is bound.
                if (DeCompressor.ErrorHandle(e.Error, "Service Message", null, "No Details exist for Criteria selected by you") && DeCompressor.Execute(e.Result, e.Error, out loVal))
                {
                    List<ClientBiFurcationSC> loRes;
                    if (e.UserState == "Brok1")
                    {
                        gr1 = true;
                        // Both reports read their rows from the container at position 12; a
                        // shorter list throws and is logged below.
                        loRes= DeCompressor.Execute<List<ClientBiFurcationSC>>(loVal[12].ListItem);
                        grdBrok1.ItemsSource = loRes;
                    }
                    if (e.UserState == "Brok2")
                    {
                        gr2 = true;
                        loRes = DeCompressor.Execute<List<ClientBiFurcationSC>>(loVal[12].ListItem);
                        grdBrok2.ItemsSource = loRes;
                    }
                    // Called after each reply, so whichever of the three replies arrives last
                    // triggers the Loaded status.
                    chekIndicator();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        
        }
        /// <summary>
        /// Sends Loaded only when all three flags are true; while any flag is false it does
        /// nothing.
        /// </summary>
        private void chekIndicator()
        {
            if (gr1 && gr2 && gr3)
            {
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.BrokerageDashBoard, PageStatus.Loaded);
            }
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            // Fixed title returned through IBaseControl.
            return "Dash Board Brokerage";
        }

        public Control DefaultFocusableControl
        {
            // No control is offered for initial focus.
            get { return null; }
        }

        /// <summary>
        /// Aborts and detaches both service clients so no late reply reaches the handlers, then
        /// empties each grid's summaries, items and columns before nulling the named elements, and
        /// ends with the layout containers.
        /// </summary>
        public void Dispose()
        {
            ClientCode=null;
            lcColumnSummary = null;
            lcColumnVisible = null;
            lcFieldName = null;
            _ClientCode = null;
            lcDataType = null;
            lnColumnWidth = null;
            lcFieldHeader = null;
            lcFirmFilter = null;
            _GridGenerator = null;
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.GetTurnoverCompleted -= new EventHandler<GetTurnoverCompletedEventArgs>(loWebSrv_GetTurnoverCompleted);
                loWebSrv = null;
            }
            if (loSys != null)
            {
                loSys.getInternetTradingvolumeCompleted -= new EventHandler<getInternetTradingvolumeCompletedEventArgs>(loSys_getInternetTradingvolumeCompleted);
                loSys.Abort();
            }
            loSys = null;

            // Summaries and columns are cleared along with the items so the grid keeps no
            // reference to the generated column definitions or the bound rows.
            if (this.grdBrok1 != null)
            {
                this.grdBrok1.DataContext = null;
                this.grdBrok1.TotalSummary.Clear();
                this.grdBrok1.GroupSummary.Clear();
                this.grdBrok1.ItemsSource = null;
                this.grdBrok1.Columns.Clear();
            }
            // vwDashBoardMisc, vwCLientDet and vwMiscIncome are named elements that are nulled
            // along with the grids.
            vwDashBoardMisc = null;
            grdBrok1 = null;
            if (this.grdBrok3 != null)
            {
                this.grdBrok3.DataContext = null;
                this.grdBrok3.TotalSummary.Clear();
                this.grdBrok3.GroupSummary.Clear();
                this.grdBrok3.ItemsSource = null;
                this.grdBrok3.Columns.Clear();
            }
            vwCLientDet = null;
            grdBrok3 = null;
             if (this.grdBrok2 != null)
            {
                this.grdBrok2.DataContext = null;
                this.grdBrok2.TotalSummary.Clear();
                this.grdBrok2.GroupSummary.Clear();
                this.grdBrok2.ItemsSource = null;
                this.grdBrok2.Columns.Clear();
            }
            vwMiscIncome = null;
            grdBrok2 = null;
            // The layout containers are emptied last, after the grids have been cleared.
            this.lytsubGrpMisc.DataContext = null;
            this.lytsubGrpMisc.Children.Clear();
            lytsubGrpMisc = null;
            this.lytGrpMisc.DataContext = null;
            this.lytGrpMisc.Children.Clear();
            lytGrpMisc=null;
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

        #endregion
    }
}
