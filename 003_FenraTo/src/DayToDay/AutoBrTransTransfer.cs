/*
 * Sets up a broker trade transfer screen whose layout and behaviour depend on the option string
 * passed in. The first constructor branches on that option. "brDailyPurch2714" shows the OFS grid.
 * "brDailyPurch87" sets up client trade rate editing and requests firm behaviour asynchronously.
 * Any other option requests product codes asynchronously. The second constructor opens the
 * institutional zoom view from a selected summary row, fills the header fields and requests
 * order-wise details. CrudCall binds the toolbar's refresh, save, clear and info actions to
 * handler methods and records the last refresh or save in CurrCRUDState.
 */
#region Using
using System;
using System.Windows;
using AppControls;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using FenraTo.MasterProxy;
using Model;
using System.Collections.Generic;
using FenraTo.MainReportProxy;
using DevExpress.Data.Linq.Helpers;
using DevExpress.Xpf.Core.ServerMode;
using System.Windows.Threading;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.PdfViewer.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Layout.Core;
using DevExpress.Data.Linq;
using System.Linq.Expressions;
using DevExpress.Xpf.Printing;
using System.Globalization;
using System.ServiceModel;
#endregion Using


namespace FenraTo.DayToDay
{
    public partial class AutoBrTransTransfer : BaseControl
    {
        #region
        Uploader objUploader;
        List<RoundOffClientTrade> Fillgrid1;
        string tcTempSettlement = null, CashString = null, FoString = null;
        #endregion
        #region Declarations
        string tcExchangecode = String.Empty;
        string tcBooktypecode = String.Empty;
        string lcXmlFileName = String.Empty;
        /// <summary>
        /// CurrCRUDState is set only by the refresh and save lambdas in CrudCall, to "Refresh" or
        /// "Save"; the clear and info actions leave it as it was.
        /// </summary>
        string CurrCRUDState = String.Empty, cUserState = String.Empty;
        DateTime dtTempDate = DateTime.Today;
        private List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        int tnVallan = 0, tnAnglSelectionExch = 0;
        string lcFilter = String.Empty, OptionName = String.Empty;
        double tnMaxbrokallowed = 0.0;
        bool bPageLoad = true, SortingFlag = false, SortingExchFlag = false, SortingScripFlag = false, grideditingsatus = true;
        private List<Clientlist> lstClientlist = new List<Clientlist>();
        private List<Clientlist> lstTempClientlist = new List<Clientlist>();
        private List<Clientlist> lstTrfClientlist = new List<Clientlist>();
        private List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        List<tblld> _lotblld = new List<tblld>();
        private List<Productdesc> listproduct = new List<Productdesc>();

        /// <summary>
        /// These service clients stay null until a constructor branch creates them: _proxymaster
        /// only in the first constructor's default branch, and loWebSrv in the "brDailyPurch87"
        /// branch and in the second constructor.
        /// </summary>
        private MasterServiceClient _proxymaster = null;
        private MainReportsServiceClient _loWebServer = null;
        private DayToDayProxy.DayToDayServiceClient loWebSrv = null;
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        bool lbQtyfail = false, lcErrorOccured = false, llCashSegmt = false;
        private LDSearchWindow frmSearch = new LDSearchWindow();
        bool lbcalledfromsearch = false; bool lbcalledfromgrid = false;
        private LDSearchWindow gcSearch = new LDSearchWindow();

        private MasterServiceClient _ClientProxy = null;
        getSearchData loRange = new getSearchData();

        LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        #endregion Declarations
        /// <summary>
        /// Takes only an option string and picks one of three layouts from it; the combo boxes are
        /// filled and shortcuts bound before any branch runs.
        /// </summary>
        public AutoBrTransTransfer(string OptionName)
        {
            InitializeComponent();
            this.OptionName = OptionName;
            _CurrActionControl = crud;
            fnFillAllCombo();  //// ININT IALIZE COMBO BOX AT START
            #region ROle
            RolesFlipInitalized();
            #endregion
            if (this.OptionName == "brDailyPurch2714")
            {
                // In the "brDailyPurch2714" option, the transfer criteria, the main transfer grid
                // and the terminal and order items are hidden. The OFS grid is shown, and its
                // columns are generated before CrudCall wires the toolbar.
                lygrptrfcrit.Visibility = lyitmNewclname.Visibility = lyitmProdcat.Visibility = grdAutoBrTransTrf.Visibility = lyitmSelstatus.Visibility = lyitmTrantype.Visibility = lyitmTerminal.Visibility = lyitmTermcode.Visibility = lyitmTrorder.Visibility = lycpcode2.Visibility = Visibility.Hidden;
                grdOFSTransTrf.Visibility = lyitmqtyalloc.Visibility = Visibility.Visible;
                Gridcolumngenerator();
                CrudCall();
            }
            else if (this.OptionName == "brDailyPurch87")   // CLIENT TRAN RATE EDIT 
            {
                lyitmNewclname.Visibility = lycpcode2.Visibility = lygrptrfcrit.Visibility = Visibility.Hidden;
                grdCliTrnEdit.Visibility = layReCalBrok.Visibility = lytTradeSrc.Visibility  = Visibility.Visible;
                gcCREPLACECODE.Visible = gcCREPLACEBRCODE.Visible = gcNREPLACEPRODCODE.Visible = gcCCPCODE.Visible = false;
                // The column change handler is attached only in this rate edit branch, so it never
                // fires for the other options.
                grdCliTrnEdit.CurrentColumnChanged += new CurrentColumnChangedEventHandler(grdCliTrnEdit_CurrentColumnChanged);
                vwAutoBrTransTrf.ReportCode = "766";

                // In rate edit mode, only quantity, client code and final rate stay editable;
                // date, scrip, buy/sell, client name and market rate are locked.
                grdCliTrnEdit.Columns["DSAUDADATE"].AllowEditing = grdCliTrnEdit.Columns["CSCRIPCODE"].AllowEditing = grdCliTrnEdit.Columns["CSCRIPNAME"].AllowEditing = grdCliTrnEdit.Columns["CBUYSELL"].AllowEditing = grdCliTrnEdit.Columns["CCLIENTNAME"].AllowEditing = grdCliTrnEdit.Columns["NMARKETRATE"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdCliTrnEdit.Columns["NQUANTITY"].AllowEditing = grdCliTrnEdit.Columns["CCLIENTCODE"].AllowEditing = grdCliTrnEdit.Columns["NFINAL_RAT1"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                CrudCall();
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // The completion handler is subscribed before the async call starts, so the firm
                // behaviour reply is handled by loWebSrv_GetfirmBehaviourCompleted.
                loWebSrv.GetfirmBehaviourCompleted += new EventHandler<GetfirmBehaviourCompletedEventArgs>(loWebSrv_GetfirmBehaviourCompleted);
                loWebSrv.GetfirmBehaviourAsync();
            }
            else
            {
                if (this.OptionName == "brInstutionZoom")
                {
                    crud.ShowClearData = false;
                    grdAutoBrTransTrf.Visibility = Visibility.Hidden;
                    grdOFSTransTrf.Visibility = Visibility.Visible;
                    Gridcolumngenerator();
                }
                // This is the complement of the check above. Trade source, account details and the
                // allocation button are therefore enabled for every option that reaches this
                // branch except "brInstutionZoom".
                if (this.OptionName != "brInstutionZoom")
                {
                    lytTradeSrc.Visibility = laygrpAccDetails.Visibility = lgcpcode.Visibility = Visibility.Visible;
                    crud.EnableButton(ButtonType.Allocation,true);

                }
                lblInstMarker.Visibility = Visibility.Visible;
                IsLoading = true;
                leTrfClAccount.Width = 110;
                lytNewClientName.Width = 230;
                cboProductCat.Width = 120;
                _proxymaster = ServiceFactory.CreateMasterClient();
                _proxymaster.getpoductCodeCompleted += new EventHandler<getpoductCodeCompletedEventArgs>(_proxymaster_getpoductCodeCompleted);
                _proxymaster.getpoductCodeAsync("");
            }
        }
        #region Constructor
        /// <summary>
        /// Zoom constructor: it shows the detail rows behind one selected summary row, using the
        /// transaction date, exchange/book type text, vallan selection and cash segment flag
        /// supplied by the caller.
        /// </summary>
        public AutoBrTransTransfer(string OptionName, Institutionalsumm loRowSelected, DateTime ldTrnDt, string tcExBookTypeVal, Int32 tnVallanSele, Boolean tlCashSegm)
        {
            InitializeComponent();
            this.OptionName = OptionName;
            // The cash segment flag is kept in llCashSegmt and is also sent to the service as the
            // text "true" or "false" (see lcvalue below).
            llCashSegmt = tlCashSegm;
            _CurrActionControl = crud;

            if (this.OptionName == "brInstutionZoom")
            {
                crud.ShowClearData = false;
                grdAutoBrTransTrf.Visibility = Visibility.Hidden;
                grdOFSTransTrf.Visibility = Visibility.Visible;
                Gridcolumngenerator();
                // CrudCall sets the date to today. Because it runs here, before the selected row's
                // date is written below, the caller's date is the one that remains.
                CrudCall();
            }


            spnInstMarker.IsReadOnly = true;
            lblInstMarker.Visibility = Visibility.Visible;

            leTrfClAccount.Width = 110;
            lytNewClientName.Width = 230;
            cboProductCat.Width = 120;
            fnFillAllCombo();
            // Allocation is disabled in the zoom view, whereas the first constructor enables it
            // for non-zoom options.
            crud.EnableButton(ButtonType.Allocation, false);
            Institutionalsumm loSelectRow = new Institutionalsumm();
            loSelectRow = loRowSelected;
            // The header text boxes, date and exchange/book type are filled only when a row was
            // passed in.
            if (loSelectRow != null)
            {
                ctxtClientCd.Text = loSelectRow.icClientcode;
                ctxtClientName.Text = loSelectRow.icClientname;
                ctxtScripCd.Text = loSelectRow.icScripcode;
                ctxtScripName.Text = loSelectRow.icScripname;

                // Round-tripping through a dd/MM/yyyy string keeps only the date part, so a trade
                // date carrying a 14:30 time becomes the same day at midnight.
                DateTime tdDate = DateTime.ParseExact(ldTrnDt.ToString("dd/MM/yyyy"), "dd/MM/yyyy",
                       new CultureInfo("en-GB"));
                dtTransDt.DateTime = tdDate;
                leExchBookType.Text = tcExBookTypeVal;
            }

            IsLoading = true;
            string lcvalue = tlCashSegm ? "true" : "false";

            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.GetOrderwisedetailsCompleted += new EventHandler<GetOrderwisedetailsCompletedEventArgs>(loData_GetOrderwisedetailsCompleted);
            // The client and scrip codes are read back from the text boxes just filled from the
            // row. The block deal value is narrowed to Int16, and "brInstutionZoom" is passed as a
            // literal regardless of OptionName.
            loWebSrv.GetOrderwisedetailsAsync(
                loSelectRow.icExchCode, loSelectRow.icBooktypecode, tnVallanSele, ctxtClientCd.Text, ctxtScripCd.Text, Convert.ToInt16(loSelectRow.inBlockdeal), loSelectRow.inInstMark, loSelectRow.icBuysell, 0, lcvalue, true,
                "brInstutionZoom", 0, null
                );

        }

        #endregion  Constructor
        #region Function

        /// <summary>
        /// Wires the toolbar for the current view: it enables input, defaults the date to today,
        /// blocks a second instance, binds the actions, then disables the buttons and focuses the
        /// date.
        /// </summary>
        private void CrudCall()
        {
            fnEnable(true);
            dtTransDt.EditValue = DateTime.Today;

            AllowMultipleInstance = false;
            #region CRUDEvents
            // Each toolbar lambda returns true after calling its handler, so the toolbar receives
            // success whatever the handler did.
            crud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                fnRefreshClick();
                return true;
            };
            crud.SaveFunc = () =>
            {
                CurrCRUDState = "Save";
                fnSaveClick();
                return true;
            };

            // Clear and info do not update CurrCRUDState, so it keeps the last refresh or save
            // value.
            crud.ClearDataFunc = () =>
            {
                fnClearClick();
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            #endregion CRUDEvents

            //Button Dissable
            BtnEnableDissable(false, false);
            // Focus is set last, after the buttons are disabled, so the date field is where entry
            // starts.
            dtTransDt.Focus();
        }

        #region ROle
        /// <summary>
        /// Role setup currently only binds the shortcut list.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
              
        }
        /// <summary>
        /// Shortcuts on load
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> lods = new List<AppControls.tbllds>();
            // One shortcut entry is registered: Save on Alt + S, tagged TRANSACTIONEDITION.
            lods.Add(new AppControls.tbllds{STr1="Save",STr2="Alt + S",STr3="Save Data",STr4="TRANSACTIONEDITION"});
            ShortcutKeyInfo.FillGrid(lods, true);

        }


        #endregion
        #endregion Function
    }
}
