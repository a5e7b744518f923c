/*
 * Fills a dashboard tab with three DevExpress grids for one client: a debit/credit ageing view,
 * cheque dishonour details and payment requests. GridColumGenerator builds the columns of all
 * three grids from pipe-delimited lists. CommandRefresh clears the grids, reports Loading through
 * the static UpdateTabIndicator, resets three completion flags and starts one asynchronous service
 * request per grid. Each completion handler sets its own flag and calls CompleteChk, which reports
 * Loaded once all three have answered. The ageing handler rewrites column headers by index, so
 * GridColumGenerator has to run before the first refresh completes, and Dispose detaches handlers,
 * aborts the clients and empties every grid.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Controls.Primitives;
using AppControls;
using System.Windows.Threading;
using Model;
using FenraTo.DayToDayProxy;
using FenraTo.ServiceReference1;
using DevExpress.Xpf.Grid;
using System.Globalization;
using FenraTo.ReportDataProxy;
using System.Reflection;
using DevExpress.Xpf.LayoutControl;

namespace FenraTo.QuanevoData.ClientwiseDetails.DashBoard
{
    /// <summary>
    /// Interaction logic for DrCrAgeing.xaml
    /// </summary>

    public partial class DrCrAgeing : BaseControl, IBaseControl
    {
        #region Data

        /// <summary>
        /// The service clients are kept in fields so that Dispose can detach the completion
        /// handlers and abort any request still running; each refresh replaces them with new
        /// clients.
        /// </summary>
        private Service1Client loSvc1 = null;
        private MyServiceClient lowebsrv = null;
        private DayToDayServiceClient _Proxy = null;
        private SearchBox msearchBox = null;

        /// <summary>
        /// Both dates go only to the ageing request, as the market date and POA date arguments.
        /// </summary>
        public DateTime tdMarketDate = DateTime.Today;
        public DateTime tdPOADate = DateTime.Today;
        public App app = (App)Application.Current;

        public string tcFirmFilter = string.Empty;
        /// <summary>
        /// The client code is sent with all three requests, so it must be set before CommandRefresh
        /// is called.
        /// </summary>
        public string tcClientcode = string.Empty;

        /// <summary>
        /// These flags record which of the three requests has answered since the last refresh;
        /// CompleteChk reads them together.
        /// </summary>
        private bool lbAgeing = false;
        private bool lbChqBon = false;
        private bool lbPayReq = false;

        /// <summary>
        /// This action is static, so every instance shares it, and Dispose on any instance clears
        /// it for all of them.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        #endregion

        #region Constructor

        public DrCrAgeing()
        {
            InitializeComponent();
        }

        #endregion

        #region Generate

        /// <summary>
        /// Each Generate call takes parallel lists in which position N of every string describes
        /// column N: header, bound member, visibility, width, format code and a Y/N fix flag. The
        /// first grid has 18 columns; the twelve headers after "Current Dr-Cr" are only
        /// placeholders, because the ageing handler overwrites columns 2 to 13. The last four
        /// columns are created hidden.
        /// </summary>
        public void GridColumGenerator()
        {
            this.msearchBox = new SearchBox();
            string colHed = "A/c Opening Date|Current Dr-Cr|T-5|T-6|T-4|T-5|T-3|T-4|T-2|T-3|T-1|T-2|T-1|T-1|Beneficiary Stock Value|Margin Stock Value|Total Stock Value|Collateral Value";
            string colMem = "AcOpeningDate|Currbalance|Netfinaldrcr1|Netfinaldrcr2|Netfinaldrcr3|Netfinaldrcr4|Netfinaldrcr5|Netfinaldrcr6|Netonlydrcr1|Netonlydrcr2|Netonlydrcr3|Netonlydrcr4|Netonlydrcr5|Netonlydrcr6|BenStockValue|MarginStockValue|TotalStockValue|CollateralValue";
            string colWth = "100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
            string colFmt = "D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            string colVis = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
            string colFix = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

            this.msearchBox.Generate(colHed, colMem, colVis, colWth, colFmt, colFix, this.grdAgeing, "", false, "", "");

            // The second grid's lists are built in two parts. Each continuation starts with a pipe
            // so its entries stay aligned with the first 31 headers, giving 52 columns in all.
            colHed = "Date|Voucher|Client Code|Client Name|Description|T.T|Amount|Term Code|Family|Sub code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|CashBank Type|Send SMS|Indicator|Value|Mobile|ISD NO.|STD NO.|Telephone|Fax|SMS Message|Total Times|Total Amount|Last Bounce Dt|Last Bounce Amount|Ledger Balance|Cheque";
            colHed += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Branch Name";
            colWth = "80|120|80|200|250|22|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|80|100|100|100|100|80";
            colWth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
            colMem = "DVOUCHERDATE|CVOUCHERNUMBER|CCLIENTCODE|CCLIENTNAME|CDESCRIPTION|CTRANSACTIONTYPE|NAMOUNT|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CREALATIONSHIPCODE|NCASHBANKTYPE|CSENDSMS|CINDICATOR|NVALUE|CMOBILE|NISDNO|CSTDNO|CTELEPHONE|CFAX|CSMSMESSAGE|NTOTALTIMES|NTOTALAMT|DLASTBOUNCEDT|NLASTBOUNCEAMOUNT|NLEDGERBALANCE|CHEQUE";
            colMem += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cbranchname";
            colVis = "Y|Y|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
            colVis += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            colFmt = "DT|C|C|C|C|C|N2|C|C|C|C|C|C|C|C|NI|C|C|N2|C|N|C|C|C|C|N|N2|DT|N2|N2|C";
            colFmt += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            colFix = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            colFix += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            this.msearchBox.Generate(colHed, colMem, colVis, colWth, colFmt, colFix, this.grdChqBon, "", false, "", "");

            // The third grid is described in one line per list. Adding or removing a column means
            // editing the same position in every list.
            colHed = "Reference Number|Client Code|Client Name|Branch Code|Requested Date/Time|Pan Number|Max Payout|Ledger Balance|Clear Balance|Requested Amount|Accepted Amount|Bank Code|Bank Name|Payment Mode|Status|Bank A/c Number|IFSC Code|Remarks|User Action|Accepted Mode|Financial Year|Punched By|Punched At|Voucher Number|Realization Status|Approved By|Approved Date|Firm Bank|Source ";
            colFmt = "N|C|C|C|DTM|C|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|DTM|C|C";
            colMem = "Token|Clientcode|ClientName|BranchCode|RequestedDate|PanNumber|MaxPayout|LedgerBal|ClearBalance|ReceivedAmt|UserAction|BankCode|BankName|PaymentMode|Status|BankAccountNumber|IFSCCode|Remark|UserAction|AcceptedMode|FinYear|UserID|Entrydoneat|VoucherNumber|RealizationStatus|ApprovedBy|ApprovedDate|FirmBank|cSource";
            colWth = "90|90|150|90|90|100|100|100|100|100|100|90|150|90|90|90|90|90|90|90|90|100|100|100|90|90|90|90|100";
            colVis = "Y|N|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|N|Y";
            colFix = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";

            this.msearchBox.Generate(colHed, colMem, colVis, colWth, colFmt, colFix, this.grdPayReq, "", false, "", "");
        }

        /// <summary>
        /// Stores the three flags, then raises Loaded only if all three are true and a handler is
        /// attached. Callers set their own flag first and pass the current field values, so
        /// whichever response arrives last triggers the Loaded report.
        /// </summary>
        private void CompleteChk(bool _lbAgeing, bool _lbChqBon, bool _lbPayReq)
        {
            this.lbAgeing = _lbAgeing;
            this.lbChqBon = _lbChqBon;
            this.lbPayReq = _lbPayReq;

            if (this.lbAgeing && this.lbChqBon && this.lbPayReq && DrCrAgeing.UpdateTabIndicator != null)
            { DrCrAgeing.UpdateTabIndicator(Model.DashBoardForms.DrCrAgeing, Model.PageStatus.Loaded); }
        }

        public void CommandRefresh()
        {
            // The chained assignment clears all three grids, so a grid whose request returns no
            // rows stays empty and does not show the previous result.
            this.grdAgeing.ItemsSource = this.grdChqBon.ItemsSource = this.grdPayReq.ItemsSource = null;

            if (DrCrAgeing.UpdateTabIndicator != null)
            { UpdateTabIndicator(Model.DashBoardForms.DrCrAgeing, Model.PageStatus.Loading); }

            // The flags are reset so that Loaded can be raised again only after all three new
            // responses have arrived.
            this.lbAgeing = this.lbChqBon = this.lbPayReq = false;

            #region Ageing

            // A new client is created and subscribed on every refresh; its completion handler
            // detaches itself from the sender.
            this.loSvc1 = ServiceFactory.CreateService1Client();
            this.loSvc1.getDebtCredtAnalysisCompleted += new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);

            // The values below are fixed arguments passed by position to
            // getDebtCredtAnalysisAsync. The maximum date is tomorrow, and the user id and
            // password come from the application object.
            int liRecordCntProd = 0;
            DateTime ldtMaxDate = System.DateTime.Today.AddDays(1);
            string msFirmFilter = "Debtors";
            short liEditNO = 5;
            short liAgeChkNo = 6;
            short liAgeCalc = 4;
            int liAgeStart1 = 5;
            int liAgeStart2 = 3;
            int liAgeStart3 = 4;
            int liAgeStart4 = 2;
            int liAgeStart5 = 3;
            int liAgeStart6 = 1;
            int liAgingno = 2;
            short liRoundCals = 1;
            short liOrderBy = 1;
            short liSeg = 1;
            double ldeficit = 0;
            int liNoDecimal = 0;
            string lcGridName = "brDebtorsCre1834";
            string lcBUsername = "";
            string lcBPassword = "";
            int liUserId = 0;
            string client = string.Empty;
            string userid = app.gcUserid;
            string pass = app.gcUserPass;
            string finYear = string.Empty;

            short liBalDays = 1;
            int liDebDorlelio = 0;
            int liCredDorlelio = 1;
            int liDebDepo = 1;
            int liCredDepo = 1;
            int liDebBrok = 0;
            int liDebOth = 0;
            int liDebPyt = 0;
            string lcSource = "";
            string lcExceptDrcr = string.Empty;
            string lcClientcode = this.tcClientcode;

            int EditNonTrade = 0;
            int EditCredTrd_1 = 0;
            int nousernamepassword = 0;
            int liCareDataset = 0;
            string lcrowid = string.Empty;
            string fromWhere = string.Empty;

            // The reply is handled in loSvc1_getDebtCredtAnalysisCompleted, which also receives
            // the ageing dates used for the column headers.
            this.loSvc1.getDebtCredtAnalysisAsync(liRecordCntProd, ldtMaxDate, msFirmFilter, liEditNO, liAgeChkNo, liAgeCalc, "", liRoundCals, ldeficit, "Oracle", liNoDecimal, client, finYear, liAgeStart1, liAgeStart2, liAgeStart3, liAgeStart4, liAgeStart5, liAgeStart6, liAgingno, liOrderBy, liSeg, this.tdMarketDate, this.tdPOADate, app.gcDataString, userid, pass, CurrentCompany.Firmnumber, CurrentCompany.FinancialYear, liUserId, lcGridName, lcBUsername, lcBPassword, "Both Segment", lcrowid, fromWhere, this.tcFirmFilter, liBalDays, liDebDorlelio, liCredDorlelio, liDebDepo, liCredDepo, liDebBrok, liDebOth, liDebPyt, "", lcSource, lcExceptDrcr, lcClientcode, EditNonTrade, EditCredTrd_1, nousernamepassword, liCareDataset, "Screen");

            #endregion

            #region Cheque Bounce

            // The company start date must be exactly in dd/MM/yyyy form. Any other form throws
            // FormatException here, after the ageing request has already been sent, and the
            // remaining two requests are then never started.
            DateTime ldtfrom = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldtto = System.DateTime.Today;

            this.lowebsrv = ServiceFactory.CreateMyReportsClient();
            this.lowebsrv.GetChequeDishonourDetCompleted += new EventHandler<GetChequeDishonourDetCompletedEventArgs>(this.lowebsrv_GetChequeDishonourDetCompleted);
            // Asks for dishonoured cheques from the company start date to today for the selected
            // client; the reply goes to lowebsrv_GetChequeDishonourDetCompleted.
            this.lowebsrv.GetChequeDishonourDetAsync(ldtfrom, ldtto, this.tcClientcode, null);

            #endregion

            #region Pay Req

            // The payment request range is the company's financial year, parsed with the same
            // exact format rule as above.
            DateTime ldFromDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldToDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            _Proxy = ServiceFactory.CreateDayToDayClient();
            _Proxy.LDGridDataCompleted += new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
            // The reply goes to _Proxy_LDGridDataCompleted.
            _Proxy.LDGridDataAsync(ldFromDate, ldToDate, "ALL", lcSource, "", 1, "", tcClientcode, null);

            #endregion
        }

        /// <summary>
        /// The flag is set before the result is examined, so the tab still reaches Loaded when this
        /// request fails or returns nothing. Rows are bound sorted by voucher date, and only when
        /// both ErrorHandle and Execute return true and at least one row exists. Exceptions are
        /// written to the error log.
        /// </summary>
        private void lowebsrv_GetChequeDishonourDetCompleted(object sender, GetChequeDishonourDetCompletedEventArgs e)
        {
            this.lbChqBon = true;
            this.CompleteChk(this.lbAgeing, this.lbChqBon, this.lbPayReq);

            try
            {
                List<Model.ChequesDishonourSC> _mlGrdDt = new List<ChequesDishonourSC>();

                if (FenraTo.DeCompressor.ErrorHandle(e.Error, "Service Message", null, "No Details exist for the Criteria Selected by You") &&
                    FenraTo.DeCompressor.Execute(e.Result, out _mlGrdDt, true))
                {
                    if (_mlGrdDt.Count > 0)
                    { this.grdChqBon.ItemsSource = _mlGrdDt.OrderBy(a => a._DVOUCHERDATE); }
                }
            }
            catch (Exception exe)
            { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Marks the ageing request done, detaches this handler from the client that raised the
        /// event, and binds the rows unpacked from the first container in the grid data.
        /// </summary>
        private void loSvc1_getDebtCredtAnalysisCompleted(object sender, getDebtCredtAnalysisCompletedEventArgs e)
        {
            this.lbAgeing = true;
            this.CompleteChk(this.lbAgeing, this.lbChqBon, this.lbPayReq);

            ((Service1Client)sender).getDebtCredtAnalysisCompleted -= new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);

            try
            {
                List<ListContainer> loResult = new List<ListContainer>();

                if (FenraTo.DeCompressor.ErrorHandle(e.Error) && FenraTo.DeCompressor.Execute(e.GridData, out loResult, true))
                {
                    if (loResult != null && loResult.Count > 0)
                    {
                        var _mltemp = FenraTo.DeCompressor.Execute<List<AgeingAcrossYearSC>>(loResult[0].ListItem, "");

                        grdAgeing.ItemsSource = _mltemp;
                        // tcSebiageingdate is expected to carry at least twelve pipe-separated
                        // dates, one for each ageing column. If there are fewer, the indexing
                        // below throws, and the catch only logs the exception after the rows have
                        // already been bound.
                        string[] sAgeDate = e.tcSebiageingdate.Split('|');

                        // Twelve label prefixes, each ending in a space, matched by position to
                        // the dates. When a thirteenth non-blank date is present, every label
                        // moves one step older; for example, column 2 becomes "T-6 " followed by
                        // sAgeDate[0] instead of "T-5 " followed by sAgeDate[0].
                        string lcAgeDate = "T-5 |T-6 |T-4 |T-5 |T-3 |T-4 |T-2 |T-3 |T-1 |T-2 |T-1 |T-1 ";

                        if (sAgeDate.Length > 12 && !string.IsNullOrWhiteSpace(sAgeDate[12]))
                            lcAgeDate = "T-6 |T-7 |T-5 |T-6 |T-4 |T-5 |T-3 |T-4 |T-2 |T-3 |T-1 |T-2 ";

                        string[] sAge = lcAgeDate.Split('|');

                        // Columns 2 to 13 are the Netfinaldrcr1-6 and Netonlydrcr1-6 columns
                        // created by GridColumGenerator. They must exist, otherwise the index
                        // throws and the exception is logged.
                        grdAgeing.Columns[2].Header = sAge[0] + sAgeDate[0];
                        grdAgeing.Columns[3].Header = sAge[1] + sAgeDate[1];

                        grdAgeing.Columns[4].Header = sAge[2] + sAgeDate[2];
                        grdAgeing.Columns[5].Header = sAge[3] + sAgeDate[3];

                        grdAgeing.Columns[6].Header = sAge[4] + sAgeDate[4];
                        grdAgeing.Columns[7].Header = sAge[5] + sAgeDate[5];

                        grdAgeing.Columns[8].Header = sAge[6] + sAgeDate[6];
                        grdAgeing.Columns[9].Header = sAge[7] + sAgeDate[7];

                        grdAgeing.Columns[10].Header = sAge[8] + sAgeDate[8];
                        grdAgeing.Columns[11].Header = sAge[9] + sAgeDate[9];

                        grdAgeing.Columns[12].Header = sAge[10] + sAgeDate[10];
                        grdAgeing.Columns[13].Header = sAge[11] + sAgeDate[11];
                    }
                }
            }
            catch (Exception exe)
            { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exe.Message, exe.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// Works like the other handlers: it sets its flag first, detaches itself and binds rows
        /// only when unpacking succeeds and at least one row exists. This handler has no try/catch,
        /// so an exception thrown here leaves the method.
        /// </summary>
        private void _Proxy_LDGridDataCompleted(object sender, LDGridDataCompletedEventArgs e)
        {
            this.lbPayReq = true;
            this.CompleteChk(this.lbAgeing, this.lbChqBon, this.lbPayReq);

            ((DayToDayServiceClient)sender).LDGridDataCompleted -= new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
            List<PayReqCliBank> mlresult = new List<PayReqCliBank>();

            if (FenraTo.DeCompressor.ErrorHandle(e.Error) && FenraTo.DeCompressor.Execute(e.Result, out mlresult, true))
            {
                if (mlresult != null && mlresult.Count > 0)
                { grdPayReq.ItemsSource = mlresult; }
            }
        }

        #endregion

        #region IBaseControl Members

        public string GetTitle()
        { return "Dash Board"; }

        /// <summary>
        /// Returns null, so no control inside this tab is named for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        { get { return null; } }

        /// <summary>
        /// Detaches each handler before aborting its client, so a reply that is still pending
        /// cannot reach the grids that are cleared below. After this method the grid and layout
        /// fields are null, so neither CommandRefresh nor a second Dispose can run on this
        /// instance.
        /// </summary>
        public void Dispose()
        {
            if (this.loSvc1 != null)
            {
                this.loSvc1.getDebtCredtAnalysisCompleted -= new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);
                this.loSvc1.Abort();
                this.loSvc1 = null;
            }

            if (this.lowebsrv != null)
            {
                this.lowebsrv.GetChequeDishonourDetCompleted -= new EventHandler<GetChequeDishonourDetCompletedEventArgs>(lowebsrv_GetChequeDishonourDetCompleted);
                this.lowebsrv.Abort();
                this.lowebsrv = null;
            }

            if (this._Proxy != null)
            {
                _Proxy.LDGridDataCompleted -= new EventHandler<LDGridDataCompletedEventArgs>(_Proxy_LDGridDataCompleted);
                this._Proxy.Abort();
                this._Proxy = null;
            }

            // Clearing the static indicator affects every open instance of this control, not only
            // this one.
            this.tcFirmFilter = this.tcClientcode = null;
            DrCrAgeing.UpdateTabIndicator = null;

            // The search box's own grid is emptied before the shared reference is dropped.
            if (this.msearchBox != null)
            {
                this.msearchBox.GridControl.Columns.Clear();
                this.msearchBox.GridControl.ItemsSource = null;
                this.msearchBox.DataContext = null;
            }
            this.msearchBox = null;

            // The layout containers are cleared without a null check, which is why this method can
            // run only once.
            this.lyPayReq.Children.Clear();
            this.lyPayReq = null;

            this.lyChqBon.Children.Clear();
            this.lyChqBon = null;

            this.lyAgeing.Children.Clear();
            this.lyAgeing = null;

            // Summaries, data and columns are removed from each grid before the grid and its view
            // are released.
            if (this.grdAgeing != null)
            {
                this.grdAgeing.DataContext = null;
                this.grdAgeing.TotalSummary.Clear();
                this.grdAgeing.GroupSummary.Clear();
                this.grdAgeing.ItemsSource = null;
                this.grdAgeing.Columns.Clear();
            }
            this.vwAgeing = null;
            this.grdAgeing = null;

            if (this.grdChqBon != null)
            {
                this.grdChqBon.DataContext = null;
                this.grdChqBon.TotalSummary.Clear();
                this.grdChqBon.GroupSummary.Clear();
                this.grdChqBon.ItemsSource = null;
                this.grdChqBon.Columns.Clear();
            }
            this.vwChqBon = null;
            this.grdChqBon = null;

            if (this.grdPayReq != null)
            {
                this.grdPayReq.DataContext = null;
                this.grdPayReq.TotalSummary.Clear();
                this.grdPayReq.GroupSummary.Clear();
                this.grdPayReq.ItemsSource = null;
                this.grdPayReq.Columns.Clear();
            }
            this.vwPayReq = null;
            this.grdPayReq = null;

            // The root panel is cleared last, after every child container and grid has been
            // emptied.
            this.LayoutRoot.Children.Clear();
            this.LayoutRoot = null;
        }

        #endregion
    }
}
