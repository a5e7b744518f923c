/*
 * Holds the state of an NBFC valuation screen built on BaseControl. That state covers service
 * clients, lists of valuation, strike-price and SEBI MTF records, exchange, book-type and
 * settlement selections, and strings for grid column layout. The constructor stores the menu name,
 * loads the XAML, and then runs its setup calls in a fixed order while IsLoading is raised.
 * RolesFlipInitalized creates an Addon service client, hooks its completion event, and starts an
 * asynchronous roles lookup for two operation codes.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.Windows.Interop;
using System.Timers;
using Model;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.MISReportProxy;
using System.Collections.ObjectModel;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.Ribbon;
using System.Windows.Threading;
using System.Windows.Media.Effects;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid.Native;
using DevExpress.Xpf.Bars;
using DevExpress.Data;

namespace FenraTo.DayToDay.General_Deductions
{
    public partial class NBFCValuation : BaseControl
    {
        #region variables
        /// <summary>
        /// These service client fields start null, and the only one assigned in this class is
        /// AddonSrv, in RolesFlipInitalized.
        /// </summary>
        QuanevoDataServiceClient loWebSrv = null;
        benoperation _benoperation = new benoperation();
        MISReportsServiceClient mMISReport = null;
        List<NBFCValData> _NBFCData = new List<NBFCValData>();
        DateTime tdTransactiondate;
        QuanevoDataServiceClient objQuanevo = null;
        DayToDayServiceClient DaytoDaySrv = null;
        AddonServiceClient AddonSrv = null;
        SystemSupportServiceClient SysSupportSrv = null;
        String lcmaxPosTranferfile = string.Empty;
        string strDPCode = string.Empty;
        int tnSecSettlement = 0;
        int tnBuySettlement = 0;
        bool selAll = true;
        List<NBFCValData> lstNBFCVal = new List<NBFCValData>();
        List<NBFCValData> lstMisMarketRate = new List<NBFCValData>();
        string OptionName = string.Empty;
        Uploader oUpload = null;
        string lcXmlFileName = string.Empty;
        List<string> RolesList = new List<string>();

        #region StrikePrice
        List<getSettlementMaster> _listSettlementEntity = null;
        List<StrikePriceDtlsSC> _listStrikePrice = null;
        List<StrikePriceDataSC> _listStrikeData = null;
        #endregion StrikePrice

        #region SebiMTF
        List<SebiMTFSC> _listSebiMTF = null;
        List<FinsourceSC> _listLenderDtls = null;
        List<FinsourceSC> Lender = new List<FinsourceSC>();
        ObservableCollection<FinsourceSC> loMTFData = new ObservableCollection<FinsourceSC>();
        List<getClientlisttable> listClients = null;
        List<GetProductMaster> _ProdMast = null;
        DateTime tdFinanceplusdate;
        #endregion SebiMTF

        /// <summary>
        /// Passed as the third argument to BtnEnableDisable in the constructor, so that call
        /// receives false when the screen opens.
        /// </summary>
        bool btnSaveEnabled = false;
        string tcExchange = string.Empty;
        string tcBookType = string.Empty;
        int tnSettlement = 0;
        string tcFirstExchange = string.Empty;
        string tcFirstBookType = string.Empty;
        int tnFirstSettlement = 0;
        string tcT1Booktypecode = string.Empty;
        int tnT1Settlement = -1;
        string tcT1SqBooktypecode = string.Empty;
        int tnT1SqSettlement = -1;
        string tcOperation = string.Empty;
        string lcCashString = string.Empty;
        string lcFoString = string.Empty;
        string tcBookTypeName = string.Empty;
        String tcPositionXmlFilename = string.Empty;
        String tcStrikexmlfile = string.Empty;
        List<getSettlementMaster> _listselected = null;
        String _Exch = string.Empty;
        Int32 _Settlement = 0;
        string tcSecExchangecode = string.Empty;
        string tcSecBooktypecode = string.Empty;
        string tcBuyExchangecode = string.Empty;
        string tcBuyBooktypecode = string.Empty;
        string tcSecOperation = string.Empty;
        string tcBuySecExchangecode = "XXXX";
        string tcBuySecBooktypecode = "XX";
        int tnBuySecSettlement = 0;
        List<SebiMtfSOP> _RefSebiMtfSOP = null;
        List<SebiMtfSOP> mList = new List<SebiMtfSOP>();
        LDSearchWindow mSearchBox = null;
        SearchBox mBrowseBox = new SearchBox();
        #endregion

        #region GridColumnsStorage
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnWidth = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        Uploader objUploader = null;
        string MainMenu = string.Empty;
        string Menu = string.Empty;
        int nAspUniqueID = 0;
        GridControl dGrid = null;
        List<GridControl> ListGrid = new List<GridControl>();
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        #endregion GridColumnsStorage
        #region App_Declaration
        /// <summary>
        /// Field initializers run before the constructor body, so this cast happens first and
        /// throws InvalidCastException if Application.Current is not an App.
        /// </summary>
        App app = (App)Application.Current;
        
        #endregion
        public NBFCValuation(string MenuName)
        {
            // Assigned before anything else because GridColumGenerator, the last setup step,
            // receives OptionName.
            this.OptionName = MenuName;
            InitializeComponent();
            // Raised before the setup calls run and lowered only after the last one returns.
            this.IsLoading = true;
            // Must follow InitializeComponent, because XAML-named elements such as btnbasic are
            // null until that call assigns them.
            _CurrActionControl = btnbasic;
            ShortCutBind();
            // Gives the progress bar an indeterminate marquee style instead of a value-based fill.
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            ActionFunction();
            VisibleControls();
            BtnEnableDisable(true, true, btnSaveEnabled);
            GridColumGenerator(OptionName);
            this.IsLoading = false;
        }

        #region RolesFlip
        /// <summary>
        /// Each call builds a new Addon client, so the completion handler is attached only to that
        /// fresh instance. Repeated calls therefore do not stack handlers on one client.
        /// </summary>
        void RolesFlipInitalized()
        {
            // Set before the request starts. This method does not clear it, so it stays raised
            // after the method returns.
            this.IsLoading = true;
            AddonSrv = ServiceFactory.CreateAddonServiceClient();
            // Subscribed before the async call so that the completion cannot fire before a handler
            // is attached.
            AddonSrv.CommonRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(AddonSrv_CommonRolesDetailsCompleted);
            // The final null is the user-state object of the event-based async pattern, which
            // comes back unchanged in the completed event arguments.
            AddonSrv.CommonRolesDetailsAsync("NBFCVALREFRESH", "NBFCVALUATIONSAVE", "", null);
        }
        #endregion
    }
}
