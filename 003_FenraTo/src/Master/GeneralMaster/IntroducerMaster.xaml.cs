/*
 * Runs the introducer master screen: a toolbar edits introducer records (code, name, three address
 * lines, city, pin code, state, country) that are loaded from and saved to the master service
 * asynchronously. Each toolbar delegate records the current operation in CurrCRUDState and then
 * calls a button handler. FillData starts a get request tagged with a user state ("Normal",
 * "GetRecord", "Search", "Browse" or "Excel"), and mClient_GetIntroducerMasterCompleted branches
 * on that tag to fill the form, pager, lookup or browse grid. Save and delete send a model built
 * from the text boxes. Role rights fetched from the addon service enable or disable the toolbar
 * buttons, and Dispose aborts the clients and releases handlers and controls.
 */
using System;
using System.Collections.Generic;
using System.Windows.Input;
using AppControls;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Interaction logic for IntroducerMaster.xaml
    /// </summary>
    public partial class IntroducerMaster : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region DECLARATION

        /// <summary>
        /// This Is For User Action Such AS ADD,EDT,SAVE,DELETE AND CANCEL
        /// </summary>
        #region Variable Declaration
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count from the last "Normal" load; it sizes the pager, and btnExcel_Click
        /// treats zero or less as nothing to export.
        /// </summary>
        private int MaxRecordNumber = 0;

        private string lcFirmumber = string.Empty;
        private string lcFinancialYear = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the toolbar delegates before the click
        /// handlers run. It is passed to the service, its first letter becomes USERACTION on save,
        /// it keeps the code read-only during edit, and it picks the follow-up after a save
        /// completes.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        private string lo_MsgStr = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcStr = string.Empty;

        /// <summary>
        /// Replaced by a new client on every get, save and delete call; the completed handlers
        /// unsubscribe through this field.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Used for the role lookup at start-up and for the option-history call made before an
        /// Excel export of an already built grid.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient _ProxyAddon = null;
        #endregion
        #region Coomon Controls Button For Search,Print & Excel
        /// <summary>
        /// Browse popup grid; btnBrws_Click creates a new one each time. btnExcel_Click checks its
        /// ColumnWidth to decide whether columns still need to be set up.
        /// </summary>
        AppControls.SearchBox lo_BrwsGrid = null;
        private List<AppControls.tbllds> lstShortcutInfo = new List<AppControls.tbllds>();
        /// <summary>
        /// Row taken from the browse grid on double click; it becomes the form's DataContext.
        /// </summary>
        private Model.FullIntroducerMaster Temp = null;
        /// <summary>
        /// Request model for save and delete, rebuilt from the text boxes on each call.
        /// </summary>
        private Model.FullIntroducerMaster vIntroducerParam = new Model.FullIntroducerMaster();
        /// <summary>
        /// List decoded from the last get response; it is bound to the form, the lookup or the
        /// browse grid depending on the request's user state.
        /// </summary>
        private List<Model.FullIntroducerMaster> lo_IntroducerList = null;
        #endregion

        #endregion




        #region Constructor

        /// <summary>
        /// InitializeComponent must run before CrudCall, because CrudCall wires the crud toolbar
        /// and its first FillData touches the named controls.
        /// </summary>
        public IntroducerMaster()
        {
            base.AllowMultipleInstance = false;

            // Required to initialize variables
            InitializeComponent();

            // Created here so that btnExcel_Click can read ColumnWidth even before any browse
            // window has been opened.
            lo_BrwsGrid = new AppControls.SearchBox();
            CrudCall();
            RolesFlipInitalized();


        }

        #endregion

        #region  CRUD PROCEADURES

        /// <summary>
        /// This method is for Crud Call.
        /// </summary>
        private void CrudCall()
        {

            #region Calling Add,Edit,Delete,Save,Excel,Find Button
            _CurrCRUDControl = crud; //to Enable/Disable Tab Page Safety...
            // Each delegate returns true after its handler runs. The state is set before the click
            // so that the later Save knows whether it is completing an insert or an update.
            crud.AddFunc = delegate ()
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = delegate ()
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = delegate ()
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };

            // Save leaves CurrCRUDState unchanged, so it reuses the state set by the preceding Add
            // or Edit.
            crud.SaveFunc = delegate ()
            {
                btnSave_Click(null, null);
                return true;
            };

            crud.ExcelFunc = delegate ()
            {
                btnExcel_Click(null, null);
                return true;
            };

            crud.SearchFunc = delegate ()
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = delegate ()
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = delegate ()
            {
                InfoClick();
                return true;
            };
            // Cancel drops unsaved input, then reloads in "Normal" mode, which shows the first
            // returned record and resets the pager from the new count.
            crud.CancelFunc = delegate ()
            {
                ClearControls();
                FillData(null, false, "", "Normal", true);
                return true;
            };

            #endregion




            // Initial load: no record number and a "Normal" state, so the completed handler shows
            // the first returned row and sets up the pager.
            IsLoading = true;
            FillData(null, false, "", "Normal", true);



        }



        /// <summary>
        /// This Method Enables and Disables Forms Fields
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            // Passing true locks the fields and enables the pager for navigation. Passing false
            // unlocks them for editing and disables the pager, so paging cannot replace the record
            // while it is being edited.
            txtCode.IsReadOnly = cStatus;
            txtName.IsReadOnly = cStatus;
            txtAdd1.IsReadOnly = cStatus;
            txtAdd2.IsReadOnly = cStatus;
            txtAdd3.IsReadOnly = cStatus;
            txtCity.IsReadOnly = cStatus;
            txtPinCode.IsReadOnly = cStatus;
            txtState.IsReadOnly = cStatus;
            this.txtCountry.IsReadOnly = cStatus;

            myPager.IsEnabled = cStatus;

            // In edit mode the code stays read-only and drops out of the tab order, so the code
            // sent with the update matches the loaded record.
            if (CurrCRUDState == "Updated")
            {
                this.txtCode.IsReadOnly = true;
                txtCode.IsTabStop = false;
            }
            else
            {
                txtCode.IsTabStop = true;
            }
        }


        public void ClearControls()
        {
            // Resetting the lookup selection stops a stale search result from being rebound later.
            lkpCode.SelectedIndex = -1;

            txtCode.Text = string.Empty;
            txtName.Text = string.Empty;
            txtAdd1.Text = string.Empty;
            txtAdd2.Text = string.Empty;
            txtAdd3.Text = string.Empty;
            txtCity.Text = string.Empty;
            txtPinCode.Text = string.Empty;
            txtState.Text = string.Empty;
            // Country is filled with the company's country rather than left blank, so a new record
            // starts with it.
            txtCountry.Text = CurrentCompany.Countryname;

        }

        /// <summary>
        /// Returns true only when no message was collected. Errors accumulate in lo_MsgStr so every
        /// problem appears in one box. For example, an 11-character code with an empty name yields
        /// two lines. The method also rewrites empty optional fields, so it changes the text boxes
        /// as a side effect.
        /// </summary>
        public bool ValidateControls()
        {
            bool Cancel = false;
            lo_MsgStr = string.Empty;

            Cancel = true;
            #region Code Validation
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                // This is the first check, so the message is assigned rather than appended.
                lo_MsgStr = "Introducer Code cannot be Left Empty..." + Environment.NewLine;
            }
            else if (txtCode.Text.Length > 10)
            {
                lo_MsgStr = lo_MsgStr + "Introducer Code cannot be more than 10 Charater..." + Environment.NewLine;
            }
            #endregion

            #region Name Validation
            // Only null or empty is rejected here, so a name made only of spaces passes.
            if (txtName.Text == null || txtName.Text == "")
            {
                lo_MsgStr = lo_MsgStr + "Introducer Name cannot be Left Empty..." + Environment.NewLine;
            }
            #endregion

            #region Address Validation
            // Empty optional fields are set to a single space before saving. The pin code's space
            // is later trimmed in btnSave_Click and stored as 0.
            if (txtAdd1.Text == null || txtAdd1.Text == "")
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
                txtPinCode.Text = " ";
            }
            #endregion

            #region State

            if (txtState.Text == null || txtState.Text == "")
            {
                txtState.Text = " ";
            }
            #endregion

            #region Country
            if (txtCountry.Text == null || txtCountry.Text == "")
            {
                txtCountry.Text = " ";
            }
            #endregion

            // All collected messages are shown together, and false tells btnSave_Click to cancel
            // the toolbar transaction.
            if (lo_MsgStr != "")
            {
                AppControls.MessageHelper.Show(lo_MsgStr);
                Cancel = false;
            }
            else { Cancel = true; }
            return Cancel;
        }

        /// <summary>
        /// cUserState is sent as a service argument and also passed as the async user-state token,
        /// so the completed handler can read it back from e.UserState and choose how to present the
        /// result. Search mode swaps the code box for the lookup until the popup closes.
        /// </summary>
        public void FillData(int? cRecordNumber, bool cAllRecords, string cFamilyCode, string cUserState, bool IsLoadCountry = false)
        {
            #region Enable Search Look Up
            if (cUserState == "Search")
            {
                txtCode.Visibility = System.Windows.Visibility.Collapsed;
                lkpCode.Visibility = System.Windows.Visibility.Visible;
            }
            else
            {
                txtCode.Visibility = System.Windows.Visibility.Visible;
                lkpCode.Visibility = System.Windows.Visibility.Collapsed;
            }
            #endregion

            IsLoading = true;
            // Fields are locked on every load, so a fetched record is shown read-only until Add or
            // Edit unlocks it.
            IsReadOnlyControls(true, "MyControl");

            mClient = ServiceFactory.CreateMasterClient();

            // The handler goes on the newly created client and is removed again in
            // mClient_GetIntroducerMasterCompleted.
            mClient.GetIntroducerMasterCompleted += new EventHandler<FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs>(mClient_GetIntroducerMasterCompleted);

            mClient.GetIntroducerMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);

        }

        /// <summary>
        /// Builds the shortcut list, then asks the addon service for rights on the three role keys.
        /// _ProxyAddon_CommonRolesDetailsCompleted applies the answer to the toolbar buttons.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            _ProxyAddon.CommonRolesDetailsAsync("INTRODUCERMASTERADD", "INTRODUCERMASTEREDIT", "INTRODUCERMASTERDELETE");
        }

        /// <summary>
        /// Only Add, Edit and Delete carry a role key in STr4, matching the keys sent in
        /// RolesFlipInitalized; the other shortcuts have none.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "INTRODUCERMASTERADD" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "INTRODUCERMASTEREDIT" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "INTRODUCERMASTERDELETE" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }

        private void InfoClick()
        {
            // Setting this flag displays the shortcut grid filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Does the same as btnAdd_Click: it clears the form, unlocks it and defers focus to the
        /// code box.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false);

            // BeginInvoke defers the focus until pending UI work, such as the read-only change,
            // has been processed.
            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });

        }
        #endregion

        #region Generate Browse Window and Excel

        /// <summary>
        /// The six setter calls are positional and must stay aligned column by column. For example,
        /// the seventh entry of each gives "Pincode", width 100, field NPINCODE, visible, no
        /// summary and type NF. The last column, NROWNUMBER, is hidden.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            lo_BrwsGrid.SearchTitle = "Introducer Master Browser";
            lo_BrwsGrid.GridView.ShowGroupPanel = false;

            this.lo_BrwsGrid.SetFieldHeader("Introducer Code", "Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Sr.No.");
            this.lo_BrwsGrid.SetColumnWidth("120", "300", "300", "300", "300", "200", "100", "150", "150", "70");
            this.lo_BrwsGrid.SetFieldName("CCODE", "CNAME", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "NPINCODE", "CSTATE", "CCOUNTRY", "NROWNUMBER");
            this.lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N");
            this.lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
            this.lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "NF", "C", "C", "NF");
        }


        /// <summary>
        /// Exports the rows currently visible in the browse grid. ExportDataGrid returns a message
        /// string, which is shown only when it is not blank, and the wait cursor is restored
        /// afterwards.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (lo_BrwsGrid.GridControl.VisibleRowCount > 0)
            {
                this.Cursor = Cursors.Wait;
                sRepHdr = "Introducer Master For Financial Year : " + CurrentCompany.FinancialYear;
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl,"IntroducerMaster", "IntroducerMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    AppControls.MessageHelper.Show(lcStr, "Export to Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                AppControls.MessageHelper.Show("No records found for Export to Excel");
            }
        }
        #endregion

        #region LookUp Code For Search and _BrwsGrid For Browse

        /// <summary>
        /// This method is called when a row of the browse grid is double clicked.
        /// </summary>
        void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (lo_BrwsGrid.GridControl.ItemsSource != null)
            {
                // A row is loaded only when its CCODE cell is not blank.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(this.lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE"))))
                {
                    // The form tab is selected so the chosen record is visible.
                    TabControl.SelectedIndex = 0;
                    foreach (var col in lo_BrwsGrid.GridControl.Columns)
                    {
                        lo_BrwsGrid.GridControl.ClearColumnFilter(col.FieldName.ToString());
                    }

                    // The focused row is cast to the model and bound directly, so no service call
                    // is made.
                    Temp = (Model.FullIntroducerMaster)lo_BrwsGrid.GridControl.GetFocusedRow();
                    LayoutRoot.DataContext = Temp;
                    // The pager's current record and its text box are synced to the row's
                    // NROWNUMBER so that paging continues from this record.
                    CurrentRecordNumber = Convert.ToInt16(Temp.NROWNUMBER);
                    myPager._CurrRec = CurrentRecordNumber.Value;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                }
            }
            // Column filters are cleared again here whether or not a row was loaded.
            foreach (var col in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(col.FieldName.ToString());
            }

            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        #endregion

        #region Button Events

        /// <summary>
        /// Called through the toolbar's AddFunc after CurrCRUDState is set to "Inserted". It also
        /// restarts a blank entry after each successful insert.
        /// </summary>
        public void btnAdd_Click(object sender, AppControls.BasicButtonArgs e)
        {
            ClearControls();
            IsReadOnlyControls(false);
            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });
        }

        /// <summary>
        /// Edit needs a loaded record, which is judged by a non-blank code.
        /// </summary>
        private void btnEdit_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                AppControls.MessageHelper.Show("No Record To Edit .", "Edit Record");
                return;
            }
            else
            {
                if (lkpCode.IsPopupOpen)
                {
                    // This is added to remove the LookUp Edit popup grid as it remains open while another page has been opened
                    lkpCode.ClosePopup();
                }

                // Because CurrCRUDState is "Updated", IsReadOnlyControls unlocks every field
                // except the code, so focus goes to the name instead.
                IsReadOnlyControls(false);
                this.Dispatcher.BeginInvoke(() =>
                {
                    txtName.Focus();
                });
            }
        }

        /// <summary>
        /// Delete needs a loaded code. Only firm number, financial year and code are sent to
        /// identify the record.
        /// </summary>
        private void btnDelete_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                AppControls.MessageHelper.Show("Introducer Master Does Not Contain Any Records For Deletion.", "Delete Record");
                return;
            }
            else
            {
                IsLoading = true;
                vIntroducerParam = new Model.FullIntroducerMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    CCODE = txtCode.Text,

                };

                mClient = ServiceFactory.CreateMasterClient();

                IsLoading = true;
                // On success the result text is shown, the form is cleared, the record number is
                // reset to 0 and a "Normal" reload refreshes the record and the count.
                mClient.SetIntroducerMasterCompleted += (src, s) =>
                {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(s.Error))
                    {
                        AppControls.MessageHelper.Show(s.Result, CurrCRUDState);
                        ClearControls();
                        CurrentRecordNumber = 0;
                        FillData(null, false, "", "Normal", true);

                    }
                };

                // "Delete" in the third argument selects the delete path in the same service call
                // that saving uses with "Save".
                mClient.SetIntroducerMasterAsync(vIntroducerParam, CurrCRUDState, "Delete");
            }
        }

        /// <summary>
        /// The pager's new value is sent as the record number with state "GetRecord". The completed
        /// handler then shows item 0 of the returned list, so paging to 5 shows the first row of
        /// that response.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "", "GetRecord", false);
        }

        /// <summary>
        /// Requests all records in "Search" mode. The lookup is emptied until the response rebinds
        /// it with the full list.
        /// </summary>
        private void btnFind_Click(object sender, AppControls.BasicButtonArgs e)
        {
            FillData(null, true, "", "Search", false);
            lkpCode.ItemsSource = null;
            this.Dispatcher.BeginInvoke(() =>
            {
                lkpCode.Focus();
            });
        }

        /// <summary>
        /// A fresh browse grid is built and opened with its loading panel shown. The "Browse"
        /// response later fills it and adds it as a tab.
        /// </summary>
        private void btnBrws_Click(object sender, AppControls.BasicButtonArgs e)
        {
            lo_BrwsGrid = new AppControls.SearchBox();
            lo_BrwsGrid.GridDoubleClickHandler += new AppControls.SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);

            GenerateBrowseWindow();

            //Custom control to grid which pop up the brwose window for needed control
            lo_BrwsGrid.Open();
            lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            FillData(null, true, "", "Browse", false);


        }

        /// <summary>
        /// Reloads in "Normal" mode, which refreshes the current count and the pager.
        /// </summary>
        private void btnRfrsh_Click(object sender, AppControls.BasicButtonArgs e)
        {
            FillData(null, false, "", "Normal", false);
        }

        /// <summary>
        /// Validation runs first; if it fails the toolbar transaction is cancelled and nothing is
        /// sent.
        /// </summary>
        private void btnSave_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (ValidateControls() == true)
            {
                // Pin code parsing: "400001" gives 400001, while " " trims to empty and "400 001"
                // fails to parse, so both give 0.
                int lnPinCode;
                vIntroducerParam = new Model.FullIntroducerMaster
                {
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CFINANCIALYEAR = CurrentCompany.FinancialYear,
                    CCODE = txtCode.Text,
                    CNAME = txtName.Text,
                    CADDRESS1 = txtAdd1.Text,
                    CADDRESS2 = txtAdd2.Text,
                    CADDRESS3 = txtAdd3.Text,
                    CCITY = txtCity.Text,
                    NPINCODE = int.TryParse((txtPinCode.Text ?? string.Empty).Trim(), out lnPinCode) ? lnPinCode : 0,
                    CCOUNTRY = txtCountry.Text,
                    CSTATE = txtState.Text,
                    USERACTION = CurrCRUDState.Substring(0, 1)

                };

                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();

                mClient.SetIntroducerMasterCompleted += new EventHandler<FenraTo.MasterProxy.SetIntroducerMasterCompletedEventArgs>(mClient_SetIntroducerMasterCompleted);
                mClient.SetIntroducerMasterAsync(vIntroducerParam, CurrCRUDState, "Save");

            }
            else crud.CancelTransaction();
        }

        /// <summary>
        /// MaxRecordNumber comes from the last "Normal" load. If the browse grid has no columns
        /// yet, it is set up, opened and loaded with state "Excel", and the get handler then
        /// exports. Otherwise an option-history call is made first and the completion handler
        /// exports the existing grid.
        /// </summary>
        private void btnExcel_Click(object sender, AppControls.BasicButtonArgs e)
        {
            if (MaxRecordNumber <= 0)
            {
                AppControls.MessageHelper.Show("No records found for Export to Excel");
            }
            else
            {
                sRepHdr = "Introducer Master For Financial Year : " + CurrentCompany.FinancialYear;
                if (lo_BrwsGrid.ColumnWidth == null)
                {
                    GenerateBrowseWindow();
                    lo_BrwsGrid.Open();
                    FillData(null, true, "", "Excel", false);
                }
                else
                {
                    _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
                    _ProxyAddon.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
                    _ProxyAddon.OptionHistoryAsync("Master", "General Master II - Introducer Master - Excel Click", 1539);
                }
            }
        }
        #endregion

        #region Event Process Hadel

        /// <summary>
        /// Binds the chosen lookup item to the form and shows its row number in the pager box. The
        /// code box is restored whether or not an item was picked.
        /// </summary>
        private void lkpCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
            {
                Model.FullIntroducerMaster SelectItem = lkpCode.SelectedItem as Model.FullIntroducerMaster;
                LayoutRoot.DataContext = SelectItem;
                this.myPager.TxtTop.Text = SelectItem.NROWNUMBER.ToString();
            }
            this.txtCode.Visibility = System.Windows.Visibility.Visible;
            this.lkpCode.Visibility = System.Windows.Visibility.Collapsed;

            this.Dispatcher.BeginInvoke(() =>
            {
                txtCode.Focus();
            });

        }

        /// <summary>
        /// Unsubscribes first so a later Excel click does not export twice, then exports the
        /// current browse grid contents.
        /// </summary>
        private void _ProxyAddon_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);
            sRepHdr = "Introducer Master For Financial Year : " + CurrentCompany.FinancialYear;
            this.Cursor = Cursors.Wait;

            string lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "IntroducerMaster", "IntroducerMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
            if (!string.IsNullOrWhiteSpace(lcStr))
            {
                AppControls.MessageHelper.Show(lcStr, "Export Done", "");

            }
            this.Cursor = Cursors.Arrow;
        }

        #endregion

        #region SERVICE

        /// <summary>
        /// Applies the role answer to the toolbar buttons through Helper.RoleButton.
        /// </summary>
        private void _ProxyAddon_CommonRolesDetailsCompleted(object sender, FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            Helper.RoleButton(this.crud, e.RoleButton);
        }


        /// <summary>
        /// This Method is close the loading and 
        /// Assign Maximum Row Number to Max Record Number 
        /// </summary>
        /// <param name="sender"> mClient sender of the event Action</param>
        /// <param name="e"> After complition of the proxy call</param>
        private void mClient_GetIntroducerMasterCompleted(object sender, FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs e)
        {
            // Nothing is shown unless both DeCompressor calls return true. Search and Browse pick
            // the row from CurrentRecordNumber: 0 gives index 0 and 3 gives index 2. Every other
            // state uses index 0.
            IsLoading = false;

            mClient.GetIntroducerMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs>(mClient_GetIntroducerMasterCompleted);
            lo_IntroducerList = null;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out lo_IntroducerList))
                {
                    if (lo_IntroducerList.Count > 0)
                    {
                        int RecIndex;

                        // The non-short-circuit operator evaluates both comparisons, and the
                        // result is the same as with || here.
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                            RecIndex = CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1;
                        else
                            RecIndex = 0;

                        LayoutRoot.DataContext = lo_IntroducerList[RecIndex];
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtCode.Focus();
                        });

                        #region Normal Mode Details
                        // Only "Normal" loads update the total count and reinitialise the pager.
                        if (e.UserState.Equals("Normal"))
                        {
                            MaxRecordNumber = e.vCount;
                            myPager.InitializePager(MaxRecordNumber);
                        }
                        #endregion


                        #region Search User Controls
                        // Search binds the full list to the lookup and preselects RecIndex, so the
                        // popup opens on the current record.
                        if (e.UserState.Equals("Search"))
                        {
                            lkpCode.IsReadOnly = false;
                            lkpCode.ItemsSource = lo_IntroducerList;
                            lkpCode.SelectedIndex = RecIndex;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                lkpCode.Focus();
                            });
                        }
                        #endregion

                        #region Browse User Controls
                        // Browse and Excel both fill the popup grid; Excel then exports it, while
                        // Browse adds the grid as a new tab.
                        if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
                            lo_BrwsGrid.GridControl.ItemsSource = lo_IntroducerList;
                            lo_BrwsGrid.GridControl.View.FocusedRowHandle = RecIndex;
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                lo_BrwsGrid.GridControl.Focus();
                            });

                            if (e.UserState.Equals("Excel"))
                            {
                                GenerateExcelFile();
                            }
                            else
                                AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                        }
                        #endregion
                    }
                    else
                    {
                        // For an empty result, the code box is restored, the toolbar transaction
                        // is committed and, for Browse, the opened popup is hidden.
                        AppControls.MessageHelper.Show("No data found for selected criteria");
                        txtCode.Visibility = System.Windows.Visibility.Visible;
                        lkpCode.Visibility = System.Windows.Visibility.Collapsed;
                        crud.CommitTransaction();
                        if (e.UserState.Equals("Browse")) lo_BrwsGrid.Hide();
                    }
                }
            }
        }




        /// <summary>
        /// This method is used to Close the loading and Run the methodwhich is based OnFillData
        /// </summary>
        /// <param name="sender">mClient sender of the event action</param>
        /// <param name="e">After complition of the proxy call it will be done</param>
        private void mClient_SetIntroducerMasterCompleted(object sender, FenraTo.MasterProxy.SetIntroducerMasterCompletedEventArgs e)
        {
            // On success, the message title follows CurrCRUDState. After an insert the transaction
            // is cancelled and btnAdd_Click starts a new blank entry; after an update it is
            // committed and the form is locked again. When the error check fails, the transaction
            // is committed and a "Normal" reload shows the first record.
            IsLoading = false;

            mClient.SetIntroducerMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SetIntroducerMasterCompletedEventArgs>(mClient_SetIntroducerMasterCompleted);


            if (DeCompressor.ErrorHandle(e.Error))
            {
                AppControls.ErrorWindow.Result _Result = AppControls.MessageHelper.Show(e.Result, CurrCRUDState == "Updated" ? "Update" : "Insert");

                if (_Result == AppControls.ErrorWindow.Result.OkFocus && CurrCRUDState == "Inserted")
                {
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        txtCode.Focus();
                    });
                }
                if (CurrCRUDState == "Inserted")
                {

                    crud.CancelTransaction();
                    btnAdd_Click(null, null);

                }
                else if (CurrCRUDState == "Updated")
                {
                    crud.CommitTransaction();
                    IsReadOnlyControls(true);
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
        /// Title of the screen.
        /// </summary>
        public string GetTitle()
        {
            return "Introducer Master";
        }
        /// <summary>
        /// The code box receives initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return this.txtCode; } }
        /// <summary>
        /// Aborts both service clients and removes their handlers, then detaches pager, lookup and
        /// browse-grid handlers and nulls fields and named controls. The form cannot be used after
        /// this call.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();

                mClient.GetIntroducerMasterCompleted -= new EventHandler<FenraTo.MasterProxy.GetIntroducerMasterCompletedEventArgs>(mClient_GetIntroducerMasterCompleted);
                mClient.SetIntroducerMasterCompleted -= new EventHandler<FenraTo.MasterProxy.SetIntroducerMasterCompletedEventArgs>(mClient_SetIntroducerMasterCompleted);
                mClient.SetIntroducerMasterCompleted -= (src, s) => { };

                mClient = null;
            }

            if (_ProxyAddon != null)
            {

                _ProxyAddon.Abort();
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ProxyAddon_OptionHistoryCompleted);

                _ProxyAddon = null;
            }

            // Detaching these control events needs myPager, lkpCode and lo_BrwsGrid still set, so
            // this must run before the fields are nulled below.
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            this.lkpCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lkpCode_PopupClosed);
            lo_BrwsGrid.GridDoubleClickHandler -= new AppControls.SearchBox.GridRowSelected(lo_BrwsGrid_GridDoubleClickHandler);
            #region Variable Declaration

            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            lo_MsgStr = null;
            sRepHdr = null;
            lcStr = null;
            lstShortcutInfo = null;
            #endregion
            #region Coomon Controls Button For Search,Print & Excel
            lo_BrwsGrid = null;
            Temp = null;
            vIntroducerParam = null;
            lo_IntroducerList = null;
            #endregion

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
