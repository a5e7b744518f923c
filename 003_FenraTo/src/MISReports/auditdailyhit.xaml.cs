/*
 * Runs a daily hit audit report screen. The constructor wires the toolbar, sets both dates to
 * today and starts an async load of the fired-from choices into cbFiredFrom. Unchecking the entire
 * menu or entire operator box fetches the menus or operators for that lookup. Refresh builds a
 * modDailyHitParam from the criteria, and the completed handler unpacks seven lists into the
 * grids. Each service call creates a fresh client and stores it in loWebSrv. Dispose aborts that
 * client, so any completion that arrives later finds loWebSrv null and does nothing.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;



namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for Daily Hit Audit.xaml
    /// </summary>
    public partial class AuditDailyHit : BaseControl, IBaseControl
    {
        #region Private Globals

        /// <summary>
        /// Holds the most recently created reports client. Each request replaces it, and only
        /// Dispose sets it to null; the completed handlers use that null as the sign that the
        /// screen is gone.
        /// </summary>
        MISReportsServiceClient loWebSrv = null;

        /// <summary>
        /// Both flags are sent to the service as tnEntiremenu and tnEntireoperator. 1 means the
        /// whole range (the box is checked) and 0 means a single item picked in the lookup. Both
        /// start at 1.
        /// </summary>
        int lnEntireMenu = 1;
        int lnEntireOperator = 1;

        /// <summary>
        /// Set to "Menu" or "Operator" just before a lookup request. It is passed as the call's
        /// user state so the completed handler knows which lookup editor to fill.
        /// </summary>
        string FiredFrom = string.Empty;
        string _OperatorName = string.Empty;


        /// <summary>
        /// Built by fnCriteriaCheck on every refresh. It stays null when no fired-from item is
        /// selected, and then RefreshClick sends nothing.
        /// </summary>
        modDailyHitParam DailyHitParam = null;

        List<GridControl> ListGrid = null;
        List<tblld> lotblld = null;
        /// <summary>
        /// _DailyHitSum is reused for four summary grids, so after a load it holds only the hours
        /// list. _DailyHitRecords likewise ends holding the last records list.
        /// </summary>
        List<modDailyHitView> _DailyHitView = null;
        List<modDailyHitSummary> _DailyHitSum = null;
        List<modDailyHitSummary> _DailyHitRecords = null;
        /// <summary>
        /// Client used only to log the Excel export. It is kept in a field so Dispose can abort it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        #endregion

        #region constructor
        public AuditDailyHit()
        {
            InitializeComponent();

            _CurrActionControl = navCrud;

            ButtonLoad();

            // LoadData starts the fired-from request. Until it completes, cbFiredFrom has no
            // selection, so Refresh and the menu or operator lookups return early.
            LoadData();

            RolesFlipInitalized();

            // These handlers give keyboard focus to a grid when it finishes loading on the tab
            // that is already selected.
            grdDailyHit.Loaded += new RoutedEventHandler(grdDailyHit_Loaded);
            grdDailySummaryOption.Loaded += new RoutedEventHandler(grdDailySummaryOption_Loaded);

        }

        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        /// <summary>
        /// Each row gives a label, the key combination and a description, which ShortcutKeyInfo
        /// shows in its grid when the info action sets ShowShortcutKeyInfo.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> loShortList = new List<tbllds>();
            loShortList.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            loShortList.Add(new tbllds() { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            loShortList.Add(new tbllds() { STr1 = "Toggle between Tabs", STr2 = "Shift + Right Arrow", STr3 = "Toggle between Tabs" });
            loShortList.Add(new tbllds() { STr1 = "Toggle between Grid", STr2 = "Alt + Shift + Right Arrow", STr3 = "Toggle Between Grids" });
            ShortcutKeyInfo.FillGrid(loShortList, true);
        }

        void grdDailySummaryOption_Loaded(object sender, RoutedEventArgs e)
        {
            if (tbitmDailySum.IsSelected)
                grdVwDailySummaryOption.Grid.Focus();
        }

        void grdDailyHit_Loaded(object sender, RoutedEventArgs e)
        {
            if (tbitmDailyHit.IsSelected)
                grVwdDailyHit.Grid.Focus();
        }
        #endregion
        #region Events


        /// <summary>
        /// Checking the box only flips the flag and clears the lookup text. Because the text is
        /// empty, fnCriteriaCheck sends an empty menu option. No service call is made here.
        /// </summary>
        void chkEntireMenu_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireMenu.IsChecked.Equals(true))
            {
                lnEntireMenu = 1;
                leEntMenu.IsEnabled = false;
                leEntMenu.Text = string.Empty;
            }
        }
        /// <summary>
        /// Unchecking enables the lookup and requests the menus for the current date range and the
        /// fired-from item's Str1. Dates changed later do not reload the list until the box is
        /// toggled again.
        /// </summary>
        void chkEntireMenu_Unchecked(object sender, RoutedEventArgs e)
        {

            if (chkEntireMenu.IsChecked.Equals(false))
            {
                lnEntireMenu = 0;
                leEntMenu.IsEnabled = true;
            }

            // No selection exists before the fired-from load completes or when that load failed.
            // In that case the lookup is enabled but stays empty.
            if (cbFiredFrom.SelectedItem == null) return;
            string lcStr1 = ((tblld)cbFiredFrom.SelectedItem).Str1;

            base.IsLoading = true;

            FiredFrom = "Menu";
            // A new client is made for every request. Its handler is removed in the completed
            // handler through sender, because loWebSrv may by then point to a newer client.
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.MenuOperatorLoadedEventCompleted += new EventHandler<MenuOperatorLoadedEventCompletedEventArgs>(loWebSrv_MenuOperatorLoadedEventCompleted);
            // FiredFrom is passed twice: once as a service argument and once as the user state
            // that the completed handler reads back.
            loWebSrv.MenuOperatorLoadedEventAsync(dtFromDate.DateTime, dtToDate.DateTime, lcStr1, FiredFrom, FiredFrom);
        }

        void chkEntireOperator_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireOperator.IsChecked.Equals(true))
            {
                lnEntireOperator = 1;
                leOperatorName.IsEnabled = false;
                leOperatorName.Text = string.Empty;
            }
        }
        /// <summary>
        /// Mirrors chkEntireMenu_Unchecked, but sets FiredFrom to "Operator" so the result fills
        /// leOperatorName.
        /// </summary>
        void chkEntireOperator_Unchecked(object sender, RoutedEventArgs e)
        {

            if (chkEntireOperator.IsChecked.Equals(false))
            {
                lnEntireOperator = 0;
                leOperatorName.IsEnabled = true;
            }

            if (cbFiredFrom.SelectedItem == null) return;
            string lcStr1 = ((tblld)cbFiredFrom.SelectedItem).Str1;

            base.IsLoading = true;

            FiredFrom = "Operator";
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.MenuOperatorLoadedEventCompleted += new EventHandler<MenuOperatorLoadedEventCompletedEventArgs>(loWebSrv_MenuOperatorLoadedEventCompleted);
            loWebSrv.MenuOperatorLoadedEventAsync(dtFromDate.DateTime, dtToDate.DateTime, lcStr1, FiredFrom, FiredFrom);
        }
        #endregion

        #region Private functions

        private void ButtonLoad()
        {
            // Each toolbar delegate runs its action and always reports true.
            navCrud.RefreshFunc = () => { RefreshClick("Refresh"); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
          
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Both dates default to today, and the from date cannot be set later than today. The to
        /// date has no upper limit here.
        /// </summary>
        private void LoadData()
        {
            dtFromDate.EditValue = System.DateTime.Today;
            dtToDate.EditValue = System.DateTime.Today;
            dtFromDate.MaxValue = System.DateTime.Today;

            // IsLoading is cleared by the completed handler, which runs whether the call succeeded
            // or failed.
            base.IsLoading = true;
            loWebSrv = ServiceFactory.CreateMISReportsClient();
            loWebSrv.SoftwareTypeLoadCompleted += new EventHandler<SoftwareTypeLoadCompletedEventArgs>(loWebSrv_SoftwareTypeLoadCompleted);
            loWebSrv.SoftwareTypeLoadAsync(null);
        }
        #endregion

        #region ToolBar related functions

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// The criteria are rebuilt on every click, so the current dates, checkboxes and lookup
        /// text are what the service receives.
        /// </summary>
        void RefreshClick(string p)
        {
            fnCriteriaCheck();

            if (DailyHitParam != null)
            {
                base.IsLoading = true;
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getDailyHitDataCompleted += new EventHandler<getDailyHitDataCompletedEventArgs>(loWebSrv_getDailyHitDataCompleted);
                loWebSrv.getDailyHitDataAsync(DailyHitParam, null);
            }
        }
        void ExcelClick()
        {
            // Export needs data in the main grid. Without it, a message is shown anchored on
            // cbFiredFrom.
            if (grdDailyHit.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the export through the add-on service and does not wait for the result.
                mOptionHistory.OptionHistoryAsync("MisReport", "MisReport - Audit Report - Daily Hit - Excel Click From Date:" + dtFromDate.DateTime.ToString("dd/MM/yyyy") + "To Date: " + dtToDate.DateTime.ToString("dd/MM/yyyy"), 1292, null);

                // Dates are written as dd/MM/yyyy, and the header is split into segments by '|'.
                // ExportToExcel decides how those segments appear.
                string XHeader = "Daily Hit Details for the Period Selected" + " " + "From:" + " " + dtFromDate.DateTime.ToString("dd/MM/yyyy") + "To Date:" + " " + dtToDate.DateTime.ToString("dd/MM/yyyy") + "|Run Date : " + System.DateTime.Today.ToString("dd/MM/yyyy") + "|";

                // ListGrid and ListSheetName stay parallel: the grid at each index is written to
                // the sheet name at the same index. Only grids with data are added. The two
                // records grids are never exported.
                ListGrid = new List<GridControl>();
                List<string> ListSheetName = new List<string>();
                if (grdDailyHit.ItemsSource != null)
                {
                    ListGrid.Add(grdDailyHit);
                    ListSheetName.Add("DailyHit");
                }

                if (grdDailySummaryOption.ItemsSource != null)
                {
                    ListGrid.Add(grdDailySummaryOption);
                    ListSheetName.Add("OptionSummary");
                }

                if (grdDailySummaryOperator.ItemsSource != null)
                {
                    ListGrid.Add(grdDailySummaryOperator);
                    ListSheetName.Add("OperatorSummary");
                }

                if (grdDailySummaryAccessedFrom.ItemsSource != null)
                {
                    ListGrid.Add(grdDailySummaryAccessedFrom);
                    ListSheetName.Add("AccessedFromSummary");
                }
                if (grdDailySummaryHours.ItemsSource != null)
                {
                    ListGrid.Add(grdDailySummaryHours);
                    ListSheetName.Add("HoursSummary");
                }
                ExportToExcel.ExportDataGrids(ListGrid, "Daily Hit Details", ListSheetName, XHeader, CurrentCompany.Telnofen, string.Empty, string.Empty, AppResources.XLVersion, 0);
            }
            else
            {
                MessageHelper.Show("No Data Found", "No Data", cbFiredFrom);
            }
        }

        /// <summary>
        /// The request uses the fired-from item's Str2, while the lookup loads use Str1. The menu
        /// option and operator name come from the lookup text, which is empty while the matching
        /// "entire" box is checked.
        /// </summary>
        private void fnCriteriaCheck()
        {

            if (cbFiredFrom.SelectedItem == null) { DailyHitParam = null; return; }
            string lcStr2 = ((tblld)cbFiredFrom.SelectedItem).Str2;

            DailyHitParam = new modDailyHitParam()
            {
                tdDailstarthitdate = dtFromDate.DateTime,
                tdDailendhitdate = dtToDate.DateTime,
                tcFiredfrom = lcStr2,
                tnEntiremenu = lnEntireMenu,
                tcMenuoption = leEntMenu.Text,
                tnEntireoperator = lnEntireOperator,
                tcOperatorname = leOperatorName.Text
            };
        }

        #endregion

        #region Service Events

        /// <summary>
        /// The handler is detached from loWebSrv, which is still this load's client because no
        /// other request can start before a fired-from item exists. Loading is cleared before the
        /// error checks, so it also ends on failure.
        /// </summary>
        void loWebSrv_SoftwareTypeLoadCompleted(object sender, SoftwareTypeLoadCompletedEventArgs e)
        {
            loWebSrv.SoftwareTypeLoadCompleted -= new EventHandler<SoftwareTypeLoadCompletedEventArgs>(loWebSrv_SoftwareTypeLoadCompleted);
            base.IsLoading = false;

            if (!DeCompressor.ErrorHandle(e.Error, "", null)) return;

            // When unpacking fails, the combo keeps no items and every later request returns
            // early.
            if (!DeCompressor.Execute<List<tblld>>(e.Result, out lotblld, true)) return;

            if (lotblld != null)
            {
                cbFiredFrom.ItemsSource = lotblld;
                // Selecting the first item makes the fired-from criterion usable right away.
                cbFiredFrom.SelectedIndex = 0;
            }
        }

        void loWebSrv_MenuOperatorLoadedEventCompleted(object sender, MenuOperatorLoadedEventCompletedEventArgs e)
        {
            ((MISReportsServiceClient)sender).MenuOperatorLoadedEventCompleted -= new EventHandler<MenuOperatorLoadedEventCompletedEventArgs>(loWebSrv_MenuOperatorLoadedEventCompleted);
            // After Dispose the controls are released, so the handler stops here. IsLoading is
            // left as it was.
            if (loWebSrv == null) return;
            base.IsLoading = false;

            if (!DeCompressor.ErrorHandle(e.Error, "", null)) return;

            // This local list hides the lotblld field, which keeps the fired-from items.
            List<modDailyHit> lotblld = null;
            if (!DeCompressor.Execute<List<modDailyHit>>(e.Result, out lotblld, true)) return;

            if (lotblld != null)
            {
                // Any user state other than "Menu" fills the operator lookup.
                if (e.UserState.Equals("Menu"))
                    leEntMenu.ItemsSource = lotblld;
                else
                    leOperatorName.ItemsSource = lotblld;
            }
        }

        void loWebSrv_getDailyHitDataCompleted(object sender, getDailyHitDataCompletedEventArgs e)
        {
            ((MISReportsServiceClient)sender).getDailyHitDataCompleted -= new EventHandler<getDailyHitDataCompletedEventArgs>(loWebSrv_getDailyHitDataCompleted);
            // Same disposal guard as the lookup handler.
            if (loWebSrv == null) return;
            base.IsLoading = false;

            List<ListContainer> ListContainer1 = null;
            if (!DeCompressor.ErrorHandle((e.Error), "", null)) return;

            if (!DeCompressor.Execute<List<ListContainer>>(e.Result, out ListContainer1, true)) return;

            if (ListContainer1 != null)
            {

                // The service's containers map by position: 0 is the detail rows, 1 accessed-from,
                // 2 option, 3 hours, 4 operator, and 5 and 6 the two records grids. The code
                // expects at least seven entries.
                _DailyHitView = DeCompressor.Execute<List<modDailyHitView>>(ListContainer1[0].ListItem, "");
                grdDailyHit.ItemsSource = _DailyHitView;


                _DailyHitSum = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[2].ListItem, "");
                grdDailySummaryOption.ItemsSource = _DailyHitSum;



                _DailyHitSum = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[4].ListItem, "");
                grdDailySummaryOperator.ItemsSource = _DailyHitSum;


                _DailyHitSum = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[1].ListItem, "");
                grdDailySummaryAccessedFrom.ItemsSource = _DailyHitSum;

                _DailyHitSum = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[3].ListItem, "");
                grdDailySummaryHours.ItemsSource = _DailyHitSum;

                _DailyHitRecords = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[5].ListItem, "");
                grdDailySummaryRecords.ItemsSource = _DailyHitRecords;

                _DailyHitRecords = DeCompressor.Execute<List<modDailyHitSummary>>(ListContainer1[6].ListItem, "");
                grdDailySummaryRecords1.ItemsSource = _DailyHitRecords; 

            }
            // Runs whenever the result unpacked, even as null. It returns the user to the detail
            // tab and focuses its grid.
            xrTabDailyHit.SelectedItem = 0;
            tbitmDailyHit.Focus();
            grVwdDailyHit.Grid.Focus();
            ListContainer1 = null;
        }

        #endregion


        #region IBaseControl interfaces

        public string GetTitle()
        {
            return "Daily Hit";
        }
        /// <summary>
        /// The from date takes focus when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtFromDate; }
        }

        /// <summary>
        /// The service clients are shut down first, so any pending completion sees a null loWebSrv.
        /// After that, handlers, data lists and controls are released and their fields are set to
        /// null.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                // Only the current client is aborted. Handlers are removed from this client, not
                // from earlier ones.
                loWebSrv.Abort();
                loWebSrv.SoftwareTypeLoadCompleted -= new EventHandler<SoftwareTypeLoadCompletedEventArgs>(loWebSrv_SoftwareTypeLoadCompleted);
                loWebSrv.MenuOperatorLoadedEventCompleted -= new EventHandler<MenuOperatorLoadedEventCompletedEventArgs>(loWebSrv_MenuOperatorLoadedEventCompleted);
                loWebSrv.getDailyHitDataCompleted -= new EventHandler<getDailyHitDataCompletedEventArgs>(loWebSrv_getDailyHitDataCompleted);
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
           

            // The checkbox handlers are detached before the checkboxes are nulled further down, so
            // no toggle can start a request during teardown.
            chkEntireMenu.Checked -= new RoutedEventHandler(chkEntireMenu_Checked);
            chkEntireMenu.Unchecked -= new RoutedEventHandler(chkEntireMenu_Unchecked);
            chkEntireOperator.Checked -= new RoutedEventHandler(chkEntireOperator_Checked);
            chkEntireOperator.Unchecked -= new RoutedEventHandler(chkEntireOperator_Unchecked);

            grdDailyHit.Loaded -= new RoutedEventHandler(grdDailyHit_Loaded);
            grdDailySummaryOption.Loaded -= new RoutedEventHandler(grdDailySummaryOption_Loaded);

            FiredFrom = _OperatorName = null;

            lytGrpTabCntl.Children.Clear();
            lytGrpTabCntl = null;

            DailyHitParam = null;



            lytGrpGrid.Children.Clear();
            lytGrpGrid = null;

            if (ListGrid != null)
                ListGrid.Clear();
            ListGrid = null;

            if (lotblld != null)
                lotblld.Clear();
            lotblld = null;

            if (_DailyHitView != null)
                _DailyHitView.Clear();
            _DailyHitView = null;

            if (_DailyHitSum != null)
                _DailyHitSum.Clear();
            _DailyHitSum = null;


           
            if (_DailyHitRecords != null)
                _DailyHitRecords.Clear();
            _DailyHitRecords = null;

            xrTabDailyHit.Items.Clear();
            xrTabDailyHit = null;
            tbitmDailySum.Content = null;
            tbitmDailySum.Header = null;

            tbitmDailyHit.Content = null;
            tbitmDailyHit.Header = null;

            // Each grid loses its data, summaries and columns before the grid and its view fields
            // are nulled. The null checks keep a second call from failing on these grids.
            if (grdDailySummaryHours != null)
            {
                grdDailySummaryHours.DataContext = null;
                grdDailySummaryHours.TotalSummary.Clear();
                grdDailySummaryHours.GroupSummary.Clear();
                grdDailySummaryHours.ItemsSource = null;
                grdDailySummaryHours.Columns.Clear();
            }
            grdVwDailySummaryhours = null;
            grdDailySummaryHours = null;

            if (grdDailySummaryAccessedFrom != null)
            {
                grdDailySummaryAccessedFrom.DataContext = null;
                grdDailySummaryAccessedFrom.TotalSummary.Clear();
                grdDailySummaryAccessedFrom.ItemsSource = null;
                grdDailySummaryAccessedFrom.Columns.Clear();
                grdDailySummaryAccessedFrom.GroupSummary.Clear();
            }
            grdVwDailySummaryAccessedFrom = null;
            grdDailySummaryAccessedFrom = null;

            if (grdDailySummaryOperator != null)
            {
                grdDailySummaryOperator.DataContext = null;
                grdDailySummaryOperator.TotalSummary.Clear();
                grdDailySummaryOperator.ItemsSource = null;
                grdDailySummaryOperator.Columns.Clear();
                grdDailySummaryOperator.GroupSummary.Clear();
            }
            grdVwDailySummaryOperator = null;
            grdDailySummaryOperator = null;

            if (grdDailySummaryOption != null)
            {
                grdDailySummaryOption.DataContext = null;
                grdDailySummaryOption.TotalSummary.Clear();
                grdDailySummaryOption.GroupSummary.Clear();
                grdDailySummaryOption.ItemsSource = null;
                grdDailySummaryOption.Columns.Clear();
            }
            grdVwDailySummaryOption = null;
            grdDailySummaryOption = null;

            if (grdDailyHit != null)
            {
                grdDailyHit.DataContext = null;
                grdDailyHit.TotalSummary.Clear();
                grdDailyHit.GroupSummary.Clear();
                grdDailyHit.ItemsSource = null;
                grdDailyHit.Columns.Clear();
            }
            grVwdDailyHit = null;
            grdDailyHit = null;
            if (grdDailySummaryRecords != null)
            {
                grdDailySummaryRecords.DataContext = null;
                grdDailySummaryRecords.TotalSummary.Clear();
                grdDailySummaryRecords.GroupSummary.Clear();
                grdDailySummaryRecords.ItemsSource = null;
                grdDailySummaryRecords.Columns.Clear();
            }
            grdVwDailySummaryRecords = null;
            grdDailySummaryRecords = null;
            if (grdDailySummaryRecords1 != null)
            {
                grdDailySummaryRecords1.DataContext = null;
                grdDailySummaryRecords1.TotalSummary.Clear();
                grdDailySummaryRecords1.GroupSummary.Clear();
                grdDailySummaryRecords1.ItemsSource = null;
                grdDailySummaryRecords1.Columns.Clear();
            }
            grdVwDailySummaryRecords1 = null; 
            grdDailySummaryRecords1 = null;

            // Layout groups are emptied before their fields are set to null, which detaches the
            // child controls.
            lytGrp0.Children.Clear();
            lytGrp0 = null;

            lytGrp1.Children.Clear();
            lytGrp1 = null;

            lytGrpSettlementDetails.Children.Clear();
            lytGrpSettlementDetails.HeaderTemplate = null;
            lytGrpSettlementDetails.Header = null;
            lytGrpSettlementDetails = null;

            lytitmFromDate.Label = null;
            lytitmFromDate.Content = null;
            lytitmFromDate = null;

            lytitmToDate.Label = null;
            lytitmToDate.Content = null;
            lytitmToDate = null;

            lytitmFired.Label = null;
            lytitmFired.Content = null;
            lytitmFired = null;

            dtFromDate = dtToDate = null;
            chkEntireMenu = chkEntireOperator = null;
            SettlementDet = null;
            navCrud = null;

            // The lookup editors drop their templates, bindings and items before their fields are
            // cleared.
            if (cbFiredFrom != null)
            {
                cbFiredFrom.ItemTemplate = null;
                cbFiredFrom.StyleSettings = null;
                cbFiredFrom.DataContext = null;
                cbFiredFrom.ItemsSource = null;
                cbFiredFrom.DisplayMember = null;
                cbFiredFrom.ValueMember = null;
            }
            cbFiredFrom = null;

            lytGrpEntMenu.Children.Clear();
            lytGrpEntMenu.HeaderTemplate = null;
            lytGrpEntMenu.Header = null;
            lytGrpEntMenu = null;

            if (leEntMenu != null)
            {
                leEntMenu.ItemTemplate = null;
                leEntMenu.StyleSettings = null;
                leEntMenu.DataContext = null;
                leEntMenu.ItemsSource = null;
                leEntMenu.DisplayMember = null;
                leEntMenu.ValueMember = null;
            }
            leEntMenu = null;

            lytGrpEntOperator.Children.Clear();
            lytGrpEntOperator.HeaderTemplate = null;
            lytGrpEntOperator.Header = null;
            lytGrpEntOperator = null;

            if (leOperatorName != null)
            {
                leOperatorName.ItemTemplate = null;
                leOperatorName.StyleSettings = null;
                leOperatorName.DataContext = null;
                leOperatorName.ItemsSource = null;
                leOperatorName.DisplayMember = null;
                leOperatorName.ValueMember = null;
            }
            leOperatorName = null;

            // The root layout is cleared last, once all nested controls have been released.
            this.DataContext = null;
            layoutRoot.DataContext = null;
            layoutRoot.Children.Clear();
            layoutRoot = null;
        }
        #endregion


    }


}
