/*
 * Runs a report-selection screen. The constructor sets default dates on the parameter object bound
 * to LayoutRoot, fills the fixed combo boxes and the shortcut grid, adds the grid tab and starts a
 * chain of asynchronous service calls. The chain runs CheckCommodityFirm, then
 * getExchangeDetailsWithBookType, then getreportdetails. Each completed handler starts the next
 * call, so the exchange and book-type lists are bound before the report names are requested. The
 * Loaded handler applies the first combo selections once. The many fields hold per-report dates,
 * switches, filter strings, service clients and export-status objects, grouped by report area.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;

using AppControls;

using DevExpress.Printing.Core;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.PdfViewer;



using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.DuplexProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReports;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;

using Model;

using Microsoft.Win32;

using TalteTra;



using System.ServiceModel;
using FenraTo.QueryDataProxy;
using System.Windows;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for DigitallySignedReports.xaml
    /// </summary>
    public partial class DigitallySignedReports : BaseControl, IBaseControl
    {
        /// <summary>
        /// Main reports client. The constructor creates it for the commodity check, and
        /// getreportnames replaces it with a fresh client for the report-name request.
        /// </summary>
        MainReportsServiceClient _proxymain = null;
        /// <summary>
        /// Holds the integer result of CheckCommodityFirm. It is set only when that call returns
        /// without an error.
        /// </summary>
        private int checkCommodity;
        App app = (App)App.Current;


        AddonServiceClient _proxyaddon = null;

        /// <summary>
        /// Grid added as the screen's first tab in the constructor, under the title "Digitally
        /// Signed Reports Screen".
        /// </summary>
        private DigitallySignedReportsGrid digital = new DigitallySignedReportsGrid();

        private List<ListContainer> mListContainer = new List<ListContainer>();

        private AppControls.ErrorWindow.Result lcMsgType;

        /// <summary>
        /// Rows for the shortcut-key help grid, filled by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        #region ComboboxSource
        /// <summary>
        /// Item sources for the output-format, segment, position and exchange combo boxes. Each is
        /// filled once by its matching fill method.
        /// </summary>
        ComboBoxSource outputfmtlist = new ComboBoxSource();

        ComboBoxSource Segmenttlist = new ComboBoxSource();

        ComboBoxSource Positionlist = new ComboBoxSource();

        ComboBoxSource exchlist = new ComboBoxSource();
        #endregion

        #region Financial Statement

        private DateTime FinStrtDate;
        private DateTime FinEndDate;
        private DateTime Margintrasdtglobal;

        FinanceFilterCriteria objFinStFilterCriteria = new FinanceFilterCriteria();
        FinancialGridFilter objFinancialStGridFilter = new FinancialGridFilter();
        FinanceScreen objFinanceForm = new FinanceScreen("");

        DuplexExportStatus FinStatmnt = new DuplexExportStatus();

        DuplexServiceClient initclient;
        #endregion

        #region DailyStatguments

        private DateTime dailydt;

        /// <summary>
        /// Separate status objects, so that one export's progress does not overwrite another's.
        /// </summary>
        DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();
        DuplexExportStatus DuplexExpStatusNCDX = new DuplexExportStatus();
        DuplexExportStatus DuplexExpStatusICEX = new DuplexExportStatus();

        DuplexExportStatus DuplexExpStatus2 = new DuplexExportStatus();

        DuplexExportStatus DuplexMarginstatus = new DuplexExportStatus();

        ReportDataProxy.MyServiceClient objReport = null;

        List<getExchangemaster> _listExchange = new List<getExchangemaster>();

        List<EmailLogGrid> _EmailLogStatus = null;

        private bool _exportFlag;
        private List<EmailLogGrid> _emailLogList1;
        private List<EmailLogGrid> _emailLogList2;
        private List<EmailLogGrid> _emailLogList3;
        private List<EmailLogGrid> _emailLogList4;
        private List<EmailLogGrid> _emailLogList5;
        private List<EmailLogGrid> _emailLogList6;
        private List<EmailLogGrid> _emailLogList7;
        private List<EmailLogGrid> _emailLogList8;

        ReportProgressServiceClient _ReportProgressDuplexProxyFin = null;

        DuplexServiceClient proxyDuplxDervtive;

        /// <summary>
        /// Integer switches for the daily statement options. They all start at 0 until options are
        /// applied.
        /// </summary>
        int tnPersonalstocks = 0;
        int tnLatestcircular = 0;
        int tnIncludePoastocks = 0;
        int tnScripvarmargin = 0;
        int tnClearbalance = 0;
        int tnMasterstock = 0;
        private int tnExcludeEConfirmation = 0;
        private int tnCustomreport = 0;
        private int tnPrintonlybounced = 0;
        private int tnPrintonlyFailures = 0;
        private int tnIgnoreinstitution = 0;
        private int tnMasterAsAddition = 0;
        private int tntnBenToPoolActual = 0;
        private int tnIgnorecusaaccount = 0;
        private int tnIncludelasclientstock = 0;
        private int tnPersonalvalfactor = 0;
        private int tnUseAgreementNumber = 0;
        private int tnHairCutApply = 0;
        private int tnExposureMargin = 0;
        string tcHeaderColor = "Y";

        #endregion

        #region Dematfinancial
        System.DateTime DematStartdt;
        System.DateTime DematEnddt;
        List<string> ZipFileName = new List<string>();
        GridColumn gcFileNameCol = new GridColumn();
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;

        DuplexExportStatus DuplexDematfinancial = new DuplexExportStatus();
        DuplexExportStatus DematHoldingsExport = new DuplexExportStatus();
        int tnentirecontract = 0;
        int tnMutualFund = 0;
        int tnIgnoreeconfirm = 0;
        int tnignoreinstitution = 0;
        int tnGSTContract = 0;
        int CommMergedCont = 0;
        int SingleHeaderCont = 0;
        private string AlternateColor = "N";

        int contractangleselection = 1;

        bool mergeclicked = false;
        bool mutualclicked = false;
        bool GSTclicked = false;
        bool bothdatfiles = false;
        bool IncludeBF = false;

        List<getSettlementMaster> lstStlemntMstrDemat = new List<getSettlementMaster>();
        List<getSettlementMaster> lstStlemntMstrDematDerivtvOnly = new List<getSettlementMaster>();

        int OtherLivies = 0;
        int tnEnableclearcorp = 0;
        #endregion

        #region Client Bill

        string lcGlobalReportName = string.Empty;
        private string RptLocation = string.Empty;

        FinanceFilterCriteria objFinFilterCriteria = null;
        FinancialGridFilter objFinancialGridFilter = null;

        string calledFrom = string.Empty;

        ReportProgressServiceClient _ReportProgressClientbill = null;

        DuplexExportStatus ClientBillExport = new DuplexExportStatus();

        NotionalPrfLossFilterCriteria objClientBillFilterCriteria = new NotionalPrfLossFilterCriteria();

        List<GetClientBill> _listGetClientBillEntity = new List<GetClientBill>();

        List<getSettlementMaster> lstStlemntMstrClient = new List<getSettlementMaster>();

        /// <summary>
        /// The default settlement range runs from 1 to 9999999, so with no narrowing every
        /// settlement number in that span is included.
        /// </summary>
        int tnStartsettlement = 1;
        int tnEndSettlement = 9999999;

        bool firstdatfile = true;
        bool seconddatfile = true;
        object Clientbillmultidata;
        List<object> multiClientbilldata = new List<object>();

        DateTime ClntBilldt;

        DateTime fromdt;

        DateTime todt;
        private QuanevoDataServiceClient _proxyQueryData = null;
        #endregion

        #region ClientBillPDFMutityl

        ReportProgressServiceClient _loReportProgressServiceClient = null;

        private int dematconfstatmnt = 0;

        int tnEconfirmFlag = 0;


        #endregion

        #region Intial Margin
        InitialMarginParam tcInitialMarginParam = new InitialMarginParam();

        DateTime trasdt;
        object formdbmultidata;
        ReportDataProxy.MyServiceClient _ReportDataProxy = null;

        ReportProgressServiceClient _InitialloReportProgressServiceClient = null;

        DuplexExportStatus DuplexInitialMrgin = new DuplexExportStatus();

        DownloadEngine dwnldEng = null;

        #endregion

        #region FormDB
        ReportProgressServiceClient _ReportProgressduplexformdb = null;

        DateTime dtTrans;
        DateTime dtFin;

        int lnAngleSelection = 5;

        DuplexExportStatus DuplexForm10DB = new DuplexExportStatus();

        ReportDataProxy.MyServiceClient _ReportProxy = null;

        int lnClientAngleSelection = 23;

        /// <summary>
        /// Field initializers run before the constructor body, so these dates come from
        /// CurrentCompany as it stands when the control is created. Later changes to the company
        /// dates are not seen here.
        /// </summary>
        DateTime ldStDate = Convert.ToDateTime(CurrentCompany.Startdate);
        DateTime ldEdDate = Convert.ToDateTime(CurrentCompany.Enddate);
        int Form10DBCount = 0;
        int lnIgnoreconfirm = 0;
        bool CheckValidation;
        object multidata;
        List<object> multiDailydata = new List<object>();
        List<object> multiformdbdata = new List<object>();
        List<string> xmlfilenames = new List<string>();

        List<string> userstates = new List<string>();

        int Form10DBPDFCount = 0;
        #endregion

        #region SebiMTF

        ModTurnoverSC _SebiMTF = new ModTurnoverSC();

        List<EmailLogGrid> _SebiMTFexportlist = null;

        ReportDataProxy.MyServiceClient _SebiMTFReportDataProxy = null;

        ReportProgressServiceClient _SebiMTFProgressServiceClient = null;

        DuplexExportStatus DuplexSebiMTF = new DuplexExportStatus();

        List<PDFStatus> pdfStatuslist = new List<PDFStatus>();

        ReportDataProxy.MyServiceClient _ReportData = null;
        PDFStatus statusdata = new PDFStatus();
        bool Formloadcalled = false;
        bool CheckPDFStaus;

        // A slot is done once its file is "Completed" or it has "No data available"; the files are
        // combined when every slot is done.
        bool AllPdfSlotsDone()
        {
            // An empty pdfStatuslist counts as done, because All returns true when there are no
            // elements. Status text is compared exactly, so "completed" in lower case would not
            // count.
            return pdfStatuslist.All(x => x.FileStatus == "Completed" || x.FileStatus == "No data available");
        }

        List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        List<getSettlementMaster> lstStlemntMstrpass = new List<getSettlementMaster>();
        List<getSettlementMaster> lstStlemntMstrClientBill = new List<getSettlementMaster>();
        List<getSettlementMaster> _ListFilled = new List<getSettlementMaster>();
        DateTime passingdate = new DateTime();
        string[] _Exchanges;
        List<getSettlementMaster> lstStlemntMstrIntlMargn = new List<getSettlementMaster>();
        List<getSettlementMaster> lstStlemntMstrpassmain = new List<getSettlementMaster>();


        string PreviousCall = string.Empty;
        private MainReportsServiceClient loMainWebSrv = null;
        #endregion
        #region Filters
        /// <summary>
        /// Filter strings start empty, which means no filter until one is built.
        /// </summary>
        string tcCashsettlementfilter = string.Empty;
        string tcFosettlementfilter = string.Empty;
        string tcSettlementfilter = string.Empty;
        string tcLedgerfilter = string.Empty;
        string tcDigitalfilter = string.Empty;
        string tcContractFilter = string.Empty;
        string tcBillChargesFilter = string.Empty;
        string tcExchangefilter = string.Empty;
        string tcCashsettlementfilter2 = string.Empty;
        string tcFosettlementfilter2 = string.Empty;
        string tcContractFilter2 = string.Empty;
        private string strInnerQuery = string.Empty;
        string exch=string.Empty;
        #endregion

        #region Constructor

        public DigitallySignedReports()
        {   
            // InitializeComponent must run first, because the steps below use LayoutRoot,
            // gridselection, the combo boxes and btnbasic, which the XAML creates.
            InitializeComponent();

            // Assigning param sets LayoutRoot.DataContext, so bound controls show these defaults
            // at once. For example, tminusTrasdate is one day before now, tplusreceiptdate is one
            // day after, and most other dates are now.
            param = new modDigitallySignedReportsparam()
            {
                tminusTrasdate = System.DateTime.Now.AddDays(-1),
                tplusreceiptdate = System.DateTime.Now.AddDays(1),
                Marketratedt = System.DateTime.Now,
                VarDt = System.DateTime.Now,
                tBenToPoolDate = System.DateTime.Now,
                PrvsDt = System.DateTime.Now.AddDays(-1),
                FundDt = System.DateTime.Now,
                SqOffDt = System.DateTime.Now,
                tBenToPoolendDate = System.DateTime.Now,
            };

            dtILLLiqDate.DateTime = System.DateTime.Now;
            // btnbasic becomes the current action control before CrudNavigation attaches its
            // Refresh and Info callbacks.
            _CurrActionControl = btnbasic;
            // Binds an empty list to gridselection through the listreport setter. The report names
            // are bound only at the end of the service-call chain.
            listreport = new List<Model.Reportdetails>();
            CrudNavigation();
            ShortCutBind();
            filloutput();
            fillExchange();
            fillSegment();
            fillPosition();
            AddTabItem(digital, "Digitally Signed Reports Screen");
            SelectedTabIndex = 0;
            // IsLoading stays set while CheckCommodityFirm is pending. The completed handler
            // clears it.
            IsLoading = true;
            _proxymain = ServiceFactory.CreateMainReportsClient();
            // The handler is subscribed before the async call starts, so the completion cannot be
            // missed.
            _proxymain.CheckCommodityFirmCompleted += new EventHandler<CheckCommodityFirmCompletedEventArgs>(_proxymain_CheckCommodityFirmCompleted);
            _proxymain.CheckCommodityFirmAsync(null);
            // Both checkboxes start ticked.
            chkEntrSegmnt.IsChecked = chkMargnExch.IsChecked =true;

            Loaded += new System.Windows.RoutedEventHandler(DigitallySignedReports_Loaded);
        }
        void _proxymain_CheckCommodityFirmCompleted(object sender, CheckCommodityFirmCompletedEventArgs e)
        {
            // The busy state is cleared first, so it also ends when the call returns an error.
            IsLoading = false;
            // Unsubscribing keeps this handler from running again if the same client raises the
            // event later.
            _proxymain.CheckCommodityFirmCompleted -= _proxymain_CheckCommodityFirmCompleted;
            try
            {
                // The chain continues only when DeCompressor.ErrorHandle returns true. Otherwise
                // the screen stops here with IsLoading false.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    checkCommodity = e.Result;
                    // The busy state is set again for the exchange and book-type request that
                    // follows.
                    IsLoading = true;
                    _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                    _proxyaddon.getExchangeDetailsWithBookTypeCompleted += new EventHandler<getExchangeDetailsWithBookTypeCompletedEventArgs>(_proxyaddon_getExchangeDetailsWithBookTypeCompleted);
                    _proxyaddon.getExchangeDetailsWithBookTypeAsync(null);
                }
            }
            catch (Exception ex)
            {
                // Any exception in this step clears the busy state and is logged with this
                // method's name. The chain does not continue.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enables or disables this control's inputs through MyControlManager, using the
        /// "IsEnableData" key.
        /// </summary>
        public void IsActive(bool Value)
        {
            MyControlManager.IsEnabled(this, "IsEnableData", Value);
        }

        private void _proxyaddon_getExchangeDetailsWithBookTypeCompleted(object sender, getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
            // This local is filled by DeCompressor.Execute and is separate from the field of the
            // same name.
            List<ListContainer> mListContainer = null;
            IsLoading = false;
            // The lists are bound only when there is no error and the result decompresses.
            // Otherwise IsLoading is already false and getreportnames is not called.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
            {
                // The first container holds the exchange list, whose CODE value is both shown and
                // used as the value. The second container holds the book types, so the result must
                // contain at least two containers.
                cmbExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mListContainer[0].ListItem);
                cmbExchange.DisplayMember = "CODE";
                cmbExchange.ValueMember = "CODE";
                // Every exchange starts selected.
                cmbExchange.SelectAllItems();
                ObservableCollection<Booktype> loBkType1 = new ObservableCollection<Booktype>();
                List<Booktype> loBkType = null;
                loBkType = DeCompressor.Execute<List<Booktype>>(mListContainer[1].ListItem);

                // BooktypeComparer removes duplicate book types before they are sorted by
                // BookType, so each book type appears once, in order.
                loBkType = loBkType.Distinct(new BooktypeComparer()).ToList().OrderBy (x=>x.BookType).ToList();
                cmbBookType.DisplayMember = "BookType";
                cmbBookType.ValueMember = "BookType";
                cmbBookType.ItemsSource = loBkType;
                int lnCnt = 0;
                loBkType.ForEach(loVal =>
                {
                    loBkType1.Add(loVal);
                    ++lnCnt;
                });
                
           

               // Report names are requested only after the exchanges and book types are bound,
               // which makes this the last step of the startup chain.
               getreportnames();
            }
        }

        /// <summary>
        /// Runs once. The handler removes itself, so a later Loaded event, for example when the
        /// control is re-added to the visual tree, does not reset the user's choices.
        /// </summary>
        void DigitallySignedReports_Loaded(object sender, System.Windows.RoutedEventArgs e)
        {
            Loaded-= DigitallySignedReports_Loaded;
            // Index 0 selects the first entry added by fillExchange and by filloutput ("Summary
            // Format"). Their item sources are set in the constructor, before Loaded fires.
            cmbexchselc.SelectedIndex = 0;
            cmboptfmt.SelectedIndex = 0;
            SelectedTabIndex = 0;
        }

        #endregion

        #region Property
        /// <summary>
        /// Used for binding the parameters.
        /// </summary>
        private Model.modDigitallySignedReportsparam param
        {
            // Returns null if the DataContext holds any other type, because of the as cast.
            get { return this.LayoutRoot.DataContext as Model.modDigitallySignedReportsparam; }
            set { this.LayoutRoot.DataContext = value;}
        }

        /// <summary>
        /// To fill the report names in the grid.
        /// </summary>
        private List<Model.Reportdetails> listreport
        {
            // Returns null unless gridselection's ItemsSource is a List of Reportdetails, because
            // of the as cast.
            get { return this.gridselection.ItemsSource as List<Model.Reportdetails>; }
            set { this.gridselection.ItemsSource = value; }
        }
        
        #endregion

        #region Methods

        /// <summary>
        /// Adds two output formats. No selection is made here; DigitallySignedReports_Loaded
        /// selects the first one.
        /// </summary>
        private void filloutput()
        {
            outputfmtlist.Add(new ComboBoxData { DisplayMember = "Summary Format" });
            outputfmtlist.Add(new ComboBoxData { DisplayMember = "Detailed Format" });
            cmboptfmt.DisplayMember = "DisplayMember";
            cmboptfmt.ItemsSource = outputfmtlist;
        }

        /// <summary>
        /// Adds the two segments and selects "Cash", the first.
        /// </summary>
        private void fillSegment()
        {
            Segmenttlist.Add(new ComboBoxData { DisplayMember = "Cash" });
            Segmenttlist.Add(new ComboBoxData { DisplayMember = "Derivatives" });
            cmbSegment.DisplayMember = "DisplayMember";
            cmbSegment.ItemsSource = Segmenttlist;
            cmbSegment.SelectedIndex = 0;
        }

        /// <summary>
        /// Adds the two position types and selects "Normal Position", the first.
        /// </summary>
        private void fillPosition()
        {
            Positionlist.Add(new ComboBoxData { DisplayMember = "Normal Position" });
            Positionlist.Add(new ComboBoxData { DisplayMember = "Global Position" });
            CmbPosition.DisplayMember = "DisplayMember";
            CmbPosition.ItemsSource = Positionlist;
            CmbPosition.SelectedIndex = 0;
        }

        /// <summary>
        /// Adds four exchange codes. The selection is set later in DigitallySignedReports_Loaded.
        /// </summary>
        private void fillExchange()
        {
            exchlist.Add(new ComboBoxData { DisplayMember = "B" });
            exchlist.Add(new ComboBoxData { DisplayMember = "N" });
            exchlist.Add(new ComboBoxData { DisplayMember = "U" });
            exchlist.Add(new ComboBoxData { DisplayMember = "MC" });
            cmbexchselc.DisplayMember = "DisplayMember";
            cmbexchselc.ItemsSource = exchlist;
        }

        /// <summary>
        /// Each row holds the action name, its key combination and a description, and the rows are
        /// handed to ShortcutKeyInfo as one list.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }


        private void getreportnames()
        { 
            IsLoading = true;
            // A new client replaces the one used for the commodity check, whose completed handler
            // was already removed.
            _proxymain = ServiceFactory.CreateMainReportsClient();
            _proxymain.getreportdetailsCompleted += new EventHandler<getreportdetailsCompletedEventArgs>(_proxymain_getreportdetailsCompleted);
            _proxymain.getreportdetailsAsync(null);
        }

      
        /// <summary>
        /// For enabling Action button.
        /// </summary>
        private void CrudNavigation()
        {
            // Both callbacks always return true after calling Refresh or InfoClick.
            btnbasic.RefreshFunc = () => { this.Refresh(); return true; };
            btnbasic.InfoFunc = () => { this.InfoClick(); return true; };
        }

     
          #endregion
    }
}
