/*
 * Maintains relationship master records on a DevExpress screen driven by a shared CRUD toolbar
 * (crud), whose add, edit and delete callbacks set CurrCRUDState before calling the matching
 * button handler. Reads go through FillData, which starts an async GetRelationshipMaster call and
 * passes a user-state string ("Normal", "GetRecord", "Search", "Browse" or "Excel"); the
 * completion handler reads that string to decide whether to bind a row, set the pager total, fill
 * the lookup, or fill the browse grid and export it. Writes send a Model.GetRelationshipMaster to
 * SetRelationshipMasterAsync, and the completion handler branches on CurrCRUDState to reset,
 * relock or reload the form. A search window fills the team leader code from rows loaded by
 * getClientScripCompanyAsync under a letter filter. Role details from the addon service are passed
 * with crud to Helper.RoleButton, and Dispose aborts both service clients and detaches the
 * handlers.
 */
#region NameSpaceReferences
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Windows.Interactivity;
using System.Windows.Ink;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using AppControls;
#endregion

namespace FenraTo.Master.GeneralMaster
{
    public partial class RelationshipMaster : BaseControl, IBaseControl
    {
        #region ServiceReference
        /// <summary>
        /// Each request stores a newly created client here, and completion handlers detach
        /// themselves from whatever client this field holds when they run; Dispose aborts only the
        /// client held here at that time.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Addon client used for the role lookup at start-up and for logging the Excel action
        /// before an export of an already loaded browse grid.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient _ProxyAddon = null;
        #endregion

        #region Constructor
        /// <summary>
        /// InitializeComponent must run before CrudCall, because CrudCall clears the named controls
        /// and starts the first load; RolesFlipInitalized then requests the role rights for the
        /// toolbar.
        /// </summary>
        public RelationshipMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            RolesFlipInitalized();
        }
        #endregion

        #region LoelsaTorble
        /// <summary>
        /// One-based row number of the displayed record; Search and Browse results are indexed with
        /// this value minus one, the pager and browse double-click set it, and a delete resets it
        /// to 0.
        /// </summary>
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last "Normal" load (e.vCount); btnExcel_Click refuses to
        /// export while it is zero or less.
        /// </summary>
        int MaxRecordNumber = 0;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted" once a toolbar action runs; btnSave_Click sends
        /// its first letter as USERACTION, so "Updated" becomes "U".
        /// </summary>
        string CurrCRUDState = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        #region ExportFormat
        /// <summary>
        /// Pipe-separated column specs for the team leader search grid; entries line up by
        /// position, so the fifth entry of each string describes the COUNTRY column.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        #endregion
        /// <summary>
        /// Filter text sent to getClientScripCompanyAsync, built from the clicked radio button in
        /// mClientSearch_RadioButtonChecked.
        /// </summary>
        string tcSubString = string.Empty;
        /// <summary>
        /// Caption of the clicked radio button, or "All" when the button has no content.
        /// </summary>
        string lcFilter = string.Empty;
        LDSearchWindow mClientSearch = null;
        SearchBox lo_BrwsGrid = null;
        /// <summary>
        /// Used only by TeamLeaderGridColumnGenerator to build columns on the search window grid.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Row taken from the browse grid on double-click and bound as the form's data context.
        /// </summary>
        Model.GetRelationshipMaster Temp = null;
        /// <summary>
        /// Payload for SetRelationshipMasterAsync; delete fills only firm, year and code, save
        /// fills every field.
        /// </summary>
        Model.GetRelationshipMaster vIntroducerParam = null;
        /// <summary>
        /// Decoded reply of the team leader calls; its first element's ListItem holds the actual
        /// row list.
        /// </summary>
        List<Model.ListContainer> mContainer = null;
        List<Model.GetClientScripCompany> ListOffset = null;
        /// <summary>
        /// Rows from the last GetRelationshipMaster reply, reset to null before each reply is
        /// decoded.
        /// </summary>
        List<Model.GetRelationshipMaster> lo_IntroducerList = null;
        #endregion

