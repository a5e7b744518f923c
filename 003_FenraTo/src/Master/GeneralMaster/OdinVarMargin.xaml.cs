/*
 * Runs a one-record-at-a-time maintenance form for group codes and their margin amounts, backed by
 * asynchronous calls to a master service. Toolbar delegates set a CRUD state string and route to
 * handlers that switch the form between read-only viewing and editing. Data loads go through
 * FillViewData, whose mode string travels as the call's user state so the single completion
 * handler can fill the form, the search lookup, the browse grid or an Excel export. Single records
 * fetched by number go through FetchingRecord instead. Saves and deletes post the form's values
 * with the current CRUD state and reload the first record when they finish.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Editors.Settings;
using TalteTra;
using FenraTo; using FenraTo.CustomControl;
using FenraTo.MasterProxy; using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;

#region Namespaces

using Model;

#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class OdinVarMargin : BaseControl, IBaseControl
    {
        #region Class Level Variable Declaration

        /// <summary>
        /// Form state shared by the handlers: CurrCRUDState is read by EnableDisableControls and
        /// sent with every save, cCalledFor is the current load mode, and MaxRecordNumber is the
        /// record count from the last load.
        /// </summary>
        private string lcFirmumber = string.Empty;       
        private string lcFinancialYear = string.Empty;
        private string CurrCRUDState = string.Empty;
        private string cCalledFor = string.Empty;
        /// <summary>
        /// One-based position of the shown record; Search and Browse loads reset it to 0, Normal
        /// loads to 1.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        private int MaxRecordNumber = 0;
        bool AllRecords;
        /// <summary>
        /// Replaced by a fresh client on every service call, so Dispose can only detach handlers
        /// from the most recent one.
        /// </summary>
        MasterServiceClient mClient = null;
        SearchBox lo_BrwsGrid = new SearchBox();
        AddonServiceClient _ProxyAddon = null;

        #endregion

        #region Class Constructor

        /// <summary>
        /// Single-instance form. InitializeComponent must run first because the next two calls
        /// touch crud, the pager and the editors.
        /// </summary>
        public OdinVarMargin()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            lo_BrwsGrid= new SearchBox();
            CrudNavigation();
            RolesFlipInitalized();
        }
        
        #endregion

        #region Control Event Handlers

        /// <summary>
        /// Wires each toolbar action to a delegate that returns true. The CRUD state is set before
        /// the handler runs because EnableDisableControls and the save call both read it. Cancel
        /// returns the form to read-only and reloads the first record.
        /// </summary>
        void CrudNavigation()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; AddFunction(); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated";  EditFunction();  return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; DeleteFunction();  return true; };
            crud.SaveFunc = () => { SaveClick();  return true; };
            crud.ExcelFunc = () => { ExcelClick();  return true; };
            crud.BrowseFunc = () => { BrowseClick();  return true; };
            crud.SearchFunc = () => { SearchClick();  return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.CancelFunc = () => { EnableDisableControls(true); FillViewData("Normal"); return true; };
            IsLoading = true;
            // Loads the first record as soon as the form is built.
            FillViewData("Normal");
        }

        /// <summary>
        /// Requests the user's rights for the three role codes and passes the answer to
        /// Helper.RoleButton to set the Add, Edit and Delete buttons. IsLoading stays on until that
        /// answer arrives.
        /// </summary>
        void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += (src, s) => { IsLoading = false; Helper.RoleButton(crud, s.RoleButton); };
            // These three codes match the STr4 values on the Add, Edit and Delete shortcut rows.
            _ProxyAddon.CommonRolesDetailsAsync("COMPANYCATMASTADD", "COMPANYCATMASTEDIT", "COMPANYCATMASTDEL");
        }

        void ShortCutBind()
        {
            // Rows for the shortcut-key help grid: STr1 is the action, STr2 the key, STr3 the
            // description, and STr4, where present, the role code.
            List<tbllds> ShortKeys = new List<tbllds>();
            ShortKeys.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "COMPANYCATMASTADD" });
            ShortKeys.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "COMPANYCATMASTEDIT" });
            ShortKeys.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "COMPANYCATMASTDEL" });
            ShortKeys.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortKeys.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortKeys.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortKeys.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            ShortKeys.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(ShortKeys, false);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Clears and unlocks the editors for a new entry. Focus is set through the dispatcher so
        /// it lands after the layout updates from the unlock.
        /// </summary>
        void AddFunction()
        {
            ClearControls();
            EnableDisableControls(false);
            this.Dispatcher.BeginInvoke(() => { ctxtGroupCode.Focus(); });
        }

        /// <summary>
        /// Editing needs a loaded record; an empty group code means nothing is shown. The lookup is
        /// swapped back for the plain text box, and because the state is already Updated, the group
        /// code stays read-only and only the margin can change.
        /// </summary>
        void EditFunction()
        {
            if (string.IsNullOrWhiteSpace(ctxtGroupCode.Text))
            {
                MessageHelper.Show("Group Code Does Not Contain Any Records For Updation", "Edit Record");
            }
            else
            {
                if (lkpGroupCode.IsPopupOpen) lkpGroupCode.ClosePopup();
                EnableDisableControls(false);
                ctxtGroupCode.Visibility = Visibility.Visible;
                lkpGroupCode.Visibility = Visibility.Collapsed;
                this.Dispatcher.BeginInvoke(() => { ntxtMarginAmt.Focus(); });
            }
        }
        /// <summary>
        /// Deletes the shown record by posting the current form values with state Deleted. This
        /// goes through the same save call and completion handler as Save, but skips
        /// ValidateControls.
        /// </summary>
        void DeleteFunction()
        {
            if (string.IsNullOrWhiteSpace(ctxtGroupCode.Text))
            {
                MessageHelper.Show("Group Code Does Not Contain Any Records For Deletion", "Delete Record");
            }
            else
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.OdinMarginSaveCompleted += new EventHandler<OdinMarginSaveCompletedEventArgs>(mClient_OdinMarginSaveCompleted);
                mClient.OdinMarginSaveAsync(Assign(), CurrCRUDState);
            }
        }

        /// <summary>
        /// Each pager move fetches only the record at the new position.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FetchingRecord(CurrentRecordNumber);
        }

        /// <summary>
        /// Locks the editors, swaps the text box for the lookup and loads all rows in Search mode.
        /// The lookup is then the only editable field.
        /// </summary>
        void SearchClick()
        {
            EnableDisableControls(true);
            ctxtGroupCode.Visibility = Visibility.Collapsed;
            lkpGroupCode.Visibility = Visibility.Visible;
            FillViewData("Search");
            lkpGroupCode.IsReadOnly = false;
            this.Dispatcher.BeginInvoke(() => { lkpGroupCode.Focus(); });
        }

        /// <summary>
        /// Builds a new browse window each time and hooks its double-click before loading rows with
        /// state Browse; the loading panel stays up until the completion handler fills the grid.
        /// </summary>
        void BrowseClick()
        {
            lo_BrwsGrid = new SearchBox();
            lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            GenerateBrowseWindow();
            lo_BrwsGrid.Open(true);
            this.lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            FillViewData("Browse");
        }
        void SaveClick()
        {
            if (ValidateControls())
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.OdinMarginSaveCompleted += new EventHandler<OdinMarginSaveCompletedEventArgs>(mClient_OdinMarginSaveCompleted);
                mClient.OdinMarginSaveAsync(Assign(), CurrCRUDState);
            }
        }
        /// <summary>
        /// Needs a count from an earlier load. If the browse grid has no column widths yet, it is
        /// configured, opened and loaded in Excel mode, and the export runs when that load
        /// completes. Otherwise the grid already holds data and is exported once the option-history
        /// call returns.
        /// </summary>
        void ExcelClick()
        {
            if (MaxRecordNumber <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
            else
            {
                if (lo_BrwsGrid.ColumnWidth == null)
                {
                    GenerateBrowseWindow();
                    lo_BrwsGrid.Open(true);
                    FillViewData("Excel");
                }
                else
                {

                    this._ProxyAddon = ServiceFactory.CreateAddonServiceClient();

                    _ProxyAddon.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                    _ProxyAddon.OptionHistoryAsync("Master - General Master II", "- Company Category Master - Excel Click", 2118);
                }

            }
        }
        
        private void _ProxyAddon_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches itself so this client raises the export only once.
            _ProxyAddon.OptionHistoryCompleted -= _ProxyAddon_OptionHistoryCompleted;
            this.Cursor = Cursors.Wait;

            string finanical_Year = "Company Category Master For Financial Year : " + CurrentCompany.FinancialYear;
            // Exports the browse grid as it currently stands, with the same arguments as
            // GenerateExcelFile; a non-blank return message is shown to the user.
            string message_returned = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "Company Category Master", "CompanyCategory", finanical_Year, CurrentCompany.Telnofen, "CGROUPCODE", "Cyan", AppResources.XLVersion);
            if (!string.IsNullOrWhiteSpace(message_returned))
                MessageHelper.Show(message_returned, "Export Done", "");
            this.Cursor = Cursors.Arrow;
        }

        /// <summary>
        /// Copies the chosen lookup row into the form and puts its row number into the pager box.
        /// The swap back to the text box happens whether or not a row was chosen.
        /// </summary>
        void lkpGroupCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lkpGroupCode.ItemsSource != null && lkpGroupCode.SelectedItem != null)
            {
                ctxtGroupCode.Text = ((modOdionVarMargin)lkpGroupCode.SelectedItemValue).CGROUPCODE;
                ntxtMarginAmt.Text = ((modOdionVarMargin)lkpGroupCode.SelectedItemValue).NVARMARGIN.ToString();
                myPager.TxtTop.Text = Convert.ToString(((modOdionVarMargin)lkpGroupCode.SelectedItemValue).NROWNUMBER.ToString());
            }
            ctxtGroupCode.Visibility = Visibility.Visible;
            lkpGroupCode.Visibility = Visibility.Collapsed;
            ctxtGroupCode.Focus();
        }
        
        /// <summary>
        /// Ignores double-clicks on rows with no group code. Otherwise it returns to the first tab,
        /// clears every column filter on the browse grid, and loads the record by its NROWNUMBER,
        /// keeping the pager and CurrentRecordNumber in step.
        /// </summary>
        void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (this.lo_BrwsGrid.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(this.lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CGROUPCODE"))))
            {
                TabControl.SelectedIndex = 0;
                int RowNumber = Convert.ToInt32(this.lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NROWNUMBER"));
                foreach (GridColumn lineItem in this.lo_BrwsGrid.GridControl.Columns)
                {
                    lo_BrwsGrid.GridControl.ClearColumnFilter(lineItem.FieldName.ToString());
                }
                CurrentRecordNumber = RowNumber;
                myPager.TxtTop.Text = Convert.ToString(RowNumber);
                FetchingRecord(RowNumber);

            }
        }
        
        #endregion

        #region Methods

        public string GetTitle()
        {
            return "Company Category Master";
        }

        public Control DefaultFocusableControl
        {
            get { return ctxtGroupCode; }
        }

        #region IDisposable Members

        /// <summary>
        /// Detaches the handlers from the last clients and controls and aborts pending service
        /// calls. Any fields used after this will be null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {

                mClient.OdinMarginDataViewCompleted -= new EventHandler<OdinMarginDataViewCompletedEventArgs>(mClient_OdinMarginDataViewCompleted);
                mClient.OdinMarginSaveCompleted -= new EventHandler<OdinMarginSaveCompletedEventArgs>(mClient_OdinMarginSaveCompleted);
                mClient.Abort();
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon = null;
            }
            this.lkpGroupCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpGroupCode_PopupClosed);
            lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            mClient = null;
            _ProxyAddon = null;
            lo_BrwsGrid = null;
        }

        #endregion

        /// <summary>
        /// AllRecords is always true here. The mode is passed as the user state so
        /// mClient_OdinMarginDataViewCompleted can tell the loads apart. Excel leaves
        /// CurrentRecordNumber unchanged, Search and Browse set it to 0, and Normal sets it to 1.
        /// </summary>
        void FillViewData(string CalledFor)
        {
            AllRecords = true;
            cCalledFor = CalledFor;
            if (CalledFor.Equals("Search") | CalledFor.Equals("Browse"))
                CurrentRecordNumber = 0;
            else if (CalledFor.Equals("Normal"))
                CurrentRecordNumber = 1;
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.OdinMarginDataViewCompleted += new EventHandler<OdinMarginDataViewCompletedEventArgs>(mClient_OdinMarginDataViewCompleted);
            // A new client and a new subscription are made on each call; the completion handler
            // detaches itself.
            mClient.OdinMarginDataViewAsync(CurrentRecordNumber, AllRecords, cCalledFor, cCalledFor);
        }

        /// <summary>
        /// Fetches one record by number with AllRecords false and mode View, using an inline
        /// handler rather than the shared one. On success it commits the toolbar transaction and
        /// binds the first returned row; an empty list leaves the form unchanged.
        /// </summary>
        void FetchingRecord(int? nRecordNo)
        {
            EnableDisableControls(true);
            IsLoading = true;
            ctxtGroupCode.Visibility = Visibility.Visible;
            lkpGroupCode.Visibility = Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.OdinMarginDataViewCompleted += (src, e) =>
            {
                IsLoading = false;
                List<modOdionVarMargin> stocklist = null;
                if (DeCompressor.Execute<List<modOdionVarMargin>>(e.Result, e.Error, out stocklist))
                {
                    crud.CommitTransaction();
                    if (stocklist.Count > 0)
                        LayoutRoot.DataContext = stocklist[0];
                }
            };
            mClient.OdinMarginDataViewAsync(nRecordNo, false, "View");
        }

        /// <summary>
        /// The arrays are parallel: position n in each describes the same column. Here NROWNUMBER
        /// is numeric and hidden, CGROUPCODE is text, and NVARMARGIN is numeric; no column has a
        /// summary.
        /// </summary>
        void GenerateBrowseWindow()
        {
            lo_BrwsGrid.SetReportCode("511");
            lo_BrwsGrid.SetFieldHeader(new string[] { "Record", "Group Code", "Margin" });
            lo_BrwsGrid.SetColumnWidth(new string[] { "50", "100", "150" });
            lo_BrwsGrid.SetDataType(new string[] { "N", "C", "N" });
            lo_BrwsGrid.SetFieldName(new string[] { "NROWNUMBER", "CGROUPCODE", "NVARMARGIN" });
            lo_BrwsGrid.SetColumnVisible(new string[] { "N", "Y", "Y" });
            lo_BrwsGrid.SetColumnSummary(new string[] { "N", "N", "N" });
            lo_BrwsGrid.SearchTitle = "Browse Company Category Master";
        }

        /// <summary>
        /// Exports only when the grid shows at least one row, so an active filter that hides every
        /// row gives the no-records message instead.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;

                string finanical_Year = "Company Category Master For Financial Year : " + CurrentCompany.FinancialYear;
                string message_returned = ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "Company Category Master", "CompanyCategory", finanical_Year, CurrentCompany.Telnofen, "CGROUPCODE", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(message_returned))
                {
                    MessageHelper.Show(message_returned, "Export to Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
                MessageHelper.Show("No records found for Export to Excel");
        }

        /// <summary>
        /// true locks the editors and enables the pager for viewing; false unlocks them and
        /// disables the pager while editing. In the Updated state the group code stays read-only
        /// and is skipped by Tab, so an edit can't change the key.
        /// </summary>
        void EnableDisableControls(bool cStatus)
        {
            lkpGroupCode.IsReadOnly = cStatus;

            ctxtGroupCode.IsReadOnly = cStatus;
            ntxtMarginAmt.IsReadOnly = cStatus;
            myPager.IsEnabled = cStatus;

            if (CurrCRUDState == "Updated")
            {
                ctxtGroupCode.IsReadOnly = true;
                ctxtGroupCode.IsTabStop = false;
            }
            else
            {
                ctxtGroupCode.IsTabStop = true;
            }
        }

        void ClearControls()
        {
            // SelectedIndex -1 leaves the lookup with no selection.
            lkpGroupCode.SelectedIndex = -1;
            ctxtGroupCode.Text = string.Empty;
            ntxtMarginAmt.Text = string.Empty;
        }

        /// <summary>
        /// Gathers every failure into one message rather than stopping at the first. The group code
        /// must be present and at most two characters long, so "AB" passes and "ABC" fails. On
        /// failure it cancels the toolbar transaction before showing the message.
        /// </summary>
        public bool ValidateControls()
        {
            bool bRetValue = false;
            string strValErrMsg = "";
            
            bRetValue = true;
            if (string.IsNullOrWhiteSpace(ctxtGroupCode.Text))
            {
                strValErrMsg = "Group Code cannot be Left Empty..." + Environment.NewLine;
            }
            else if (ctxtGroupCode.Text.Length > 2)
            {
                strValErrMsg = strValErrMsg + "Group Code cannot be more than 2 Charater..." + Environment.NewLine; 
            }

            // Blank-only margin text fails this check, like the group-code check, which trims
            // whitespace.
            if (string.IsNullOrWhiteSpace(ntxtMarginAmt.Text))
            {
                strValErrMsg = strValErrMsg + "Margin Amount cannot be Left Empty..." + Environment.NewLine; 
            }

            if (strValErrMsg != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(strValErrMsg);
                bRetValue = false;
            }
            else
            {
                bRetValue = true;
            }

            return bRetValue;
        }

        modOdionVarMarginParam Assign()
        {
            modOdionVarMarginParam stock = null;
            string sgroupcode = ctxtGroupCode.Text;
            string svarmargin=ntxtMarginAmt.Text;
            stock = new modOdionVarMarginParam
            {
                icgroupcode = sgroupcode,
                invarmargin = Convert.ToDouble (svarmargin),
            };
            return stock;
        }

        #endregion

        #region Server Calls

        /// <summary>
        /// Shared completion for mode loads; the handler detaches itself from the raising client.
        /// When rows arrive, the record count drives the pager and row i is bound to the form. For
        /// Search and Browse, i is CurrentRecordNumber minus one, floored at 0, so 0 gives 0 and 5
        /// gives 4; other modes use row 0. An empty list shows "No Data Found", and exceptions are
        /// logged, not rethrown.
        /// </summary>
        void mClient_OdinMarginDataViewCompleted(object sender, OdinMarginDataViewCompletedEventArgs e)
        {
            int i = 0;
            try
            {
                ((MasterServiceClient)sender).OdinMarginDataViewCompleted -= new EventHandler<OdinMarginDataViewCompletedEventArgs>(mClient_OdinMarginDataViewCompleted);
                List<modOdionVarMargin> stocklist = null;
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<modOdionVarMargin>>(e.Result, out stocklist))
                    {
                        if (stocklist.Count > 0)
                        {
                            MaxRecordNumber = e.vcount;
                            myPager.InitializePager(MaxRecordNumber);
                            if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                                i = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                            else
                                i = 0;

                            LayoutRoot.DataContext = stocklist[i];
                            
                            // Browse and Excel fill the grid and focus row i; Excel then exports,
                            // while Browse opens the grid in a new tab. Search fills the lookup,
                            // and Normal resets the position to 1.
                            switch (e.UserState.ToString())
                            {
                                case "Browse":
                                case "Excel":
                                    lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                                    lo_BrwsGrid.GridControl.ItemsSource = stocklist;
                                    lo_BrwsGrid.GridControl.View.FocusedRowHandle = i;
                                    this.Dispatcher.BeginInvoke(() => { lo_BrwsGrid.GridControl.Focus(); });
                                    if (e.UserState.Equals("Excel"))
                                    {
                                        GenerateExcelFile();
                                    }
                                    else
                                        AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                                    break;
                                case "Search":
                                    lkpGroupCode.ItemsSource = stocklist;
                                    lkpGroupCode.SelectedIndex = i;
                                    lkpGroupCode.Focus();
                                    break;
                                case "Normal":
                                    CurrentRecordNumber = 1;
                                    break;
                            }
                        }
                        else
                        {
                            MessageHelper.Show("No Data Found", "Message");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, (MethodBase.GetCurrentMethod().Name));
            }
        }

        /// <summary>
        /// Unlocks nothing: the form returns to read-only and the transaction is committed before
        /// the error check, so this happens even when the call failed.
        /// </summary>
        void mClient_OdinMarginSaveCompleted(object sender, OdinMarginSaveCompletedEventArgs e)
        {
            mClient.OdinMarginSaveCompleted -= new EventHandler<OdinMarginSaveCompletedEventArgs>(mClient_OdinMarginSaveCompleted);
            IsLoading = false;
            EnableDisableControls(true);
            crud.CommitTransaction();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null)
                {
                    // The first three characters of the reply are dropped before it is shown, so
                    // "abcSaved" is displayed as "Saved"; a reply shorter than three characters
                    // makes Remove throw. The form then reloads from the first record.
                    MessageHelper.Show(e.Result.Remove(0, 3));
                    FillViewData("Normal");
                }
            }
        }
        #endregion
    }
}
