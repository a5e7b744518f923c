/*
 * Holds the per-instance state of the TransactionBook report control and defines its two
 * constructors. The state covers service proxy clients, lookup and result lists for the many
 * report options, dialog and editor-setting objects, and a large set of string, number and flag
 * fields. The first constructor takes an option code and a page-load flag. It builds the UI, then
 * uses the code to choose between two initialisation routines and to adjust grid event wiring. The
 * second constructor takes a date range and a verification name, maps the name to an option code,
 * tab header and flag, fills the date editors, then initialises and refreshes at once. Both
 * constructors run InitializeComponent before HideNorRequired, so the generated controls exist
 * before anything touches them.
 */
using System;
using System.Windows;
using System.Windows.Controls;

using AppControls;
using Microsoft.Win32;
using System.ServiceModel;

using System.Security.Cryptography;

using System.Collections.Generic;

using System.Runtime.Serialization.Json;

using DevExpress.Xpf.Grid;

using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Core.Commands;
using System.Windows.Threading;

using ProtoBuf;

using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using Model;
using DevExpress.Office.Utils;
using System.Windows.Markup;
using System.Drawing.Printing;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.DocumentViewer;


namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        string lcXmlFileName = string.Empty;
        List<getotpnonconfirmationsqoff> _listotpnonconfirmationsqoff = null;
        List<getpledgepickupvalue> _listgetpledgepickupvalue = null;

        List<SMSSEND> _lcSortedList = null;
        LDSendSMS gcSMS = null;


        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        #region "Datasources For Lookups"

        List<tblld> loPledgeType = null;
        List<tblld> loRecordType = null;
        #endregion


        LDSearchWindow mClientSearch = null;

        /// <summary>
        /// Each proxy client field here starts as null and must be assigned before any call goes
        /// through it.
        /// </summary>
        MainReportProxy.MainReportsServiceClient mClient = null;
        MainReportProxy.MainReportsServiceClient mClient1 = null;
        MISReportProxy.MISReportsServiceClient mMISReport = null;
        DayToDayProxy.DayToDayServiceClient _DayToDay = null;
        ReportDataProxy.MyServiceClient mWindowRep = null;
        /// <summary>
        /// Field initialisers run before either constructor body. This cast therefore runs once per
        /// instance and throws if Application.Current is not an App.
        /// </summary>
        App app = (App)Application.Current;

        AddonProxy.AddonServiceClient _AddonProxy = null;
        MasterProxy.MasterServiceClient mMastProxy = null;

        int AddEditBtn = 0;

        /// <summary>
        /// A separate SearchBox is created for every control instance, as is the second one in
        /// mGridGenrater.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();

        List<ListContainer> mListContainer = null;


        List<GetClientScripName> loClientScripName = null;

        List<getPledgeRegisterSC> _lstPledgeReg = null;
        List<ModPeakMarginSC> _LstPeakMargin = null;


        List<getSebiMTFOtp> _LstSebiMTFOtp = null;

        FenraTo.Import.PaymentImport pymentImport = null;
        /// <summary>
        /// Both this and dttrstor capture the date when the control is constructed, not when a
        /// report is run, so a control left open past midnight keeps the earlier date.
        /// </summary>
        DateTime tdTranDt = DateTime.Today;

        BillPrintOption usrPrintOption = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        DateTime dttrstor = DateTime.Today;

        Uploader objUploader = null;
        Uploader UploadVar = null;
        UploadControl UploadContVar = new UploadControl();
        benoperation _benoperation = new benoperation();
        ComboBoxEditSettings StatusCombo = new ComboBoxEditSettings();
        BaseDXWindow dxBillPrint = null;
        /// <summary>
        /// One OpenFileDialog is created per instance and kept in this field, so any settings
        /// applied to it carry over between uses.
        /// </summary>
        OpenFileDialog objDialog = new OpenFileDialog();

        SearchBox mGridGenrater = new SearchBox();
        List<GridControl> gridControl = null;
        List<string> ListsheetNames = new List<string>();

        Control ContrlFoc = null;

        string OptionType = string.Empty;
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty, _Title = string.Empty;
        string lcExcelName = string.Empty, lcExcelSheetName = string.Empty;
        string TraTyp = string.Empty;
        string strInnerQuery = string.Empty;
        string lcipofile = string.Empty;
        int i = 1;
        string _CashString=string.Empty;
        string _FoString=string.Empty;

        /// <summary>
        /// These two filters are public and start empty, so code outside the class can set them
        /// before a load runs.
        /// </summary>
        public string tcClientFilter = string.Empty, tcScripFilter = string.Empty;
        string tcFileName = string.Empty;


        DownloadEngine DownloadEngine = new DownloadEngine();

        SaveFileDialog fileDialog = null;

        string exch = string.Empty;

        string tcDp29file = string.Empty;


        string _Option = string.Empty;
        string _SelectedString = string.Empty;
        string mFileName = string.Empty;

        TextEditSettings txtDouble = new TextEditSettings();
        TextEditSettings txtSale1 = new TextEditSettings();

        string FileName = string.Empty;

        int tnTokenfrom = 0;
        int tnTokento = 0;
        int lnCopies = 0;
        int tnZeroBrokerage = 0;

        /// <summary>
        /// Holds the flag passed to the first constructor. The second constructor never sets it, so
        /// it stays false there.
        /// </summary>
        bool PageLoad = false;
        bool IsZoomClick = false;

        string tcXmlFile = string.Empty;
        bool refcall = false;
        bool tabkey = false;
        bool lSampleFileClk = false;

        #region static variable for Prev version grid (down below row pref back ground colour variable)
        string tcScripcode = string.Empty;
        bool BillGenSttVer = false;
        bool BillGenStampVer = false;
        bool BillGenClientVer = false;
        #endregion

        bool ZoomFlag = false;


        string tcXMLFileName = string.Empty, tcExportFileName = string.Empty;
        bool lOptionEnable = false;
        DevExpress.Xpf.Editors.CheckEdit nchkEntireExchange = null, nchkEntireFirmnumber = null;
        /// <summary>
        /// This flag starts true, unlike the other flags declared here, which all start false.
        /// </summary>
        bool lbchkEntireFirmnumber = true;

        QueryDataProxy.QuanevoDataServiceClient objService = null;
        byte[] loExportFile = null;

        SystemSupportProxy.SystemSupportServiceClient SysSupportSrv = null;

        ModBreakupParamSC obj = new ModBreakupParamSC();

        /// <summary>
        /// Both settlement lists are public and start empty rather than null.
        /// </summary>
        public List<getSettlementMaster> _listSettlementEntity = new List<getSettlementMaster>();
        public List<getSettlementMaster> _listSettlementEntity22 = new List<getSettlementMaster>();

        List<CashEquivalentBalance> _CashEquBal = new List<CashEquivalentBalance>();

        /// <summary>
        /// The result lists from here down to _ModSebliFinanceReport start as empty lists, so they
        /// can be enumerated before any data is loaded. The null-initialised ones that follow need
        /// a null check until they are assigned.
        /// </summary>
        private List<getTransactionBookSC> _TransactionBook = new List<getTransactionBookSC>();
        List<DematSharesSC> _DematRe = new List<DematSharesSC>();
        private List<POAToNBFCSC> _POA2NBFC = new List<POAToNBFCSC>();
        List<POAToNBFCSC> _Notional = new List<POAToNBFCSC>();
        private List<DematRequestSC> _DematReq = new List<DematRequestSC>();
        private List<getClientBrokerage> _BrokerageDetails = new List<getClientBrokerage>();
        private List<GetTransactionType> Ecode = new List<GetTransactionType>();
        private List<tblYear> EStatus = new List<tblYear>();
        private List<GetTransactionType> Status = new List<GetTransactionType>();
        private List<getClientlisttable> _InstClient = new List<getClientlisttable>();
        /// <summary>
        /// The brokerage multi-grid form is built eagerly with the caption "Brokerage" for every
        /// instance, whichever option the control is opened with.
        /// </summary>
        private TransaBrokMultiGrid MultiGridBrokForm = new TransaBrokMultiGrid("Brokerage");
        private List<ModBasketSC> _Basket = new List<ModBasketSC>();
        private List<SCAntiMoneyLaundering> _AntiMoney = new List<SCAntiMoneyLaundering>();
        private List<modCMSBank> _CircularDtls = new List<modCMSBank>();
        private List<ModMarginMoneySC> _MarginMoney = new List<ModMarginMoneySC>();
        private List<ModSebiFlushOut> _SebiFlushOut = new List<ModSebiFlushOut>();
        private List<ModSebiFlushClient> _SebiFlushClient = new List<ModSebiFlushClient>();
        private List<ModSebiFlushClientStock> _SebiFlushClientStock = new List<ModSebiFlushClientStock>();
        private List<ModSebliFinanceReport> _ModSebliFinanceReport = new List<ModSebliFinanceReport>();
        List<ModPoaTrfSC> _Poatrf = null;
        List<ModAutoholdsettlSC> _AutoHold = null;
        List<GetBeneficiaryToPool> SelCri = null;
        private List<ModAutoIntSettl> _AutoIntSett = null;
        private List<ModBreakupSC> _BreakIntSett = null;
        private List<getSettlementMaster> _BookType = null;
        private getSettlementMaster selectstring = null;
        private List<ModSubCharStatus> _SubscribCharg = new List<ModSubCharStatus>();
        private List<ModPledgeReplLdgebalanceSC> _PledgeBalance = new List<ModPledgeReplLdgebalanceSC>();
        private List<tblld> lstEcode = new List<tblld>();
        private List<ModSebiFlushClient> ModSebiFlushClientTemp = new List<ModSebiFlushClient>();
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        private List<ModBasketSC> objBasket = new List<ModBasketSC>();
        private List<ModBasketSC> cClient = new List<ModBasketSC>();
        private List<ListContainer> mContainer = new List<ListContainer>();
        private List<clsZipFile> mClsZip = null;
        private List<modTransactionSummary> _lstTransactionSummary = null;
        private List<getiopallocation> _ipoalloc = null;
        private List<getSettlementMaster> _listselected = null;

        private int incomplitechk = 0;

        List<GetProductMaster> _ProdMast = null;
        string tcExchange = string.Empty;
        string tcBookType = string.Empty;
        string tcOperation = string.Empty;
        int tnSettlement = 0;
        string tcBookTypeName = string.Empty;

        string _Exch = string.Empty;
        int _Settlement = 0;

        /// <summary>
        /// Opens the control for a single option code. PageLoad is stored before
        /// InitializeComponent, so code run during UI construction and the setup that follows
        /// already sees the caller's value.
        /// </summary>
        public TransactionBook(string pOptionType, bool PageLoad)
        {
            this.PageLoad = PageLoad;
            InitializeComponent();
            // OptionType is assigned before HideNorRequired and the initialisation routines run,
            // so they see the caller's code rather than the empty default.
            OptionType = pOptionType;
            HideNorRequired();

            // Eight specific option codes use AfterMarPledgeeInitailization, and every other code,
            // including an unknown one, falls through to AfterInitailization. A new code that
            // needs the pledgee setup must be added to this condition.
            if (OptionType.Equals("brMarginPled2885") || OptionType.Equals("brMarginPled2886") || OptionType.Equals("brMarginPled2888")
                || OptionType.Equals("brAddonUtili2892") || OptionType.Equals("brclistats2894") || OptionType.Equals("brGeneralDed2895")
                || OptionType.Equals("brMarginPled2898") || OptionType.Equals("brMarginPled2899"))
                AfterMarPledgeeInitailization();
            else
                AfterInitailization();

            // Only these three codes get the custom KeyDown handler on grdTrnBook. Other options
            // keep the grid's default key handling.
            if (OptionType == "brDematStock822" || OptionType == "brMarginPled2937" || OptionType == "brclistats2952")
                grdTrnBook.KeyDown += grdTrnBook_KeyDown;

            // Removing a handler with -= does nothing when it was not attached. This line
            // therefore detaches the row double-click for these three codes whether or not it was
            // wired elsewhere.
            if (OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2859" || OptionType == "brSystemSupp2427")
                tblTrnBook.RowDoubleClick -= tblTrnBook_RowDoubleClick;
        }

        /// <summary>
        /// Opens the control directly for one of three verification reports over a given date
        /// range. Unlike the first constructor, it does not touch the PageLoad field.
        /// </summary>
        public TransactionBook(DateTime tdStartDate, DateTime tdToDate, string optn)
        {
            InitializeComponent();
            HideNorRequired();

            if (OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2859" || OptionType == "brSystemSupp2427")
                tblTrnBook.RowDoubleClick += tblTrnBook_RowDoubleClick;

            // The match on optn is exact and case-sensitive. A name matching none of the three
            // branches leaves OptionType empty and skips both initialisation and the refresh.
            if (optn == "STT Verificaton")
            {
                OptionType = "brSystemSupp2402";
                _Title = "STT Verificaton";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "STT Verificaton";
                // This flag, like BillGenStampVer and BillGenClientVer, is only ever set by this
                // constructor. It marks the instance as opened for this specific verification.
                BillGenSttVer = true;
                // The date range is written into the editors before AfterInitailization and the
                // refresh run, so the first load uses the caller's dates.
                dtTransaction.DateTime = tdStartDate;
                dtEndDate.DateTime = tdToDate;
                AfterInitailization();
                // The refresh handler is called directly with a null sender and null event args to
                // load data immediately. It must therefore not depend on either argument.
                BtnBasic_RefreshClick(null, null);
            }
            else if (optn == "Stamp Verificaton")
            {
                OptionType = "brSystemSupp2859";
                _Title = "Stamp Verificaton";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Stamp Verificaton";
                BillGenStampVer = true;
                dtTransaction.DateTime = tdStartDate;
                dtEndDate.DateTime = tdToDate;
                AfterInitailization();
                BtnBasic_RefreshClick(null, null);
            }
            else if (optn == "Client Margin Verification")
            {
                _Title = "Client Margin Verification";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Margin Verification";
                // In this branch OptionType is set after the title and header rather than first.
                // Nothing in between reads it, so the order has no effect.
                OptionType = "brSystemSupp2427";
                BillGenClientVer = true;
                dtTransaction.DateTime = tdStartDate;
                dtEndDate.DateTime = tdToDate;
                AfterInitailization();
                // As in the other two branches, the immediate refresh runs only after the option
                // code, flag and dates are all in place.
                BtnBasic_RefreshClick(null, null);
            }
        }
    }
}
