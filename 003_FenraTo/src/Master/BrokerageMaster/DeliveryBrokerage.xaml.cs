/*
 * Edits delivery brokerage slab schedules, a per-device variant of them, and an incentive-slab
 * table, choosing the mode from the constructor argument kept in lcOptionType. Header fields bind
 * through LayoutRoot.DataContext, and slab rows live in GrConDelvBrok, which is bound to
 * loBrowse22 in the brokerage modes and to lormscat or _listselected in "intype" mode. The crud
 * toolbar reaches every action through the delegates set in CrudAction; these set CurrCRUDState
 * before calling the button handlers, and that string later picks the action letter sent to the
 * service and what happens after a save. Data moves through asynchronous service calls:
 * FillRecords, FetchingRecord and BrowseRecords send requests, and the Completed handlers
 * decompress a ListContainer payload and refill the form, search box, pager or lookup. In the
 * brokerage modes, saving first runs ValidateControls, which also builds the tilde and pipe
 * delimited slab string that Assign sends.
 */
#region Using Directives

using System;
using System.Reflection;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Linq;
using System.Windows.Threading;
using System.ServiceModel;
using System.Collections.ObjectModel;

using DevExpress.Xpf;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.Parameters;
using DevExpress.Data;

using AppControls;
using Model;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using TalteTra;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using FenraTo.AddonProxy;
using FenraTo.Web.Reports;
using ButtonType = AppControls.ButtonType;
#endregion


