/*
 * Maintains one start date per client code as a master record, using a form with a pager, a browse
 * grid tab, Excel export and an account search dialog. Toolbar actions reach the click methods
 * through the delegates set in CrudCall. Each click method starts an asynchronous call on the
 * shared mClient service client, and the matching Completed handler detaches itself and updates
 * the form. Loaded records live in mainList, and the pager, the browse grid and the form all index
 * into it. _calledFor is written before a load starts and tells the load handler where the result
 * goes, while UserAction and flag carry the add/edit state from the click methods into the save
 * path.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Grid;
using FenraTo.MasterProxy;
using FenraTo;
using FenraTo.CustomControl;
using Model;
using FenraTo.LDErrorWriter;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.Master.ClientMaster
{
    public partial class TurnoverBrokStartDate : BaseControl, IBaseControl
    {
        /// <summary>
        /// Account search dialog. SearchClick attaches its handlers and shows it modally, and a
        /// selection is read back as a modTurnOverBrokStartDt row.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        /// <summary>
        /// Used only to build the search dialog's columns from the pipe-separated specs in
        /// GridColumnGenerator.
        /// </summary>
        SearchBox generateCol = new SearchBox();
        /// <summary>
        /// Browse and export window. GenerateBrowseWindow and BrowseClick replace this instance
        /// with a new SearchBox, so a reference to it is only valid until the next browse or
        /// export.
        /// </summary>
        SearchBox grdSearchBox = new SearchBox();
        /// <summary>
        /// Row last picked in the search dialog. Its code and name are copied into the edit fields.
        /// </summary>
        modTurnOverBrokStartDt obj1 = null;
        /// <summary>
        /// Caption of the last filter radio button clicked in the search dialog, such as "All",
        /// "0-9" or a single letter.
        /// </summary>
        string lcFilter = string.Empty;
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        /// <summary>
        /// SQL condition fragment sent with the account list request. It keeps its value across
        /// "Refresh" and "Confirm" clicks, so those clicks resend the previous filter.
        /// </summary>
        string tcSubString = string.Empty;
        string lcClientcode = string.Empty;
        string lcClientName = string.Empty;
        /// <summary>
        /// Edit mode: "Inserted" after Add, "Updated" after Edit, "Deleted" before a delete
        /// request. SaveClick, the client-code check and the insert completion handler branch on
        /// it, and it is sent to the service as is.
        /// </summary>
        string UserAction = string.Empty;
        /// <summary>
        /// While true, SaveClick refuses an insert. Add sets it, and only a client-code check that
        /// returns a name clears it, so a new record needs a successful lookup first.
        /// </summary>
        bool flag = false;
        DateTime dtStDate;
        /// <summary>
        /// 1-based pager position of the record on screen.
        /// </summary>
        int ln_RecNo = 0;
        /// <summary>
        /// Mode of the last FillRecords request. It is set before the async call starts because
        /// mClient_GetJournalDetailCompleted reads it later to decide where the loaded list goes.
        /// </summary>
        string _calledFor = string.Empty;
        /// <summary>
        /// Service client shared by all calls. Several methods replace it with a fresh client, and
        /// DeleteClick and SaveClick reuse whichever client it holds at that moment.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Account rows returned for the search dialog.
        /// </summary>
        List<modTurnOverBrokStartDt> mList = new List<modTurnOverBrokStartDt>();
        /// <summary>
        /// Records from the last successful GetJournalDetail load. It is null until the first load
        /// completes, and pager numbers and browse grid rows index into it.
        /// </summary>
        List<modTurnOverBrokStartDt> mainList = null;
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// The order matters here. Toolbar delegates are wired first, and Save and Cancel stay off
        /// until Add or Edit. The date field defaults to today, a "Normal" load starts, and the
        /// role check then sets which toolbar buttons are usable.
        /// </summary>
        public TurnoverBrokStartDate()
        {
            InitializeComponent();

            CrudCall();
            _CurrCRUDControl = crud;
            crud.SetEnable(ButtonType.Save, false);
            crud.SetEnable(ButtonType.Cancel, false);
            // Formatting today with "dd/MM/yyyy" and parsing it back under en-GB drops the time of
            // day, so 14:35 today becomes 00:00 today.
            dtSatrtDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtStDate = dtSatrtDate.DateTime;
            FillRecords("Normal", false, "");
            ShortCutBind();
            CheckRole();

        }

        /// <summary>
        /// Builds the rows of the shortcut help grid. STr1 is the action, STr2 its key combination
        /// and STr3 a description, and only Add, Edit and Delete also set STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TURNBROKSTARTDATEADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TURNBROKSTARTDATEEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TURNBROKSTARTDATEDELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Each delegate runs its click method and returns true, so the toolbar treats every action
        /// as handled whatever its outcome.
        /// </summary>
        private void CrudCall()
        {
            crud.AddFunc = () => { AddClick(); return true; };
            crud.SaveFunc = () => { SaveClick(); return true; };
            crud.CancelFunc = () => { CancelClick(); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            crud.EditFunc = () => { EditClick(); return true; };
            crud.BrowseFunc = () => { BrowseClick(null, null); return true; };
            crud.SearchFunc = () => { SearchClick(); return true; };
            crud.DeleteFunc = () => { DeleteClick(); return true; };
            crud.ExcelFunc = () => { ExcelClick(); return true; };
        }

        /// <summary>
        /// Clears the previous results, attaches the dialog handlers and shows the dialog modally.
        /// The grid stays empty until a filter button runs gcUds_RadioButtonChecked.
        /// </summary>
        private void SearchClick()
        {
            gcUds.ItemsSource = null;
            gcUds.Closed += new EventHandler(mSearchBox_Closed);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            gcUds.Title = "Account Search";
            GridColumnGenerator("Search");
            gcUds.ShowDialog();
        }


        /// <summary>
        /// Takes a 1-based record number from the pager or the browse grid and binds the matching
        /// mainList item as the form's data context, so record 3 shows mainList[2]. Exceptions are
        /// logged, not thrown.
        /// </summary>
        public void FetchingRecord(int nRecordNo)
        {
            try
            {
                nRecordNo = nRecordNo - 1;
                this.IsLoading = true;
                if (mainList.Count > 0)
                {
                    this.LayoutRoot.DataContext = mainList[nRecordNo];
                }
                this.IsLoading = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts an asynchronous load of all records, passing only the mode to the service. The
        /// result arrives in mClient_GetJournalDetailCompleted, which routes it by _calledFor.
        /// </summary>
        private void FillRecords(string cCalledfor, bool cSearchCode, string lcOwncode)
        {
            try
            {
                this.IsLoading = true;
                _calledFor = cCalledfor;
                // For Browse or Excel with more than one cached record, the grid shows the cached
                // list at once. The loading panel is then switched on while the fresh list is
                // fetched.
                if (cCalledfor == "Browse" || cCalledfor == "Excel")
                {
                    if (mainList.Count > 1)
                    {
                        this.IsLoading = false;
                        grdSearchBox.GridControl.ShowLoadingPanel = false;
                        grdSearchBox.GridControl.ItemsSource = mainList;
                    }
                    grdSearchBox.GridControl.ShowLoadingPanel = true;
                }
                // A new client is created for each load, and the completion handler is attached
                // before the call so it is in place when the result comes back.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetJournalDetailCompleted += new EventHandler<GetJournalDetailCompletedEventArgs>(mClient_GetJournalDetailCompleted);
                mClient.GetJournalDetailAsync(cCalledfor, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Runs only when records are already loaded. It rebuilds the browse grid from the cached
        /// list, exports it and closes the window. It also requests a fresh "Excel" load, whose
        /// result the completion handler puts into the grid.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                if (mainList != null && mainList.Count > 0)
                {
                    FillRecords("Excel", false, "");
                    GenerateBrowseWindow("Excel");
                    grdSearchBox.GridControl.ItemsSource = mainList;
                    // Opening the window between two Hide calls gives its grid the rows without
                    // leaving the window on screen. VisibleRowCount is then checked before
                    // exporting.
                    grdSearchBox.Hide();
                    grdSearchBox.Open(true);
                    grdSearchBox.Hide();
                    if (grdSearchBox.GridControl.VisibleRowCount > 0)
                    {
                        this.Cursor = Cursors.Wait;
                        // The sub header appends the current company's financial year to a fixed
                        // caption.
                        string lcSubHeader = "Turnover Brokerage Start Date For F.Y." + CurrentCompany.FinancialYear;
                        string lcHiddenColumn = "OOWNCODE|FIBSACCT|DSTARTDATE";
                        string lcTotalColumn = "Cyan|Yellow|";
                        string lcMessage = TalteTra.ExportToExcel.ExportDataGrid(grdSearchBox.GridControl, "Turnover Brokerage Start Date", "Turnover Brokerage Start Date", lcSubHeader, CurrentCompany.Telnofen, lcHiddenColumn, lcTotalColumn, AppResources.XLVersion);
                        // A non-empty message returned by the export is shown to the user, and an
                        // empty one shows nothing.
                        if (!string.IsNullOrWhiteSpace(lcMessage))
                        {
                            MessageHelper.Show(lcMessage, "Excel");
                        }
                        this.Cursor = Cursors.Arrow;
                    }
                    else
                    {
                        MessageHelper.Show("No records found for Export to Excel");
                    }
                    grdSearchBox.Close();
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel", "Excel");
                    return;
                }

            }
            catch (Exception eh)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eh.Message, eh.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the form for a new record and sets UserAction and flag. SaveClick then refuses
        /// the insert until ctxtClientCode_LostFocus gets a client name back from the service.
        /// </summary>
        private void AddClick()
        {
            UserAction = "Inserted";
            flag = true;
            ctxtClientCode.IsEnabled = true;
            dtSatrtDate.IsEnabled = true;
            ctxtClientCode.Text = string.Empty;
            ctxtClientName.Text = string.Empty;
            dtSatrtDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            crud.SetEnable(ButtonType.Save, true);
            // Focus is queued through the dispatcher, so it runs after this method has finished
            // changing the controls.
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                ctxtClientCode.Focus();
            }));

            crud.SetEnable(ButtonType.Cancel, true);
        }

        /// <summary>
        /// Sends the client code on screen to DeleteData on the current mClient, which the
        /// constructor has already created. The completion handler is attached before the call.
        /// </summary>
        private void DeleteClick()
        {
            UserAction = "Deleted";
            this.IsLoading = true;
            mClient.DeleteDataCompleted += new EventHandler<DeleteDataCompletedEventArgs>(mClient_DeleteDataCompleted);
            mClient.DeleteDataAsync(ctxtClientCode.Text, null);
        }

        /// <summary>
        /// Checks run in this order: client code not blank, start date not blank, and for an
        /// insert, flag already cleared by a client check. Only after all three does it send the
        /// code, date and UserAction to InsertData, so the same call serves both insert and update.
        /// </summary>
        private void SaveClick()
        {
            if (string.IsNullOrWhiteSpace(ctxtClientCode.Text))
            {
                MessageHelper.Show("Client code cannot be left empty", "Error Message", ctxtClientCode);
                // After the empty-code message, Add, Save and Cancel are enabled so the user can
                // correct the input and try again.
                crud.SetEnable(ButtonType.Add, true);
                crud.SetEnable(ButtonType.Save, true);
                crud.SetEnable(ButtonType.Cancel, true);
            }
            else 
            {
                if (string.IsNullOrWhiteSpace(dtSatrtDate.Text))
                {
                    MessageHelper.Show("Start date cannot be left empty", "Error Message", dtSatrtDate);
                    crud.SetEnable(ButtonType.Add, true);
                }
                else if (UserAction == "Inserted" && flag)
                {
                    MessageHelper.Show("Client code is not valid", "Error Message", ctxtClientCode);
                }
                else
                {
                // The picked date is cut to midnight the same way as in the constructor, so a
                // value of 10:15 on some day is sent as 00:00 of that day.
                DateTime dtActualStDate = DateTime.ParseExact(dtSatrtDate.DateTime.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                this.IsLoading = true;
                mClient.InsertDataCompleted += new EventHandler<InsertDataCompletedEventArgs>(mClient_InsertDataCompleted);
                mClient.InsertDataAsync(ctxtClientCode.Text, dtActualStDate, UserAction, null);
                }
            }

        }

        /// <summary>
        /// Reloads from the service, returns the pager to record 1 and locks the fields. The Save
        /// and Cancel buttons are left as they are.
        /// </summary>
        private void CancelClick()
        {
            FillRecords("Normal", false, "");
            ln_RecNo = 1;
            myPager._CurrRec = 1;
            myPager.IsEnabled = true;
            ctxtClientCode.IsEnabled = false;
            ctxtClientName.IsEnabled = false;
            dtSatrtDate.IsEnabled = false;
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                ctxtClientCode.Focus();
            }));

        }

        /// <summary>
        /// Only the date is editable, so an update keeps the client code of the record on screen.
        /// flag is not touched, and SaveClick checks it only for "Inserted".
        /// </summary>
        private void EditClick()
        {
            UserAction = "Updated";
            ctxtClientName.IsEnabled = false;
            ctxtClientCode.IsEnabled = false;
            dtSatrtDate.IsEnabled = true;
            crud.SetEnable(ButtonType.Cancel, true);
            this.Dispatcher.BeginInvoke(new Action(() =>
            {
                dtSatrtDate.Focus();
            }));
        }

        /// <summary>
        /// Needs cached records. When there are some, it opens the window with a loading panel and
        /// requests a "Browse" load, and the completion handler fills the grid and adds it as a
        /// tab. With none, only a message is shown.
        /// </summary>
        private void BrowseClick(object sender, BasicButtonArgs e)
        {
            GenerateBrowseWindow("Browse");
            if (mainList != null && mainList.Count > 0)
            {
                this.IsLoading = true;
                grdSearchBox = new SearchBox();
                grdSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(grdSearchBox_GridDoubleClickHandler);
                GenerateBrowseWindow("Browse");
                grdSearchBox.Open(true);
                grdSearchBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse", false, "");
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }

        /// <summary>
        /// Uses a fresh client. The completion handler passes the returned role data to
        /// Helper.RoleButton, which sets the toolbar buttons.
        /// </summary>
        public void CheckRole()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.RoleCheckforTurnBrokStDtCompleted += new EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>(mClient_RoleCheckforTurnBrokStDtCompleted);
            mClient.RoleCheckforTurnBrokStDtAsync(null);
        }

        /// <summary>
        /// Builds a new window with three columns. The header, width, type, field name and
        /// visibility arrays are positional, so their n-th entries describe the same column and all
        /// must keep the same length.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            grdSearchBox = new SearchBox();
            grdSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(grdSearchBox_GridDoubleClickHandler);
            grdSearchBox.SetTitle("Browse Turnover Brokerage Start Date");
            grdSearchBox.SetFieldHeader(new string[] { "Client Code", "Client Name", "Start Date" });
            grdSearchBox.SetColumnWidth(new string[] { "80", "300", "120" });
            if (lcBrExcel == "Browse")
            {
                grdSearchBox.SetDataType(new string[] { "C", "C", "D" });
                grdSearchBox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "DSTARTDATE" });
            }
            else
            {
                grdSearchBox.SetDataType(new string[] { "C", "C", "D" });
                grdSearchBox.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "DSTARTDATE" });
            }

            grdSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y" });
        }

        /// <summary>
        /// Sets up the search dialog's four columns. Each spec is a pipe-separated list with one
        /// entry per column in the same order, so "OOWNCODE" pairs with "Account Code", width 100,
        /// type "C" and summary "N". A new column needs an entry in all six strings.
        /// </summary>
        private void GridColumnGenerator(string tcType = "Default")
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
                FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE";
                ColumnVisible = "Y|Y|Y|Y";
                ColumnWidth = "100|250|120|100";
                DataType = "C|C|C|C";
                ColumnSummary = "N|N|N|N";

                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl);
            }
            catch (Exception eh)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eh.Message, eh.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On completion it reads the selected row and copies its code and name into the form, then
        /// moves focus to the date. It also detaches the filter handler and hides the dialog. A row
        /// that is not a modTurnOverBrokStartDt yields null and leaves the form unchanged.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            if (completedWork == true)
            {
                //get selected item from search window
                obj1 = (gcUds.GridControl.SelectedItem as modTurnOverBrokStartDt);
                if (obj1 != null)
                {
                    ctxtClientCode.Text = obj1.OOWNCODE.ToString();
                    ctxtClientName.Text = obj1.FIBSACCT.ToString();
                    this.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        dtSatrtDate.Focus();
                    }));
                }
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.Hide();
            }
        }

        /// <summary>
        /// Detaches the filter handler, then removes and re-adds the selection handler. That swap
        /// leaves at least one SearchDone subscription, so the next search still reports its
        /// selection.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
        }

        /// <summary>
        /// The incoming number is ignored and recomputed from the focused row. Its list index is
        /// 0-based, so the third row (index 2) becomes record 3 in the pager box, and
        /// FetchingRecord turns it back into mainList[2]. The first tab is selected so the form is
        /// visible.
        /// </summary>
        private void grdSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            SelectedRecordNo = grdSearchBox.GridControl.GetListIndexByRowHandle(grdSearchBox.GridControl.View.FocusedRowHandle);
            TabControl.SelectedIndex = 0;
            SelectedRecordNo = SelectedRecordNo + 1;
            myPager.TxtTop.Text = Convert.ToString(SelectedRecordNo);
            FetchingRecord(SelectedRecordNo);
        }

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager reports a 1-based number, which is stored and shown.
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        /// <summary>
        /// Creates a fresh client, shows the loading panel, builds tcSubString from the clicked
        /// caption and requests the matching accounts.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            // This attach and the detach below cancel each other out, so this method leaves the
            // number of RadioButtonChecked subscriptions unchanged.
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            gcUds.GridControl.ShowLoadingPanel = true;
            lcFilter = ((System.Windows.Controls.ContentControl)sender).Content.ToString();
            // "Refresh" and "Confirm" skip this block, so the condition from the previous filter
            // click is sent again.
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                // "All" sends no condition. "0-9" keeps FIBSACCT values whose first character has
                // an ASCII code below 65 ('A') or above 90 ('Z'). Any other caption becomes a LIKE
                // prefix match with single quotes doubled, so O'B is embedded as 'O''B%'.
                if (lcFilter == "All")
                    tcSubString = string.Empty;
                else if (lcFilter == "0-9")
                    tcSubString = "and(ascii(Substr(FIBSACCT, 1,1)) < 65 or ascii(Substr(FIBSACCT, 1,1)) > 90)";
                else
                    tcSubString = "and  FIBSACCT like '" + lcFilter.Replace("'", "''") + "%' ";
            }
            gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
            mClient.GetTurnBrokClilistCompleted += new EventHandler<GetTurnBrokClilistCompletedEventArgs>(mClient_GetTurnBrokClilistCompleted);
            mClient.GetTurnBrokClilistAsync(tcSubString, null);
        }

        /// <summary>
        /// Handles the editor's Validate event. Only for a value committed as the edit value, not
        /// blank, and only in insert mode, does it ask the service to check the client, so Edit
        /// never triggers a lookup.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            lcClientcode = ctxtClientCode.Text;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
            {
                if (!string.IsNullOrWhiteSpace(lcClientcode))
                {
                    if (UserAction == "Inserted")
                    {
                        this.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.CheckClientMasterCompleted += new EventHandler<CheckClientMasterCompletedEventArgs>(mClient_CheckClientMasterCompleted);
                        mClient.CheckClientMasterAsync(lcClientcode, null);
                    }
                }
            }
        }
        #region mClient Completed
        /// <summary>
        /// Detaches first so a later role check does not run this twice, then applies the returned
        /// role data to the toolbar.
        /// </summary>
        void mClient_RoleCheckforTurnBrokStDtCompleted(object sender, RoleCheckforTurnBrokStDtCompletedEventArgs e)
        {
            mClient.RoleCheckforTurnBrokStDtCompleted -= new EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>(mClient_RoleCheckforTurnBrokStDtCompleted);
            Helper.RoleButton(crud, e.RoleButton);
        }

        /// <summary>
        /// Acts only when ErrorHandle returns true. A result starting with "Client" (ordinal, so
        /// case-sensitive) is shown as an error, focus returns to the code and flag stays true, so
        /// Save still refuses. Any other result is taken as the client name, Cancel is enabled and
        /// flag is cleared.
        /// </summary>
        void mClient_CheckClientMasterCompleted(object sender, CheckClientMasterCompletedEventArgs e)
        {
            this.IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result.StartsWith("Client", StringComparison.Ordinal))
                    {
                        MessageHelper.Show(e.Result, "Error Message", ctxtClientCode);
                        this.Dispatcher.BeginInvoke(new Action(() =>
                        {
                            ctxtClientCode.Focus();
                        }));
                        flag = true;
                    }
                    else
                    {
                        ctxtClientName.Text = e.Result.ToString();
                        crud.SetEnable(ButtonType.Cancel, true);
                        flag = false;
                    }
                }
            }
            catch (Exception eh)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eh.Message, eh.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Replaces mainList only when ErrorHandle and Execute both succeed. The list is then
        /// routed by _calledFor: "Normal" resets the pager to the record count and shows the first
        /// record, "Browse" fills the grid and adds it as a tab, and "Excel" only fills the grid.
        /// </summary>
        void mClient_GetJournalDetailCompleted(object sender, GetJournalDetailCompletedEventArgs e)
        {
            mClient.GetJournalDetailCompleted -= new EventHandler<GetJournalDetailCompletedEventArgs>(mClient_GetJournalDetailCompleted);
            try
            {
                this.IsLoading = false;
                grdSearchBox.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mainList, true))
                {
                    if (mainList == null)
                        return;
                    int myrc = 0;
                    // myrc stays 0 for an empty list, and only "Normal" resets the pager, so
                    // browse and export loads keep the current pager position.
                    if (_calledFor != "Search")
                    {
                        if (mainList.Count > 0)
                            myrc = mainList.Count;

                        if (_calledFor == "Normal")
                            myPager.InitializePager(myrc);
                    }
                    if (_calledFor == "Browse")
                    {
                        this.IsLoading = false;
                        grdSearchBox.GridControl.ItemsSource = mainList;
                        base.AddTabItem(grdSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    }
                    else if (_calledFor == "Excel")
                    {
                        grdSearchBox.GridControl.ItemsSource = mainList;
                    }
                    else
                    {
                        if (mainList != null && mainList.Count > 0)
                            this.LayoutRoot.DataContext = mainList[0];
                    }

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Whatever text the service returns is shown. The form is then cleared and a "Normal" load
        /// restores the list and the pager.
        /// </summary>
        void mClient_DeleteDataCompleted(object sender, DeleteDataCompletedEventArgs e)
        {
            this.IsLoading = false;
            mClient.DeleteDataCompleted -= new EventHandler<DeleteDataCompletedEventArgs>(mClient_DeleteDataCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show(e.Result.ToString());
                    ctxtClientCode.Text = string.Empty;
                    ctxtClientName.Text = string.Empty;
                    dtSatrtDate.Text = string.Empty;
                    FillRecords("Normal", false, "");
                }
            }
            catch (Exception ed)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ed.Message, ed.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A result of "99" is shown as an insert or update success message chosen by UserAction,
        /// and any other text is shown as returned. When ErrorHandle returns true, Add is enabled
        /// and Cancel disabled; otherwise both stay enabled so the user can retry.
        /// </summary>
        void mClient_InsertDataCompleted(object sender, InsertDataCompletedEventArgs e)
        {
            mClient.InsertDataCompleted -= new EventHandler<InsertDataCompletedEventArgs>(mClient_InsertDataCompleted);
            this.IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result == "99" && UserAction == "Inserted")
                        MessageHelper.Show("Record Inserted Successfully");
                    else if (e.Result == "99" && UserAction == "Updated")
                        MessageHelper.Show("Record Updated Successfully");
                    else
                        MessageHelper.Show(e.Result.ToString());
                    crud.SetEnable(ButtonType.Add, true);
                    crud.SetEnable(ButtonType.Cancel, false);
                }
                else
                {
                    crud.SetEnable(ButtonType.Cancel, true);
                    crud.SetEnable(ButtonType.Add, true);
                }
            }
            catch (Exception eh)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(eh.Message, eh.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the dialog columns and shows the returned accounts, or shows "No Data Found"
        /// and empties the grid. If ErrorHandle or Execute fails, the grid is left as it was.
        /// </summary>
        void mClient_GetTurnBrokClilistCompleted(object sender, GetTurnBrokClilistCompletedEventArgs e)
        {
            mClient.GetTurnBrokClilistCompleted -= new EventHandler<GetTurnBrokClilistCompletedEventArgs>(mClient_GetTurnBrokClilistCompleted);
            gcUds.GridControl.ShowLoadingPanel = false;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mList, true))
            {

                gcUds.Columns.Clear();
                gcUds.Title = "Account Search";
                GridColumnGenerator("Search");
                if (mList.Count == 0)
                {
                    MessageHelper.Show("No Data Found", "Data");
                    gcUds.ItemsSource = null;
                }
                else
                {
                    gcUds.ItemsSource = mList;
                }
            }
        }
        #endregion mClient Completed
        #region IBaseControl Members

        public string GetTitle()
        {
            return "Turnover Brokerage Start Date";
        }

        public Control DefaultFocusableControl
        {
            get { return this.ctxtClientCode; }
        }

        /// <summary>
        /// Aborts the current client before detaching its handlers. Each -= works with a new
        /// delegate instance because delegates compare equal when target and method match. The
        /// method then releases references to lists, windows, controls and strings.
        /// </summary>
        public void Dispose()
        {
            #region mclient
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetJournalDetailCompleted -= new EventHandler<GetJournalDetailCompletedEventArgs>(mClient_GetJournalDetailCompleted);
                mClient.DeleteDataCompleted -= new EventHandler<DeleteDataCompletedEventArgs>(mClient_DeleteDataCompleted);
                mClient.InsertDataCompleted -= new EventHandler<InsertDataCompletedEventArgs>(mClient_InsertDataCompleted);
                mClient.RoleCheckforTurnBrokStDtCompleted -= new EventHandler<RoleCheckforTurnBrokStDtCompletedEventArgs>(mClient_RoleCheckforTurnBrokStDtCompleted);
                mClient.CheckClientMasterCompleted -= new EventHandler<CheckClientMasterCompletedEventArgs>(mClient_CheckClientMasterCompleted);
                mClient.GetTurnBrokClilistCompleted -= new EventHandler<GetTurnBrokClilistCompletedEventArgs>(mClient_GetTurnBrokClilistCompleted);
                mClient = null;
            }
            #endregion
            #region Lists
            mList = null;
            mainList = null;
            lstShortcutInfo = null;
            #endregion
            #region TextEdit
            // ctxtClientCode_LostFocus is detached from the Validate event, which is the event it
            // handles.
            this.ctxtClientCode.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ctxtClientCode_LostFocus);
            #endregion
            #region MyPager
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            #endregion
            #region SearchBox
            if (grdSearchBox != null)
            {
                grdSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(grdSearchBox_GridDoubleClickHandler);
                grdSearchBox.GridControl.ItemsSource = null;
                grdSearchBox = null;
            }
            #endregion
            #region GridColumnGenerator
            if (generateCol != null)
            {
                generateCol.GridControl.ItemsSource = null;
                generateCol = null;
            }
            #endregion
            #region search window
            if (gcUds != null)
            {
                gcUds.Closed -= new EventHandler(mSearchBox_Closed);
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds = null;
            }
            #endregion
            obj1 = null;
            LayoutRoot = null;
            crud = null;
            myPager = null;
            ctxtClientCode = null;
            ctxtClientName = null;
            dtSatrtDate = null;
            lcFilter = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            tcSubString = null;
            lcClientcode = null;
            lcClientName = null;
            UserAction = null;
            _calledFor = null;
        }


        #endregion IBaseControl Members
    }
}
