/*
 * A data-entry screen for zone records, each with a code, a name and three address lines, all
 * loaded from and saved through a master service with asynchronous calls. The constructor wires
 * the toolbar's delegates to the button handlers and starts two requests at once: one for the
 * first record and one for role details. FillData passes a state string ("Normal", "GetRecord",
 * "Search", "Browse" or "Excel") as both an argument and the call's user state, and
 * mClient_GetZonalCompleted branches on that string to fill the pager, the lookup or the browse
 * window. Save and delete build their request in Assign and share one completion handler.
 * CurrCRUDState, set by the toolbar delegates, decides the action letter sent, the message shown
 * and which controls stay locked.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.ServiceModel;
using AddonProxy = FenraTo.AddonProxy;
using MasterProxy = FenraTo.MasterProxy;
using TalteTra;
using System.Windows.Threading;
using System.Reflection;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid;
using FenraTo.CustomControl;
using AppControls;
using DevExpress.Xpf.LayoutControl;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;

namespace FenraTo.Master
{
    public partial class ZonalMaster : BaseControl, IBaseControl
    {
        #region --Property Section--
        /// <summary>
        /// Search box that takes the browse column layout and is the grid that GenerateExcelFile
        /// exports from.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        private MyBrowseWindow _MyBrowseWindow = null;
        /// <summary>
        /// One-based position of the shown record. In the Search and Browse states the completion
        /// handler turns it into a list index, and selections from the lookup or the grid write it
        /// back to the pager.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total count reported by the last "Normal" load. It stays 0 until that load succeeds, and
        /// btnExcel_Click refuses to export while it is 0 or less.
        /// </summary>
        private int MaxRecordNumber = 0;
        private string lcFirmumber = string.Empty;
        private string lcFinancialYear = string.Empty;
        /// <summary>
        /// Set by the toolbar delegates before each handler runs. Assign sends its first letter as
        /// the action ("Inserted" gives "I", "Updated" gives "U", "Deleted" gives "D"). The save
        /// completion uses the whole word in its message and to pick the insert or reload path.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;
        /// <summary>
        /// A new client is created for every load and every save. Each completion handler removes
        /// itself from its client, so a client that is replaced still delivers its one result.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        AddonProxy.AddonServiceClient _ProxyAddon = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Records from the last GetZonal completion. Dispose disposes each of them.
        /// </summary>
        List<ZonalMasterSC> Zones = null;
        ZonalMasterSC Temp = null;

        /// <summary>
        /// The setter clears DataContext before it assigns the new value. This forces bindings to
        /// re-read even when the same instance is assigned again. The getter returns null whenever
        /// the context is not a ZonalMasterSC.
        /// </summary>
        public ZonalMasterSC ZonalMasterSC1
        {
            get { return this.LayoutRoot.DataContext as ZonalMasterSC; }
            set
            {
                this.LayoutRoot.DataContext = null;
                this.LayoutRoot.DataContext = value;
            }
        }
        #endregion

        #region --Constructor--
        /// <summary>
        /// InitializeComponent must run first because CrudCall and RolesFlipInitalized touch named
        /// controls. Both then start asynchronous requests that each raise IsLoading, so the screen
        /// shows loading until their results arrive.
        /// </summary>
        public ZonalMaster()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            RolesFlipInitalized();
        }
        #endregion

        #region --Assign & FillData--
        /// <summary>
        /// Requires a bound record and a non-empty CurrCRUDState, because Substring(0, 1) throws on
        /// an empty string. Firm number and financial year are copied in UserControl_Loaded, so
        /// they are empty strings until the control has loaded.
        /// </summary>
        private ZonalParam Assign()
        {
            // Empty or null address lines are sent as a single space, while code and name are
            // passed through as they are.
            ZonalParam varZonalsave = new ZonalParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                iczonalcode = ZonalMasterSC1.CZOCODE,
                iczonalname = ZonalMasterSC1.CZONAME,
                iczonaladdress1 = !string.IsNullOrEmpty(ZonalMasterSC1.CADDRESS1) ? ZonalMasterSC1.CADDRESS1 : " ",
                iczonaladdress2 = !string.IsNullOrEmpty(ZonalMasterSC1.CADDRESS2) ? ZonalMasterSC1.CADDRESS2 : " ",
                iczonaladdress3 = !string.IsNullOrEmpty(ZonalMasterSC1.CADDRESS3) ? ZonalMasterSC1.CADDRESS3 : " ",
                icuseraction = CurrCRUDState.Substring(0, 1)
            };
            return varZonalsave;
        }

        /// <summary>
        /// Moves the screen into the given state, locks the fields and requests records. The result
        /// arrives in mClient_GetZonalCompleted, which reads cUserState back from e.UserState.
        /// </summary>
        private void FillData(int? cRecordNumber, bool cAllRecords, string cUserState)
        {
            // isClosing stops the guarded calls from starting a request while the control is
            // closing.
            if (isClosing) return;

            // In the Search state the lookup replaces the code text box so the user can pick from
            // every record. Any other state shows the text box again.
            if (cUserState == "Search")
            {
                this.txtZnlCode.Visibility = Visibility.Hidden;
                this.lkpZnlCode.Visibility = Visibility.Visible;
            }
            else
            {
                this.txtZnlCode.Visibility = Visibility.Visible;
                this.lkpZnlCode.Visibility = Visibility.Hidden;
            }
            // The "Browse" state dereferences _MyBrowseWindow, so btnBrws_Click creates the window
            // first through GenerateBrowseWindow(true).
            if (cUserState == "Browse")
                this._MyBrowseWindow.IsLoading = false;
            else
                this.IsLoading = true;
            EnableDisableControls(true);

            // A fresh client per call. The completion handler detaches itself through the sender,
            // so overlapping calls never share a subscription.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetZonalCompleted += new EventHandler<MasterProxy.GetZonalCompletedEventArgs>(mClient_GetZonalCompleted);
            mClient.GetZonalAsync(cRecordNumber, cAllRecords, cUserState, cUserState);  //asyc

        }
        #endregion

        #region --CrudCall--
        /// <summary>
        /// Every delegate returns true once its handler has run. SaveFunc leaves CurrCRUDState
        /// alone, so a save reuses the state set by the Add, Edit or Delete that came before it.
        /// </summary>
        private void CrudCall()
        {
            try
            {
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);

                //Initializing the CurrrentControl that the crud is gonna work on 
                this._CurrCRUDControl = this.crud;
                crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
                crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
                crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
                crud.ExcelFunc = () => { CurrCRUDState = "Excel"; btnExcel_Click(null, null); return true; };
                crud.ValidateFunc = Validate;
                crud.SearchFunc = () => { CurrCRUDState = "Search"; btnFind_Click(null, null); return true; };
                crud.BrowseFunc = () => { CurrCRUDState = "Browse"; btnBrws_Click(null, null); return true; };
                crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
                crud.InfoFunc = () => { InfoClick(); return true; };
                // Cancel gives back the paging that add, edit and delete turned off, then reloads
                // the first record in the "Normal" state, which also resets the pager count.
                crud.CancelFunc = () => { this.myPager.IsEnabled = true; ClearControls(); FillData(null, false, "Normal"); return true; };
                // The initial load runs here, so the first record appears without any toolbar
                // action.
                this.IsLoading = true;
                this.ClearControls();
                FillData(null, false, "Normal");

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Used as the toolbar's validation step. When MyValidationHelper reports invalid input,
        /// the errors are shown and false is returned.
        /// </summary>
        private bool Validate()
        {
            if (MyValidationHelper.IsValid(this, this))
                return true;
            else
            {
                ShowValidationError();
                return false;
            }
        }
        #endregion

        #region Short Cut Key
        /// <summary>
        /// Starts the role request. Its three keys match the STr4 values that ShortCutBind puts on
        /// the Add, Edit and Delete entries, and the result is applied to the toolbar buttons in
        /// _ProxyAddon_CommonRolesDetailsCompleted.
        /// </summary>
        private void RolesFlipInitalized()
        {
            if (isClosing) return;
            ShortCutBind();
            this.IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();

            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            _ProxyAddon.CommonRolesDetailsAsync("ZONALMASTERADD", "ZONALMASTEREDIT", "ZONALMASTERDEL", null);
        }

        /// <summary>
        /// Builds the shortcut help table shown by InfoClick. Only the three entries that carry a
        /// role key take part in the role request.
        /// </summary>
        private void ShortCutBind()
        {

            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "ZONALMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "ZONALMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "ZONALMASTERDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region --LookUp--
        /// <summary>
        /// Acts only when the grid has data and the chosen row has a non-blank code. It binds the
        /// focused row, moves the pager to that row's NROWNUMBER and switches to the first tab.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (this.mSearchBox.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(this.mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CZOCODE"))))
            {
                CurrentRecordNumber = Convert.ToInt32(this.mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "NROWNUMBER")) + 1;
                foreach (var c in this.mSearchBox.GridControl.Columns)
                {
                    this.mSearchBox.GridControl.ClearColumnFilter(c.FieldName.ToString());
                }
                Temp = this.mSearchBox.GridControl.GetFocusedRow() as ZonalMasterSC;

                this.LayoutRoot.DataContext = Temp;

                CurrentRecordNumber = (int)Convert.ToInt16(Temp.NROWNUMBER);
                this.myPager._CurrRec = CurrentRecordNumber.Value;
                this.myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                this.TabControl.SelectedIndex = 0;
            }
            // Column filters are cleared whether or not a row was taken, so the grid opens
            // unfiltered next time.
            foreach (var c in this.mSearchBox.GridControl.Columns)
            {
                this.mSearchBox.GridControl.ClearColumnFilter(c.FieldName.ToString());
            }

        }

        /// <summary>
        /// Copies the picked record into the text boxes instead of rebinding the screen. The record
        /// number comes from the list position: index 4 gives record 5. The code text box then
        /// returns in place of the lookup.
        /// </summary>
        private void lkpZnlCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (this.lkpZnlCode.ItemsSource != null && this.lkpZnlCode.SelectedItem != null)
            {
                this.txtZnlCode.Text = (this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).CZOCODE;
                this.txtZnlName.Text = (this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).CZONAME;
                this.txtZnlAdd1.Text = (this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).CADDRESS1;
                this.txtZnlAdd2.Text = (this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).CADDRESS2;
                this.txtZnlAdd3.Text = (this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).CADDRESS3;
                CurrentRecordNumber = Convert.ToInt32(this.lkpZnlCode.SelectedIndex + 1);
                this.myPager.TxtTop.Text = Convert.ToString((this.lkpZnlCode.SelectedItemValue as ZonalMasterSC).NROWNUMBER.ToString());
            }
            this.txtZnlCode.Visibility = Visibility.Visible;
            this.lkpZnlCode.Visibility = Visibility.Hidden;
            this.txtZnlCode.Focus();
        }

        void mSearchBox_Closed(object sender, EventArgs e)
        {

        }
        #endregion

        #region BrowseWindow
        /// <summary>
        /// The six arrays are parallel, one entry per column, matched by index. For example, index
        /// 2 pairs "Address Line (1)" with field CADDRESS1 and width "250". Any new column needs an
        /// entry in every array.
        /// </summary>
        void GenerateBrowseWindow(bool IsBrowseWindow = false)
        {
            string[] FieldHeader = {
                                "Zonal Code",
                                "Zonal Name",
                                "Address Line (1)",
                                "Address Line (2)",
                                "Address Line (3)"
                               };
            string[] FieldName = {
                                "CZOCODE",
                                "CZONAME",
                                "CADDRESS1",
                                "CADDRESS2",
                                "CADDRESS3"
                                };
            string[] ColWidth = { "70", "105", "250", "250", "250" 
                     };
            string[] FieldType = { "C", "C", "C", "C", "C" };
            string[] FieldVisible = { "Y", "Y", "Y", "Y", "Y" };
            string[] FieldSummary = { "N", "N", "N", "N", "N" };

            // The browse path creates the window and passes each array to Generate as one
            // "|"-joined string, together with the window's grid. The other path hands the arrays
            // to the search box one setter at a time.
            if (IsBrowseWindow)
            {
                InitiateBrowseWindow();
                this.mSearchBox.Generate(string.Join("|", FieldHeader),
                                        string.Join("|", FieldName),
                                        string.Join("|", FieldVisible),
                                        string.Join("|", ColWidth),
                                        string.Join("|", FieldType),
                                        string.Join("|", FieldSummary),
                                        this._MyBrowseWindow.GridControl);
            }
            else
            {
                this.mSearchBox.SetReportCode("496");
                this.mSearchBox.SetFieldHeader(FieldHeader);
                this.mSearchBox.SetColumnWidth(ColWidth);
                this.mSearchBox.SetDataType(FieldType);
                this.mSearchBox.SetFieldName(FieldName);
                this.mSearchBox.SetColumnVisible(FieldVisible);
                this.mSearchBox.SetColumnSummary(FieldSummary);
                this.mSearchBox.SearchTitle = "Browse Zonal Master";
            }
        }
        #endregion

        #region --Events--
        /// <summary>
        /// Supplies the firm number and financial year that Assign sends with every save or delete.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            AddRecord();
        }


        /// <summary>
        /// Refuses when no record is shown. Paging is turned off so navigation cannot replace the
        /// record during the edit. Because CurrCRUDState is "Updated", EnableDisableControls keeps
        /// the code read-only, which is why focus goes to the name.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtZnlCode.Text))
            {
                MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok, "Edit");
                return;
            }
            if (this.lkpZnlCode.IsPopupOpen)
            {
                this.lkpZnlCode.ClosePopup();
            }
            this.myPager.IsEnabled = false;
            EnableDisableControls(false);
            this.txtZnlName.Focus();
        }

        /// <summary>
        /// Sends the shown record at once with the "D" action. The result goes to the completion
        /// handler that save also uses.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtZnlCode.Text))
            {
                MessageHelper.Show("Zonal Master Does Not Contain Any Records For Deletion", "Delete Record", MsgBoxBtnType.Ok);
                return;
            }
            myPager.IsEnabled = false;
            MasterProxy.MasterServiceClient _ProxyMaster = ServiceFactory.CreateMasterClient();
            _ProxyMaster.GetZoneDetailsCompleted += new EventHandler<MasterProxy.GetZoneDetailsCompletedEventArgs>(mClient_GetZoneDetailsCompleted);
            _ProxyMaster.GetZoneDetailsAsync(Assign(), CurrCRUDState, null);
        }


        /// <summary>
        /// The "GetRecord" state lands at index 0 in the completion handler and is not "Normal", so
        /// the pager count is left alone.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "GetRecord");
        }


        /// <summary>
        /// Loads every record in the Search state. FillData locks the lookup again, so unlocking it
        /// has to come after that call. Focus is queued through the dispatcher so it is applied
        /// after this handler returns.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            EnableDisableControls(true);
            this.txtZnlCode.Visibility = Visibility.Hidden;
            this.lkpZnlCode.Visibility = Visibility.Visible;
            FillData(null, true, "Search");  //asyc
            this.lkpZnlCode.IsReadOnly = false;
            this.lkpZnlCode.Dispatcher.BeginInvoke(
                new Action(() =>
                {
                    this.lkpZnlCode.Focus();
                }));
        }

        /// <summary>
        /// The window has to exist before FillData runs in the Browse state, which is why the
        /// layout is generated first.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            GenerateBrowseWindow(true);
            FillData(null, true, "Browse");//Asyc
        }

        /// <summary>
        /// The window is created once and reused. Its handlers are attached only at creation, so
        /// repeated browsing does not add duplicate subscriptions.
        /// </summary>
        void InitiateBrowseWindow()
        {
            if (this._MyBrowseWindow == null)
            {
                this._MyBrowseWindow = new MyBrowseWindow();
                this._MyBrowseWindow.SetReportCode("496");
                this._MyBrowseWindow.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(_MyBrowseWindow_GridRowDoubleClicked);
                this._MyBrowseWindow.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(_MyBrowseWindow_GridEnterClicked);
            }
        }

        /// <summary>
        /// A double-click and the Enter key both go through SetSelectedRecord with the grid's
        /// current item.
        /// </summary>
        void _MyBrowseWindow_GridRowDoubleClicked(object sender, RowDoubleClickEventArgs e)
        {
            SetSelectedRecord(this._MyBrowseWindow.GridControl.CurrentItem as ZonalMasterSC);
        }

        void _MyBrowseWindow_GridEnterClicked(object sender, System.Windows.Input.KeyEventArgs e)
        {
            SetSelectedRecord(this._MyBrowseWindow.GridControl.CurrentItem as ZonalMasterSC);
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillData(null, false, "Normal");
        }

        /// <summary>
        /// Sends the bound record with the action letter taken from the last Add, Edit or Delete.
        /// Loading stays on until the completion handler clears it.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetZoneDetailsCompleted += new EventHandler<MasterProxy.GetZoneDetailsCompletedEventArgs>(mClient_GetZoneDetailsCompleted);
            mClient.GetZoneDetailsAsync(Assign(), CurrCRUDState, null);
        }

        /// <summary>
        /// The count check relies on an earlier successful "Normal" load.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            if (MaxRecordNumber <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
                return;
            }
            else
            {
                sRepHdr = "Zonal Master For Financial Year : " + CurrentCompany.FinancialYear;
                // On the first export no browse window exists yet. One is created and all records
                // are loaded in the Excel state, and the completion handler then calls
                // GenerateExcelFile.
                if (_MyBrowseWindow == null)
                {
                    GenerateBrowseWindow(true);
                    FillData(null, true, "Excel");
                    return;
                }
                this.Cursor = Cursors.Wait;
                // A non-blank return from the export is shown to the user as its message.
                lcStr = ExportToExcel.ExportDataGrid(_MyBrowseWindow.GridControl, "ZonalMaster", "ZonalMaster", sRepHdr, CurrentCompany.Telnofen, "CZONAME", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done", "");
                }
                this.Cursor = Cursors.Arrow;
            }

        }

        /// <summary>
        /// Generating Excel
        /// </summary>
        public void GenerateExcelFile()
        {
            // Reads the row count of the search box grid, not the browse window grid, and exports
            // that same grid.
            if (this.mSearchBox.GridControl.VisibleRowCount <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
            else
            {
                this.Cursor = Cursors.Wait;
                sRepHdr = "Zonal Master For Financial Year : " + CurrentCompany.FinancialYear;
                lcStr = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ZonalMaster", "ZonalMaster", sRepHdr, CurrentCompany.Telnofen, "CZONAME", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export to Excel", MsgBoxBtnType.Ok);
                }
                this.Cursor = Cursors.Arrow;
            }
        }

        /// <summary>
        /// Also runs after a successful insert, so the form is cleared and ready for the next new
        /// record.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            this.myPager.IsEnabled = false;
            EnableDisableControls(false);
        }

        /// <summary>
        /// A null record is ignored. The tab switch is queued so it runs after the grid's own event
        /// handling ends.
        /// </summary>
        private void SetSelectedRecord(ZonalMasterSC vSelectedRecord)
        {
            if (vSelectedRecord != null)
            {
                this.LayoutRoot.DataContext = vSelectedRecord;
                CurrentRecordNumber = (int)Convert.ToInt16(vSelectedRecord.NROWNUMBER);
                this.myPager._CurrRec = CurrentRecordNumber.Value;
                this.myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    this.TabControl.SelectedIndex = 0;
                }));
            }
        }
        #endregion

        #region --Methods--
        /// <summary>
        /// True locks every field and false unlocks them. In the "Updated" state the code stays
        /// locked and leaves the Tab order, so the key of the record being edited is never changed.
        /// </summary>
        public void EnableDisableControls(bool cStatus)
        {
            try
            {
                this.lkpZnlCode.IsReadOnly = cStatus;
                this.txtZnlCode.IsReadOnly = cStatus;
                this.txtZnlName.IsReadOnly = cStatus;
                this.txtZnlAdd1.IsReadOnly = cStatus;
                this.txtZnlAdd2.IsReadOnly = cStatus;
                this.txtZnlAdd3.IsReadOnly = cStatus;
                if (CurrCRUDState == "Updated")
                {
                    this.txtZnlCode.IsReadOnly = true;
                    this.txtZnlCode.IsTabStop = false;
                }
                else
                {
                    this.txtZnlCode.IsTabStop = true;
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Blanks the text boxes and clears the lookup selection.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                this.lkpZnlCode.SelectedIndex = -1;
                this.txtZnlCode.Text = string.Empty;
                this.txtZnlName.Text = string.Empty;
                this.txtZnlAdd1.Text = string.Empty;
                this.txtZnlAdd2.Text = string.Empty;
                this.txtZnlAdd3.Text = string.Empty;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region ----Proxy Events----

        /// <summary>
        /// Detaches itself, clears loading and passes the returned role result to Helper.RoleButton
        /// to set up the toolbar.
        /// </summary>
        void _ProxyAddon_CommonRolesDetailsCompleted(object sender, AddonProxy.CommonRolesDetailsCompletedEventArgs e)
        {

            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            IsLoading = false;

            Helper.RoleButton(this.crud, e.RoleButton);

        }

        /// <summary>
        /// Detaches from the client that raised the event. Zones is reset first, so a failed or
        /// rejected result never leaves the previous list in place.
        /// </summary>
        void mClient_GetZonalCompleted(object sender, MasterProxy.GetZonalCompletedEventArgs e)
        {
            ((MasterProxy.MasterServiceClient)sender).GetZonalCompleted -= new EventHandler<MasterProxy.GetZonalCompletedEventArgs>(mClient_GetZonalCompleted);
            this.IsLoading = false;
            Zones = null;

            // Either helper returning false ends handling here, before any control is changed.
            if (!DeCompressor.ErrorHandle(e.Error, "")) return;
            if (!DeCompressor.Execute(e.Result, out Zones, true, "", "")) return;

            if (Zones != null && Zones.Count > 0)
            {
                int SelectedIndex;

                // Search and Browse keep the current position: record 5 maps to index 4, and
                // record 0 maps to index 0. All other states show the first returned record.
                if (e.UserState.Equals("Search") || e.UserState.Equals("Browse"))
                    SelectedIndex = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                else
                    SelectedIndex = 0;

                // The bounds check leaves the current binding in place when the position is beyond
                // the returned list.
                if (Zones.Count > SelectedIndex)
                    this.LayoutRoot.DataContext = Zones[SelectedIndex];

                this.Dispatcher.BeginInvoke(new Action(() =>
                {
                    this.txtZnlCode.Focus();
                }));

                // Only the Normal state resets the pager, using the total count the service
                // returns in e.vCount.
                if (e.UserState.Equals("Normal"))
                {
                    MaxRecordNumber = e.vCount;
                    this.myPager.InitializePager(MaxRecordNumber);
                }

                // Lookup items and selection are set here, after the records arrive, and focus is
                // queued so the lookup is ready to type into.
                if (e.UserState.Equals("Search"))
                {
                    this.lkpZnlCode.IsReadOnly = false;
                    this.lkpZnlCode.ItemsSource = Zones;
                    this.lkpZnlCode.SelectedIndex = SelectedIndex;
                    this.lkpZnlCode.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        this.lkpZnlCode.Focus();
                    }));

                }

                // The Excel state fills the browse window but exports instead of opening a tab.
                // The Browse state opens it as a tab and focuses its grid.
                if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                {
                    this._MyBrowseWindow.ItemsSource = Zones;
                    this._MyBrowseWindow.IsLoading = false;
                    if (e.UserState.Equals("Excel"))
                        GenerateExcelFile();
                    else
                    {
                        this.AddTabItem(this._MyBrowseWindow, string.Format("{0}-Browse Window", this.TitleHint));
                        this._MyBrowseWindow.GridControl.Focus();
                    }
                }
            }
            else
            {
                // With no data, Browse reports inside its own window. Other states show a message,
                // bring back the code text box and commit the toolbar transaction.
                if (e.UserState.Equals("Browse"))
                {
                    this._MyBrowseWindow.IsLoading = false;
                    this._MyBrowseWindow.ShowInformation("No data found for selected criteria");
                }
                else
                {
                    MessageHelper.Show("No data found for selected criteria");
                    this.txtZnlCode.Visibility = Visibility.Visible;
                    this.lkpZnlCode.Visibility = Visibility.Hidden;
                    this.crud.CommitTransaction();
                }
                // An empty record is bound when none is present, so bindings and Assign always
                // have a target.
                if (ZonalMasterSC1 == null)
                    this.LayoutRoot.DataContext = ZonalMasterSC1 = new ZonalMasterSC();
            }

        }
        /// <summary>
        /// Shared by save and delete. CurrCRUDState gives the message text, for example "Record
        /// Deleted Successfully", and chooses what happens next.
        /// </summary>
        void mClient_GetZoneDetailsCompleted(object sender, MasterProxy.GetZoneDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            mClient.GetZoneDetailsCompleted -= new EventHandler<MasterProxy.GetZoneDetailsCompletedEventArgs>(mClient_GetZoneDetailsCompleted);

            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                myPager.IsEnabled = true;
                ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState, MsgBoxBtnType.Ok);
                // After an insert, focus is queued to the code box only when the user confirms the
                // message with Ok.
                if (result == ErrorWindow.Result.Ok && CurrCRUDState == "Inserted")
                {
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        this.txtZnlCode.Focus();
                    }));
                }

                // An insert cancels the transaction and clears the form for another entry. Update
                // and delete commit, reload the first record with a fresh count and lock the
                // fields.
                if (CurrCRUDState == "Inserted")
                {
                    crud.CancelTransaction();
                    AddRecord();
                }
                else
                {
                    crud.CommitTransaction();
                    FillData(null, false, "Normal");  //asyc
                    EnableDisableControls(true);
                }
            }
            else
                crud.CancelTransaction();
        }
        #endregion
        #region --Interface--
        public string GetTitle()
        {
            return "Zonal Master";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return txtZnlCode;
            }
        }

        /// <summary>
        /// Aborts both clients and detaches every handler that the shown code attaches, then
        /// disposes each loaded record and the bound one. Setting ZonalMasterSC1 to null also
        /// clears LayoutRoot's DataContext. The field controls are set to null afterwards, so the
        /// control cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetZonalCompleted -= new EventHandler<MasterProxy.GetZonalCompletedEventArgs>(mClient_GetZonalCompleted);
                mClient.GetZoneDetailsCompleted -= new EventHandler<MasterProxy.GetZoneDetailsCompletedEventArgs>(mClient_GetZoneDetailsCompleted);
                mClient = null;
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon.Abort();
                _ProxyAddon = null;
            }

            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            sRepHdr = null;
            lcStr = null;
            // The lookup's items are cleared before Zones is disposed, so the lookup does not keep
            // the disposed records.
            this.lkpZnlCode.ItemsSource = null;

            if (lstShortcutInfo != null) lstShortcutInfo = null;
            if (Zones != null)
            {
                for (int i = 0; i < Zones.Count; i++)
                {
                    Zones[i].Dispose();
                    Zones[i] = null;
                }
            }
            if (Zones != null)
                Zones.Clear();
            Zones = null;
            Temp = null;

            if (ZonalMasterSC1 != null) ZonalMasterSC1.Dispose();
            ZonalMasterSC1 = null;

            this.lkpZnlCode.PopupClosed -= new ClosePopupEventHandler(lkpZnlCode_PopupClosed);
            if (mSearchBox != null)
            {
                this.mSearchBox.GridControl.ItemsSource = null;
                this.mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                this.mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox = null;
            }
            if (_MyBrowseWindow != null)
            {
                this._MyBrowseWindow.ItemsSource = null;
                this._MyBrowseWindow.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(_MyBrowseWindow_GridRowDoubleClicked);
                this._MyBrowseWindow.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(_MyBrowseWindow_GridEnterClicked);
                _MyBrowseWindow = null;
            }
            this.myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);

            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            txtZnlAdd1 = null;
            txtZnlAdd2 = null;
            txtZnlAdd3 = null;
            txtZnlCode = null;
            txtZnlName = null;
            // The button layout is emptied, and the lookup is disposed last, after all the other
            // references are dropped.
            lytBtns.Children.Clear();
            myPager = null;
            crud = null;
            this.lkpZnlCode._ItemsSource = null;
            this.lkpZnlCode.Dispose();
            this.lkpZnlCode = null;
            this.lytBtns = null;
        }
        #endregion
    }
}
