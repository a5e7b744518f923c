/*
 * Runs a margin funding risk dashboard made of five grids, plus a per-client zoom tab.
 * FillGridData sends one asynchronous service request, and its completion handler splits every
 * returned record into five column groups, one per grid. A row double-click sends a second request
 * for the client in tcClientcode. Its handler runs the XML parser methods below over the same
 * zipped result, binds the eleven lists to a new MarZoom view, and derives summary totals from
 * text fields that some of those parsers fill in. Parsers share loResult, the stream fields and
 * the total strings, so a total is only valid once its parser has run. Dispose aborts both clients
 * and drops the cached data.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Shapes;

using AppControls;
using System.Xml;
using System.Xml.Linq;
using System.IO;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using System.ServiceModel;
using System.IO.IsolatedStorage;
using Model;
using FenraTo.LDErrorWriter;

namespace FenraTo
{
    public partial class MarRiskMonitordashboard : BaseControl, IBaseControl
    {
        #region ...Destructor...

        /// <summary>
        /// Static, so one callback serves every instance of this control. It is invoked with
        /// Loading when a grid request starts and with Ready when that request's completion handler
        /// runs, and calls are skipped while nothing is assigned.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator = null;

        /// <summary>
        /// Tears the control down: it aborts any service client that is still held, detaches the
        /// completion handlers, and nulls the cached lists and strings. Calling it twice is
        /// harmless, because each client is checked for null before use and set to null afterwards.
        /// </summary>
        public void Dispose()
        {
            if (objService != null)
            {
                // Abort on a WCF client drops the channel at once, without waiting for a pending
                // asynchronous call to finish.
                objService.Abort();
                // Removing a new delegate built from the same instance method works, because
                // delegates compare equal by target and method. The handler also detaches itself
                // when it runs, so this removal only matters if Dispose comes first.
                objService.MarginFundingriskfactorCompleted -= new EventHandler<FenraTo.QueryDataProxy.MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
                objService = null;
            }

            if (loSvc1 != null)
            {
                loSvc1.Abort();
                loSvc1.LD_MarginFundingBreakupCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);
                loSvc1 = null;
            }
            loMarZoom = null;

            // Empties the list that was deserialized from the summary result before the reference
            // is dropped. The five grid lists hold their own projected copies and are not touched
            // here.
            if (loMarRiskMonitorData != null)
                loMarRiskMonitorData.Clear();
            loMarRiskMonitorData = null;
            p_Error = lcXmlFileName = tcClientcode = tcClientname = tcBranchcode = lcTotalNetValue = lcFinancialPos = lcTaxes = lcTotalOSSettlement = lcTotalPCSpanTotal = null;
            loResult = null;
            mContainer = null;
            loNetStock = null;
            loOsSettle = null;
            loTaxes = null;
            loPCSpanTotal = null;
            loOsSettlement = null;
            loFinance = null;
            loMarfinance = null;
            loMfnotional = null;
            loFoposition = null;
            loExSpantotal = null;
            loSpanbreakup = null;
            loCollateral = null;
            loScripcollateral = null;
            lcStream = null;
            lcStreamReader = null;
            app = null;
            Col11 = Col12 = Col13 = Col14 = Col15 = Col16 = Col17 = Col18 = Col19 = Col110 = Col111 = null;
        }

        #endregion ...Destructor...

        #region ...Variables & Constants...
        
        //Call Service Variables
        QueryDataProxy.QuanevoDataServiceClient objService = null;
        /// <summary>
        /// Holds the breakup client created on each row double-click, and objService holds the
        /// summary client created on each FillGridData call. A new instance replaces the field on
        /// every call, and the completion handler unsubscribes through whatever instance the field
        /// holds when it runs.
        /// </summary>
        ServiceReference1.Service1Client loSvc1 = null;

        //Global Static objects
        public App app = (App)App.Current;

        //Loacl Object Variables
        FenraTo.MarZoom loMarZoom = null;
        /// <summary>
        /// Full records deserialized from the summary response. They are the single source for the
        /// five grid projections built in the summary completion handler.
        /// </summary>
        List<Model.ModelMarRiskMonitor> loMarRiskMonitorData = null;
        /// <summary>
        /// _loGrid1 to _loGrid5 each hold one projection of loMarRiskMonitorData. They share its
        /// row order, so row i in every grid comes from the same source record.
        /// </summary>
        List<Model.ModelMarRiskMonitor> _loGrid1 = null;
        List<Model.ModelMarRiskMonitor> _loGrid2 = null;
        List<Model.ModelMarRiskMonitor> _loGrid3 = null;
        List<Model.ModelMarRiskMonitor> _loGrid4 = null;
        List<Model.ModelMarRiskMonitor> _loGrid5 = null;
        
        //private Member Variables
        private string p_Error = string.Empty;
        /// <summary>
        /// Reset to empty before the summary call, and sent in that state to both service methods.
        /// </summary>
        private string lcXmlFileName = string.Empty;

        //public Member Variables
        public string tcClientcode = string.Empty;
        /// <summary>
        /// Sent only with the breakup request, alongside tcClientcode. The summary request does not
        /// include it.
        /// </summary>
        public string tcBranchcode = string.Empty;
        private string tcClientname = string.Empty;        
        /// <summary>
        /// These dates default to DateTime.MinValue and are passed through unchanged if the caller
        /// does not set them before FillGridData or a row double-click.
        /// </summary>
        public DateTime tdTransactiondate = DateTime.MinValue;
        public DateTime tdCashPayindate = DateTime.MinValue;
        public DateTime tdFOPayindate = DateTime.MinValue;
        public DateTime tdIntstartdate = DateTime.MinValue;
        public DateTime tdIntenddate = DateTime.MinValue;
        public DateTime tdSpandate = DateTime.MinValue;
        public DateTime tdPoadate = DateTime.MinValue;
        string tcDatacriteria = string.Empty;
        string tcDbfalias = string.Empty;
        
        string lcIudsstring = string.Empty;
        string lcCudsstring = string.Empty;
        public string lcFirmstring = string.Empty;
        /// <summary>
        /// Sent as the first argument of both service calls.
        /// </summary>
        string tcBackend = "Oracleyn";

        /// <summary>
        /// Assigned by callers but not read by any method in this class.
        /// </summary>
        public string tcFormulatype = string.Empty;
        /// <summary>
        /// Semicolons in this filter are turned into commas by FillGridData, which writes the
        /// result back into this field. Because of that write-back, calling FillGridData again
        /// leaves the value unchanged.
        /// </summary>
        public string tcExchangeFilter = string.Empty;
        public string lcExchangecode = string.Empty;
        
        /// <summary>
        /// Rebuilt by every parser method and returned to the caller as a one-element list that
        /// wraps the typed list. A later parser call replaces it, so callers keep their own
        /// reference to the returned list rather than rereading this field.
        /// </summary>
        List<object> loResult = null;
        List<Model.ListContainer> mContainer = null;

        /// <summary>
        /// Written by NetStock, NetStockNegative and NetStockPositive alike, so after the breakup
        /// handler runs it holds whichever of these ran last.
        /// </summary>
        List<tblNetstock> loNetStock = null;
        List<tblOssettle> loOsSettle = null;
        /// <summary>
        /// loTaxes, loPCSpanTotal and loOsSettlement hold disjoint subsets of the tblOssettle rows,
        /// split by scrip code: codes starting with "*", codes equal to PCSPAN after trimming, and
        /// every other code.
        /// </summary>
        List<tblOssettle> loTaxes = null;
        List<tblOssettle> loPCSpanTotal = null;
        List<tblOssettle> loOsSettlement = null;
        List<tblfinance> loFinance = null;
        List<tblMarfinance> loMarfinance = null;
        List<tblMfnotional> loMfnotional = null;
        List<tblFoposition> loFoposition = null;
        List<tblExspantotal> loExSpantotal = null;
        List<tblSpanbreakup> loSpanbreakup = null;
        List<tblCollateral> loCollateral = null;
        List<tblScripcollateral> loScripcollateral = null;
        
        //parameters
        public double tnHaircut = 0.00;
        /// <summary>
        /// The public fields from here to ExpColPos are criteria that the caller sets before
        /// FillGridData or a row double-click. Most of them go straight into both service calls in
        /// the same argument positions.
        /// </summary>
        public double tnlosspercentage = 0.00;
        public double tnProfitpercentage = 0.00;
        public double tnOssalesper = 0.00;
        /// <summary>
        /// tnOssalesper is the value actually sent, as a double in the summary call and rounded to
        /// int in the breakup call. This field is not passed to either service.
        /// </summary>
        public double tnOssalespercentage = 0.00;
        public double tnChargeabove = 0.00;
        public bool tlCategoryclient = false;
        public short tnDatasessionid = 0;
        public int tnExcludevb = 0;
        public int tnAngleselection = 0;
        /// <summary>
        /// Starts at 1, unlike the neighbouring flags, which start at 0.
        /// </summary>
        public int tnProductgroup = 1;
        public int tnBalancemargin = 0;
        public int tnIgnorespan = 0;
        public int tnClearbalance = 0;
        public int tnClearStocks = 0;
        public int tnLoginFirmSetting = 0;
        public int tnFuturereceipt = 0;
        public int tnExcludeSuspendedscrip = 0;
        public int tnIgnorecusaaccount = 0;
        public int tnLedgerBalance = 0;
        public int tnNetMargin = 0;
        public int tnTransfermodeclearance = 0;
        public int tnChargeInterest = 0;
        public int tnCreditInterest = 0;
        public int tnExcludefo = 0;
        public int tnSetoff = 0;
        public int tnIncludemargin = 0;
        public int tnIgnorePoabenefitflag = 0;
        public int tnIgnoreAdhoc = 0;
        public int ExpColPos = 0;

        // xml data read
        MemoryStream lcStream = null;
        /// <summary>
        /// lcStream and lcStreamReader are replaced by each parser with a reader over freshly
        /// unzipped bytes, so they only refer to the most recent parse.
        /// </summary>
        StreamReader lcStreamReader = null;
        string lcTotalNetValue = string.Empty;
        string lcFinancialPos = string.Empty;
        string lcTaxes = string.Empty;
        string lcTotalOSSettlement = string.Empty;
        string lcTotalPCSpanTotal = string.Empty; 
        

        #endregion ...Variables & Constants...

        #region ...Constructor...

        /// <summary>
        /// If InitializeComponent throws, the exception is logged and the constructor returns
        /// normally, leaving the named XAML elements unassigned.
        /// </summary>
        public MarRiskMonitordashboard()
        {
            try
            {
                // Set before the XAML loads, so the flag is in place even if InitializeComponent
                // fails.
                this.AllowMultipleInstance = false;
                InitializeComponent();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion ...Constructor...

        #region ...Methods...
            
        /// <summary>
        /// Starts the summary load. It signals Loading, clears all five grids so stale rows vanish
        /// at once, normalises the exchange filter, and fires the asynchronous request. The grids
        /// are filled only later, in objService_MarginFundingriskfactorCompleted. Exceptions thrown
        /// while building or sending the request are logged, and IsLoading is cleared.
        /// </summary>
        public void FillGridData()
        {
            try
            {
                // Skipped when no callback is assigned. The matching Ready call comes from the
                // completion handler, not from this method.
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.DBMarRiskMonitorReport, PageStatus.Loading);

                // make grid empty befor fill
                grdGird1.ItemsSource = grdGird2.ItemsSource = grdGird3.ItemsSource = grdGird4.ItemsSource = grdGird5.ItemsSource = null;
                
                // Example: "NSE;BSE" becomes "NSE,BSE". Text that already uses commas is
                // unchanged.
                tcExchangeFilter = tcExchangeFilter.Replace(";", ",");
                // lnSerialno, lnSpanmargin and lnSettlenum stay 0. lnSpanmargin fills three
                // separate argument positions in the call below.
                int lnSerialno = 0;
                int lnSpanmargin = 0;
                int lnSettlenum = 0;
                // Cleared on every call, so the request always carries an empty file name.
                lcXmlFileName = string.Empty;
                


                // A fresh client per request, so a previous client's pending completion cannot
                // reuse this handler registration.
                objService = ServiceFactory.CreateQuanevoDataClient();
                // The handler is attached before the asynchronous call, so the completion event
                // cannot fire before a subscriber exists.
                objService.MarginFundingriskfactorCompleted += new EventHandler<QueryDataProxy.MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
                // Connection and user values come from the App instance. "DashBoard" and the final
                // "Screen" are passed as literals, and "Screen" is also the user state this
                // client's operation carries.
                objService.MarginFundingriskfactorAsync(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdTransactiondate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashPayindate, tdFOPayindate, lcIudsstring, lcCudsstring, tlCategoryclient, tnIgnorespan, tnClearbalance, tnOssalesper, tnClearStocks, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, tcDatacriteria, app.gcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, lcXmlFileName, app.gcFinancialYear, "DashBoard", tnFuturereceipt, tnExcludeSuspendedscrip, tdSpandate, tnIgnorePoabenefitflag, tnChargeInterest, tnCreditInterest, tdIntstartdate, tdIntenddate, tnExcludefo, tnSetoff, lcExchangecode, tnChargeabove, tnIncludemargin, tnTransfermodeclearance, tnIgnoreAdhoc, p_Error, true, tcClientcode, tnIgnorecusaaccount, lnSpanmargin, lnSpanmargin, lnSerialno, tdPoadate, lnSettlenum, lnSpanmargin, "Screen");
            }
            catch (Exception ex)
            {
                // Clears the busy state here because the completion handler, which normally clears
                // it, will not run if the request failed to start.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens a client zoom tab for tcClientcode. It reads the client code from this field, not
        /// from the clicked row. If any open tab header already contains that code, no request is
        /// sent. An empty tcClientcode matches every header, so with any tab open no request is
        /// made.
        /// </summary>
        private void grvwMarRiskMonitor_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                bool NewTab = true;
                // Scans every tab so that one match anywhere is enough to suppress the new
                // request.
                for (int i = 0; i <= TabControl.Items.Count - 1; i++)
                {
                    // The header must be a DXTabItem. Any other item type makes the cast yield
                    // null, and the resulting exception goes to the catch below.
                    if ((TabControl.Items[i] as DXTabItem).Header.ToString().Contains(tcClientcode))
                        NewTab = false;
                }
                // Only a client with no matching tab triggers the breakup service, and the tab
                // itself is added later by loSvc1_LD_MarginFundingBreakupCompleted.
                if (NewTab)
                {
                    // Call the 2nd Service that contains zoom information
                    int lnSerialno = 70;
                    // lnSerialno and lnSettlenum are sent as fixed literals for this request.
                    int lnSettlenum = 0;

                    // A new breakup client per double-click. The field keeps only the latest one,
                    // which Dispose aborts.
                    loSvc1 = ServiceFactory.CreateService1Client();
                    loSvc1.LD_MarginFundingBreakupCompleted += new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);
                    // tnOssalesper goes through Convert.ToInt32, which rounds to the nearest
                    // integer with ties to even: 2.5 becomes 2 and 3.5 becomes 4. "Screen" is the
                    // user state that the completion handler checks before it builds the zoom
                    // view.
                    loSvc1.LD_MarginFundingBreakupAsync(tcBackend, tnDatasessionid, tcDbfalias, tnHaircut, tdTransactiondate, tnlosspercentage, tnProfitpercentage, tnExcludevb, tnAngleselection, tdCashPayindate, tdFOPayindate, lcIudsstring, lcCudsstring, tlCategoryclient, tnIgnorespan, tnClearbalance, Convert.ToInt32(tnOssalesper), tnClearStocks, lcFirmstring, tcExchangeFilter, app.gcDataString, app.gcUserid, app.gcUserPass, app.gcFinancialYear, tcDatacriteria, app.gcFirmnumber, tnBalancemargin, tnProductgroup, tnLoginFirmSetting, tcClientcode, tcBranchcode, lcXmlFileName, tdSpandate, tnTransfermodeclearance, tnIgnorecusaaccount, lnSerialno, lnSettlenum, tdPoadate, p_Error, "Screen");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region "Events..."

        #region "Line 44..."

        /// <summary>
        /// Completion of the summary request. It reports Ready, detaches itself from objService,
        /// clears IsLoading, and then, only if DeCompressor accepts both the error and the result,
        /// projects each record into five column groups and binds them. An empty result leaves the
        /// grids as FillGridData cleared them.
        /// </summary>
        private void objService_MarginFundingriskfactorCompleted(object sender, QueryDataProxy.MarginFundingriskfactorCompletedEventArgs e)
        {
            // Ready is reported before any error check, so the indicator changes even when the
            // request failed.
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.DBMarRiskMonitorReport, PageStatus.Ready);
                
            // Detaches through the objService field, which is the client created by the most
            // recent FillGridData call.
            objService.MarginFundingriskfactorCompleted -= new EventHandler<QueryDataProxy.MarginFundingriskfactorCompletedEventArgs>(objService_MarginFundingriskfactorCompleted);
            IsLoading = false;

            // The data path runs only when ErrorHandle returns true for e.Error.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                // Deserializes the zipped result straight into loMarRiskMonitorData. When Execute
                // returns false, no grid is bound.
                if (DeCompressor.Execute<List<Model.ModelMarRiskMonitor>>(e.Result, out loMarRiskMonitorData, true, "", ""))
                {
                    // With zero records, the grids keep the null ItemsSource set in FillGridData.
                    if (loMarRiskMonitorData.Count > 0)
                    {
                        _loGrid1 = new List<Model.ModelMarRiskMonitor>();
                        _loGrid2 = new List<Model.ModelMarRiskMonitor>();
                        _loGrid3 = new List<Model.ModelMarRiskMonitor>();
                        _loGrid4 = new List<Model.ModelMarRiskMonitor>();
                        _loGrid5 = new List<Model.ModelMarRiskMonitor>();
                        
                        
                        // Grid 1 gets the date range, days, cheques, exposure, cash, bill,
                        // notional and balance fields. Each projection builds new objects with
                        // only its own properties set, so the other properties keep their type
                        // defaults.
                        _loGrid1 = ((from loitem in loMarRiskMonitorData.Cast<Model.ModelMarRiskMonitor>()
                                     select new Model.ModelMarRiskMonitor()
                                     {
                                         MinDate = loitem.MinDate,
                                         MaxDate = loitem.MaxDate,
                                         TotalDays = loitem.TotalDays,
                                         TotalCheques = loitem.TotalCheques,
                                         FDExposure = loitem.FDExposure,
                                         CashMargin = loitem.CashMargin,
                                         BillMargin = loitem.BillMargin,
                                         FONotional = loitem.FONotional,
                                         TillDateBal = loitem.TillDateBal,
                                         TillMarbal = loitem.TillMarbal,
                                         nadhoccharges = loitem.nadhoccharges
                                     }).ToList());

                        // Grid 2 gets the ledger, unrealised and mutual-fund notional balances,
                        // plus the outstanding sales split by approval and liquidity.
                        _loGrid2 = ((from loitem in loMarRiskMonitorData.Cast<Model.ModelMarRiskMonitor>()
                                     select new Model.ModelMarRiskMonitor()
                                     {
                                         Ledbal = loitem.Ledbal,
                                         UnrealizedBal = loitem.UnrealizedBal,
                                         MfNotional = loitem.MfNotional,
                                         OsSales = loitem.OsSales,
                                         ApprovedosSales = loitem.ApprovedosSales,
                                         NonApprovedosSales = loitem.NonApprovedosSales,
                                         LiquidosSales = loitem.LiquidosSales,
                                         NonLiquidosSales = loitem.NonLiquidosSales
                                     }).ToList());

                        // Grid 3 gets the beneficiary, POA and mutual-fund stock holdings,
                        // including the nFree POA values, each split by approval and liquidity.
                        _loGrid3 = ((from loitem in loMarRiskMonitorData.Cast<Model.ModelMarRiskMonitor>()
                                     select new Model.ModelMarRiskMonitor()
                                     {
                                         BenStocks = loitem.BenStocks,
                                         BenbStocks = loitem.BenbStocks,
                                         BenbApproved = loitem.BenbApproved,
                                         BenbnonApproved = loitem.BenbnonApproved,
                                         BenApproved = loitem.BenApproved,
                                         BennonApproved = loitem.BennonApproved,
                                         BenbLiquid = loitem.BenbLiquid,
                                         BenbnonLiquid = loitem.BenbnonLiquid,
                                         BenLiquid = loitem.BenLiquid,
                                         BennonLiquid = loitem.BennonLiquid,
                                         POAStocks = loitem.POAStocks,
                                         POAbStocks = loitem.POAbStocks,
                                         PoabApproved = loitem.PoabApproved,
                                         PoabnonApproved = loitem.PoabnonApproved,
                                         PoaApproved = loitem.PoaApproved,
                                         PoanonApproved = loitem.PoanonApproved,
                                         PoabLiquid = loitem.PoabLiquid,
                                         PoabnonLiquid = loitem.PoabnonLiquid,
                                         PoaLiquid = loitem.PoaLiquid,
                                         PoanonLiquid = loitem.PoanonLiquid,
                                         MfStocks = loitem.MfStocks,
                                         MfbStocks = loitem.MfbStocks,
                                         MfPOAStocks = loitem.MfPOAStocks,
                                         MFPOAbStocks = loitem.MFPOAbStocks,
                                         nFreeMfpoastocks = loitem.nFreeMfpoastocks,
                                         nFreeMfpoabstocks = loitem.nFreeMfpoabstocks,
                                         nFreePoabApproved = loitem.nFreePoabApproved,
                                         nFreePoabnonApproved = loitem.nFreePoabnonApproved,
                                         nFreePoaApproved = loitem.nFreePoaApproved,
                                         nFreePoaNonApproved = loitem.nFreePoaNonApproved,
                                         nFreePoabLiquid = loitem.nFreePoabLiquid,
                                         nFreePoabnonLiquid = loitem.nFreePoabnonLiquid,
                                         nFreePoaLiquid = loitem.nFreePoaLiquid,
                                         nFreePoanonliquid = loitem.nFreePoanonliquid,
                                         nFreePoabvalue = loitem.nFreePoabvalue,
                                         nFreePoavalue = loitem.nFreePoavalue

                                     }).ToList());

                        // Grid 4 gets the collateral stock values, split by approval and
                        // liquidity.
                        _loGrid4 = ((from loitem in loMarRiskMonitorData.Cast<Model.ModelMarRiskMonitor>()
                                     select new Model.ModelMarRiskMonitor()
                                     {
                                         CollStocks = loitem.CollStocks,
                                         CollbApproved = loitem.CollbApproved,
                                         CollbnonApproved = loitem.CollbnonApproved,
                                         CollApproved = loitem.CollApproved,
                                         CollnonApproved = loitem.CollnonApproved,
                                         CollbLiquid = loitem.CollbLiquid,
                                         CollbnonLiquid = loitem.CollbnonLiquid,
                                         CollLiquid = loitem.CollLiquid,
                                         CollnonLiquid = loitem.CollnonLiquid,
                                         CollbStocks = loitem.CollbStocks
                                     }).ToList());

                        // Grid 5 gets the net margin, exposure, per-stock maximum, margin
                        // percentage and level figures.
                        _loGrid5 = ((from loitem in loMarRiskMonitorData.Cast<Model.ModelMarRiskMonitor>()
                                     select new Model.ModelMarRiskMonitor()
                                     {
                                         NetMarginStockLimit = loitem.NetMarginStockLimit,
                                         NetMarginStockLimitBHCut = loitem.NetMarginStockLimitBHCut,
                                         NetMargin = loitem.NetMargin,
                                         NetbMargin = loitem.NetbMargin,
                                         FOExposure = loitem.FOExposure,
                                         GrossExposure = loitem.GrossExposure,
                                         GebHaircut = loitem.GebHaircut,
                                         MaxStockPer = loitem.MaxStockPer,
                                         MaxStockBHCutPer = loitem.MaxStockBHCutPer,
                                         PerMargin = loitem.PerMargin,
                                         PerbMargin = loitem.PerbMargin,
                                         BhLevel = loitem.BhLevel,
                                         BhbLevel = loitem.BhbLevel
                                     }).ToList());

                        // All five lists are bound together, so every grid shows the same number
                        // of rows.
                        grdGird1.ItemsSource = _loGrid1;
                        grdGird2.ItemsSource = _loGrid2;
                        grdGird3.ItemsSource = _loGrid3;
                        grdGird4.ItemsSource = _loGrid4;
                        grdGird5.ItemsSource = _loGrid5;
                    }
                }
            }
        }

        #endregion "Line 44..."

        /// <summary>
        /// Completion of the breakup request. When p_Error starts with "99" and the user state is
        /// "Screen", it parses the zipped XML through the parser methods, binds eleven grids of a
        /// new MarZoom, computes the summary boxes and adds a tab. When p_Error starts with
        /// anything else, that text is shown as a message. Any exception is logged, and no tab is
        /// added.
        /// </summary>
        void loSvc1_LD_MarginFundingBreakupCompleted(object sender, FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs e)
        {
            try
            {
                // Detaches through loSvc1, which is the client from the most recent double-click.
                loSvc1.LD_MarginFundingBreakupCompleted -= new EventHandler<FenraTo.ServiceReference1.LD_MarginFundingBreakupCompletedEventArgs>(loSvc1_LD_MarginFundingBreakupCompleted);

                #region "Line 100..."
                // A "99" prefix is the only code taken as success. A p_Error shorter than two
                // characters makes Substring throw, and that exception goes to the catch below.
                if (e.p_Error.Substring(0, 2) == "99")
                {
                    // Only results requested with the "Screen" user state build the zoom view. Any
                    // other state falls through without a message or tab.
                    if (e.UserState.Equals("Screen"))
                    {
                        if (e.p_Error.Substring(0, 2) == "99")
                        {
                            // A new zoom view per response. The loMarZoom field keeps only the
                            // last one built.
                            loMarZoom = new FenraTo.MarZoom();
                            // Horizontal scrollbars on all eleven views are turned off while the
                            // grids are bound and turned back on in the "Column Hide" block.
                            loMarZoom.grvwOne.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwTwo.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;
                            loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Disabled;




                            // Net stock rows with zero or positive quantity, plus negative rows
                            // that have POA or margin quantity, go to grdThree. Each parser
                            // returns null after a failure, in which case ElementAt throws and the
                            // catch below handles it.
                            List<object> loResult1 = NetStockPositive((e.Result));
                            loMarZoom.grdThree.ItemsSource = (loResult1.ElementAt(0) as List<tblNetstock>);
                            // Only rows with negative net stock go to grdOne. A negative row with
                            // POA quantity therefore appears in both grdOne and grdThree.
                            List<object> loResult2 = NetStockNegative((e.Result));
                            loMarZoom.grdOne.ItemsSource = (loResult2.ElementAt(0) as List<tblNetstock>);
                            
                            // Every tblOssettle row, with no filter, goes to grdTwo. The filtered
                            // subsets are used only for the totals further down.
                            List<object> loResult3 = Ossettle((e.Result));
                            loMarZoom.grdTwo.ItemsSource = (loResult3.ElementAt(0) as List<tblOssettle>);
                            
                            // Besides binding grdFour, Finance sets lcFinancialPos. It must run
                            // before the conversion below, which reads that field.
                            List<object> loResult4 = Finance((e.Result));
                            loMarZoom.grdFour.ItemsSource = (loResult4.ElementAt(0) as List<tblfinance>);

                            // lcDoubleData keeps the absolute financial position for the net
                            // calculation. The field is overwritten with an unformatted string,
                            // for example "-5,000.00" becomes "5000".
                            double lcDoubleData = Convert.ToDouble(lcFinancialPos);
                            lcFinancialPos = Convert.ToString(Math.Abs(lcDoubleData));
                            loMarZoom.ntxtFinancialPosition.Text = lcFinancialPos;

                            // Marfinance, Mfnotional, Foposition, Exspantotal, Spanbreakup,
                            // Collateral and Scripcollateral only bind their grids and set no
                            // totals.
                            List<object> loResult5 = Marfinance((e.Result));
                            loMarZoom.grdFive.ItemsSource = (loResult5.ElementAt(0) as List<tblMarfinance>);
                            
                            List<object> loResult6 = Mfnotional((e.Result));
                            loMarZoom.grdSix.ItemsSource = (loResult6.ElementAt(0) as List<tblMfnotional>);
                            
                            List<object> loResult7 = Foposition((e.Result));
                            loMarZoom.grdSeven.ItemsSource = (loResult7.ElementAt(0) as List<tblFoposition>);

                            List<object> loResult8 = Exspantotal((e.Result));
                            loMarZoom.grdEight.ItemsSource = (loResult8.ElementAt(0) as List<tblExspantotal>);

                            List<object> loResult9 = Spanbreakup((e.Result));
                            loMarZoom.grdNine.ItemsSource = (loResult9.ElementAt(0) as List<tblSpanbreakup>);

                            List<object> loResult10 = Collateral((e.Result));
                            loMarZoom.grdTen.ItemsSource = (loResult10.ElementAt(0) as List<tblCollateral>);

                            List<object> loResult11 = Scripcollateral((e.Result));
                            loMarZoom.grdEleven.ItemsSource = (loResult11.ElementAt(0) as List<tblScripcollateral>);
                            #region "Bottom Calculation logic with grid columns"


                            // NetStock is called only for its side effect on lcTotalNetValue. Its
                            // returned list is not bound to any grid.
                            List<object> loResult12 = NetStock((e.Result));

                            // Example: a summed OsSales of "-1,200.00" gives lcDoubleData1 = 1200,
                            // and the box shows "1200".
                            double lcDoubleData1 = Convert.ToDouble(lcTotalNetValue);
                            lcTotalNetValue = Convert.ToString(Math.Abs(lcDoubleData1));
                            loMarZoom.ntxtOsSales.Text = lcTotalNetValue;

                            // Sets lcTotalOSSettlement from the rows that are neither tax nor
                            // PCSPAN rows.
                            List<object> loResult13 = OsSettlement((e.Result));

                            // The absolute value is used only in the net calculation. The text box
                            // shows the n2 string as formatted, sign included.
                            double lcDoubleData2 = Convert.ToDouble(lcTotalOSSettlement);
                            lcDoubleData2 = Math.Abs(lcDoubleData2);
                            loMarZoom.ntxtOsSettlement.Text = lcTotalOSSettlement;

                            // Sets lcTaxes from the rows whose scrip code starts with "*". The
                            // absolute value is shown and also used in the net calculation.
                            List<object> loResult14 = Taxes((e.Result));

                            double lcDoubleData3 = Convert.ToDouble(lcTaxes);
                            lcTaxes = Convert.ToString(Math.Abs(lcDoubleData3));
                            loMarZoom.ntxtTaxes.Text = lcTaxes;

                            // Sets lcTotalPCSpanTotal from the PCSPAN rows. That total is not
                            // shown in its own box and only feeds the net figure.
                            List<object> loResult15 = PCSpanTotal((e.Result));

                            double lcDoubleData8 = Convert.ToDouble(lcTotalPCSpanTotal);
                            lcDoubleData8 = Math.Abs(lcDoubleData8);
                            // Net financial figure = |financial| − |net OsSales| − |OS settlement|
                            // − |taxes| − |PCSPAN|, all absolute values. Example: 5000 − 1200 −
                            // 300 − 50 − 100 = 3350, written unformatted as "3350".
                            loMarZoom.ntxtNetFinancialDr.Text = Convert.ToString((lcDoubleData - lcDoubleData1 - lcDoubleData2 - lcDoubleData3 - lcDoubleData8));
                            // Cleared only on this success path and in the non-"99" branch. A
                            // thrown exception leaves IsLoading as it was.
                            IsLoading = false;
                            #endregion "Bottom Calculation logic with grid columns"

                            #region "Column Hide"
                            // Restores the scrollbars that were disabled before binding, now that
                            // all grids have their data.
                            loMarZoom.grvwOne.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwTwo.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwThree.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwFour.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwFive.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwSix.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwSeven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwEight.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwNine.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwTen.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            loMarZoom.grvwEleven.HorizontalScrollbarVisibility = System.Windows.Controls.ScrollBarVisibility.Visible;
                            #endregion "Column Hide"

                            // Selects the second tab and then the first, so the view opens on
                            // index 0 after index 1 has been selected once.
                            loMarZoom.tabControl1.SelectedIndex = 1;
                            loMarZoom.tabControl1.SelectedIndex = 0;
                            // The top layout group starts collapsed in the zoom tab.
                            loMarZoom.layouttop.IsCollapsed = true;
                            // The header contains tcClientcode, which lets the next double-click's
                            // header scan find this tab. TitleHint is passed but the format string
                            // has no placeholder for it.
                            AddTabItem(loMarZoom, string.Format("Client Zoom - {0}", tcClientcode, TitleHint));
                        }
                        #endregion "Line 100"
                        else
                        {
                            // Reached only when the inner "99" test fails.
                            AppControls.MessageHelper.Show("Data does not exists for the Criteria Specified");
                            return;
                        }
                    }
                }
                else
                {
                    // Shows whatever text the service returned in p_Error.
                    AppControls.MessageHelper.Show(e.p_Error);
                    IsLoading = false;                    
                }
            }
            catch (Exception ex)
            {
                // Logging is the only handling. Any parsing or binding step that throws aborts the
                // whole zoom build, and nothing is added.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion "Events..."

        #region ...NetStock...

        /// <summary>
        /// Parses every tblNetstock element and sets lcTotalNetValue to the n2-formatted sum of
        /// OsSales, for example 100.5 and -20 give "80.50". It returns the list wrapped in a new
        /// loResult, or null after logging if unzipping, parsing or any conversion throws.
        /// </summary>
        public List<object> NetStock(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                // Each parser unzips the same payload on its own, so the breakup handler
                // decompresses one result once per parser call.
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                // DTD processing is prohibited, so a document that contains a DOCTYPE makes the
                // reader throw instead of expanding entities.
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loNetStock = new List<tblNetstock>();
                loNetStock = (from xmldata in doc.Descendants("tblNetstock")
                                       select new tblNetstock()
                                       {
                                           // A missing string element becomes "Default Name". A
                                           // missing numeric element makes its (double) cast
                                           // throw, which sends the whole method to the catch.
                                           ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                           MutualScrip = ((xmldata.Element("NMUTUALSCRIP").Value) == "0" ? "N" : "Y"),
                                           ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                           ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                           Approved = ((xmldata.Element("NAPPROVED").Value) == "0" ? "N" : "Y"),
                                           Illiquid = ((xmldata.Element("NILLIQUID").Value) == "0" ? "N" : "Y"),
                                           NetStocks = (double)xmldata.Element("NNETSTOCKS"),
                                           MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                           BenBValue = (double)xmldata.Element("NBENBVALUE"),
                                           BenValue = (double)xmldata.Element("NBENVALUE"),
                                           MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                                           MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                                           PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                                           PoaValue = (double)xmldata.Element("NPOAVALUE"),
                                           CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                                           CollValue = (double)xmldata.Element("NCOLLVALUE"),
                                           OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                                           OsSales = (double)xmldata.Element("NOSSALES"),
                                           POAQty = (double)xmldata.Element("NPOAQTY"),
                                           ValFactor = (double)xmldata.Element("NVALFACTOR")
                                       }).ToList();
                // ToString("n2") already returns a string, so Convert.ToString leaves it
                // unchanged. The result carries group separators under the current culture.
                lcTotalNetValue = Convert.ToString((loNetStock.Sum(tblNetstock => tblNetstock.OsSales)).ToString("n2"));
                // The typed list is the single element of loResult, and callers take it back with
                // ElementAt(0) and a cast.
                loResult.Add(loNetStock);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
               // A null return signals failure. lcTotalNetValue keeps whatever value it had before
               // this call.
               LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...NetStock...

        #region ...NetStockNegative...

        public List<object> NetStockNegative(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loNetStock = new List<tblNetstock>();
                loNetStock = (from xmldata in doc.Descendants("tblNetstock")
                              where Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0
                              select new tblNetstock()
                              {
                                  ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                  MutualScrip = ((xmldata.Element("NMUTUALSCRIP").Value) == "0" ? "N" : "Y"),
                                  ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                  ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                  Approved = ((xmldata.Element("NAPPROVED").Value) == "0" ? "N" : "Y"),
                                  Illiquid = ((xmldata.Element("NILLIQUID").Value) == "0" ? "N" : "Y"),
                                  NetStocks = (double)xmldata.Element("NNETSTOCKS"),
                                  MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                  BenBValue = (double)xmldata.Element("NBENBVALUE"),
                                  BenValue = (double)xmldata.Element("NBENVALUE"),
                                  MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                                  MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                                  PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                                  PoaValue = (double)xmldata.Element("NPOAVALUE"),
                                  CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                                  CollValue = (double)xmldata.Element("NCOLLVALUE"),
                                  OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                                  OsSales = Convert.ToDouble(xmldata.Element("NOSSALES").Value.Replace("-", "")), 
                                  POAQty = (double)xmldata.Element("NPOAQTY"),
                                  ValFactor = (double)xmldata.Element("NVALFACTOR")
                              }).ToList();
                loResult.Add(loNetStock);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...NetStockNegative...

        #region ...NetStockPositive...

        /// <summary>
        /// Builds the holdings view. It keeps a row when NNETSTOCKS is zero or above, or when it is
        /// negative and NPOAQTY or NMARGINQTY is above zero. Negative NetStocks is stored as 0, so
        /// a row with -20 net stocks and 5 POA quantity is kept with NetStocks 0. This is the only
        /// parser that reads NMARGINQTY, and a missing one throws.
        /// </summary>
        public List<object> NetStockPositive(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loNetStock = new List<tblNetstock>();
                // The || short-circuits, so NPOAQTY and NMARGINQTY are read in the filter only for
                // negative rows. The select still casts NMARGINQTY for every row kept.
                loNetStock = (from xmldata in doc.Descendants("tblNetstock")
                              where (Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) >= 0) || (Convert.ToDouble(xmldata.Element("NNETSTOCKS").Value) < 0 && ((Convert.ToDouble(xmldata.Element("NPOAQTY").Value) > 0) || (Convert.ToDouble(xmldata.Element("NMARGINQTY").Value) > 0))) 
                              select new tblNetstock()
                              {
                                  // Missing client, scrip code and name fall back to a single
                                  // space here, where the other parsers use "Default Name".
                                  ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? " ",
                                  MutualScrip = ((xmldata.Element("NMUTUALSCRIP").Value) == "0" ? "N" : "Y"),
                                  ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? " ",
                                  ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? " ",
                                  Approved = ((xmldata.Element("NAPPROVED").Value) == "0" ? "N" : "Y"),
                                  Illiquid = ((xmldata.Element("NILLIQUID").Value) == "0" ? "N" : "Y"),
                                  NetStocks = ((double)xmldata.Element("NNETSTOCKS") < 0 ? 0 : (double)xmldata.Element("NNETSTOCKS")),
                                  MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                  BenBValue = (double)xmldata.Element("NBENBVALUE"),
                                  BenValue = (double)xmldata.Element("NBENVALUE"),
                                  MaxPosBHCutLimit = (double)xmldata.Element("NMAXPOSBHCUTLIMIT"),
                                  MaxPosStockLimit = (double)xmldata.Element("NMAXPOSSTOCKLIMIT"),
                                  PoaBValue = (double)xmldata.Element("NPOABVALUE"),
                                  PoaValue = (double)xmldata.Element("NPOAVALUE"),
                                  CollBValue = (double)xmldata.Element("NCOLLBVALUE"),
                                  CollValue = (double)xmldata.Element("NCOLLVALUE"),
                                  OSSettlement = (double)xmldata.Element("NOSSETTLEMENT"),
                                  OsSales = (double)xmldata.Element("NOSSALES"),
                                  POAQty = (double)xmldata.Element("NPOAQTY"),
                                  MarginQty = (double)xmldata.Element("NMARGINQTY"),
                                  ValFactor = (double)xmldata.Element("NVALFACTOR")
                              }).ToList();
                loResult.Add(loNetStock);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...NetStockPositive...

        #region ...Ossettle...

        /// <summary>
        /// Returns every tblOssettle element unfiltered and sets no total. Taxes, PCSpanTotal and
        /// OsSettlement each reparse the same elements and keep their own subsets.
        /// </summary>
        public List<object> Ossettle(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loOsSettle = new List<tblOssettle>();
                loOsSettle = (from xmldata in doc.Descendants("tblOssettle")
                              select new tblOssettle()
                              {

                                  ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                  ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                  ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                  Quantity = (double)xmldata.Element("NQUANTITY"),
                                  ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                  BookType = ((string)xmldata.Element("CBOOKTYPE")) ?? "Default Name",
                                  Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                  GroupCode = ((string)xmldata.Element("CGROUPCODE")) ?? "Default Name",
                                  FinAmt = (double)xmldata.Element("NFINAMT")
                              }).ToList();
                loResult.Add(loOsSettle);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }
        #endregion ...Ossettle...

        #region ...Taxes...

        /// <summary>
        /// Keeps rows whose CSCRIPCODE starts with "*", compared ordinally. A missing code counts
        /// as empty and is excluded. It sets lcTaxes to the n2 sum of FinAmt, which is "0.00" when
        /// nothing matches.
        /// </summary>
        public List<object> Taxes(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loTaxes = new List<tblOssettle>();
                // A leading space defeats the match: " *X" is not treated as a tax row.
                loTaxes = (from xmldata in doc.Descendants("tblOssettle")
                           where ((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal)
                           select new tblOssettle()
                           {

                               ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                               ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                               ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                               Quantity = (double)xmldata.Element("NQUANTITY"),
                               ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                               BookType = ((string)xmldata.Element("CBOOKTYPE")) ?? "Default Name",
                               Settlement = (double)xmldata.Element("NSETTLEMENT"),
                               GroupCode = ((string)xmldata.Element("CGROUPCODE")) ?? "Default Name",
                               FinAmt = (double)xmldata.Element("NFINAMT")
                           }).ToList();
                    lcTaxes = Convert.ToString((loTaxes.Sum(tblOssettle => tblOssettle.FinAmt)).ToString("n2"));
                loResult.Add(loTaxes);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Taxes...

        #region ...PCSpanTotal...

        /// <summary>
        /// Keeps rows whose trimmed CSCRIPCODE equals "PCSPAN" exactly, with case counting, so "
        /// PCSPAN " matches and "PcSpan" does not. It sets lcTotalPCSpanTotal to the n2 sum of
        /// FinAmt.
        /// </summary>
        public List<object> PCSpanTotal(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loPCSpanTotal = new List<tblOssettle>();
                loPCSpanTotal = (from xmldata in doc.Descendants("tblOssettle")
                           where ((string)xmldata.Element("CSCRIPCODE") ?? "").Trim() == "PCSPAN"
                           select new tblOssettle()
                           {

                               ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                               ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                               ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                               Quantity = (double)xmldata.Element("NQUANTITY"),
                               ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                               BookType = ((string)xmldata.Element("CBOOKTYPE")) ?? "Default Name",
                               Settlement = (double)xmldata.Element("NSETTLEMENT"),
                               GroupCode = ((string)xmldata.Element("CGROUPCODE")) ?? "Default Name",
                               FinAmt = (double)xmldata.Element("NFINAMT")
                           }).ToList();
                lcTotalPCSpanTotal = Convert.ToString((loPCSpanTotal.Sum(tblOssettle => tblOssettle.FinAmt)).ToString("n2"));
                loResult.Add(loPCSpanTotal);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...PCSpanTotal...

        #region ...OsSettlement...

        /// <summary>
        /// Keeps the rows that neither Taxes nor PCSpanTotal keeps. Together the three filters
        /// split every tblOssettle row into exactly one group. It sets lcTotalOSSettlement to the
        /// n2 sum of FinAmt, for example -200 and -100 give "-300.00".
        /// </summary>
        public List<object> OsSettlement(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loOsSettlement = new List<tblOssettle>();
                loOsSettlement = (from xmldata in doc.Descendants("tblOssettle")
                                  where !((string)xmldata.Element("CSCRIPCODE") ?? "").StartsWith("*", StringComparison.Ordinal)
                                      && ((string)xmldata.Element("CSCRIPCODE") ?? "").Trim() != "PCSPAN"
                              select new tblOssettle()
                              {

                                  ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                  ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                  ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                  Quantity = (double)xmldata.Element("NQUANTITY"),
                                  ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                  BookType = ((string)xmldata.Element("CBOOKTYPE")) ?? "Default Name",
                                  Settlement = (double)xmldata.Element("NSETTLEMENT"),
                                  GroupCode = ((string)xmldata.Element("CGROUPCODE")) ?? "Default Name",
                                  FinAmt = (double)xmldata.Element("NFINAMT")
                              }).ToList();
                lcTotalOSSettlement = Convert.ToString((loOsSettlement.Sum(tblOssettle => tblOssettle.FinAmt)).ToString("n2"));
                loResult.Add(loOsSettlement);                
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...OsSettlement...

        #region ...Finance...

        /// <summary>
        /// Reads the elements named tblFinance, with a capital F, into tblfinance objects. It sets
        /// lcFinancialPos to the n2 sum of FinAmt, which the breakup handler reads right after this
        /// call.
        /// </summary>
        public List<object> Finance(Model.clsZipFile _Result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_Result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loFinance = new List<tblfinance>();
                loFinance = (from xmldata in doc.Descendants("tblFinance")
                             select new tblfinance()
                             {
                                 ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                 UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                 FinAmt = (double)xmldata.Element("NFINAMT"),
                                 FOAmt = (double)xmldata.Element("NFOAMT"),
                                 TillUnRelAmt = (double)xmldata.Element("NTILLUNRELAMT"),
                                 TillFinAmt = (double)xmldata.Element("NTILLFINAMT"),
                                 TillFOAmt = (double)xmldata.Element("NTILLFOAMT"),
                             }).ToList();
                lcFinancialPos = Convert.ToString((loFinance.Sum(tblfinance => tblfinance.FinAmt)).ToString("n2"));
                loResult.Add(loFinance);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
               LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }



        #endregion ...Finance...

        #region ...Marfinance...

        /// <summary>
        /// Reads tblMarfinance elements. It leaves the shared total strings untouched.
        /// </summary>
        public List<object> Marfinance(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loMarfinance = new List<tblMarfinance>();
                loMarfinance = (from xmldata in doc.Descendants("tblMarfinance")
                             select new tblMarfinance()
                             {
                                 ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                 UnRelAmt = (double)xmldata.Element("NUNRELAMT"),
                                 MarginBalance = (double)xmldata.Element("NMARGINBALANCE"),
                                 TillMarBal = (double)xmldata.Element("NTILLMARBAL"),
                             }).ToList();
                loResult.Add(loMarfinance);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Marfinance...

        #region ...Mfnotional...

        /// <summary>
        /// NSETTLEMENT is cast to int through XmlConvert, so text such as "12.0" throws and fails
        /// the whole parse, while the same element is read as a double in the tblOssettle parsers.
        /// </summary>
        public List<object> Mfnotional(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loMfnotional = new List<tblMfnotional>();
                loMfnotional = (from xmldata in doc.Descendants("tblMfnotional")
                                select new tblMfnotional()
                                {
                                    ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                    ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                    GroupName = ((string)xmldata.Element("CGROUPNAME")) ?? "Default Name",
                                    BooktypeCode = ((string)xmldata.Element("CBOOKTYPECODE")) ?? "Default Name",
                                    Settlement = (int)xmldata.Element("NSETTLEMENT"),
                                    MFNotional = (double)xmldata.Element("NMFNOTIONAL")
                                }).ToList();
                loResult.Add(loMfnotional);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Mfnotional...

        #region ...Foposition...

        /// <summary>
        /// NVALLAN is read as int and DDTOFTRAN as DateTime, both through XmlConvert. A missing or
        /// non-XML-format date throws and fails the whole parse.
        /// </summary>
        public List<object> Foposition(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loFoposition = new List<tblFoposition>();
                loFoposition = (from xmldata in doc.Descendants("tblFoposition")
                                select new tblFoposition()
                                {
                                    ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                    ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                    Vallan = (int)xmldata.Element("NVALLAN"),
                                    DtOfTran = (DateTime)xmldata.Element("DDTOFTRAN"),
                                    ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                    StrikePrice = (double)xmldata.Element("NSTRIKEPRICE"),
                                    OptionType = ((string)xmldata.Element("COPTIONTYPE")) ?? "Default Name",
                                    ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                    GrossQty = (double)xmldata.Element("NGROSSQTY"),
                                    NetQty = (double)xmldata.Element("NNETQTY"),
                                    NetValue = (double)xmldata.Element("NNETVALUE"),
                                    MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                    GrsExposure = (double)xmldata.Element("NGRSEXPOSURE"),
                                    ProLoss = (double)xmldata.Element("NPROLOSS")
                                }).ToList();
                loResult.Add(loFoposition);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Foposition...

        #region ...Exspantotal...

        /// <summary>
        /// Property names mirror the upper-case XML element names, unlike the other row types. Any
        /// grid binding to this list has to use these names.
        /// </summary>
        public List<object> Exspantotal(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loExSpantotal = new List<tblExspantotal>();
                loExSpantotal = (from xmldata in doc.Descendants("tblExspantotal")
                                 select new tblExspantotal()
                                 {
                                     CCLIENTCODE = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                     CEXCHCODE = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                     NSPANMARGIN = (double)xmldata.Element("NSPANMARGIN"),
                                     NMVMMARGIN = (double)xmldata.Element("NMVMMARGIN"),
                                     NCURRMARGIN = (double)xmldata.Element("NCURRMARGIN"),
                                     NDELIVERYMARGIN = (double)xmldata.Element("NDELIVERYMARGIN")
                                 }).ToList();
                loResult.Add(loExSpantotal);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Exspantotal...

        #region ...Spanbreakup...

        /// <summary>
        /// Per-scrip span, MVM and current margin rows. It has no filter and sets no total.
        /// </summary>
        public List<object> Spanbreakup(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loSpanbreakup = new List<tblSpanbreakup>();
                loSpanbreakup = (from xmldata in doc.Descendants("tblSpanbreakup")
                                 select new tblSpanbreakup()
                                 {
                                     ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                     ExchCode = ((string)xmldata.Element("CEXCHCODE")) ?? "Default Name",
                                     ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                     ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                     SpanMargin = (double)xmldata.Element("NSPANMARGIN"),
                                     MVMMargin = (double)xmldata.Element("NMVMMARGIN"),
                                     CurrMargin = (double)xmldata.Element("NCURRMARGIN")
                                 }).ToList();
                loResult.Add(loSpanbreakup);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Spanbreakup...

        #region ...Collateral...

        /// <summary>
        /// RECDATE and EXPIRYDATE are required and must be in XML date format, and the remaining
        /// string fields fall back to "Default Name".
        /// </summary>
        public List<object> Collateral(Model.clsZipFile _result)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(_result, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loCollateral = new List<tblCollateral>();
                loCollateral = (from xmldata in doc.Descendants("tblCollateral")
                                select new tblCollateral()
                                {
                                    ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                    RecDate = (DateTime)xmldata.Element("RECDATE"),
                                    InstrumentType = ((string)xmldata.Element("INSTRUMENTTYPE")) ?? "Default Name",
                                    InstNumber = ((string)xmldata.Element("INSTNUMBER")) ?? "Default Name",
                                    CollateralBefore = (double)xmldata.Element("NCOLLATERALBEFORE"),
                                    CollateralRemarks = ((string)xmldata.Element("COLLATERALREMARKS")) ?? "Default Name",
                                    Collateral = (double)xmldata.Element("NCOLLATERAL"),
                                    ExpiryDate = (DateTime)xmldata.Element("EXPIRYDATE")
                                }).ToList();
                loResult.Add(loCollateral);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Collateral...

        #region ...Scripcollateral...

        /// <summary>
        /// NQUANTITY is read as int here but as a double in tblOssettle, so a fractional value
        /// fails this parse.
        /// </summary>
        public List<object> Scripcollateral(Model.clsZipFile ParamReult)
        {
            List<object> functionReturnValue = null;
            try
            {
                loResult = new List<object>();
                lcStream = new MemoryStream(DeCompressor.UnZip(ParamReult, true, ".xml"));
                lcStreamReader = new StreamReader(lcStream);
                XElement doc = XDocument.Load(XmlReader.Create(lcStreamReader, new XmlReaderSettings() { DtdProcessing = DtdProcessing.Prohibit })).Root;
                loScripcollateral = new List<tblScripcollateral>();
                loScripcollateral = (from xmldata in doc.Descendants("tblScripcollateral")
                                     select new tblScripcollateral()
                                     {
                                         ClientCode = ((string)xmldata.Element("CCLIENTCODE")) ?? "Default Name",
                                         ScripCode = ((string)xmldata.Element("CSCRIPCODE")) ?? "Default Name",
                                         ScripName = ((string)xmldata.Element("CSCRIPNAME")) ?? "Default Name",
                                         Quantity = (int)xmldata.Element("NQUANTITY"),
                                         MarketRate = (double)xmldata.Element("NMARKETRATE"),
                                         HairCut = (double)xmldata.Element("NHAIRCUT"),
                                         CollateralBefore = (double)xmldata.Element("NCOLLATERALBEFORE"),
                                         Collateral = (double)xmldata.Element("NCOLLATERAL")
                                     }).ToList();
                loResult.Add(loScripcollateral);
                functionReturnValue = loResult;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                functionReturnValue = null;
            }
            return functionReturnValue;
        }

        #endregion ...Scripcollateral...

        #region ...Classes...

        //Finance
        public class tblfinance
        {
            #region ...Properties...

            /// <summary>
            /// tblfinance rows feed grdFour, and the sum of FinAmt becomes the financial position
            /// in the zoom footer. All properties are plain backing-field pairs with no validation.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private double mnUnRelAmt;
            public double UnRelAmt
            {
                get { return mnUnRelAmt; }
                set { mnUnRelAmt = value; }
            }

            private double mnFinAmt;
            public double FinAmt
            {
                get { return mnFinAmt; }
                set { mnFinAmt = value; }
            }

            private double mnFOAmt;
            public double FOAmt
            {
                get { return mnFOAmt; }
                set { mnFOAmt = value; }
            }

            private double mnTillUnRelAmt;
            public double TillUnRelAmt
            {
                get { return mnTillUnRelAmt; }
                set { mnTillUnRelAmt = value; }
            }

            private double mnTillFinAmt;
            public double TillFinAmt
            {
                get { return mnTillFinAmt; }
                set { mnTillFinAmt = value; }
            }

            private double mnTillFOAmt;
            public double TillFOAmt
            {
                get { return mnTillFOAmt; }
                set { mnTillFOAmt = value; }
            }
            #endregion ...Properties...
        }

        //Marfinancerial
        public class tblMarfinance
        {
            #region ...Properties...

            /// <summary>
            /// tblMarfinance rows feed grdFive of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private double mnUnRelAmt;
            public double UnRelAmt
            {
                get { return mnUnRelAmt; }
                set { mnUnRelAmt = value; }
            }

            private double mnMarginBalance;
            public double MarginBalance
            {
                get { return mnMarginBalance; }
                set { mnMarginBalance = value; }
            }

            private double mnTillMarBal;
            public double TillMarBal
            {
                get { return mnTillMarBal; }
                set { mnTillMarBal = value; }
            }

            #endregion ...Properties...
        }

        //Mfnotional
        public class tblMfnotional
        {
            #region ...Properties...

            /// <summary>
            /// tblMfnotional rows feed grdSix of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private string mcExchCode;
            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            private string mcGroupName;
            public string GroupName
            {
                get { return mcGroupName; }
                set { mcGroupName = value; }
            }

            private string mcBooktypeCode;
            public string BooktypeCode
            {
                get { return mcBooktypeCode; }
                set { mcBooktypeCode = value; }
            }

            /// <summary>
            /// An int, unlike Settlement in tblOssettle, which is a double.
            /// </summary>
            private int mnSettlement;
            public int Settlement
            {
                get { return mnSettlement; }
                set { mnSettlement = value; }
            }

            private double mnMFNotional;
            public double MFNotional
            {
                get { return mnMFNotional; }
                set { mnMFNotional = value; }
            }

            #endregion ...Properties...
        }

        //Foposition
        public class tblFoposition
        {
            #region ...Properties...

            /// <summary>
            /// tblFoposition rows feed grdSeven of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private string mcExchCode;
            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            private int mnVallan;
            public int Vallan
            {
                get { return mnVallan; }
                set { mnVallan = value; }
            }

            private DateTime mdDtOfTran;
            public DateTime DtOfTran
            {
                get { return mdDtOfTran; }
                set { mdDtOfTran = value; }
            }

            private string mcScripCode;
            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            private double mnStrikePrice;
            public double StrikePrice
            {
                get { return mnStrikePrice; }
                set { mnStrikePrice = value; }
            }

            private string mcOptionType;
            public string OptionType
            {
                get { return mcOptionType; }
                set { mcOptionType = value; }
            }

            private string mcScripName;
            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            private double mnGrossQty;
            public double GrossQty
            {
                get { return mnGrossQty; }
                set { mnGrossQty = value; }
            }

            private double mnNetQty;
            public double NetQty
            {
                get { return mnNetQty; }
                set { mnNetQty = value; }
            }

            private double mnNetValue;
            public double NetValue
            {
                get { return mnNetValue; }
                set { mnNetValue = value; }
            }

            private double mnMarketRate;
            public double MarketRate
            {
                get { return mnMarketRate; }
                set { mnMarketRate = value; }
            }

            private double mnGrsExposure;
            public double GrsExposure
            {
                get { return mnGrsExposure; }
                set { mnGrsExposure = value; }
            }

            private double mnProLoss;
            public double ProLoss
            {
                get { return mnProLoss; }
                set { mnProLoss = value; }
            }

            #endregion ...Properties...
        }

        //OS Settlement
        public class tblOssettle
        {
            #region ...Properties...

            /// <summary>
            /// tblOssettle is shared by four parsers. Ossettle fills grdTwo with all rows, and
            /// Taxes, PCSpanTotal and OsSettlement use disjoint subsets for the footer totals.
            /// </summary>
            private string cClientCode;
            public string ClientCode
            {
                get { return cClientCode; }
                set { cClientCode = value; }
            }

            private string cScripCode;
            public string ScripCode
            {
                get { return cScripCode; }
                set { cScripCode = value; }
            }

            private string cScripName;
            public string ScripName
            {
                get { return cScripName; }
                set { cScripName = value; }
            }

            private double nQuantity;
            public double Quantity
            {
                get { return nQuantity; }
                set { nQuantity = value; }
            }

            private string cExchCode;
            public string ExchCode
            {
                get { return cExchCode; }
                set { cExchCode = value; }
            }

            private string cBookType;
            public string BookType
            {
                get { return cBookType; }
                set { cBookType = value; }
            }

            private double nSettlement;
            public double Settlement
            {
                get { return nSettlement; }
                set { nSettlement = value; }
            }

            private string cGroupCode;
            public string GroupCode
            {
                get { return cGroupCode; }
                set { cGroupCode = value; }
            }

            private double nFinAmt;
            public double FinAmt
            {
                get { return nFinAmt; }
                set { nFinAmt = value; }
            }

            #endregion ...Properties...
        }

        //Net Stock
        public class tblNetstock
        {
            #region ...Properties...

            /// <summary>
            /// tblNetstock rows feed grdOne, the negative net stocks, and grdThree, the positive or
            /// covered ones. NetStock also sums OsSales for the footer.
            /// </summary>
            private string cClientCode;
            public string ClientCode
            {
                get { return cClientCode; }
                set { cClientCode = value; }
            }

            /// <summary>
            /// Holds "Y" or "N" text, even though its source element is numeric.
            /// </summary>
            private string nMutualScrip;
            public string MutualScrip
            {
                get { return nMutualScrip; }
                set { nMutualScrip = value; }
            }

            private string cScripCode;
            public string ScripCode
            {
                get { return cScripCode; }
                set { cScripCode = value; }
            }

            private string cScripName;
            public string ScripName
            {
                get { return cScripName; }
                set { cScripName = value; }
            }

            private string nApproved;
            public string Approved
            {
                get { return nApproved; }
                set { nApproved = value; }
            }

            private string nIlliquid;
            public string Illiquid
            {
                get { return nIlliquid; }
                set { nIlliquid = value; }
            }

            /// <summary>
            /// Clamped to 0 by NetStockPositive, and kept negative by NetStockNegative.
            /// </summary>
            private double nNetStocks;
            public double NetStocks
            {
                get { return nNetStocks; }
                set { nNetStocks = value; }
            }

            private double nMarketRate;
            public double MarketRate
            {
                get { return nMarketRate; }
                set { nMarketRate = value; }
            }

            private double nBenBValue;
            public double BenBValue
            {
                get { return nBenBValue; }
                set { nBenBValue = value; }
            }

            private double nBenValue;
            public double BenValue
            {
                get { return nBenValue; }
                set { nBenValue = value; }
            }

            private double nMaxPosBHCutLimit;
            public double MaxPosBHCutLimit
            {
                get { return nMaxPosBHCutLimit; }
                set { nMaxPosBHCutLimit = value; }
            }

            private double nMaxPosStockLimit;
            public double MaxPosStockLimit
            {
                get { return nMaxPosStockLimit; }
                set { nMaxPosStockLimit = value; }
            }

            private double nPoaBValue;
            public double PoaBValue
            {
                get { return nPoaBValue; }
                set { nPoaBValue = value; }
            }

            private double nPoaValue;
            public double PoaValue
            {
                get { return nPoaValue; }
                set { nPoaValue = value; }
            }

            private double nCollBValue;
            public double CollBValue
            {
                get { return nCollBValue; }
                set { nCollBValue = value; }
            }

            private double nCollValue;
            public double CollValue
            {
                get { return nCollValue; }
                set { nCollValue = value; }
            }

            private double nOSSettlement;
            public double OSSettlement
            {
                get { return nOSSettlement; }
                set { nOSSettlement = value; }
            }

            /// <summary>
            /// Stored as an absolute value by NetStockNegative, because the minus sign is stripped.
            /// The other two parsers keep the sign.
            /// </summary>
            private double nOsSales;
            public double OsSales
            {
                get { return nOsSales; }
                set { nOsSales = value; }
            }

            private double nValFactor;
            public double ValFactor
            {
                get { return nValFactor; }
                set { nValFactor = value; }
            }

            private double nPOAQty;
            public double POAQty
            {
                get { return nPOAQty; }
                set { nPOAQty = value; }
            }

            /// <summary>
            /// Set only by NetStockPositive, and left at 0 by the other net stock parsers.
            /// </summary>
            private double nMarginQty;
            public double MarginQty
            {
                get { return nMarginQty; }
                set { nMarginQty = value; }
            }


            #endregion ...Properties...
        }

        //Expspantotal
        public class tblExspantotal
        {
            #region ...Properties...

            /// <summary>
            /// tblExspantotal rows feed grdEight of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string CCLIENTCODE
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private string mcExchCode;
            public string CEXCHCODE
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            private double mnSpanMargin;
            public double NSPANMARGIN
            {
                get { return mnSpanMargin; }
                set { mnSpanMargin = value; }
            }

            private double mnMVMMargin;
            public double NMVMMARGIN
            {
                get { return mnMVMMargin; }
                set { mnMVMMargin = value; }
            }

            private double mnCurrMargin;
            public double NCURRMARGIN
            {
                get { return mnCurrMargin; }
                set { mnCurrMargin = value; }
            }

            private double mnDeliveryMargin;
            public double NDELIVERYMARGIN
            {
                get { return mnDeliveryMargin; }
                set { mnDeliveryMargin = value; }
            }

            #endregion ...Properties...
        }

        //Spanbreakup
        public class tblSpanbreakup
        {
            #region ...Properties...

            /// <summary>
            /// tblSpanbreakup rows feed grdNine of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private string mcExchCode;
            public string ExchCode
            {
                get { return mcExchCode; }
                set { mcExchCode = value; }
            }

            private string mcScripCode;
            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            private string mcScripName;
            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            private double mnSpanMargin;
            public double SpanMargin
            {
                get { return mnSpanMargin; }
                set { mnSpanMargin = value; }
            }

            private double mnMVMMargin;
            public double MVMMargin
            {
                get { return mnMVMMargin; }
                set { mnMVMMargin = value; }
            }

            private double mnCurrMargin;
            public double CurrMargin
            {
                get { return mnCurrMargin; }
                set { mnCurrMargin = value; }
            }

            #endregion ...Properties...
        }

        //Collateral
        public class tblCollateral
        {
            #region ...Properties...

            /// <summary>
            /// tblCollateral rows feed grdTen of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private DateTime mdRecDate;
            public DateTime RecDate
            {
                get { return mdRecDate; }
                set { mdRecDate = value; }
            }

            private string mcInstrumentType;
            public string InstrumentType
            {
                get { return mcInstrumentType; }
                set { mcInstrumentType = value; }
            }

            private string mcInstNumber;
            public string InstNumber
            {
                get { return mcInstNumber; }
                set { mcInstNumber = value; }
            }

            private double mnCollateralBefore;
            public double CollateralBefore
            {
                get { return mnCollateralBefore; }
                set { mnCollateralBefore = value; }
            }

            private string mcCollateralRemarks;
            public string CollateralRemarks
            {
                get { return mcCollateralRemarks; }
                set { mcCollateralRemarks = value; }
            }

            private double mnCollateral;
            public double Collateral
            {
                get { return mnCollateral; }
                set { mnCollateral = value; }
            }

            private DateTime mdExpiryDate;
            public DateTime ExpiryDate
            {
                get { return mdExpiryDate; }
                set { mdExpiryDate = value; }
            }

            #endregion ...Properties...
        }

        //Scripcollateral
        public class tblScripcollateral
        {
            #region ...Properties...

            /// <summary>
            /// tblScripcollateral rows feed grdEleven of the zoom view.
            /// </summary>
            private string mcClientCode;
            public string ClientCode
            {
                get { return mcClientCode; }
                set { mcClientCode = value; }
            }

            private string mcScripCode;
            public string ScripCode
            {
                get { return mcScripCode; }
                set { mcScripCode = value; }
            }

            private string mcScripName;
            public string ScripName
            {
                get { return mcScripName; }
                set { mcScripName = value; }
            }

            /// <summary>
            /// An int, filled by XmlConvert, so the source must hold a whole number.
            /// </summary>
            private int mnQuantity;
            public int Quantity
            {
                get { return mnQuantity; }
                set { mnQuantity = value; }
            }

            private double mnMarketRate;
            public double MarketRate
            {
                get { return mnMarketRate; }
                set { mnMarketRate = value; }
            }

            private double mnHairCut;
            public double HairCut
            {
                get { return mnHairCut; }
                set { mnHairCut = value; }
            }

            private double mnCollateralBefore;
            public double CollateralBefore
            {
                get { return mnCollateralBefore; }
                set { mnCollateralBefore = value; }
            }

            private double mnCollateral;
            public double Collateral
            {
                get { return mnCollateral; }
                set { mnCollateral = value; }
            }
            #endregion ...Properties...
        }

        /// <summary>
        /// A plain holder for three string values with no logic. None of the methods here fills it.
        /// </summary>
        public class LayoutValue
        {
            #region ...Properties...

            private string _Str1;
            public string STR1
            {
                get { return _Str1; }
                set { _Str1 = value; }
            }

            private string _Str2;
            public string STR2
            {
                get { return _Str2; }
                set { _Str2 = value; }
            }

            private string _Str3;
            public string STR3
            {
                get { return _Str3; }
                set { _Str3 = value; }
            }
            #endregion ...Properties...
        }

        #endregion ...Classes...

        #endregion ...Methods...

        #region ...Interface Members...

        /// <summary>
        /// Focus goes to the first summary grid.
        /// </summary>
        public Control DefaultFocusableControl { get { return grdGird1; } }

        /// <summary>
        /// Returns a fixed title, whatever the criteria.
        /// </summary>
        public string GetTitle()
        {
            return "Margin Funding Risk Monitoring Report";
        }

        #endregion ...Interface Members...
    }
}
