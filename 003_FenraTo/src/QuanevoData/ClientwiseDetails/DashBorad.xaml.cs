/*
 * Builds a per-client dashboard control whose fields hold the tab signals, screens and filter
 * parameters for views such as client information, financial statements, holdings, risk,
 * brokerage, margin and the NSDL and CDSL depository sections. The constructor runs its setup in a
 * fixed order: load the layout, set the option name, fill settings, read the application-wide
 * software-usage string to switch NSDL, CDSL and CCM on or hide their layout groups, then assign
 * option values, bind shortcuts and hook the Loaded event. Client code, client name and
 * transaction date are read fresh from the selected client or the date picker on every access. All
 * tab-signal and screen fields start as null, while most parameter objects are created with the
 * control.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using AppControls;
using Model;
using FenraTo.Rakshak;
using FenraTo.QueryDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.QuanevoData.ClientwiseDetails.DashBoard;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class DashBorad : BaseControl, IBaseControl
    {
        #region Controls
        #endregion

        /// <summary>
        /// Written only by the ClientCode getter, so it holds whatever code was read last.
        /// </summary>
        private string _ClientCode;
        public string FileExt = string.Empty;
        public string OptionSelect = string.Empty;
        private string OptionType = string.Empty;

        private int tnMarkethistory = 0;
        private string lcClientCode = string.Empty;

        public DashBorad()
        {
            InitializeComponent();
            // Set before FillSetting and AssignOptionValue are called in this constructor.
            _OptionName = "brCglobal2775";
            FillSetting("");
            #region Software check
            // The software-usage string is read as single-character flags at positions 0, 2 and 4.
            // For example, "Y,N,Y" turns NSDL and CCM on and collapses lytGrp11 for CDSL. Position
            // 0 needs no length check, because a string that is not null or whitespace has at
            // least one character. A null or blank string collapses both lytGrp22 and lytGrp11 and
            // leaves all three flags false.
            if (!string.IsNullOrWhiteSpace(((App)Application.Current).IsSoftwaresUsed) && ((App)Application.Current).IsSoftwaresUsed.Substring(0, 1) == "Y") IsEnableNSDL = true; else lytGrp22.Visibility = Visibility.Collapsed;
            // The Length >= 3 guard keeps Substring(2, 1) in range; a shorter string counts as
            // CDSL off and collapses lytGrp11.
            if (!string.IsNullOrWhiteSpace(((App)Application.Current).IsSoftwaresUsed) && ((App)Application.Current).IsSoftwaresUsed.Length >= 3 && ((App)Application.Current).IsSoftwaresUsed.Substring(2, 1) == "Y") IsEnableCDSL = true; else lytGrp11.Visibility = Visibility.Collapsed;
            // Unlike NSDL and CDSL, there is no else branch, so no layout group is hidden when CCM
            // is off.
            if (!string.IsNullOrWhiteSpace(((App)Application.Current).IsSoftwaresUsed) && ((App)Application.Current).IsSoftwaresUsed.Length >= 5 && ((App)Application.Current).IsSoftwaresUsed.Substring(4, 1) == "Y") IsEnableCCM = true;
            #endregion
            AssignOptionValue();
            ShortCutBind();
            // The Loaded handler is attached last, after the NSDL, CDSL and CCM flags have been
            // settled.
            this.Loaded += new RoutedEventHandler(DashBorad_Loaded);
        }

        private System.Collections.Generic.List<Model.tblld> _DashBoardParam = new System.Collections.Generic.List<Model.tblld>();

        private System.Collections.Generic.List<Model.getClientlisttable> _ClientList = new System.Collections.Generic.List<Model.getClientlisttable>();

        #region Properties
        public string ClientCode
        {
            get
            {
                // Each read calls GetSelectedClient again, so the value follows the current
                // selection. There is no setter, and the backing field only caches the last
                // result.
                _ClientCode = GetSelectedClient().OOWNCODE;
                return _ClientCode;
            }
        }

        public string ClientName
        {
            get
            {
                // Like ClientCode, this re-reads the selected client on every access instead of
                // using _ClientName.
                _ClientName = GetSelectedClient().FIBSACCT;
                return _ClientName;
            }
        }
        private string _ClientName;

        public System.DateTime tdTransactiondate
        {
            get
            {
                // Reads the date picker on each access, so callers get the date currently shown
                // rather than a stored one.
                _tdTransactiondate = dtpTrnDt.DateTime;
                return _tdTransactiondate;
            }
        }
        /// <summary>
        /// new DateTime() is DateTime.MinValue, the value this field holds until something assigns
        /// it.
        /// </summary>
        private DateTime ldCDSLClosingDate = new DateTime();
        private System.DateTime _tdTransactiondate;
        private System.Collections.Generic.List<Model.ComboBoxData> _DashBoardFormCollection = new System.Collections.Generic.List<Model.ComboBoxData>();
        #endregion

        /// <summary>
        /// Null rather than an empty list, so code reading it must allow for null until it is
        /// assigned.
        /// </summary>
        private System.Collections.Generic.List<Model.Booktype> _BookType = null;

        #region Declaration
        private string _OptionName = string.Empty;

        FenraTo.QueryDataProxy.QuanevoDataServiceClient _QuanevoProxy = null;
        private ReportProgressServiceClient _loreport = null;

        private benoperation _benoperation = new benoperation();
        private QuanevoDataServiceClient loWebSrv = null;

        private System.Collections.Generic.List<GetMarRiskMonitor> SelCri2 = null;

        /// <summary>
        /// One signal field per dashboard tab; every one of them is null when the control is
        /// constructed.
        /// </summary>
        private MyTabSignal _Tab_Selection_Criteria = null;
        private MyTabSignal _Tab_Client_Information = null;
        private MyTabSignal _Tab_Financial_Statement = null;
        private MyTabSignal _Tab_Ultimate_Delivery = null;
        private MyTabSignal _Tab_Beneficiary_Holding = null;
        private MyTabSignal _Tab_Brokerage_Details = null;
        private MyTabSignal _Tab_Risk_Details = null;
        private MyTabSignal _Tab_Global_Report_Cash = null;
        private MyTabSignal _Tab_Global_Report_Derivative = null;
        private MyTabSignal _Tab_Images = null;
        private MyTabSignal _Tab_Notes = null;
        private MyTabSignal _Tab_Margin_Details = null;
        private MyTabSignal _Tab_SEBI_MTF_Position = null;
        private MyTabSignal _Tab_MISC = null;
        private MyTabSignal _Tab_Cash_Derivatives_Finance_Portfolio = null;
        private MyTabSignal _Tab_NSDL_Holding = null;
        private MyTabSignal _Tab_NSDL_Transaction = null;
        private MyTabSignal _Tab_NSDL_Instruction = null;
        private MyTabSignal _Tab_NSDL_Ledger = null;
        private MyTabSignal _Tab_NSDL_ClientInfo = null;
        private MyTabSignal _Tab_CDSL_Holding = null;
        private MyTabSignal _Tab_CDSL_Transaction = null;
        private MyTabSignal _Tab_CDSL_Instruction = null;
        private MyTabSignal _Tab_CDSL_Financial = null;
        private MyTabSignal _Tab_CDSL_ClientInfo = null;
        private MyTabSignal _Tab_Ageing_CheqPay = null;
        private MyTabSignal _Tab_NBFC_Funding = null;
        private MyTabSignal _Tab_Live_Rakshak = null;
        private MyTabSignal _Tab_CCM_ClInfo = null;
        private MyTabSignal _Tab_Dig_Cont = null;
        private MyTabSignal _Tab_Today_Trd = null;

        /// <summary>
        /// The screen fields below all start as null; none is created in the constructor.
        /// </summary>
        private DashBoardMISC _MiscDetails = null;
        private FenraTo.MainReports.FinanceScreen _FinanceScreen = null;
        private DashBoard.ClientInformation _ClientInfo = null;
        /// <summary>
        /// Has the same type as _ClientInfo but is a separate field, so the CCM client view keeps
        /// its own instance.
        /// </summary>
        private DashBoard.ClientInformation _CCMClientInfo = null;
        private UltimateDeliveryStatus _UltimateDeliveryStatus = null;

        private GlobalReports.NetPosition.CashSegCumulative _CashSegCumulative = null;
        /// <summary>
        /// Shares the CashSegCumulative type with _CashSegCumulative and is used as a separate
        /// instance for the derivative side.
        /// </summary>
        private GlobalReports.NetPosition.CashSegCumulative _DerivSegCumulative = null;
        private GlobalReports.CashDerFinPortfolio _CashDerFinPortfolio = null;
        private DrCrAgeing _DrCrAgeing = null;
        private NBFCFund _NBFCFund = null;
        private DashDigitalContract _DashDigitalContract = null;
        private TransactionsScreen _TransactionsScreen = null;
        private ClientSnapShot _ClientSnapShot = null;
        private SEBIMtfReport _SEBIMtfRpt = null;
        private BrokerageDashBoard _BrokerageDet = null;
        private DashBoardImages _DashBoardImages = null;
        private DashBoardNotes _DashBoardNotes = null;
        /// <summary>
        /// Nine fields share the DashBoardScreen type, one each for the NSDL, CDSL and margin
        /// views.
        /// </summary>
        private DashBoardScreen _NSDLHolding = null;
        private DashBoardScreen _NSDLTransaction = null;
        private DashBoardScreen _NSDLInstruction = null;
        private DashBoardScreen _NSDLLedger = null;
        private DashBoardScreen _Margindetails = null;
        private DashBoardScreen _CDSLHolding = null;
        private DashBoardScreen _CDSLTransaction = null;
        private DashBoardScreen _CDSLInstruction = null;
        private DashBoardScreen _CDSLLedger = null;

        #region Param
        /// <summary>
        /// These parameter objects are created when the control is built, so unlike the screens
        /// they are never null at first use.
        /// </summary>
        private modDashBoardDPParam _NSDLCommonParam = new modDashBoardDPParam();
        private modDashBoardDPParam _CDSLCommonParam = new modDashBoardDPParam();
        private modDashBoardDPParam _NSDLHoldingParam = new modDashBoardDPParam();
        private modDashBoardDPParam _NSDLTransactionParam = new modDashBoardDPParam();
        private modDashBoardDPParam _NSDLLedgerParam = new modDashBoardDPParam();
        private modDashBoardDPParam _NSDLInstructionParam = new modDashBoardDPParam();
        private modDashBoardDPParam _NSDLClientInfoParam = new modDashBoardDPParam();
        private DashBoardClientInfo _NSDLClientInfo = null;

        private modDashBoardDPParam _CDSLHoldingParam = new modDashBoardDPParam();
        private modDashBoardDPParam _CDSLTransactionParam = new modDashBoardDPParam();
        private modDashBoardDPParam _CDSLLedgerParam = new modDashBoardDPParam();
        /// <summary>
        /// Has no access modifier, so it is private; it is created eagerly like the parameter
        /// objects around it.
        /// </summary>
        NotionalPrfLossFilterCriteria objTodayTrd = new NotionalPrfLossFilterCriteria();
        private modDashBoardDPParam _CDSLInstructionParam = new modDashBoardDPParam();
        private modDashBoardDPParam _CDSLClientInfoParam = new modDashBoardDPParam();
        /// <summary>
        /// Starts as null, unlike the neighbouring DP parameter objects.
        /// </summary>
        moddashBoardmarginparam _Marginparam = null;
        private DashBoardClientInfo _CDSLClientInfo = null;
        #endregion

        private NotionalProfitLossDerScreen _BeneficiaryHolding = null;
        private NotionalPrfLossFilterCriteria _BeneficiaryHoldingDataContext = null;

        private MarRiskMonitordashboard _MarRiskMonitordashboard = null;
        private System.Collections.Generic.List<GetMarRiskMonitor> SelCri = new System.Collections.Generic.List<GetMarRiskMonitor>();

        #region Finance screen
        public FinanceFilterCriteria _FinancialDataContext = null;
        public FinancialGridFilter _FinancialGridContext = null;
        #endregion
        protected internal UltimateStatusDeliveryCriteria _UltimateDeliveryDataContext = null;

        private DevExpress.Xpf.Editors.CheckEdit nchkEntireExchange = null;
        private DevExpress.Xpf.Editors.CheckEdit nchkAccruedInterest = null;

        /// <summary>
        /// These flags default to false, and in the code here only the constructor sets them, to
        /// true.
        /// </summary>
        bool IsEnableNSDL = false;
        bool IsEnableCDSL = false;
        bool IsEnableCCM = false; //to indicate CCM selection
        System.Collections.Generic.List<Model.tblDates> loDates = null;
        /// <summary>
        /// Captures the date and time of construction, time of day included, until it is
        /// reassigned.
        /// </summary>
        private DateTime NSDLHoldingDate = DateTime.Now;
        private DateTime CDSLHoldingDate = DateTime.Now;

        private BillPrintOption usrBillPrintOption = null;
        private AppControls.BaseDXWindow dxWindow = null;

        private Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();

        /// <summary>
        /// Starts as an empty list, so it can be enumerated before anything is added.
        /// </summary>
        private System.Collections.Generic.List<Model.modReportBase> lstDPDetails = new System.Collections.Generic.List<modReportBase>();
        #endregion
    }
}