namespace FenraTo.Master.BrokerageMaster
    {
    public partial class DeliveryBrokerage : BaseControl, IBaseControl
        {
        #region Declaration Part
        /// <summary>
        /// Dialog that hosts the print-options control. btnPrnt_Click creates it and shows it only
        /// after the code list arrives; dxBillPrint_Closed and Dispose drop it.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Replaced in usrReportDeliveryBrokerage_OkClickEvent by the sender. Function_chkCriteria
        /// then reads OutputIndex, NoofCopies, cFileName and PrintOption from it.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows for the brokerage modes. Each fetch replaces this field with a new collection
        /// built from the service list and rebinds the grid. The add-row paths and ClearControls
        /// act on whichever instance is current.
        /// </summary>
        ObservableCollection<GetDeliveryBrokerageDetails> loBrowse22 = new ObservableCollection<GetDeliveryBrokerageDetails>();
        /// <summary>
        /// Holds the single starter row that ClearControls binds in "intype" mode.
        /// </summary>
        ObservableCollection<rmscatlookup> lormscat = new ObservableCollection<rmscatlookup>();
        /// <summary>
        /// Browse and search popup. btnBrws_Click, GenerateBrowseWindow and GenerateExcelFile each
        /// create a new one and attach the double-click handler to it.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Request object for "intype" calls. Its userstate carries the purpose ("Normal",
        /// "Browse", "Excel", "Delete"), and mClient_getrmscatlookupCompleted reads it back to
        /// choose where the result goes.
        /// </summary>
        rmscatlookup rmscat = new rmscatlookup();
        /// <summary>
        /// List of grids handed to the Excel exporter in "intype" mode. It is rebuilt before each
        /// export and set back to null afterwards.
        /// </summary>
        private List<DevExpress.Xpf.Grid.GridControl> gridControl = null;
        List<string> ListsheetNames = new List<string>();
        /// <summary>
        /// Incentive slab rows for the selected incentive type. They are filtered out of
        /// _rmscatlist, edited in the grid, and sent as the row payload on save and delete.
        /// </summary>
        List<rmscatlookup> _listselected = new List<rmscatlookup>();
        /// <summary>
        /// Full incentive list from the last getrmscatlookup result. Filtering it by incentive type
        /// fills _listselected.
        /// </summary>
        List<rmscatlookup> _rmscatlist = new List<rmscatlookup>();
        BillPrintOption usrReportDeliveryBrokerage = null;
        /// <summary>
        /// Role flags returned with each view result. Helper.RoleButton applies them to the crud
        /// toolbar, and the delete completion applies them again.
        /// </summary>
        List<String> RolesDet = new List<String>();
        /// <summary>
        /// The two fixed device choices bound to cbDevice in PageLoad.
        /// </summary>
        List<GetBrokDevice> loDevice = null;
        /// <summary>
        /// Context-menu items for the slab grid. They are added to the cell menu when Add or Edit
        /// starts and removed on cancel or after a successful save.
        /// </summary>
        DevExpress.Xpf.Bars.BarButtonItem addRowItem = new DevExpress.Xpf.Bars.BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        DevExpress.Xpf.Bars.BarButtonItem deleteRowItem = new DevExpress.Xpf.Bars.BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        /// <summary>
        /// Rows past the closing slab, collected in the key handler just before they are removed
        /// from loBrowse22.
        /// </summary>
        ObservableCollection<GetDeliveryBrokerageDetails> loDelete = null;
        /// <summary>
        /// Decompressed service payload. Index 0 holds the header records and index 1 holds the
        /// slab details. Every completion handler sets it to null first, so a failed decode leaves
        /// nothing stale behind.
        /// </summary>
        List<ListContainer> mListContainer = null;
        DocumentPreview documentPreview = new DocumentPreview();
        /// <summary>
        /// End value that the last brokerage slab must reach. Entering it stops new rows from being
        /// created, and ValidateControls refuses to save without it.
        /// </summary>
        double MAXLIMITRS = 9999999.99;
        /// <summary>
        /// Closing slab value for "intype" mode. It has four decimals to match the mask set on the
        /// start and end editors.
        /// </summary>
        double MAXLIMITRS1 = 9999999.9999;
        List<GetDeliveryBrokerageDetails> loBrowseData = null;
        /// <summary>
        /// ln_RecNo tracks the pager position. CurrentRecordNumber holds the record's NROWNUMBER,
        /// which is written into the pager text box.
        /// </summary>
        Int32? ln_RecNo = 1, CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count taken from e.vCount. It sizes the pager when a "Normal" load
        /// completes.
        /// </summary>
        Int32 ln_MaxRecNo = 0;
        /// <summary>
        /// Shared combo settings for grid columns 3 and 5. They offer "%" and "Rs." as the unit of
        /// each rate.
        /// </summary>
        ComboBoxEditSettings loBrs = null;
        String lcFirmumber = string.Empty;
        String lcFinancialYear = "";
        /// <summary>
        /// Slab string built by ValidateControls and sent by Assign, so validation must run before
        /// Assign.
        /// </summary>
        String lcBrokdetail = string.Empty;
        /// <summary>
        /// Cap on percentage rates, taken from e.vMaxBrok. A value of zero turns off the cap check
        /// in ValidateControls.
        /// </summary>
        Double lnMaxBrokAllowed;
        String lcBrokCode = string.Empty;
        Boolean llNewRow = false;
        /// <summary>
        /// Screen mode: "NORMAL", "NORMALDEVICE" or "intype". The parameterless constructor leaves
        /// it empty, and an unknown argument forces it to "NORMAL".
        /// </summary>
        String lcOptionType = string.Empty;
        /// <summary>
        /// Current toolbar action: "Inserted", "Updated", "Deleted" or "Print". Assign sends its
        /// first letter, and the save completions branch on the full text.
        /// </summary>
        String CurrCRUDState = string.Empty;
        String lcOowncode = string.Empty;
        String lcDevice = string.Empty;
        String lcMainString = string.Empty;
        String lcOrderBy = string.Empty;
        String lcUDS_String = string.Empty;
        String lcFilterCriteria = string.Empty;
        String lcSubString = string.Empty;
        String lcFieldname = string.Empty;
        String lcSql = string.Empty;
        String lcBrokcode = string.Empty;
        String lcBrokname = string.Empty;
        String lcBrokdefault = string.Empty;
        String lo_MsgStr = string.Empty;
        String lcStartrs = string.Empty;
        String lcEndrs = string.Empty;
        String lcBrokrate = string.Empty;
        String lcBrokrs = string.Empty;
        String lcDailysquareoff = string.Empty;
        String lcDailysquarers = string.Empty;
        String lcRowid = string.Empty;
        /// <summary>
        /// Recreated by ServiceFactory before each request. Handlers are attached per call, and
        /// most completions detach them again.
        /// </summary>
        MasterServiceClient mClient = null;
        MyServiceClient mDos = null;
        AddonServiceClient _AddonProxy = null;
        /// <summary>
        /// Header records from the last view result. FillRecords reuses them for Browse and Excel
        /// when there is more than one.
        /// </summary>
        public List<GetDeliveryBrokerage> loDeliveryBrok;
        /// <summary>
        /// Unit choices ("%" and "Rs.") shown by the combo settings in loBrs.
        /// </summary>
        List<GetNormalBrokRs> lcList = null;
        /// <summary>
        /// Flat browse rows from GetDeliveryBrokerageBrowse, shown in the search box grid.
        /// </summary>
        List<GetDeliveryBrokerageBrowse> loNormalBrowse = null;
        App app = (App)App.Current;
        #endregion


        #region Helper Methods
        /// <summary>
        /// Parameterless entry point. lcOptionType stays empty, so every mode check below falls
        /// through to the plain brokerage paths and the shortcut list uses the delivery role codes.
        /// </summary>
        public DeliveryBrokerage()
            {
            base.AllowMultipleInstance = false;
            InitializeComponent();
            this._CurrCRUDControl = crud;
            ShortCutBind();
            // PageLoad clears the form to one starter slab and wires the toolbar. FillRecords then
            // asks for the first record and the record count for the pager.
            PageLoad();
            FillRecords("Normal", false, "", "");
            }

        private void PageLoad()
            {
            ClearControls();
            loDevice = new List<GetBrokDevice>();
            loDevice.Add(new GetBrokDevice { DEVICE = "Internet" });
            loDevice.Add(new GetBrokDevice { DEVICE = "Mobile" });
            cbDevice.ItemsSource = loDevice;
            cbDevice.ValueMember = "DEVICE";
            cbDevice.DisplayMember = "DEVICE";
            CrudAction();
            }

        /// <summary>
        /// The argument chooses the mode. Any string other than the three known modes is treated as
        /// a brokerage code to open directly: the mode is forced to "NORMAL", the pager is hidden,
        /// and FillRecords loads only that code.
        /// </summary>
        public DeliveryBrokerage(String SubBrokCode)
            {
            base.AllowMultipleInstance = false;
            lcOptionType = SubBrokCode;
            // The tab header is set before InitializeComponent. An unrecognised argument gets no
            // header here; the final else branch sets TabHeader later.
            if (lcOptionType == "NORMAL")
                base.TabHeader = "Delivery Brokerage - Main Window";
            else if (lcOptionType == "NORMALDEVICE")
                base.TabHeader = "Delivery Device Brokerage - Main Window";
            else if (lcOptionType == "intype")
                base.TabHeader = "RM Incentive Master";
            // Every branch below touches named XAML controls, so this call must come before them.
            InitializeComponent();
            if (lcOptionType == "NORMAL")
                {
                this._CurrCRUDControl = crud;
                // Plain delivery brokerage has no device, so the device lookup stays hidden.
                lkpDevice.Visibility = Visibility.Collapsed;
                ShortCutBind();
                PageLoad();
                FillRecords("Normal", false, "", "");
                }
            else if (lcOptionType == "NORMALDEVICE")
                {
                // Device mode shows the device lookup and renames the group. Otherwise it follows
                // the same startup as "NORMAL".
                lytGrp1.Header = "Delivery Device Brokerage";
                lkpDevice.Visibility = Visibility.Visible;
                this._CurrCRUDControl = crud;
                ShortCutBind();
                PageLoad();
                FillRecords("Normal", false, "", "");
                }
            else if (lcOptionType == "intype")
                {
                // Incentive mode swaps the brokerage-detail group for the incentive group and
                // hides the physical, square-off and row-id columns. It shows the incentive rate
                // and the two account-open columns instead.
                lgbrokdetail.Visibility = Visibility.Collapsed;
                lgncentive.Visibility = Visibility.Visible;
                lgphybrok.Visible = lgcrsbrok.Visible = lgcdematbrok.Visible = lgcdsqrs.Visible = lgcrowid.Visible = false;
                lgIncentiverate.Visible = true; lgaccountopen.Visible = true; lgaccountopencross.Visible = true;
                this._CurrCRUDControl = crud;
                // The pager is hidden in this mode, which is why the cancel path skips resetting
                // it for "intype".
                myPager.Visibility = Visibility.Collapsed;

                this.TabHeader = "RM Incentive Master";
                // Allows four decimals on start and end so the incentive closing value,
                // MAXLIMITRS1, can be typed in full.
                ltxtstars.Mask = ltxtendrs.Mask = "######0.0000;";
                crud.ShowPrint = false; crud.ShowSearch = false;
                lytGrp1.Header = "Incentive Client";
                ShortCutBind();
                // lcOptionType is already "intype" here, so ClearControls binds lormscat with an
                // incentive starter row, not a brokerage row.
                CrudAction(); ClearControls();
                FillRecords("Normal", false, "", "");

                // Asks the addon service for the edit, print and delete permissions of the
                // incentive master. The completion enables or disables those toolbar buttons.
                CheckRole();
                }
            else
                {
                // Forcing the mode to "NORMAL" makes all later mode checks, titles and shortcut
                // codes treat this as plain delivery brokerage.
                lcOptionType = "NORMAL";
                this.TabHeader = "Delivery Brokerage - Main Window";
                lkpDevice.Visibility = Visibility.Collapsed;
                myPager.IsEnabled = false;
                myPager.Visibility = Visibility.Collapsed;
                this._CurrCRUDControl = crud;
                PageLoad();
                // With SearchRecord true, FillRecords sends record number 0 together with the
                // code. The completion branch for "Normal" then binds that record.
                FillRecords("Normal", true, SubBrokCode, "");
                }
            }

        /// <summary>
        /// Each delegate returns true to the toolbar. Add, Edit, Delete and Print set CurrCRUDState
        /// first, because the handlers they call and the later service completions read it.
        /// </summary>
        private void CrudAction()
            {
            this._CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;
            crud.AddFunc = delegate { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = delegate { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = delegate { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.SaveFunc = delegate { btnSave_Click(null, null); return true; };
            crud.PrintFunc = delegate { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.ExcelFunc = delegate { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = delegate { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = delegate { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = delegate { InfoClick(); return true; };
            // Cancel removes the grid menu items, reloads the first record, and puts every field
            // back to read-only. For the brokerage modes it also returns the pager to record 1.
            crud.CancelFunc = delegate
            {
                grVwDelvBrok.RowCellMenuCustomizations.Remove(this.addRowItem);
                grVwDelvBrok.RowCellMenuCustomizations.Remove(this.deleteRowItem);
                FillRecords("Normal", false, "", "");
                EnableDisableControls(true);
                if (lcOptionType == "intype")
                    IsEnableControl(false);
                ln_RecNo = 1;
                if (lcOptionType != "intype")
                    {
                    myPager._CurrRec = 1;
                    myPager.IsEnabled = true;
                    }

                return true;
            };
            }

        /// <summary>
        /// Only the incentive type combo is switched. It is enabled during an "intype" add so a
        /// type can be chosen, and disabled elsewhere so the type of a loaded record stays fixed.
        /// </summary>
        private void IsEnableControl(Boolean tcenable)
            {
            cbcIncentivetype.IsEnabled = tcenable;
            }

        private void InfoClick()
            {
            base.ShowShortcutKeyInfo = true;
            }

        #region Controls
        /// <summary>
        /// Space opens the device list from the keyboard.
        /// </summary>
        private void cbDevice_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
            {
            if (e.Key == Key.Space)
                {
                (sender as ComboBoxEdit).ShowPopup();
                }
            }

        /// <summary>
        /// Keeps the list shut while the combo is read-only, which is every state except Add.
        /// </summary>
        private void cbDevice_PopupOpened(object sender, RoutedEventArgs e)
            {
            if (cbDevice.IsReadOnly)
                {
                cbDevice.IsPopupOpen = false;
                }
            else
                {
                cbDevice.IsPopupOpen = true;
                }
            }


        /// <summary>
        /// The pager's new index is used directly as the record number to fetch.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
            {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
            }

        /// <summary>
        /// Handles Tab inside the slab grid during add or edit. On the last column of the last row
        /// it appends a slab unless the closing value is already entered. On any other row it
        /// carries the current end into the next row's start. For example, a brokerage row ending
        /// at 50000 makes the next row start at 50000.01, and an incentive row ending at 100 makes
        /// the next start at 101.
        /// </summary>
        private void GrConDelvBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
            {
            var view = sender as TableView;
            var grid = view.Grid;
            Double dblstarts, dblend;

            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null
                && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
                {
                // These casts need Double values in STARTS and ENDRS. A null or differently typed
                // cell throws here.
                dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS");
                dblend = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS");

                if (lcOptionType == "intype")
                    {
                    // A row that already ends at the closing value is final, so no further row is
                    // created after it.
                    if (dblend != this.MAXLIMITRS1)
                        {
                        CreateRow();
                        view.MoveLastRow();
                        grid.CurrentColumn = grid.Columns[0];
                        }
                    }
                else
                    {
                    if (dblend != this.MAXLIMITRS)
                        {
                        CreateRow();
                        view.MoveLastRow();
                        grid.CurrentColumn = grid.Columns[0];
                        }
                    }
                }
            else if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null
                && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
                {
                // Commits the value just typed so the reads below see it and not the value from
                // before the edit.
                GrConDelvBrok.View.CommitEditing();
                dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS"); dblend = 0;
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                    {
                    // ShouldChangeNextRowStarts only accepts Tab, so in practice this branch runs
                    // on Tab.
                    dblend = double.Parse(GrConDelvBrok.GetFocusedRowCellValue(GrConDelvBrok.Columns.GetColumnByFieldName("ENDRS")).ToString());
                    int visibleRowCount, handle;
                    if (lcOptionType == "intype")
                        {
                        if( dblend == this.MAXLIMITRS1)
                            {
                            GrConDelvBrok.View.CommitEditing();
                            // The closing value was typed on a middle row. Every row after it is
                            // gathered from the next handle to the last visible handle and removed
                            // from _listselected. For example, with four rows and the closing
                            // value typed on row 1, rows 2 and 3 are removed.
                            grVwDelvBrok.MoveNextRow();
                            List<rmscatlookup> loRemove = new List<rmscatlookup>();
                            visibleRowCount = GrConDelvBrok.VisibleRowCount - 1;
                            for (handle = grVwDelvBrok.FocusedRowHandle; handle <= visibleRowCount; handle++)
                                loRemove.Add(GrConDelvBrok.GetRow(handle) as rmscatlookup);
                            foreach (var item in loRemove)
                                { Boolean tc = _listselected.Remove(item); }
                            // The grid is refreshed because _listselected is a plain list that
                            // does not raise change notifications.
                            GrConDelvBrok.RefreshData();
                            grVwDelvBrok.MoveFirstRow();
                            }
                        else
                            {
                            GrConDelvBrok.View.CommitEditing();
                            grVwDelvBrok.MoveNextRow();
                            // The next row starts one unit above this end. Focus then goes back to
                            // the edited row and moves one cell to the right, so entry continues
                            // on the same row.
                            GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 1.00);
                            grVwDelvBrok.MovePrevRow();
                            grVwDelvBrok.MoveNextCell();
                            }
                        }
                    else
                        {
                        if (dblend == this.MAXLIMITRS)
                            {
                            // Same truncation as the incentive branch, but the removed rows come
                            // out of loBrowse22 and are kept in loDelete.
                            GrConDelvBrok.View.CommitEditing();
                            grVwDelvBrok.MoveNextRow();
                            loDelete = new ObservableCollection<GetDeliveryBrokerageDetails>();
                            visibleRowCount = GrConDelvBrok.VisibleRowCount - 1;
                            for (handle = grVwDelvBrok.FocusedRowHandle; handle <= visibleRowCount; handle++)
                                loDelete.Add(GrConDelvBrok.GetRow(handle) as GetDeliveryBrokerageDetails);
                            foreach (GetDeliveryBrokerageDetails item in loDelete)
                                { Boolean tc = loBrowse22.Remove(item); }
                            GrConDelvBrok.RefreshData();
                            grVwDelvBrok.MoveFirstRow();
                            }
                        else
                            {
                            GrConDelvBrok.View.CommitEditing();
                            grVwDelvBrok.MoveNextRow();
                            // Brokerage slabs step by 0.01, so an end of 1000.00 makes the next
                            // start 1000.01.
                            GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 0.01);
                            grVwDelvBrok.MovePrevRow();
                            grVwDelvBrok.MoveNextCell();
                            }
                        }
                    }
                }
            }

        /// <summary>
        /// In device mode the lookup's third column is shown and the popup widened to 420. The
        /// column-count check stops an index error when the lookup has fewer columns.
        /// </summary>
        private void lkpBrokCode_PopupOpened(object sender, RoutedEventArgs e)
            {
            if (lcOptionType == "NORMALDEVICE")
                {
                var tclookup = ((MyLookUp)sender).GetGridControl();
                if (tclookup != null && tclookup.Columns.Count > 2)
                    {
                    tclookup.Columns[2].Visible = true;
                    lkpBrokCode.PopupWidth = 420;
                    }
                }
            }

        /// <summary>
        /// After a code is picked from the search lookup, that code and its device are loaded with
        /// a "Search" fill, and the text box replaces the lookup again. The pager shows the
        /// record's NROWNUMBER, while ln_RecNo takes the lookup's zero-based list index.
        /// </summary>
        private void lkpNrmlBrokCode_PopupClosed(object sender, ClosePopupEventArgs e)
            {
            try
                {
                // Closing the popup without choosing a row leaves the form unchanged.
                if (lkpBrokCode.SelectedItem == null) return;
                lcBrokCode = (lkpBrokCode.SelectedItem as GetDeliveryBrokerage).BROKCODE;
                lcDevice = (lkpBrokCode.SelectedItem as GetDeliveryBrokerage).CDEVICE;
                FillRecords("Search", true, lcBrokCode, lcDevice);
                lkpBrokCode.Visibility = Visibility.Collapsed;
                ctxtBrokCode.Visibility = Visibility.Visible;
                int index = lkpBrokCode.SelectedIndex;
                ln_RecNo = index;
                CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetDeliveryBrokerage).NROWNUMBER;
                myPager.TxtTop.Text = System.Convert.ToString(this.CurrentRecordNumber);
                myPager._CurrRec = (Int32)this.CurrentRecordNumber;
                }
            catch (Exception ex)
                {
                MessageHelper.Show(ex.Message);
                }
            }
        #endregion Controls


        //Search
        private void mSearchBox_GridDoubleClickHandler(Int32 SelectedRecordNo)
            {
            Int32 SelectRecord;
            // Tab 0 is the main entry tab; selecting it brings the form back in front of the
            // browse tab.
            TabControl.SelectedIndex = 0; SelectRecord = 0;
            mClient = ServiceFactory.CreateMasterClient();
            if (lcOptionType == "intype")
                {
                // A negative handle means no data row is focused, for example a group row or
                // nothing selected, so nothing is bound.
                if (mSearchBox.GridControl.View.FocusedRowHandle < 0)
                    return;
                rmscatlookup selectedItem = this.mSearchBox.GridControl.SelectedItem as rmscatlookup;
                LayoutRoot.DataContext = selectedItem;
                cbcIncentivetype.Text = selectedItem.Cincentivetype;
                // The tab is selected again after the current dispatcher work finishes, so it
                // stays on the form even if the double-click changes the tab during this event.
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    TabControl.SelectedIndex = 0;
                }));
                }
            else
                {
                lcOowncode = System.Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE"));
                lcDevice = System.Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CDEVICE"));
                // This handler is inline and attached to a fresh client, so it runs only for this
                // request. Only the "Search" user state is handled, and it binds header row 0, the
                // default flag, the pager text and the slab list.
                mClient.GetDeliveryBrokerageViewCompleted += delegate (object src, GetDeliveryBrokerageViewCompletedEventArgs e)
                {
                    mListContainer = null;
                    this.mSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                        {
                        if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true, "", ""))
                            {
                            loDeliveryBrok = DeCompressor.Execute<List<GetDeliveryBrokerage>>(mListContainer[0].ListItem, "");
                            if (e.UserState.Equals("Search"))
                                {
                                // The service returns the selected code first in container 0, and
                                // this binds that header row to the form fields.
                                LayoutRoot.DataContext = loDeliveryBrok[0];
                                if (loDeliveryBrok[0].BROKDEFAULT == "Y")
                                    {
                                    chkSetDefault.IsChecked = true;
                                    }
                                else
                                    {
                                    chkSetDefault.IsChecked = false;
                                    }
                                SelectRecord = loDeliveryBrok[0].NROWNUMBER;
                                this.CurrentRecordNumber = loDeliveryBrok[0].NROWNUMBER;
                                myPager.TxtTop.Text = System.Convert.ToString(CurrentRecordNumber);
                                loBrowseData = DeCompressor.Execute<List<GetDeliveryBrokerageDetails>>(mListContainer[1].ListItem, "");
                                ObservableCollection<GetDeliveryBrokerageDetails> Values = new ObservableCollection<GetDeliveryBrokerageDetails>(loBrowseData);
                                loBrowse22 = Values;
                                GrConDelvBrok.ItemsSource = loBrowse22;
                                ln_RecNo = SelectRecord;
                                }
                            }
                        }
                    this.IsLoading = false;
                    this.mSearchBox.GridControl.ShowLoadingPanel = false;
                };
                // An empty code from the clicked row skips the request, so the form keeps its
                // current record.
                if (lcOowncode != string.Empty)
                    {
                    mClient.GetDeliveryBrokerageViewAsync(0, false, true, lcOowncode, lcDevice, lcOptionType, "Search", "Search");
                    }
                }
            }

        /// <summary>
        /// Firm number and financial year are captured on load. Assign sends them, so a save before
        /// Loaded would send empty strings.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
            {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
            }

        /// <summary>
        /// Starts an insert. The menu handlers are detached and attached again so that repeated Add
        /// or Edit clicks never stack a second handler. The pager is disabled so paging cannot
        /// replace the form mid-entry.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
            {
            addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwDelvBrok.RowCellMenuCustomizations.Add(this.addRowItem);
            grVwDelvBrok.RowCellMenuCustomizations.Add(this.deleteRowItem);
            myPager.IsEnabled = false;
            // Resets the form to a single starter slab before fields become editable. In "intype"
            // mode this is the incentive row with start 0.0001.
            ClearControls();
            EnableDisableControls(false);
            if (lcOptionType == "intype")
                { IsEnableControl(true); MyControlManager.SetIsRequired(this.cbcIncentivetype, true); }
            else
                {
                // Zero limits are written explicitly so that Assign and ValidateControls parse
                // numbers, not empty text.
                ntxtMaxBrokerage.Text = "0";
                ntxtMinBrokerage.Text = "0";
                MyControlManager.SetIsRequired(this.ctxtBrokCode, true);
                MyControlManager.SetIsRequired(this.ctxtBrokDescription, true);
                MyControlManager.SetIsRequired(this.cbDevice, true);
                this.ctxtBrokCode.Focus();
                }
            }

        /// <summary>
        /// Starts an update of the loaded record. The toolbar transaction is committed and focus
        /// returned when there is nothing bound to edit.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
            {
            if (LayoutRoot.DataContext == null)
                {
                ErrorWindow.Result eg = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtBrokCode.Focus();
                return;
                }
            addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwDelvBrok.RowCellMenuCustomizations.Add(this.addRowItem);
            grVwDelvBrok.RowCellMenuCustomizations.Add(this.deleteRowItem);
            // Rebuilds the unit combo settings for the two unit columns (3 and 5), offering "%"
            // and "Rs." with autocomplete.
            loBrs = new ComboBoxEditSettings();lcList = new List<GetNormalBrokRs>();
            lcList.Add(new GetNormalBrokRs() { STR1 = "%" });lcList.Add(new GetNormalBrokRs() { STR1 = "Rs." });
            loBrs.ImmediatePopup = true;
            loBrs.AutoComplete = true;
            loBrs.ItemsSource = lcList;
            loBrs.DisplayMember = "STR1";
            loBrs.ValueMember = "STR1";
            GrConDelvBrok.Columns[3].EditSettings = loBrs;
            GrConDelvBrok.Columns[5].EditSettings = loBrs;
            myPager.IsEnabled = false;
            EnableDisableControls(false);
            if (lcOptionType == "intype")
                IsEnableControl(false);
            // Code and device stay read-only so that Assign sends the same key as the loaded
            // record. Only description, default, limits and slabs change.
            ctxtBrokCode.IsReadOnly = true;
            cbDevice.IsReadOnly = true;
            MyControlManager.SetIsRequired(this.ctxtBrokDescription, true);
            MyControlManager.SetIsRequired(this.cbDevice, true);
            this.ctxtBrokDescription.Focus();
            }

        /// <summary>
        /// Deletes the loaded record. Incentive mode sends the incentive row set with userstate
        /// "Delete". The brokerage modes send Assign's header with action letter "D" from
        /// "Deleted".
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
            {
            if (LayoutRoot.DataContext == null)
                {
                ErrorWindow.Result eg = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtBrokCode.Focus();
                return;
                }
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            if (lcOptionType == "intype")
                {
                mClient.setrmscatlookupCompleted += new EventHandler<setrmscatlookupCompletedEventArgs>(mClient_setrmscatlookupCompleted);
                Double startsval = 0, endsval = 0, incrate = 0; int accopen = 0, accopencrs = 0;
                // After this loop, startsval and endsval hold the last visible row's values. The
                // rate and account-open values are read from the focused row on each pass, so they
                // reflect that row.
                for (int i = 0; i <= GrConDelvBrok.VisibleRowCount - 1; i++)
                    {
                    startsval = (Double)GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[0]);
                    endsval = (Double)GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[1]);
                    incrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Nincentiverate");
                    accopen = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopen");
                    accopencrs = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopencross");
                    }
                rmscat.Cincentivetype = cbcIncentivetype.Text;
                rmscat.ENDRS = endsval;
                rmscat.Nincentiverate = incrate;
                rmscat.Naccountopen = accopen;
                rmscat.Naccountopencross = accopencrs;
                rmscat.userstate = "Delete";
                // The incentive type comes from the combo, and _listselected goes along as the
                // rows of that type.
                mClient.setrmscatlookupAsync(rmscat, "", _listselected);
                }
            else
                {
                mClient.GetDeliveryBrokerageUpdateCompleted += new EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>(mClient_GetDeliveryBrokerageUpdateCompleted);
                mClient.GetDeliveryBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), lcOptionType);
                }
            }

        /// <summary>
        /// Swaps the code text box for the searchable lookup and asks for the code list. With
        /// SearchRecord false the request sends a null record number, and the "Search" completion
        /// fills lkpBrokCode.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
            {
            if (LayoutRoot.DataContext == null)
                {
                ErrorWindow.Result eg = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtBrokCode.Focus();
                return;
                }
            EnableDisableControls(true);
            ctxtBrokCode.Visibility = Visibility.Collapsed;
            lkpBrokCode.Visibility = Visibility.Visible;
            lkpBrokCode.Text = this.ctxtBrokCode.Text;
            FillRecords("Search", false, "", "");
            }

        /// <summary>
        /// Opens the browse tab. GenerateBrowseWindow creates its own SearchBox, which replaces the
        /// one made here, so the box opened is the one it configured.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
            {
            if (LayoutRoot.DataContext == null)
                {
                ErrorWindow.Result eg = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                this.ctxtBrokCode.Focus();
                return;
                }
            this.IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            GenerateBrowseWindow("Browse");
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            // Incentive rows come from getrmscatlookup; the brokerage modes use the flat browse
            // service.
            if(lcOptionType == "intype")
                FillRecords("Browse", false, "", "");
            else
                BrowseRecords("Browse");
            }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
            {
            FillRecords("Normal", false, "", "");
            }

        /// <summary>
        /// Saves through the service of the current mode. The request is sent only when validation
        /// passes. A failed validation clears IsLoading in both modes.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
            {
            // IsLoading is raised first; each branch below lowers it again when validation fails,
            // and the completion lowers it otherwise.
            this.IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            if (lcOptionType == "intype")
                {
                // "0" means no start-after-end error is being reported. In "intype" mode this
                // checks the type and that the last row ends at MAXLIMITRS1.
                if (ValidateControls("0"))
                    {
                    rmscat.Cincentivetype = cbcIncentivetype.Text;
                    mClient.setrmscatlookupCompleted += new EventHandler<setrmscatlookupCompletedEventArgs>(mClient_setrmscatlookupCompleted);
                    mClient.setrmscatlookupAsync(rmscat, "", _listselected);
                    }
                else
                    {
                    IsLoading = false;
                    }
                }
            else
                {
                // In the brokerage modes validation also builds lcBrokdetail, so it must run
                // before Assign reads that field.
                if (ValidateControls("0"))
                    {
                    mClient.GetDeliveryBrokerageUpdateCompleted += new EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>(mClient_GetDeliveryBrokerageUpdateCompleted);
                    mClient.GetDeliveryBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), lcOptionType);
                    }
                else
                    {
                    IsLoading = false;
                    }
                }
            }

        #region Save
        /// <summary>
        /// Handles both save and delete in "intype" mode. Only a result equal to "99~" leads to the
        /// success message and the state handling below.
        /// </summary>
        private void mClient_setrmscatlookupCompleted(object sender, setrmscatlookupCompletedEventArgs e)
            {
            mClient.GetDeliveryBrokerageUpdateCompleted -= new EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>(mClient_GetDeliveryBrokerageUpdateCompleted);
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                if (e.Result == "99~")
                    {
                    ErrorWindow.Result eg = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                    if (eg == ErrorWindow.Result.Ok)
                        {
                        grVwDelvBrok.RowCellMenuCustomizations.Remove(this.addRowItem);
                        grVwDelvBrok.RowCellMenuCustomizations.Remove(this.deleteRowItem);
                        // After a delete the first record is reloaded, since the deleted one can
                        // no longer be shown.
                        if (CurrCRUDState.ToString() == "Deleted")
                            {
                            FillRecords("Normal", false, "", "");
                            crud.CommitTransaction();
                            }
                        else if (CurrCRUDState.ToString() == "Inserted")
                            {
                            addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
                            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
                            addRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
                            deleteRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
                            grVwDelvBrok.RowCellMenuCustomizations.Add(this.addRowItem);
                            grVwDelvBrok.RowCellMenuCustomizations.Add(this.deleteRowItem);
                            ClearControls();
                            EnableDisableControls(false);
                            IsEnableControl(true);
                            crud.CancelTransaction();
                            }
                        else
                            {
                            EnableDisableControls(true);
                            IsEnableControl(false);
                            crud.CommitTransaction();
                            }
                        }
                    myPager.IsEnabled = true;
                    }
                EnableDisableControls(true);
                IsEnableControl(false);
                crud.CommitTransaction();
                }
            }

        #region Report
        /// <summary>
        /// Opens the report options dialog. PDF and Email are removed from the output list. The
        /// brokerage range pickers are shown while the client, account and company ranges are
        /// hidden. The dialog opens only after the code list for the range pickers has been
        /// fetched.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
            {
            Boolean Entire = true, cForBrkA = false;
            usrReportDeliveryBrokerage = new BillPrintOption(" ");
            usrReportDeliveryBrokerage.Loaded += delegate(object Src, RoutedEventArgs ex)
            {
                // The output list comes from the dialog's "ComboFill" resource. It is filtered
                // once the dialog has loaded, since the resource is only available then.
                usrReportDeliveryBrokerage.ccboOutput.ItemsSource = (from Y in (usrReportDeliveryBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                 select Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };
            usrReportDeliveryBrokerage.OkClickEvent += new EventHandler(usrReportDeliveryBrokerage_OkClickEvent);
            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Centre,
                Title = "Delivery Brokerage Master Report",
                Content = usrReportDeliveryBrokerage,
                _CurrActionControl = usrReportDeliveryBrokerage.navPrintOk
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            // The third entry of the filtered output list is chosen by default, and the file name
            // defaults to "DELIVERY".
            usrReportDeliveryBrokerage.ccboOutput.SelectedIndex = 2;
            usrReportDeliveryBrokerage.ctxtFilename.Text = "DELIVERY";

            usrReportDeliveryBrokerage.lytGrpClient.Visibility = Visibility.Visible; usrReportDeliveryBrokerage.lytGrpClient.View = LayoutGroupView.Group;
            usrReportDeliveryBrokerage.lytItemEntAcc.Visibility = Visibility.Visible; usrReportDeliveryBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReportDeliveryBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReportDeliveryBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReportDeliveryBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReportDeliveryBrokerage.cboBrokB.Visibility = Visibility.Visible;

            usrReportDeliveryBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed; ;
            usrReportDeliveryBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;

            usrReportDeliveryBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReportDeliveryBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;

            usrReportDeliveryBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;

            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetDeliveryBrokerageViewCompleted += new EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>((src, ex) =>
            {
                // The same code list fills both the from and the to picker, each starting at its
                // first code. If decoding fails, the dialog is never shown.
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error, "", null, ""))
                    {
                    if (DeCompressor.Execute<List<ListContainer>>(ex.Result, out mListContainer, true, "", ""))
                        {
                        usrReportDeliveryBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetDeliveryBrokerage>>(mListContainer[0].ListItem, "");
                        usrReportDeliveryBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetDeliveryBrokerage>>(mListContainer[0].ListItem, "");
                        usrReportDeliveryBrokerage.cboBrokA.ValueMember = "BROKCODE";
                        usrReportDeliveryBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                        usrReportDeliveryBrokerage.cboBrokB.ValueMember = "BROKCODE";
                        usrReportDeliveryBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                        usrReportDeliveryBrokerage.cboBrokA.SelectedIndex = 0;
                        usrReportDeliveryBrokerage.cboBrokB.SelectedIndex = 0;
                        dxWindow.ShowDialog();
                        }
                    else
                        {
                        return;
                        }

                    }
            });
            // The "Print" call context returns the code list. The mode string is passed as the
            // user state.
            mClient.GetDeliveryBrokerageViewAsync(null, Entire, cForBrkA, "", "", lcOptionType, "Print", lcOptionType);
            }

        /// <summary>
        /// Focus is set later through DelayedExecute so that it lands after the window finishes
        /// opening.
        /// </summary>
        private void dxBillPrint_Opened(object sender, EventArgs e)
            {
            this.DelayedExecute(() => { usrReportDeliveryBrokerage.ccboOutput.Focus(); });
            }

        /// <summary>
        /// The reference is dropped so that the next print builds a fresh window.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
            {
            dxWindow = null;
            }

        /// <summary>
        /// The sender is the dialog's options object. A from and to code are both required unless
        /// "Entire" is ticked. Output index 0 maps to "Printer", 1 to "File", 2 to "Window
        /// Preview", 3 to "Dos Preview", and anything else to an empty string.
        /// </summary>
        private void usrReportDeliveryBrokerage_OkClickEvent(object sender, EventArgs e)
            {
            lcMainString = string.Empty; lcOrderBy = string.Empty; lcUDS_String = string.Empty;
            this._PrintOptionsSC = (PrintOptionsSC)sender;
            if (usrReportDeliveryBrokerage.chkEntAcc.IsChecked == false && (usrReportDeliveryBrokerage.cboBrokA.Text.Trim() == string.Empty || usrReportDeliveryBrokerage.cboBrokB.Text.Trim() == string.Empty))
                {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
                }
            else
                {
                // Content is detached before closing so the options control is released from this
                // window.
                dxWindow.Content = null;
                dxWindow.Close();
                this._PrintOptionsSC.PrintOption = this._PrintOptionsSC.OutputIndex == 0 ? "Printer" :
                this._PrintOptionsSC.OutputIndex == 1 ? "File" : this._PrintOptionsSC.OutputIndex == 2 ? "Window Preview" :
                this._PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                if (this._PrintOptionsSC.PrintOption != null)
                    {
                    Function_chkCriteria();
                    }
                else
                    MessageHelper.Show("Output Type not Selected");
                }
            }

        /// <summary>
        /// Builds the report request. A code range becomes "from|to"; for example, codes B01 and
        /// B09 give "B01|B09". Without a range the filter stays empty. The copy count is used only
        /// for Printer and File, and other outputs print one copy. PrintOption goes along as the
        /// user state, and the completion branches on it.
        /// </summary>
        public void Function_chkCriteria()
            {
            IsLoading = true;
            lcFilterCriteria = string.Empty;
            int lnnoofcopies;
            if (usrReportDeliveryBrokerage.chkEntAcc.IsChecked == false && usrReportDeliveryBrokerage.cboBrokA.Text.Trim() != string.Empty && usrReportDeliveryBrokerage.cboBrokB.Text.Trim() != string.Empty)
                {
                lcFilterCriteria = usrReportDeliveryBrokerage.cboBrokA.Text + "|" + usrReportDeliveryBrokerage.cboBrokB.Text;
                }
            lnnoofcopies = this._PrintOptionsSC.OutputIndex == 0 || this._PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(this._PrintOptionsSC.NoofCopies) : 1;
            // The ordering string is either "Alphabetical" or "CodeWise", taken from the dialog's
            // radio buttons.
            lcSubString = usrReportDeliveryBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosDeliveryBrokerageCompleted += new EventHandler<FenraTo.ReportDataProxy.GetDosDeliveryBrokerageCompletedEventArgs>(mDos_GetDosDeliveryBrokerageCompleted);
            mDos.GetDosDeliveryBrokerageAsync(lcFilterCriteria, this._PrintOptionsSC.cFileName, lnnoofcopies, this._PrintOptionsSC.OutputIndex, lcSubString, "", lcOptionType, this._PrintOptionsSC.PrintOption);
            }
        #endregion Report

        #region Excel
        /// <summary>
        /// Incentive mode exports the on-screen slab grid directly as a single sheet. The brokerage
        /// modes go through GenerateExcelFile, which loads the browse rows and exports them in the
        /// browse completion.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
            {
            if (this.lcOptionType == "intype")
                {
                string str = string.Empty;
                string s = string.Empty;
                this.gridControl = new List<DevExpress.Xpf.Grid.GridControl>();
                this.ListsheetNames = new List<string>();
                if (this.GrConDelvBrok.ItemsSource != null)
                    {
                    this.gridControl.Add(this.GrConDelvBrok);
                    this.gridControl[0].ItemsSource = this.GrConDelvBrok.ItemsSource;
                    this.ListsheetNames.Add("NetPosi1");
                    }
                str = TalteTra.ExportToExcel.ExportDataGrids(this.gridControl, "NetPosi", this.ListsheetNames, s, CurrentCompany.Telnofen,"Cincentivetype", "Cyan", AppResources.XLVersion, 0);
                // The exporter returns a message string, which is shown only when it is non-empty.
                if (!string.IsNullOrWhiteSpace(str))
                    MessageHelper.Show(str, "Excel");
                this.gridControl = null;
                this.ListsheetNames = null;
                }
            else
                GenerateExcelFile();
            }
        #endregion Excel


        /// <summary>
        /// Commits as soon as the ENDRS editor closes, so the key handlers and CreateRow read the
        /// new end and not the old one.
        /// </summary>
        private void grVwDelvBrok_HiddenEditor(object sender, DevExpress.Xpf.Grid.EditorEventArgs e)
            {
            if (e.Column.FieldName != "ENDRS") return;
            GrConDelvBrok.View.CommitEditing();
            }

        /// <summary>
        /// STARTS is never edited by hand in data rows, because each start is derived from the
        /// previous row's end.
        /// </summary>
        private void grVwDelvBrok_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
            {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "STARTS")
                {
                e.Cancel = true;
                }
            }

        /// <summary>
        /// Removes the focused slab during add or edit. Row 0 is refused because it is the opening
        /// slab of the schedule.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
            {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                if (grVwDelvBrok.FocusedRowHandle == 0)
                    {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                    return;
                    }
                grVwDelvBrok.DeleteRow(grVwDelvBrok.FocusedRowHandle);
                }
            }

        /// <summary>
        /// Appends a slab from the grid's context menu after checking the focused row: the end must
        /// be non-zero, not below the start, and not above the closing value. In brokerage mode the
        /// rate must also be above zero. The new row always goes at the end and starts just above
        /// the focused row's end. For example, a focused end of 25000 gives a new start of
        /// 25000.01, or 25001 in "intype" mode.
        /// </summary>
        private void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
            {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                Double dblstarts, dblend, incrate;int accopen, accopencrs;
                if (lcOptionType == "intype")
                    {
                    dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS");
                    dblend = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS");
                    incrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Nincentiverate");
                    accopen = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopen");
                    accopencrs = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopencross");
                    if (dblend == 0)
                        {
                        ErrorWindow.Result eg1 = MessageHelper.Show("End Slab Rate Cannot be Zero", "Message");
                        if (eg1 == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend < dblstarts)
                        {
                        // ValidateControls("1") shows the end-below-start message and returns
                        // false, so this path always stops here.
                        if (!this.ValidateControls("1"))
                            {
                            return;
                            }
                        }
                    if (dblend > this.MAXLIMITRS1)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    // Incentive starter row: start and rate 0.0001, with zero end and zero account
                    // counts. The start is overwritten just below.
                    _listselected.Add(new rmscatlookup { STARTS = 0.0001, ENDRS = 0, Nincentiverate = 0.0001, Naccountopen = 0, Naccountopencross = 0 });
                    GrConDelvBrok.View.CommitEditing();
                    // The grid is rebound because _listselected is a plain list, and a rebind is
                    // needed before MoveLastRow can reach the appended row.
                    GrConDelvBrok.ItemsSource = _listselected;
                    GrConDelvBrok.View.CommitEditing();
                    grVwDelvBrok.MoveLastRow();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 1);
                    GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["ENDRS"];
                    }
                else
                    {         
                    dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS");
                    dblend = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS");
                    Double dblrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRATE");
                    string lcrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRS");
                    Double dbldqr = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQUARE");
                    string lcdrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQRS");
                    if (dblend == 0)
                        {
                        ErrorWindow.Result eg1 = MessageHelper.Show("End Slab Rate Cannot be Zero", "Message");
                        if (eg1 == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend < dblstarts)
                        {
                        if (!this.ValidateControls("1"))
                            {
                            return;
                            }
                        }
                    if (dblend > this.MAXLIMITRS)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblrate <= 0)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Message");
                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    // Brokerage starter row: start 0.01, zero end and rates, with "Rs." as the
                    // unit of both rates. Its start is replaced just below.
                    loBrowse22.Add(new GetDeliveryBrokerageDetails() { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DSQUARE = 0, DSQRS = "Rs." });
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.ItemsSource = loBrowse22;
                    GrConDelvBrok.View.CommitEditing();
                    grVwDelvBrok.MoveLastRow();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 0.01);
                    GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["ENDRS"];
                    }
                }
            }

        /// <summary>
        /// Reacts only to the field named "Opposrs" during add or edit. It runs the end, limit and
        /// rate checks on the focused row and appends a new slab unless that row already ends at
        /// MAXLIMITRS.
        /// </summary>
        private void grVwDelvBrok_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
            {
            lcFieldname = e.Column.FieldName;
            if (lcFieldname == "Opposrs")
                {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                    {
                    Double dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS");
                    Double dblend = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS");
                    Double dblrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRATE");
                    string lcrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRS");
                    Double dbldqr = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQUARE");
                    string lcdrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQRS");
                    if (dblend == 0)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Zero", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend < dblstarts)
                        {
                        if (this.ValidateControls("1"))
                            {
                            return;
                            }
                        }
                    if (dblend > this.MAXLIMITRS)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblrate <= 0)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend != this.MAXLIMITRS)
                        {
                        loBrowse22.Add(new GetDeliveryBrokerageDetails() { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DSQUARE = 0, DSQRS = "Rs." });
                        GrConDelvBrok.ItemsSource = loBrowse22;
                        GrConDelvBrok.View.CommitEditing();
                        grVwDelvBrok.MoveLastRow();
                        // The new row starts 0.01 above the focused row's end, and the cursor
                        // moves to its ENDRS cell.
                        GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 0.01);
                        GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["ENDRS"];
                        }
                    }
                }
            }

        /// <summary>
        /// The addon proxy is created once and pointed at the application's current service URL.
        /// The completion handler detaches itself, so this handler is attached once per request.
        /// </summary>
        private void CheckRole()
            {
            if (_AddonProxy == null)
                {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endpoint;
                }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("RMINCENTIVEMAST", "RMINCENTIVEMAST", "RMINCENTIVEMAST");
            }

        /// <summary>
        /// Result entries 0, 1 and 2 enable Edit, Print and Delete, in that order. The list must
        /// therefore carry at least three entries once it is non-empty.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
            {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                {
                crud.SetEnable(ButtonType.btnEdit, Convert.ToBoolean(e.Result[0]));
                crud.SetEnable(ButtonType.btnPrint, Convert.ToBoolean(e.Result[1]));
                crud.SetEnable(ButtonType.btnDelete, Convert.ToBoolean(e.Result[2]));
                }
            }

        /// <summary>
        /// Loads one record by its number with the user state "Fetching". The shared view
        /// completion treats this like a normal load but does not rebuild the pager, which only
        /// happens for "Normal".
        /// </summary>
        public void FetchingRecord(Int32? nRecordNo)
            {
            try
                {
                EnableDisableControls(true);
                this.IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDeliveryBrokerageViewCompleted += new System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>(mClient_GetDeliveryBrokerageViewCompleted);
                mClient.GetDeliveryBrokerageViewAsync(nRecordNo, false, false, "", "", lcOptionType, "Normal", "Fetching");
                }
            catch (System.Exception ex)
                {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }

        /// <summary>
        /// Loads data for a purpose given by cCalledFor, which becomes both the service context and
        /// the user state the completion branches on. Incentive mode always goes through
        /// getrmscatlookup. The other modes use GetDeliveryBrokerageView, sending record number 0
        /// when SearchRecord is true and null otherwise.
        /// </summary>
        public void FillRecords(String cCalledFor, Boolean SearchRecord, String lcOowncode, String lcDevice)
            {
            try
                {
                lcSql = string.Empty;
                Boolean Browse = false;
                // Every load starts read-only; Add and Edit make the fields editable afterwards.
                EnableDisableControls(true);
                if (lcOptionType == "intype")
                    {
                    IsEnableControl(false);
                    IsLoading = true;
                    // userstate is saved on the shared rmscat object, and
                    // mClient_getrmscatlookupCompleted reads it there to choose between browse,
                    // Excel and form binding.
                    rmscat.tcoptname = lcOptionType; rmscat.userstate = cCalledFor;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getrmscatlookupCompleted += new EventHandler<getrmscatlookupCompletedEventArgs>(mClient_getrmscatlookupCompleted);
                    mClient.getrmscatlookupAsync(rmscat);
                    }
                else
                    {
                    if (cCalledFor == "Browse" || cCalledFor == "Excel")
                        {
                        // When more than one header record is already loaded, Browse and Excel
                        // reuse it with no service call. loDeliveryBrok must already hold a list;
                        // a null list throws, and the catch below shows the message.
                        if (loDeliveryBrok.Count > 1)
                            {
                            this.IsLoading = false;
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            mSearchBox.GridControl.ItemsSource = loDeliveryBrok;
                            return;
                            }
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        Browse = true;
                        }
                    else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                        {
                        Browse = true;
                        }
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDeliveryBrokerageViewCompleted += new EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>(mClient_GetDeliveryBrokerageViewCompleted);
                    if (SearchRecord)
                        {
                        mClient.GetDeliveryBrokerageViewAsync(0, Browse, SearchRecord, lcOowncode, lcDevice, lcOptionType, cCalledFor, cCalledFor);
                        }
                    else
                        {
                        mClient.GetDeliveryBrokerageViewAsync(null, Browse, SearchRecord, lcOowncode, lcDevice, lcOptionType, cCalledFor, cCalledFor);
                        }
                    }
                }
            catch (System.Exception ex)
                {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }

        /// <summary>
        /// Requests the flat browse rows. tcCalledFor is both the context and the user state, and
        /// the completion uses it to choose between opening a tab and exporting to Excel.
        /// Exceptions are written to the error log rather than shown.
        /// </summary>
        public void BrowseRecords(String tcCalledFor)
            {
            try
                {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDeliveryBrokerageBrowseCompleted += new EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs>(mClient_GetDeliveryBrokerageBrowseCompleted);
                mClient.GetDeliveryBrokerageBrowseAsync("", "", lcOptionType, tcCalledFor, "", tcCalledFor);
                }
            catch (Exception ex)
                {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,
                                     ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }

        /// <summary>
        /// Packs the header fields and the slab string into the update request. Empty min or max
        /// text becomes 0. The action letter is the first character of CurrCRUDState, so
        /// "Inserted", "Updated" and "Deleted" give "I", "U" and "D". An empty state would make
        /// Substring throw.
        /// </summary>
        private DeliveryBrokerageParam Assign()
            {
            lcBrokcode = this.ctxtBrokCode.Text;
            lcDevice = this.cbDevice.Text;
            lcBrokname = this.ctxtBrokDescription.Text;
            this.lcBrokdefault = chkSetDefault.IsChecked == true ? "Y" : "N";
            Double lcMinbrok, lcMaxbrok;
            // The minimum goes into incontractbrok and the maximum into inMaxOrderbrok.
            lcMinbrok = Convert.ToDouble(ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text);
            lcMaxbrok = Convert.ToDouble(ntxtMaxBrokerage.Text.ToString() == "" ? "0" : ntxtMaxBrokerage.Text);
            DeliveryBrokerageParam p = new DeliveryBrokerageParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = (Convert.ToString(CurrCRUDState)).Substring(0, 1),
                icbrokcode = lcBrokcode,
                icdevice = lcDevice,
                icbrokname = lcBrokname,
                icbrokdefault = lcBrokdefault,
                incontractbrok = lcMinbrok,
                icbrokdetail = lcBrokdetail,
                inMaxOrderbrok = lcMaxbrok
            };
            return p;
            }

        /// <summary>
        /// true makes the header read-only and locks the slab columns; false opens them for entry.
        /// Column 0 (the derived start) stays locked in both cases, and columns 6 and 10 are never
        /// changed here. The method always returns null.
        /// </summary>
        public Object EnableDisableControls(Boolean tcEnable)
            {
            this.ctxtBrokCode.IsReadOnly = tcEnable;
            this.cbDevice.IsReadOnly = tcEnable;
            this.ctxtBrokDescription.IsReadOnly = tcEnable;
            this.chkSetDefault.IsReadOnly = tcEnable;
            this.ntxtMinBrokerage.IsReadOnly = tcEnable;
            this.ntxtMaxBrokerage.IsReadOnly = tcEnable;
            this.cbcIncentivetype.IsReadOnly = tcEnable;
            if (tcEnable)
                {
                GrConDelvBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
            else
                {
                GrConDelvBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConDelvBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConDelvBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
            return null;
            }

        /// <summary>
        /// Resets the form to one blank header and one starter slab for the current mode. Brokerage
        /// mode also rebuilds the unit combo for columns 3 and 5. loBrowse22 is cleared in place,
        /// so the grid bound to the current instance sees the change.
        /// </summary>
        public void ClearControls()
            {
            try
                {
                if (lcOptionType == "intype")
                    {
                    // An empty list as DataContext leaves the header bindings with no item, so the
                    // fields show blank.
                    LayoutRoot.DataContext = new List<rmscatlookup>();
                    lormscat.Clear();
                    lormscat.Add(new rmscatlookup() { STARTS = 0.0001, ENDRS = 0, Nincentiverate = 0.0001, Naccountopen = 0, Naccountopencross = 0 });
                    GrConDelvBrok.ItemsSource = lormscat;
                    GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                    }
                else
                    {
                    LayoutRoot.DataContext = new List<GetDeliveryBrokerage>();
                    loBrowse22.Clear();
                    loBrowse22.Add(new GetDeliveryBrokerageDetails() { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DSQUARE = 0, DSQRS = "Rs." });
                    if (lcOptionType != "intype")
                        { 
                        lcList = new List<GetNormalBrokRs>();
                        lcList.Add(new GetNormalBrokRs() { STR1 = "%" });
                        lcList.Add(new GetNormalBrokRs() { STR1 = "Rs." });
                        loBrs = new ComboBoxEditSettings();
                        loBrs.ItemsSource = lcList;
                        loBrs.DisplayMember = "STR1";
                        loBrs.ValueMember = "STR1";                      
                        loBrs.ImmediatePopup = true;
                        loBrs.AutoComplete = true;
                        GrConDelvBrok.Columns[3].EditSettings = loBrs;
                        GrConDelvBrok.Columns[5].EditSettings = loBrs;
                        GrConDelvBrok.ItemsSource = loBrowse22;
                        GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                        }
                    }
                }
            catch (System.Exception ex)
                {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
                }
            }

        /// <summary>
        /// Returns true when the form may be saved. Passing "1" reports the end-below-start error.
        /// In the brokerage modes a successful run also rebuilds lcBrokdetail, which Assign sends
        /// next. Every failure cancels the toolbar transaction before showing its message.
        /// </summary>
        public Boolean ValidateControls(String lcErrorNo)
            {
            Boolean llValidate = false;
            lo_MsgStr = string.Empty;
            llValidate = true;
            if (lcOptionType == "intype")
                {
                Double dblend = 0;
                Int32 accopen, accopencrs;
                Double incrate;
                // Only the last pass counts, so dblend ends as the last visible row's end. The
                // closing-value check below applies to that row.
                for (int i = 0; i <= GrConDelvBrok.VisibleRowCount - 1; i++)
                    {
                    dblend = (Double)GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[1]);
                    incrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Nincentiverate");
                    accopen = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopen");
                    accopencrs = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopencross");
                    }
                if (string.IsNullOrWhiteSpace(cbcIncentivetype.Text))
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Incentive Type Cannot be Left Empty", "Message", cbcIncentivetype);
                    return false;
                    }
                if (lcErrorNo == "1")
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "Message", grVwDelvBrok);
                    return false;
                    }
                // The last incentive slab must end exactly at MAXLIMITRS1. For example, a final
                // end of 500 fails here, and the grid takes focus after the message.
                if (dblend != this.MAXLIMITRS1)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("End Slab Rate of Rs 9999999.99 not entered", "Message", GrConDelvBrok);
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        GrConDelvBrok.Focus();
                    });
                    return false;
                    }
                }
            else
                {
                if (this.ctxtBrokCode.Text.Trim() == string.Empty)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Message", this.ctxtBrokCode);
                    return false;
                    }
                if (this.ctxtBrokDescription.Text.Trim() == string.Empty)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Brokerage Code Cannot be Left Empty", "Message", this.ctxtBrokDescription);
                    return false;
                    }
                // Empty limit text counts as 0. Negative values are refused for both the maximum
                // and the minimum.
                Double lcMaxbrok = Convert.ToDouble(ntxtMaxBrokerage.Text.ToString() == "" ? "0" : ntxtMaxBrokerage.Text);
                if (lcMaxbrok < 0)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Minimum Daily Brokerage cannot be Less than Zero", "Message", ntxtMaxBrokerage);
                    return false;
                    }
                Double lcMinbrok = Convert.ToDouble(ntxtMinBrokerage.Text.ToString() == "" ? "0" : ntxtMinBrokerage.Text);
                if (lcMinbrok < 0)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Minimum Daily Brokerage cannot be Less than Zero", "Message", ntxtMinBrokerage);
                    return false;
                    }
                if (lcErrorNo == "1")
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate", "Message", grVwDelvBrok);
                    return false;
                    }
                // A schedule with no slab rows cannot be saved.
                if (GrConDelvBrok.VisibleRowCount == 0)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("No Brokerage Slab Details Has been Added", "Message", grVwDelvBrok);
                    return false;
                    }
                Boolean lcbroklimit = false;
                Double dblend = 0;
                // Percentage rates are checked against lnMaxBrokAllowed; rates in "Rs." are not
                // capped. With a cap of 2.5, a rate of 3 "%" stops the loop and fails, while 3
                // "Rs." passes. A cap of 0 skips the check. After the loop dblend holds the last
                // row's end, unless the loop stopped early.
                for (int i = 0; i <= GrConDelvBrok.VisibleRowCount - 1; i++)
                    {
                    dblend = (Double)GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[1]);
                    Double dblrate = (Double)GrConDelvBrok.GetCellValue(i, "BROKRATE");
                    string lcrs = (string)GrConDelvBrok.GetCellValue(i, "BROKRS");
                    Double dbldqr = (Double)GrConDelvBrok.GetCellValue(i, "DSQUARE");
                    string lcdrs = (string)GrConDelvBrok.GetCellValue(i, "DSQRS");
                    if (lnMaxBrokAllowed != 0 && ((dblrate > lnMaxBrokAllowed && lcrs == "%") || (dbldqr > lnMaxBrokAllowed && lcdrs == "%")))
                        {
                        lcbroklimit = true;
                        break;
                        }
                    }
                if (lcbroklimit)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel", "Message", GrConDelvBrok);
                    return false;
                    }
                // The schedule must close at MAXLIMITRS; for example, a last slab ending at 500000
                // fails here.
                if (dblend != this.MAXLIMITRS)
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show("End Slab Rate of Rs 9999999.99 not entered", "Message", GrConDelvBrok);
                    return false;
                    }
                lcRowid = string.Empty; lcBrokdetail = string.Empty;
                // Each visible row becomes start~end~rate~unit~square-off~unit~rowid~ followed by
                // "|". For example, a single row 0.01 to 9999999.99 at 0.5 "%" and 0.05 "%", with
                // an empty row id, gives "0.01~9999999.99~0.5~%~0.05~%~~|".
                for (int i = 0; i <= GrConDelvBrok.VisibleRowCount - 1; i++)
                    {
                    lcStartrs = string.Empty; lcEndrs = string.Empty; lcBrokrate = string.Empty; lcBrokrs = string.Empty; lcDailysquareoff = string.Empty; lcDailysquarers = string.Empty;
                    lcStartrs = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[0]))).ToString().Trim();
                    lcEndrs = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[1]))).ToString().Trim();
                    lcBrokrate = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[2]))).ToString().Trim();
                    lcBrokrs = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[3]))).ToString().Trim();
                    lcDailysquareoff = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[4]))).ToString().Trim();
                    lcDailysquarers = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[5]))).ToString().Trim();
                    if (CurrCRUDState.ToString() == "Update")
                        {
                        lcRowid = ((GrConDelvBrok.GetCellValue(i, GrConDelvBrok.Columns[10]))).ToString().Trim();
                        }
                    else
                        {
                        lcRowid = "";
                        }
                    lcBrokdetail += lcStartrs + "~" + lcEndrs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcDailysquareoff + "~" + lcDailysquarers + "~" + lcRowid + "~" + "|";
                    }
                if (this.lo_MsgStr != "")
                    {
                    crud.CancelTransaction();
                    MessageHelper.Show(this.lo_MsgStr);
                    llValidate = false;
                    }
                else
                    {
                    llValidate = true;
                    }
                }
            return llValidate;
            }

        /// <summary>
        /// Appends a slab when Tab leaves the last row. The focused row is checked first: its end
        /// must be non-zero, not below its start, and within the closing value; in brokerage mode
        /// its rate must not be negative.
        /// </summary>
        private void CreateRow()
            {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                Double dblstarts, dblend;
                dblstarts = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS");
                dblend = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS");
                if (lcOptionType == "intype")
                    {
                    Double Nincentiverate;int Naccountopen, Naccountopencross;
                    Nincentiverate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Nincentiverate");
                    Naccountopen = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopen");
                    Naccountopencross = (Int32)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "Naccountopencross");
                    if (dblend == 0)
                        {
                        ErrorWindow.Result eg1 = MessageHelper.Show("End Slab Rate Cannot be Zero", "Message");
                        if (eg1 == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend < dblstarts)
                        {
                        if (!this.ValidateControls("1"))
                            {
                            return;
                            }
                        }
                    if (dblend > this.MAXLIMITRS1)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    // The incentive starter row is appended and the grid rebound twice. The
                    // focused row gets its end written back, and the new last row starts at that
                    // end plus 1; for example, 200 gives 201.
                    llNewRow = true;
                    _listselected.Add(new rmscatlookup { STARTS = 0.0001, ENDRS = 0, Nincentiverate = 0.0001, Naccountopen = 0, Naccountopencross = 0 });
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.ItemsSource = _listselected;
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.ItemsSource = _listselected;
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS", dblend);
                    grVwDelvBrok.MoveLastRow();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 1);
                    GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["ENDRS"];
                    }
                else
                    {
                    Double dblrate = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRATE");
                    string lcrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "BROKRS");
                    Double dbldqr = (Double)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQUARE");
                    string lcdrs = (string)GrConDelvBrok.GetCellValue(grVwDelvBrok.FocusedRowHandle, "DSQRS");
                    if (dblend == 0)
                        {
                        ErrorWindow.Result eg1 = MessageHelper.Show("End Slab Rate Cannot be Zero", "Message");
                        if (eg1 == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblend < dblstarts)
                        {
                        if (!this.ValidateControls("1"))
                            {
                            return;
                            }
                        }
                    if (dblend > this.MAXLIMITRS)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99", "Message");

                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    if (dblrate < 0)
                        {
                        ErrorWindow.Result eg = MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero", "Message");
                        if (eg == ErrorWindow.Result.Ok)
                            {
                            GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                            }
                        return;
                        }
                    llNewRow = true;
                    loBrowse22.Add(new GetDeliveryBrokerageDetails() { STARTS = 0.01, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DSQUARE = 0, DSQRS = "Rs." });
                    // The grid is rebound so the new row shows. Focus moves to the row before it
                    // to write the end back, then to the new row, which starts 0.01 higher; for
                    // example, 100000 gives 100000.01.
                    GrConDelvBrok.View.CommitEditing();
                    GrConDelvBrok.ItemsSource = loBrowse22;
                    GrConDelvBrok.View.CommitEditing();
                    grVwDelvBrok.MoveLastRow();
                    grVwDelvBrok.MovePrevRow();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "ENDRS", dblend);
                    grVwDelvBrok.MoveLastRow();
                    GrConDelvBrok.SetCellValue(grVwDelvBrok.FocusedRowHandle, "STARTS", dblend + 0.01);
                    GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["ENDRS"];
                    }
                }
            }

        /// <summary>
        /// True for Tab on any data row except the last, as long as the current column is visible.
        /// </summary>
        private Boolean ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
            {
            if (grid != null && view.FocusedRowHandle >= 0)
                return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && e.Key == Key.Tab;
            return false;
            }

        /// <summary>
        /// True for Tab on the last row when the current column is at the target visible index.
        /// Brokerage mode targets the last visible column; incentive mode targets
        /// VisibleColumns.Count + 4. For example, with 3 visible columns the targets are index 2
        /// and index 7.
        /// </summary>
        private Boolean ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
            {       
            if (grid.CurrentColumn == null)
                {
                return false;
                }
            else if (lcOptionType == "intype")
                {
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == (view.VisibleColumns.Count + 5 - 1) && e.Key == Key.Tab;
                }
            else
                return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == (view.VisibleColumns.Count - 1) && e.Key == Key.Tab;
            }

        /// <summary>
        /// Builds a fresh preview for the model, renders the document, and opens it in a new tab.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
            {
            documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            this.AddTabItem(documentPreview, string.Format("Delivery Brokerage Report"));
            }

        /// <summary>
        /// Configures the search box columns for the mode and purpose. The header, width, data
        /// type, field name, visibility and summary lists are matched by position, so each must
        /// hold the same count: 6 for incentive, 11 for "NORMAL", 12 for the device layout.
        /// </summary>
        private void GenerateBrowseWindow(String lcBrExcel)
            {
            this.mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            if (lcOptionType == "intype")
                {
                mSearchBox.SetTitle("Incentive Type");
                mSearchBox.SetFieldHeader("Incentive Type", "Startrs", "Endrs", "Incentive Rate", "Account Open", "Account Open Cross");
                mSearchBox.SetColumnWidth("80", "110", "110", "100", "80", "80");
                mSearchBox.SetDataType("C", "N4", "N4", "N4", "N", "N");
                mSearchBox.SetFieldName("Cincentivetype", "STARTS", "ENDRS", "Nincentiverate", "Naccountopen", "Naccountopencross");
                mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y");
                mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N");
                }
            else
                {
                mSearchBox.SetTitle((lcOptionType == "NORMAL" ? "Browse Delivery Brokerage Master" : "Browse Delivery Device Brokerage Master"));
                if (lcOptionType == "NORMAL")
                    {
                    mSearchBox.SetFieldHeader("Code", "Description", "Default", "Max Brokerage", "Min Brokerage", "Start", "End", "P.Brokerage", "Rs. / %", "D.Brokerage", "Rs. / %");
                    mSearchBox.SetColumnWidth("80", "150", "60", "110", "110", "110", "110", "110", "60", "110", "60");
                    }
                else
                    {
                    mSearchBox.SetFieldHeader("Code", "Description", "Device", "Default", "Max Brokerage", "Min Brokerage", "Start", "End", "P.Brokerage", "Rs. / %", "D.Brokerage", "Rs. / %");
                    mSearchBox.SetColumnWidth("80", "150", "80", "60", "110", "110", "110", "110", "110", "60", "110", "60");
                    }

                // Browse shows the default flag through NBROKDEFAULT with type "K". The Excel
                // layout uses the BROKDEFAULT text with type "C", which the export then leaves
                // out.
                if (lcBrExcel == "Browse")
                    {
                    if (lcOptionType == "NORMAL")
                        {
                        mSearchBox.SetDataType("C", "C", "K", "N2", "N4", "N", "N", "N4", "C", "N4", "C");
                        mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "NBROKDEFAULT", "MAXBROK", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DSQUARE", "DSQRS");
                        }
                    else
                        {
                        mSearchBox.SetDataType("C", "C", "C", "K", "N2", "N4", "N", "N", "N4", "C", "N4", "C");
                        mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "CDEVICE", "NBROKDEFAULT", "MAXBROK", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DSQUARE", "DSQRS");
                        }
                    }
                else
                    {
                    if (lcOptionType == "NORMAL")
                        {
                        mSearchBox.SetDataType("C", "C", "C", "N2", "N4", "N2", "N2", "N4", "C", "N4", "C");
                        mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "BROKDEFAULT", "MAXBROK", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DSQUARE", "DSQRS");
                        }
                    else
                        {
                        mSearchBox.SetDataType("C", "C", "C", "C", "N2", "N4", "N2", "N2", "N4", "C", "N4", "C");
                        mSearchBox.SetFieldName("BROKCODE", "BROKNAME", "CDEVICE", "BROKDEFAULT", "MAXBROK", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DSQUARE", "DSQRS");
                        }
                    }

                if (lcOptionType == "NORMAL")
                    {
                    mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                    }
                else
                    {
                    mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                    mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
                    }
                }
            }

        /// <summary>
        /// Excel for the brokerage modes opens the browse window with the Excel layout and requests
        /// the browse rows. The browse completion then exports them, because its user state is
        /// "Excel". Exceptions are logged, not shown.
        /// </summary>
        public void GenerateExcelFile()
            {
            try
                {
                this.mSearchBox = new SearchBox();
                if (this.mSearchBox.GridControl.ItemsSource == null)
                    {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    if (lcOptionType == "intype")
                        FillRecords("Excel", false, "", "");
                    else
                        BrowseRecords("Excel");
                    }
                }
            catch (Exception ex)
                {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message,
                                     ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }

        #endregion Save
        #endregion Helper Methods


        #region WCF_EVENTS
        #region Report
        /// <summary>
        /// The user state is the PrintOption string chosen in the dialog. "Window Preview" unpacks
        /// the XML and builds the report on screen. "Dos Preview", "File" and "Printer" pass the
        /// zipped data to PrintFactory with status 4, 2 and 1 respectively.
        /// </summary>
        private void mDos_GetDosDeliveryBrokerageCompleted(object sender, FenraTo.ReportDataProxy.GetDosDeliveryBrokerageCompletedEventArgs e)
            {
            IsLoading = false;
            mDos.GetDosDeliveryBrokerageCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosDeliveryBrokerageCompletedEventArgs>(mDos_GetDosDeliveryBrokerageCompleted);
            if (e.UserState.Equals("Window Preview"))
                {
                if (!DeCompressor.ErrorHandle(e.Error, "", null, "")) return;
                string lcBrokerageString = string.Empty;
                if (usrReportDeliveryBrokerage.chkEntAcc.IsChecked == false)
                    {
                    lcBrokerageString = usrReportDeliveryBrokerage.cboBrokA.Text + "|" + usrReportDeliveryBrokerage.cboBrokB.Text;
                    }
                else
                    {
                    lcBrokerageString = "";
                    }
                // The result zip is unpacked as ".xml"; the report then finds it through the
                // IMXMLFile parameter.
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                DeliveryBrokerageReport report = new DeliveryBrokerageReport();
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["pcTelnoFen"].Visible = false;
                report.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                report.Parameters["pcCompanyAdd"].Visible = false;
                report.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                report.Parameters["pcCompanyAdd1"].Visible = false;
                report.Parameters["lcFilterString"].Value = "";
                report.Parameters["lcOptionType"].Value = lcOptionType;
                report.Parameters["pcOrderBy"].Value = (usrReportDeliveryBrokerage.rdCodewise.IsChecked == true ? "CodeWise" : "Alphabetical");
                // The XML name is the zip name without ".zip"; for example, "deliv123.zip" becomes
                // "deliv123".
                report.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");
                new ReportModel(report, this);
                }
            else if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                    Int32 lnPrintStat = e.UserState.Equals("File") ? 2 : (e.UserState.Equals("Printer") ? 1 : 4);
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPrintStat);
                    }
                }
            }
        #endregion Report

        #region NormalBrowse
        /// <summary>
        /// Fills the search grid with the flat browse rows. For "Browse" it locks column 2, sets
        /// the report code by mode, and adds the browse tab only if a tab with that title is not
        /// already open. For "Excel" it clears any filter and exports, leaving out the columns
        /// listed in strnotincludecolumn.
        /// </summary>
        private void mClient_GetDeliveryBrokerageBrowseCompleted(object sender, GetDeliveryBrokerageBrowseCompletedEventArgs e)
            {
            mClient.GetDeliveryBrokerageBrowseCompleted -= new EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs>(mClient_GetDeliveryBrokerageBrowseCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true, "", ""))
                    {
                    loNormalBrowse = DeCompressor.Execute<List<GetDeliveryBrokerageBrowse>>(mListContainer[0].ListItem, "");
                    this.IsLoading = false;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loNormalBrowse;
                    if (e.UserState.Equals("Browse"))
                        {
                        mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        mSearchBox.GridView.ReportCode = lcOptionType == "NORMAL" ? "367" : "368";
                        if (!base.ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                            this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                    else if (e.UserState.Equals("Excel"))
                        {
                        mSearchBox.GridControl.FilterString = string.Empty;
                        string lcTitle = "Delivery Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                        string strnotincludecolumn = "BROKNAME|BROKDEFAULT|";
                        string noDataHeaderImage = "Cyan|Yellow|";
                        string lcstatus = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, lcOptionType == "NORMAL" ? "DeliveryBrokerage" : "DeliveryDeviceBrokerage", lcOptionType == "NORMAL" ? "DeliveryBrokerage" : "DeliveryDeviceBrokerage", lcTitle, CurrentCompany.Telnofen, strnotincludecolumn, noDataHeaderImage, FenraTo.AppResources.XLVersion, 0);
                        }
                    }
                }
            }
        #endregion NormalBrowse

        #region Get
        /// <summary>
        /// Shared completion for FetchingRecord and FillRecords. It reapplies role buttons and
        /// stores the brokerage cap on every successful result. Browse and Excel rows go to the
        /// search grid. "Search" fills the code lookup and the slabs. Any other state binds header
        /// row 0 and its slabs, but only when the list is non-empty.
        /// </summary>
        private void mClient_GetDeliveryBrokerageViewCompleted(object sender, GetDeliveryBrokerageViewCompletedEventArgs e)
            {
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true, "", ""))
                    {
                    this.RolesDet = e.RoleButton;
                    Helper.RoleButton(crud, RolesDet);
                    loDeliveryBrok = DeCompressor.Execute<List<GetDeliveryBrokerage>>(mListContainer[0].ListItem, "");
                    if (!e.UserState.Equals("Search"))
                        {
                        // The record count is taken only when data came back and this is not a
                        // lookup search. The pager is rebuilt only for "Normal" loads, so paging
                        // through "Fetching" keeps its size.
                        if (loDeliveryBrok.Count > 0) ln_MaxRecNo = e.vCount;
                        if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                        }
                    lnMaxBrokAllowed = Convert.ToDouble(e.vMaxBrok);
                    if (e.UserState.Equals("Browse"))
                        {
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loDeliveryBrok;
                        }
                    else if (e.UserState.Equals("Excel"))
                        {
                        mSearchBox.GridControl.ItemsSource = loDeliveryBrok;
                        }
                    else
                        {
                        ObservableCollection<GetDeliveryBrokerageDetails> Values;
                        if (e.UserState.Equals("Search"))
                            {
                            lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetDeliveryBrokerage>>(mListContainer[0].ListItem, "");
                            lkpBrokCode.PopupWidth = 360;lkpBrokCode.PopupHeight = 440;
                            loBrowseData = DeCompressor.Execute<List<GetDeliveryBrokerageDetails>>(mListContainer[1].ListItem, "");
                            Values = new ObservableCollection<GetDeliveryBrokerageDetails>(loBrowseData);
                            loBrowse22 = Values;
                            GrConDelvBrok.ItemsSource = loBrowse22;
                            // The lookup list and the form share container 0; the first record is
                            // shown until a code is picked.
                            if (loDeliveryBrok.Count() > 0)
                                LayoutRoot.DataContext = loDeliveryBrok[0];
                            lkpBrokCode.Focus();
                            }
                        else
                            {
                            if (loDeliveryBrok.Count() > 0)
                                {
                                this.IsLoading = false;
                                LayoutRoot.DataContext = loDeliveryBrok[0];
                                if (loDeliveryBrok[0].BROKDEFAULT == "Y")
                                    {
                                    chkSetDefault.IsChecked = true;
                                    }
                                else
                                    {
                                    chkSetDefault.IsChecked = false;
                                    }
                                loBrowseData = DeCompressor.Execute<List<GetDeliveryBrokerageDetails>>(mListContainer[1].ListItem, "");
                                Values = new ObservableCollection<GetDeliveryBrokerageDetails>(loBrowseData);
                                loBrowse22 = Values;
                                GrConDelvBrok.ItemsSource = loBrowse22;
                                }
                            }              
                        }
                    }
                }
            // Runs for every outcome, including errors, so the loading indicators never stay on.
            this.IsLoading = false; mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        #endregion Get

        #region rmscatlookup
        /// <summary>
        /// Routes incentive data by the userstate saved on rmscat. An empty result clears the form.
        /// Browse opens the grid in a new tab. Excel only fills the grid. Any other state binds the
        /// first record and shows every row sharing its incentive type; for example, rows of types
        /// A, A, B with A first show the two A rows.
        /// </summary>
        private void mClient_getrmscatlookupCompleted(object sender, getrmscatlookupCompletedEventArgs e)
            {
            mListContainer = null;
            mClient.getrmscatlookupCompleted -= new EventHandler<getrmscatlookupCompletedEventArgs>(mClient_getrmscatlookupCompleted);
            try
                {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true, "", ""))
                        {
                        _rmscatlist = DeCompressor.Execute<List<rmscatlookup>>(mListContainer[0].ListItem, "");
                        if (_rmscatlist.Count > 0)
                            {
                            if (rmscat.userstate == "Browse")
                                {
                                mSearchBox.GridControl.ShowLoadingPanel = false;
                                mSearchBox.GridControl.ItemsSource = _rmscatlist;
                                this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", base.TitleHint));
                                mSearchBox.GridControl.Focus();
                                }
                            else if (rmscat.userstate.Equals("Excel"))
                                {
                                mSearchBox.GridControl.ItemsSource = _rmscatlist;
                                }
                            else
                                {
                                if (_rmscatlist.Count() > 0)
                                    {
                                    IsLoading = false;
                                    LayoutRoot.DataContext = _rmscatlist[0];
                                    cbcIncentivetype.Text = _rmscatlist[0].Cincentivetype;
                                    var cityQuery = _rmscatlist;
                                    IEnumerable<rmscatlookup> companies =
                                    from City in cityQuery
                                    where (City.Cincentivetype == cbcIncentivetype.Text)
                                    select City;
                                    _listselected = companies.ToList();
                                    if (_listselected.Count > 0)
                                        GrConDelvBrok.ItemsSource = _listselected;
                                    }
                                }
                            IsLoading = false;
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            }
                        else
                            {
                            ClearControls();
                            this.IsLoading = false;
                            }
                        }
                    }
                }
            catch (Exception ex)
                {
                MessageHelper.Show(ex.Message);
                }
            }
        #endregion rmsCatLookup

        #region Setup
        /// <summary>
        /// Handles brokerage save and delete. Any service error cancels the transaction and
        /// re-enables the pager. After the success message is acknowledged, a delete reloads the
        /// first record and reapplies roles. An insert leaves the form cleared and editable for the
        /// next code. An update returns to read-only and commits.
        /// </summary>
        private void mClient_GetDeliveryBrokerageUpdateCompleted(object sender, GetDeliveryBrokerageUpdateCompletedEventArgs e)
            {
            mClient.GetDeliveryBrokerageUpdateCompleted -= new EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>(mClient_GetDeliveryBrokerageUpdateCompleted);
            IsLoading = false;
            if (e.Error != null)
                {
                IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
                }
            else
                {
                ErrorWindow.Result eg = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (eg == ErrorWindow.Result.Ok)
                    {
                    grVwDelvBrok.RowCellMenuCustomizations.Remove(this.addRowItem);
                    grVwDelvBrok.RowCellMenuCustomizations.Remove(this.deleteRowItem);
                    if (CurrCRUDState.ToString() == "Deleted")
                        {
                        FillRecords("Normal", false, "", "");
                        crud.CommitTransaction();
                        Helper.RoleButton(crud, RolesDet);
                        }
                    else if (CurrCRUDState.ToString() == "Inserted")
                        {
                        // The context-menu handlers are detached and attached again on every Add,
                        // Edit and insert completion, so each is attached once.
                        addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
                        addRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick += new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
                        grVwDelvBrok.RowCellMenuCustomizations.Add(this.addRowItem);
                        grVwDelvBrok.RowCellMenuCustomizations.Add(this.deleteRowItem);
                        ClearControls();
                        EnableDisableControls(false);
                        // Limits are reset to zero text so that the next insert parses numbers.
                        ntxtMaxBrokerage.Text = "0";
                        ntxtMinBrokerage.Text = "0";
                        crud.CancelTransaction();
                        // Focus is queued on the dispatcher so it lands after the message window
                        // and the grid rebinding settle.
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            ctxtBrokCode.Focus();
                        });
                        }
                    else
                        {
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        }
                    }
                // The pager is re-enabled whether or not the message was acknowledged with OK.
                myPager.IsEnabled = true;
                }
            }
        #endregion Setup
        #endregion WCF_EVENTS


        #region Interface
        /// <summary>
        /// Supplies the tab title by mode. Incentive mode also renames the first inner tab; an
        /// empty mode falls back to "Delivery Brokerage".
        /// </summary>
        public String GetTitle()
            {
            if (lcOptionType == "intype")
                {
                ((DXTabItem)TabControl.Items[0]).Header = "RM Incentive Master - Main Window";
                return "RM Incentive Master";
                }
            else
                return lcOptionType == "NORMAL" ? "Delivery Brokerage" : lcOptionType == "NORMALDEVICE" ? "Delivery Device Brokerage" : "Delivery Brokerage";
            }

        public Control DefaultFocusableControl
            {
            get
                {
                return ctxtBrokCode;
                }
            }

        /// <summary>
        /// Aborts the open service clients, detaches every handler this control attached, and
        /// clears its state, bindings and content. The control cannot be used afterwards:
        /// LayoutRoot and Content are null and the closing slab values are zero.
        /// </summary>
        public void Dispose()
            {
            if (mClient != null)
                {
                mClient.Abort();
                mClient.GetDeliveryBrokerageUpdateCompleted -= new System.EventHandler<GetDeliveryBrokerageUpdateCompletedEventArgs>(mClient_GetDeliveryBrokerageUpdateCompleted);
                mClient.GetDeliveryBrokerageViewCompleted -= new System.EventHandler<GetDeliveryBrokerageViewCompletedEventArgs>(mClient_GetDeliveryBrokerageViewCompleted);
                mClient.GetDeliveryBrokerageBrowseCompleted -= new System.EventHandler<GetDeliveryBrokerageBrowseCompletedEventArgs>(mClient_GetDeliveryBrokerageBrowseCompleted);
                mClient = null;
                }
            if (mDos != null)
                {
                mDos.Abort();
                mDos.GetDosDeliveryBrokerageCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetDosDeliveryBrokerageCompletedEventArgs>(mDos_GetDosDeliveryBrokerageCompleted);
                mDos = null;
                }
            if (_AddonProxy != null)
                {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
                }
            addRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new DevExpress.Xpf.Bars.ItemClickEventHandler(deleteRowItem_ItemClick);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= new ClosePopupEventHandler(lkpNrmlBrokCode_PopupClosed);
            grVwDelvBrok.HiddenEditor -= new DevExpress.Xpf.Grid.EditorEventHandler(grVwDelvBrok_HiddenEditor);
            grVwDelvBrok.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grVwDelvBrok_ShowingEditor);
            grVwDelvBrok.CellValueChanged -= new CellValueChangedEventHandler(grVwDelvBrok_CellValueChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            // All string fields are set to null in one chained assignment.
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = CurrCRUDState = lcOowncode = lcDevice = lcMainString = lcOrderBy = lcUDS_String = lcFilterCriteria = lcSubString = lcFieldname = lcSql = lcBrokcode = lcBrokname = lcBrokdefault = lo_MsgStr = lcStartrs = lcEndrs = lcBrokrate = lcBrokrs = lcDailysquareoff = lcDailysquarers = lcRowid = null;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            MAXLIMITRS = MAXLIMITRS1 = lnMaxBrokAllowed = 0;
            loDeliveryBrok = null;
            RolesDet = null;
            loDevice = null;
            loDelete = null;
            llNewRow = false;
            mListContainer = null;
            loBrowseData = null;
            this.loBrs = null;
            lcList = null;
            loNormalBrowse = null;
            if (mSearchBox != null)
                {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
                }
            if (usrReportDeliveryBrokerage != null)
                {
                usrReportDeliveryBrokerage.OkClickEvent -= new EventHandler(usrReportDeliveryBrokerage_OkClickEvent);
                }
            if (dxWindow != null)
                {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
                }
            this._PrintOptionsSC = null;
            loBrowse22 = null;
            usrReportDeliveryBrokerage = null;
            this.addRowItem = null;
            this.deleteRowItem = null;
            documentPreview = null;
            this._CurrCRUDControl = null;
            this.LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
            }

        #region ShortcutKey
        /// <summary>
        /// Builds the shortcut list shown by InfoClick. Only Add, Edit and Delete carry a role code
        /// in STr4: the incentive master code in "intype" mode and the delivery codes otherwise.
        /// </summary>
        private void ShortCutBind()
            {
            List<tbllds> lookUpValues = new List<tbllds>();
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Add",
                STr2 = "Alt + A",
                STr3 = "Add new Data",
                STr4 = lcOptionType == "intype" ? "RMINCENTIVEMAST" : "DELIVERYADD"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Edit",
                STr2 = "Alt + E",
                STr3 = "Edit Previous Data",
                STr4 = lcOptionType == "intype" ? "RMINCENTIVEMAST" : "DELIVERYEDIT"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Delete",
                STr2 = "Alt + X",
                STr3 = "Delete Data",
                STr4 = lcOptionType == "intype" ? "RMINCENTIVEMAST" : "DELIVERYDEL"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Save",
                STr2 = "Alt + S",
                STr3 = "Save Data"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Search",
                STr2 = "Alt + F",
                STr3 = "Search Data"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Cancel",
                STr2 = "Alt + C",
                STr3 = "Cancel Data"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Browse",
                STr2 = "Alt + B",
                STr3 = "Browse Data"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Excel",
                STr2 = "Alt + Q",
                STr3 = "Export to Excel"
            });
            lookUpValues.Add(new tbllds()
            {
                STr1 = "Print",
                STr2 = "Alt + P",
                STr3 = "Print Data"
            });
            ShortcutKeyInfo.FillGrid(lookUpValues, true);
            }
        #endregion

        #endregion Interface

        /// <summary>
        /// Switching incentive type shows the stored rows of that type. When none exist it shows
        /// one starter row, start and rate 0.0001, ready for a new schedule.
        /// </summary>
        private void cbcIncentivetype_SelectedIndexChanged(object sender, RoutedEventArgs e)
            {
            var cityQuery = _rmscatlist;
            IEnumerable<rmscatlookup> companies =
            from City in cityQuery
            where (City.Cincentivetype == cbcIncentivetype.Text)
            select City;
            _listselected = companies.ToList();
            if (_listselected.Count > 0)
                GrConDelvBrok.ItemsSource = _listselected;
            else
                {
                _listselected.Clear();
                _listselected.Add(new rmscatlookup { STARTS = 0.0001, ENDRS = 0, Nincentiverate = 0.0001, Naccountopen = 0, Naccountopencross = 0 });
                GrConDelvBrok.ItemsSource = _listselected;
                GrConDelvBrok.CurrentColumn = GrConDelvBrok.Columns["Endrs"];
                }
            }

        #region Helper Classess
        /// <summary>
        /// Row type for the device combo. DEVICE serves as both the value and the display text.
        /// </summary>
        public class GetBrokDevice
            {
            public String DEVICE { get; set; }
            }
        #endregion
        }
}