        #region CrudCall
        /// <summary>
        /// Add, edit and delete set CurrCRUDState before calling their handlers, while save does
        /// not, so a save reuses the state left by the last add, edit or delete and the completion
        /// handler branches on it.
        /// </summary>
        private void CrudCall()
        {
            // Hands the toolbar to the base control as its current CRUD control.
            _CurrCRUDControl = crud;
            ClearControls();
            // Placeholder SearchBox so btnExcel_Click and Dispose can read lo_BrwsGrid before any
            // browse; btnExcel_Click treats its null ColumnWidth as "browse columns not yet set
            // up".
            lo_BrwsGrid = new SearchBox();
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            crud.ValidateFunc = new Func<bool>(Validate);
            // Cancel discards the edit by reloading the first record in "Normal" mode, which also
            // resets the pager total.
            crud.CancelFunc = () =>
            {
                FillData(null, false, "", "Normal", true);
                return true;
            };
            IsLoading = true;
            // First load in "Normal" mode binds row 0 and gives MaxRecordNumber its value.
            FillData(null, false, "", "Normal", true);
            mClientSearch = new LDSearchWindow();
            // Closed re-attaches SearchDone, so the same search window instance can be reopened
            // from the team leader button.
            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
        }
        #endregion

        #region ClientSearch
        /// <summary>
        /// Rebuilds the five team leader columns after clearing old columns and any grid filter;
        /// errors are written to the error log and not rethrown.
        /// </summary>
        public void TeamLeaderGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;

                FieldHeader = "TeamLeader Code|TeamLeader Name|City|State|Country";
                FieldName = "OOWNCODE|FIBSACCT|CITY|STATE|COUNTRY";
                ColumnVisible = "Y|Y|Y|Y|Y";
                ColumnWidth = "100|250|100|100|100";
                DataType = "C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N";
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Method

        #region FillData
        /// <summary>
        /// cUserState is passed twice to the service, once as an argument and once as the async
        /// user state that mClient_GetRelationshipMasterCompleted switches on; cAllRecords true
        /// asks for the full list used by Search, Browse and Excel, cRecordNumber picks one record
        /// for paging.
        /// </summary>
        public void FillData(int? cRecordNumber, bool cAllRecords, string cFamilyCode, string cUserState, bool IsLoadCountry = false)
        {
            try
            {
                // Search mode swaps the code text box for the lookup so the user can pick from the
                // returned list; every other mode shows the text box.
                if (cUserState == "Search")
                {
                    txtCode.Visibility = Visibility.Hidden;
                    lkpCode.Visibility = Visibility.Visible;
                }
                else
                {
                    txtCode.Visibility = Visibility.Visible;
                    lkpCode.Visibility = Visibility.Hidden;
                }

                IsLoading = true;
                // Fields stay read-only while a record is shown; btnClick or btnEdit_Click unlock
                // them.
                IsReadOnlyControls(true);
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetRelationshipMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetRelationshipMasterCompletedEventArgs>(mClient_GetRelationshipMasterCompleted);
                mClient.GetRelationshipMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);
            }
            catch (Exception ex)
            {

                // On a failed start the loading flag is cleared and the toolbar transaction is
                // cancelled so the screen does not stay in an edit state.
                IsLoading = false;
                crud.CancelTransaction();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region General
        /// <summary>
        /// The pager is enabled exactly when fields are read-only, so paging cannot replace a
        /// record while it is being edited.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            txtCode.IsReadOnly = cStatus;
            txtName.IsReadOnly = cStatus;
            txtAdd1.IsReadOnly = cStatus;
            txtAdd2.IsReadOnly = cStatus;
            txtAdd3.IsReadOnly = cStatus;
            txtCity.IsReadOnly = cStatus;
            txtState.IsReadOnly = cStatus;
            txtCountry.IsReadOnly = cStatus;
            txtPinCode.IsReadOnly = cStatus;
            txtTelephone.IsReadOnly = cStatus;
            txtMobileNo.IsReadOnly = cStatus;
            ntxtFirstYear.IsReadOnly = cStatus;
            ntxtSecondYear.IsReadOnly = cStatus;
            myPager.IsEnabled = cStatus;
            ctxtSal.IsReadOnly = cStatus;
            dtjoin.IsReadOnly = cStatus;
            dtres.IsReadOnly = cStatus;
            cbcIncentivetype.IsReadOnly = cStatus;
            // During an update the code stays locked and is skipped by Tab, so the code that
            // identifies the record cannot change; in other states it takes part in tab order
            // again.
            if (CurrCRUDState == "Updated")
            {
                txtCode.IsReadOnly = true;
                txtCode.IsTabStop = false;
            }
            else
                txtCode.IsTabStop = true;
        }

