/*
 * Code-behind for a WPF screen that builds journal voucher (JV) and payment entries in several
 * modes. The string lcoption, set by one of three constructors, picks the mode: which layout items
 * are shown, which grid columns are generated, what Refresh and Ok call, and the tab title.
 * Constructors start asynchronous master loads. Refresh fetches rows into grConjvDet. Ok either
 * calls a service directly or serializes, compresses and uploads rows; the upload-completed
 * handler then names the uploaded file to a service. Resulting JV or payment rows open in
 * PaymentImport tabs. Most completed handlers detach themselves, and Dispose aborts the proxies,
 * detaches handlers and nulls lists and controls.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using System.Windows.Input;
using FenraTo.MainReportProxy;
using Model;
using FenraTo.UtilityServiceProxy;
using System.IO;
using Microsoft.Win32;
using System.Windows.Markup;
using System.Linq;
using FenraTo.SystemSupportProxy;
using FenraTo.DayToDayProxy;
using System.Globalization;

namespace FenraTo.MainReport
{
    public partial class PrintingCharges : BaseControl, IBaseControl
    {
        /// <summary>
        /// Uploader for the latest compressed upload. OkClick and
        /// MainReportProxy_updateprintingchqdetCompleted each assign a new one here, so Dispose
        /// detaches handlers only from the one assigned last.
        /// </summary>
        private Uploader objUploader;
        #region Local Variable
        /// <summary>
        /// Main reports client shared by the master load, exchange load, printing-charge fetch,
        /// Atom bank JV call and post-upload calls. FillExchangeMaster reuses an existing instance.
        /// FillMasters, Refrsehclick and the upload handlers create a fresh one before calling.
        /// </summary>
        FenraTo.MainReportProxy.MainReportsServiceClient MainReportProxy = null;
        /// <summary>
        /// System support client, used only to fetch the client list behind the GST account boxes'
        /// search and lost-focus validation.
        /// </summary>
        FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Day-to-day client shared by the debit account search, debit account validation,
        /// last-cheque lookup and reversal JV fetch. Some of these callers reuse it and others
        /// replace it with a new client first.
        /// </summary>
        FenraTo.DayToDayProxy.DayToDayServiceClient loData = null;
        /// <summary>
        /// Report data client, used only by the stamp charges and brokerage modes through
        /// statestampchargesjv.
        /// </summary>
        FenraTo.ReportDataProxy.MyServiceClient mReport = null;
        UtilityServiceClient loUtility = null;
        /// <summary>
        /// Addon client, used for the role lookup in CheckRole and for the duplicate cheque check
        /// in txtCheque_Validate.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient loWebAddonSrv = null;
        SearchBox generateCol;
        /// <summary>
        /// Most recently opened PaymentImport screen; each service result that opens an import tab
        /// overwrites it.
        /// </summary>
        private FenraTo.Import.PaymentImport pymentImport = null;
        /// <summary>
        /// One search window reused for the debit account search and the four GST account searches.
        /// lbDbacsearch decides which column layout and data source it gets.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();

        /// <summary>
        /// Narration master list from the master load. Picking a code in ccboNarrationcode copies
        /// the four narrations of the matching entry into the narration boxes.
        /// </summary>
        List<getNarrationmaster> _Narration = null;
        /// <summary>
        /// Rows shown by ShortcutKeyInfo; built once in ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Printing-charge rows from getprintingchrgdet. Each row's _NSEL flag, set in the grid or
        /// by the select-all box, decides whether OkClick uploads it and whether it reaches the
        /// report list built after the JV update.
        /// </summary>
        List<Printingchrgjv> _listjv = null;
        /// <summary>
        /// JV rows returned by the services and handed to the import tabs. Each constructor starts
        /// it empty, and each completed handler replaces it with the deserialized result.
        /// </summary>
        List<ScJvImport> _Jvdet = null;
        List<ScReciptImport> _Receipt = null;
        /// <summary>
        /// Series holds every series from the master load. _Series keeps only those tagged "JV" and
        /// feeds ccboSeries. _RecSeries keeps those tagged "PY" and feeds ccboPaySeries in
        /// payment-entry mode.
        /// </summary>
        List<SeriesmasterSC> Series = null, _Series = null, _RecSeries = null;
        /// <summary>
        /// Selected printing-charge rows taken from _listjv at the moment Ok is confirmed; this is
        /// the list that gets uploaded.
        /// </summary>
        List<Printingchrgjv> mTemp = null;
        getNarrationmaster mboj = null;
        /// <summary>
        /// Selected printing-charge rows, taken again from _listjv once the JV update returns, to
        /// build the report list uploaded afterwards.
        /// </summary>
        List<Printingchrgjv> _printchrg = null;
        List<PayDetFundTransBankSel> _mRptlist = null;
        List<getSearchData> _Searchcl = null;
        List<ListContainer> mContainer = null;
        /// <summary>
        /// Rows passed to the retention constructor and uploaded unchanged on Ok. The constructor
        /// stores the caller's list reference, not a copy.
        /// </summary>
        List<ModNBFCControlSheetSC> _jvforretain = null;
        /// <summary>
        /// Block-finance rows uploaded on Ok. They are either the caller's list as passed, or a new
        /// list built from beneficiary rows in the third constructor.
        /// </summary>
        List<POAPayinGridEntity> _jvForBlockFinance = null;
        /// <summary>
        /// The two fixed selection criteria offered in the report modes. Refrsehclick tests
        /// cboSelectionCriteria.Text for each criterion's text to set the flags it sends.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// Full book type list from master slot 4. cboExch_SelectedIndexChanged filters it by
        /// exchange code; it stays null until the master load finishes.
        /// </summary>
        List<Booktype> _BookType = null; //Payment entries
        /// <summary>
        /// Client list for the GST account boxes. It is fetched once, then filtered locally by the
        /// search window and matched by checkcode.
        /// </summary>
        List<getClientlisttable> listClient = null;//payment entires
        /// <summary>
        /// lbClientCheck is true while a debit-account lost-focus check is pending, so the shared
        /// search reply validates instead of filling the grid. lbDbacsearch is true while the
        /// search window serves the debit account. lblostfocus is true when the client list was
        /// requested by a GST box losing focus, so the reply is validated rather than shown.
        /// </summary>
        bool lbClientCheck = false, lbDbacsearch = false, lblostfocus = false;
        /// <summary>
        /// lcClientCode holds the name of the GST box whose search or check is in progress.
        /// tcXmlfile is the uploaded zip name and must keep its value until the upload-completed
        /// handler passes it to the service. lcoption is the mode string every branch tests.
        /// </summary>
        string lcClientCode = string.Empty, lcBranchcode = string.Empty, tcXmlfile = string.Empty, lcprintchrgfile = string.Empty, lcoption = string.Empty, tcxmlfilename = string.Empty, tcFilepath = string.Empty, tcJvseriescode = string.Empty, tcDebitac = string.Empty, tcNarration1 = string.Empty, tcNarration2 = string.Empty, tcNarration3 = string.Empty, tcNarration4 = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty, lcSubmainstring = string.Empty, lcFilter = string.Empty, lcMessage = string.Empty;
        /// <summary>
        /// Public fields that are passed unchanged to statestampchargesjv by the report modes. This
        /// class never assigns them itself; Dispose nulls them.
        /// </summary>
        public string lcExchange = string.Empty, lcExchOperation = string.Empty, strZone = string.Empty, strBranch = string.Empty, strRegion = string.Empty, lcPaymentxmlfile = string.Empty; //for Reversal Exchange
        /// <summary>
        /// Public region, branch, exchange and zone flags that are passed unchanged to
        /// statestampchargesjv, alongside the strings above.
        /// </summary>
        public int lnEntireRegion = 0, lnFinancePosting = 0, lnEntireBranch = 0, lnEntireExchange = 0, lnEntireZone = 0;
        /// <summary>
        /// Product code given to the retention constructor and passed to jvforReversalfin after
        /// upload; it stays 0 in every other mode.
        /// </summary>
        int lnSebimtfproductcode = 0;
        /// <summary>
        /// Role result from loWebAddonSrv_GetRolesDetailsCompleted. It decides whether Ok is
        /// enabled after printing charges load, and it stays false unless CheckRole ran and the
        /// first role value converted to true.
        /// </summary>
        bool lOptionEnable = false;
        #endregion

        #region Constructor
        /// <summary>
        ///  Generate JV/Receipt In Phsyical Charges Window
        /// </summary>
        /// <param name="cOptionName"></param>
        public PrintingCharges(string cOptionName = "")
        {
            InitializeComponent();
            // lcoption must be set before CheckRole and ShortCutBind, because both branch on it.
            lcoption = cOptionName;
            CheckRole();
            FillMasters();
            ButtonEvents();
            ShortCutBind();
            // Only this constructor shows the exchange, book type and four GST layout items, which
            // the default printing-charges path reads in Refrsehclick and in the upload handler.
            lyExch.Visibility = lyBooktype.Visibility = lyCgst.Visibility = lyUgst.Visibility = lySgst.Visibility = lyIgst.Visibility = System.Windows.Visibility.Visible;
            // Starts _Jvdet as an empty list rather than null, before any service reply replaces
            // it.
            _Jvdet = new List<ScJvImport>();

        }
        /// <summary>
        /// Use In JV For Retaintion Charges
        /// </summary>
        /// <param name="tcoption"></param>
        public PrintingCharges(string tcoption, List<ModNBFCControlSheetSC> _jvforRevCollat, int tnSebimtfproductcode)
        {
            InitializeComponent();
            // FillExchangeMaster runs before FillMasters here. lcoption is assigned only after
            // ShortCutBind, so the shortcut list gets just the Add entry, and CheckRole is never
            // called, so lOptionEnable stays false.
            FillExchangeMaster();
            FillMasters();
            ButtonEvents();
            ShortCutBind();
            lcoption = tcoption;
            // The JV date defaults to now. OkClick and the upload handler both read the JV date
            // control.
            dtJVdate.EditValue = System.DateTime.Now;
            _Jvdet = new List<ScJvImport>();
            lycrud.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            // The passed rows and product code are kept only for "JvforRetaintion"; with any other
            // option they are dropped and Ok finds no rows to upload.
            if (lcoption == "JvforRetaintion")
            {
                lnSebimtfproductcode = tnSebimtfproductcode;
                _jvforretain = _jvforRevCollat;
                lytItmExch.Visibility = System.Windows.Visibility.Visible;
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                lyammount.Visibility = System.Windows.Visibility.Collapsed;
                // FillMasters has already disabled Ok through EnableDisablebuttons, so Ok is
                // re-enabled here. Refresh is hidden because the rows come from the caller.
                navCrud.ShowRefresh = false;
                navCrud.EnableButton((ButtonType.Ok), true);
            }
        }

        /// <summary>
        /// Generate JV For Atom Bank
        /// </summary>
        /// <param name="cOptionName"></param>
        /// <param name="cBlockFinanceSource"></param>
        public PrintingCharges(string cOptionName, object cBlockFinanceSource)
        {
            InitializeComponent();
            FillMasters();
            ButtonEvents();
            ShortCutBind();
            // As in the second constructor, lcoption is set after ShortCutBind, so the shortcut
            // list holds only Add, and CheckRole is not called.
            lcoption = cOptionName;
            _Jvdet = new List<ScJvImport>();
            lycrud.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            // Atom bank mode: the source is cast with "as", so a source of another type leaves
            // _Receipt null. The account item is relabelled as the credit account, and an amount
            // box is shown for Refresh to read.
            if (lcoption == "JvforAtomBank")
            {
                _Receipt = cBlockFinanceSource as List<ScReciptImport>;
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem1.Label = "Credit A/C";
                lyammount.Visibility = System.Windows.Visibility.Visible;
                dtJVdate.EditValue = System.DateTime.Now;
            }
            else if (lcoption == "jvforblockfinance")
            {
                // Block-finance mode: the columns are regenerated for this option. The direct cast
                // below throws InvalidCastException if the source is not a List of
                // POAPayinGridEntity.
                FillExchangeMaster();
                grConjvDet.Columns.Clear();
                GridColumnGenerator();
                lytItmExch.Visibility = System.Windows.Visibility.Visible;
                _jvForBlockFinance = (List<POAPayinGridEntity>)cBlockFinanceSource;
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                lyammount.Visibility = System.Windows.Visibility.Collapsed;
                dtJVdate.EditValue = System.DateTime.Now;
                navCrud.ShowRefresh = false;
                navCrud.EnableButton((ButtonType.Ok), true);
                grVwjvDet.ReportCode = "760";
            }
            else if (lcoption == "jvforblockfinanceofBen")
            {
                FillExchangeMaster();
                grConjvDet.Columns.Clear();
                // The beneficiary variant is renamed to "jvforblockfinance" before the columns are
                // generated. From here on, Refresh, Ok, the upload handler and GetTitle all treat
                // it as plain block finance.
                lcoption = "jvforblockfinance";
                GridColumnGenerator();
                lytItmExch.Visibility = System.Windows.Visibility.Visible;
                List<BenToClientSC> _onlybeneficiary = (List<BenToClientSC>)cBlockFinanceSource;
                _jvForBlockFinance = new List<POAPayinGridEntity>();
                // Each beneficiary row becomes one POAPayinGridEntity: OOWNCODE goes to the client
                // code, BRCODE to the branch, FIBSACCT to the client name and PERMITQTY to the
                // stock pick-up. The buy-back rate and block percentage are copied under the same
                // names.
                foreach (var ltemp in (List<BenToClientSC>)cBlockFinanceSource)
                {
                    _jvForBlockFinance.Add(new POAPayinGridEntity()
                    {
                        CCLIENTCODE = ltemp.OOWNCODE,
                        CBRANCHCODE = ltemp.BRCODE,
                        CCLIENTNAME = ltemp.FIBSACCT,
                        NBUYBACKRATE = ltemp.NBUYBACKRATE,
                        NBLOCKPERCENTAGE = ltemp.NBLOCKPERCENTAGE,
                        NSTKPICKUP = ltemp.PERMITQTY
                    });
                }
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                lyammount.Visibility = System.Windows.Visibility.Collapsed;
                dtJVdate.EditValue = System.DateTime.Now;
                navCrud.ShowRefresh = false;
                navCrud.EnableButton((ButtonType.Ok), true);
                grVwjvDet.ReportCode = "760";
            }
            else if (lcoption == "brStampCharg568" || lcoption == "Derivatives" || lcoption == "brBrokerageD2655")
            {
                // The three report modes get their own columns. The account item is hidden and the
                // selection-criteria item is shown; no JV date default is set here.
                grConjvDet.Columns.Clear();
                GridColumnGenerator();
                layoutItem1.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem2.Visibility = System.Windows.Visibility.Visible;
                SelCri = new List<GetMarRiskMonitor>();
                // Refrsehclick looks for these exact texts in the combo text, so changing a
                // Criteria string changes which flag is sent.
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Bond Stamp Charges" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Auction" });
                cboSelectionCriteria.ItemsSource = SelCri;
            }
            else if (lcoption == "GeneralDed2709")
            {
                // Block reversal mode: the JV date is relabelled "Tr. Date" and the JV number
                // range is shown. Save and Ok are hidden, so this mode works only through Refresh.
                FillExchangeMaster();
                grConjvDet.Columns.Clear();
                GridColumnGenerator();
                lytItmJvDate.Label = "Tr. Date";
                lytDivDrAcc.Visibility = System.Windows.Visibility.Collapsed;
                lytItmExch.Visibility = System.Windows.Visibility.Visible;
                lygJVNumber.Visibility = System.Windows.Visibility.Visible;
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                lyammount.Visibility = System.Windows.Visibility.Collapsed;
                dtJVdate.EditValue = System.DateTime.Now;
                navCrud.ShowRefresh = true;
                navCrud.ShowSave = false;
                navCrud.ShowOk = false;
                grVwjvDet.ReportCode = "759";
            }
            else if (lcoption == "brPersonalAd2738")
            {
                // Payment entries mode: the payment group is shown, the grid hidden and Ok
                // enabled. The master load fills the PY series and the cash/bank list only for
                // this option.
                navCrud.ShowRefresh = false;
                navCrud.EnableButton((ButtonType.Ok), true);
                lygDate.Visibility = System.Windows.Visibility.Collapsed;
                lygrpPayment.Visibility = System.Windows.Visibility.Visible;
                dtJVdate.EditValue = dtstartdate.EditValue = System.DateTime.Now;
                grConjvDet.Visibility = System.Windows.Visibility.Collapsed;
            }
        }
        #endregion

        /// <summary>
        /// Fill Masters In Combobox cboExch,ccboNarrationcode and ccboSeries
        /// </summary>
        private void FillMasters()
        {
            // Refresh is enabled and Excel and Ok disabled until data arrives. The master reply is
            // handled in MainReportProxy_getPrintingChargesMasterCompleted, which reads container
            // slots 0 to 4 by position.
            EnableDisablebuttons(true, false, false);
            MainReportProxy = ServiceFactory.CreateMainReportsClient();
            IsLoading = true;
            MainReportProxy.getPrintingChargesMasterCompleted += new EventHandler<getPrintingChargesMasterCompletedEventArgs>(MainReportProxy_getPrintingChargesMasterCompleted);
            // The reply arrives on MainReportProxy_getPrintingChargesMasterCompleted, which also
            // clears IsLoading.
            MainReportProxy.getPrintingChargesMasterAsync(null);
        }

        private void FillExchangeMaster()
        {
            // Reuses MainReportProxy when it already exists. The reply fills cboExchange, which
            // Refresh and the upload handler read for the exchange code.
            IsLoading = true;
            if (MainReportProxy == null)
                MainReportProxy = ServiceFactory.CreateMainReportsClient();
            MainReportProxy.GetExchangeDetailsCompleted += new EventHandler<FenraTo.MainReportProxy.GetExchangeDetailsCompletedEventArgs>(MainReportProxy_GetExchangeDetailsCompleted);
            MainReportProxy.GetExchangeDetailsAsync(null);
        }

        /// <summary>
        /// Shortcut Key Info
        /// </summary>
        private void InfoClick()
        {
            // Sets the base control's ShowShortcutKeyInfo to true; this is bound to the Info
            // button in ButtonEvents.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data" });
            // The Refresh and Ok entries are added only when lcoption equals "brPersonalAd2645" at
            // the moment of the call. The second and third constructors call this before assigning
            // lcoption.
            if (lcoption == "brPersonalAd2645")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "PHYPRINTCHARGESJV" });
            }

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #region Controls Disable In  EnableDisableControl
        private void EnableDisableControl(bool lbEnable)
        {
            // Locks or unlocks all the inputs the services read, together. Ok locks them for an
            // upload, and the failure paths of the handlers unlock them.
            ccboNarrationcode.IsEnabled = ccboSeries.IsEnabled = cTxtDivDrAcc.IsEnabled = dtenddate.IsEnabled = dtstartdate.IsEnabled = dtJVdate.IsEnabled = lbEnable;
        }
        /// <summary>
        /// Argument order is Refresh, Excel, Ok; for example, (true, false, false) is the state
        /// after a failure or before any data.
        /// </summary>
        private void EnableDisablebuttons(bool lbRefresh, bool lbExcel, bool lbOk)
        {
            navCrud.EnableButton((ButtonType.Refresh), lbRefresh);
            navCrud.EnableButton((ButtonType.Excel), lbExcel);
            navCrud.EnableButton((ButtonType.Ok), lbOk);
        }
        #endregion

        #region Grid Column Generation
        /// <summary>
        /// Column Generated In Grid grConjvDet
        /// </summary>
        private void GridColumnGenerator()
        {
            // Builds six pipe-separated specs with one entry per column, in the same order; a
            // missing entry in any one shifts every column after it. The field names bind to
            // properties of the rows later set as the grid source. With an option not matched
            // below, every spec stays empty.
            string columnHeaderNames = string.Empty, columnFieldNames = string.Empty, columnVisible = string.Empty, columnWidth = string.Empty, columnDataTypes = string.Empty, columnReadOnly = string.Empty;
            if (lcoption == "jvforblockfinance")
            {
                // Block-finance layout: 20 columns. Only the voucher amount column is read-only,
                // and every column is visible.
                columnHeaderNames = "Voucher No.|Req. Date|Exch.|Settlement No.|Bk.Type|Br.Code|Special|A/c Code|Voucher Amount|Vouc. Dr/Cr|Narration 1|Narration 2|Narration 3|Narration 4|Entry Type|Product Code|Sub Prod. Code|Invoice No.|Income Flag|Re-Invoice No.";
                columnWidth = "100|90|80|90|90|90|70|80|110|80|150|150|150|150|70|70|70|70|70|70";
                columnDataTypes = "C|D|C|N0|C|C|C|C|N2|C|C|C|C|C|N0|N0|N0|N0|N0|N0";
                columnFieldNames = "CVOUCHERNO|DREQUESTDATE|CEXCHANGE|NVALLAN|CBOOKTYPE|CBRANCHCODE|CSPECIAL|CACCOUNTCODE|NVOUCHERAMOUNT|CVOUCHERDRCR|CNARRATION1|CNARRATION2|CNARRATION3|CNARRATION4|NENTRYTYPE|NPRODUCTCODE|NSUBPRODUCTCODE|NINVOICENUMBER|NINCOMEFLAG|NREVINVOICENUMBER";
                columnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                columnReadOnly = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N";
            }
            if (lcoption == "GeneralDed2709")
            {
                // Block reversal layout: the same 20 columns with mixed-case field names, with the
                // entry type (15th) and income flag (19th) columns hidden.
                columnHeaderNames = "Voucher No.|Req. Date|Exchagne|Settlement No.|Bk.Type|Br.Code|Special|A/c Code|Voucher Amt.|Voucher Dr/Cr|Narration 1|Narration 2|Narration 3|Narration 4|Entry Type|Product Code|Sub Prod.Code|Invoice No.|Income Flag|Re-Invoice No.";
                columnWidth = "90|80|60|80|60|60|50|70|100|60|150|150|150|150|50|60|60|70|60|90";
                columnDataTypes = "C|D|C|N0|C|C|C|C|N2|C|C|C|C|C|N0|N0|N0|N0|N0|N0";
                columnFieldNames = "cVoucherno|dRequestdate|cExchange|nVallan|cBooktype|cBranchcode|cSpecial|cAccountcode|nVoucheramount|cVoucherDrcr|cNarration1|cNarration2|cNarration3|cNarration4|nEntrytype|nProductcode|nSubproductcode|nInvoicenumber|nIncomeFlag|nRevInvoicenumber";
                columnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|N|Y";
                columnReadOnly = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N";
            }
            //Brokerage Statement
            if (lcoption == "brStampCharg568")
            {
                // Stamp charges layout: 29 columns from serial number to GST state code; the
                // settlement and several charge columns are hidden.
                columnHeaderNames = "Sr.No|Branch Code|Exch.|Book Type|Book Type Code|Settlement|State|Status|Job Stamp Charges|Delivery Stamp Charges|Job Stamp O Charges|Delivery Stamp O Charges|Minimum Amount|Maximum Amount|Stamp On|Delivery Turnover|Jobbing Turnover|Total Turnover|Delivery Round Off|Total Clients|Purchase Value|Sales Value|Jobbing Round off|Delivery Stamp|Job Stamp|Total Stamp|Stamp Charged|Diff.|GST State code";
                columnWidth = "50|60|60|90|100|70|100|80|100|100|100|100|100|100|100|100|100|100|90|100|100|100|100|90|80|80|80|80|50";
                columnDataTypes = "N|C|C|C|C|N|C|C|N2|N2|N2|N2|N2|N2|C|N2|N2|N2|N|N2|N2|N2|N|N2|N2|N2|N2|N2|N";
                columnFieldNames = "Serial|CBRANCHCODE|CExchCode|CBookType|CBOOKTYPECODE|NSETTLEMENT|CSTATE|CSTATUS|NJOBSTAMPCHARGES|NDELIVERYSTAMPCHARGES|NJOBSTAMPOCHARGES|NDELIVERYSTAMPOCHARGES|NMINIMUMAMOUNT|NMAXIMUMAMOUNT|CSTAMPON|NDELTURNOVER|NJOBTOTALVALUE|NTOTALVALUE|NDELROUNDOFF|NTOTALCLIENTS|NPURCHASEVALUE|NSALESVALUE|NROUNDEDJOBBINGVALUE|NDELSTAMP|NJOBSTAMP|NTOTSTAMP|NSTAMPCHARGED|NDIFFERENCE|nGststatecode";
                columnVisible = "Y|Y|N|N|N|N|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|N";
                columnReadOnly = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
            }
            //Derivatives
            else if (lcoption == "Derivatives")
            {
                // Derivatives layout: 20 columns; the exchange, both close-out columns and the GST
                // state code are hidden.
                columnHeaderNames = "Branch Code|Exch.|Tran Date|State|Client Status|Futures Turnover Total|CloseOut Turnover Total|Options Turnover Total|Excercised Total|Assigned Total|Total Turnover|Stamp Charges|Futures Close Out|Options Close Out|Agri Future Turnover|Agri Future Closeout|Agri Stamp Charges|Stamp Charged|Diff.|GST State code";
                columnWidth = "60|75|90|140|80|100|100|100|100|100|100|100|100|90|100|100|100|100|100|50";
                columnDataTypes = "C|C|D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N";
                columnFieldNames = "CBRANCHCODE|CExchCode|TRDATE|CSTATE|COWNACCOUNT|NFUTURNOVER|NTOTALCLOSEOUT|NPREMTURNOVER|NEXVALUE|NASVALUE|NTOTALTURNOVER|NSTAMPCHARGES|NFUTURESCLOSEOUT|NOPTPREMIUMCLOSEOUT|NAGRIFUTURESTURNOVER|NAGRIFUTURESCLOSEOUT|NAGRISTAMPCHARGES|NSTAMPCHARGED|NDIFFERENCE|nGststatecode";
                columnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|N";
                columnReadOnly = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
            }
            //Brokerage & Delivery Charges Payable D2655
            else if (lcoption == "brBrokerageD2655")
            {
                // Brokerage layout: every column is visible. Only the branch code, GST number,
                // invoice range, other income and the four GST percent columns are editable.
                columnHeaderNames = "Branch Code|GST Number|Mini Invoice No|Max Invoice No|Gross Brokerage|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Stamp|Incl. T.Tax|Incl. STT|Net Brokerage|Exclude Brokerage|Processing Fee|Other Income|GST Tax Applicable|Other Charges|CGST %|SGST %|IGST %|UGST %|CGST On Brok Payable |SGST On Brok Payable|IGST On Brok Payable|UGST On Brok Payable|CGST On Charges Payable|SGST On Charges Payable|IGST On Charges Payable|UGST On Charges Payable|Input CGST Cr.|Input SGST Cr.|Input IGST Cr.|Input UGST Cr.|Rev. CGST Calc|Rev. SGST Calc|Rev. IGST Calc|Rev. UGST Calc";
                columnWidth = "60|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                columnDataTypes = "C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                columnFieldNames = "CBRANCHCODE|CGSTNUMBER|CMININVOICENUMBER|CMAXINVOICENUMBER|NBROKERAGE|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLSTAMP|NINCLOTHER|NINCLSTT|NNETBROK|NEXCLBROKERAGE|NPROFEE|NOTHERCHARGES|NGSTAPPLICABLE|NSTAXONOTHERS|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NCGSTPAYABLE|NSGSTPAYABLE|NIGSTPAYABLE|NUGSTPAYABLE|NCHGCGSTPAYABLE|NCHGSGSTPAYABLE|NCHGIGSTPAYABLE|NCHGUGSTPAYABLE|NINPUTCGSTCREDIT|NINPUTSGSTCREDIT|NINPUTIGSTCREDIT|NINPUTUGSTCREDIT|NREVCGSTCALC|NREVSGSTCALC|NREVIGSTCALC|NREVUGSTCALC";
                columnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                columnReadOnly = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            SearchBox objects = new SearchBox();
            // SearchBox.Generate builds the columns on grConjvDet from the six specs; the helper
            // is then released.
            objects.Generate(columnHeaderNames, columnFieldNames, columnVisible, columnWidth, columnDataTypes, columnReadOnly, grConjvDet, "", false, "", "");
            objects.GridControl.Columns.Clear();
            objects.GridControl = null;
            objects = null;
        }
        #endregion

        /// <summary>
        /// Button Events Are Bind Thier Respective Methods
        /// </summary>
        private void ButtonEvents()
        {
            // Each wrapper returns true whatever the called method does, so the navigation bar
            // never learns of a failure.
            navCrud.OkFunc = new Func<bool>(delegate { OkClick(); return true; });
            navCrud.InfoFunc = new Func<bool>(delegate { InfoClick(); return true; });
            navCrud.RefreshFunc = new Func<bool>(delegate { Refrsehclick(); return true; });
        }

        /// <summary>
        /// Saved the data insert in Printingchrg Table
        /// </summary>
        private void OkClick()
        {
            // Nothing happens unless the user answers Yes. The mode then picks one of three paths:
            // upload the passed rows, call the payment-entries service directly, or upload the
            // selected printing-charge rows.
            ErrorWindow.Result lcResult = MessageHelper.Show("Do you want to Save the Details? ", "Save", MsgBoxBtnType.YesNo);
            if (lcResult == ErrorWindow.Result.Yes)
            {

                DateTime ldJvDate;
                if (lcoption == "JvforRetaintion" || lcoption == "jvforblockfinance")
                {
                    // Convert.ToString uses the current culture, and the first 10 characters are
                    // then parsed as dd/MM/yyyy in en-GB. So "05/03/2024 10:15:00" gives 5 March
                    // 2024, and a culture that formats dates differently makes ParseExact throw
                    // FormatException.
                    ldJvDate = System.DateTime.ParseExact(System.Convert.ToString(dtJVdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    // The zip name joins a prefix with bllBase.getFileName(). It is kept in
                    // tcXmlfile because objUploader_FileUploadCompleted sends that same name to
                    // the service.
                    tcXmlfile = "jvchg" + bllBase.getFileName() + ".zip";
                    bool llValidSEBIMTFdata = false;
                    // The upload starts only when the list for the current mode has rows. A null
                    // or empty list ends Ok silently, with no message.
                    if (lcoption == "JvforRetaintion" && _jvforretain != null && _jvforretain.Count > 0)
                        llValidSEBIMTFdata = true;
                    else if (lcoption == "jvforblockfinance" && _jvForBlockFinance != null && _jvForBlockFinance.Count > 0)
                        llValidSEBIMTFdata = true;
                    if (llValidSEBIMTFdata)
                    {
                        // Buttons and inputs stay locked for the upload. They are re-enabled only
                        // by the failure paths of the handlers that follow.
                        IsLoading = true;
                        EnableDisablebuttons(false, false, false);
                        EnableDisableControl(false);
                        byte[] bytes = null;

                        // The rows are serialized, compressed and uploaded under tcXmlfile.
                        // Success is handled in objUploader_FileUploadCompleted and failure in
                        // objUploader_UploadError.
                        if (lcoption == "JvforRetaintion")
                            bytes = ServerSerialization.Client.Serialize(_jvforretain);
                        else if (lcoption == "jvforblockfinance")
                            bytes = ServerSerialization.Client.Serialize(_jvForBlockFinance);
                        byte[] compressedArray = DeCompressor.GetCompressedByteArray(bytes);
                        objUploader = new Uploader(tcXmlfile, compressedArray);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                    }
                }
                else if (lcoption == "brPersonalAd2738")
                {
                    // Payment entries make no upload. The public lcPaymentxmlfile, which this
                    // class never assigns, is sent along with the JV series, debit account,
                    // narrations, date, PY series, cash/bank account and cheque text.
                    ldJvDate = System.DateTime.ParseExact(System.Convert.ToString(dtJVdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    loUtility = ServiceFactory.CreateUtilityServiceClient();
                    loUtility.updatepaymententriesCompleted += new EventHandler<updatepaymententriesCompletedEventArgs>(loUtility_updatepaymententriesCompleted);
                    loUtility.updatepaymententriesAsync(lcPaymentxmlfile, ccboSeries.DisplayText, cTxtDivDrAcc.Text, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, ldJvDate, ccboPaySeries.DisplayText, System.Convert.ToString(leCashbank.EditValue), txtCheque.Text);
                }
                else
                {
                    // Printing charges: only rows with _NSEL true are uploaded. For example, 10
                    // fetched rows with 3 ticked upload 3. With none ticked, nothing happens and
                    // no message is shown.
                    if (grConjvDet.ItemsSource != null)
                    {
                        ldJvDate = System.DateTime.ParseExact(System.Convert.ToString(dtJVdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        mTemp = new List<Printingchrgjv>();
                        tcXmlfile = "printingchg" + bllBase.getFileName() + ".zip";
                        mTemp = _listjv.Where(p => p._NSEL == true).ToList();
                        if (mTemp.Count > 0)
                        {
                            IsLoading = true;
                            EnableDisablebuttons(false, false, false);
                            EnableDisableControl(false);
                            byte[] bytes = ServerSerialization.Client.Serialize(mTemp);
                            byte[] compressedArray = DeCompressor.GetCompressedByteArray(bytes);
                            objUploader = new Uploader(tcXmlfile, compressedArray);
                            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                            objUploader.StartUpload();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Grid Populated in grdVwjvDet
        /// </summary>
        private void Refrsehclick()
        {
            // The JV series is read from the combo's display text for every mode before the mode
            // branches.
            tcJvseriescode = ccboSeries.DisplayText;
            //For Atom Bank
            if (lcoption == "JvforAtomBank")
            {
                // Atom bank: a new client is created on each Refresh. The file name, path and four
                // narrations go as empty strings, and the JV date sent is today's date, not the
                // date control.
                MainReportProxy = ServiceFactory.CreateMainReportsClient();
                tcxmlfilename = string.Empty;
                tcFilepath = string.Empty;
                ccboSeries.ItemsSource = _Series;
                tcDebitac = cTxtDivDrAcc.Text;
                if (cTxtDivDrAcc.Text == null)
                {
                    MessageHelper.Show("Credit Account Code could not be left blank.", cTxtDivDrAcc.Text);
                }
                else
                {
                    tcNarration1 = string.Empty;
                    tcNarration2 = string.Empty;
                    tcNarration3 = string.Empty;
                    tcNarration4 = string.Empty;
                    DateTime ltJvdate = System.DateTime.Today;
                    double tnCrAmt = 0;
                    // The amount stays 0 when the box is blank or not a number, since TryParse
                    // leaves 0 on failure; "1500.50" gives 1500.5.
                    if (!string.IsNullOrWhiteSpace(ctxtammount.Text))
                        double.TryParse(ctxtammount.Text, out tnCrAmt);
                    IsLoading = true;
                    EnableDisablebuttons(false, false, false);
                    MainReportProxy.createjvformatCompleted += new EventHandler<createjvformatCompletedEventArgs>(MainReportProxy_createjvformatCompleted);
                    MainReportProxy.createjvformatAsync(_Receipt, tcxmlfilename, tcFilepath, tcJvseriescode, tcDebitac, tcNarration1, tcNarration2, tcNarration3, tcNarration4, ltJvdate, tnCrAmt);
                }
            }
            // For JV For Blockfinance
            else if (lcoption == "jvforblockfinance")
            {
                // Block finance does nothing on Refresh, because its rows come from the
                // constructor and Refresh is hidden in that mode.
                return;
            }
            // For General Reversal Charges
            else if (lcoption == "GeneralDed2709")
            {
                // This local shadows the public lcExchange field. It takes the code of the
                // selected cboExchange item, or stays empty when nothing is selected.
                string lcExchange = string.Empty;
                if (cboExchange.SelectedItem != null)
                    lcExchange = (cboExchange.SelectedItem as getExchangemaster).CODE;
                IsLoading = true;
                EnableDisablebuttons(false, false, false);
                DateTime ldReqdate = System.DateTime.ParseExact(System.Convert.ToString(dtJVdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (loData == null)
                    loData = ServiceFactory.CreateDayToDayClient();
                loData.GetJvForReversalFinanceCompleted += new EventHandler<GetJvForReversalFinanceCompletedEventArgs>(loData_GetJvForReversalFinanceCompleted);
                // The JV number range goes as raw text, with voucher type "JV". The reply is
                // handled in loData_GetJvForReversalFinanceCompleted.
                loData.GetJvForReversalFinanceAsync(txtStartJVNo.Text, txtEndJVNo.Text, ldReqdate, tcJvseriescode, "JV", lcExchange, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text);
            }
            // To Print Stamp Charges
            else if (lcoption == "brStampCharg568" || lcoption == "Derivatives" || lcoption == "brBrokerageD2655")
            {
                IsLoading = true;
                // 2 is sent for Derivatives and 1 for the other two report modes. Each selection
                // flag is 1 when the combo text contains that criterion's text, so a text naming
                // both criteria sends 1 and 1.
                int chkTempStampcharges = lcoption == "Derivatives" ? 2 : 1;
                mReport = ServiceFactory.CreateMyReportsClient();
                int SELC_BSC = cboSelectionCriteria.Text.Contains("Bond Stamp Charges") ? 1 : 0, SELC_INCLAUC = cboSelectionCriteria.Text.Contains("Include Auction") ? 1 : 0;
                mReport.statestampchargesjvCompleted += new EventHandler<ReportDataProxy.statestampchargesjvCompletedEventArgs>(mReport_statestampchargesjvCompleted);
                // A series must be selected, because SelectedItem is cast with "as" and then
                // dereferenced twice. The public exchange, zone, branch and region fields go as
                // they stand.
                mReport.statestampchargesjvAsync(dtstartdate.DateTime, dtenddate.DateTime, 0, (ccboSeries.SelectedItem as SeriesmasterSC).SERIESCODE, (ccboSeries.SelectedItem as SeriesmasterSC).SERIESTAG, 0, lcExchange, lcExchOperation, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, dtJVdate.DateTime, chkTempStampcharges, SELC_BSC, SELC_INCLAUC, lcoption, lnEntireZone, strZone, lnEntireBranch, strBranch, lnEntireRegion, strRegion, lnFinancePosting);

            }
            // Personal Adjustments
            else if (lcoption == "brPersonalAd2738")
            { IsLoading = true; }
            //Printing Charges
            else
            {
                MainReportProxy = ServiceFactory.CreateMainReportsClient();
                // Both range dates go through the same 10-character dd/MM/yyyy parse as the JV
                // date. The GST account texts, exchange text and book type value are sent with
                // them.
                DateTime startdate = System.DateTime.ParseExact(System.Convert.ToString(dtstartdate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime enddate = System.DateTime.ParseExact(System.Convert.ToString(dtenddate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                IsLoading = true;
                EnableDisablebuttons(false, false, false);
                MainReportProxy.getprintingchrgdetCompleted += new EventHandler<getprintingchrgdetCompletedEventArgs>(MainReportProxy_getprintingchrgdetCompleted);
                MainReportProxy.getprintingchrgdetAsync(startdate, enddate, ctxtCGST.Text, ctxtSGST.Text, ctxtIGST.Text, ctxtUGST.Text, cboExch.Text, System.Convert.ToString(cboBkpTyp.EditValue));
            }
        }

        /// <summary>
        /// To Check Applicable for Roles
        /// </summary>
        private void CheckRole()
        {
            // The role is looked up only for "brPersonalAd2645". With any other option
            // lOptionEnable stays false, so Ok stays disabled after printing charges load.
            if (lcoption == "brPersonalAd2645")
            {
                if (loWebAddonSrv == null)
                    loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loWebAddonSrv.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);
                loWebAddonSrv.GetRolesDetailsAsync("PHYPRINTCHARGESJV", "", "");

            }
        }

        #region Control Events

        #region BookType
        private void cboExch_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                List<Booktype> _books = new List<Booktype>();
                if (_BookType != null)
                {
                    // Keeps the book types whose Code equals the exchange text and selects the
                    // first one. No match clears the list, and a null _BookType, before the
                    // masters arrive, leaves it unchanged.
                    _books = _BookType.Where(p => p.Code.Equals(cboExch.Text)).ToList();
                    if (_books.Count() > 0)
                    {
                        cboBkpTyp.ItemsSource = null;
                        cboBkpTyp.ItemsSource = _books;
                        cboBkpTyp.SelectedIndex = 0;
                    }
                    else
                        cboBkpTyp.ItemsSource = null;
                }
            }
            catch (Exception lcException)
            {
                // Errors are only logged, and the book type combo keeps whatever state it had.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        private void nchkSelectAll_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            Printingchrgjv lo;
            if (_listjv == null)
                return;
            // Sets every row's flag to the box's new value. The grid source is reset and re-bound
            // afterwards so that it redraws the changed flags.
            if ((bool)e.NewValue && grConjvDet.ItemsSource != null)
            {
                foreach (Printingchrgjv li in _listjv)
                {
                    lo = li;
                    lo._NSEL = true;
                }
            }
            else
            {
                foreach (Printingchrgjv li in _listjv)
                {
                    lo = li;
                    lo._NSEL = false;
                }
            }
            grConjvDet.ItemsSource = null;
            grConjvDet.ItemsSource = _listjv;
        }
        #endregion

        #region objUploader Events
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            // Shows the upload error text. The buttons and inputs locked by OkClick are not
            // changed here.
            MessageHelper.Show(e.Message);
        }
        #endregion

        #region StatusChanged In Uploder
        /// <summary>
        /// Status Function Call after file Uploader Complete
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                MainReportProxy = ServiceFactory.CreateMainReportsClient();
                // Acts only when the item state's text is "Uploaded"; any other state leaves the
                // screen locked.
                if (e.ItemInfo.State.ToString().Equals("Uploaded"))
                {
                    // Unlike OkClick, the date here comes from the control's display text after
                    // Helper.year4Dig, parsed as dd/MM/yyyy in en-GB.
                    DateTime ldJvDate = System.DateTime.ParseExact(Helper.year4Dig(dtJVdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    string lcExchange = string.Empty;
                    if (cboExchange.SelectedItem != null)
                        lcExchange = (cboExchange.SelectedItem as getExchangemaster).CODE;
                    // Retention calls jvforReversalfin with the product code, and block finance
                    // calls getPoaInstructions. Every other mode calls updateprintingchqdet with
                    // the exchange, book type and four GST accounts. Each call names the file just
                    // uploaded.
                    if (lcoption == "JvforRetaintion")
                    {
                        MainReportProxy.jvforReversalfinCompleted += new EventHandler<jvforReversalfinCompletedEventArgs>(MainReportProxy_jvforReversalfinCompleted);
                        MainReportProxy.jvforReversalfinAsync(tcXmlfile, ldJvDate, System.Convert.ToString(ccboSeries.DisplayText), "JV", lcExchange, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, System.Convert.ToString(cTxtDivDrAcc.Text), lnSebimtfproductcode);
                    }
                    else if (lcoption == "jvforblockfinance")
                    {
                        MainReportProxy.getPoaInstructionsCompleted += new EventHandler<getPoaInstructionsCompletedEventArgs>(MainReportProxy_getPoaInstructionsCompleted);
                        MainReportProxy.getPoaInstructionsAsync(tcXmlfile, "", ldJvDate, System.Convert.ToString(ccboSeries.DisplayText), "JV", lcExchange, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, System.Convert.ToString(cTxtDivDrAcc.Text));

                    }
                    else
                    {
                        MainReportProxy.updateprintingchqdetCompleted += new EventHandler<updateprintingchqdetCompletedEventArgs>(MainReportProxy_updateprintingchqdetCompleted);
                        MainReportProxy.updateprintingchqdetAsync(tcXmlfile, ccboSeries.DisplayText, cTxtDivDrAcc.Text, ctxtNarrat1.Text, ctxtNarrat2.Text, ctxtNarrat3.Text, ctxtNarrat4.Text, ldJvDate, Convert.ToString(cboExch.Text), Convert.ToString(cboBkpTyp.Text),
                            Convert.ToString(ctxtCGST.Text), Convert.ToString(ctxtSGST.Text), Convert.ToString(ctxtIGST.Text), Convert.ToString(ctxtUGST.Text));
                    }
                }
            }
            catch (Exception ex)
            {
                // On an exception the error is logged, inputs unlocked, and Excel and Ok
                // re-enabled with Refresh left disabled.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
                EnableDisableControl(true);
                EnableDisablebuttons(false, true, true);
            }
        }
        #endregion

        #region Search Client Information
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            // Rebuilds the columns for whichever search lbDbacsearch selects. The SearchDone and
            // RadioButtonChecked handlers attached here are removed again in mSearchBox_Closed.
            SearchColumnGenerator();
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.ShowDialog();
        }

        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            // Returns focus to the GST box named by lcClientCode before the window is hidden; a
            // name outside the four cases moves focus nowhere.
            switch (lcClientCode)
            {
                case "ctxtCGST":
                    ctxtCGST.Focus();
                    break;
                case "ctxtSGST":
                    ctxtSGST.Focus();
                    break;
                case "ctxtIGST":
                    ctxtIGST.Focus();
                    break;
                case "ctxtUGST":
                    ctxtUGST.Focus();
                    break;
            }
            mSearchBox.Hide();
        }

        private void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                // The debit account search shows getSearchData fields and the GST search shows
                // getClientlisttable fields. These must match the types mSearchBox_SearchDone
                // casts the selected row to.
                if (lbDbacsearch)
                {
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|250|120|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N";
                }
                else
                {
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                    FieldName = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|120|100|120";
                    DataType = "C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";
                }
                // The helper only builds the columns and is disposed at the end of the block;
                // generateCol still refers to it for Dispose.
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl);
                }
            }
            catch (Exception lcException)
            {
                MessageHelper.Show(lcException.Message);
            }
        }

        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                lbClientCheck = false;
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                // The filter is the text of the radio button clicked, such as "All", "0-9" or a
                // letter.
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lbDbacsearch)
                {
                    // The debit search restricts the server query to accounts whose code starts
                    // with "Fa" and whose fibstype is neither Cash nor Bank Accounts.
                    lcSubmainstring = "and Substr(Ldfibs.code, 1,2)='Fa' and trim(Ldfibs.fibstype)!='Cash' and trim(Ldfibs.fibstype)!='Bank Accounts' ";
                    // "All" sends an empty filter, "0-9" goes unchanged, and any other label gets
                    // "%" appended, so "A" becomes "A%".
                    if (lcFilter.Equals("All"))
                        lcFilter = string.Empty;
                    else if (!lcFilter.Equals("0-9"))
                    {
                        lcFilter = lcFilter + "%";
                    }
                    loData = ServiceFactory.CreateDayToDayClient();
                    loData.GetsearchClientCompleted += new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                    loData.GetsearchClientAsync(CurrentCompany.Firmnumber, lcFilter, "", lcSubmainstring);
                }
                else
                {
                    // The GST search filters the cached listClient locally by the start of
                    // OOWNCODE, so "A" keeps the codes beginning with "A". "All" or an empty label
                    // shows the whole list.
                    if (lcFilter.Equals("All") || string.IsNullOrEmpty(lcFilter))
                    {
                        mSearchBox.GridControl.ItemsSource = listClient;
                    }
                    else
                    {
                        List<getClientlisttable> _ltemp = new List<getClientlisttable>();
                        _ltemp = listClient.Where(p => p.OOWNCODE.StartsWith(lcFilter)).ToList();
                        mSearchBox.GridControl.ItemsSource = _ltemp;
                        _ltemp = null;
                    }
                    lcFilter = string.Empty;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception lcEx)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcEx.Message, lcEx.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // Clearing lcClientCode and lblostfocus makes mClient_getClientListCompleted put the
            // list into the search grid instead of validating a box.
            lcClientCode = string.Empty;
            lblostfocus = false;
            SearchColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            // The sender's control name is passed to getClientListAsync. The window opens at once,
            // showing its loading panel until the reply arrives.
            mClient.getClientListAsync(((MySearchEdit)sender).Name);
            Searchrecord();

        }
        private void mClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = false;
            mClient.getClientListCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            listClient = new List<getClientlisttable>();
            // On success, lcClientCode is taken from e.UserState. The list is either shown in the
            // search window or, for a lost-focus request, checked against the box through
            // checkcode.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClient))
            {
                lcClientCode = Convert.ToString(e.UserState);
                if (!lblostfocus)
                {
                    mSearchBox.ItemsSource = listClient;
                }
                else
                {
                    checkcode(lcClientCode);
                }
            }
        }

        private void checkcode(string lcClientCode)
        {
            // A control name outside the four GST boxes matches no case, and nothing is checked.
            switch (lcClientCode)
            {
                case "ctxtCGST":
                    // The box text is padded with spaces to 10 characters before an exact compare
                    // with OOWNCODE, so "AB12" matches only "AB12" followed by six spaces. No
                    // match shows a message, clears the box and refocuses it.
                    IEnumerable<getClientlisttable> getCGST = listClient.Where((x) => x.OOWNCODE.Equals(ctxtCGST.Text.ToString().PadRight(10, ' ')));
                    if (getCGST.Count() == 0)
                    {
                        MessageHelper.Show("Invalid GST code");
                        ctxtCGST.Text = "";
                        ctxtCGST.Focus();
                    }
                    break;
                case "ctxtSGST":
                    IEnumerable<getClientlisttable> getSGST = listClient.Where((x) => x.OOWNCODE.Equals(ctxtSGST.Text.ToString().PadRight(10, ' ')));
                    if (getSGST.Count() == 0)
                    {
                        MessageHelper.Show("Invalid GST code");
                        ctxtSGST.Text = "";
                        ctxtSGST.Focus();
                    }
                    break;
                case "ctxtIGST":
                    IEnumerable<getClientlisttable> getIGST = listClient.Where((x) => x.OOWNCODE.Equals(ctxtIGST.Text.ToString().PadRight(10, ' ')));
                    if (getIGST.Count() == 0)
                    {
                        MessageHelper.Show("Invalid GST code");
                        ctxtIGST.Text = "";
                        ctxtIGST.Focus();
                    }
                    break;
                case "ctxtUGST":
                    IEnumerable<getClientlisttable> getUGST = listClient.Where((x) => x.OOWNCODE.Equals(ctxtUGST.Text.ToString().PadRight(10, ' ')));
                    if (getUGST.Count() == 0)
                    {
                        MessageHelper.Show("Invalid GST code");
                        ctxtUGST.Text = "";
                        ctxtUGST.Focus();
                    }
                    break;
            }
        }

        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork == true)
                {
                    // A pick is applied only when the focused row handle is valid. The window is
                    // hidden whenever completedWork is true, even when no row was applied.
                    if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.TableView.FocusedRowHandle))
                    {
                        if (lbDbacsearch)
                        {
                            // The debit account takes the row's CCLIENTCODE, and lbDbacsearch is
                            // reset so the next search uses the GST layout.
                            getSearchData lotemp = mSearchBox.GridControl.SelectedItem as getSearchData;
                            cTxtDivDrAcc.Text = lotemp.CCLIENTCODE;
                            lbDbacsearch = false;
                        }
                        else
                        {
                            // A GST pick writes the row's OOWNCODE into the box named by
                            // lcClientCode. A row of another type, or no row, leaves every box
                            // unchanged.
                            getClientlisttable lotemp = mSearchBox.GridControl.SelectedItem as getClientlisttable;
                            if (lotemp != null)
                            {
                                switch (lcClientCode)
                                {
                                    case "ctxtCGST":
                                        ctxtCGST.Text = lotemp.OOWNCODE;
                                        break;
                                    case "ctxtSGST":
                                        ctxtSGST.Text = lotemp.OOWNCODE;
                                        break;
                                    case "ctxtIGST":
                                        ctxtIGST.Text = lotemp.OOWNCODE;
                                        break;
                                    case "ctxtUGST":
                                        ctxtUGST.Text = lotemp.OOWNCODE;
                                        break;
                                }

                            }
                        }
                    }
                    mSearchBox.Hide();
                    completedWork = false;
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        private void cTxtDivDrAcc_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // The flag must be set before Searchrecord, because Searchrecord builds the columns
            // from it. Data arrives only once a radio button is picked.
            lbDbacsearch = true;
            Searchrecord();
        }

        //For Divergene Account code validation
        private void ctxtDivDrAcc_LostFocus(object sender, RoutedEventArgs e)
        {
            // A blank box is not checked. Otherwise the typed code is looked up exactly by
            // oOwncode, with the same account filters as the search.
            if (!string.IsNullOrWhiteSpace(cTxtDivDrAcc.Text))
            {
                lbClientCheck = true;
                loData = ServiceFactory.CreateDayToDayClient();
                // Single quotes in the typed code are doubled, so the value stays inside the
                // quoted literal of the query fragment.
                lcSubmainstring = " and ldfibs.oOwncode='" + cTxtDivDrAcc.Text.Replace("'", "''") + "' and Substr(Ldfibs.code, 1,2)='Fa' and trim(Ldfibs.fibstype)!='Cash' and trim(Ldfibs.fibstype)!='Bank Accounts' ";
                // The box stays disabled until loData_GetsearchClientCompleted re-enables it, on
                // every outcome of the check.
                cTxtDivDrAcc.IsEnabled = false;
                loData.GetsearchClientCompleted += new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientAsync(CurrentCompany.Firmnumber, "", "", lcSubmainstring);
            }
        }

        private void ctxtCGST_LostFocus(object sender, RoutedEventArgs e)
        {
            // Shared lost-focus handler for the GST boxes, working from the sender's name. The
            // first non-empty exit fetches the client list, and later ones check against the
            // cached list.
            lblostfocus = true;

            if (listClient == null)
                listClient = new List<getClientlisttable>();
            if (!string.IsNullOrEmpty(((MySearchEdit)sender).Text))
            {
                if (listClient.Count == 0)
                {
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
                    mClient.getClientListAsync(((MySearchEdit)sender).Name);
                }
                else
                {
                    checkcode(((MySearchEdit)sender).Name);
                }
            }
        }
        #endregion

        #region Control Events
        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Copies the four narrations of the master entry whose CODE equals the selected item's
            // CODE.
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                mboj = new getNarrationmaster();
                mboj = _Narration.Where(x => x.CODE == (ccboNarrationcode.SelectedItem as getNarrationmaster).CODE).FirstOrDefault();
                ctxtNarrat1.Text = mboj.NARRATION1;
                ctxtNarrat2.Text = mboj.NARRATION2;
                ctxtNarrat3.Text = mboj.NARRATION3;
                ctxtNarrat4.Text = mboj.NARRATION4;
            }
        }

        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the narration popup open or closed.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (ccboNarrationcode.IsPopupOpen)
                    ccboNarrationcode.ClosePopup();
                else
                    ccboNarrationcode.ShowPopup();
            }
        }

        private void leCashbank_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the cash/bank popup open or closed.
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (leCashbank.IsPopupOpen)
                    leCashbank.ClosePopup();
                else
                    leCashbank.ShowPopup();
            }
        }

        private void leCashbank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The selected account's OOWNCODE is read by indexing the combo's source list with
            // SelectedIndex. The last cheque number is requested for that account and the PY
            // series.
            List<getClientlisttable> _ltemp = (List<getClientlisttable>)leCashbank.ItemsSource;
            if (leCashbank.SelectedIndex >= 0)
            {
                loData = ServiceFactory.CreateDayToDayClient();
                loData.getLastChqNoWithDRCRCompleted += new EventHandler<getLastChqNoWithDRCRCompletedEventArgs>(loData_getLastChqNoWithDRCRCompleted);
                loData.getLastChqNoWithDRCRAsync(_ltemp[leCashbank.SelectedIndex].OOWNCODE, ccboPaySeries.DisplayText);
            }
        }


        private void txtCheque_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // The handler is detached at the start and attached again at the end of every run.
            txtCheque.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtCheque_Validate);
            int tnCheque = 0;
            // A value that does not parse leaves tnCheque at 0. "000123" becomes 123, which is
            // then sent as "123".
            Int32.TryParse(Convert.ToString(e.Value), out tnCheque);

            // The duplicate check runs only for an edit-driven change with a non-blank value above
            // zero, and only while a cash/bank account is selected.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChange && e.Value != null && !string.IsNullOrWhiteSpace(e.Value.ToString()) && tnCheque > 0 && leCashbank.SelectedItem is getClientlisttable)
            {
                IsLoading = true;
                loWebAddonSrv = ServiceFactory.CreateAddonServiceClient();
                loWebAddonSrv.DuplicateChequeNoCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(loWebAddonSrv_DuplicateChequeNoCompleted);
                loWebAddonSrv.DuplicateChequeNoAsync((leCashbank.SelectedItem as getClientlisttable).OOWNCODE, Convert.ToString(tnCheque), " ");
            }
            txtCheque.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtCheque_Validate);
        }
        #endregion

        #region loData_getLastChqNoWithDRCRCompleted
        void loData_getLastChqNoWithDRCRCompleted(object sender, getLastChqNoWithDRCRCompletedEventArgs e)
        {
            loData.getLastChqNoWithDRCRCompleted -= new EventHandler<getLastChqNoWithDRCRCompletedEventArgs>(loData_getLastChqNoWithDRCRCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                List<getClientlisttable> _ltemp = (List<getClientlisttable>)leCashbank.ItemsSource;
                // The next cheque number is one past the last, so a last number of 1045 gives
                // "1046".
                txtCheque.Text = Convert.ToString(e.LastChqNo + 1);
            }
        }
        #endregion

        #region loWebAddonSrv_Complete
        void loWebAddonSrv_DuplicateChequeNoCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            loWebAddonSrv.DuplicateChequeNoCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(loWebAddonSrv_DuplicateChequeNoCompleted);
            IsLoading = false;
            // ErrorHandle shows any duplicate-cheque error under the "Cheque Duplication" caption
            // against txtCheque; a clean reply leaves the number as entered.
            if (DeCompressor.ErrorHandle(e.Error, "Cheque Duplication", txtCheque))
            { }
        }
        #endregion

        #region MainReportProxy_updateprintingchqdetCompleted
        void MainReportProxy_updateprintingchqdetCompleted(object sender, updateprintingchqdetCompletedEventArgs e)
        {
            MainReportProxy.updateprintingchqdetCompleted -= new EventHandler<updateprintingchqdetCompletedEventArgs>(MainReportProxy_updateprintingchqdetCompleted);
            IsLoading = false;
            lcMessage = string.Empty;
            // The selection is taken from _listjv again at reply time; with _listjv null,
            // _printchrg keeps its previous value.
            if (_listjv != null)
                _printchrg = _listjv.Where(p => p._NSEL == true).ToList();
            lcprintchrgfile = "printingcharges";
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Jvdet))
            {
                _mRptlist = new List<PayDetFundTransBankSel>();
                foreach (Printingchrgjv lcp in _printchrg)
                {
                    // The report list reuses PayDetFundTransBankSel fields as carriers.
                    // CCLIENTCODE holds the client, CACCOUNTNUMBER the print date as text and
                    // CACCEPTEDMODE the report code. Format "dd/MM/yyy" prints the year with at
                    // least three digits, so 5 March 2024 gives "05/03/2024".
                    _mRptlist.Add(new PayDetFundTransBankSel() { CCLIENTCODE = lcp.OOWNCODE, CACCOUNTNUMBER = lcp.DPRINTDATE.ToString("dd/MM/yyy"), CACCEPTEDMODE = lcp.REPORTCODE });
                }

                byte[] bytes1 = ServerSerialization.Client.Serialize(_mRptlist);
                byte[] compressedArray1 = DeCompressor.GetCompressedByteArray(bytes1);
                // This second upload goes under the fixed name "printingcharges", which the import
                // tab opened in objUploader1_FileUploadCompleted also receives.
                objUploader = new Uploader(lcprintchrgfile, compressedArray1);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader1_FileUploadCompleted);
                objUploader.StartUpload();
                // The screen is kept loading until objUploader1_FileUploadCompleted clears it.
                IsLoading = true;
            }
            else
            {
                // On failure, Refresh and the inputs are re-enabled and the service error message
                // is shown.
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
                MessageHelper.Show(e.Error.Message);
            }
        }

        void objUploader1_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader1_FileUploadCompleted);
            IsLoading = false;
            try
            {
                // Once the report list has uploaded, a PaymentImport tab opens in
                // "PrintingCharges_JV" mode, with its grid filled from the _Jvdet rows returned by
                // updateprintingchqdet.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    FenraTo.Import.PaymentImport _import = new Import.PaymentImport(null, "PrintingCharges_JV", lcprintchrgfile, null, false);
                    AddTabItem(_import, "Jv Import");
                    _import.grdPaymentImport.ItemsSource = _Jvdet;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region MainReportProxy_getprintingchrgdetCompleted

        void MainReportProxy_getprintingchrgdetCompleted(object sender, getprintingchrgdetCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                MainReportProxy.getprintingchrgdetCompleted -= new EventHandler<getprintingchrgdetCompletedEventArgs>(MainReportProxy_getprintingchrgdetCompleted);
                // The grid is cleared before the reply is read, so a failed fetch leaves it empty.
                _listjv = new List<Printingchrgjv>();
                grConjvDet.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _listjv))
                {
                    grConjvDet.ItemsSource = _listjv;
                    // Success disables Refresh and enables Excel. Ok follows lOptionEnable, so it
                    // is enabled only when the role check returned true.
                    EnableDisablebuttons(false, true, lOptionEnable);

                }
                else
                {
                    // Failure re-enables Refresh and the inputs, so the user can change the range
                    // and fetch again.
                    EnableDisablebuttons(true, false, false);
                    EnableDisableControl(true);
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
            }
        }
        #endregion

        #region MainReportProxy_jvforReversalfinCompleted
        void MainReportProxy_jvforReversalfinCompleted(object sender, jvforReversalfinCompletedEventArgs e)
        {
            MainReportProxy.jvforReversalfinCompleted -= new EventHandler<jvforReversalfinCompletedEventArgs>(MainReportProxy_jvforReversalfinCompleted);
            try
            {
                IsLoading = false;
                string tcoutputfile = string.Empty;
                List<ModNBFCControlSheetSC> _dataLoad = new List<ModNBFCControlSheetSC>();
                grConjvDet.ItemsSource = null;
                // The JV rows go to a new Journal Import tab, which is given e.tcOutputfile as
                // both its file argument and icmainfilename; Excel and Ok are re-enabled.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Jvdet))
                {
                    EnableDisablebuttons(false, true, true);
                    pymentImport = new Import.PaymentImport(null, "ImportUtil742", e.tcOutputfile, null, false);
                    pymentImport.grdPaymentImport.ItemsSource = _Jvdet;
                    pymentImport.icmainfilename = e.tcOutputfile;
                    AddTabItem(pymentImport, "Journal Import");
                }
                else
                    EnableDisablebuttons(true, false, false);
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
            }
        }
        #endregion

        #region loData_GetsearchClientCompleted
        private void loData_GetsearchClientCompleted(object sender, FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs e)
        {
            loData.GetsearchClientCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
            try
            {
                _Searchcl = new List<getSearchData>();
                mSearchBox.GridControl.ShowLoadingPanel = false;
                // One reply handler serves two callers. Without lbClientCheck it fills the search
                // window; with it, the reply validates the debit account typed in cTxtDivDrAcc.
                if (!lbClientCheck)
                {
                    mSearchBox.GridControl.ItemsSource = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Searchcl))
                    {
                        // An empty search result shows "No Data Found for Selection" and leaves
                        // the window empty.
                        if (_Searchcl.Count == 0)
                        {
                            MessageHelper.Show("No Data Found for Selection");
                            mSearchBox.ItemsSource = null;
                        }
                        else
                            mSearchBox.ItemsSource = _Searchcl;
                    }
                }
                else
                {
                    // The flag is reset first, so the next reply goes to the search window again.
                    lbClientCheck = false;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Searchcl))
                    {
                        // A match keeps the typed code. No match or a failed call shows the
                        // validation message and clears the box.
                        if (_Searchcl.Count > 0)
                        {
                        }
                        else
                        {
                            MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                            cTxtDivDrAcc.Clear();
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No details exists for selected Client Code", "Validation", cTxtDivDrAcc);
                        cTxtDivDrAcc.Clear();
                    }
                    cTxtDivDrAcc.IsEnabled = true;
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                cTxtDivDrAcc.IsEnabled = true;
            }

        }
        #endregion

        #region MainReportProxy_getPrintingChargesMasterCompleted
        void MainReportProxy_getPrintingChargesMasterCompleted(object sender, getPrintingChargesMasterCompletedEventArgs e)
        {
            IsLoading = false;
            MainReportProxy.getPrintingChargesMasterCompleted -= new EventHandler<getPrintingChargesMasterCompletedEventArgs>(MainReportProxy_getPrintingChargesMasterCompleted);
            mContainer = new List<ListContainer>();
            try
            {
                // The container is read by position: 0 series, 1 narrations, 2 cash/bank accounts
                // (read only in payment-entry mode), 3 exchanges and 4 book types.
                if (e.Error == null)
                {
                    if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                    {
                        Series = DeCompressor.Execute<List<SeriesmasterSC>>(mContainer[0].ListItem, "");
                        // Only series tagged "JV" feed ccboSeries, and the first one is
                        // preselected.
                        _Series = Series.Where(p => p.SERIESTAG == "JV").ToList();
                        ccboSeries.ItemsSource = null;
                        ccboSeries.ItemsSource = _Series;
                        ccboSeries.SelectedIndex = 0;
                        if (lcoption == "brPersonalAd2738")  //bank entries
                        {
                            _RecSeries = new List<SeriesmasterSC>();
                            // Payment entries also get the "PY" series and the cash/bank list,
                            // with the cheque box seeded from e.Lastchq.
                            _RecSeries = Series.Where(p => p.SERIESTAG == "PY").ToList();
                            ccboPaySeries.ItemsSource = null;
                            ccboPaySeries.ItemsSource = _RecSeries;
                            ccboPaySeries.SelectedIndex = 0;
                            List<getClientlisttable> _cash = DeCompressor.Execute<List<getClientlisttable>>(mContainer[2].ListItem, "");
                            leCashbank.ItemsSource = _cash;
                            txtCheque.Text = Convert.ToString(e.Lastchq);
                        }
                        _Narration = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[1].ListItem, "");
                        ccboNarrationcode.ItemsSource = _Narration;
                        ccboNarrationcode.ValueMember = "CODE";
                        ccboNarrationcode.DisplayMember = "CODE";
                        ccboNarrationcode.SelectedIndex = 0;
                        // Exchanges are shown and matched by CODE, which is also what
                        // cboExch_SelectedIndexChanged compares book types against.
                        cboExch.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[3].ListItem, "");
                        cboExch.DisplayMember = "CODE";
                        cboExch.ValueMember = "CODE";
                        cboExch.SelectedIndex = 0;
                        // For each selected exchange, cboBkpTyp gets the book types whose Code
                        // equals that exchange's CODE. _BookType then keeps the full list for
                        // later exchange changes; if setting SelectedIndex above already raised
                        // the change handler, _BookType was still null and that handler left
                        // cboBkpTyp alone.
                        for (int i = 0; i <= cboExch.SelectedItems.Count - 1; i++)
                        {
                            getExchangemaster cbcExchSelectedItem = (getExchangemaster)cboExch.SelectedItems[i];
                            List<Booktype> _Checkbk = new List<Booktype>();
                            _Checkbk.AddRange(DeCompressor.Execute<List<Booktype>>(mContainer[4].ListItem, "").Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList());
                            cboBkpTyp.ItemsSource = _Checkbk;
                            cboBkpTyp.DisplayMember = "BookType";
                            cboBkpTyp.ValueMember = "GroupCode";
                            cboBkpTyp.SelectedIndex = 0;
                            _BookType = DeCompressor.Execute<List<Booktype>>(mContainer[4].ListItem, "");
                        }
                    }
                }
                else
                {
                    // On a service error the message is shown and none of the combos are filled.
                    MessageHelper.Show(e.Error);
                    return;
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region MainReportProxy_createjvformatCompleted
        void MainReportProxy_createjvformatCompleted(object sender, createjvformatCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                MainReportProxy.createjvformatCompleted -= new EventHandler<createjvformatCompletedEventArgs>(MainReportProxy_createjvformatCompleted);
                _Jvdet = new List<ScJvImport>();
                // The JV rows open in a Journal Import tab, named from the reply's ZipName.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _Jvdet))
                {
                    pymentImport = new Import.PaymentImport(null, "ImportUtil742", e.Result.ZipName, null, false);
                    pymentImport.grdPaymentImport.ItemsSource = _Jvdet;
                    AddTabItem(pymentImport, "Journal Import");
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
            }
        }
        #endregion
        #region MainReportProxy_GetExchangeDetailsCompleted
        void MainReportProxy_GetExchangeDetailsCompleted(object sender, FenraTo.MainReportProxy.GetExchangeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            MainReportProxy.GetExchangeDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.GetExchangeDetailsCompletedEventArgs>(MainReportProxy_GetExchangeDetailsCompleted);
            if (e.Error == null)
            {
                List<getExchangemaster> _exch = null;
                // The exchange list feeds cboExchange, whose first item is preselected so that the
                // exchange code is set for the later calls.
                if (DeCompressor.Execute(e.Result, e.Error, out _exch))
                {
                    cboExchange.ItemsSource = _exch;
                    cboExchange.SelectedIndex = 0;
                }
            }
            else
                MessageHelper.Show(e.Error);
        }
        #endregion

        #region report_proxy_poaInstructionsCompleted
        void MainReportProxy_getPoaInstructionsCompleted(object sender, getPoaInstructionsCompletedEventArgs e)
        {
            IsLoading = false;
            MainReportProxy.getPoaInstructionsCompleted -= new EventHandler<getPoaInstructionsCompletedEventArgs>(MainReportProxy_getPoaInstructionsCompleted);
            List<modPoaInstructions> _dataLoad = new List<modPoaInstructions>();
            // The returned instructions replace the grid contents, bound to the block-finance
            // columns from GridColumnGenerator.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _dataLoad))
            {
                grConjvDet.ItemsSource = _dataLoad;
                // The voucher file in the reply is unzipped in memory into its .dat content, then
                // offered for download.
                MemoryStream stream1 = new MemoryStream(DeCompressor.UnZip(e.vDatFile, true, ".dat", "", false));
                StreamReader sr = new StreamReader(stream1);
                ErrorWindow.Result msgresult = MessageHelper.Show("Do you want to download voucher file?", "Message", MsgBoxBtnType.YesNo);
                if (msgresult == ErrorWindow.Result.Yes)
                {
                    SaveFileDialog saveDig = new SaveFileDialog();
                    saveDig.DefaultExt = "*.dat";
                    saveDig.Filter = "All files (*.dat)|*.dat";
                    // The suggested file name is the zip name with its backslashes removed. A file
                    // of that name in the current directory is deleted before the dialog opens.
                    saveDig.FileName = e.vDatFile.ZipName.Replace("\\", "");
                    if (File.Exists(saveDig.FileName))
                        File.Delete(saveDig.FileName);
                    if (saveDig.ShowDialog() == true)
                    {
                        // The whole .dat text is written to the file the user picked. Pressing
                        // Cancel on the success message opens the saved file through
                        // DeCompressor.UnZipFileOpen.
                        System.IO.StreamWriter stream = new System.IO.StreamWriter(saveDig.OpenFile());
                        stream.Write(sr.ReadToEnd());
                        stream.Close();
                        ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Meassge", MsgBoxBtnType.OkCancel);
                        if (result == ErrorWindow.Result.Cancel)
                            DeCompressor.UnZipFileOpen(saveDig.FileName);
                    }
                }
            }

        }
        #endregion

        #region loData_GetJvForReversalFinanceCompleted
        private void loData_GetJvForReversalFinanceCompleted(object sender, GetJvForReversalFinanceCompletedEventArgs e)
        {
            loData.GetJvForReversalFinanceCompleted -= new EventHandler<GetJvForReversalFinanceCompletedEventArgs>(loData_GetJvForReversalFinanceCompleted);
            try
            {
                IsLoading = false;
                string tcoutputfile = string.Empty;
                List<Model.DayToDay.modJvForReversalFinance> _dataLoad = new List<Model.DayToDay.modJvForReversalFinance>();
                grConjvDet.ItemsSource = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out _dataLoad))
                {

                    // Success enables Excel and Ok and shows the reversal rows, bound to the block
                    // reversal columns.
                    EnableDisablebuttons(false, true, true);
                    grConjvDet.ItemsSource = _dataLoad;
                    // The reversal .dat file is offered for download the same way as the voucher
                    // file in MainReportProxy_getPoaInstructionsCompleted.
                    MemoryStream stream1 = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".dat", "", false));
                    StreamReader sr = new StreamReader(stream1);
                    ErrorWindow.Result msgresult = MessageHelper.Show("Do you want to download JV Reversal file?", "Message", MsgBoxBtnType.YesNo);
                    if (msgresult == ErrorWindow.Result.Yes)
                    {
                        SaveFileDialog saveDig = new SaveFileDialog();
                        saveDig.DefaultExt = "*.dat";
                        saveDig.Filter = "All files (*.dat)|*.dat";
                        saveDig.FileName = e.vFileDetail.ZipName.Replace("\\", "");
                        if (File.Exists(saveDig.FileName))
                            File.Delete(saveDig.FileName);
                        if (saveDig.ShowDialog() == true)
                        {
                            System.IO.StreamWriter stream = new System.IO.StreamWriter(saveDig.OpenFile());
                            stream.Write(sr.ReadToEnd());
                            stream.Close();
                            ErrorWindow.Result result = MessageHelper.Show("Files Download successfully", "Download Completed", MsgBoxBtnType.OkCancel);
                            if (result == ErrorWindow.Result.Cancel)
                                DeCompressor.UnZipFileOpen(saveDig.FileName);
                            // An empty import tab in "ImportUtil742" mode opens only after the
                            // user has saved the file.
                            FenraTo.Import.PaymentImport _frm = new Import.PaymentImport("ImportUtil742");
                            AddTabItem(_frm, "Import Import JV Entries");
                        }
                    }
                }
                else
                    EnableDisablebuttons(true, false, false);
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
            }
        }
        #endregion

        #region loUtility_updatepaymententriesCompleted
        void loUtility_updatepaymententriesCompleted(object sender, updatepaymententriesCompletedEventArgs e)
        {
            IsLoading = false;
            loUtility.updatepaymententriesCompleted -= new EventHandler<updatepaymententriesCompletedEventArgs>(loUtility_updatepaymententriesCompleted);
            try
            {
                mContainer = new List<ListContainer>();
                _Jvdet = new List<ScJvImport>();
                List<SCPaymentImport> _Recdet = new List<SCPaymentImport>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                {
                    // The reply container holds JV rows in slot 0 and payment rows in slot 1, and
                    // each non-empty list gets its own import tab.
                    _Jvdet = DeCompressor.Execute<List<ScJvImport>>(mContainer[0].ListItem, "");
                    _Recdet = DeCompressor.Execute<List<SCPaymentImport>>(mContainer[1].ListItem, "");
                    if (_Jvdet.Count() > 0)
                    {
                        pymentImport = new Import.PaymentImport(null, "ImportUtil742", e.vFileName, null, false);
                        pymentImport.grdPaymentImport.ItemsSource = _Jvdet;
                        AddTabItem(pymentImport, "Journal Import");
                    }
                    if (_Recdet.Count > 0)
                    {
                        List<object> _Atomdetails = new List<object>();
                        pymentImport = new Import.PaymentImport(_Recdet.Cast<object>().ToList(), "ImportUtil746", e.tcRecfile, null, false);
                        // The payment import is marked tlReversepayment = true, and the payment
                        // rows are both passed to its constructor and set as its grid source.
                        pymentImport.grdPaymentImport.ItemsSource = _Recdet; pymentImport.tlReversepayment = true;
                        AddTabItem(pymentImport, "Payment Import");
                    }
                    // A cheque printout tab, for the selected cash/bank account's text, opens only
                    // when the box is ticked and payment rows came back.
                    if (chkhqprint.IsChecked == true && _Recdet.Count > 0)
                    {
                        ChequePrintout.PaymentDetails _chqprint = new ChequePrintout.PaymentDetails(0, "ReversePayment", leCashbank.Text);
                        AddTabItem(_chqprint, "Cheque Printout");
                    }
                }
            }
            catch (Exception lcException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(lcException.Message, lcException.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                EnableDisablebuttons(true, false, false);
                EnableDisableControl(true);
            }
        }
        #endregion

        #region statestampcharges
        /// <summary>
        /// This Function is used to Fetch the Statewise Stamp Charges
        /// </summary>
        void mReport_statestampchargesjvCompleted(object sender, ReportDataProxy.statestampchargesjvCompletedEventArgs e)
        {
            IsLoading = false;
            MainReportProxy.getprintingchrgdetCompleted -= new EventHandler<getprintingchrgdetCompletedEventArgs>(MainReportProxy_getprintingchrgdetCompleted);
            List<modCashSegment> _listjv = new List<modCashSegment>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listjv))
            {
                // The stamp charges and derivatives modes show the modCashSegment rows. The
                // brokerage mode shows GST payable rows from e.loGCSTdet instead.
                if ((lcoption == "brStampCharg568")||(lcoption=="Derivatives"))
                    grConjvDet.ItemsSource = _listjv;
                else if (lcoption == "brBrokerageD2655")
                {
                    List<GSTPayableSC> _GstListSc = new List<GSTPayableSC>();
                    DeCompressor.Execute(e.loGCSTdet, out _GstListSc);
                    grConjvDet.ItemsSource = _GstListSc;
                }
                // A JV import tab opens only when the reply carries an output zip with a non-empty
                // stream.
                if (e.loOutputfile != null && e.loOutputfile.ZipStream != null && e.loOutputfile.ZipStream.Length > 0)
                {
                    pymentImport = new FenraTo.Import.PaymentImport(e.loOutputfile.ZipStream, "ImportUtil742", true, (byte[])null,"","");
                    AddTabItem(pymentImport, "Jv Import");
                }
            }
        }
        #endregion

        #region getRoles complete
        void loWebAddonSrv_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            loWebAddonSrv.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);
            // On error the message is shown. Otherwise the first result value, converted to bool,
            // becomes lOptionEnable; an empty result leaves it false.
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                lOptionEnable = Convert.ToBoolean(e.Result[0]);
        }
        #endregion

        #region GetTitle & EDControls & Dispose
        /// <summary>
        /// Get Title Value
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            string tcOptionName = string.Empty;
            // Options not listed, such as block finance, Atom bank and the report modes, fall to
            // "Physical Printing Charges".
            switch (lcoption)
            {
                case "JvforRetaintion":
                    tcOptionName = "JV for Reversal Charges";
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "JV for Reversal Charges";
                    break;
                case "GeneralDed2709":
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = tcOptionName = "Block Reversal JV";
                    break;
                case "brPersonalAd2738":
                    (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = tcOptionName = "Payment Entries Movement";
                    break;
                default:
                    tcOptionName = "Physical Printing Charges";
                    break;

            }

            (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = tcOptionName;
            return tcOptionName;
        }
        /// <summary>
        /// Control Event
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                // Focus goes first to the start date, whatever the mode.
                return dtstartdate;
            }
        }
        /// <summary>
        /// Dispose the Table and Proxy Obj
        /// </summary>
        public void Dispose()
        {
            // Each proxy is aborted before its handlers are removed and the field is nulled, so a
            // pending reply cannot reach this screen.
            if (MainReportProxy != null)
            {
                MainReportProxy.Abort();
                MainReportProxy.getPrintingChargesMasterCompleted -= new EventHandler<getPrintingChargesMasterCompletedEventArgs>(MainReportProxy_getPrintingChargesMasterCompleted);
                MainReportProxy.GetExchangeDetailsCompleted -= new EventHandler<FenraTo.MainReportProxy.GetExchangeDetailsCompletedEventArgs>(MainReportProxy_GetExchangeDetailsCompleted);
                MainReportProxy.createjvformatCompleted -= new EventHandler<createjvformatCompletedEventArgs>(MainReportProxy_createjvformatCompleted);
                MainReportProxy.getprintingchrgdetCompleted -= new EventHandler<getprintingchrgdetCompletedEventArgs>(MainReportProxy_getprintingchrgdetCompleted);
                MainReportProxy.jvforReversalfinCompleted -= new EventHandler<jvforReversalfinCompletedEventArgs>(MainReportProxy_jvforReversalfinCompleted);
                MainReportProxy.getPoaInstructionsCompleted -= new EventHandler<getPoaInstructionsCompletedEventArgs>(MainReportProxy_getPoaInstructionsCompleted);
                MainReportProxy.updateprintingchqdetCompleted -= new EventHandler<updateprintingchqdetCompletedEventArgs>(MainReportProxy_updateprintingchqdetCompleted);
                MainReportProxy = null;
            }
            if (loData != null)
            {
                loData.Abort();
                loData.GetJvForReversalFinanceCompleted -= new EventHandler<GetJvForReversalFinanceCompletedEventArgs>(loData_GetJvForReversalFinanceCompleted);
                loData.GetsearchClientCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.GetsearchClientCompleted -= new EventHandler<FenraTo.DayToDayProxy.GetsearchClientCompletedEventArgs>(loData_GetsearchClientCompleted);
                loData.getLastChqNoWithDRCRCompleted -= new EventHandler<getLastChqNoWithDRCRCompletedEventArgs>(loData_getLastChqNoWithDRCRCompleted);
                loData = null;
            }
            if (mReport != null)
            {
                mReport.statestampchargesjvCompleted -= new EventHandler<ReportDataProxy.statestampchargesjvCompletedEventArgs>(mReport_statestampchargesjvCompleted);
                mReport = null;
            }
            if (loWebAddonSrv != null)
            {
                loWebAddonSrv.Abort();
                loWebAddonSrv.DuplicateChequeNoCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(loWebAddonSrv_DuplicateChequeNoCompleted);
                loWebAddonSrv.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(loWebAddonSrv_GetRolesDetailsCompleted);
                loWebAddonSrv = null;
            }
            if (loUtility != null)
            {
                loUtility.updatepaymententriesCompleted -= new EventHandler<updatepaymententriesCompletedEventArgs>(loUtility_updatepaymententriesCompleted);
                loUtility = null;
            }
            if (mClient != null)
            {
                mClient.getClientListCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
                mClient = null;
            }
            cTxtDivDrAcc.SearchClicked -= new EventHandler<SimpleSearchEditArgs>(cTxtDivDrAcc_SearchClicked);
            cTxtDivDrAcc.LostFocus -= new RoutedEventHandler(ctxtDivDrAcc_LostFocus);
            ccboNarrationcode.SelectedIndexChanged -= new RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ccboNarrationcode.KeyDown -= new KeyEventHandler(ccboNarrationcode_KeyDown);
            leCashbank.KeyDown -= new KeyEventHandler(leCashbank_KeyDown);
            leCashbank.SelectedIndexChanged -= new RoutedEventHandler(leCashbank_SelectedIndexChanged);

            txtCheque.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtCheque_Validate);
            cboExch.SelectedIndexChanged -= new RoutedEventHandler(cboExch_SelectedIndexChanged);
            ctxtCGST.LostFocus -= new RoutedEventHandler(ctxtCGST_LostFocus);
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.Dispose();
            }
            objUploader = null;
            pymentImport = null;
            mboj = null;
            #region mSearchbox
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            mSearchBox = null;
            #endregion
            #region generation
            if (generateCol != null)
            {
                generateCol.GridControl.Columns.Clear();
                generateCol.GridControl.ItemsSource = null;
                generateCol.DataContext = null;
            }
            generateCol = null;
            #endregion
            #region _Narration
            // Clear() empties each list object itself. Since the constructors stored the caller's
            // lists for retention, Atom bank and block finance, those lists are emptied for the
            // caller too.
            if (_Narration != null)
                _Narration.Clear();
            _Narration = null;
            #endregion
            #region Series
            if (Series != null)
                Series.Clear();
            Series = null;
            #endregion
            #region LDDetails
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            #endregion
            #region _listjv
            if (_listjv != null)
                _listjv.Clear();
            _listjv = null;
            #endregion
            #region _Jvdet
            if (_Jvdet != null)
                _Jvdet.Clear();
            _Jvdet = null;
            #endregion
            #region _Receipt
            if (_Receipt != null)
                _Receipt.Clear();
            _Receipt = null;
            #endregion
            #region _Series
            if (_Series != null)
                _Series.Clear();
            _Series = null;
            #endregion
            #region _RecSeries
            if (_RecSeries != null)
                _RecSeries.Clear();
            _RecSeries = null;
            #endregion
            #region mTemp
            if (mTemp != null)
                mTemp.Clear();
            mTemp = null;
            #endregion
            #region _printchrg
            if (_printchrg != null)
                _printchrg.Clear();
            _printchrg = null;
            #endregion
            #region _mRptlist
            if (_mRptlist != null)
                _mRptlist.Clear();
            _mRptlist = null;
            #endregion
            #region _Searchcl
            if (_Searchcl != null)
                _Searchcl.Clear();
            _Searchcl = null;
            #endregion
            #region mContainer
            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            #endregion
            #region _jvforretain
            if (_jvforretain != null)
                _jvforretain.Clear();
            _jvforretain = null;
            #endregion
            #region _jvForBlockFinance
            if (_jvForBlockFinance != null)
                _jvForBlockFinance.Clear();
            _jvForBlockFinance = null;
            #endregion
            #region SelCri
            if (SelCri != null)
                SelCri.Clear();
            SelCri = null;
            #endregion
            #region  _BookType
            if (_BookType != null)
            {
                _BookType.Clear();
                _BookType = null;
            }
            #endregion
            #region listClient
            if (listClient != null)
            {
                listClient.Clear();
                listClient = null;
            }
            #endregion
            // Every string field is set to null, the public ones included.
            lcoption = lcExchange = lcExchOperation = lcSubmainstring = lcClientCode = lcFilter = lcMessage = lcBranchcode = tcXmlfile = lcprintchrgfile = tcxmlfilename = tcFilepath = tcJvseriescode = tcDebitac = FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = tcNarration1 = tcNarration2 = tcNarration3 = tcNarration4 = strZone = strBranch = strRegion = lcPaymentxmlfile = null;
            #region Controls
            // The layout groups and items are emptied and their fields nulled. Any code reaching
            // these controls after Dispose would meet null references.
            lygDate.Children.Clear();
            lygDate.Header = null;
            lygDate = null;
            lyitmstartdate.Label = null;
            lyitmstartdate.Content = null;
            lyitmstartdate = null;
            lyitmenddate.Label = null;
            lyitmenddate.Content = null;
            lyitmenddate = null;
            dtstartdate = null;
            dtenddate = null;
            lygJVNumber.Children.Clear();
            lygJVNumber.Header = null;
            lygJVNumber = null;
            txtStartJVNo.Text = null;
            txtStartJVNo.Mask = null;
            txtStartJVNo.EditValue = null;
            txtStartJVNo = null;
            txtEndJVNo.Text = null;
            txtEndJVNo.Mask = null;
            txtEndJVNo.EditValue = null;
            txtEndJVNo = null;
            SeriesJV.Label = null;
            SeriesJV.Content = null;
            SeriesJV = null;
            if (ccboSeries != null && ccboSeries.GetGridControl() != null)
            {
                ccboSeries.ItemsSource = null;
                ccboSeries.PopupContentTemplate = null;
                ccboSeries.DisplayMember = null;
                ccboSeries.ValueMember = null;
                ccboSeries.GetGridControl().Columns.Clear();
            }
            ccboSeries = null;
            lytItmJvDate.Label = null;
            lytItmJvDate.Content = null;
            lytItmJvDate = null;
            dtJVdate = null;
            lytDivDrAcc.Children.Clear();
            lytDivDrAcc.Header = null;
            lytDivDrAcc = null;
            layoutItem1.Label = null;
            layoutItem1.Content = null;
            layoutItem1 = null;
            cTxtDivDrAcc.Text = null;
            cTxtDivDrAcc.Mask = null;
            cTxtDivDrAcc.EditValue = null;
            cTxtDivDrAcc = null;
            layoutItem2.Label = null;
            layoutItem2.Content = null;
            layoutItem2 = null;
            if (cboSelectionCriteria != null)
            {
                cboSelectionCriteria.DataContext = null;
                cboSelectionCriteria.ItemsSource = null;
                cboSelectionCriteria.DisplayMember = null;
                cboSelectionCriteria.ValueMember = null;
            }
            cboSelectionCriteria = null;
            lblNarrationjv.Label = null;
            lblNarrationjv.Content = null;
            lblNarrationjv = null;
            if (ccboNarrationcode != null && ccboNarrationcode.GetGridControl() != null)
            {
                ccboNarrationcode.ItemsSource = null;
                ccboNarrationcode.PopupContentTemplate = null;
                ccboNarrationcode.DisplayMember = null;
                ccboNarrationcode.ValueMember = null;
                ccboNarrationcode.GetGridControl().Columns.Clear();
            }
            ccboNarrationcode = null;
            layNarration.Children.Clear();
            layNarration.Header = null;
            layNarration = null;
            lblNarration1jv.Label = null;
            lblNarration1jv.Content = null;
            lblNarration1jv = null;
            ctxtNarrat1.Text = null;
            ctxtNarrat1.Mask = null;
            ctxtNarrat1.EditValue = null;
            ctxtNarrat1 = null;
            lblNarration2jv.Label = null;
            lblNarration2jv.Content = null;
            lblNarration2jv = null;
            ctxtNarrat2.Text = null;
            ctxtNarrat2.Mask = null;
            ctxtNarrat2.EditValue = null;
            ctxtNarrat2 = null;
            lblNarration3jv.Label = null;
            lblNarration3jv.Content = null;
            lblNarration3jv = null;
            ctxtNarrat3.Text = null;
            ctxtNarrat3.Mask = null;
            ctxtNarrat3.EditValue = null;
            ctxtNarrat3 = null;
            lblNarration4jv.Label = null;
            lblNarration4jv.Content = null;
            lblNarration4jv = null;
            ctxtNarrat4.Text = null;
            ctxtNarrat4.Mask = null;
            ctxtNarrat4.EditValue = null;
            ctxtNarrat4 = null;
            lygrpPayment.Children.Clear();
            lygrpPayment.Header = null;
            lygrpPayment = null;
            lytGrpPayment.Children.Clear();
            lytGrpPayment.Header = null;
            lytGrpPayment = null;
            SeriesPayment.Label = null;
            SeriesPayment.Content = null;
            SeriesPayment = null;
            if (ccboPaySeries != null && ccboPaySeries.GetGridControl() != null)
            {
                ccboPaySeries.ItemsSource = null;
                ccboPaySeries.PopupContentTemplate = null;
                ccboPaySeries.DisplayMember = null;
                ccboPaySeries.ValueMember = null;
                ccboPaySeries.GetGridControl().Columns.Clear();
            }
            ccboPaySeries = null;
            letItmCashbank.Label = null;
            letItmCashbank.Content = null;
            letItmCashbank = null;
            if (leCashbank != null && leCashbank.GetGridControl() != null)
            {
                leCashbank.ItemsSource = null;
                leCashbank.PopupContentTemplate = null;
                leCashbank.DisplayMember = null;
                leCashbank.ValueMember = null;
                leCashbank.GetGridControl().Columns.Clear();
            }
            leCashbank = null;
            lytGrpchq.Children.Clear();
            lytGrpchq.Header = null;
            lytGrpchq = null;
            lytchq.Label = null;
            lytchq.Content = null;
            lytchq = null;
            txtCheque.Text = null;
            txtCheque.Mask = null;
            txtCheque.EditValue = null;
            txtCheque = null;
            lytchqprint.Label = null;
            lytchqprint.Content = null;
            lytchqprint = null;
            chkhqprint = null;
            lyammount.Label = null;
            lyammount.Content = null;
            lyammount = null;
            ctxtammount.Text = null;
            ctxtammount.Mask = null;
            ctxtammount.EditValue = null;
            ctxtammount = null;
            lytItmExch.Label = null;
            lytItmExch.Content = null;
            lytItmExch = null;
            if (cboExchange != null)
            {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;
            lycrud.Label = null;
            lycrud.Content = null;
            lycrud = null;
            navCrud = null;
            if (grConjvDet != null)
            {
                // The grid's column fields, summaries, source and columns are released before the
                // grid and its view are nulled.
                Select.HeaderTemplate = null;
                Select = null;
                colPrintDate.HeaderTemplate = null;
                colPrintDate = null;
                colClientCode = null;
                colReportName = null;
                colNoCopies = null;
                colJvAmount = null;
                colJvNumber = null;
                grConjvDet.DataContext = null;
                grConjvDet.TotalSummary.Clear();
                grConjvDet.GroupSummary.Clear();
                grConjvDet.ItemsSource = null;
                grConjvDet.Columns.Clear();
            }
            grVwjvDet = null;
            grConjvDet = null;
            // The root layout is emptied last, after every child control field has been released.
            LayoutRoot.DataContext = null;
            LayoutRoot.Children.Clear();
            LayoutRoot = null;
            #endregion
        }
        #endregion
    }
}
