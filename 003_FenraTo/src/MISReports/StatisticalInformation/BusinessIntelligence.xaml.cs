/*
 * Drives one report screen that the constructor's option string turns into either a Business
 * Intelligence view (order details, bank reconciliation, reversal status) or one of four stock
 * pledge/unpledge screens. It does this by showing, hiding and relabelling layout items and by
 * building grid columns from pipe-delimited specs in GridGenerator. The CRUD toolbar calls
 * RefreshClick, SaveClick, ExcelClick and InfoClick. RefreshClick and SaveClick read the date
 * editors, amount boxes and include-criteria combo text and call the MIS reports service
 * asynchronously; the completion handlers decode a ListContainer envelope and bind the two grids.
 * For order details, client rows arrive as zip names that FillGridDataCall and
 * _AddonProxy_FiletoClszipCompleted fetch one at a time. The option string, pledge code and the DP
 * code and ID from leDpdetails are shared by every service call, and Dispose aborts the clients
 * and clears all state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Threading;
using System.Reflection;

using AppControls;
using Model;
using FenraTo.MISReportProxy;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using TalteTra;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using System.Globalization;
using Native = DevExpress.Xpf.Editors.Validation.Native;
using DXTabItem = DevExpress.Xpf.Core.DXTabItem;

namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for BusinessIntelligence.xaml
    /// </summary>

    public partial class BuisnessIntelligence : BaseControl, IBaseControl
    {
        #region "Global Variables"

        /// <summary>
        /// Fixed date that RefreshClick sends as both the start and the end of the range when the
        /// criteria is Bank Reconciliation or Reversal Status, in place of the user's dates.
        /// </summary>
        private DateTime ldDummyDate;
        /// <summary>
        /// Keeps the BusinessIntelSC in mainlayout's DataContext, so XAML bindings under mainlayout
        /// read and write it. Only the Business Intelligence branch of the constructor assigns one,
        /// and Dispose sets it back to null.
        /// </summary>
        public BusinessIntelSC BuinessIntelligenceTxt
        {
            get { return (BusinessIntelSC)mainlayout.DataContext; }
            set { mainlayout.DataContext = value; }
        }

        /// <summary>
        /// Queue of zip names taken from the order-details result. FillGridDataCall requests the
        /// head entry, and the completion handler removes it. It stays null until the first
        /// order-details result that has zip entries.
        /// </summary>
        private List<string> FileList = null;
        /// <summary>
        /// Summary rows for grdBuisness in order-details mode, taken from the first container of
        /// the business details result.
        /// </summary>
        private List<BusinessIntelSC> lstDetail = new List<BusinessIntelSC>();
        /// <summary>
        /// Accumulates client rows from every fetched zip. It is replaced with an empty list before
        /// each fetch chain starts, and it is bound to grdBuisClient only once the queue is empty.
        /// </summary>
        private List<BusinessIntelSC> lstDetail1 = new List<BusinessIntelSC>();
        /// <summary>
        /// Rows from the second container of the pledge/unpledge result. They are bound to
        /// grdBuisness, the grid titled Pledge Details or UnPledge Details depending on the option.
        /// </summary>
        private List<PledgeUnpledgeSC> lstpledge = new List<PledgeUnpledgeSC>();
        /// <summary>
        /// Rows from the first container of the pledge/unpledge result, bound to grdBuisClient when
        /// it is not empty.
        /// </summary>
        private List<PledgeUnpledgeSC> lstUnpledge = new List<PledgeUnpledgeSC>();
        /// <summary>
        /// Items of the include-criteria combo. RefreshClick, SaveClick and the popup handler find
        /// a selected item by matching its text with Contains, so every string added here must stay
        /// identical to the string tested there.
        /// </summary>
        private List<SelectCrit> lstSele = new List<SelectCrit>();
        /// <summary>
        /// Rows for the shortcut-key panel: the action name in STr1, the key in STr2, the
        /// description in STr3 and, for Save, a role key in STr4.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// The three Business Intelligence criteria. STr1 is the display text that every later test
        /// compares against, and STr2 is the value member.
        /// </summary>
        private List<tbllds> lstCriteria = null;
        /// <summary>
        /// DP entries from GetBenid. The first entry supplies the default DP code and ID.
        /// </summary>
        private List<GetBenMaster> _Benid = null;
        /// <summary>
        /// Grids to export, matched by index with ListsheetNames: grid i is written to the sheet
        /// named at position i.
        /// </summary>
        private List<GridControl> ListGrid = new List<GridControl>();
        private List<string> ListsheetNames = new List<string>();
        /// <summary>
        /// Decoded result envelope. Which index holds which list depends on the service call that
        /// filled it.
        /// </summary>
        private List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Zip descriptors for order-details client rows. Only their ZipName values are used to
        /// build FileList.
        /// </summary>
        private List<clsZipFile> mContainer1 = null;
        /// <summary>
        /// Single-entry list that wraps one fetched zip, because DeSerializeLarge is given a list.
        /// </summary>
        private List<clsZipFile> _lo = new List<clsZipFile>();
        private List<ModMakerChecker> lstBankReco = null;
        private List<ReversalStatusSC> lstReversalStatus = null;

        /// <summary>
        /// Used in the constructor to read the license value that decides whether extra include
        /// criteria and the DP lookup are added.
        /// </summary>
        private App app = (App)Application.Current;
        /// <summary>
        /// Addon service client shared by the role check, option-history logging and zip fetches.
        /// CheckRole, ExcelClick, GenReportHed and the business details handler each store a new
        /// client here. FillGridDataCall subscribes to whatever client this field holds, so the
        /// field must be set before that method is called.
        /// </summary>
        private AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// MIS reports client. FillPledgecode, RefreshClick and SaveClick each create a new one.
        /// Completion handlers detach themselves from the instance the field holds when they run.
        /// </summary>
        private MISReportsServiceClient mclient = null;
        private QuanevoDataServiceClient loData = null;

        /// <summary>
        /// DP code and ID passed to every GetPldgeUnPledgeDetails and SaveData call. They are set
        /// from the first GetBenid entry or from the leDpdetails popup, and they stay empty when no
        /// DP list is loaded.
        /// </summary>
        private string tcDpCode = string.Empty;
        private string tcDpID = string.Empty;
        /// <summary>
        /// Mode key from the constructor. Almost every method branches on it, so a new mode must be
        /// added to each of those tests.
        /// </summary>
        private string option = string.Empty;
        /// <summary>
        /// Pipe-delimited column specs that GridGenerator fills and passes to SearchBox.Generate.
        /// Entry i of each string describes column i.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        /// <summary>
        /// Report header text, always ending in '|'. It is passed to the Excel export and set as
        /// the grid views' custom header.
        /// </summary>
        private string sRepHdr = string.Empty;
        private string lcExcelFilename = string.Empty;
        private string lcSheetName = string.Empty;
        /// <summary>
        /// Passed to the single-grid export for 2799 and 2803. Nothing in the shown code assigns it
        /// a non-empty value.
        /// </summary>
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;

        /// <summary>
        /// Column builder. GridGenerator replaces it on each call, and Dispose clears the columns
        /// of the grid it last built.
        /// </summary>
        private SearchBox gridColGenerate = new SearchBox();
        /// <summary>
        /// After GridGenerator case 3 or 4 this holds a reference to grdBuisness or grdBuisClient,
        /// not a separate grid.
        /// </summary>
        private GridControl dgGrid = new GridControl();

        /// <summary>
        /// Trimmed display text of the selected Business Intelligence criteria, set by the
        /// selection-changed handler.
        /// </summary>
        private string lcSelectedText = string.Empty;
        #endregion

        #region "Constructor"

        /// <summary>
        /// OptType picks one of five layouts: "brSEBIInspec2625", "brSEBIInspec2772",
        /// "brSEBIInspec2799", "brSEBIInspec2803", or any other string for Business Intelligence.
        /// The mode is fixed for the life of the control.
        /// </summary>
        public BuisnessIntelligence(string OptType)
        {
            InitializeComponent();
            option = OptType;
            // 2625 and 2772 share the pledge/unpledge layout with two grids. Only 2625 also shows
            // the pledgee code row, and 2772 changes the layout further at the end of this block.
            if (option == "brSEBIInspec2625" || option == "brSEBIInspec2772")
            {
                #region "Stocks Pledge/ Unpledge"

                if (option == "brSEBIInspec2625")
                {
                    lyPledgeecode.Visibility = Visibility.Visible;
                }
                lySelection.Visibility = Visibility.Collapsed;
                lyamt.Visibility = Visibility.Collapsed;
                lyspandate.Visibility = Visibility.Visible;
                lyinclude.Visibility = Visibility.Visible;
                // Chained assignment: the shortage row and the future-date row become visible
                // together.
                lyShortage.Visibility = lyFuturedate.Visibility = Visibility.Visible;
                ccboIncludeCriteria.Width = 110;

                // In pledge modes the start and end date editors are relabelled as transaction
                // date and market date. RefreshClick still reads them as fromDate and toDate.
                lystDate.Label = "Transaction Date";
                lyenddate.Label = "Market Date";
                CRUD.ShowSave = true;
                tabDateCrit.Header = "Pledge Details";
                tabClientCrit.Header = "UnPledge Details";
                tabClientCrit.Width = 132;
                // Layout 3 puts pledge columns, with the Stock Value total, on grdBuisness. Layout
                // 4 puts unpledge columns on grdBuisClient.
                GridGenerator(3);
                GridGenerator(4);
                // BeginInvoke queues the focus call on the dispatcher, so it runs after the
                // constructor has returned rather than during it.
                Dispatcher.BeginInvoke(() => { dtFromdate.Focus(); });
                txtBrFund.Text = "0.0"; txtFundReq.Text = "0.0"; txtMinDrBal.Text = "0.0"; txtMinScripVal.Text = "0.0";
                grVwgrdBuisness.ReportCode = "464";
                grVwgrdBuisClient.ReportCode = "465";
                // Stays disabled until "Include Future Transfer" is selected.
                // ccboIncludeCriteria_PopupClosed re-evaluates this each time the popup closes.
                dtFuturedate.IsEnabled = false;
                lstSele.Add(new SelectCrit() { ComboValue = "Include Margin A/c" });
                lstSele.Add(new SelectCrit() { ComboValue = "Include Clear Balance" });
                lstSele.Add(new SelectCrit() { ComboValue = "Include Future Transfer" });
                // The three extra criteria and the DP code lookup are added only when
                // Helper.MyCondition() returns true or the license value equals one of the listed
                // strings. Otherwise leDpdetails is never filled and tcDpCode and tcDpID stay
                // empty.
                if (Helper.MyCondition() || app.lcLicVal == "BPL-000004" || app.lcLicVal == "BEB-000001" || app.lcLicVal == "SRS-000001" || app.lcLicVal == "FOR-000001" || app.lcLicVal == "NSB-000001" || app.lcLicVal == "REN-000001")
                {
                    lstSele.Add(new SelectCrit() { ComboValue = "Include Cash Var Margin" });
                    lstSele.Add(new SelectCrit() { ComboValue = "Include Expected Payout" });
                    lstSele.Add(new SelectCrit() { ComboValue = "Excl Non MTF Stk" });
                    FillDpCode();
                }
                // Added for both 2625 and 2772, but only 2625 turns this selection into the POA
                // flag in RefreshClick and SaveClick.
                lstSele.Add(new SelectCrit() { ComboValue = "POA Stock Process" });
                // ItemsSource is assigned only after every item has been added, and index 0
                // ("Include Margin A/c") starts selected.
                this.ccboIncludeCriteria.ItemsSource = lstSele; this.ccboIncludeCriteria.SelectedIndex = 0;
                ccboIncludeCriteria.PopupClosed += new ClosePopupEventHandler(ccboIncludeCriteria_PopupClosed);

                // Loads pledge codes asynchronously. For 2772 the completion handler keeps only
                // codes with nExchange equal to 1.
                FillPledgecode();
                if (option == "brSEBIInspec2772")
                {
                   // 2772 hides the fund, borrowed fund, future date and minimum debit rows and
                   // shows the DP code row. The margins below move the remaining rows to fill the
                   // gap.
                   lyFund.Visibility= lyBrFund.Visibility= lyFuturedate.Visibility= lyMinDrBal.Visibility= Visibility.Collapsed;
                   lyDpDt.Visibility = Visibility.Visible;
                   lyDpDt.Label = "Pledge DP Code ";
                   leDpdetails.Width = 110;
                   lyinclude.Margin = new Thickness(-215, 30, 0, 0);
                   lyShortage.Margin = new Thickness(0, -30, 0, 0);
                   lyAction.Margin = new Thickness(0, 15, 0, 0);
                }
                #endregion
            }
            else if (option == "brSEBIInspec2799")
            {
                #region "Exchange Stock UnPledge"

                // Exchange Stock UnPledge uses a single grid. The second tab is collapsed, so only
                // grdBuisness is used.
                lyPledgeecode.Visibility = lyspandate.Visibility = lyinclude.Visibility = lyShortage.Visibility = Visibility.Visible;
                lySelection.Visibility = lyamt.Visibility = lyExcludeShort.Visibility = Visibility.Collapsed;
                ccboIncludeCriteria.Width = 110;
                // Explicit tab order runs through the editors as they appear after the relabelling
                // and margin changes below.
                dtFromdate.TabIndex = 0;
                dtTodate.TabIndex = 1;
                dtspandate.TabIndex = 2;
                dtShortage.TabIndex = 3;
                txtMinDrBal.TabIndex = 4;
                ccboIncludeCriteria.TabIndex = 5;
                cmbPledgeCode.TabIndex = 6;
                txtMinScripVal.TabIndex = 7;
                leDpdetails.TabIndex = 8;
                lystDate.Label = "Transaction Date";
                lyenddate.Label = "Market Date";
                CRUD.ShowSave = true;
                tabDateCrit.Header = "UnPledge Details";
                tabClientCrit.Visibility = Visibility.Collapsed;
                tabClientCrit.Width = 132;
                // Layout 6 builds the unpledge quantity and value columns on grdBuisness.
                GridGenerator(6);
                Dispatcher.BeginInvoke(() => { dtFromdate.Focus(); });
                txtMinScripVal.Text = "0.0"; txtMinDrBal.Text = "0.0"; txtBrFund.Text = "0.0"; txtFundReq.Text = "0.0";
                grVwgrdBuisness.ReportCode = "997";
                lstSele.Add(new SelectCrit() { ComboValue = "Include Margin A/c" });
                lstSele.Add(new SelectCrit() { ComboValue = "Include Clear Balance" });
                // "Exclude Shortage" is a combo item in this mode. RefreshClick and SaveClick read
                // it from the combo text for 2799 and 2803 instead of from chkExInShortage.
                lstSele.Add(new SelectCrit() { ComboValue = "Exclude Shortage" });
                lstSele.Add(new SelectCrit() { ComboValue = "Include Cash Var Margin" });
                lstSele.Add(new SelectCrit() { ComboValue = "Excl Non MTF Stk" });
                // Unlike the 2625/2772 branch, this branch loads the DP list without the license
                // check.
                FillDpCode();
                this.ccboIncludeCriteria.ItemsSource = lstSele; this.ccboIncludeCriteria.SelectedIndex = 0;
                ccboIncludeCriteria.PopupClosed += new ClosePopupEventHandler(ccboIncludeCriteria_PopupClosed);
                FillPledgecode();
                lyFund.Visibility = lyBrFund.Visibility = lyFuturedate.Visibility = Visibility.Collapsed;
                lyDpDt.Visibility = lyMinDrBal.Visibility = Visibility.Visible;
                lyDpDt.Label = "Pledge DP Code ";
                // txtMinScripVal is labelled "Funds Upto" here because, for 2799 and 2803,
                // RefreshClick and SaveClick send its value as the funds amount.
                lyMinScripValue.Label = "Funds Upto";
                lyMinDrBal.Label = "Min. Dr Balance";
                leDpdetails.Width = 110;
                lyinclude.Label = "Select. Criteria";
                lyinclude.Margin = new Thickness(-205, 30, 0, 0);
                lyShortage.Margin = new Thickness(0, -30, 0, 0);
                lyAction.Margin = new Thickness(0, 15, 0, 0);
                #endregion
            }
            else if (option == "brSEBIInspec2803")
            {
                #region "Exchange Stock Pledge"

                // This branch neither adds items to lstSele nor sets the combo's ItemsSource, so
                // the include-criteria flags come from whatever text the combo shows.
                lyPledgeecode.Visibility = lyDpDt.Visibility = Visibility.Visible;
                // The end date row and the minimum scrip value row are hidden. RefreshClick still
                // parses dtTodate and reads txtMinScripVal, which the next lines preset to "0.0".
                lySelection.Visibility = lyamt.Visibility = lyenddate.Visibility = lyMinScripValue.Visibility = Visibility.Collapsed;
                this.tabClientCrit.Visibility = Visibility.Collapsed;
                txtMinScripVal.Text = "0.0"; txtMinDrBal.Text = "0.0"; txtBrFund.Text = "0.0"; txtFundReq.Text = "0.0";
                lystDate.Label = "Transaction Date";
                lyDpDt.Label = "Pledge DP Code ";

                this.tabDateCrit.Header = "Pledge Details";
                CRUD.ShowSave = true;
                tabClientCrit.Width = 132;
                this.leDpdetails.Width = 150;
                this.lyPledgeecode.Margin = new Thickness(212, -30, 0, 0);
                this.lyAction.Margin = new Thickness(0, 15, 0, 0);
                Dispatcher.BeginInvoke(() => { dtFromdate.Focus(); });
                // Each grid view carries a report code string that is set per mode here and in the
                // business details handler.
                grVwgrdBuisness.ReportCode = "1001";
                FillDpCode();
                FillPledgecode();
                GridGenerator(7);
                // Lays out the main group horizontally for this mode.
                lymain.Orientation = Orientation.Horizontal;
                #endregion
            }
            else
            {
                #region "Business Intelligence"

                // Creates the bound object before FillCombo and GridGenerator so that bindings
                // under mainlayout have a target.
                BuinessIntelligenceTxt = new BusinessIntelSC();
                // Layout 1 is the order summary on grdBuisness and layout 2 the client detail on
                // grdBuisClient. The business details handler later rebuilds grdBuisness for the
                // chosen criteria.
                FillCombo();
                GridGenerator(1);
                GridGenerator(2);
                Dispatcher.BeginInvoke(() => { ccboCriteria.Focus(); });

                #endregion
            }
            // Runs for every mode after the branch-specific setup: it wires the toolbar delegates
            // and sets every date editor to today.
            CrudCall();
            ShortCutBind();
            // Save is role-checked for 2625, 2803 and 2799. 2772 is not passed to CheckRole.
            if (option == "brSEBIInspec2625" || option == "brSEBIInspec2803" || option == "brSEBIInspec2799") CheckRole();
        }

        /// <summary>
        /// Asks the addon service for the role tied to the current mode. The role keys are the same
        /// strings that ShortCutBind stores in STr4 for the Save row. Any option other than 2625
        /// and 2799 reaching the last branch uses the exchange pledge key.
        /// </summary>
        private void CheckRole()
        {
            _AddonProxy = ServiceFactory.CreateAddonServiceClient();
            _AddonProxy.GetRolesDetailsCompleted += _AddonProxy_GetRolesDetailsCompleted;
            if (option == "brSEBIInspec2625")
                _AddonProxy.GetRolesDetailsAsync("STOCKPLEDGEUNPLEDGE", "", "");
            else if (option == "brSEBIInspec2799")
                _AddonProxy.GetRolesDetailsAsync("EXCHSTOCKUNPLEDGE", "", "");
            else
                _AddonProxy.GetRolesDetailsAsync("EXCHSTOCKPLEDGE", "", "");
        }

        /// <summary>
        /// Detaches itself first, so a later role request does not run this handler twice. On a
        /// service error it returns without changing the Save button. Otherwise the first result
        /// element, converted to bool, enables or disables Save and triggers a message when it is
        /// false.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            CRUD.EnableButton(ButtonType.Save, Convert.ToBoolean(e.Result[0]));
            if (Convert.ToBoolean(e.Result[0]) == false)
            {
                MessageHelper.Show("You do not have rights to access this option");
            }
        }

        /// <summary>
        /// Shows the loading overlay, which loData_GetBenidCompleted clears, and starts the DP list
        /// request on a new data client stored in loData.
        /// </summary>
        private void FillDpCode()
        {
            IsLoading = true;
            loData = ServiceFactory.CreateQuanevoDataClient();
            loData.GetBenidCompleted += new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
            loData.GetBenidAsync("");
        }

        /// <summary>
        /// Shows the loading overlay, which mclient_getPledgeCodeCompleted clears. It replaces
        /// mclient, so it must not overlap another pending call that relies on the old instance.
        /// </summary>
        private void FillPledgecode()
        {
            IsLoading = true;
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.getPledgeCodeCompleted += new EventHandler<getPledgeCodeCompletedEventArgs>(mclient_getPledgeCodeCompleted);
            mclient.getPledgeCodeAsync();
        }

        /// <summary>
        /// Connects the toolbar buttons to this control's methods and makes it the current action
        /// control. A Save delegate is assigned only for the four pledge modes.
        /// </summary>
        private void CrudCall()
        {
            CRUD.RefreshFunc = new Func<bool>(RefreshClick);
            CRUD.ExportToExcelFunc = new Func<bool>(ExcelClick);
            CRUD.InfoFunc = new Func<bool>(InfoClick);
            if (option == "brSEBIInspec2625" || option == "brSEBIInspec2772" || option == "brSEBIInspec2799" || option == "brSEBIInspec2803") CRUD.SaveFunc = new Func<bool>(SaveClick);
            _CurrActionControl = CRUD;
            // Each date editor starts at today's date. RefreshClick and SaveClick later read these
            // editors back through their display text.
            dtFromdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtTodate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtspandate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtShortage.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtFuturedate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtPOAdate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }

        /// <summary>
        /// Returning true tells the toolbar the action was handled; setting the flag shows the
        /// shortcut panel filled by ShortCutBind.
        /// </summary>
        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Excel and Refresh rows are always listed. A Save row is added only for pledge modes, and
        /// every mode except 2772 carries the role key that CheckRole requests.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (option == "brSEBIInspec2772")
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            else if (option == "brSEBIInspec2625")
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "STOCKPLEDGEUNPLEDGE" });
            else if (option == "brSEBIInspec2803")
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EXCHSTOCKPLEDGE" });
            else if (option == "brSEBIInspec2799")
                lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "EXCHSTOCKUNPLEDGE" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        #endregion

        #region "Custom Methods

        /// <summary>
        /// Builds the criteria list and selects its first entry before subscribing to
        /// SelectedIndexChanged, so that initial selection does not run the handler and the date
        /// and amount editors start editable.
        /// </summary>
        private void FillCombo()
        {
            lstCriteria = new List<tbllds>();
            lstCriteria.Add(new tbllds { STr1 = "Order Details", STr2 = "1" });
            lstCriteria.Add(new tbllds { STr1 = "Bank Reconciliation", STr2 = "2" });
            lstCriteria.Add(new tbllds { STr1 = "Reversal Status", STr2 = "3" });
            this.ccboCriteria.ItemsSource = lstCriteria;
            this.ccboCriteria.ValueMember = "STr2";
            this.ccboCriteria.DisplayMember = "STr1";
            this.ccboCriteria.SelectedIndex = 0;
            this.ccboCriteria.SelectedIndexChanged += new System.Windows.RoutedEventHandler(this.ccboCriteria_SelectedIndexChanged);
        }

        /// <summary>
        /// Maps a layout number to a target grid and a column spec: 0 bank reconciliation, 1 order
        /// summary, 2 client detail, 3 pledge, 4 unpledge, 5 reversal status, 6 exchange unpledge,
        /// 7 exchange pledge. Any other number only clears the spec strings. Each case first clears
        /// the target grid's columns, so calling it again replaces the layout instead of adding to
        /// it.
        /// </summary>
        private void GridGenerator(int tnAngleSelection)
        {
            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcDataType = string.Empty;
            lcColumnWidth = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            if (tnAngleSelection == 0)
            {
                grdBuisness.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Bank reconciliation columns. Field names must match the ModMakerChecker
                // properties that the business details handler binds to grdBuisness.
                lcFieldHeader = "Voucher Date|Voucher #|Bank Code|Exchange|Branch Code|Voucher Amount|Contra|Token No";
                lcFieldName = "CBDATE|CBNUMBER|CBANKCODE|EXCHANGE|CBRANCHCODE|NVOUCHERAMT|CCONTRA|TotalVoucherAmount";
                lcDataType = "D|C|C|C|C|N2|C|N";
                lcColumnWidth = "80|120|80|80|80|100|50|90";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisness, "", false, "", "");
            }
            if (tnAngleSelection == 1)
            {
                grdBuisness.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Order summary: date, segment and the above/below order counts, matched to
                // BusinessIntelSC properties.
                lcFieldHeader = "Trans.Date|Segment|Above Order|Below Order";
                lcFieldName = "DTRANSACTIONDATE|CSEGMENT|NABOVEORDER|NBELOWORDER";
                lcDataType = "D|C|N|N";
                lcColumnWidth = "80|80|80|80";
                lcColumnVisible = "Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisness, "", false, "", "");
            }
            if (tnAngleSelection == 2)
            {
                grdBuisClient.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Client detail with 38 columns. The visible string shows the first thirteen,
                // through Below Order, and generates all the hierarchy code and name columns after
                // them as hidden.
                lcFieldHeader = "Trans.Date|Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader |Introducer Code|Relationship Code|Segment|Above Order|Below Order|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|FIBSACCT|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CSEGMENT|NABOVEORDER|NBELOWORDER|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                lcDataType = "D|C|C|C|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcColumnWidth = "80|80|150|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisClient, "", false, "", "");
            }

            if (tnAngleSelection == 3  || tnAngleSelection == 4)
            {
                // The new GridControl is replaced by one of the two real grids below. dgGrid ends
                // up as another reference to grdBuisness or grdBuisClient.
                dgGrid = new GridControl();
                gridColGenerate = new SearchBox();
                if (tnAngleSelection == 3)
                {
                    grdBuisness.Columns.Clear();
                    dgGrid = grdBuisness;
                    // Stock Value, the eleventh column, is the only one with a summary. SaveClick
                    // reads grdBuisness.TotalSummary[0] as the total stock value, so it must
                    // remain the first total summary on this grid.
                    lcFieldHeader = "Trans.Date|Client Code|Client Name|Pledge Code|Scrip Code|Scrip Name|ISIN Code|Ledger Balance|Market Rate|Val Factor|Stock Value|Rec.Qty|Giv.Qty|Client Dp Code|Client Dp ID|Description|Serial|Transfer Flag|Transfer Date|Rec.Depository|Giv.Depository|Prev.Year|Product Code";
                    lcFieldName = "DDTOFTRAN|CCLIENTCODE|FIBSACCT|CPLEDGEECODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NLEDBALANCE|MARKET|NVALFACTOR|NSTOCKVALUE|NRECQTY|NGIVQTY|CDPCODE|CDPID|CDESCRIPTION|NSERIAL|CTRANSFERFLAG|DTRANSFERDATE|CRECDEPOSITORY|CGIVDEPOSITORY|CPREVIOUSYEAR|NPRODUCTCODE";
                    lcDataType = "D|C|C|C|C|C|C|N2|N2|N2|N2|N|N|C|C|C|N|C|D|C|C|C|N";
                    lcColumnWidth = "80|80|150|80|80|150|80|110|100|90|100|80|80|80|80|120|80|60|80|80|80|60|60";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    grdBuisClient.Columns.Clear();
                    dgGrid = grdBuisClient;
                    // Unpledge layout: the pledge columns without ledger balance, market rate,
                    // valuation factor and stock value, and with no totals.
                    lcFieldHeader = "Trans.Date|Client Code|Client Name|Pledge Code|Scrip Code|Scrip Name|ISIN Code|Rec.Qty|Giv.Qty|Dp Code|Dp ID|Description|Serial|Transfer Flag|Transfer Date|Rec.Depository|Giv.Depository|Prev.Year|Product Code";
                    lcFieldName = "DDTOFTRAN|CCLIENTCODE|FIBSACCT|CPLEDGEECODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|NRECQTY|NGIVQTY|CDPCODE|CDPID|CDESCRIPTION|NSERIAL|CTRANSFERFLAG|DTRANSFERDATE|CRECDEPOSITORY|CGIVDEPOSITORY|CPREVIOUSYEAR|NPRODUCTCODE";
                    lcDataType = "D|C|C|C|C|C|C|N|N|C|C|C|N|C|D|C|C|C|N";
                    lcColumnWidth = "80|80|150|80|80|150|80|80|80|80|80|120|80|60|80|80|80|60|60";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, dgGrid, "", false, "", "");
            }

            if (tnAngleSelection == 5)
            {
                grdBuisness.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Reversal status columns. Reversal Amount and Receipt Amount are the two totalled
                // columns.
                lcFieldHeader = "Reversal Date|Bank Code|Reversal Chq No.|Reversal Voucher|Reversal Account|Reversal Amount|Receipt Chq No.|Receipt Amount|Receipt Date|Account Code|Receipt Voucher number|Auto Voucher Flag";
                lcFieldName = "DREVERSALDATE|CBANKCODE|CREVERSALCHEQUENUMBER|CREVERSALVOUCHER|CREVERSALACCOUNT|NREVERSALAMOUNT|CRECCHEQUENUMBER|NRECEIPTAMOUNT|DRECEIPTDATE|CACCOUNTCODE|CRECEIPTVOUCHER|NAUTOVOUCHERFLAG";
                lcDataType = "D|C|C|C|C|N2|C|N2|D|C|C|N";
                lcColumnWidth = "90|100|100|100|100|100|100|90|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y|N|Y|N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisness, "", false, "", "");
            }
            if (tnAngleSelection == 6)
            {
                grdBuisness.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Exchange unpledge columns for 2799, matched to PledgeUnpledgeSC properties. No
                // totals are defined.
                lcFieldHeader = "Client Code|Scrip Code|Ex Pledge Qty.|Sell Qty.|Ben Stock|Bank Plegeable|Unpledge|Unpledge Debtors|Unpledge Debtors Val|Run Unpledge Debtors val";
                lcFieldName = "CCLIENTCODE|CSCRIPCODE|NRECQTY|NGIVQTY|NBENSTOCK|NBANKPLEDGEABLE|NUNPLEDGE|NUNPLEDGEDDEBTORS|NUNPLEDGEDDEBTORSVAL|NRUNUNPLEDGEDDEBTORSVAL";
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                lcColumnWidth = "100|100|100|100|100|100|150|150|150|150";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisness, "", false, "", "");
            }
            if (tnAngleSelection == 7)
            {
                grdBuisness.Columns.Clear();
                gridColGenerate = new SearchBox();
                // Exchange pledge columns for 2803. Client and scrip names get 250-pixel columns,
                // and no totals are defined.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|DP ID|DP Code|ISIN Code|Client Depository|Pledge Qty.|Ben Stock";
                lcFieldName = "CCLIENTCODE|FIBSACCT|CSCRIPCODE|CSCRIPNAME|CDPID|CDPCODE|CISINCODE|CGIVDEPOSITORY|NRECQTY|NBENSTOCK";
                lcDataType = "C|C|C|C|C|C|C|C|N2|N2";
                lcColumnWidth = "100|250|100|250|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                gridColGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grdBuisness, "", false, "", "");
            }
        }
        /// <summary>
        /// Parses the date editors' display text, after Helper.year4Dig, as dd/MM/yyyy in en-GB;
        /// text in another form makes ParseExact throw. Each include-criteria flag is 1 when the
        /// combo text contains that item's string: for example, text holding "Include Margin A/c"
        /// and "Include Clear Balance" gives margin 1, clear 1 and future 0. The method returns
        /// true once a request has been started.
        /// </summary>
        private bool RefreshClick()
        {
            IsLoading = true;
            DateTime fromDate = DateTime.ParseExact(Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime toDate = DateTime.ParseExact(Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime span = DateTime.ParseExact(Helper.year4Dig(dtspandate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lnchkMargine = ccboIncludeCriteria.Text.Contains("Include Margin A/c") ? 1 : 0;
            int lnchkClear = ccboIncludeCriteria.Text.Contains("Include Clear Balance") ? 1 : 0;
            int lnchkFuture = ccboIncludeCriteria.Text.Contains("Include Future Transfer") ? 1 : 0;
            int lnchkMargine_Cash = ccboIncludeCriteria.Text.Contains("Include Cash Var Margin") ? 1 : 0;
            int lnchkExp_Payout = ccboIncludeCriteria.Text.Contains("Include Expected Payout") ? 1 : 0;
            // This flag is sent as "Y"/"N" text, unlike the integer flags above.
            string lcexclnonmtf = ccboIncludeCriteria.Text.Contains("Excl Non MTF Stk") ? "Y" : "N";

            mclient = ServiceFactory.CreateMISReportsClient();
            // The four pledge modes share one service call. Its fourth argument and the
            // exclude-shortage flag depend on the mode.
            if (option == "brSEBIInspec2625" || option == "brSEBIInspec2772" || option == "brSEBIInspec2799" || option == "brSEBIInspec2803")
            {
                // Sends an empty pledge code when the combo shows nothing, for example when no
                // code matched the exchange filter.
                string pldgecode = string.IsNullOrWhiteSpace(cmbPledgeCode.DisplayText) ? "" : cmbPledgeCode.DisplayText;
                int lnexchange = 0;
                // The exchange flag is always 0, and the POA flag stays 0 unless the mode is 2625.
                int lnPOA = 0;
                DateTime poadt = DateTime.ParseExact(Helper.year4Dig(dtPOAdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime mrktDate = DateTime.ParseExact(Helper.year4Dig(dtShortage.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The handler is attached to this new client and detaches itself when the result
                // arrives.
                mclient.GetPldgeUnPledgeDetailsCompleted += new EventHandler<GetPldgeUnPledgeDetailsCompletedEventArgs>(mclient_GetPldgeUnPledgeDetailsCompleted);
                // For 2799 and 2803 the funds amount comes from txtMinScripVal and the
                // exclude-shortage flag from the combo text. The early return keeps the general
                // call below from also being made.
                if (option == "brSEBIInspec2799" || option == "brSEBIInspec2803")
                {
                    int pnExcls = ccboIncludeCriteria.Text.Contains("Exclude Shortage") ? 1 : 0;
                    mclient.GetPldgeUnPledgeDetailsAsync(fromDate, toDate, span, Convert.ToDouble(txtMinScripVal.Text), lnchkMargine, lnchkClear, pnExcls, mrktDate, Convert.ToDouble(txtMinDrBal.Text), lnchkFuture, dtFuturedate.DateTime, pldgecode, lnexchange, Convert.ToDouble(txtMinScripVal.Text), lnchkMargine_Cash, lnchkExp_Payout, tcDpCode, tcDpID, option, lcexclnonmtf, lnPOA, poadt);
                    return true;
                }
                else if (option == "brSEBIInspec2625")
                {
                    lnPOA = ccboIncludeCriteria.Text.Contains("POA Stock Process") ? 1 : 0;
                }
                // 2625 and 2772 send txtFundReq as the funds amount. Convert.ToInt16 on the
                // checkbox's nullable state gives 1 when checked and 0 when unchecked or
                // indeterminate.
                mclient.GetPldgeUnPledgeDetailsAsync(fromDate, toDate, span, Convert.ToDouble(txtFundReq.Text), lnchkMargine, lnchkClear, Convert.ToInt16(chkExInShortage.IsChecked), mrktDate, Convert.ToDouble(txtMinDrBal.Text), lnchkFuture, dtFuturedate.DateTime, pldgecode, lnexchange, Convert.ToDouble(txtMinScripVal.Text), lnchkMargine_Cash, lnchkExp_Payout, tcDpCode, tcDpID, option, lcexclnonmtf, lnPOA, poadt);

            }
            else
            {
                mclient.GetBusinessDetailsCompleted += new EventHandler<GetBusinessDetailsCompletedEventArgs>(mclient_GetBusinessDetailsCompleted);

                //check value of Bank,Reversal dates 

                if (ccboCriteria.Text == "Bank Reconciliation" || ccboCriteria.Text == "Reversal Status")
                {
                    // Bank Reconciliation and Reversal Status ignore the user's dates and amount.
                    // Each sends its own fixed date as both ends of the range with an order amount
                    // of 0, and that date is the only part of the request that differs between
                    // them. The completion handler reads ccboCriteria.Text again to choose the
                    // grid layout.
                    if (ccboCriteria.Text == "Reversal Status")
                        ldDummyDate = DateTime.ParseExact("11/11/1111", "dd/MM/yyyy", new CultureInfo("en-GB"));
                    else
                        ldDummyDate = DateTime.ParseExact("01/01/0001", "dd/MM/yyyy", new CultureInfo("en-GB"));

                    double orderAmt = 0;
                    mclient.GetBusinessDetailsAsync(ldDummyDate, ldDummyDate, orderAmt);
                }
                else
                {
                    mclient.GetBusinessDetailsAsync(fromDate, toDate, Convert.ToDouble(txtOrderAmt.Text));
                }

            }
            return true;
        }

        /// <summary>
        /// Reads every criterion again from the editors when Save is pressed, not from the last
        /// Refresh. The checks below return true with the overlay cleared and send nothing.
        /// Otherwise SaveData gets the same criteria as RefreshClick plus the borrowed fund and the
        /// grid's total stock value.
        /// </summary>
        private bool SaveClick()
        {
            IsLoading = true;
            DateTime fromDate = DateTime.ParseExact(Helper.year4Dig(dtFromdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime toDate = DateTime.ParseExact(Helper.year4Dig(dtTodate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime spanDate = DateTime.ParseExact(Helper.year4Dig(dtspandate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime mrktDate = DateTime.ParseExact(Helper.year4Dig(dtShortage.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime poadt = DateTime.ParseExact(Helper.year4Dig(dtPOAdate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lnchkFuture = ccboIncludeCriteria.Text.Contains("Include Future Transfer") ? 1 : 0;
            int POA = 0;
            if (option == "brSEBIInspec2625")
            {
                POA = ccboIncludeCriteria.Text.Contains("POA Stock Process") ? 1 : 0;
            }
            
            // The Funds Required check applies only to 2625 and 2772, because 2799 and 2803 take
            // the funds amount from txtMinScripVal.
            if (string.IsNullOrWhiteSpace(txtFundReq.Text) && option != "brSEBIInspec2799" && option != "brSEBIInspec2803")
            {
                MessageHelper.Show("Funds Required can not be left Empty", "Amount Error", txtFundReq);
                IsLoading = false;
                return true;
            }

            // The total stock value is the first total summary of grdBuisness, which layout 3
            // defines on the Stock Value column. For 2799 and 2803 it is sent as 0.
            double totalstockvalue = option != "brSEBIInspec2799" && option != "brSEBIInspec2803" ?
                                     Convert.ToDouble(grdBuisness.GetTotalSummaryValue(grdBuisness.TotalSummary[0])) : 0;
            // Example: a total stock value of 150000 with a borrowed fund of 200000 shows the
            // message and stops the save; 250000 against 200000 goes on to SaveData.
            if (totalstockvalue < Convert.ToDouble(txtBrFund.Text) && option != "brSEBIInspec2799" && option != "brSEBIInspec2803")
            {
                MessageHelper.Show("Total Stock Value Should be Greater than Borrorwed Fund ", "Amount Error");
                IsLoading = false;
                return true;
            }

            int lnchkMargin_Cash = ccboIncludeCriteria.Text.Contains("Include Cash Var Margin") ? 1 : 0;
            int lnchkExp_Payout = ccboIncludeCriteria.Text.Contains("Include Expected Payout") ? 1 : 0;
            string lcexclnonmtf = ccboIncludeCriteria.Text.Contains("Excl Non MTF Stk") ? "Y" : "N";
            // Same source rules as RefreshClick: the combo text for 2799 and 2803, the checkbox
            // for the other modes.
            int pnExcls = option == "brSEBIInspec2799" || option == "brSEBIInspec2803" ? (ccboIncludeCriteria.Text.Contains("Exclude Shortage") ? 1 : 0) : Convert.ToInt16(chkExInShortage.IsChecked);
            int lnchkMargine = ccboIncludeCriteria.Text.Contains("Include Margin A/c") ? 1 : 0;
            int lnchkClear = ccboIncludeCriteria.Text.Contains("Include Clear Balance") ? 1 : 0;
            int lnexchange = 0;
            // Mirrors RefreshClick's fourth argument: txtMinScripVal for 2799 and 2803, txtFundReq
            // otherwise. txtMinScripVal is also sent later as its own argument.
            double fundreq = option == "brSEBIInspec2799" || option == "brSEBIInspec2803" ? Convert.ToDouble(txtMinScripVal.Text) : Convert.ToDouble(txtFundReq.Text);
            string pldgecode = string.IsNullOrWhiteSpace(cmbPledgeCode.DisplayText) ? "" : cmbPledgeCode.DisplayText;
            // Replaces mclient with a fresh client; the completion handler detaches from whichever
            // client the field holds when it runs.
            mclient = ServiceFactory.CreateMISReportsClient();
            mclient.SaveDataCompleted += new EventHandler<FenraTo.MISReportProxy.SaveDataCompletedEventArgs>(mclient_SaveDataCompleted);
            mclient.SaveDataAsync(fromDate, toDate, spanDate, fundreq, lnchkMargine, lnchkClear, pnExcls, mrktDate, Convert.ToDouble(txtMinDrBal.Text), Convert.ToDouble(txtBrFund.Text), totalstockvalue, lnchkFuture, dtFuturedate.DateTime, pldgecode, lnexchange, Convert.ToDouble(txtMinScripVal.Text), lnchkMargin_Cash, lnchkExp_Payout, tcDpCode, tcDpID, option, lcexclnonmtf, POA, poadt);
            return true;
        }

        /// <summary>
        /// One step of a sequential fetch loop. While FileList has entries it requests the first
        /// zip, and the completion handler appends its rows, removes that entry and calls back
        /// here. When the queue is empty it clears the overlay and binds the accumulated rows.
        /// Example: three zip names give three requests in order and then one bind of all their
        /// rows. _AddonProxy must already hold a client.
        /// </summary>
        void FillGridDataCall()
        {
            IsLoading = true;

            if (FileList != null && FileList.Count > 0)
            {
                // A new subscription is made on each step. The handler removes itself before the
                // next step, so at most one subscription is live at a time.
                _AddonProxy.FiletoClszipCompleted += new EventHandler<FiletoClszipCompletedEventArgs>(_AddonProxy_FiletoClszipCompleted);
                _AddonProxy.FiletoClszipAsync(FileList[0]);
            }
            else
            {
                IsLoading = false;
                grdBuisClient.ItemsSource = lstDetail1;
            }
        }

        /// <summary>
        /// Records an option-history entry for the mode and then exports. 2799 and 2803 write
        /// grdBuisness to a single workbook, and the other modes write every bound grid to its own
        /// sheet. Any exception is logged, the overlay is cleared and false is returned.
        /// </summary>
        private bool ExcelClick()
        {
            try
            {

                if (option == "brSEBIInspec2625")
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.OptionHistoryAsync("General Utilities", "Stocks Pledge/Unpledge - Excel Click", 2625);
                }
                else if (option == "brSEBIInspec2772" || option == "brSEBIInspec2803")
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Report - Exchange Stock Pledge - Excel Click", 2772);
                }
                else if (option == "brSEBIInspec2799")
                {
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Exchange Stock Unpledge - Excel Click", 2799);
                }

                // The export branches below create another addon client and record their own
                // history entries after the ones above.
                if (option == "brSEBIInspec2799" || option == "brSEBIInspec2803")
                {
                    // A grid with no bound rows is not exported; a message is shown instead.
                    if (grdBuisness.ItemsSource != null)
                    {
                        sRepHdr = string.Empty;
                        _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                        if (option == "brSEBIInspec2803")
                        {
                            _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports -Exchange Stocks Pledge-Excel Click", 2803);
                            sRepHdr = "Exchange Stocks Pledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                            ExportToExcel.ExportDataGrid(grdBuisness, "ExchStockPledge", "ExchStockPledge", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                        }
                        else
                        {
                            _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports -Exchange Stocks UnPledge-Excel Click", 2799);
                            sRepHdr = "Exchange Stocks UnPledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                            ExportToExcel.ExportDataGrid(grdBuisness, "ExchStockUnplg", "ExchStockUnplg", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                        }
                 
                    }
                    else { MessageHelper.Show("No records found for Export to Excel"); }
                }
                else
                {
                    // ListGrid and ListsheetNames are rebuilt on each call and filled in step, so
                    // sheet names stay aligned with grids. The client/unpledge grid is added
                    // before the business/pledge grid, and grids with no ItemsSource are skipped.
                    IsLoading = true;
                    sRepHdr = string.Empty;
                    lcExcelFilename = string.Empty;
                    lcSheetName = string.Empty;
                    lcFieldname = string.Empty;
                    lcColorStyle = string.Empty;
                    lcStr = string.Empty;
                    _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();
                    if (option == "brSEBIInspec2625" || option == "brSEBIInspec2772")
                    {
                        if (option == "brSEBIInspec2772")
                        {
                            _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Exchange Pledge/Unpledge", 2772);
                            sRepHdr = "Exchange Pledge/UnPledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                        }
                        else
                        {
                            _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Stocks Pledge/UnPledge", 2625);
                            sRepHdr = "Stocks Pledge/UnPledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                        }
                        if (grdBuisClient.ItemsSource != null)
                        {
                            ListGrid.Add(grdBuisClient);
                            ListsheetNames.Add("UnPledgeDetails");
                        }
                        if (grdBuisness.ItemsSource != null)
                        {
                            ListGrid.Add(grdBuisness);
                            ListsheetNames.Add("PledgeDetails");
                        }
                        // Both pledge modes write to the same file name and differ only in the
                        // header and the logged entry.
                        ExportToExcel.ExportDataGrids(ListGrid, "PledgeUnpledge", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "Cyan|Yellow", AppResources.XLVersion, 0);
                    }
                    else
                    {
                        // Business Intelligence mode records no history entry before its export.
                        sRepHdr = "Business Intelligence Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                        if (grdBuisClient.ItemsSource != null)
                        {
                            ListGrid.Add(grdBuisClient);
                            ListsheetNames.Add("ClientDetails");
                        }
                        if (grdBuisness.ItemsSource != null)
                        {
                            ListGrid.Add(grdBuisness);
                            ListsheetNames.Add("BusinessIntelligence");
                        }
                        ExportToExcel.ExportDataGrids(ListGrid, "BusinessIntelligence", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "Cyan|Yellow", AppResources.XLVersion, 0);
                    }
                    IsLoading = false;
                }
                return true;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }

        /// <summary>
        /// Sets the header used by both grid views. For 2625, 2803 and 2799 it also records an
        /// option-history entry on a new addon client each time a result is loaded. Any other
        /// option gets the Business Intelligence header.
        /// </summary>
        private void GenReportHed()
        {
            if (option == "brSEBIInspec2625" || option == "brSEBIInspec2803" || option == "brSEBIInspec2799")
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                if (option == "brSEBIInspec2803")
                {
                    _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Exchange Stock Pledge", 2803);
                    sRepHdr = "Exchange Stock Pledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                }
                else if (option == "brSEBIInspec2799")
                {
                    _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Exchange Stock Unpledge", 2799);
                    sRepHdr = "Exchange Stock UnPledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                }
                else
                {
                    _AddonProxy.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Stocks Pledge/UnPledge", 2625);
                    sRepHdr = "Stocks Pledge/UnPledge Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
                }
            }
            else
            {
                sRepHdr = "Business Intelligence Details for F.Y.: " + CurrentCompany.FinancialYear + "|";
            }
            grVwgrdBuisness.CustomReportHeader = grVwgrdBuisClient.CustomReportHeader = sRepHdr;
        }
        #endregion

        #region "GridClicks"
        /// <summary>
        /// Dispose shows this handler is attached to the Validate events of both txtOrderAmt and
        /// txtFundReq. It acts only when validation was triggered by losing focus, and in 2625 and
        /// 2772 it checks txtFundReq whichever editor raised it. It shows a message and does not
        /// mark the value invalid.
        /// </summary>
        private void txtOrderAmt_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == Native.UpdateEditorSource.LostFocus)
            {
                if (option == "brSEBIInspec2625" || option == "brSEBIInspec2772")
                {
                    if (string.IsNullOrWhiteSpace(txtFundReq.Text))
                        MessageHelper.Show("Funds Required Amount can not be left Empty", "Amount Error", txtFundReq);
                }
            }
        }

        /// <summary>
        /// Warns on an empty minimum debit balance when that editor loses focus. The value is not
        /// changed, and e.IsValid is not set.
        /// </summary>
        private void txtMinDrBal_LostFocus(object sender, ValidationEventArgs e)
        {
           if (e.UpdateSource == Native.UpdateEditorSource.LostFocus)
            {
                if (string.IsNullOrWhiteSpace(txtMinDrBal.Text))
                    MessageHelper.Show("Minimum Dr Balance can not be left Empty", "Balance Error", txtMinDrBal);
            }
        }

        /// <summary>
        /// Only Business Intelligence mode checks the range, because the pledge modes use these
        /// editors as transaction and market dates. DateTime.Compare above 0 means the start is
        /// later: a start of 10/05 with an end of 01/05 shows the message and refocuses the end
        /// date. Equal dates pass.
        /// </summary>
        private void dtTodate_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == Native.UpdateEditorSource.LostFocus)
            {
                if (option != "brSEBIInspec2625" && option != "brSEBIInspec2772" && option != "brSEBIInspec2799" && option != "brSEBIInspec2803")
                {

                    if (DateTime.Compare(dtFromdate.DateTime, dtTodate.DateTime) > 0)
                    {
                        MessageHelper.Show("End Date Should be Greater than Start Date", "Date problem", dtTodate);
                        Dispatcher.BeginInvoke(() => { dtTodate.Focus(); });
                    }
                }
            }
        }
        /// <summary>
        /// Re-evaluates on every popup close. The future date is enabled only while "Include Future
        /// Transfer" is in the combo text. For 2625 the DP code row is shown only while "Include
        /// Expected Payout" is selected.
        /// </summary>
        private void ccboIncludeCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            dtFuturedate.IsEnabled = false;
            if (ccboIncludeCriteria.Text.Contains("Include Future Transfer") == true)
                dtFuturedate.IsEnabled = true;
            if (option == "brSEBIInspec2625")
            {
                int POA = ccboIncludeCriteria.Text.Contains("Include Expected Payout") == true ? 1 : 0;
                if (POA == 1)
                    lyDpDt.Visibility = Visibility.Visible;
                else
                    lyDpDt.Visibility = Visibility.Collapsed;
            }

        }
         /// <summary>
         /// Copies the chosen entry's DP code and ID into the fields every service call sends. A
         /// null selection leaves the previous values, and any exception is logged.
         /// </summary>
         private void leDpdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                var obj = leDpdetails.SelectedItem as GetBenMaster;
                if (obj != null)
                {
                    leDpdetails.Text = obj.CBENIDCode;
                    tcDpCode = obj.CBENDPCODE;
                    tcDpID = obj.CBENDPID;
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The cast assumes SelectedItem is a tbllds from FillCombo. Bank Reconciliation and
        /// Reversal Status make the dates and order amount read-only because RefreshClick does not
        /// send them for those criteria.
        /// </summary>
        private void ccboCriteria_SelectedIndexChanged(object sender, System.Windows.RoutedEventArgs e)
        {
            lcSelectedText = ((tbllds)ccboCriteria.SelectedItem).STr1.Trim();
            if (lcSelectedText == "Bank Reconciliation" || lcSelectedText == "Reversal Status")
            {
                dtFromdate.IsReadOnly = true;
                dtTodate.IsReadOnly = true;
                dtspandate.IsReadOnly = true;
                txtOrderAmt.IsReadOnly = true;
            }
            else
            {
                dtFromdate.IsReadOnly = false;
                dtTodate.IsReadOnly = false;
                dtspandate.IsReadOnly = false;
                txtOrderAmt.IsReadOnly = false;
            }
        }
        #endregion

        #region "Service Call Backs"

        /// <summary>
        /// Clears the overlay, detaches itself and empties both grids before decoding, so a failed
        /// or empty result leaves both grids blank. The first container holds the unpledge rows and
        /// the second the pledge rows. Exceptions are logged.
        /// </summary>
        private void mclient_GetPldgeUnPledgeDetailsCompleted(object sender, GetPldgeUnPledgeDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                mContainer = new List<ListContainer>();
                grdBuisClient.ItemsSource = grdBuisness.ItemsSource = null;
                mclient.GetPldgeUnPledgeDetailsCompleted -= mclient_GetPldgeUnPledgeDetailsCompleted;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    if (mContainer != null)
                    {
                        lstUnpledge = DeCompressor.Execute<List<PledgeUnpledgeSC>>(mContainer[0].ListItem);
                        lstpledge = DeCompressor.Execute<List<PledgeUnpledgeSC>>(mContainer[1].ListItem);
                        // For 2799 only the second list is shown, in grdBuisness laid out by
                        // layout 6. The message appears when that list is null or empty.
                        if (option == "brSEBIInspec2799")
                        {
                            if (lstpledge == null || lstpledge.Count == 0)
                                MessageHelper.Show("Details does not exist");
                            else
                            {
                                if (lstpledge.Count > 0)
                                    grdBuisness.ItemsSource = lstpledge;
                                GenReportHed();
                            }
                        }
                        else
                        {
                            // For the other pledge modes the message appears only when both lists
                            // are empty. Each non-empty list is bound to its grid, and the header
                            // is set.
                            if ((lstpledge == null || lstpledge.Count == 0) && (lstUnpledge == null || lstUnpledge.Count == 0))
                                MessageHelper.Show("Details does not exist");
                            else
                            {
                                if (lstpledge.Count > 0)
                                    grdBuisness.ItemsSource = lstpledge;
                                if (lstUnpledge.Count > 0)
                                    grdBuisClient.ItemsSource = lstUnpledge;
                                GenReportHed();
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the overlay and detaches first. A result of "99~" is reported as a successful
        /// save, and any other result string is shown as the message text with focus returned to
        /// the first date.
        /// </summary>
        private void mclient_SaveDataCompleted(object sender, FenraTo.MISReportProxy.SaveDataCompletedEventArgs e)
        {
            IsLoading = false;
            mclient.SaveDataCompleted -= mclient_SaveDataCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && e.Result.ToString() == "99~")
                    MessageHelper.Show("Data Saved Successfully");
                else
                {
                    MessageHelper.Show(e.Result);
                    Dispatcher.BeginInvoke(() => { dtFromdate.Focus(); });
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the overlay, detaches and empties both grids, then rebuilds grdBuisness for the
        /// criteria currently shown in ccboCriteria. Bank Reconciliation and Reversal Status use
        /// the first container only and hide the client tab. Order Details binds summary rows and
        /// starts the zip fetch for client rows. The View button is enabled and the header set
        /// whenever an envelope was decoded.
        /// </summary>
        void mclient_GetBusinessDetailsCompleted(object sender, GetBusinessDetailsCompletedEventArgs e)
        {

            try
            {
                IsLoading = false;
                mContainer = new List<ListContainer>();
                grdBuisClient.ItemsSource = grdBuisness.ItemsSource = null;
                mclient.GetBusinessDetailsCompleted -= mclient_GetBusinessDetailsCompleted;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mContainer))
                {
                    if (mContainer != null)
                    {
                        if (ccboCriteria.Text == "Bank Reconciliation")
                        {
                            GridGenerator(0);
                            tabClientCrit.Visibility = System.Windows.Visibility.Collapsed;
                            lstBankReco = DeCompressor.Execute<List<ModMakerChecker>>(mContainer[0].ListItem);

                            // Rows and the report code are set only when the list has entries;
                            // otherwise the grid stays empty with the new columns.
                            if (lstBankReco != null && lstBankReco.Count > 0)
                            {
                                grVwgrdBuisness.ReportCode = "745";
                                grdBuisness.ItemsSource = lstBankReco;
                            }
                        }
                        else if (ccboCriteria.Text == "Reversal Status")
                        {

                            GridGenerator(5);
                            tabClientCrit.Visibility = System.Windows.Visibility.Collapsed;
                            lstReversalStatus = DeCompressor.Execute<List<ReversalStatusSC>>(mContainer[0].ListItem);
                            if (lstReversalStatus != null && lstReversalStatus.Count > 0)
                            {
                                grVwgrdBuisness.ReportCode = "746";
                                grdBuisness.ItemsSource = lstReversalStatus;
                            }
                        }
                        else
                        {
                            // The client tab is shown again, since the other criteria may have
                            // collapsed it on an earlier refresh.
                            tabClientCrit.Visibility = System.Windows.Visibility.Visible;
                            lstDetail = DeCompressor.Execute<List<BusinessIntelSC>>(mContainer[0].ListItem);
                            mContainer1 = DeCompressor.Execute<List<clsZipFile>>(mContainer[1].ListItem);
                            // Layout 1 restores the order summary columns that layout 0 or 5 may
                            // have replaced on an earlier refresh.
                            GridGenerator(1);
                            // Replaced before the fetch chain starts, so client rows from an
                            // earlier refresh are not mixed in.
                            lstDetail1 = new List<BusinessIntelSC>();
                            if (mContainer1.Count > 0)
                            {
                                // FileList and a new addon client must both be in place before
                                // FillGridDataCall, which reads the first and subscribes to the
                                // second.
                                FileList = mContainer1.Select(x => x.ZipName).ToList();

                                _AddonProxy = ServiceFactory.CreateAddonServiceClient();

                                FillGridDataCall();
                            }

                            // The summary grid is bound at once, while client rows keep arriving
                            // through the fetch chain.
                            if (lstDetail != null && lstDetail.Count > 0)
                                grdBuisness.ItemsSource = lstDetail;
                        }
                        CRUD.EnableButton(ButtonType.View, true);
                        GenReportHed();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void _AddonProxy_FiletoClszipCompleted(object sender, FiletoClszipCompletedEventArgs e)
        {
            // When e.Error is set the chain stops here. The remaining files are left in FileList,
            // the client grid is not rebound, and the loading overlay is taken down.
            _AddonProxy.FiletoClszipCompleted -= _AddonProxy_FiletoClszipCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                _lo = new List<clsZipFile>();
                _lo.Add(e.Result);
                // Each fetched zip is wrapped alone in _lo and deserialised, and its rows are
                // appended to lstDetail1.
                lstDetail1.AddRange(DeCompressor.DeSerializeLarge<BusinessIntelSC>(_lo));
                // The head entry is removed only after its rows were added; the next
                // FillGridDataCall then requests the following zip or finishes.
                if (FileList != null && FileList.Count > 0)
                    FileList.RemoveAt(0);
                FillGridDataCall();
            }
            else
                IsLoading = false;
        }

        /// <summary>
        /// Clears the overlay and detaches itself. When the decoded list has entries it becomes
        /// leDpdetails' source, and its first entry sets the default DP code and ID. An empty list
        /// leaves both fields unchanged. Exceptions are logged.
        /// </summary>
        private void loData_GetBenidCompleted(object sender, GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            loData.GetBenidCompleted -= loData_GetBenidCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetBenMaster>>(e.Result, out _Benid, true))
                {
                    if (_Benid.Count > 0)
                    {
                        leDpdetails.ItemsSource = _Benid;
                        leDpdetails.Text = _Benid[0].CBENIDCode;
                        tcDpCode = _Benid[0].CBENDPCODE;
                        tcDpID = _Benid[0].CBENDPID;
                    }
                }
            }
            catch (Exception ex)
            { 
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the overlay. Exchange modes 2772, 2799 and 2803 keep only entries with nExchange
        /// equal to 1, while 2625 keeps all. The first remaining code is selected, and RefreshClick
        /// and SaveClick read it back through DisplayText. If none remain, the combo is not set up.
        /// </summary>
        private void mclient_getPledgeCodeCompleted(object sender, getPledgeCodeCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                List<PledgeUnpledgeSC> lstPledgeunpledge = new List<PledgeUnpledgeSC>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<PledgeUnpledgeSC>>(e.Result, e.Error, out lstPledgeunpledge))
                {
                    if (option == "brSEBIInspec2772" || option == "brSEBIInspec2799" || option == "brSEBIInspec2803")
                        lstPledgeunpledge = (from x in lstPledgeunpledge where x.nExchange == 1 select x).ToList();
                    if (lstPledgeunpledge != null && lstPledgeunpledge.Count > 0)
                    {
                        cmbPledgeCode.ItemsSource = lstPledgeunpledge;
                        cmbPledgeCode.DisplayMember = "CPLEDGEECODE";
                        cmbPledgeCode.ValueMember = "CPLEDGEECODE";
                        cmbPledgeCode.SelectedIndex = 0;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region "IBaseControl

        /// <summary>
        /// Returns the tab title for the current mode and, as a side effect, writes the same text
        /// into the header of the first item of TabControl, which is cast to DXTabItem.
        /// </summary>
        public string GetTitle()
        {
            string head = string.Empty;
            if (option == "brSEBIInspec2625")
            {
                head="Stocks Pledge/Unpledge";
                ((DXTabItem)((ItemsControl)TabControl).Items[0]).Header = "Stocks Pledge/Unpledge";
            }
            else if (option == "brSEBIInspec2772")
            {
                head="Exchange Pledge/Unpledge";
                ((DXTabItem)((ItemsControl)TabControl).Items[0]).Header = "Exchange Pledge/Unpledge";
            }
            else if (option == "brSEBIInspec2799")
            {
                head="Exchange Stock Unpledge";
                ((DXTabItem)((ItemsControl)TabControl).Items[0]).Header = "Exchange Stock Unpledge";
            }
             else if (option == "brSEBIInspec2803")
            {
                head="Exchange Stock Pledge";
                ((DXTabItem)((ItemsControl)TabControl).Items[0]).Header = "Exchange Stock Pledge";
            }

            else
            {
                head = "Business Intelligence";
                ((DXTabItem)((ItemsControl)TabControl).Items[0]).Header = "Business Intelligence";
            }
            return head;
        }

        /// <summary>
        /// Returns ccboCriteria in every mode.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return ccboCriteria; }
        }

        #endregion

        #region "Unsubscribing Events "

        /// <summary>
        /// Aborts each service client before detaching its handlers, removes the editor and combo
        /// handlers, clears and nulls every list and string, and empties and nulls the layout
        /// items, grids and editors. Afterwards every method that touches these fields would hit
        /// null references.
        /// </summary>
        public void Dispose()
        {
            if (mclient != null)
            {
                mclient.Abort();
                mclient.getPledgeCodeCompleted -= mclient_getPledgeCodeCompleted;
                mclient.GetPldgeUnPledgeDetailsCompleted -= mclient_GetPldgeUnPledgeDetailsCompleted;
                mclient.GetBusinessDetailsCompleted -= mclient_GetBusinessDetailsCompleted;
                mclient.SaveDataCompleted -= mclient_SaveDataCompleted;
                mclient = null;
            }
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.FiletoClszipCompleted -= _AddonProxy_FiletoClszipCompleted;
                _AddonProxy.GetRolesDetailsCompleted -= _AddonProxy_GetRolesDetailsCompleted;
                _AddonProxy = null;
            }
            if (loData != null)
            {
                loData.Abort();
                loData.GetBenidCompleted -= loData_GetBenidCompleted;
                loData = null;
            }
            txtOrderAmt.Validate -= txtOrderAmt_LostFocus;
            txtFundReq.Validate -= txtOrderAmt_LostFocus;
            txtMinDrBal.Validate -= txtMinDrBal_LostFocus;
            dtTodate.Validate -= dtTodate_LostFocus;
            ccboIncludeCriteria.PopupClosed -= ccboIncludeCriteria_PopupClosed;
            ccboCriteria.SelectedIndexChanged -= ccboCriteria_SelectedIndexChanged;
            leDpdetails.PopupClosed -= leDpdetails_popupclosed;
            // Only Clear is guarded by the null check on each of these lines; the assignment to
            // null after the semicolon always runs.
            if (FileList != null) FileList.Clear(); FileList = null;
            if (lstDetail != null) lstDetail.Clear(); lstDetail = null;
            if (lstDetail1 != null) lstDetail1.Clear(); lstDetail1 = null;
            if (lstpledge != null) lstpledge.Clear(); lstpledge = null;
            if (lstUnpledge != null) lstUnpledge.Clear(); lstUnpledge = null;
            if (lstSele != null) lstSele.Clear(); lstSele = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (lstCriteria != null) lstCriteria.Clear(); lstCriteria = null;
            if (_Benid != null) _Benid.Clear(); _Benid = null;
            if (ListGrid != null) ListGrid.Clear(); ListGrid = null;
            if (ListsheetNames != null) ListsheetNames.Clear(); ListsheetNames = null;
            if (mContainer != null) mContainer.Clear(); mContainer = null;
            if (mContainer1 != null) mContainer1.Clear(); mContainer1 = null;
            if (_lo != null) _lo.Clear(); _lo = null;
            if (lstBankReco != null) lstBankReco.Clear(); lstBankReco = null;
            if (lstReversalStatus != null) lstReversalStatus.Clear(); lstReversalStatus = null;
            app = null; tcDpCode = tcDpID = option = lcFieldHeader = lcFieldName = lcDataType = lcColumnWidth = lcColumnVisible = lcColumnSummary = sRepHdr = lcExcelFilename = lcSheetName = lcFieldname = lcColorStyle = lcStr = null;
            BuinessIntelligenceTxt = null;
            if (tabClientCrit != null) tabClientCrit.Content = null;
            tabClientCrit = null;
            if (tabDateCrit != null) tabDateCrit.Content = null;
            tabDateCrit = null;
            tbCntlMain.Items.Clear();
            tbCntlMain = null;
            lyDpDt.Label = null;
            lyDpDt.Content = null;
            lyDpDt = null;
            lyMinScripValue.Label = null;
            lyMinScripValue.Content = null;
            lyMinScripValue = null;
            lyExcludeShort.Label = null;
            lyExcludeShort.Content = null;
            lyExcludeShort = null;
            lyBrFund.Label = null;
            lyBrFund.Content = null;
            lyBrFund = null;
            lyFund.Label = null;
            lyFund.Content = null;
            lyFund = null;
            lyMinDrBal.Label = null;
            lyMinDrBal.Content = null;
            lyMinDrBal = null;
            lyFuturedate.Label = null;
            lyFuturedate.Content = null;
            lyFuturedate = null;
            lyinclude.Label = null;
            lyinclude.Content = null;
            lyinclude = null;
            lyamt.Label = null;
            lyamt.Content = null;
            lyamt = null;
            lyspandate.Label = null;
            lyspandate.Content = null;
            lyspandate = null;
            lyenddate.Label = null;
            lyenddate.Content = null;
            lyenddate = null;
            lystDate.Label = null;
            lystDate.Content = null;
            lystDate = null;
            lySelection.Label = null;
            lySelection.Content = null;
            lySelection = null;
            lcSelectedText = null;
            lyPledgeecode.Children.Clear();
            lyPledgeecode.Header = null;
            lyPledgeecode = null;
            lyShortage.Children.Clear();
            lyShortage.Header = null;
            lyShortage = null;
            lygSele.Children.Clear();
            lygSele.Header = null;
            lygSele = null;
            lygmain.Children.Clear();
            lygmain.Header = null;
            lygmain = null;
            lymain.Children.Clear();
            lymain.Header = null;
            lymain = null;
            lgselection.Children.Clear();
            lgselection.Header = null;
            lgselection = null;
            // Clears the columns and rows of the grid last built by GridGenerator, which is one of
            // the two main grids.
            if (gridColGenerate != null)
            {
                gridColGenerate.GridControl.Columns.Clear();
                gridColGenerate.GridControl.ItemsSource = null;
                gridColGenerate.DataContext = null;
            }
            gridColGenerate = null;
            // dgGrid refers to one of the two main grids when a pledge layout was built, so that
            // grid is cleared again by the blocks below.
            if (dgGrid != null)
            {
                dgGrid.DataContext = null;
                dgGrid.TotalSummary.Clear();
                dgGrid.GroupSummary.Clear();
                dgGrid.ItemsSource = null;
                dgGrid.Columns.Clear();
            }
            dgGrid = null;
            if (grdBuisClient != null)
            {
                grdBuisClient.DataContext = null;
                grdBuisClient.TotalSummary.Clear();
                grdBuisClient.GroupSummary.Clear();
                grdBuisClient.ItemsSource = null;
                grdBuisClient.Columns.Clear();
            }
            grVwgrdBuisClient = null;
            grdBuisClient = null;
            if (grdBuisness != null)
            {
                grdBuisness.DataContext = null;
                grdBuisness.TotalSummary.Clear();
                grdBuisness.GroupSummary.Clear();
                grdBuisness.ItemsSource = null;
                grdBuisness.Columns.Clear();
            }
            grVwgrdBuisness = null;
            grdBuisness = null;
            if (leDpdetails != null)
            { 
                leDpdetails._ItemsSource = null;
                leDpdetails.PopupContentTemplate = null;
                leDpdetails.GetGridControl().Columns.Clear();
            }
            leDpdetails = null;
            txtMinScripVal.Text = null;
            txtMinScripVal.EditValue = null;
            txtMinScripVal.Mask = null;
            txtMinScripVal = null;
            txtBrFund.Text = null;
            txtBrFund.EditValue = null;
            txtBrFund.Mask = null;
            txtBrFund = null;
            txtFundReq.Text = null;
            txtFundReq.Mask = null;
            txtFundReq.EditValue = null;
            txtFundReq = null;
            txtMinDrBal.Text = null;
            txtMinDrBal.Mask = null;
            txtMinDrBal.EditValue = null;
            txtMinDrBal = null;
            // The text binding is removed before the text is nulled, so clearing the editor does
            // not write back to the bound object.
            BindingOperations.ClearBinding(txtOrderAmt, TextEdit.TextProperty);
            txtOrderAmt.Text = null;
            txtOrderAmt.Mask = null;
            txtOrderAmt.EditValue = null;
            txtOrderAmt = null;
            if (cmbPledgeCode != null)
            {
                cmbPledgeCode.ItemTemplate = null;
                cmbPledgeCode.StyleSettings = null;
                cmbPledgeCode.DataContext = null;
                cmbPledgeCode.ItemsSource = null;
                cmbPledgeCode.DisplayMember = null;
                cmbPledgeCode.ValueMember = null;
            }
            cmbPledgeCode = null;
            if (ccboIncludeCriteria != null)
            {
                ccboIncludeCriteria.DataContext = null;
                ccboIncludeCriteria.ItemsSource = null;
                ccboIncludeCriteria.DisplayMember = null;
                ccboIncludeCriteria.ValueMember = null;
                ccboIncludeCriteria.StyleSettings = null;
            }
            ccboIncludeCriteria = null;
            if (ccboCriteria != null)
            {
                ccboCriteria.ItemTemplate = null;
                ccboCriteria.DataContext = null;
                ccboCriteria.ItemsSource = null;
                ccboCriteria.DisplayMember = null;
                ccboCriteria.ValueMember = null;
            }
            ccboCriteria = null;
            chkExInShortage = null;
            dtShortage = null;
            dtFuturedate = null;
            dtspandate = null;
            dtTodate = null;
            dtFromdate = null;
            mainlayout.Children.Clear();
            mainlayout.DataContext = null;
            mainlayout = null;
            base.Content = null;
        }
        #endregion

        /// <summary>
        /// Item type for the include-criteria combo. ComboValue holds the text that RefreshClick,
        /// SaveClick and the popup handler look for with Contains.
        /// </summary>
        public class SelectCrit
        {
            public string ComboValue { get; set; }
        }
    }
}
