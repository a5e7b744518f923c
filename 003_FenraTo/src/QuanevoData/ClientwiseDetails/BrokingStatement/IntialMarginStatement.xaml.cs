/*
 * Runs a client initial margin statement screen in the WPF UI, built on DevExpress grids and
 * layout. Picking a trade date loads exchange-booktype and product choices. OK then fetches a
 * client list that the record navigator pages through. Each refresh, or each page move, packs the
 * on-screen filters into one shared InitialMarginParam and asks the data service for eight result
 * lists, which are bound to nine grids. Printing, e-mail and Excel export reuse that same
 * parameter object and the loaded lists. Report generation is an async chain: a completed handler
 * of one service starts the next call, and shared flags such as Sendmail and
 * _PrintOptionsSC.OutputIndex steer which branch each handler takes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo.QuanevoData.ClientwiseDetails.BrokingStatement;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using FenraTo;
using TalteTra;
using System.Windows.Resources;
using System.IO;
using System.IO.Compression;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Printing;
using System.Text.RegularExpressions;
using System.Globalization;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Threading;
using System.Windows.Controls.Primitives;
using FenraTo.Common;
using FenraTo.ReportProgressDuplexProxy;
using DevExpress.Xpf.Core;
using Serialization;

namespace FenraTo.QuanevoData.ClientwiseDetails.BrokingStatement
{
    public partial class IntialMarginStatement : BaseControl, IBaseControl
    {
        #region Connection Setup
       
        /// <summary>
        /// Data-service proxy. It is re-created for almost every request, and each completed
        /// handler unhooks itself from it. A second request issued before the first completes
        /// therefore replaces the instance that the handler later unhooks from.
        /// </summary>
        private QuanevoDataServiceClient _lowebServer = null;
        /// <summary>
        /// Report-service proxy used for the e-mail path and for print outputs 2 and 4. Its
        /// completed handler is attached before each call and detached when it fires.
        /// </summary>
        private MyServiceClient _ReportDataProxy = null;

        #endregion

        #region Variables Declaration

        /// <summary>
        /// Trade date of the last product/booktype load. LoadCall compares against it so the lookup
        /// is fetched again only when the date changes. It starts at DateTime.MinValue, so the
        /// first call always loads.
        /// </summary>
        private DateTime TempDate;
        /// <summary>
        /// Client list from the last client-list request. It is paged by the navigator through
        /// RECORDNUMBER, and it supplies the mail recipients. Both the "Ok" and "Search" requests
        /// replace it.
        /// </summary>
        private List<getClientlisttable> listClients = new List<getClientlisttable>();

        /// <summary>
        /// Exchange/booktype/settlement rows behind cboExchangeBooktype. The NSelect flag on each
        /// row drives both the combo text and the select-all toggle.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        /// <summary>
        /// Progress-service proxy that produces the per-client report files after the report
        /// service has returned the e-mail log.
        /// </summary>
        private ReportProgressServiceClient _loReportProgressServiceClient = null;

        /// <summary>
        /// Position rows, list slot 0 of the grid result, bound to grdBillDet. ExcelClick adds the
        /// "Bill AC Details" sheet only when this list is non-empty.
        /// </summary>
        private List<modIntialMargStatPosition> lodIntialMargStatPosition = new List<modIntialMargStatPosition>();

        /// <summary>
        /// Collateral share rows from list slot 3, bound to grdCollShare.
        /// </summary>
        private List<modIntialMargStatCollShare> lodIntialMargStatCollShare = new List<modIntialMargStatCollShare>();

        /// <summary>
        /// Transaction rows from list slot 4, bound to grdTransaction.
        /// </summary>
        private List<modIntialMargStatTransaction> lodIntialMargStatTransaction = new List<modIntialMargStatTransaction>();

        /// <summary>
        /// Margin account rows from list slot 2, bound to grdMargAcDet.
        /// </summary>
        private List<modIntialMargStatColl> lodIntialMargStatColl = new List<modIntialMargStatColl>();

        /// <summary>
        /// Outstanding-position rows from list slot 1. The same list feeds both notional P&amp;L
        /// grids, and cboOSPosition decides which of the two is shown.
        /// </summary>
        private List<modIntialMargStatOsDetails> lodIntialMargStatOsDetails = new List<modIntialMargStatOsDetails>();

        /// <summary>
        /// Span/MVM rows from list slot 5, bound to grdSpanMVM.
        /// </summary>
        private List<modIntialMarginStatement> lodIntialMarginStatement = new List<modIntialMarginStatement>();

        /// <summary>
        /// Slot 6 feeds grdNetOS; slot 7 (lodSpanUtiSC) feeds grdNetTotMar.
        /// </summary>
        private List<modBullbearSC> lodBulBrae = new List<modBullbearSC>();
        private List<modSpanUtiSC> lodSpanUtiSC = new List<modSpanUtiSC>();

        /// <summary>
        /// Column builder shared by the result grids and the search window. GridColumnGenerator
        /// replaces it once, and Dispose later clears its GridControl source.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        #region Print
        /// <summary>
        /// Single parameter object shared by refresh, print, e-mail and the report completion
        /// handler. Assign overwrites most fields, but EmailClick and the completion handler change
        /// it without calling Assign, so values left by the previous action carry over.
        /// </summary>
        InitialMarginParam tcInitialMarginParam = new InitialMarginParam();
        #endregion Print

        String lcBrCode = String.Empty;
        /// <summary>
        /// Next value for the select-all toggle on the NSelect column. Because it starts false, the
        /// first sort click clears every selection rather than setting it.
        /// </summary>
        bool SortingFlag = false;

        /// <summary>
        /// Set once OK succeeds. From then on EnableButtons keeps the navigation, send and Excel
        /// buttons enabled whatever argument it receives.
        /// </summary>
        bool ISOkClick = false;

        /// <summary>
        /// Scratch strings reused by every column definition below. Each is a pipe-separated list,
        /// and position n in all six strings describes the same column.
        /// </summary>
        string lcFieldHeader = String.Empty;
        string lnColumnWidth = String.Empty;
        string lcDataType = String.Empty;
        string lcFieldName = String.Empty;
        string lcColumnVisible = String.Empty;
        string lcColumnSummary = String.Empty;
        /// <summary>
        /// Grids and sheet names are filled together in ExcelClick, so index n of ListsheetNames
        /// names the sheet built from gridControl[n].
        /// </summary>
        List<GridControl> gridControl = new List<GridControl>();
        List<string> ListsheetNames = new List<string>();
        /// <summary>
        /// Print-options control, created fresh on each print click. The OK, UDS-search and e-mail
        /// completion handlers all read its check boxes.
        /// </summary>
        BillPrintOption ReportClientDematConf = null;
        BaseDXWindow dxWindow = null;
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Tells GridSearchColumnGenerator which column layout to build. It is set from the sender
        /// string of the UDS click event.
        /// </summary>
        string OptionCalledFor = String.Empty;
        /// <summary>
        /// Rows picked in the search window. In UDS mode it is rebuilt from the window's selected
        /// items on every search completion.
        /// </summary>
        IList<getClientlisttable> loSelectedList = null;
        /// <summary>
        /// Print options returned by the dialog's OK event. Its OutputIndex selects the service and
        /// the branch in every completion handler, and EmailClick forces it to 0.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Per-client e-mail log from the report service. The PDF progress events update it in
        /// place and push it to the status grid.
        /// </summary>
        List<EmailLogGrid> _EmailLogStatus = null;
        DownloadEngine dwnldEng = null;

        /// <summary>
        /// True while an e-mail request is in flight. The completion handlers use it to choose the
        /// mail dialog over the status grid and the file download, and reset it on every failure or
        /// finish.
        /// </summary>
        bool Sendmail = false;
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Two-part header, joined by a pipe, used for the grid views and the Excel export.
        /// ExcelHeaderFunc rebuilds it from the current account code and name.
        /// </summary>
        private string reportHeader = string.Empty;

        #endregion Variable Declaration

        #region User Methods

        /// <summary>
        /// InitializeComponent has to run first, because AfterInitailization reads and changes
        /// named controls. Setting param then gives lytaccount a blank binding object.
        /// </summary>
        public IntialMarginStatement()
        {
            InitializeComponent();
            AfterInitailization();
            param = new getClientlisttable();
        }

        #endregion

        #region Properties

        /// <summary>
        /// Has no backing field: the value lives in lytaccount.DataContext, so anything that resets
        /// that DataContext also changes param.
        /// </summary>
        getClientlisttable param
        {
            get
            {
                return lytaccount.DataContext as getClientlisttable;
            }
            set
            {
                lytaccount.DataContext = value;
            }
        }

        #endregion

        #region Element Events

        /// <summary>
        /// Wires the navigator and OK callbacks, builds every grid's columns, and sets the
        /// defaults. Buttons stay disabled until OK loads clients, and the free-text account box
        /// stays visible until then.
        /// </summary>
        void AfterInitailization()
        {
            _CurrActionControl = navCrud;
            _CurrActionControl1 = CrudOk;
            ShortCutBind();
            ButtonFunk();
            GridColumnGenerator();

            EnableButtons(false);

            // The previous date defaults to this moment minus one day, time of day included, so it
            // starts earlier than today's transaction date and passes the previous-date checks in
            // OK, refresh and print.
            dtTrnDate.EditValue = System.DateTime.Today;
            dtILLLiqDate.EditValue = System.DateTime.Today;
            dtPrivus.EditValue = DateTime.Now.AddDays(-1);

            // Before OK only the typed code box is shown. OkClick swaps these two so that the
            // client lookup takes over.
            txtAccCode.Visibility = Visibility.Hidden;
            ctxtAccCode.Visibility = Visibility.Visible;
            // With no argument, the header is also pushed to all nine grid views.
            ExcelHeaderFunc();
        }

        #endregion

        #region Button Events

        /// <summary>
        /// Each callback returns true after running its action. The navigator or the OK control
        /// calls these lambdas in place of its built-in handlers.
        /// </summary>
        void ButtonFunk()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.SendMailFunc = () => { EmailClick(); return true; };

            CrudOk.OkFunc = () => { OkClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }
        #endregion Button Events

        #region Email

        /// <summary>
        /// Starts the e-mail chain: report service, then progress service, then the mail dialog. It
        /// reuses whatever filters the last Assign left in tcInitialMarginParam.
        /// </summary>
        private void EmailClick()
        {
            // Sendmail stays true until a completion handler sees the result. That is how
            // _ReportDataProxy_getDosInitialmarginCompleted routes this request to mail instead of
            // the status grid or a download.
            Sendmail = true;

            // Forcing OutputIndex to 0 keeps the later OutputIndex == 2 report-preview branch and
            // the == 4 status-grid branch from running for an e-mail.
            _PrintOptionsSC.OutputIndex = 0;

            IsLoading = true;
            // The code is quoted and any inner single quote is doubled. For example, A'B becomes
            // 'A''B'.
            tcInitialMarginParam.UDSSelect = "'" + txtAccCode.Text.Replace("'", "''") + "'";
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            _ReportDataProxy.getDosInitialmarginCompleted += _ReportDataProxy_getDosInitialmarginCompleted;
            // Output index 4 is passed to the service here, while _PrintOptionsSC.OutputIndex
            // stays 0 on the client side. The handler therefore checks Sendmail, not the index,
            // for this path.
            _ReportDataProxy.getDosInitialmarginAsync(tcInitialMarginParam, string.Empty, 0, 4, string.Empty);

            // Logs the action through the add-on service. The call is fire-and-forget, and the
            // proxy is kept only so that Dispose can abort it.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("MainReport",
           "QuanevoData - Broking Statement Initial Margin - Email Click", 859);
        }
        #endregion

        #region Shortcut

        /// <summary>
        /// Each block fills the six scratch strings and calls Generate for one grid. Field names
        /// must match the properties of the row type later bound to that grid, and every string
        /// must hold the same number of pipe-separated entries.
        /// </summary>
        void GridColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();
            //Net Total For Margin...
            lcFieldHeader = "Client Code|Exch|Span Margin|Margin Amt.|Total Collateral|Span Requirement|Financial Balance|Net Ledger Bal.";
            lcFieldName = "CCLIENTCODE|CEXCHCODE|NSPANMARGIN|NMARGINAMOUNT|NTOTALCOLLATERAL|NSPANREQUIREMENT|NFINAMT|NNETFINBALANCE";
            lcDataType = "C|C|N2|N2|N4|N2|N2|N2";
            lnColumnWidth = "90|60|90|90|90|90|90|90";
            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y";
            // Generate takes the strings in this order: headers, field names, visible flags,
            // widths, data types, summary flags. The order of the scratch variables here is not
            // the order of the parameters.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdNetTotMar);

            //Bill AC Details...
            lcFieldHeader = "Client Code|Exch.|Description|Amount";
            lcFieldName = "cClientcode|cExchange|cDescription|nAmount";
            lcDataType = "C|C|C|N2";
            lnColumnWidth = "100|60|150|100";
            lcColumnVisible = "N|Y|Y|Y";
            lcColumnSummary = "N|N|N|Y";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBillDet);

            //Margin AC Details...
            lcFieldHeader = "Client Code|Exch|Est. Value|Oth. Value|Est. Running|Oth. Running";
            lcFieldName = "cClientcode|cExchcode|nEstvalue|nOthvalue|nEstrunning|nOthrunning";
            lcDataType = "C|C|N2|N2|N2|N2";
            lnColumnWidth = "90|60|90|90|90|90";
            lcColumnVisible = "N|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|Y|Y|Y|Y";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdMargAcDet);

            //Collateral...
            lcFieldHeader = "Client Code|Scrip Code|Scrip Name|Quantity|Exp. Date|Hair Cut %|Market Rate|Market Value";
            lcFieldName = "cOowncode|cScripcode|cScripname|nQuantity|dExpirydate|nHaircut|nMarketrate|nMarketvalue";
            lcDataType = "C|C|C|N2|DT|N2|N2|N2";
            lnColumnWidth = "100|90|150|100|100|100|100|100";
            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|Y";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdCollShare);

            //Span MVM...
            lcFieldHeader = "Client Code|Client Name|Exch|Scrip Code|Scrip Name|Span Margin|MVM Margin|Prev. Span Margin|Prev. MVM Margin|Total Margin|Prev. Total Margin|Span Diff.|MVM Diff.|Total Diff.";
            lcFieldName = "cclientcode|cclientname|cexchcode|cscripcode|cshortscrip|nspanmargin|nmvmmargin|nprevspanmargin|nprevmvmmargin|ntotalmargin|nprevtotalmargin|nspandifference|nmvmdifference|ntotaldifference";
            lcDataType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
            lnColumnWidth = "90|150|60|90|150|100|100|100|100|100|100|100|100|100";
            lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSpanMVM);

            //Transaction...
            lcFieldHeader = "Client Code|Client Name|Terminal Code|Family Code|Group Code|Branch Code|Sub Group|Dealer Code|Team Leader|Introducer Code|Relationship Code|Product Code" +
                "|Exch.|BookType|BookType Code|Settlement|Scrip Code|ScripName|*|/Price|Tran.Date|OT|Exp.Date|Order#|Trade#|Order Time|Trade Time|Quantity|Market |Net Rate|Brokerage|Net Amt." +
                "|Intrument Type|Base Unit|Measurement Unit|Trading Unit|Tradeable Lot|Price Numerator|Price Denominator|Gen.Numerator|Gen.Denominator|Operation|FO Position|Fut.Turnover|Opt.Turnover" +
                "|Der.Turnover|Buy.Qty|Sell.Qty|Total Qty.|Net Qty.|Scrip Buy Volume|Scrip Sell Vol.|Scrip Buy Value|Scrip Sell Value|Scrip Net Avg.|Sub-Brokerage|Cash Turnover|Terminal ID" +
                "|SpecialInd.|Brok.%|Brok.Value|Trading Member Code|CTCL Terminal ID|CTCLOrder #|Lot Qty|BS";

            // Sixty-six fields. Keep this list, the header list and the four lists below aligned
            // one-for-one when adding or removing a column.
            lcFieldName = "cClientcode|cClientname|cTermcode|cFamily|cSubcode|cBranchcode|cSubfamily|cDealercode|cTeamleader|cIntroducercode|cRelationshipcode|nProductcode" +
                "|cExchcode|cBooktype|cBooktypecode|nVallan|cScripcode|cScripname|nMultiplier|nStrikeprice|dDtoftran|cOptiontype|dExpirydate|cOrdernumber|cTradenumber|cOrdertime|cTradetime|nQuantity|nMarketrate|nFinalrate" +
                "|nBrokerage|nAmount|cInstrutyp|nBaseunit|cUnitofmeasurement|cUnitoftrading|nTradeablelot|nPricenumerator|nPricedenominator|nGeneralnumerator|nGeneraldenominator|cOperation|nFoposition|nFutturnover" +
                "|nOptturnover|nDerturnover|nBuyquantity|nSellquantity|nTotalquantity|nNetquantity|nScripbuyvolume|nScripsellvolume|nScripbuyaverage|nScripsellaverage|nScripnetaverage|nSubbrok|nCashturnover" +
                "|nSterminal|cSpecialind|nBrokpercontract|nValuebrokerage|cTradingmembercode|cCtclterminalid|cCtclordernumber|nLot|cSaudatype";

            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N|DT|C|DT|C|C|C|C|N2|N2|N2|N2|N2|C|N|C|C|N|N|N|N|N|C|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|C|C|C|C|C|C|N|C";

            lnColumnWidth = "90|150|80|80|80|80|80|80|80|80|80|80|60|90|90|90|90|150|60|80|90|50|90|150|150|100|100|90|100|100|100|100|80|80|80|80|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|50";

            lcColumnVisible = "N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";

            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTransaction);

            //Notional P&L...
            lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|*|Br. Code|Dealer Code|Family Code|Sub Code|Team Lead. Code|Intro. Code|Team Code|/Price|OT|Expiry Date|Option|Instru. Typ." +
                "|Base Unit|Unit Of Mesur.|Unit Of Trading|Tradable Lot|Price Numerator|Price Demonirator|Gen. Numerator|Gen. Demonirator|Purch. Qty.|Purch. Value|Purch. Avg.|Sale Qty.|Sale Value" +
                "|Sale Avg.|Net Qty.|Net Value|Net Avg.|Brokerage|Market Rate|Mark value|Prv close price|High Price|Low Price|Open Price" +
                "|Lower circuit limit|Upper circuit limit|No of Trades|Vol trade today|Vol. Qty.|last updatedate|52week low|52 week high|P/L|Purch Lot|Sales Lot|Net Lot";

            lnColumnWidth = "100|150|100|150|90|90|90|90|90|90|90|90|90|40|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
            lcDataType = "C|C|C|C|N|C|C|C|C|C|C|C|N4|C|DT|C|C|N|C|C|N|N|N|N|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N|N|N2|DT|N2|N2|N2|N|N|N";
            lcFieldName = "cClientcode|cClientname|cScripcode|cScripname|nMultiplier|cBranchcode|cDealercode|cFamilycode|cSubcode|cTeamleadercode|cIntroducercode" +
                "|cTermcode|nStrikeprice|cOptiontype|dexpirydate|cOperation|cInstrutyp|nBaseunit|cUnitofmeasurement|cUnitoftrading" +
                "|nTradeablelot|nPricenumerator|nPricedenominator|nGeneralnumerator|nGeneraldenominator|nPurchqty|nPurchvalue|nPurchavg|nSalesqty|nSalesvalue|nSalesavg" +
                "|nNetqty|nNetvalue|nNetaverage|NBROKERAGE|nMarket|nMarkvalue|nPrvcloseprice|nHighprice|nLowprice|nOpenprice|nLowercircuitlimit|nUppercircuitlimit" +
                "|nNooftrades|nVoltradedtoday|nVolquantity|dlastupdatedate|n52weeklow|n52weekhigh|nProloss|nPurchLot|nSalesLot|nNetLot";
            lcColumnVisible = "N|N|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";

            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdNotionalPL);

            //Notional P&L For Net Position
            lcFieldHeader = "Exch|Book Type|Book Typ Code|Settle|Client Code|Client Name|Term Code|Family|Sub Code|Br Code|Sub Family|Dealer Code|Team Lead.|Intro. Code" +
                "|Rel. Code|Scrip Code|Scrip Name|Prod. Code|*|Trans. Dt|/Price|OT|Instr. Typ.|Base Unit|Unit Of Mesur.|Unit Of Trading|Tradable Lot|Price Numerator|Price Demonirator" +
                "|Gen. Numerator|Gen. Demonirator|Expiry Date|Operation|B/F Qty.|B/F Value|B/F Avg.|Purch. Qty.|Purch. Value|Purch Avg.|Sale Qty.|Sale Value|Sale Avg.|Net Qty.|Net Value" +
                "|Net Avg.|Mkt. Rate|Mkt. Value|Mobile|Send SMS|Indicator|Value|SMS Mesg.|BSE Stock Code|NSE Symbol|P & L|Purch Lot|Sale Lot|Net Lot";

            lnColumnWidth = "90|90|90|90|100|150|90|90|90|90|90|90|90|90|90|100|150|50|90|90|90|40|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
            lcDataType = "C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|DT|N4|C|C|N|C|C|N|N|N|N|N|DT|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|N2|C|C|C|N2|N|N|N";
            lcFieldName = "cExchcode|cBooktype|cBooktypeCode|nVallan|cClientcode|cClientname|cTermcode|cFamilycode|cSubcode|cBranchcode|cSubFamily|cDealercode|cTeamleadercode" +
                "|cIntroducercode|cRelationshipCode|cScripcode|cScripname|nProductCode|nMultiplier|dDtoftran|nStrikeprice|cOptiontype|cInstrutyp|nBaseunit|cUnitofmeasurement" +
                "|cUnitoftrading|nTradeablelot|nPricenumerator|nPricedenominator|nGeneralnumerator|nGeneraldenominator|dexpirydate|cOperation|NBFQTY|NBFVALUE|NBFAVERAGE" +
                "|nPurchqty|nPurchvalue|nPurchavg|nSalesqty|nSalesvalue|nSalesavg|nNetqty|nNetvalue|nNetaverage|nMarket|nMarkvalue|CMOBILE|CSENDSMS|CINDICATOR|NVALUE|CSMSMESSAGE" +
                "|CBSESTKCODE|CNSESYMBOL|nProloss|nPurchLot|nSalesLot|nNetLot";
            lcColumnVisible = "Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|Y|Y|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|N|N|N";

            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|Y|N|N|N|Y|N|N|N";

            // After the columns exist, the option-type column of the transaction grid and of the
            // notional P&L grid takes its display template from the control's resources. Dispose
            // clears that resource.
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdNotionalPLNor);

            ((ColumnBase)grdTransaction.Columns["cOptiontype"]).DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            ((ColumnBase)grdNotionalPL.Columns["cOptiontype"]).DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick. The key labels here are display text
        /// only; the actual key bindings are not set here.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "First", STr2 = "Alt + F", STr3 = "Show First Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Previous", STr2 = "Alt + V", STr3 = "Show Previous Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Next", STr2 = "Alt + N", STr3 = "Show Next Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Last", STr2 = "Alt + L", STr3 = "Show Last Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #region Export

        /// <summary>
        /// Builds one workbook with a sheet for each result set that holds rows. Empty or null
        /// lists are left out, so the sheet order is fixed but the count varies from zero to eight.
        /// </summary>
        void ExcelClick()
        {
            gridControl = new List<GridControl>();
            ListsheetNames = new List<string>();

            if (lodIntialMargStatPosition != null && lodIntialMargStatPosition.Count > 0)
            {
                gridControl.Add(grdBillDet);
                ListsheetNames.Add("Bill AC Details");
            }

            if (lodIntialMargStatColl != null && lodIntialMargStatColl.Count > 0)
            {
                gridControl.Add(grdMargAcDet);
                ListsheetNames.Add("Margin AC Details");
            }

            if (lodSpanUtiSC != null && lodSpanUtiSC.Count > 0)
            {
                gridControl.Add(grdNetTotMar);
                ListsheetNames.Add("Total Margin Limit");
            }

            if (lodIntialMargStatCollShare != null && lodIntialMargStatCollShare.Count > 0)
            {
                gridControl.Add(grdCollShare);
                ListsheetNames.Add("Collateral");
            }

            if (lodIntialMarginStatement != null && lodIntialMarginStatement.Count > 0)
            {
                gridControl.Add(grdSpanMVM);
                ListsheetNames.Add("Span MVM");
            }

            if (lodIntialMargStatTransaction != null && lodIntialMargStatTransaction.Count > 0)
            {
                gridControl.Add(grdTransaction);
                ListsheetNames.Add("Transaction");
            }

            // Only one notional P&L grid is exported, matching the one RefreshClick made visible:
            // index 1 exports grdNotionalPL, any other index exports grdNotionalPLNor.
            if (lodIntialMargStatOsDetails != null && lodIntialMargStatOsDetails.Count > 0)
            {
                if (cboOSPosition.SelectedIndex == 1)
                    gridControl.Add(grdNotionalPL);
                else
                    gridControl.Add(grdNotionalPLNor);

                ListsheetNames.Add("National PL");
            }

            if (lodBulBrae != null && lodBulBrae.Count > 0)
            {
                gridControl.Add(grdNetOS);
                ListsheetNames.Add("Net OS");
            }

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // A non-null argument rebuilds only the header string, from the current account code
            // and name, without touching the views.
            ExcelHeaderFunc("Exce");
            mOptionHistory.OptionHistoryAsync("MainReport",
           "QuanevoData - Broking Statement Initial Margin - Excel Click",859);

            // The fresh header, the company phone-number value and the file stem "ClientInitial"
            // go to the exporter along with the parallel grid and sheet-name lists.
            string path = ExportToExcel.ExportDataGrids(gridControl, "ClientInitial", ListsheetNames, reportHeader, CurrentCompany.Telnofen, String.Empty, string.Empty, string.Empty, 0);    

        }

        /// <summary>
        /// Always recomputes reportHeader from the financial year and the current account box. When
        /// ExcelCk is null it also sets that header on every grid view.
        /// </summary>
        private void ExcelHeaderFunc(string ExcelCk = null)
        {
            //for View Header
            reportHeader = "Client Initial Margin Statement For F.Y. " + CurrentCompany.FinancialYear + "|" +
            "Client Code: " + txtAccCode.Text + " Client Name: " + txtAccName.Text;

            if (ExcelCk == null)
            {
                vwBillDet.CustomReportHeader = reportHeader;
                vwCollShare.CustomReportHeader = reportHeader;
                vwMarginAcDet.CustomReportHeader = reportHeader;
                vwNetOs.CustomReportHeader = reportHeader;
                vwNetTotMar.CustomReportHeader = reportHeader;
                vwNotionalPL.CustomReportHeader = reportHeader;
                vwNotionalPLNor.CustomReportHeader = reportHeader;
                vwSpanMVM.CustomReportHeader = reportHeader;
                vwTransaction.CustomReportHeader = reportHeader;
            }
        }

        #endregion

        #region Print

        /// <summary>
        /// Opens the print-options dialog configured for this report. Nothing is sent until the
        /// dialog raises OkClickEvent, and then ReportClientDematConf_OkClickEvent builds the
        /// request.
        /// </summary>
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("MainReport",
           "QuanevoData - Broking Statement Initial Margin - Print Click",859);

            ReportClientDematConf = new BillPrintOption(" ");
            // The Email choice is filtered out of the output combo once the dialog has loaded,
            // because e-mail goes through EmailClick instead.
            ReportClientDematConf.Loaded += (Src, ex) =>
            {
                ReportClientDematConf.ccboOutput.ItemsSource = (ReportClientDematConf.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            ReportClientDematConf.UDSClickEvent += ReportClientDematConf_UDSClickEvent;
            ReportClientDematConf.OkClickEvent += ReportClientDematConf_OkClickEvent;

            // Hides the output-group, brokerage and company sections. Client selection and page
            // skip stay visible.
            ReportClientDematConf.lytGrpReportOutput.Visibility = ReportClientDematConf.lytitmBrokageA.Visibility =
                Visibility.Collapsed;
            ReportClientDematConf.lytitmBrokageB.Visibility = ReportClientDematConf.lytGrpCompany.Visibility = Visibility.Collapsed;

            ReportClientDematConf.ctxtFilename.Text = "INTIMARG";

            ReportClientDematConf.lytitmSeleClient.Visibility = ReportClientDematConf.lytPageSkip.Visibility = Visibility.Visible;

            // With a current client, the dialog opens with "select client" ticked. Without one,
            // that option is disabled, which leaves the entire-account, code-range, name-range and
            // UDS choices.
            if (!string.IsNullOrEmpty(txtAccCode.Text.Trim()))
            {
                ReportClientDematConf.chkSelectClient.IsChecked = true;
                tcInitialMarginParam.tcStartclientcode = txtAccCode.Text;
                tcInitialMarginParam.tcEndclientcode = txtAccCode.Text;
            }
            else
                ReportClientDematConf.lytitmSeleClient.IsEnabled = false;

            // Shown modally at the top-left without keeping its position. The dialog's OK control
            // acts as the window's action control.
            dxWindow = new BaseDXWindow
            {
                _CurrActionControl = ReportClientDematConf.navPrintOk,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Fade,
                Title = "Client Initial Margin Statement",
                Content = ReportClientDematConf
            };
            dxWindow.Closed += dxBillPrint_Closed;
            dxWindow.ShowDialog();
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow.Close();
        }

        /// <summary>
        /// Validates the dialog's client-selection inputs and the dates, rebuilds the parameter,
        /// then sends it to the report or data service according to the chosen output. Any failed
        /// check shows a message and sends nothing.
        /// </summary>
        void ReportClientDematConf_OkClickEvent(object sender, EventArgs e)
        {
            // With neither "entire accounts" nor "alphabetical" ticked, a code range is expected,
            // so both the From and To code boxes must be filled.
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false
                && (String.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text) || String.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelTo.Text)))
            {
                MessageHelper.Show("Start Or End Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtAlphaSelFrom);
                return;
            }

            // Codes are compared with culture-aware String.Compare. From "B100" with To "A200" is
            // rejected because B sorts after A.
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false)
            {
                if (!String.IsNullOrEmpty(ReportClientDematConf.ctxtAlphaSelFrom.Text))
                {
                    if (String.Compare(ReportClientDematConf.ctxtAlphaSelFrom.Text, ReportClientDematConf.ctxtAlphaSelTo.Text) > 0)
                    {
                        MessageHelper.Show("End Code Should be greater than Start Code", "End Code Problem", ReportClientDematConf.ctxtAlphaSelTo);
                        return;
                    }
                }
            }

            // From here, the checks run as one else-if chain, so only the first failing rule
            // reports. Name-range mode needs both names, UDS mode needs at least one code, and the
            // previous date must be earlier than the transaction date.
            if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == true && ReportClientDematConf.rdRange.IsChecked == true
                && (String.IsNullOrEmpty(ReportClientDematConf.ctxtClientFrom.Text) || String.IsNullOrEmpty(ReportClientDematConf.ctxtClientTo.Text)))
            {
                MessageHelper.Show("Start or End Account Names cannot Left Empty", "Name Problem", ReportClientDematConf.ctxtClientFrom);
            }

            else if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.rdUds.IsChecked == true && ReportClientDematConf.chkAlphaSel.IsChecked == true
                && String.IsNullOrEmpty(ReportClientDematConf.ctxtUdsSel.Text))
            {
                MessageHelper.Show("Uds Codes cannot be Left Empty", "Code Problem", ReportClientDematConf.ctxtUdsSel);
            }

            else if (dtPrivus.DateTime >= dtTrnDate.DateTime)
            {
                MessageHelper.Show("Previous date cannot be more than or Equal to Transaction Date", "Previous Date", dtPrivus);
                return;
            }

            else
            {
                // Assign runs first and empties the start/end codes, names and filters. The
                // branches below then fill only what the chosen selection mode needs.
                Assign();
                tcInitialMarginParam.tlScreenOutput = false;
                // Page skip travels as 1 when ticked and 0 otherwise. A null check-box state
                // counts as unticked.
                tcInitialMarginParam.NPAGEBREAK = Convert.ToInt32(ReportClientDematConf.chkPageSkip.IsChecked.GetValueOrDefault() ? 1 : 0);
                tcInitialMarginParam.tcClientfilter = string.Empty;
                tcInitialMarginParam.tcGlobalclientfilter = string.Empty;
                tcInitialMarginParam.UDSSelect = string.Empty;

                // A single current client takes priority over the other modes. The global filter
                // becomes "code,branch", read from the selected client row of txtAccCode.
                if (!string.IsNullOrWhiteSpace(txtAccCode.Text) && ReportClientDematConf.chkSelectClient.IsChecked == true)
                {
                    tcInitialMarginParam.tcClientfilter = txtAccCode.Text;
                    tcInitialMarginParam.UDSSelect = "'" + txtAccCode.Text.Replace("'", "''") + "'";
                    tcInitialMarginParam.tcGlobalclientfilter = txtAccCode.Text.Trim() + "," + ((getClientlisttable)txtAccCode.SelectedItem).BRCODE.Trim();
                }
                else if (ReportClientDematConf.chkEntAcc.IsChecked.GetValueOrDefault())
                {
                    tcInitialMarginParam.tcGlobalclientfilter = string.Empty;
                }
                else
                {
                    // Code range. The From and To codes are copied raw; the later e-mail-log
                    // branch doubles their quotes when it builds its own filter.
                    if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == false && ReportClientDematConf.chkEntAcc.IsChecked == false)
                    {
                        tcInitialMarginParam.tcStartclientcode = ReportClientDematConf.ctxtAlphaSelFrom.Text;
                        tcInitialMarginParam.tcEndclientcode = ReportClientDematConf.ctxtAlphaSelTo.Text;
                    }

                    else if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.chkAlphaSel.IsChecked == true && ReportClientDematConf.rdRange.IsChecked == true)
                    {
                        tcInitialMarginParam.tcStartclientname = ReportClientDematConf.ctxtClientFrom.Text;
                        tcInitialMarginParam.tcEndclientname = ReportClientDematConf.ctxtClientTo.Text;
                    }

                    else if (ReportClientDematConf.chkEntAcc.IsChecked == false && ReportClientDematConf.rdUds.IsChecked == true && ReportClientDematConf.chkAlphaSel.IsChecked == true)
                    {
                        // UDS mode. Each comma-separated code is wrapped in quotes with inner
                        // quotes doubled. For example, A1,B2 gives UDSSelect 'A1','B2', while
                        // tcClientfilter keeps A1,B2, with a trailing comma added if it was
                        // missing.
                        List<string> udsCodes = ReportClientDematConf.ctxtUdsSel.Text.Split(',').ToList();
                        List<string> y = udsCodes.Select(x => string.Format("'{0}'", x.Replace("'", "''"))).ToList();
                        string z = String.Join(",", y);
                        tcInitialMarginParam.UDSSelect = z;
                        tcInitialMarginParam.tcClientfilter = ReportClientDematConf.ctxtUdsSel.Text.EndsWith(",") ? ReportClientDematConf.ctxtUdsSel.Text : ReportClientDematConf.ctxtUdsSel.Text + ",";
                    }

                }
                // The dialog passes its PrintOptionsSC as the event sender. The window is emptied
                // and closed before the async request starts.
                _PrintOptionsSC = (PrintOptionsSC)sender;
                dxWindow.Content = null;
                dxWindow.Close();
                // Output indexes 0 and 1 pass through as the type; every other index sends type 1.
                // For example, index 3 sends type 1 along with output index 3.
                int Type = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;
                // Indexes 2 and 4 go to the report service, whose handler either previews the
                // report (2) or tracks per-client generation (4). Every other index goes to the
                // data service for direct printing.
                if (_PrintOptionsSC.OutputIndex == 2)
                {
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.getDosInitialmarginCompleted += _ReportDataProxy_getDosInitialmarginCompleted;
                    _ReportDataProxy.getDosInitialmarginAsync(tcInitialMarginParam, ReportClientDematConf.ctxtFilename.Text, Type, _PrintOptionsSC.OutputIndex, "");
                }
                else if (_PrintOptionsSC.OutputIndex == 4)
                {
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.getDosInitialmarginCompleted += _ReportDataProxy_getDosInitialmarginCompleted;
                    _ReportDataProxy.getDosInitialmarginAsync(tcInitialMarginParam, ReportClientDematConf.ctxtFilename.Text, Type, _PrintOptionsSC.OutputIndex, "");

                    // Index 4 switches to the export-status tab and resets the status control
                    // before any log rows arrive.
                    StockRegTab.SelectedTabIndex = 1;
                    DuplexExpStatus.IntializeValue();
                }
                else
                {
                    // Indexes 0, 1 and 3 are handled by _lowebServer_getDosInitialmarginCompleted.
                    // Any other index still sends the request, but that handler prints nothing for
                    // it.
                    _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                    _lowebServer.getDosInitialmarginCompleted += _lowebServer_getDosInitialmarginCompleted;
                    _lowebServer.getDosInitialmarginAsync(tcInitialMarginParam, ReportClientDematConf.ctxtFilename.Text, Type, _PrintOptionsSC.OutputIndex, "");
                }
                IsLoading = true;
            }
        }

        #endregion

        #region Printing


        /// <summary>
        /// Handles the report-service result for the e-mail path and for print outputs 2 and 4. It
        /// unpacks the container, fills the e-mail log, and then either starts per-client
        /// generation or opens a report preview.
        /// </summary>
        void _ReportDataProxy_getDosInitialmarginCompleted(object sender, FenraTo.ReportDataProxy.getDosInitialmarginCompletedEventArgs e)
        {
            IsLoading = false;

            // Detaches right away so the next request can attach again without the handler running
            // twice.
            _ReportDataProxy.getDosInitialmarginCompleted -= _ReportDataProxy_getDosInitialmarginCompleted;
            List<ListContainer> List = null;

            // Continues only when there was no service error, a payload came back, and it unpacked
            // into a container list. Otherwise the e-mail flag is cleared.
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null &&
                 DeCompressor.Execute<List<ListContainer>>(e.Result, out List, true))
            {
                // Slot 0 of the container carries the per-client e-mail log that the progress
                // events update later.
                _EmailLogStatus = DeCompressor.Execute<List<EmailLogGrid>>(List[0].ListItem);

                // An empty output type means the service produced nothing. The e-mail flag is
                // cleared and no further call is made.
                if (string.IsNullOrEmpty(e.p_OutputType))
                {
                    Sendmail = false;
                    MessageHelper.Show("No Data Found", "No Data");
                    return;
                }

                // Per-client generation starts only when the log has rows and the request was
                // either an e-mail or print output 4.
                if (_EmailLogStatus != null && _EmailLogStatus.Count > 0)
                {
                    // For an e-mail, the status grid is left untouched and only the progress call
                    // below is made.
                    if (_PrintOptionsSC.OutputIndex == 4 || Sendmail == true)
                    {
                        if (!Sendmail)
                            DuplexExpStatus.IntializeGrid(_EmailLogStatus);     

                        // With a current client, the settlement filter is extended with an account
                        // condition. Because the operator is +=, the condition is added to
                        // whatever filter the parameter already holds.
                        if (!string.IsNullOrEmpty(txtAccCode.Text.Trim()))
                        {
                            ReportClientDematConf.chkSelectClient.IsChecked = true;
                            tcInitialMarginParam.tcStartclientcode = txtAccCode.Text;
                            tcInitialMarginParam.tcEndclientcode = txtAccCode.Text;
                            if (!String.IsNullOrWhiteSpace(_PrintOptionsSC.UdsSelTxt))
                            {
                                // A UDS list A1,B'2 becomes 'A1','B''2', so the condition reads
                                // Oowncode in ('A1','B''2'), and the start/end codes are blanked.
                                string udsSelTxt = "'" + _PrintOptionsSC.UdsSelTxt.Replace("'", "''").Replace(",", "','") + "'";
                                tcInitialMarginParam.tcFosettlementfilter += " and Ldfibs.Oowncode in (" + udsSelTxt + ") ";
                                tcInitialMarginParam.tcStartclientcode = "";
                                tcInitialMarginParam.tcEndclientcode = "";
                            }
                            else
                            {
                                // Without a UDS list, the range runs from the start code to the
                                // end code, both set to the current code just above, with quotes
                                // doubled.
                                tcInitialMarginParam.tcFosettlementfilter += " and Ldfibs.Oowncode >= '" + tcInitialMarginParam.tcStartclientcode.Replace("'", "''") + "' and Ldfibs.Oowncode <= '" + tcInitialMarginParam.tcEndclientcode.Replace("'", "''") + "' ";
                            }
                        }

                        // Six pipe-joined fields: output type, settlement filter, start code, end
                        // code, start name, end name. Empty fields still keep their pipe, so the
                        // field positions do not shift.
                        var sReportType = e.p_OutputType + "|" + tcInitialMarginParam.tcFosettlementfilter + "|" + tcInitialMarginParam.tcStartclientcode + "|" + tcInitialMarginParam.tcEndclientcode + "|" + tcInitialMarginParam.tcStartclientname + "|" +
                              tcInitialMarginParam.tcEndclientname;

                        // The trade date goes out as day/month/year text, for example 05/03/2024.
                        _loReportProgressServiceClient = ServiceFactory.CreateReportProgressServiceClient();
                        _loReportProgressServiceClient.getWinInitialmarginAsync(sReportType, dtTrnDate.DateTime.ToString("dd/MM/yyyy"));
                        _loReportProgressServiceClient.getWinInitialmarginCompleted += new EventHandler<getWinInitialmarginCompletedEventArgs>(_loReportProgressServiceClient_getWinInitialmarginCompleted);
                        // Subscribes to ServiceFactory's progress event. Delegate removal matches
                        // on target and method, so the new delegate in the PDFCompleted lambda
                        // detaches this one once generation finishes.
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                        DuplexExpStatus.PDFCompleted += new EventHandler((s1, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_loReportProgressServiceClient_PdfGeneratedCountReceived);
                        });
                        IsLoading = true;

                    }
                }
                else
                    Sendmail = false;

                // Print output 2: fetch the produced file, unzip it into the download folder, and
                // show it through the initial margin report with the trade date, page skip and
                // position mode as parameters.
                if (_PrintOptionsSC.OutputIndex == 2)
                {
                    // Only the file name part of the returned path is used, both to request the
                    // download and to build the local path.
                    var fi = new FileInfo(e.p_OutputType);
                    var rpt = bllBase.getDownloadPath() + fi.Name;

                    var fileBack = _ReportDataProxy.DownloadFile(fi.Name);
                    if (fileBack != null)
                    {
                        // After unzipping, the file whose name is the zip name with ".xml"
                        // replaced by ".zip" is moved to the report path. A zip name of a.xml, for
                        // example, moves a.zip.
                        DeCompressor.UnZipFile(fileBack, ".xml", false);
                        File.Move(bllBase.getDownloadPath() + fileBack.ZipName.Replace(".xml", ".zip"), rpt);
                    }

                    var _report = new FenraTo.Web.Reports.QueryData.BrokingStatement.initialMarginRpt();
                    _report.Parameters["CFile"].Value = rpt;
                    _report.Parameters["DtTran"].Value = dtTrnDate.DateTime.ToString("dd/MM/yyyy");
                    _report.Parameters["PageSkip"].Value = ReportClientDematConf.chkPageSkip.IsChecked.GetValueOrDefault() ? "1" : "0";
                    // The position mode is passed as the selected index in text form, for example
                    // "1" when the global position option is chosen.
                    _report.Parameters["tlGlobalPos"].Value = Convert.ToString(cboOSPosition.SelectedIndex);
                    new ReportModel(_report, this, "IniMarginRpt", true);
                }
            }
            else
                Sendmail = false;
        }

        /// <summary>
        /// Runs when the progress service has built the report files. An e-mail request opens the
        /// mail dialog with the attachment path; any other request offers the produced file for
        /// download through a save dialog.
        /// </summary>
        void _loReportProgressServiceClient_getWinInitialmarginCompleted(object sender, getWinInitialmarginCompletedEventArgs e)
        {
            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                try
                {
                    if (Sendmail == true)
                    {
                        EmailParameter mailParameter = new EmailParameter();
                        // The recipient row is the client whose trimmed code matches the current
                        // account box. If there is no match, the first client in the list is used.
                        var mailClient = listClients.FirstOrDefault(p => p.OOWNCODE.Trim() == txtAccCode.Text.Trim()) ?? listClients.First();
                        mailParameter.ToAddress = mailClient.TOMailAddress;
                        mailParameter.CcAddress = mailClient.CCMailAddress;
                        mailParameter.BccAddress = mailClient.BCCMailAddress;
                        mailParameter.AttachmentPath = e.Emailfilepath;
                        mailParameter.Subject = string.Format("Client Initial Margin Statement");

                        BaseDXWindow dx = new BaseDXWindow()
                        {
                            IsSizable = false,
                            KeepPosition = false,
                            VerticalAlignment = System.Windows.VerticalAlignment.Center,
                            HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                            Title = "Send Email",

                        };

                        // Category, client code, report code and transaction date go to the mail
                        // dialog together with the addresses. Sendmail is cleared only after the
                        // modal dialog closes.
                        mailParameter.Category = "INITMAR";
                        mailParameter.ClientCode = mailClient.OOWNCODE;
                        mailParameter.ReportCode = "RPT-000014";
                        mailParameter.TransactionDate = dtTrnDate.DateTime;
                        SendEmailOptions sendEmailOptions = new SendEmailOptions(mailParameter, dx);
                        dx.Content = sendEmailOptions;
                        dx._CurrActionControl = sendEmailOptions.navCrud;
                        dx.ShowDialog();
                        Sendmail = false;
                    }

                    else
                    {

                        // The download engine writes into the stream opened from the save dialog.
                        // Its completed event hides the loading panel and reports success.
                        dwnldEng = new DownloadEngine();
                        dwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);

                        string fileName = e.Result.ZipName;
                        SaveFileDialog svdlg = new SaveFileDialog();
                        svdlg.DefaultFileName = fileName;
                        var fileSaveDialog = svdlg.ShowDialog();
                        // A cancelled save dialog downloads nothing, and the loading panel started
                        // earlier is not restarted here.
                        if (fileSaveDialog == true)
                        {
                            dwnldEng.fileStream = svdlg.OpenFile();
                            dwnldEng.fileDialog = svdlg;
                            dwnldEng.DownloadReportFile(fileName, svdlg.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
            else
                Sendmail = false;
        }

        /// <summary>
        /// Detaches itself so a later download attaches a single handler, then ends the loading
        /// state.
        /// </summary>
        void dwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            dwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(dwnldEng_DownloadFileCompleted);
            IsLoading = false;

            MessageHelper.Show("File Downloaded Successfully");
        }

        /// <summary>
        /// Receives progress pushed for each client during generation. Each status is copied onto
        /// matching e-mail log rows, and the status grid is refreshed after every status.
        /// </summary>
        void _loReportProgressServiceClient_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {

            StartLoadingPanel("Loading");

            ReportStatusByre userDetailObj = e.ReportStatusn;
            // The pushed payload is serialized; it deserializes to the list of per-client
            // statuses.
            var lstContainer = (List<ReportStatus>)Serialization.Server.Deserialize(userDetailObj.ClientDetails);

            foreach (var item in lstContainer)
            {
                // Rows are matched on trimmed client code, so every log row for that client takes
                // the status, error text, file name and location.
                _EmailLogStatus.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y)
                      .ToList().ForEach(Z =>
                      {
                          Z.CSENDSTATUS = item.Status;
                          Z.ErrorDescription = item.ErrorDescription;
                          Z.FILENAME = item.FileName;
                          Z.FILELOCATION = item.FileLocation;
                      });
                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
            }
        }

        /// <summary>
        /// Handles data-service print output. The returned zip is passed to PrintFactory with mode
        /// 1, 2 or 4 for output index 0, 1 or 3 respectively; a null result shows a no-data
        /// message.
        /// </summary>
        void _lowebServer_getDosInitialmarginCompleted(object sender, FenraTo.QueryDataProxy.getDosInitialmarginCompletedEventArgs e)
        {
            IsLoading = false;

            _lowebServer.getDosInitialmarginCompleted -= _lowebServer_getDosInitialmarginCompleted;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
            {
                if (e.Result != null)
                {
                    if (_PrintOptionsSC.OutputIndex == 0)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, txtAccCode);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 1)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, txtAccCode);
                    }
                    else if (_PrintOptionsSC.OutputIndex == 3)
                    {
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, txtAccCode);
                    }
                }

                else
                {
                    MessageHelper.Show("No Data Exist", "No Data", txtAccCode);
                }
            }
        }

        #endregion Printing

        #region UDS

        /// <summary>
        /// Clears the search window's columns and filter, then builds the layout for the current
        /// OptionCalledFor. Any value other than the three known ones leaves the window with no
        /// columns.
        /// </summary>
        void GridSearchColumnGenerator()
        {
            mSearchBox.Columns.Clear();
            mSearchBox.GridControl.FilterString = String.Empty;            

            // The UDS layout adds a leading NSelect column typed K, whose ticks mark rows for the
            // UDS list. The range layout has no such column.
            if (OptionCalledFor == "UDS")
            {
                mSearchBox.Title = "Uds Search window";
                lcFieldHeader = "Select|Account Code|Account Name|Branch Code|Terminal Code";
                lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lnColumnWidth = "130|150|250|100|100";
                lcDataType = "K|C|C|C|C";
                lcColumnSummary = "N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);   
            }

            if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
            {
                mSearchBox.Title = "Range Search Window";
                lcFieldHeader = "Account Code|Account Name|Branch Code|Terminal Code";
                lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE";
                lcColumnVisible = "Y|Y|Y|Y";
                lnColumnWidth = "110|250|100|100";
                lcDataType = "C|C|C|C";
                lcColumnSummary = "N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);   
            }
        }

        /// <summary>
        /// The dialog passes a string naming the search: empty text means a "ClientFrom" range
        /// search. A new search window is built and wired on every click.
        /// </summary>
        void ReportClientDematConf_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (String)sender == string.Empty ? "ClientFrom" : ((String)sender);
            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += mSearchBox_Closed;
            GridSearchColumnGenerator();
            mSearchBox.Show();
        }   

        /// <summary>
        /// Unhooks this window's events when it closes, then reattaches SearchDone.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed -= mSearchBox_Closed;
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Applies the search result to the print dialog. In range mode, successive picks fill the
        /// From name and then the To name. In UDS mode the ticked account codes are appended to the
        /// UDS box.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                getClientlisttable SelectedItem;
                string UDSSeleSt;
                Int16 l;

                // First pick fills From. A later pick becomes To unless it sorts before From. For
                // example, From BETA and pick ALPHA: the warning shows and To is cleared.
                if (ReportClientDematConf.rdRange.IsChecked.GetValueOrDefault())
                {
                    SelectedItem = mSearchBox.GridControl.CurrentItem as getClientlisttable;

                    if (SelectedItem != null)
                    {
                        if (loSelectedList == null)
                            loSelectedList = new List<getClientlisttable>();
                        loSelectedList.Add(SelectedItem);
                        if (ReportClientDematConf.rdRange.IsChecked.GetValueOrDefault())
                        {
                            if (ReportClientDematConf.ctxtClientFrom.Text == string.Empty)
                            {
                                ReportClientDematConf.ctxtClientFrom.Text = SelectedItem.FIBSACCT;
                            }

                            else if (ReportClientDematConf.ctxtClientFrom.Text != string.Empty)
                            {
                                if (String.Compare(ReportClientDematConf.ctxtClientFrom.Text, SelectedItem.FIBSACCT) > 0)
                                {
                                    MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                    ReportClientDematConf.ctxtClientTo.Text = string.Empty;
                                }

                                else
                                {
                                    ReportClientDematConf.ctxtClientTo.Text = SelectedItem.FIBSACCT;
                                }
                            }
                        }
                    }
                }
                if (ReportClientDematConf.rdUds.IsChecked.GetValueOrDefault())
                {
                    // An existing entry A1 becomes "A1," so the new codes are appended after a
                    // separator; an empty box adds no separator.
                    UDSSeleSt = ReportClientDematConf.ctxtUdsSel.Text + (ReportClientDematConf.ctxtUdsSel.Text.Trim() == string.Empty ? string.Empty : ",");

                    {
                        // The selection is rebuilt from every value list in the window's
                        // selected-item map, so rows chosen across several letter filters are all
                        // collected.
                        loSelectedList = new List<getClientlisttable>();

                        for (l = 0; l < mSearchBox.molSelectedItems.Count; l++)
                        {
                            KeyValuePair<string, object> item = mSearchBox.molSelectedItems.ElementAt(l);
                            foreach (object Field in item.Value as IList<object>)
                            {
                                loSelectedList.Add(Field as getClientlisttable);
                            }
                        }
                    }   

                    // Only rows with NSelect ticked contribute. Codes already in the box are not
                    // checked, so a code ticked again appears twice.
                    foreach (getClientlisttable Row in loSelectedList)
                    {
                        if (Row.NSelect)
                        {
                            UDSSeleSt = UDSSeleSt + Row.OOWNCODE + ",";
                        }
                    }

                    // Drops the trailing comma. For example, "A1,B2,C3," becomes "A1,B2,C3".
                    if (UDSSeleSt.Length > 0)
                    {
                        ReportClientDematConf.ctxtUdsSel.Text = UDSSeleSt.Substring(0, UDSSeleSt.Length - 1);
                    }
                }
            }
            // Runs whether or not work completed. The window is hidden rather than closed, its
            // data is cleared, and the letter-filter handler is detached.
            mSearchBox.Hide();
            completedWork = false;
            mSearchBox.DataContext = null;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
        }

        /// <summary>
        /// Handles the search window's letter buttons. The button's content picks the account
        /// filter, and the client list is requested with the "Search" tag so the completion handler
        /// fills the search grid.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            _lowebServer = ServiceFactory.CreateQuanevoDataClient();
            string RefreshOption = string.Empty;
            // Content text maps as follows: "All" sends a null filter, "0-9" sends "0-9", any
            // single letter is sent as-is, "Refresh" sends an empty filter, and "Confirm" makes no
            // request.
            RefreshOption = (((ContentControl)(sender)).Content).ToString();
            string cAccountFilter = string.Empty;
            string TransactionFilter = PrepareExchangeOption("Fosauda");
            string Place = string.Empty;
            string SettleFilter = string.Empty;
            string cPickOption = string.Empty;
            string cWisAccNo = string.Empty;

            if ((RefreshOption != "Refresh") && (RefreshOption != "Confirm"))
            {
                if (RefreshOption == "All")
                    cAccountFilter = null;
                else if (RefreshOption == "0-9")
                    cAccountFilter = "0-9";
                else
                    cAccountFilter = RefreshOption;
                _lowebServer.getIntialMarginClientlistCompleted += _lowebServer_getIntialMarginClientlistCompleted;
                _lowebServer.getIntialMarginClientlistAsync(1, "FIBSACCT", TransactionFilter, Place, SettleFilter,
                                                      cAccountFilter, cPickOption, cWisAccNo, "Search");   
            }

            if (RefreshOption == "Refresh")
            {
                cAccountFilter = string.Empty;
                _lowebServer.getIntialMarginClientlistCompleted += _lowebServer_getIntialMarginClientlistCompleted;
                _lowebServer.getIntialMarginClientlistAsync(1, "FIBSACCT", TransactionFilter, Place, SettleFilter,
                                                      cAccountFilter, cPickOption, cWisAccNo, "Search");   
            }
            // The loading panel is shown even for "Confirm", which makes no request.
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }

        #endregion

        #region Custom Methods

        /// <summary>
        /// Reloads all result grids for the current client. It validates the dates, rebuilds the
        /// parameter in screen mode, clears the old grids, and starts the grid request that
        /// _lowebServer_getIntialMarginGridCompleted binds back.
        /// </summary>
        void RefreshClick()
        {

            // Previous date must be strictly earlier than the transaction date. The same day is
            // also rejected.
            if (dtPrivus.DateTime >= dtTrnDate.DateTime)
            {
                MessageHelper.Show("Previous date cannot be more than or Equal to Transaction Date", "Previous Date", dtPrivus);
                return;
            }


            lytGrpSelection.IsCollapsed = true;
            _lowebServer = ServiceFactory.CreateQuanevoDataClient();

            // Assign reads the account code, the booktype combo and the criteria combo, so the
            // grid request reflects the current screen.
            Assign();
            tcInitialMarginParam.tlScreenOutput = true;

            // Clearing every grid first means a failed request leaves empty grids rather than the
            // previous client's rows.
            grdBillDet.ItemsSource


                = grdMargAcDet.ItemsSource


                = grdCollShare.ItemsSource


                = grdSpanMVM.ItemsSource


                = grdTransaction.ItemsSource = null;

            grdNetOS.ItemsSource


                = grdNetTotMar.ItemsSource


                = grdNotionalPL.ItemsSource


                = grdNotionalPLNor.ItemsSource = null;



            // Position mode 1 shows the grid that carries scrip market statistics. Any other index
            // shows the grid with B/F and SMS fields. Both are bound to the same list.
            if (cboOSPosition.SelectedIndex == 1)
            {
                grdNotionalPL.Visibility = Visibility.Visible;
                grdNotionalPLNor.Visibility = Visibility.Hidden;
            }
            else
            {
                grdNotionalPL.Visibility = Visibility.Hidden;
                grdNotionalPLNor.Visibility = Visibility.Visible;
            }

            // Attached before each call and detached in the handler. The header is updated right
            // away, without waiting for the data.
            _lowebServer.getIntialMarginGridCompleted += _lowebServer_getIntialMarginGridCompleted;
            _lowebServer.getIntialMarginGridAsync(tcInitialMarginParam, null);

            ExcelHeaderFunc();
            IsLoading = true;
        }

        /// <summary>
        /// Copies every screen filter into tcInitialMarginParam. Text filters are cleared,
        /// settlement filters are rebuilt from the booktype combo, and each criterion comes from
        /// its named entry in the other-criteria combo.
        /// </summary>
        void Assign()
        {
            tcInitialMarginParam.tnAngleselection =Convert.ToInt16( 1);
            tcInitialMarginParam.tcClientfilter = txtAccCode.Text.Trim();
            // In global position mode the filter is "code,branch;", read from the selected client
            // row. For example, A1 in branch B2 gives "A1,B2;". Other modes leave it empty.
            tcInitialMarginParam.tcGlobalclientfilter = (cboOSPosition.SelectedIndex == 1 ? txtAccCode.Text.Trim() + "," + ((getClientlisttable)txtAccCode.SelectedItem).BRCODE.Trim() + ";" : string.Empty);

            tcInitialMarginParam.tcScripfilter = 
                tcInitialMarginParam.tcCashhavingfilter =
                tcInitialMarginParam.tcFohavingfilter = string.Empty;

            // True only for position index 1.
            tcInitialMarginParam.tlGlobalos = (cboOSPosition.SelectedIndex == 1 ? 1 : 0) != 0;
            tcInitialMarginParam.tcBackend = "Oracle";

            tcInitialMarginParam.tcCashTransactiontype = 
                tcInitialMarginParam.tcFoTransactiontype = string.Empty;

            // The same combo text yields separate filters for the cash, derivative, bill-charge
            // and bill tables. Each filter keeps only the groups relevant to its table, as
            // PrepareExchangeOption decides.
            tcInitialMarginParam.tcCashsettlementfilter = PrepareExchangeOption("Sauda");
            tcInitialMarginParam.tcFosettlementfilter = PrepareExchangeOption("Fosauda");
            tcInitialMarginParam.tcFoBillchargesfilter = PrepareExchangeOption("Billcharges");
            tcInitialMarginParam.tcNotionalfilter = string.Empty;
            tcInitialMarginParam.tcFodbillsettlementfilter = PrepareExchangeOption("Fodbill");
            tcInitialMarginParam.tcFocbillsettlementfilter = PrepareExchangeOption("Focbill");
            
            tcInitialMarginParam.tcMainstring = 
                tcInitialMarginParam.tcSubstring = string.Empty;

            // Each of these values comes from whether the named entry is selected in cboOtherCrit,
            // as Helper.ComboSelectedItem reads it.
            tcInitialMarginParam.tnMarkethistory = Helper.ComboSelectedItem(cboOtherCrit, "Market History");
            tcInitialMarginParam.tdMarketdate = dtPrivus.DateTime;
            tcInitialMarginParam.tcProductfilter = Convert.ToString(((GetProductMaster)cboPrdoductSel.SelectedItem).NPRODUCTCODE);
            // Start/end names and codes are blanked here every time. Print and e-mail set them
            // again after Assign when their selection mode needs them.
            tcInitialMarginParam.tcStartclientname = 
                tcInitialMarginParam.tcEndclientname =

                tcInitialMarginParam.tcStartclientcode = 
                tcInitialMarginParam.tcEndclientcode = string.Empty;

            tcInitialMarginParam.tdTransactiondate = dtTrnDate.DateTime;
            tcInitialMarginParam.tcExchangecode = PrepareExchangeOption("Exchange");
            tcInitialMarginParam.tnOnlyliquid = Helper.ComboSelectedItem(cboOtherCrit, "Ignore Illiquid Scrips");
            tcInitialMarginParam.tnOnlyApproved = Helper.ComboSelectedItem(cboOtherCrit, "Only Approved Scrip");
            tcInitialMarginParam.tdIlliquiddate = dtILLLiqDate.DateTime;
            tcInitialMarginParam.tdPreviousdate = dtPrivus.DateTime;
            tcInitialMarginParam.NPrintTrans = Helper.ComboSelectedItem(cboOtherCrit, "Print Transactions");
            tcInitialMarginParam.NPrintNetOSSumm = Helper.ComboSelectedItem(cboOtherCrit, "Print Net O/S Summary");
            tcInitialMarginParam.NPrintBullBear = Helper.ComboSelectedItem(cboOtherCrit, "Print Bullish-Bearish Position");
            tcInitialMarginParam.NPrintSripSpan = Helper.ComboSelectedItem(cboOtherCrit, "Print Scrip Span Breakup");
            tcInitialMarginParam.tnOnlyfostocks = Helper.ComboSelectedItem(cboOtherCrit, "Only FO Stocks");
        }

        /// <summary>
        /// Fetches exchange booktypes and products only when the transaction date differs from the
        /// last loaded date. It also moves the previous date to the day before the new transaction
        /// date.
        /// </summary>
        void LoadCall()
        {
            if (TempDate != dtTrnDate.DateTime)
            {
                dtPrivus.EditValue = dtTrnDate.DateTime.AddDays(-1);
                IsLoading = true;
                TempDate = dtTrnDate.DateTime;
                _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                _lowebServer.getExchProductDetailsCompleted += _lowebServer_getExchProductDetailsCompleted;
                _lowebServer.getExchProductDetailsAsync(dtTrnDate.DateTime);
            }
        }

        /// <summary>
        /// Print follows the argument, but every other button follows ISOkClick. For example,
        /// EnableButtons(false) after a successful OK still leaves navigation, send and Excel
        /// enabled.
        /// </summary>
        void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(ButtonType.Print, IsTrue);
            IsTrue = ISOkClick ? true : false;
            navCrud.EnableButton(ButtonType.First, IsTrue);
            navCrud.EnableButton(ButtonType.Previous, IsTrue);
            navCrud.EnableButton(ButtonType.Next, IsTrue);
            navCrud.EnableButton(ButtonType.Last, IsTrue);
            navCrud.EnableButton(ButtonType.Send, IsTrue);
            navCrud.EnableButton(ButtonType.Excel, IsTrue);
        }

        /// <summary>
        /// Sets the booktype combo text from the selected settlement rows. With nothing selected it
        /// clears the text and, through the dispatcher, returns focus to the transaction date.
        /// </summary>
        void FormatComboString()
        {
            if (_listSettlementEntity != null)
            {
                var SelectedList = _listSettlementEntity.ToList<getSettlementMaster>().Where(p => p.NSelect.Equals(true)).ToList<getSettlementMaster>();

                // Formatting of the combo text with at least one row selected is done by
                // Helper.ExchBookSettle on the combo itself.
                if (SelectedList != null && SelectedList.Count > 0)
                {
                    String Text = string.Empty;
                    int Count = 0;
                    Helper.ExchBookSettle(cboExchangeBooktype, out Text, out Text, out Count, "");
                }

                else
                {
                    cboExchangeBooktype.Text = string.Empty;

                    this.Dispatcher.BeginInvoke(() =>
                    {
                        dtTrnDate.Focus();
                    });
                }
            }
        }

        /// <summary>
        /// Sorting the NSelect column in the booktype popup acts as a select-all toggle. The other
        /// columns sort normally.
        /// </summary>
        void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            List<getSettlementMaster> SourceRef;
            String ColumnName;

            GridControl lo_Sender = (GridControl)sender;
            // Reads the first sort entry, which is the column just clicked.
            ColumnName = lo_Sender.Columns[lo_Sender.SortInfo[0].FieldName].FieldName;

            if (ColumnName == "NSelect")
            {
                SourceRef = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;

                if (_listSettlementEntity != null && SourceRef.Count > 0)
                {
                    // Every row is set to the same flag, and the list is rebound so the grid shows
                    // the change. The text then reads "(All Selected)" or is cleared.
                    _listSettlementEntity.ForEach(x => x.NSelect = SortingFlag);
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;

                    if (SortingFlag)
                    {
                        cboExchangeBooktype.Text = "(All Selected)";
                    }
                    else
                    {
                        cboExchangeBooktype.Text = "";
                    }
                    SortingFlag = !SortingFlag;

                }
            }
        }

        /// <summary>
        /// Turns the booktype combo text, with entries separated by ";" and parts by "-", into a
        /// filter clause for one table alias. "Exchange" returns a comma-separated exchange list
        /// instead. An empty combo gives an empty string.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            string StrFill = string.Empty;
            var selectedExchange = ((TextEdit)cboExchangeBooktype).Text;

            // Example text "X1-FU-12;X2-EQ-5". For "Fosauda" only the FU entry passes, giving "
            // and ( ( Fosauda.Exchcode = 'X1' and Fosauda.Egroup = 'FU' and Fosauda.Vallan = 12 )
            // ) ". For "Sauda" only the EQ entry passes.
            String[] Exch = selectedExchange.Split(';');
            if (Exch.Length > 0)
            {
                foreach (String Divide in Exch)
                {
                    // Entries with a single part are skipped. Entries that pass a group test are
                    // expected to carry a third part for the settlement number.
                    String[] Frameout = Divide.Split('-');
                    if (Frameout.Length > 1)
                    {
                        // Fodbill takes every group except YF, YE and FB. FU therefore appears in
                        // both Fodbill and Focbill.
                        if (_Alias == "Fodbill")
                        {
                            if ((Frameout[1].Trim().ToUpperInvariant() != "YF") & (Frameout[1].Trim().ToUpperInvariant() != "YE") & (Frameout[1].Trim().ToUpperInvariant() != "FB"))
                                StrFill += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, TextLiteral(Frameout[0]), _Alias, TextLiteral(Frameout[1]), _Alias, NumberLiteral(Frameout[2]));
                        }
                        // Focbill and Fosauda take only FU, YF, YE and FB. Sauda takes the
                        // complement of those four, and Billcharges excludes only YF and YE.
                        if (_Alias == "Focbill")
                        {
                            if ((Frameout[1].Trim().ToUpperInvariant() == "FU") || (Frameout[1].Trim().ToUpperInvariant() == "YF")
                                || (Frameout[1].Trim().ToUpperInvariant() == "YE") || (Frameout[1].Trim().ToUpperInvariant() == "FB"))
                                StrFill += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, TextLiteral(Frameout[0]), _Alias, TextLiteral(Frameout[1]), _Alias, NumberLiteral(Frameout[2]));
                        }
                        if (_Alias == "Fosauda")
                        {
                            if ((Frameout[1].Trim().ToUpperInvariant() == "FU")
                                || (Frameout[1].Trim().ToUpperInvariant() == "YF") || (Frameout[1].Trim().ToUpperInvariant() == "YE")
                                || (Frameout[1].Trim().ToUpperInvariant() == "FB"))
                                StrFill += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, TextLiteral(Frameout[0]), _Alias, TextLiteral(Frameout[1]), _Alias, NumberLiteral(Frameout[2]));
                        }

                        if (_Alias == "Billcharges")
                        {
                            if ((Frameout[1].Trim().ToUpperInvariant() != "YF") && (Frameout[1].Trim().ToUpperInvariant() != "YE"))
                                StrFill += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, TextLiteral(Frameout[0]), _Alias, TextLiteral(Frameout[1]), _Alias, NumberLiteral(Frameout[2]));
                        }
                        if (_Alias == "Sauda")
                        {
                            if (((Frameout[1].Trim().ToUpperInvariant() != "FU") && (Frameout[1].Trim().ToUpperInvariant() != "YF") && (Frameout[1].Trim().ToUpperInvariant() != "YE")) && (Frameout[1].Trim().ToUpperInvariant() != "FB"))
                                StrFill += String.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, TextLiteral(Frameout[0]), _Alias, TextLiteral(Frameout[1]), _Alias, NumberLiteral(Frameout[2]));
                        }
                        // Exchange mode ignores the group and settlement parts. "X1-FU-12;X2-EQ-5"
                        // gives "X1,X2".
                        if (_Alias == "Exchange")
                        {
                            StrFill += Frameout[0].Trim() + ",";
                        }
                    }
                }
                if (_Alias != "Exchange")
                {
                    // Trimmed length minus one, applied to the untrimmed text with its leading
                    // space, removes the final "or". The remaining clauses are then wrapped as "
                    // and (...) ".
                    if (StrFill.Length > 0)
                        StrFill = String.Format(" and ({0}) ", StrFill.Substring(0, StrFill.Trim().Length - 1));
                }
                else
                {
                    // Here the same arithmetic removes only the last comma, because the list has
                    // no leading space.
                    if (StrFill.Length > 0)
                        StrFill = String.Format("{0}", StrFill.Substring(0, StrFill.Trim().Length - 1));
                }
            }
            return StrFill;
        }

        /// <summary>
        /// Trims, upper-cases and doubles single quotes before the value is placed inside quotes.
        /// For example, " x'y " becomes X''Y.
        /// </summary>
        private static string TextLiteral(string value)
        {
            return value.Trim().ToUpperInvariant().Replace("'", "''");
        }

        /// <summary>
        /// Parses a whole number with invariant culture and writes it back. For example, " 7 "
        /// gives 7, and text such as "abc" gives the literal NULL.
        /// </summary>
        private static string NumberLiteral(string value)
        {
            long number;
            return long.TryParse(value.Trim(), NumberStyles.Integer, CultureInfo.InvariantCulture, out number)
                ? number.ToString(CultureInfo.InvariantCulture)
                : "NULL";
        }

        private void chkIgnILLLiqScrip_Checked(object sender, RoutedEventArgs e)
        {
            dtILLLiqDate.IsEnabled = false;
        }

        private void chkIgnILLLiqScrip_Unchecked(object sender, RoutedEventArgs e)
        {
            dtILLLiqDate.IsEnabled = true;
        }

        /// <summary>
        /// Validates booktype and dates, then loads the client list tagged "Ok". The completion
        /// handler enables the navigator and binds the clients.
        /// </summary>
        void OkClick()
        {

            if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
            {
                MessageHelper.Show("Exchange Booktype cannot be left empty", "Message", cboExchangeBooktype);
            }

            else if (dtPrivus.DateTime >= dtTrnDate.DateTime)
            {
                MessageHelper.Show("Previous date cannot be more than or Equal to Transaction Date", "Previous Date", dtPrivus);
            }

            else
            {
                IsLoading = true;
                // Set before the result arrives, so later EnableButtons calls enable navigation
                // even if this request fails.
                ISOkClick = true;
                // From now on the lookup box drives the current client, and the free-text box is
                // hidden.
                txtAccCode.Visibility = Visibility.Visible;
                ctxtAccCode.Visibility = Visibility.Hidden;

                string TransactionFilter = PrepareExchangeOption("Fosauda");
                string Place = string.Empty;
                string SettleFilter = string.Empty;
                string cPickOption = string.Empty;
                _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                // No account filter and no typed code are sent, so the list covers every client
                // matching the Fosauda booktype filter.
                _lowebServer.getIntialMarginClientlistCompleted += _lowebServer_getIntialMarginClientlistCompleted;
                _lowebServer.getIntialMarginClientlistAsync(1, "FIBSACCT", TransactionFilter, Place, SettleFilter,string.Empty, 
                    cPickOption, string.Empty, "Ok");

            }
        }

        #endregion Custom Methods

        #region ComboBox

        /// <summary>
        /// Refreshes the combo text from the NSelect flags once the user closes the popup.
        /// </summary>
        void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        /// <summary>
        /// Detaching before attaching keeps exactly one sort handler on the popup grid, however
        /// often it opens.
        /// </summary>
        void cboExchangeBooktype_PopupOpened(object sender, RoutedEventArgs e)
        {
            ((LookUpEdit)cboExchangeBooktype).GetGridControl().StartSorting -= new RoutedEventHandler(PART_GridControl_StartSorting);
            ((LookUpEdit)cboExchangeBooktype).GetGridControl().StartSorting += new RoutedEventHandler(PART_GridControl_StartSorting);
        }

        #endregion

        #region LookUpEdit Events

        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CheckEnteredCode();
        }

        /// <summary>
        /// Copies the selected client's code and name into the account boxes and moves the
        /// navigator to that record. Nothing happens with one or zero clients or for the row
        /// numbered 1.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (!string.IsNullOrEmpty(txtAccCode.Text) && listClients != null)
            {
                if (listClients.Count > 1)
                {
                    var selectedItem = (getClientlisttable)txtAccCode.SelectedItem;
                    if (!selectedItem.RECORDNUMBER.Equals(1))
                    {
                        txtAccCode.Text = selectedItem.OOWNCODE;
                        txtAccName.Text = selectedItem.FIBSACCT;

                        // Moving the navigator raises PagerIndexChanged, which reloads the grids
                        // through SetControlAccCounter. The guard avoids setting the index it
                        // already has.
                        if (!selectedItem.RECORDNUMBER.Equals(navCrud.ActiveIndex))
                            navCrud.ActiveIndex = selectedItem.RECORDNUMBER;
                    }
                }
            }
        }

        #endregion

        #region TextBox Events

        /// <summary>
        /// Loads booktypes and products for the chosen transaction date; LoadCall skips the call if
        /// that date is already loaded.
        /// </summary>
        void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            LoadCall();
        }

        private void cboOSPosition_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {

        }
        #endregion TextBox Events

        #region Service Events

        /// <summary>
        /// Slot 0 is the settlement list for the booktype combo and slot 1 is the product list. The
        /// first product is preselected, because Assign casts the selected product.
        /// </summary>
        void _lowebServer_getExchProductDetailsCompleted(object sender, getExchProductDetailsCompletedEventArgs e)
        {
            _lowebServer.getExchProductDetailsCompleted -= _lowebServer_getExchProductDetailsCompleted;
            IsLoading = false;

            List<ListContainer> List = null;
            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null &&
                DeCompressor.Execute<List<ListContainer>>(e.Result, out List, true))
            {
                // Rebinding replaces any previous selection. FormatComboString then reflects the
                // NSelect flags that came with the new rows.
                _listSettlementEntity = DeCompressor.Execute<List<getSettlementMaster>>(List[0].ListItem);

                cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                FormatComboString();

                cboPrdoductSel.ItemsSource = DeCompressor.Execute<List<GetProductMaster>>(List[1].ListItem);
                cboPrdoductSel.SelectedIndex = 0;

            }

            else
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    dtTrnDate.Focus();
                }));
        }


        /// <summary>
        /// Shared by OK, typed-code lookup and search-window requests. UserState "Ok" binds the
        /// client navigator, "Search" fills the search window, and a failed or undecodable result
        /// disables the buttons.
        /// </summary>
        void _lowebServer_getIntialMarginClientlistCompleted(object sender, getIntialMarginClientlistCompletedEventArgs e)
        {
            _lowebServer.getIntialMarginClientlistCompleted -= _lowebServer_getIntialMarginClientlistCompleted;
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            // Replaced before decoding, so a failure leaves listClients as whatever the decode
            // produced instead of the earlier list.
            listClients = new List<getClientlisttable>();

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null &&
                 DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, true))
            {
                if (Convert.ToString(e.UserState) == "Ok")
                {
                    if (listClients != null && listClients.Count > 0)
                    {

                        EnableButtons(true);
                        lytGrpSelection.IsCollapsed = true;

                        // A typed code that matches a list entry after trimming is replaced with
                        // the code exactly as the list holds it.
                        if (!string.IsNullOrWhiteSpace(ctxtAccCode.Text))
                        {
                            var SourceRef = listClients.Where(p => p.OOWNCODE.Trim().Equals(ctxtAccCode.Text.Trim())).ToList<getClientlisttable>();

                            if (SourceRef.Count > 0)
                                ctxtAccCode.Text = SourceRef[0].OOWNCODE;
                        }

                        // Bound in name order, with the first entry selected. The navigator count
                        // is the list size, and the navigator pages by each row's RECORDNUMBER.
                        txtAccCode.ItemsSource = listClients.OrderBy(i => i.FIBSACCT);
                        txtAccCode.SelectedIndex = 0;
                        navCrud.TotalCount = listClients.Count;
                        navCrud.EnableButton(ButtonType.Excel, true);

                    }
                }

                else if (Convert.ToString(e.UserState) == "Search")
                {
                    // An empty search result clears the window and shows a message. The return
                    // skips only the panel reset that follows, because the panel was already
                    // hidden at the top.
                    if (listClients != null && listClients.Count > 0)
                    {
                        mSearchBox.ItemsSource = listClients;
                    }

                    else
                    {
                        mSearchBox.ItemsSource = null;
                        MessageHelper.Show("No data found", "Data");
                        return;
                    }
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
            }

            else
            {
                EnableButtons(false);
            }
        }


        /// <summary>
        /// Unpacks the eight result lists by slot and binds them. Slots map as follows: 0 bill, 1
        /// outstanding, 2 margin account, 3 collateral, 4 transaction, 5 span/MVM, 6 net OS, 7
        /// total margin. Reordering the service's slots would bind the wrong types.
        /// </summary>
        void _lowebServer_getIntialMarginGridCompleted(object sender, getIntialMarginGridCompletedEventArgs e)
        {
            _lowebServer.getIntialMarginGridCompleted -= _lowebServer_getIntialMarginGridCompleted;
            IsLoading = false;


            List<ListContainer> List = null;

            if (DeCompressor.ErrorHandle(e.Error, string.Empty, null) && e.Result != null &&
                 DeCompressor.Execute<List<ListContainer>>(e.Result, out List, true))
            {
                lodIntialMargStatPosition = DeCompressor.Execute<List<modIntialMargStatPosition>>(List[0].ListItem);

                lodIntialMargStatCollShare = DeCompressor.Execute<List<modIntialMargStatCollShare>>(List[3].ListItem);

                lodIntialMargStatTransaction = DeCompressor.Execute<List<modIntialMargStatTransaction>>(List[4].ListItem);

                lodIntialMargStatColl = DeCompressor.Execute<List<modIntialMargStatColl>>(List[2].ListItem);

                lodIntialMarginStatement = DeCompressor.Execute<List<modIntialMarginStatement>>(List[5].ListItem);
                lodIntialMargStatOsDetails = DeCompressor.Execute<List<modIntialMargStatOsDetails>>(List[1].ListItem);

                lodBulBrae = DeCompressor.Execute<List<modBullbearSC>>(List[6].ListItem);
                lodSpanUtiSC = DeCompressor.Execute<List<modSpanUtiSC>>(List[7].ListItem);

                grdBillDet.ItemsSource = lodIntialMargStatPosition;
                grdMargAcDet.ItemsSource = lodIntialMargStatColl;
                grdCollShare.ItemsSource = lodIntialMargStatCollShare;
                grdSpanMVM.ItemsSource = lodIntialMarginStatement;
                grdTransaction.ItemsSource = lodIntialMargStatTransaction;
                // Both notional grids share one list; RefreshClick already chose which one is
                // visible.
                grdNotionalPL.ItemsSource =
                    grdNotionalPLNor.ItemsSource = lodIntialMargStatOsDetails;
                grdNetOS.ItemsSource = lodBulBrae;
                grdNetTotMar.ItemsSource = lodSpanUtiSC;

                txtAccCode.Focus();
            }
        }
        #endregion

        #region Interface Methods

        /// <summary>
        /// Window title for the host that shows this control.
        /// </summary>
        public string GetTitle()
        {
            return "Client Initial Margin Statement";
        }

        /// <summary>
        /// The transaction date is focused first when the control is shown, since choosing it
        /// starts the booktype and product load.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTrnDate; }
        }

        #endregion


        #region IDisposable Members

        /// <summary>
        /// Detaches service handlers and aborts the proxies so that no late completion touches
        /// controls that are about to be nulled. It then drops references to lists, grids and named
        /// controls.
        /// </summary>
        public void Dispose()
        {
            Resources["OpnTypColumnTemplate1"] = null;

            // Each proxy is unhooked from its completed handlers before Abort, so a completion
            // still in flight finds no subscriber.
            if (_lowebServer != null)
            {
                _lowebServer.getExchProductDetailsCompleted -= _lowebServer_getExchProductDetailsCompleted;
                _lowebServer.getIntialMarginClientlistCompleted -= _lowebServer_getIntialMarginClientlistCompleted;
                _lowebServer.getIntialMarginGridCompleted -= _lowebServer_getIntialMarginGridCompleted;
                _lowebServer.getDosInitialmarginCompleted -= _lowebServer_getDosInitialmarginCompleted;
                _lowebServer.Abort();
                _lowebServer = null;
            }

            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.getDosInitialmarginCompleted -= _ReportDataProxy_getDosInitialmarginCompleted;
                _ReportDataProxy.Abort();
                _ReportDataProxy = null;
            }

            if (_loReportProgressServiceClient != null)
            {
                _loReportProgressServiceClient.getWinInitialmarginCompleted -= _loReportProgressServiceClient_getWinInitialmarginCompleted;
                _loReportProgressServiceClient.Abort();
                _loReportProgressServiceClient = null;

            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // The dialog keeps this control's OK and UDS handlers until they are detached here.
            if (ReportClientDematConf != null)
            {
                ReportClientDematConf.OkClickEvent -= ReportClientDematConf_OkClickEvent;
                ReportClientDematConf.UDSClickEvent -= ReportClientDematConf_UDSClickEvent;
            }

            cboOSPosition.SelectedIndexChanged -= cboOSPosition_SelectedIndexChanged;
            cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            cboExchangeBooktype.PopupOpened -= new RoutedEventHandler(cboExchangeBooktype_PopupOpened);
            cboExchangeBooktype.ItemsSource = null;
            ((LookUpEditBase)txtAccCode).SelectedIndexChanged -= txtAccCode_SelectedIndexChanged;
            txtAccCode = null;
            ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
            ctxtAccCode = null;
            cboOtherCrit.PopupClosed -= new ClosePopupEventHandler(cboOtherCrit_PopupClosed);
            cboOSPosition.ItemsSource = null;
            cboOSPosition = null;
            navCrud.PagerIndexChanged -= navCrud_PagerIndexChanged;
            tabControl.KeyDown -= DXTabControl_KeyDown;

            _listSettlementEntity = null;
            cboExchangeBooktype = null;
            lodIntialMargStatPosition = null;
            lodIntialMargStatCollShare = null;

            lodIntialMargStatTransaction = null;

            lodIntialMargStatColl = null;

            lodIntialMargStatOsDetails = null;
            lodIntialMarginStatement = null;
            lstShortcutInfo = null;

            // The search window is unhooked before the reference is dropped; its events would
            // otherwise keep this control reachable.
            mSearchBox.Closed -= mSearchBox_Closed;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox = null;

            grdColumnGenerate.GridControl.ItemsSource = null;
            grdColumnGenerate = null;
            lcBrCode = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            ListsheetNames = null;
            grdBillDet.ItemsSource = null;
            grdBillDet = null;
            grdCollShare.ItemsSource = null;
            grdCollShare = null;
            grdMargAcDet.ItemsSource = null;
            grdMargAcDet = null;
            grdNetOS.ItemsSource = null;
            grdNetOS = null;
            grdNetTotMar.ItemsSource = null;
            grdNetTotMar = null;
            grdNotionalPL.ItemsSource = null;
            grdNotionalPL = null;
            grdNotionalPLNor.ItemsSource = null;
            grdNotionalPLNor = null;
            grdSpanMVM.ItemsSource = null;
            grdSpanMVM = null;
            grdTransaction.ItemsSource = null;
            grdTransaction = null;
            ReportClientDematConf = null;
            dxWindow = null;
            dwnldEng = null;
            gridControl = null;
            loSelectedList = null;
            lodBulBrae = null;
            lodSpanUtiSC = null;
            tcInitialMarginParam = null;
            _PrintOptionsSC = null;
            _EmailLogStatus = null;

            CrudOk = null;
            navCrud = null;
            cboOtherCrit = null;
            cboPrdoductSel = null;
            dtILLLiqDate = null;
            dtPrivus = null;
            dtTrnDate = null;
            DuplexExpStatus = null;
            lcAcccode = null;
            listClients = null;
            lytaccount = null;
            lytGrpSelection = null;
            StockRegTab = null;
            tabControl = null;
            tabExport = null;
            txtAccName = null;
            vwBillDet = null;
            vwCollShare = null;
            vwMarginAcDet = null;
            vwNetOs = null;
            vwNetTotMar = null;
            vwNotionalPL = null;
            vwNotionalPLNor = null;
            vwSpanMVM = null;
            vwTransaction = null;
            reportHeader = null;
            DataContext = null;
            LayoutRoot = null;
        }

        #endregion
       
        /// <summary>
        /// The navigator reports the new record number, which matches a client's RECORDNUMBER.
        /// </summary>
        private void navCrud_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }

        /// <summary>
        /// Finds the client with that record number, shows its code and name, and reloads every
        /// grid for it. An unknown number changes nothing.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            if (listClients != null && listClients.Count > 0)
            {
                var SourceRef = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList<getClientlisttable>();

                if (SourceRef.Count > 0)
                {
                    txtAccCode.Text = SourceRef[0].OOWNCODE;
                    txtAccName.Text = SourceRef[0].FIBSACCT;

                    RefreshClick();
                }
            }
        }

        /// <summary>
        /// Keys 1 to 6, on the number row or the numeric keypad, select tabs 0 to 5.
        /// </summary>
        private void DXTabControl_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.NumPad1 || e.Key == System.Windows.Input.Key.D1)
                tabControl.SelectedTabItem = tabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem;
            else if (e.Key == System.Windows.Input.Key.NumPad2 || e.Key == System.Windows.Input.Key.D2)
                tabControl.SelectedTabItem = tabControl.Items[1] as DevExpress.Xpf.Core.DXTabItem;
            else if (e.Key == System.Windows.Input.Key.NumPad3 || e.Key == System.Windows.Input.Key.D3)
                tabControl.SelectedTabItem = tabControl.Items[2] as DevExpress.Xpf.Core.DXTabItem;
            else if (e.Key == System.Windows.Input.Key.NumPad4 || e.Key == System.Windows.Input.Key.D4)
                tabControl.SelectedTabItem = tabControl.Items[3] as DevExpress.Xpf.Core.DXTabItem;
            else if (e.Key == System.Windows.Input.Key.NumPad5 || e.Key == System.Windows.Input.Key.D5)
                tabControl.SelectedTabItem = tabControl.Items[4] as DevExpress.Xpf.Core.DXTabItem;
            else if (e.Key == System.Windows.Input.Key.NumPad6 || e.Key == System.Windows.Input.Key.D6)
                tabControl.SelectedTabItem = tabControl.Items[5] as DevExpress.Xpf.Core.DXTabItem;
        }

        /// <summary>
        /// When a code is typed in the free-text box, only that client is fetched with the "Ok"
        /// tag, which goes through the same binding path as OK.
        /// </summary>
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {

            if (!string.IsNullOrWhiteSpace(ctxtAccCode.Text))
            {

                // The booktype filter is built from the combo, so an empty combo stops the
                // request.
                if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
                {
                    MessageHelper.Show("Exchange Booktype cannot be left empty", "Message", cboExchangeBooktype);
                    return;
                }
                else
                {
                    IsLoading = true;
                    _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                    _lowebServer.getIntialMarginClientlistCompleted += _lowebServer_getIntialMarginClientlistCompleted;
                    // The typed code goes in the last filter position, the one the search path
                    // leaves empty.
                    _lowebServer.getIntialMarginClientlistAsync(1, "FIBSACCT", PrepareExchangeOption("Fosauda"), string.Empty, string.Empty, string.Empty,
                        string.Empty, ctxtAccCode.Text, "Ok");
                }
            }
        }

        /// <summary>
        /// The illiquid-scrip date is enabled only while the criteria text contains "Ignore
        /// Illiquid Scrips".
        /// </summary>
        private void cboOtherCrit_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboOtherCrit.Text.Contains("Ignore Illiquid Scrips"))
                dtILLLiqDate.IsEnabled = true;
            else
                dtILLLiqDate.IsEnabled = false;
        }
    }
}
