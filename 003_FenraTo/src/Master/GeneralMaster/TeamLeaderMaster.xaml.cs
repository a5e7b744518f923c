/*
 * Maintains team leader master records (code, name, three address lines, city, pincode, state,
 * country) for the current firm and financial year through a WPF screen backed by asynchronous
 * master service calls. The shared crud toolbar calls the add, edit, delete, save, search, browse,
 * Excel, info and cancel handlers, and each of these goes through FillData or a save or delete
 * request. The string passed as FillData's user state comes back on the completion event and
 * decides whether the result feeds the form and pager, the lookup box, the browse grid or an Excel
 * export. CurrCRUDState, set by the toolbar before each add, edit or delete, later controls the
 * save payload, the read-only rules and the post-save flow.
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
using System.Windows.Shapes;

using AppControls;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.DataPager;

using Microsoft.Win32;
using FenraTo.CustomControl;


namespace FenraTo.Master.GeneralMaster
{
    public partial class TeamLeaderMaster : BaseControl, IBaseControl
    {
        #region Variable Declaration
        /// <summary>
        /// One-based position of the record on screen. Search and Browse loads use it to pick which
        /// row of the full list to show, and it is kept in step with the pager.
        /// </summary>
        Nullable<Int32> CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last "Normal" load, taken from the service's vCount. It
        /// sizes the pager, and btnExcel_Click refuses to export while it is zero.
        /// </summary>
        Int32 MaxRecordNumber = 0;
        String lcFirmumber = String.Empty;
        String lcFinancialYear = String.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the toolbar delegates. Save reads its
        /// first letter as USERACTION, so Add or Edit must have set it first.
        /// </summary>
        String CurrCRUDState = String.Empty;
        String sRepHdr = String.Empty;

        String lcStr = String.Empty;
        String lo_MsgStr = String.Empty;

        /// <summary>
        /// Replaced by a new client on each FillData or delete call. The completion handlers detach
        /// from whichever client this field holds, and Dispose aborts it.
        /// </summary>
        MasterServiceClient mClient = null;
        AddonServiceClient _ProxyAddon = null;
        /// <summary>
        /// Browse and Excel popup grid. Its columns are configured by GenerateBrowseWindow, and
        /// rows picked in it are bound to the form.
        /// </summary>
        SearchBox lo_BrwsGrid = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();

        /// <summary>
        /// Record taken from the browse grid's selected row on double-click and bound as the form's
        /// DataContext.
        /// </summary>
        Model.FullTeamLederMaster Temp = null;
        /// <summary>
        /// Payload of the last save or delete request. Save sends every field, while delete sends
        /// only firm, year and code.
        /// </summary>
        Model.FullTeamLederMaster vTeamLeaderParam = new Model.FullTeamLederMaster();

        /// <summary>
        /// Rows decoded from the last GetTeamLeaderMaster response. It is cleared before each
        /// decode, so it never holds the rows of an earlier call after an error.
        /// </summary>
        List<Model.FullTeamLederMaster> lo_TeamLeaderList = null;

        #endregion

        #region Constructor
        public TeamLeaderMaster()
        {
            // Only one instance of this screen may be open. CrudCall starts the first record load
            // and RolesFlipInitalized starts the permission request, so both service calls are in
            // flight when the constructor returns.
            AllowMultipleInstance = false;
            InitializeComponent();
            lo_BrwsGrid = new SearchBox();
            CrudCall();
            RolesFlipInitalized();
        }
        #endregion

        #region User Defined Methods

        /// <summary>
        /// Binds each toolbar action to its handler and then loads the first page. Add, Edit and
        /// Delete set CurrCRUDState before running their handler, because the save, read-only and
        /// completion logic all read it. Save leaves the state unchanged, so a save counts as an
        /// insert or an update depending on whether Add or Edit was pressed last.
        /// </summary>
        void CrudCall()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = new Func<Boolean>(() =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            });

            crud.EditFunc = new Func<Boolean>(() =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            });

            crud.DeleteFunc = new Func<Boolean>(() =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            });

            crud.SaveFunc = new Func<Boolean>(() =>
            {
                btnSave_Click(null, null);
                return true;
            });

            crud.ExcelFunc = new Func<Boolean>(() =>
            {
                btnExcel_Click(null, null);
                return true;
            });

            crud.SearchFunc = new Func<Boolean>(() =>
            {
                btnFind_Click(null, null);
                return true;
            });

            crud.BrowseFunc = new Func<bool>(() =>
            {
                btnBrws_Click(null, null);
                return true;
            });

            crud.InfoFunc = new Func<bool>(() =>
            {
                InfoClick();
                return true;
            });

            // Cancel drops any edits by clearing the fields and reloading the first record in
            // "Normal" mode, which also resets the pager and locks the fields again.
            crud.CancelFunc = new Func<Boolean>(() =>
            {
                ClearControls();
                FillData(null, false, "", "Normal",true);
                return true;
            });
            IsLoading = true;
            FillData(null, false, "", "Normal",true);
        }

        /// <summary>
        /// Requests records asynchronously and returns at once;
        /// mClient_GetTeamLeaderMasterCompleted handles the reply. cUserState is passed both as a
        /// service argument and as the async user-state token, and the completion handler switches
        /// on that token. "Search" shows the lookup box in place of the code text box, and every
        /// other mode shows the text box.
        /// </summary>
        public void FillData(Nullable<Int32> cRecordNumber, Boolean cAllRecords, String cFamilyCode, String cUserState, Boolean IsLoadCountry = false)
        {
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
            // The fields are locked while a load is pending, so the displayed record cannot be
            // edited until Add or Edit unlocks them.
            IsReadOnlyControls(true, "MyControl");
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTeamLeaderMasterCompleted += new EventHandler<GetTeamLeaderMasterCompletedEventArgs>(mClient_GetTeamLeaderMasterCompleted);
            // Each call creates a new client and attaches the completion handler to it. The
            // handler detaches itself from the field, so each client gets one notification.
            mClient.GetTeamLeaderMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);
        }

        /// <summary>
        /// Fields and pager move in opposite directions: the pager can be used only while the
        /// fields are read-only, so the user cannot page away during an add or edit. In the
        /// "Updated" state the code stays locked and out of the tab order even when cStatus is
        /// false, because it identifies the record being changed.
        /// </summary>
        public void IsReadOnlyControls(Boolean cStatus, String vControlName = "MyControl")
        {
            txtCode.IsReadOnly = cStatus;
            txtName.IsReadOnly = cStatus;
            txtAdd1.IsReadOnly = cStatus;
            txtAdd2.IsReadOnly = cStatus;
            txtAdd3.IsReadOnly = cStatus;
            txtCity.IsReadOnly = cStatus;

            txtPinCode.IsReadOnly = cStatus;
            txtState.IsReadOnly = cStatus;
            txtCountry.IsReadOnly = cStatus;
            myPager.IsEnabled = cStatus;
            if (CurrCRUDState == "Updated")
            {
                txtCode.IsReadOnly = true;
                txtCode.IsTabStop = false;
            }
            else
                txtCode.IsTabStop = true;
        }

        /// <summary>
        /// Empties every entry field and the lookup selection, but fills country with the company's
        /// country as the default for a new record.
        /// </summary>
        public void ClearControls()
        {
            lkpCode.SelectedIndex = -1;
            txtCode.Text = String.Empty;
            txtName.Text = String.Empty;
            txtAdd1.Text = String.Empty;
            txtAdd2.Text = String.Empty;
            txtAdd3.Text = String.Empty;
            txtCity.Text = String.Empty;
            txtPinCode.Text = String.Empty;
            txtState.Text = String.Empty;
            txtCountry.Text = CurrentCompany.Countryname;
        }

        /// <summary>
        /// Returns false after showing all collected messages when the code is empty or over 10
        /// characters, when the name is empty, or when the pincode is not a number. Empty optional fields are filled with a single
        /// space, and the pincode with "0", so btnSave_Click can convert and send them. Those fills
        /// happen even when validation fails.
        /// </summary>
        public Boolean ValidateControls()
        {
            Boolean lsReturn = false;
            lo_MsgStr = String.Empty;
            lsReturn = true;
            // Each failing check appends its message to lo_MsgStr, and all of them are shown
            // together at the end. For example, an 11-character code with an empty name gives two
            // lines in one message box.
            if (String.IsNullOrWhiteSpace(txtCode.Text))
            {
                lo_MsgStr = "Team Leader Code cannot be Left Empty..." + Environment.NewLine;
            }
            else if (txtCode.Text.Length > 10)
            {
                lo_MsgStr = lo_MsgStr + "Team Leader Code cannot be more than 10 Charater..." + Environment.NewLine;
            }

            if(txtName.Text == null  || txtName.Text == "") 
            {
                lo_MsgStr = lo_MsgStr + "Team Leader Name cannot be Left Empty..." + Environment.NewLine;
            }

            if(txtAdd1.Text == null  || txtAdd1.Text == "") 
            {
                txtAdd1.Text = " ";
            }
            if (txtAdd2.Text == null || txtAdd2.Text == "")
            {
                txtAdd2.Text = " ";
            }
            if (txtAdd3.Text == null || txtAdd3.Text == "")
            {
                txtAdd3.Text = " ";
            }
            if (txtCity.Text == null || txtCity.Text == "")
            {
                txtCity.Text = " ";
            }
            if (txtPinCode.Text == null || txtPinCode.Text == "")
            {
                // btnSave_Click runs Convert.ToInt32 on this text, so it must not be empty.
                // Non-numeric text is reported below instead.
                txtPinCode.Text = "0";
            }
            Int32 lnPinCode;
            // "0" from the fill above passes this check, while text such as "12a" fails TryParse
            // and adds the numeric message.
            if (!Int32.TryParse(txtPinCode.Text, out lnPinCode))
            {
                lo_MsgStr = lo_MsgStr + "Pincode must be numeric..." + Environment.NewLine;
            }

            if(txtState.Text == null  || txtState.Text == "") 
            {
                txtState.Text = " ";
            }
            if(txtCountry.Text == null  || txtCountry.Text == "") 
            {
                txtCountry.Text = " " ;
            }

            // Any collected message makes validation fail. The blank-field fills above have
            // already been written back to the text boxes.
            if (lo_MsgStr != "")
            {
                MessageHelper.Show(lo_MsgStr);
                lsReturn = false;
            }
            else
            {
                lsReturn = true;
            }
            return lsReturn;
        }
        /// <summary>
        /// Builds the shortcut help grid and asks the addon service which of the add, edit and
        /// delete role keys the user holds. The reply arrives in
        /// _ProxyAddon_CommonRolesDetailsCompleted, which sets the crud buttons. IsLoading stays
        /// true until then.
        /// </summary>
        void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            _ProxyAddon.CommonRolesDetailsAsync("TEAMLEADERADD", "TEAMLEADEREDIT", "TEAMLEADERDELETE");
        }

        /// <summary>
        /// Rebuilds the list each call. Only the Add, Edit and Delete rows carry STr4, and these
        /// values match the role keys sent in RolesFlipInitalized.
        /// </summary>
        void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TEAMLEADERADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TEAMLEADEREDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TEAMLEADERDELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Puts the form into entry mode the same way btnAdd_Click does: empty fields, unlocked
        /// controls and focus on the code.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false, "MyControl");
            // Focus is queued through the dispatcher so that it runs after the pending layout and
            // read-only changes have been applied.
            txtCode.Dispatcher.BeginInvoke(new Action(() =>
            {
                txtCode.Focus();
            }));
        }

        /// <summary>
        /// The six arrays are parallel: position i in each describes the same grid column. All have
        /// nine entries, and a column is added by extending every array. The field names match the
        /// model properties that the browse grid binds to.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            lo_BrwsGrid.SearchTitle = "Browse Team Leader Master";
            lo_BrwsGrid.GridView.ShowGroupPanel = false;

            //Assign Column Header Name
            lo_BrwsGrid.SetFieldHeader(new string[] { "Team Leader Code", "Team Leader Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country" });

            //Assign Column Width
            lo_BrwsGrid.SetColumnWidth(new string[] { "120", "300", "300", "300", "300", "200", "100", "150", "150" });

            //Assign Response Column Data
            lo_BrwsGrid.SetFieldName(new string[] { "CCODE", "CNAME", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "NPINCODE", "CSTATE", "CCOUNTRY" });

            //Assign Column Visible Status
            lo_BrwsGrid.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });

            //Assign Column Summary
            lo_BrwsGrid.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N" });

            //Assign Column DataType
            lo_BrwsGrid.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "C", "C" });
        }

        /// <summary>
        /// Exports whatever rows the browse grid currently shows, titled with the company's
        /// financial year. It is reached from the completion handler after an "Excel" load has
        /// filled the grid. A non-empty string returned by the exporter is shown to the user.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                Cursor = Cursors.Wait;
                sRepHdr = "Team Leader Master For Financial Year : " + CurrentCompany.FinancialYear;

                lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "TeamLeaderMaster", "TeamLeaderMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
                if (!String.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export to Excel", MsgBoxBtnType.Ok);
                }

                Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// Runs when a browse-grid row is double-clicked. The row is used only when its CCODE is
        /// not blank. It then becomes the form's DataContext, and its NROWNUMBER moves the pager so
        /// paging continues from that record. Column filters are cleared in every case, so the grid
        /// reopens unfiltered.
        /// </summary>
        void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (lo_BrwsGrid.GridControl.ItemsSource != null)
            {
                if (!string.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE"))))
                {
                    TabControl.SelectedIndex = 0;
                    foreach (GridColumn dc in lo_BrwsGrid.GridControl.Columns)
                    {
                        lo_BrwsGrid.GridControl.ClearColumnFilter(dc.FieldName.ToString());
                    }

                    // The bound record comes from the grid's SelectedItem. SelectedRecordNo is
                    // used only for the blank-code check above.
                    Temp = (Model.FullTeamLederMaster)lo_BrwsGrid.GridControl.SelectedItem;
                    LayoutRoot.DataContext = Temp;
                    CurrentRecordNumber = Convert.ToInt16(Temp.NROWNUMBER);
                    myPager._CurrRec = CurrentRecordNumber.Value;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                }
            }
            foreach (GridColumn dc in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(dc.FieldName.ToString());
            }

            lkpCode.Dispatcher.BeginInvoke(new Action(() =>
            {
                txtCode.Focus();
            }));
        }

        /// <summary>
        /// Add needs no service call: the fields are cleared and unlocked, and the new record
        /// reaches the server only through btnSave_Click.
        /// </summary>
        public void btnAdd_Click(Object sender, BasicButtonArgs e)
        {
            ClearControls();
            IsReadOnlyControls(false, "MyControl");
            txtCode.Dispatcher.BeginInvoke(new Action(() =>
            {
                txtCode.Focus();
            }));
        }

        /// <summary>
        /// A loaded record is needed, shown by a non-blank code. The toolbar has already set
        /// "Updated", so IsReadOnlyControls keeps the code locked and focus goes to the name
        /// instead.
        /// </summary>
        void btnEdit_Click(Object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Ok);
            }
            else
            {
                // An open search lookup is closed first, because its PopupClosed handler rebinds
                // the form and switches the code box back.
                if (lkpCode.IsPopupOpen)
                {
                    lkpCode.ClosePopup();
                }
                IsReadOnlyControls(false, "MyControl");
                txtName.Dispatcher.BeginInvoke(new Action(() =>
                {
                    txtName.Focus();
                }));
            }
        }

        /// <summary>
        /// Sends only firm, year and code, so the server identifies the row to delete by these
        /// three values. The completion lambda clears the form, resets CurrentRecordNumber to 0,
        /// reloads the first page, cancels the toolbar transaction and leaves the screen in add
        /// mode.
        /// </summary>
        void btnDelete_Click(Object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                MessageHelper.Show("Team Leader Does Not Contain Any Records For Deletion.", "Delete Record", MsgBoxBtnType.Ok);
            }
            else
            {
                IsLoading = true;
                vTeamLeaderParam = new Model.FullTeamLederMaster()
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    CCODE = txtCode.Text,
                };
                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                mClient.SetTeamLeaderMasterCompleted += new EventHandler<SetTeamLeaderMasterCompletedEventArgs>((src, s) =>
                {
                    IsLoading = false;
                    // ErrorHandle returns false when the call failed. In that case nothing is
                    // reloaded, and IsLoading has already been cleared above.
                    if (!DeCompressor.ErrorHandle(s.Error)) return;

                    MessageHelper.Show(s.Result, CurrCRUDState);
                    ClearControls();
                    CurrentRecordNumber = 0;
                    FillData(null, false, "", "Normal",true);
                    crud.CancelTransaction();
                    btnAdd_Click(null, null);
                });

                mClient.SetTeamLeaderMasterAsync(vTeamLeaderParam, CurrCRUDState, "Delete");
            }
        }

        /// <summary>
        /// Each page change fetches one record with the "GetRecord" state, and the completion
        /// handler shows row 0 of that reply. The pager is not re-initialized for this state.
        /// </summary>
        void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "", "GetRecord");
        }

        /// <summary>
        /// Loads all records in "Search" mode, which puts the lookup box in place of the code text
        /// box. The lookup stays empty until the completion handler fills it.
        /// </summary>
        void btnFind_Click(Object sender, BasicButtonArgs e)
        {
            FillData(null, true, "", "Search",false);
            lkpCode.ItemsSource = null;
            lkpCode.Dispatcher.BeginInvoke(new Action(() =>
            {
                lkpCode.Focus();
            }));
        }

        /// <summary>
        /// The handler is removed before it is added so that repeated browse clicks leave a single
        /// subscription and one double-click runs it once.
        /// </summary>
        void btnBrws_Click(Object sender, BasicButtonArgs e)
        {
            if (lo_BrwsGrid == null) lo_BrwsGrid = new SearchBox();
            lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            lo_BrwsGrid.GridDoubleClickHandler += new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);            
            GenerateBrowseWindow();
            lo_BrwsGrid.Open(true);
            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            // The grid opens at once with a loading panel. Its rows arrive when the "Browse" load
            // completes, which also adds the grid as a tab.
            FillData(null, true, "", "Browse",false);
        }

        void btnRfrsh_Click(Object sender, BasicButtonArgs e)
        {
            // Reloads the first record and the record count in "Normal" mode without changing the
            // toolbar state.
            FillData(null, false, "", "Normal",false);
        }

        void btnSave_Click(Object sender, BasicButtonArgs e)
        {
            // A failed validation cancels the toolbar transaction, so the form stays editable with
            // the user's values.
            if (ValidateControls())
            {
                vTeamLeaderParam = new Model.FullTeamLederMaster()
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    CCODE = txtCode.Text,
                    CNAME = txtName.Text,
                    CADDRESS1 = txtAdd1.Text,
                    CADDRESS2 = txtAdd2.Text,
                    CADDRESS3 = txtAdd3.Text,
                    CCITY = txtCity.Text,
                    NPINCODE = Convert.ToInt32(txtPinCode.Text),
                    CCOUNTRY = txtCountry.Text,
                    CSTATE = txtState.Text,
                    USERACTION = CurrCRUDState.Substring(0, 1),
                };
                MasterServiceClient mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                mClient.SetTeamLeaderMasterCompleted += new EventHandler<SetTeamLeaderMasterCompletedEventArgs>(mClient_SetTeamLeaderMasterCompleted);
                mClient.SetTeamLeaderMasterAsync(vTeamLeaderParam, CurrCRUDState, "Save");
            }
            else
                crud.CancelTransaction();
        }

        /// <summary>
        /// Checks MaxRecordNumber from the last "Normal" load first. A browse grid without column
        /// widths has never been set up, so it is configured, opened and filled with an "Excel"
        /// load that exports on completion. Otherwise the grid already has rows, and the export
        /// runs once the option-history call completes.
        /// </summary>
        void btnExcel_Click(Object sender, BasicButtonArgs e)
        {
            if (MaxRecordNumber <= 0)
            {
                MessageHelper.Show("No records found for Export to Excel");
                return;
            }
            string lo_ExportDocument = "Team Leader Master For Financial Year : " + CurrentCompany.FinancialYear;
            if (lo_BrwsGrid.ColumnWidth == null)
            {
                GenerateBrowseWindow();
                lo_BrwsGrid.Open(true);
                FillData(null, true, "", "Excel",false);
            }
            else
            {
                _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
                _ProxyAddon.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                _ProxyAddon.OptionHistoryAsync("Masters", "General Master II - Team Leader Master - Browse Click", 1538);
            }
        }
        
       
        /// <summary>
        /// When the search lookup closes with a selection, that record is bound and the pager
        /// display shows its row number. The code text box comes back in either case.
        /// </summary>
        void lkpCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
            {
                Model.FullTeamLederMaster Temp = lkpCode.SelectedItem as Model.FullTeamLederMaster;
                LayoutRoot.DataContext = Temp;
                myPager.TxtTop.Text = Temp.NROWNUMBER.ToString();
            }
            txtCode.Visibility = Visibility.Visible;
            lkpCode.Visibility = Visibility.Hidden;
            txtCode.Dispatcher.BeginInvoke(new Action(() =>
            {
                txtCode.Focus();
            }));
        }
        
        /// <summary>
        /// Detaches itself first so that a later Excel click does not run the export twice, then
        /// exports the rows already in the browse grid.
        /// </summary>
        void _ProxyAddon_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
            sRepHdr = "Team Leader Master For Financial Year : " + CurrentCompany.FinancialYear;
            this.Cursor = Cursors.Wait;
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "TeamLeaderMaster", "TeamLeaderMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
            if (!String.IsNullOrWhiteSpace(lcStr))
            {
                MessageHelper.Show(lcStr, "Export Done", "");
            }
            this.Cursor = Cursors.Arrow;
        }

        #endregion
        #region RolesFlip
        /// <summary>
        /// Detaches itself, then passes the returned role flags to Helper.RoleButton, which sets
        /// which crud buttons the user can use.
        /// </summary>
        void _ProxyAddon_CommonRolesDetailsCompleted(object sender, CommonRolesDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            FenraTo.Helper.RoleButton(crud, e.RoleButton);
        }
        #endregion
        #region Completed Events

        /// <summary>
        /// Central handler for every FillData load. The user-state token picks the target: "Normal"
        /// binds row 0 and sizes the pager, "GetRecord" binds row 0, "Search" fills the lookup,
        /// "Browse" fills and shows the grid, and "Excel" fills the grid and exports it. An empty
        /// result shows a message, restores the code box, commits the toolbar transaction and hides
        /// a browse grid.
        /// </summary>
        void mClient_GetTeamLeaderMasterCompleted(Object sender, GetTeamLeaderMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetTeamLeaderMasterCompleted -= new EventHandler<GetTeamLeaderMasterCompletedEventArgs>(mClient_GetTeamLeaderMasterCompleted);
            
            lo_TeamLeaderList = null;
            if (!DeCompressor.ErrorHandle(e.Error)) return;
            // Execute decodes the compressed result into the list. A false return leaves the
            // screen as it is without a message.
            if (DeCompressor.Execute(e.Result, out lo_TeamLeaderList))
            {
                if (lo_TeamLeaderList.Count > 0)
                {
                    Int32 RecordNumber = 0;
                    // Search and Browse return the full list, so the current record is found by
                    // position. For example, CurrentRecordNumber 5 selects index 4. Other states
                    // show the first row returned.
                    if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        RecordNumber = CurrentRecordNumber == 0 ? 0 : CurrentRecordNumber.Value - 1;
                    else
                        RecordNumber = 0;

                    LayoutRoot.DataContext = lo_TeamLeaderList[RecordNumber];

                    txtCode.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        txtCode.Focus();
                    }));

                    if (e.UserState.Equals("Normal"))
                    {
                        // vCount is the server's total record count, used only from "Normal" loads
                        // to size the pager.
                        MaxRecordNumber = e.vCount;
                        myPager.InitializePager(MaxRecordNumber);
                    }

                    if (e.UserState.Equals("Search"))
                    {
                        lkpCode.IsReadOnly = false;
                        lkpCode.ItemsSource = lo_TeamLeaderList;
                        lkpCode.SelectedIndex = RecordNumber;
                        lkpCode.Dispatcher.BeginInvoke(new Action(() =>
                        {
                            lkpCode.Focus();
                        }));
                    }

                    if (e.UserState.Equals("Browse") || e.UserState.Equals("Excel"))
                    {
                        lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                        lo_BrwsGrid.GridControl.ItemsSource = lo_TeamLeaderList;
                        lo_BrwsGrid.GridControl.View.FocusedRowHandle = RecordNumber;
                        lo_BrwsGrid.GridControl.Dispatcher.BeginInvoke(new Action(() =>
                        {
                            lo_BrwsGrid.GridControl.Focus();
                        }));

                        if (e.UserState.Equals("Excel"))
                        {
                            GenerateExcelFile();
                        }
                        else
                            AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                    }
                }
                else
                {
                    MessageHelper.Show("No data found for selected criteria");
                    txtCode.Visibility = Visibility.Visible;
                    lkpCode.Visibility = Visibility.Hidden;
                    crud.CommitTransaction();
                    if (e.UserState.Equals("Browse")) lo_BrwsGrid.Hide();
                }
            }
        }

        /// <summary>
        /// Handles the save reply. ErrorHandle returning true means the call itself succeeded, and
        /// the server's message is shown titled "Insert" or "Update". After an insert the form is
        /// cleared for the next entry. After an update the transaction is committed and the fields
        /// are locked again. A failed call commits the transaction and reloads the first record.
        /// </summary>
        void mClient_SetTeamLeaderMasterCompleted(Object sender, SetTeamLeaderMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SetTeamLeaderMasterCompleted -= new EventHandler<SetTeamLeaderMasterCompletedEventArgs>(mClient_SetTeamLeaderMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result res = MessageHelper.Show(e.Result, CurrCRUDState == "Updated" ? "Update" : "Insert");
                if (res == ErrorWindow.Result.Yes && CurrCRUDState == "Inserted")
                {
                    txtCode.Dispatcher.BeginInvoke(new Action(() =>
                    {
                        txtCode.Focus();
                    }));
                }
                if (CurrCRUDState == "Inserted")
                {
                    crud.CancelTransaction();
                    btnAdd_Click(null, null);
                }
                else if (CurrCRUDState == "Updated")
                {
                    crud.CommitTransaction();
                    IsReadOnlyControls(true, "MyControl");
                }
            }
            else
            {
                crud.CommitTransaction();
                FillData(null, false, "", "Normal", true);
            }
        }
        #endregion


        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public String GetTitle()
        {
            return "Team Leader Master";
        }

        /// <summary>
        /// The code box is the control that gets focus when the screen is activated.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return txtCode;
            }
        }

        /// <summary>
        /// Aborts any pending service calls and detaches every handler before the references are
        /// released. It nulls the named controls and crud, so any handler or method that touches
        /// them afterwards would throw.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetTeamLeaderMasterCompleted -= new EventHandler<GetTeamLeaderMasterCompletedEventArgs>(mClient_GetTeamLeaderMasterCompleted);
                mClient.SetTeamLeaderMasterCompleted -= new EventHandler<SetTeamLeaderMasterCompletedEventArgs>(mClient_SetTeamLeaderMasterCompleted);
                mClient.SetTeamLeaderMasterCompleted -= new EventHandler<SetTeamLeaderMasterCompletedEventArgs>((src, s) => { });
                mClient = null;
            }
            if (_ProxyAddon != null)
            {
                _ProxyAddon.Abort();
                _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon = null;
            }
            myPager.PagerIndexChanged -=new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpCode_PopupClosed);
            lo_BrwsGrid.GridDoubleClickHandler -= new SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);

            lstShortcutInfo = null;
            Temp = null;
            vTeamLeaderParam = null;
            lo_TeamLeaderList = null;

            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            sRepHdr = null;

            lcStr = null;
            lo_MsgStr = null;

            lo_BrwsGrid = null;

            LayoutRoot = null;
            crud = null;
            myPager = null;
            txtCode = null;
            lkpCode = null;
            txtName = null;
            txtAdd1 = null;
            txtAdd2 = null;
            txtAdd3 = null;
            txtCity = null;

            txtPinCode = null;
            txtState = null;
            txtCountry = null;
        }
    }
}
