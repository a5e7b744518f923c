/*
 * Holds the state of a WPF form that collects risk-report parameters and shows the results in a
 * grid. The parameters are dates, percentages, selection criteria, and exchange and firm filters.
 * Both constructors build the visual tree, point _CurrActionControl at navCrud and then call
 * PageLoad. The string constructor first hides the grid, flipper and action bar and sets
 * OptionType, which changes the criteria list FillDetails builds. PageLoad stamps today's date
 * into every date editor before FillDetails reads one of them back, then sizes the form and
 * disables View and Save. FillDetails ends by starting an asynchronous exchange lookup whose
 * result comes back through a completed-event handler.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using AppControls;
using FenraTo.QueryDataProxy;
using FenraTo.AddonProxy;

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    public partial class RelRiskFact : BaseControl, IBaseControl
    {
        private bool tlCategoryclient = false;

        /// <summary>
        /// References to the named elements of the form's layout, editors and grid. They are null
        /// until InitializeComponent runs, so both constructors call it before touching any of
        /// them.
        /// </summary>
        internal DevExpress.Xpf.LayoutControl.LayoutControl LayoutRoot;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lyoutTop;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlctMain;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct1;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct2;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct3;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblTransactionDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtTransactiondate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblCashPayinDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtCashPayindate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblFOPayinDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtFOPayindate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblSelectionCriteria;
        internal DevExpress.Xpf.Editors.ComboBoxEdit cboSelectionCriteria;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct4;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblHairCut;
        internal DevExpress.Xpf.Editors.TextEdit ntxtHaircut;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblOSSales;
        internal DevExpress.Xpf.Editors.TextEdit ntxtOssalesper;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblLoss;
        internal DevExpress.Xpf.Editors.TextEdit ntxtlosspercentage;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblProfit;
        internal DevExpress.Xpf.Editors.TextEdit ntxtProfitpercentage;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct5;
        internal AppControls.ActionControl navCrud;
        internal AppControls.TimeFlipper myFlipper;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct6;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgAccruedInterest;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblCrBalInt;
        internal DevExpress.Xpf.Editors.CheckEdit nchkCrBalInt;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblSetoffBal;
        internal DevExpress.Xpf.Editors.CheckEdit nchkSetoffBal;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblIntAbove;
        internal DevExpress.Xpf.Editors.TextEdit ntxtIntAbove;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblExclFO;
        internal DevExpress.Xpf.Editors.CheckEdit nchkExclFO;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblSetOffCash;
        internal DevExpress.Xpf.Editors.CheckEdit nchkSetOffCash;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblStartDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtStartDate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblEndDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtEndDate;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgExchange;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblExchange;
        internal DevExpress.Xpf.Editors.ComboBoxEdit ccboExchange;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytgFirmnumber;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblFirmnumber;
        internal DevExpress.Xpf.Editors.ComboBoxEdit ccboFirmnumber;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lytGrpSlct7;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblClTypeforComp;
        internal DevExpress.Xpf.Editors.SpinEdit nspnClTypeforComp;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblProdTypeforComp;
        internal DevExpress.Xpf.Editors.SpinEdit nspnProdTypeforComp;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblBDRCode;
        internal DevExpress.Xpf.Editors.SpinEdit nspnBDRCode;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblCommodityDate;
        internal DevExpress.Xpf.Editors.DateEdit dtxtCommodityDate;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblSpan;
        internal DevExpress.Xpf.Editors.DateEdit dtxtSapn;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblPOA;
        internal DevExpress.Xpf.Editors.DateEdit dtxtPOADt;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblClientCategory;
        internal DevExpress.Xpf.Editors.SpinEdit nspnClientCategory;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblSchemePer;
        internal DevExpress.Xpf.Editors.TextEdit ntxtSchemePer;
        internal DevExpress.Xpf.LayoutControl.LayoutItem lblage;
        internal DevExpress.Xpf.Editors.SpinEdit spinage;
        internal DevExpress.Xpf.LayoutControl.LayoutGroup lyoutGrid;
        internal DevExpress.Xpf.Grid.GridControl grdRelRiskFact;
        /// <summary>
        /// Column references for grdRelRiskFact. The numbering has gaps (there is no Col115), and
        /// Col145 is declared ahead of Col144, so a column's number does not give its position or
        /// count.
        /// </summary>
        internal DevExpress.Xpf.Grid.GridColumn Col1;
        internal DevExpress.Xpf.Grid.GridColumn Col2;
        internal DevExpress.Xpf.Grid.GridColumn Col3;
        internal DevExpress.Xpf.Grid.GridColumn Col4;
        internal DevExpress.Xpf.Grid.GridColumn Col5;
        internal DevExpress.Xpf.Grid.GridColumn Col6;
        internal DevExpress.Xpf.Grid.GridColumn Col7;
        internal DevExpress.Xpf.Grid.GridColumn Col8;
        internal DevExpress.Xpf.Grid.GridColumn Col9;
        internal DevExpress.Xpf.Grid.GridColumn Colfreepoarel;
        internal DevExpress.Xpf.Grid.GridColumn Col10;
        internal DevExpress.Xpf.Grid.GridColumn Colfreerelpoa;
        internal DevExpress.Xpf.Grid.GridColumn Col11;
        internal DevExpress.Xpf.Grid.GridColumn Col12;
        internal DevExpress.Xpf.Grid.GridColumn Col13;
        internal DevExpress.Xpf.Grid.GridColumn Col14;
        internal DevExpress.Xpf.Grid.GridColumn Col15;
        internal DevExpress.Xpf.Grid.GridColumn Col16;
        internal DevExpress.Xpf.Grid.GridColumn Col17;
        internal DevExpress.Xpf.Grid.GridColumn Col18;
        internal DevExpress.Xpf.Grid.GridColumn Col19;
        internal DevExpress.Xpf.Grid.GridColumn Col20;
        internal DevExpress.Xpf.Grid.GridColumn Col21;
        internal DevExpress.Xpf.Grid.GridColumn Col22;
        internal DevExpress.Xpf.Grid.GridColumn Col23;
        internal DevExpress.Xpf.Grid.GridColumn Col24;
        internal DevExpress.Xpf.Grid.GridColumn Col25;
        internal DevExpress.Xpf.Grid.GridColumn Col26;
        internal DevExpress.Xpf.Grid.GridColumn Col27;
        internal DevExpress.Xpf.Grid.GridColumn Col28;
        internal DevExpress.Xpf.Grid.GridColumn Col29;
        internal DevExpress.Xpf.Grid.GridColumn Col30;
        internal DevExpress.Xpf.Grid.GridColumn Col31;
        internal DevExpress.Xpf.Grid.GridColumn Col32;
        internal DevExpress.Xpf.Grid.GridColumn Col33;
        internal DevExpress.Xpf.Grid.GridColumn Col34;
        internal DevExpress.Xpf.Grid.GridColumn Col35;
        internal DevExpress.Xpf.Grid.GridColumn Col36;
        internal DevExpress.Xpf.Grid.GridColumn Col37;
        internal DevExpress.Xpf.Grid.GridColumn Col38;
        internal DevExpress.Xpf.Grid.GridColumn Col39;
        internal DevExpress.Xpf.Grid.GridColumn Col40;
        internal DevExpress.Xpf.Grid.GridColumn Col41;
        internal DevExpress.Xpf.Grid.GridColumn Col42;
        internal DevExpress.Xpf.Grid.GridColumn Col43;
        internal DevExpress.Xpf.Grid.GridColumn Col44;
        internal DevExpress.Xpf.Grid.GridColumn Col45;
        internal DevExpress.Xpf.Grid.GridColumn Col46;
        internal DevExpress.Xpf.Grid.GridColumn Col47;
        internal DevExpress.Xpf.Grid.GridColumn Col48;
        internal DevExpress.Xpf.Grid.GridColumn Col49;
        internal DevExpress.Xpf.Grid.GridColumn Col50;
        internal DevExpress.Xpf.Grid.GridColumn Col51;
        internal DevExpress.Xpf.Grid.GridColumn Col52;
        internal DevExpress.Xpf.Grid.GridColumn Col53;
        internal DevExpress.Xpf.Grid.GridColumn Col54;
        internal DevExpress.Xpf.Grid.GridColumn Col55;
        internal DevExpress.Xpf.Grid.GridColumn Col56;
        internal DevExpress.Xpf.Grid.GridColumn Col57;
        internal DevExpress.Xpf.Grid.GridColumn Col58;
        internal DevExpress.Xpf.Grid.GridColumn Col59;
        internal DevExpress.Xpf.Grid.GridColumn Col60;
        internal DevExpress.Xpf.Grid.GridColumn Col61;
        internal DevExpress.Xpf.Grid.GridColumn Col62;
        internal DevExpress.Xpf.Grid.GridColumn Col63;
        internal DevExpress.Xpf.Grid.GridColumn Col64;
        internal DevExpress.Xpf.Grid.GridColumn Col65;
        internal DevExpress.Xpf.Grid.GridColumn Col66;
        internal DevExpress.Xpf.Grid.GridColumn Col6fre6;
        internal DevExpress.Xpf.Grid.GridColumn Col67;
        internal DevExpress.Xpf.Grid.GridColumn Col68;
        internal DevExpress.Xpf.Grid.GridColumn Col69;
        internal DevExpress.Xpf.Grid.GridColumn Col70;
        internal DevExpress.Xpf.Grid.GridColumn Col71;
        internal DevExpress.Xpf.Grid.GridColumn Col72;
        internal DevExpress.Xpf.Grid.GridColumn Col72f;
        internal DevExpress.Xpf.Grid.GridColumn Col73;
        internal DevExpress.Xpf.Grid.GridColumn Col73f;
        internal DevExpress.Xpf.Grid.GridColumn Col74;
        internal DevExpress.Xpf.Grid.GridColumn Col74f;
        internal DevExpress.Xpf.Grid.GridColumn Col75;
        internal DevExpress.Xpf.Grid.GridColumn Col75f;
        internal DevExpress.Xpf.Grid.GridColumn Col76;
        internal DevExpress.Xpf.Grid.GridColumn Col76f;
        internal DevExpress.Xpf.Grid.GridColumn Col77;
        internal DevExpress.Xpf.Grid.GridColumn Col77F;
        internal DevExpress.Xpf.Grid.GridColumn Col78;
        internal DevExpress.Xpf.Grid.GridColumn Col78f;
        internal DevExpress.Xpf.Grid.GridColumn Col79;
        internal DevExpress.Xpf.Grid.GridColumn Col79f;
        internal DevExpress.Xpf.Grid.GridColumn Col80;
        internal DevExpress.Xpf.Grid.GridColumn Col81;
        internal DevExpress.Xpf.Grid.GridColumn Col82;
        internal DevExpress.Xpf.Grid.GridColumn Col83;
        internal DevExpress.Xpf.Grid.GridColumn Col84;
        internal DevExpress.Xpf.Grid.GridColumn Col85;
        internal DevExpress.Xpf.Grid.GridColumn Col86;
        internal DevExpress.Xpf.Grid.GridColumn Col87;
        internal DevExpress.Xpf.Grid.GridColumn Col88;
        internal DevExpress.Xpf.Grid.GridColumn Col89;
        internal DevExpress.Xpf.Grid.GridColumn Col90;
        internal DevExpress.Xpf.Grid.GridColumn Col91;
        internal DevExpress.Xpf.Grid.GridColumn Col92;
        internal DevExpress.Xpf.Grid.GridColumn Col93;
        internal DevExpress.Xpf.Grid.GridColumn Col94;
        internal DevExpress.Xpf.Grid.GridColumn Col95;
        internal DevExpress.Xpf.Grid.GridColumn Col96;
        internal DevExpress.Xpf.Grid.GridColumn Col97;
        internal DevExpress.Xpf.Grid.GridColumn Col98;
        internal DevExpress.Xpf.Grid.GridColumn Col99;
        internal DevExpress.Xpf.Grid.GridColumn Col100;
        internal DevExpress.Xpf.Grid.GridColumn Col101;
        internal DevExpress.Xpf.Grid.GridColumn Col102;
        internal DevExpress.Xpf.Grid.GridColumn Col103;
        internal DevExpress.Xpf.Grid.GridColumn Col104;
        internal DevExpress.Xpf.Grid.GridColumn Col105;
        internal DevExpress.Xpf.Grid.GridColumn Col106;
        internal DevExpress.Xpf.Grid.GridColumn Col107;
        internal DevExpress.Xpf.Grid.GridColumn Col108;
        internal DevExpress.Xpf.Grid.GridColumn Col109;
        internal DevExpress.Xpf.Grid.GridColumn Col110;
        internal DevExpress.Xpf.Grid.GridColumn Colfreepoa;
        internal DevExpress.Xpf.Grid.GridColumn Col111;
        internal DevExpress.Xpf.Grid.GridColumn Col11fd1;
        internal DevExpress.Xpf.Grid.GridColumn Col112;
        internal DevExpress.Xpf.Grid.GridColumn Col113;
        internal DevExpress.Xpf.Grid.GridColumn Colfremf3;
        internal DevExpress.Xpf.Grid.GridColumn Col114;
        internal DevExpress.Xpf.Grid.GridColumn Col116;
        internal DevExpress.Xpf.Grid.GridColumn Col117;
        internal DevExpress.Xpf.Grid.GridColumn Col118;
        internal DevExpress.Xpf.Grid.GridColumn Col119;
        internal DevExpress.Xpf.Grid.GridColumn Col120;
        internal DevExpress.Xpf.Grid.GridColumn Col121;
        internal DevExpress.Xpf.Grid.GridColumn Col122;
        internal DevExpress.Xpf.Grid.GridColumn Col123;
        internal DevExpress.Xpf.Grid.GridColumn Col124;
        internal DevExpress.Xpf.Grid.GridColumn Col125;
        internal DevExpress.Xpf.Grid.GridColumn Col126;
        internal DevExpress.Xpf.Grid.GridColumn Col127;
        internal DevExpress.Xpf.Grid.GridColumn Col128;
        internal DevExpress.Xpf.Grid.GridColumn Col129;
        internal DevExpress.Xpf.Grid.GridColumn Col130;
        internal DevExpress.Xpf.Grid.GridColumn Col131;
        internal DevExpress.Xpf.Grid.GridColumn Col132;
        internal DevExpress.Xpf.Grid.GridColumn Col133;
        internal DevExpress.Xpf.Grid.GridColumn Col134;
        internal DevExpress.Xpf.Grid.GridColumn Col135;
        internal DevExpress.Xpf.Grid.GridColumn Col136;
        internal DevExpress.Xpf.Grid.GridColumn Col137;
        internal DevExpress.Xpf.Grid.GridColumn Col138;
        internal DevExpress.Xpf.Grid.GridColumn Col139;
        internal DevExpress.Xpf.Grid.GridColumn Col140;
        internal DevExpress.Xpf.Grid.GridColumn Col141;
        internal DevExpress.Xpf.Grid.GridColumn Col142;
        internal DevExpress.Xpf.Grid.GridColumn Col143;
        internal DevExpress.Xpf.Grid.GridColumn Col145;
        internal DevExpress.Xpf.Grid.GridColumn Col144;
        internal DevExpress.Xpf.Grid.GridColumn Col146;
        internal DevExpress.Xpf.Grid.GridColumn Col147;
        internal DevExpress.Xpf.Grid.GridColumn Col148;
        internal DevExpress.Xpf.Grid.GridColumn age;
        internal AppControls.EvraNex grvwRelRiskFact;

        /// <summary>
        /// Default construction: a full form with grid, flipper and action bar visible, and
        /// OptionType left empty, so FillDetails builds sixteen criteria.
        /// </summary>
        public RelRiskFact()
        {
            InitializeComponent();
            // Shortcut binding happens only on this path; the string constructor skips it.
            ShortCutBind();
            // Assigned after InitializeComponent because navCrud is null before that call.
            _CurrActionControl = navCrud;
            PageLoad();
        }

        /// <summary>
        /// Compact construction: the layout is built the same way, but only the parameter area
        /// stays visible.
        /// </summary>
        public RelRiskFact(string paraVal)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            // The grid, the flipper and the action bar are collapsed, and the top group is made
            // non-collapsible so the parameter editors cannot be folded away.
            lyoutGrid.Visibility = Visibility.Collapsed;
            myFlipper.Visibility = Visibility.Collapsed;
            lyoutTop.IsCollapsible = false;
            navCrud.Visibility = Visibility.Collapsed;
            // Must be set before PageLoad: FillDetails checks this value when it builds the
            // criteria list, and adds the seventeenth entry only when it equals "BentoClient".
            OptionType = "BentoClient";
            PageLoad();
        }

        /// <summary>
        /// Data-service client. PageLoad and FillDetails each replace it with a new instance from
        /// ServiceFactory, so it is never null after construction. loWeb starts null and is not
        /// assigned in this file.
        /// </summary>
        QuanevoDataServiceClient objService = null;
        AddonServiceClient loWeb = null;

        string tcClientcode = string.Empty, tcClientname = string.Empty, tcBranchcode = string.Empty;
        string p_Error = string.Empty;
        string lcXmlFileName = string.Empty;
        string lc_Option = string.Empty;
        string tcDematfilter = string.Empty;
        string CsvFileName = string.Empty;

        /// <summary>
        /// Unlike the lists below it, this one starts as an empty list. The others are null until
        /// assigned, so any code that reads them must run after they are filled.
        /// </summary>
        List<Model.GetMarRiskMonitor> _listCriteria = new List<Model.GetMarRiskMonitor>();
        List<Model.tblDates> loDates = null;
        List<Model.GetMarRiskMonitor> SelCri = null;
        List<tbllds> lstShortcutInfo = null;
        List<Model.ListContainer> mList = null;
        List<Model.ModelRelRiskFact> FillRelRiskFact = null;
        List<Model.ListContainer> mContainer = null;
        List<Model.RelRiskFactParam> _listParam = null;

        /// <summary>
        /// All date defaults are taken once, at construction, from the local clock.
        /// </summary>
        DateTime tdDpStartdate = DateTime.Today;
        DateTime tdDpenddate = DateTime.Today;
        DateTime tdMarketdate = DateTime.Today;
        /// <summary>
        /// Formats today as day/month/year text and parses it back with the en-GB culture. Any time
        /// part is already zero in Today, so the result is midnight of the current day, the same
        /// value as DateTime.Today.
        /// </summary>
        DateTime tdTransactiondate = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

        /// <summary>
        /// Numeric options all start at zero, so any option that is never read from the form is
        /// passed on as zero.
        /// </summary>
        double tnBentopoolcharge = 0, tnIntercharge = 0, tnOffmarket = 0;
        int tnInpercentage = 0, tnBothside = 0, tnPerscriponlyonce = 0, tnExcludePOA = 0;

        DevExpress.Xpf.Core.DXWindow dxFinZoom = new DevExpress.Xpf.Core.DXWindow();
        DematCharges sDelayedPayCharges = new DematCharges();

        /// <summary>
        /// These four check editors are created in code rather than declared among the layout
        /// fields. A later reference to them therefore never finds null unless something reassigns
        /// them.
        /// </summary>
        DevExpress.Xpf.Editors.CheckEdit nchkEntireExchange = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit nchkEntireFirmnumber = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit nchkAccruedInterest = new DevExpress.Xpf.Editors.CheckEdit();
        DevExpress.Xpf.Editors.CheckEdit nchkDelayPayChrg = new DevExpress.Xpf.Editors.CheckEdit();

        /// <summary>
        /// Flags paired with the check editors above. The entire-exchange and entire-firm flags
        /// start on; the accrued-interest and delayed-pay flags start off.
        /// </summary>
        bool lbnchkEntireExchange = true;
        bool lbnchkEntireFirmnumber = true;
        bool lbnchkAccruedInterest = false;
        bool lbnchkDelayPayChrg = false;

        string OptionType = String.Empty;
        int tnAngleselection = 0;
        double tnHaircut = 0, tnlosspercentage = 0, tnProfitpercentage = 0;
        int tnExcludevb = 0, tnIgnorespan = 0, tnIgnorecusaaccount = 0, tnClearbalance = 0;
        double tnOssalesper = 0.0;
        int tnClearStocks = 0;
        string tcBackend = "Oracleyn";
        string tcDatacriteria = string.Empty;
        string tcDbfalias = String.Empty;
        string tcExchangeFilter = string.Empty;
        string lcIudsstring = string.Empty;
        string lcCudsstring = string.Empty;
        string lcFirmstring = string.Empty;
        int tnBalancemargin = 0, tnProductgroup = 0, tnClitypeusd = 0, tnProdtypeusd = 0, tnBdrcodeusd = 0, tnClicatusd = 0, tnage = 0;
        int tnChargeInterest = 0, tnCreditInterest = 0, tnExcludefo = 0, tnSetoff = 0, tnDpCharges = 0;
        double tnChargeabove = 0.0, tnSchemeper = 0;

        string lcExchangecode = string.Empty;
        string lcFirmcode = string.Empty;
        string tcComFirmnumber = string.Empty;
        string tcFilename = string.Empty;
        string lcFullPath = string.Empty;
        string strFormat = string.Empty;
        List<string> lstFields = null;
        string strValue = string.Empty;

        /// <summary>
        /// These text fields start as null, not empty. A check against string.Empty does not match
        /// them until they are assigned.
        /// </summary>
        String lcTransactionDate = null, lcCashPayinDate = null, lcFOPayinDate = null, lcStartDate = null, lcEndDate = null, lcLossPer = null, lcProfitPer = null;
        String lcHaircut = null, lcOssalesper = null, lcClearStock = null, lcProductGroup = null, lcCategoryClient = null, lcIgnoreSpan = null, lcClearFinBalance = null, lcBalMargin = null;
        String lcIgnoreMaxPos = null, lcExchangeString = null, lcFirmString = null;
        String lcAccruedInterest = null;

        RelMarZoom loRelMarZoom = null;

        List<Model.ExchangeMaster> _listExchange = null;
        List<Model.GetFirmMaster> _listFirm = null;

        /// <summary>
        /// Switches all the accrued-interest sub-editors on or off together, so the interest
        /// options can only be edited as one group. nchkDelayPayChrg is the only one null-checked;
        /// it is set at declaration, so it is only skipped if something later clears it.
        /// </summary>
        private void EnableOnAccured(bool isTrue)
        {
            nchkCrBalInt.IsEnabled = isTrue;
            nchkSetOffCash.IsEnabled = isTrue;
            if (nchkDelayPayChrg != null)
                nchkDelayPayChrg.IsEnabled = isTrue;
            ntxtIntAbove.IsEnabled = isTrue;
            nchkExclFO.IsEnabled = isTrue;
            nchkSetoffBal.IsEnabled = isTrue;
            dtxtStartDate.IsEnabled = isTrue;
            dtxtEndDate.IsEnabled = isTrue;
        }

        /// <summary>
        /// Load sequence shared by both constructors. It creates the service client, seeds the
        /// dates, fills the criteria, enlarges the control, resets the column chooser, wires the
        /// buttons, disables View and Save, and queues focus on the transaction date.
        /// </summary>
        private void PageLoad()
        {
            objService = ServiceFactory.CreateQuanevoDataClient();
            // All eight date editors get the same midnight-today value, so on first load every
            // date parameter equals the transaction date.
            dtxtTransactiondate.EditValue = tdTransactiondate;
            dtxtCommodityDate.EditValue = tdTransactiondate;
            dtxtStartDate.EditValue = tdTransactiondate;
            dtxtEndDate.EditValue = tdTransactiondate;
            dtxtCashPayindate.EditValue = tdTransactiondate;
            dtxtFOPayindate.EditValue = tdTransactiondate;
            dtxtSapn.EditValue = tdTransactiondate;
            dtxtPOADt.EditValue = tdTransactiondate;
            // FillDetails parses the transaction date editor's display text, so the dates are
            // assigned before this call.
            FillDetails();
            // Width and Height are tripled in place. In WPF an unset Width or Height is NaN and
            // stays NaN after multiplying, so the tripling only changes a size that was already
            // set.
            this.Width = this.Width * 3;
            this.Height = this.Height * 3;
            // Gives the grid view a fresh default column-chooser state, so the chooser starts from
            // defaults on each load.
            grdRelRiskFact.View.ColumnChooserState = new DevExpress.Xpf.Core.DefaultColumnChooserState();
            ButtonFuncCall();
            // View and Save are disabled after ButtonFuncCall, so both start off whatever that
            // call enabled.
            navCrud.EnableButton(ButtonType.View, false);
            navCrud.EnableButton(ButtonType.Save, false);
            // The focus call is handed to the control's Dispatcher instead of running inline, so
            // the transaction date editor is focused after the current load work.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action(() =>
            {
                dtxtTransactiondate.Focus();
            }));
        }

        /// <summary>
        /// Builds the selection-criteria list, binds it to the combo box, then starts the
        /// asynchronous exchange request for the chosen transaction date. The result is delivered
        /// to objService_GetExchangeDetailsCompleted, not returned here.
        /// </summary>
        public void FillDetails()
        {
            // Marks the base control as loading before the asynchronous request starts. Nothing in
            // this method sets it back.
            base.IsLoading = true;
            // A new list is built on every call, so calling FillDetails again replaces the combo's
            // items instead of appending to them. The default constructor gets sixteen entries;
            // the string constructor gets seventeen.
            SelCri = new List<Model.GetMarRiskMonitor>();
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Clear Stocks" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Product Group" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Categorized Clients" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore Span" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Clear Financial Balance" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Balance Margin" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore Max Position" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Demat Charges" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Login Firm Setting" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Master Span Pickup" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Future Receipt" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Exclude Suspended Scrip" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore POA Margin Benefit" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore CUSA Account" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Deduct Today VAR" });
            SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore Funded Stocks" });

            // OptionType is only "BentoClient" when the string constructor set it before PageLoad.
            if (OptionType == "BentoClient")
                SelCri.Add(new Model.GetMarRiskMonitor() { Criteria = "Ignore POA Valuation" });

            // Display and value members both name Criteria, so the combo's selected value is the
            // criterion text itself, such as "Balance Margin".
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            // A fresh client is created here and the handler is attached to it. Repeated calls
            // therefore subscribe on new instances, rather than stacking handlers on one client.
            objService = ServiceFactory.CreateQuanevoDataClient();
            // The editor text goes through Helper.year4Dig and is then parsed strictly as
            // dd/MM/yyyy with en-GB rules. Text not in day, month, four-digit-year order makes
            // ParseExact throw a FormatException before the request is sent.
            DateTime ldDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            objService.GetExchangeDetailsCompleted += new EventHandler<GetExchangeDetailsCompletedEventArgs>(objService_GetExchangeDetailsCompleted);
            // Sends the parsed date, a fixed string argument and a null user state. The call
            // returns at once and the exchange data arrives later in the completed handler.
            objService.GetExchangeDetailsAsync(ldDate, "MultiFirmC2015", null);
        }

        /// <summary>
        /// Runs once when the OptionHistory call completes, and only detaches itself from loWeb.
        /// Delegate removal matches on target and method, so the new delegate here removes the one
        /// added earlier. Later calls on the same client then do not fire this handler again.
        /// </summary>
        private void _AddonProxy_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            loWeb.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
        }
    }
}