        /// <summary>
        /// Country defaults to the current company's country and the incentive type to its first
        /// item instead of being left blank.
        /// </summary>
        public void ClearControls()
        {
            lkpCode.SelectedIndex = -1;
            txtCode.Text = string.Empty;
            txtName.Text = string.Empty;
            txtAdd1.Text = string.Empty;
            txtAdd2.Text = string.Empty;
            txtAdd3.Text = string.Empty;
            txtCity.Text = string.Empty;
            txtPinCode.Text = string.Empty;
            txtState.Text = string.Empty;
            txtCountry.Text = CurrentCompany.Countryname;
            txtTelephone.Text = string.Empty;
            txtMobileNo.Text = string.Empty;
            ntxtFirstYear.Text = string.Empty;
            ntxtSecondYear.Text = string.Empty;
            ctxtTeamLeaderCode.Text = string.Empty;
            ctxtSal.Text = string.Empty;
            cbcIncentivetype.SelectedIndex = 0;
        }
        #endregion

        #region RightFlip & ShortCut key
        /// <summary>
        /// The three codes requested here are the same ones stored in STr4 of the add, edit and
        /// delete shortcut rows.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            _ProxyAddon.CommonRolesDetailsAsync("RELATIONSHIPMASTERADD", "RELATIONSHIPMASTEREDIT", "RELATIONSHIPMASTERDELETE", null);
        }

        private void ShortCutBind()
        {
            // STr1 to STr3 hold action, key and description; only the add, edit and delete rows
            // carry a role code in STr4.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "RELATIONSHIPMASTERADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "RELATIONSHIPMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "RELATIONSHIPMASTERDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion

        #region Validation

        private bool Validate()
        {
            // Runs MyValidationHelper over this control and shows the validation error when it
            // fails.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        #endregion

        #region ShortcutInfo
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        #endregion

        #region btnUserDefined
        /// <summary>
        /// Prepares a blank record for insert: numeric fields start at "0" and both dates at today,
        /// so save has values to convert; also reused after a successful insert.
        /// </summary>
        private void btnClick()
        {
            ClearControls();
            IsReadOnlyControls(false);
            txtPinCode.Text = "0";
            ntxtFirstYear.Text = "0";
            ntxtSecondYear.Text = "0";
            ctxtSal.Text ="0";
            dtjoin.EditValue = DateTime.Today;
            dtres.EditValue = DateTime.Today;
            // Focus is queued through the dispatcher so it runs after the current input and layout
            // work.
            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// Same as btnClick but without the numeric and date defaults.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false);
            this.Dispatcher.BeginInvoke(() =>
            { txtCode.Focus(); });
        }
        #endregion

        #region Browse
        /// <summary>
        /// Sets up the sixteen browse columns; every array lines up by position with the field
        /// names, which match the model properties filled in btnSave_Click.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            lo_BrwsGrid.SearchTitle = "Browse Relationship Master";
            lo_BrwsGrid.SetReportCode("509");
            lo_BrwsGrid.GridView.ShowGroupPanel = false;
            lo_BrwsGrid.SetFieldHeader(new string[] { "Relationship Code", "Relationship Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Telephone", "Mobile No.", "Salary", "Date of joining", "Date of resignation", "Incentive Type", "TeamManager Code" });
            lo_BrwsGrid.SetColumnWidth(new string[] { "120", "300", "300", "300", "300", "200", "100", "150", "150", "120", "120", "120", "120", "120", "120", "120" });
            lo_BrwsGrid.SetFieldName(new string[] { "OOWNCODE", "FIBSACCT", "CRELATIONSHIPADDRESS1", "CRELATIONSHIPADDRESS2", "CRELATIONSHIPADDRESS3", "CRELATIONSHIPCITY", "NRELATIONSHIPPINCODE", "CRELATIONSHIPSTATE", "CRELATIONSHIPCOUNTRY", "CTELEPHONE1", "CMOBILENO", "insalary", "icdateofjoining", "icdateofresignation", "Cincentivetype", "CTEAMMANAGERCODE" });
            lo_BrwsGrid.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            lo_BrwsGrid.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            lo_BrwsGrid.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "NF", "C", "C", "NF", "NF", "N2", "D", "D", "C", "C" });
        }
        #endregion

        #region Excel
        /// <summary>
        /// Exports only when the browse grid has visible rows, with a wait cursor during the
        /// export; a non-blank return from ExportDataGrid is shown to the user.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                sRepHdr = "Relationship Master For Financial Year : " + CurrentCompany.FinancialYear;
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "RelationshipMaster", "RelationshipMaster", sRepHdr, CurrentCompany.Telnofen, "FIBSACCT", "Cyan", AppResources.XLVersion);

                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export to Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
        }
        #endregion

        #region RowDoubleClick
        /// <summary>
        /// Clicking a row with a non-blank OOWNCODE switches to the first tab, binds the grid's
        /// focused row and moves the pager to that row's NROWNUMBER.
        /// </summary>
        private void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (lo_BrwsGrid.GridControl.ItemsSource != null && !string.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "OOWNCODE"))))
            {
                TabControl.SelectedIndex = 0;
                foreach (GridColumn childControl in lo_BrwsGrid.GridControl.Columns)
                {
                    lo_BrwsGrid.GridControl.ClearColumnFilter(childControl.FieldName.ToString());
                }
                Temp = (Model.GetRelationshipMaster)lo_BrwsGrid.GridControl.GetFocusedRow();
                LayoutRoot.DataContext = Temp;
                CurrentRecordNumber = Convert.ToInt16(Temp.NROWNUMBER);
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
            }
            // Column filters are cleared again whether or not a row was taken.
            foreach (GridColumn childControl in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(childControl.FieldName.ToString());
            }
            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }
        #endregion

        #region Browse TeamLeader Name Procedure
        /// <summary>
        /// Asks the service about the entered code in TBLTEAMMANAGER; the reply goes to
        /// mClient_GetClientScripnNameCompleted.
        /// </summary>
        private void ctxtTeamLeaderCode_LostFocus(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripnNameCompleted += new EventHandler<FenraTo.MasterProxy.GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
            mClient.GetClientScripnNameAsync("TBLTEAMMANAGER", ctxtTeamLeaderCode.Text, null);
        }

        private void ctxtTeamLeaderCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // While inserting, the search starts with an empty code; in other states the current
            // code is kept.
            ctxtTeamLeaderCode.Text = (CurrCRUDState.ToString() == "Inserted") ? string.Empty : ctxtTeamLeaderCode.Text;
            mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.Title = "Account Search";
            TeamLeaderGridColumnGenerator();
            mClientSearch.ShowDialog();
        }

        void mClientSearch_Closed(object sender, EventArgs e)
        {
            // Removing and then adding SearchDone leaves one subscription whether or not one was
            // attached, and the radio handler is dropped until the next search starts.
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
        }

        /// <summary>
        /// On completion the selected row's OOWNCODE becomes the team leader code, and the window
        /// is hidden rather than closed so the instance is reused.
        /// </summary>
        private void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                Model.GetClientScripCompany selectedRecord = mClientSearch.TableView.DataControl.SelectedItem as Model.GetClientScripCompany;
                if (selectedRecord != null)
                {
                    ctxtTeamLeaderCode.Text = selectedRecord.OOWNCODE;
                }
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Hide();
            }
        }

        /// <summary>
        /// Turns the radio caption into a filter: "All" sends "|TBLTEAMMANAGER", "0-9" matches
        /// names whose first character is outside ASCII 65 to 90 ('A' to 'Z'), and any other
        /// caption becomes a LIKE prefix, so "M" sends "And tblTeammanager.Cteammanagername like
        /// 'M%' ".
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            this.mClient = ServiceFactory.CreateMasterClient();
            this.mClientSearch.RadioButtonChecked += new EventHandler(this.mClientSearch_RadioButtonChecked);
            this.TeamLeaderGridColumnGenerator();
            this.tcSubString = string.Empty;
            this.lcFilter = string.Empty;
            if (((ContentControl)sender).Content != null)
            {
                this.lcFilter = ((ContentControl)sender).Content.ToString();
            }
            else
            {
                this.lcFilter = "All";
            }
            // "Confirm" starts no request; "Refresh" is handled below.
            if (this.lcFilter != "Refresh" && this.lcFilter != "Confirm")
            {
                if (this.lcFilter == "All")
                {
                    this.tcSubString = "|TBLTEAMMANAGER";
                }
                else if (this.lcFilter == "0-9")
                {
                    this.tcSubString = "And (ascii(substr(tblTeammanager.Cteammanagername, 1,1)) < 65 or ascii(substr(tblTeammanager.Cteammanagername, 1,1)) > 90)";
                }
                else
                {
                    // Single quotes in the caption are doubled so they stay inside the SQL string
                    // literal.
                    this.tcSubString = "And tblTeammanager.Cteammanagername like '" + this.lcFilter.Replace("'", "''") + "%' ";
                }
                this.mClient.getClientScripCompanyCompleted += new EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(this.mClient_getClientScripCompanyCompleted);
                this.mClient.getClientScripCompanyAsync(this.tcSubString, "", "Button");
                this.mClientSearch.GridControl.ShowLoadingPanel = true;
            }
            // For "Refresh", tcSubString is still empty from the reset above, so the request goes
            // with an empty filter.
            if (this.lcFilter == "Refresh")
            {
                if (this.lcFilter == "All")
                {
                    this.tcSubString = "";
                }
                this.mClient.getClientScripCompanyCompleted += new EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(this.mClient_getClientScripCompanyCompleted);
                this.mClient.getClientScripCompanyAsync(this.tcSubString, "", "Button");
                this.mClientSearch.GridControl.ShowLoadingPanel = true;
            }
        }
        #endregion

        #endregion

        #region Events
        #region Button Click
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            btnClick();
        }

        /// <summary>
        /// Editing needs a loaded code; an open lookup popup is closed first, and the fields unlock
        /// while the code stays locked because EditFunc set "Updated" beforehand.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                MessageHelper.Show("No Record To Edit .", "Edit Record");
            }
            else
            {
                if (lkpCode.IsPopupOpen)
                {
                    lkpCode.ClosePopup();
                }
                IsReadOnlyControls(false);
                this.Dispatcher.BeginInvoke(() =>
                {
                    txtName.Focus();
                });
            }
        }

        /// <summary>
        /// A delete sends only firm, year and code, with CurrCRUDState ("Deleted") as both the
        /// service argument and user state.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                MessageHelper.Show("Relationship Master Does Not Contain Any Records For Deletion.", "Delete Record");
            }
            else
            {
                this.IsLoading = true;
                vIntroducerParam = new Model.GetRelationshipMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    OOWNCODE = txtCode.Text
                };
                mClient = ServiceFactory.CreateMasterClient();
                mClient.SetRelationshipMasterCompleted += new EventHandler<FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs>(mClient_SetRelationshipMasterCompleted);
                mClient.SetRelationshipMasterAsync(vIntroducerParam, CurrCRUDState, CurrCRUDState);
            }
        }
        #endregion

        #region Pager
        /// <summary>
        /// "GetRecord" takes the default branch of the completion handler, so row 0 of the reply is
        /// bound without touching the pager total, lookup or grid.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "", "GetRecord");
        }
        #endregion

        #region Button Click
        /// <summary>
        /// Loads all records in Search mode; ItemsSource is cleared at once so the old list is not
        /// shown until the reply refills it.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            FillData(null, true, "", "Search");
            lkpCode.ItemsSource = null;
            this.Dispatcher.BeginInvoke(() =>
            {
                lkpCode.Focus();
            });
        }

        /// <summary>
        /// Each browse uses a new SearchBox with its own double-click handler; the loading panel
        /// shows until the "Browse" reply fills the grid.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            lo_BrwsGrid = new SearchBox();
            lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            GenerateBrowseWindow();
            lo_BrwsGrid.Open();
            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            FillData(null, true, "", "Browse");
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillData(null, false, "", "Normal");
        }

        /// <summary>
        /// Blank text fields go out as a single space and blank numbers as 0; pin code and salary
        /// are parsed as Int32 and the share fields as double, so non-numeric text makes Convert
        /// throw.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            vIntroducerParam = new Model.GetRelationshipMaster
            {
                CFIRMNUMBER = CurrentCompany.Firmnumber,
                CFINANCIALYEAR = CurrentCompany.FinancialYear,
                OOWNCODE = txtCode.Text,
                FIBSACCT = txtName.Text,
                CRELATIONSHIPADDRESS1 = string.IsNullOrWhiteSpace(txtAdd1.Text.Trim()) ? " " : txtAdd1.Text,
                CRELATIONSHIPADDRESS2 = string.IsNullOrWhiteSpace(txtAdd2.Text.Trim()) ? " " : txtAdd2.Text,
                CRELATIONSHIPADDRESS3 = string.IsNullOrWhiteSpace(txtAdd3.Text.Trim()) ? " " : txtAdd3.Text,
                CRELATIONSHIPCITY = string.IsNullOrWhiteSpace(txtCity.Text.Trim()) ? " " : txtCity.Text,
                NRELATIONSHIPPINCODE = string.IsNullOrWhiteSpace(txtPinCode.Text.Trim()) ? 0 : Convert.ToInt32(txtPinCode.Text),
                CRELATIONSHIPSTATE = string.IsNullOrWhiteSpace(txtState.Text.Trim()) ? " " : txtState.Text,
                CRELATIONSHIPCOUNTRY = string.IsNullOrWhiteSpace(txtCountry.Text.Trim()) ? " " : txtCountry.Text,
                CTELEPHONE1 = string.IsNullOrWhiteSpace(txtTelephone.Text.Trim()) ? " " : txtTelephone.Text,
                NFSHAREPERCENT = string.IsNullOrWhiteSpace(ntxtFirstYear.Text.Trim()) ? 0 : Convert.ToDouble(ntxtFirstYear.Text),
                NSSHAREPERCENT = string.IsNullOrWhiteSpace(ntxtSecondYear.Text.Trim()) ? 0 : Convert.ToDouble(ntxtSecondYear.Text),
                CMOBILENO = (string.IsNullOrWhiteSpace(txtMobileNo.Text.Trim()) ? " " : txtMobileNo.Text),
                CTEAMMANAGERCODE = string.IsNullOrWhiteSpace(ctxtTeamLeaderCode.Text.Trim()) ? " " : ctxtTeamLeaderCode.Text,
                insalary = string.IsNullOrWhiteSpace(ctxtSal.Text.Trim()) ? 0 : Convert.ToInt32(ctxtSal.Text),
                icdateofjoining = Convert.ToDateTime(dtjoin.EditValue).Date,
                icdateofresignation = Convert.ToDateTime(dtres.EditValue).Date,
                Cincentivetype = (string.IsNullOrWhiteSpace(cbcIncentivetype.Text.Trim()) ? " " : cbcIncentivetype.Text),
                USERACTION = CurrCRUDState.Substring(0, 1)
            };
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.SetRelationshipMasterCompleted += new EventHandler<FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs>(mClient_SetRelationshipMasterCompleted);
            // The user state "Save" differs from the CurrCRUDState argument; the completion
            // handler branches on the field, not the user state.
            mClient.SetRelationshipMasterAsync(vIntroducerParam, CurrCRUDState, "Save");
        }

        /// <summary>
        /// When the browse columns were never set up, the grid is built and filled in "Excel" mode
        /// so the completion handler exports; otherwise the Excel action is logged first and the
        /// export runs in _ProxyAddon_OptionHistoryCompleted from the grid as already loaded.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            if (MaxRecordNumber <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
                return;
            }
            if (lo_BrwsGrid.ColumnWidth == null)
            {
                GenerateBrowseWindow();
                lo_BrwsGrid.Open();
                FillData(null, true, "", "Excel");
            }
            else
            {
                _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
                _ProxyAddon.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                _ProxyAddon.OptionHistoryAsync("Masters", "General Master II - Relationship Master - Excel Click", 1821, null);
            }
        }
        #endregion

        /// <summary>
        /// A chosen lookup item is bound to the form and its row number shown in the pager box; the
        /// code text box then replaces the lookup whether or not anything was chosen.
        /// </summary>
        private void lkpCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
            {
                LayoutRoot.DataContext = (lkpCode.SelectedItem as Model.GetRelationshipMaster);
                myPager.TxtTop.Text = Convert.ToString(((Model.GetRelationshipMaster)lkpCode.SelectedItemValue).NROWNUMBER);
            }
            txtCode.Visibility = Visibility.Visible;
            lkpCode.Visibility = Visibility.Hidden;
            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }
        #endregion

        #region ServiceEvent
        /// <summary>
        /// Detaches itself, then exports the current browse grid with the same header and settings
        /// as GenerateExcelFile.
        /// </summary>
        private void _ProxyAddon_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
            sRepHdr = "Relationship Master For Financial Year : " + CurrentCompany.FinancialYear;
            this.Cursor = Cursors.Wait;
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "RelationshipMaster", "RelationshipMaster", sRepHdr, CurrentCompany.Telnofen, "FIBSACCT", "Cyan", AppResources.XLVersion);

            if (!string.IsNullOrWhiteSpace(lcStr))
            {
                MessageHelper.Show(lcStr, "Export Done", "");
            }
            this.Cursor = Cursors.Arrow;
        }

        /// <summary>
        /// Detaches itself, ends the loading state and passes the returned role buttons with crud
        /// to Helper.RoleButton.
        /// </summary>
        private void _ProxyAddon_CommonRolesDetailsCompleted(object sender, FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs e)
        {
            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            IsLoading = false;
            Helper.RoleButton(crud, e.RoleButton);
        }

        /// <summary>
        /// The handler is detached from the client now in mClient; the service's result text is
        /// shown with the state as caption.
        /// </summary>
        private void mClient_SetRelationshipMasterCompleted(object sender, FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs e)
        {
            AppControls.ErrorWindow.Result Result;
            IsLoading = false;
            mClient.SetRelationshipMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs>(mClient_SetRelationshipMasterCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    Result = MessageHelper.Show(e.Result, CurrCRUDState);

                    if (Result == AppControls.ErrorWindow.Result.Yes && CurrCRUDState == "Inserted")
                    {
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtCode.Focus();
                        });
                    }
                    // After an insert the transaction is cancelled and btnClick prepares the next
                    // blank record; after an update the transaction is committed and fields
                    // relock; after a delete the form clears and the first record reloads with a
                    // fresh pager total.
                    if (CurrCRUDState == "Inserted")
                    {
                        crud.CancelTransaction();
                        btnClick();
                    }
                    else if (CurrCRUDState == "Updated")
                    {
                        crud.CommitTransaction();
                        IsReadOnlyControls(true);
                    }
                    else if (CurrCRUDState == "Deleted")
                    {
                        ClearControls();
                        CurrentRecordNumber = 0;
                        FillData(null, false, "", "Normal", true);
                    }
                }
                else
                {
                    crud.CommitTransaction();
                    FillData(null, false, "", "Normal", true);
                }
            }
        }

        /// <summary>
        /// The reply list is decoded into lo_IntroducerList; a non-empty list binds one row and
        /// then does the work for its user state, an empty one shows a message.
        /// </summary>
        private void mClient_GetRelationshipMasterCompleted(object sender, FenraTo.MasterProxy.GetRelationshipMasterCompletedEventArgs e)
        {
            int vIndex;
            IsLoading = false;
            mClient.GetRelationshipMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetRelationshipMasterCompletedEventArgs>(mClient_GetRelationshipMasterCompleted);
            lo_IntroducerList = null;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out lo_IntroducerList))
                {
                    if (lo_IntroducerList.Count > 0)
                    {
                        // Search and Browse start at CurrentRecordNumber minus one, so record 5
                        // selects index 4 and 0 stays at index 0; every other state binds index 0.
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                            vIndex = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                        else
                            vIndex = 0;

                        LayoutRoot.DataContext = lo_IntroducerList[vIndex];
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtCode.Focus();
                        });
                        // Only "Normal" sets MaxRecordNumber and the pager length, so paging and
                        // "GetRecord" loads keep the total from the last full load.
                        if (e.UserState.Equals("Normal"))
                        {
                            MaxRecordNumber = e.vCount;
                            myPager.InitializePager(MaxRecordNumber);
                        }
                        else if (e.UserState.Equals("Search"))
                        {
                            lkpCode.IsReadOnly = false;
                            lkpCode.ItemsSource = lo_IntroducerList;
                            lkpCode.SelectedIndex = vIndex;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                lkpCode.Focus();
                            });
                        }
                        else if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                            lo_BrwsGrid.GridControl.ItemsSource = lo_IntroducerList;
                            lo_BrwsGrid.GridControl.View.FocusedRowHandle = vIndex;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                lo_BrwsGrid.GridControl.Focus();
                            });
                            // The "Excel" state exports straight from the filled grid; "Browse"
                            // adds the grid as a tab titled with TitleHint followed by "-Browse
                            // Window".
                            if (e.UserState.Equals("Excel"))
                                GenerateExcelFile();
                            else
                                AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                        // On an empty reply the lookup is swapped back for the text box and an
                        // open browse window is hidden.
                        txtCode.Visibility = Visibility.Visible;
                        lkpCode.Visibility = Visibility.Hidden;
                        if (e.UserState.Equals("Browse"))
                            lo_BrwsGrid.Hide();
                    }
                }
            }
        }

        /// <summary>
        /// Decodes the reply's first container item into a list of Model.GetClientScripName when
        /// ErrorHandle and Execute both return true.
        /// </summary>
        private void mClient_GetClientScripnNameCompleted(object sender, FenraTo.MasterProxy.GetClientScripnNameCompletedEventArgs e)
        {
            mContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
            {
                List<Model.GetClientScripName> lo_Client = DeCompressor.Execute<List<Model.GetClientScripName>>(mContainer[0].ListItem);
            }
        }

        /// <summary>
        /// For "Button" replies the search grid columns are rebuilt; a single row with a blank
        /// OOWNCODE counts as no data, as does an empty list, which also clears the grid.
        /// </summary>
        void mClient_getClientScripCompanyCompleted(object sender, FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    ListOffset = DeCompressor.Execute<List<Model.GetClientScripCompany>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        TeamLeaderGridColumnGenerator();
                        if (ListOffset.Count > 0)
                        {
                            if (ListOffset.Count == 1 && string.IsNullOrWhiteSpace(ListOffset[0].OOWNCODE))
                                MessageHelper.Show("No data found", "Data");
                            else
                                mClientSearch.ItemsSource = ListOffset;
                        }
                        else
                        {
                            mClientSearch.ItemsSource = null;
                            MessageHelper.Show("No data found", "Data");
                        }
                        // The radio handler is detached once the reply is handled and reattached
                        // when the team leader button is clicked again.
                        mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region IBaseControl
        public string GetTitle()
        {
            return "Relationship Master";
        }

        /// <summary>
        /// Control that receives focus when the screen is shown.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtCode;
            }
        }

        /// <summary>
        /// Aborts both service clients, detaches every handler this class attached or that the
        /// controls raise to it, and drops the references; lo_BrwsGrid is non-null here because
        /// CrudCall created it.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.SetRelationshipMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SetRelationshipMasterCompletedEventArgs>(mClient_SetRelationshipMasterCompleted);
                mClient.GetRelationshipMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetRelationshipMasterCompletedEventArgs>(mClient_GetRelationshipMasterCompleted);
                mClient.GetClientScripnNameCompleted -= new EventHandler<FenraTo.MasterProxy.GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.getClientScripCompanyCompleted -= new EventHandler<FenraTo.MasterProxy.getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient = null;
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                _ProxyAddon = null;
            }
            ctxtTeamLeaderCode.LostFocus -= new RoutedEventHandler(ctxtTeamLeaderCode_LostFocus);
            ctxtTeamLeaderCode.DefaultButtonClick -= new RoutedEventHandler(ctxtTeamLeaderCode_DefaultButtonClick);
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpCode.PopupClosed -= new ClosePopupEventHandler(lkpCode_PopupClosed);
            lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            lo_BrwsGrid = null;
            if (mClientSearch != null)
            {
                mClientSearch.Closed -= new EventHandler(mClientSearch_Closed);
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                mClientSearch = null;
            }
            CurrCRUDState = null;
            sRepHdr = null;
            lcStr = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            tcSubString = null;
            lcFilter = null;
            lstShortcutInfo = null;
            Temp = null;
            vIntroducerParam = null;
            mContainer = null;
            ListOffset = null;
            lo_IntroducerList = null;
            mSearchBox = null;
        }
        #endregion

    }
}
