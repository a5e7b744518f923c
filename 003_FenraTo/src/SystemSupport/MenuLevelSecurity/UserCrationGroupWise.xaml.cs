/*
 * Code-behind for a WPF screen that maintains application users. One asynchronous system-support
 * call loads users, groups, branches and firms, and the screen shows one user at a time, chosen
 * through a pager or a browse grid. The btnUser CRUD control drives Add, Edit, Delete, Save,
 * Cancel, Browse and Excel through delegates, and Add, Edit and Delete first set CurrCRUDState.
 * Save validates the fields and then sends the record with the first letter of that state. Its
 * completion handler reloads everything through FillViewData and commits the transaction. Add and
 * Edit depend on the lists that the load fills, so the initial load must complete before they can
 * work.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using TalteTra;
using System.Text.RegularExpressions;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.Editors;
using DevExpress.Utils;
using System.Text;
using System.Management;
using System.Net.NetworkInformation;
using System.Diagnostics;
using System.ServiceModel;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using Model;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class UserCrationGroupWise : BaseControl, IBaseControl
    {
        #region Global Declaration====================================================================================================
        /// <summary>
        /// Replaced by a new client on every load, save or delete, so Dispose aborts and detaches
        /// only the most recent one.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Recreated by every callOptionHistory call, and never subscribed to a completion event.
        /// </summary>
        AddonServiceClient mOptionHis = null;

        /// <summary>
        /// Users from the first list in the load result. Pager and browse-grid selections are
        /// turned into zero-based indexes into this list.
        /// </summary>
        List<GroupUserDetailSC> _UserList = new List<GroupUserDetailSC>();
        /// <summary>
        /// Supplies the approved group IDs for cboGroup and the CPROFILE value that goes with each
        /// save or delete.
        /// </summary>
        List<GroupMasterSC> _GroupList = new List<GroupMasterSC>();
        /// <summary>
        /// Item source for cboBranch. AddFunction requires at least one branch.
        /// </summary>
        List<GetBranchMaster> _BrnachList = new List<GetBranchMaster>();
        /// <summary>
        /// Fixed option lists for the three status combos, filled once in the constructor and bound
        /// when Add or Edit runs.
        /// </summary>
        List<LockSC> _Lock = new List<LockSC>();
        List<UserIDstussSC> _userIdStatus = new List<UserIDstussSC>();
        List<LoginSC> _LoginStaus = new List<LoginSC>();
        List<GetFirmMaster> _Firm = new List<GetFirmMaster>();
        /// <summary>
        /// Reused by Excel export, and replaced with a new instance each time Browse runs.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its first letter is sent to the service
        /// as the operation code, and the whole word appears in the success message.
        /// </summary>
        string CurrCRUDState = string.Empty;

        /// <summary>
        /// Zero-based index of the displayed user in the pager handler and FetchingRecord. The load
        /// completion sets it to 1 while showing the first user.
        /// </summary>
        int ln_RecNo = 1;
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Set once Browse has opened a grid, so that later reloads rebind that grid to the fresh
        /// user list.
        /// </summary>
        bool browsClk = false;
        /// <summary>
        /// Password of the displayed record as loaded. Save compares the edited password against it
        /// to decide whether an update needs the strength check.
        /// </summary>
        string TcPass = string.Empty;
        #endregion
        /// <summary>
        /// Starts the asynchronous load before the option lists below are filled. This order is
        /// harmless because those lists are read only when Add or Edit runs later.
        /// </summary>
        public UserCrationGroupWise()
        {
            InitializeComponent();
            // Hands btnUser to the inherited _CurrCRUDControl member.
            _CurrCRUDControl = btnUser;
            FillViewData();
            //Operation Region
            CrudNavigation();
            ShortCutBind();
            // Display texts for the lock combo. FetchingRecord maps a stored "Y" to "LOCK", and
            // Save maps "LOCK" back to "Y".
            _Lock.Add(new LockSC { CUSERLOCK = "UNLOCK" });
            _Lock.Add(new LockSC { CUSERLOCK = "LOCK" });
            _userIdStatus.Add(new UserIDstussSC { CUSERIDSTATUS = "Active" });
            _userIdStatus.Add(new UserIDstussSC { CUSERIDSTATUS = "Leave" });
            _userIdStatus.Add(new UserIDstussSC { CUSERIDSTATUS = "Resigned" });
            // Login status values. AddFunction preselects index 1, which is "N".
            _LoginStaus.Add(new LoginSC { CLOGINSTATUS = "Y" });
            _LoginStaus.Add(new LoginSC { CLOGINSTATUS = "N" });

        }
        #region Methods===============================================================================================================
        #region Call BrowiseWindow Double Click
        /// <summary>
        /// Runs when a browse-grid row is double-clicked, and is refused while an add or edit is in
        /// progress.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // Switches to the first tab through the dispatcher, so the change runs after the
                // current input event finishes.
                this.Dispatcher.BeginInvoke((Action)(() => { TabControl.SelectedIndex = 0; }));
                if (SelectedRecordNo > -1)
                {
                    // Finds the record by locating the grid's selected item in _UserList rather
                    // than using SelectedRecordNo, so grid sorting does not change which user is
                    // loaded. This works because Browse binds the grid to the items of _UserList.
                    int RecordNo = _UserList.IndexOf(this.mSearchBox.GridControl.SelectedItem as GroupUserDetailSC);
                    FetchingRecord(RecordNo);
                    ln_RecNo = RecordNo;
                    myPager._CurrRec = ln_RecNo;
                    // The pager shows one-based numbers, so index 2 displays as "3".
                    this.myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion

        //To Move perticular Record No
        void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Pager pages are one-based, so page 1 maps to index 0.
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }
        //Useid status Changed
        void cboUseridStatus_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Acts only in the "Updated" state. It is attached only in Edit and detached in Add.
            if (!string.IsNullOrWhiteSpace(CurrCRUDState))
            {
                if (CurrCRUDState.Substring(0, 1) == "U")
                {
                    // Each status change clears both inactive dates. They are disabled for Active
                    // and enabled for Leave and Resigned, which Save then requires to be filled.
                    this.dtFrom.EditValue = this.dtTo.EditValue = String.Empty;
                    if (cboUseridStatus.Text == "Active") this.dtFrom.IsEnabled = this.dtTo.IsEnabled = false;
                    else if (cboUseridStatus.Text == "Leave") this.dtFrom.IsEnabled = this.dtTo.IsEnabled = true;
                    else if (cboUseridStatus.Text == "Resigned") this.dtFrom.IsEnabled = this.dtTo.IsEnabled = true;
                }
            }
        }
        /// <summary>
        /// Password strength check. It returns an empty string for a null, empty or whitespace
        /// input, or when every rule passes. Otherwise it returns the failed rules joined into one
        /// message. "abc" fails all four rules other than the @/&amp; ban, while "Passw0rd!"
        /// returns empty. Save treats any non-empty result as a weak password.
        /// </summary>
        public static string HasSpecialCharacters(string lcPassward)
        {

            if (string.IsNullOrEmpty(lcPassward) || string.IsNullOrWhiteSpace(lcPassward))
                return string.Empty;
            else
            {
                string lcMessage = string.Empty;
                if (lcPassward.Length < 8)
                    lcMessage += " Password length is less than 8";
                // Any single digit satisfies this pattern, because the optional decimal part never
                // has to match.
                if (!Regex.IsMatch(lcPassward, @"[0-9]+(\.[0-9][0-9]?)?", RegexOptions.ECMAScript))
                    lcMessage += ", should contain at least One Number";
                // The two lookaheads require at least one lowercase and at least one uppercase
                // letter anywhere in the string.
                if (!Regex.IsMatch(lcPassward, @"^(?=.*[a-z])(?=.*[A-Z]).+$", RegexOptions.ECMAScript))
                    lcMessage += ", should contain At least One lower and One upper case";
                if (lcPassward.Contains("@") || lcPassward.Contains("&"))
                    lcMessage += ", contain @ & are not allowed";
                // Requires at least one character from the bracketed class. The @/& rule above is
                // checked separately.
                if (!Regex.IsMatch(lcPassward, "[!,#,$,%,^,*,?,_,~,-,£,(,)]", RegexOptions.ECMAScript))
                    lcMessage += ", Should contain at least One Special character but '@''&' are not allowed";
                return lcMessage;
            }
        }
        #region Operations and Add,edit,delete,Save,Cancel,Browse,Excel,Shortcuts
        /// <summary>
        /// Wires the CRUD control to this screen. Save does not set CurrCRUDState, so it relies on
        /// the value left by Add or Edit. Cancel clears the state and reloads from the server,
        /// discarding any edits on screen.
        /// </summary>
        private void CrudNavigation()
        {
            btnUser.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnUser.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnUser.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };

            btnUser.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnUser.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnUser.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnUser.CancelFunc = () => { CurrCRUDState = string.Empty; FillViewData(); return true; };
            btnUser.InfoFunc = () => { InfoClick(); return true; };
            btnUser.ValidateFunc = Validate;

        }


        /// <summary>
        /// Runs MyValidationHelper over this control. On failure it shows the validation errors and
        /// returns false.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the table that InfoClick displays as the shortcut-key help. Only the Add, Edit
        /// and Delete rows set STr4.
        /// </summary>
        void ShortCutBind()
        {

            List<tbllds> Lds = new List<tbllds>();
            Lds.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "MENUUSERLEVELSECURITY" });
            Lds.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "MENUUSERLEVELSECURITY" });
            Lds.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "MENUUSERLEVELSECURITY" });

            Lds.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            Lds.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            Lds.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            Lds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(Lds, false);
        }
        #endregion
        #region Fill View Data. server call
        //Fill View Data from server
        void FillViewData()
        {
            // The firm layout item is made visible for every firm number except "UTI-000001". For
            // that firm, Save sends the current firm number instead of cboFirm.
            if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))
            {
                FirmlayoutItem.Visibility = Visibility.Visible;
            }
            // A fresh client is created for each load. Its completion handler fills the lists and
            // detaches itself.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getUserGroupRoleDetailsCompleted += new EventHandler<getUserGroupRoleDetailsCompletedEventArgs>(mClient_getUserGroupRoleDetailsCompleted);
            mClient.getUserGroupRoleDetailsAsync(null);
            // Cleared again in mClient_getUserGroupRoleDetailsCompleted.
            IsLoading = true;
        }
        #region Fecthing Record
        /// <summary>
        /// Copies the user at the given zero-based index into the controls. An index at or past
        /// Count leaves the controls unchanged, except that the status text is cleared first.
        /// </summary>
        void FetchingRecord(int nRecordNo)
        {
            cboUseridStatus.Text = string.Empty;
            if (nRecordNo < _UserList.Count)
            {
                ctxtUserID.Text = _UserList[nRecordNo].CUSERID;
                ctxtUserName.Text = _UserList[nRecordNo].CUSERNAME;

                // Stored flags are "Y"/"N"; any value other than "Y" leaves the box unchecked.
                chkRestPass.IsChecked = _UserList[nRecordNo].CPSWDEXPIRED == "Y" ? true : false;
                ctxtPassword.Text = _UserList[nRecordNo].CPASSWORD;
                // Records the loaded password so Save can detect a change on update.
                TcPass = ctxtPassword.Text;
                ctxtRepass.Text = _UserList[nRecordNo].CPASSWORD;
                ctxtDeparat.Text = _UserList[nRecordNo].CDEPARTMENT;
                cboBranch.Text = _UserList[nRecordNo].CUSERBRANCH;
                cboLock.Text = _UserList[nRecordNo].CUSERLOCK == "Y" ? "LOCK" : "UNLOCK";
                ctxtPSId.Text = _UserList[nRecordNo].CUSERBANKID;
                cboGroup.Text = _UserList[nRecordNo].CGROUPID;
                cboLoginSatus.Text = _UserList[nRecordNo].CLOGINSTATUS;
                cboUseridStatus.Text = _UserList[nRecordNo].CUSERIDSTATUS;
                // A date whose dd/MM/yyyy form is "01/01/0001" is treated as "no date" and shown
                // empty through DBNull. Any other date is shown as stored.
                this.dtFrom.EditValue = Convert.ToDateTime(_UserList[nRecordNo].DINACTIVEFROM).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList[nRecordNo].DINACTIVEFROM;
                this.dtTo.EditValue = Convert.ToDateTime(_UserList[nRecordNo].DINACTIVETO).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList[nRecordNo].DINACTIVETO;
                ctxtEmailID.Text = _UserList[nRecordNo].CUSEREMAILID;
                ctxtMobile.Text = Convert.ToString(_UserList[nRecordNo].NMOBILE);
                chkDormant.IsChecked = _UserList[nRecordNo].CDORMANT == "Y" ? true : false; ;
                this.dtDormant.EditValue = Convert.ToDateTime(_UserList[nRecordNo].DDORMANTDATE).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList[nRecordNo].DDORMANTDATE;


            }

        }
        #endregion
        /// <summary>
        /// Puts the form into view mode after a load. The dormant fields are handled separately by
        /// each caller.
        /// </summary>
        void Isreadtext()
        {
            this.ctxtUserID.IsReadOnly = this.ctxtUserName.IsReadOnly = this.chkRestPass.IsReadOnly = this.ctxtDeparat.IsReadOnly = this.ctxtPSId.IsReadOnly = this.ctxtEmailID.IsReadOnly = this.ctxtMobile.IsReadOnly = true;
            this.cboBranch.IsEnabled = this.cboLock.IsEnabled = this.cboGroup.IsEnabled = this.cboLoginSatus.IsEnabled = this.cboUseridStatus.IsEnabled = this.dtFrom.IsEnabled = this.dtTo.IsEnabled = false;
            this.cboFirm.IsEnabled = this.ctxtPassword.IsEnabled = this.ctxtRepass.IsEnabled = false;

        }
        /// <summary>
        /// Enables every field for Add or Edit. Edit then sets the user ID back to read-only,
        /// because that ID identifies the record being updated.
        /// </summary>
        void IsWritetext()
        {
            this.ctxtUserID.IsReadOnly = this.ctxtUserName.IsReadOnly = this.chkRestPass.IsReadOnly = this.ctxtDeparat.IsReadOnly = this.ctxtPSId.IsReadOnly = this.ctxtEmailID.IsReadOnly = false;
            this.ctxtMobile.IsReadOnly = false;
            this.cboBranch.IsEnabled = this.cboLock.IsEnabled = this.cboGroup.IsEnabled = this.cboLoginSatus.IsEnabled = this.cboUseridStatus.IsEnabled = this.dtFrom.IsEnabled = this.dtTo.IsEnabled = true;
            this.cboFirm.IsEnabled = this.ctxtPassword.IsEnabled = this.ctxtRepass.IsEnabled = true;
        }
        #region Add,Edit,delete,save,cancel,browse,Excel,Shortcutkeys


        #region Add
        //For Add Function
        void AddFunction()
        {
            // Add needs at least one group and one branch, because it preselects the first entry
            // of each combo.
            if (_GroupList != null && _GroupList.Count > 0 && _BrnachList != null && _BrnachList.Count > 0)
            {
                IsWritetext();
                myPager.IsEnabled = false;
                // Clears the fields. Each combo below is then rebound and set to a default item.
                ctxtUserID.Text = ctxtUserName.Text = ctxtPassword.Text = ctxtRepass.Text = ctxtDeparat.Text = cboBranch.Text =
                cboLock.Text = ctxtPSId.Text = cboGroup.Text = cboLoginSatus.Text = cboUseridStatus.Text = dtFrom.Text = dtTo.Text = ctxtEmailID.Text = ctxtMobile.Text = string.Empty;

                cboLock.Clear();
                cboLock.ItemsSource = _Lock;
                cboLock.DisplayMember = "CUSERLOCK";
                cboLock.ValueMember = "CUSERLOCK";
                cboLock.SelectedIndex = 0;

                cboUseridStatus.Clear();
                cboUseridStatus.ItemsSource = _userIdStatus;
                cboUseridStatus.DisplayMember = "CUSERIDSTATUS";
                cboUseridStatus.ValueMember = "CUSERIDSTATUS";
                cboUseridStatus.SelectedIndex = 0;

                cboLoginSatus.Clear();
                cboLoginSatus.ItemsSource = _LoginStaus;
                cboLoginSatus.DisplayMember = "CLOGINSTATUS";
                cboLoginSatus.ValueMember = "CLOGINSTATUS";
                cboLoginSatus.SelectedIndex = 1;

                cboBranch.Clear();
                cboBranch.ItemsSource = _BrnachList.ToList();
                cboBranch.DisplayMember = "BRANCHCODE";
                cboBranch.ValueMember = "BRANCHCODE";
                cboBranch.SelectedIndex = 0;


                cboGroup.Clear();
                // Offers only approved groups, each ID once, as new objects that carry only
                // CGROUPID. For example, rows (G1,Y), (G1,Y), (G2,N) produce [G1].
                var glist = _GroupList.Where(x => x.CAPPROVED == "Y").Select(d => d.CGROUPID).Distinct().Select(t => new GroupMasterSC { CGROUPID = t }).ToList();
                cboGroup.ItemsSource = glist;
                cboGroup.DisplayMember = "CGROUPID";
                cboGroup.ValueMember = "CGROUPID";
                cboGroup.SelectedIndex = 0;

                // A new user is fixed to the first status, "Active". The status handler is
                // detached and both dates are cleared and disabled, so no inactive period can be
                // entered during Add.
                cboUseridStatus.IsEnabled = false;
                this.dtFrom.Text = dtTo.Text = String.Empty;
                if (cboUseridStatus.Text == "Active") this.dtFrom.IsEnabled = this.dtTo.IsEnabled = false;
                cboUseridStatus.SelectedIndexChanged -= new RoutedEventHandler(cboUseridStatus_SelectedIndexChanged);
                this.dtFrom.Text = dtTo.Text = String.Empty; this.dtFrom.IsEnabled = this.dtTo.IsEnabled = false;
                // The reset-password box starts unchecked for firm "IBL-000001" and checked for
                // all others. Edit applies the same rule.
                if (CurrentCompany.Firmnumber == "IBL-000001") chkRestPass.IsChecked = false; else  chkRestPass.IsChecked = true;

                // Dormant fields are locked during Add and unlocked in Edit.
                chkDormant.IsReadOnly = true;
                dtDormant.IsEnabled = false;

                // Focus is deferred through the dispatcher so it is applied after the rebinding
                // above has been processed.
                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtUserID.Focus();
                });
            }
            else
            {
                MessageHelper.Show("No data Found in Group Master or Branch Master", "No Record");
            }
        }
        //For Add
        void btnBasic_AddClick()
        {
            // The option-history entry is logged even when AddFunction then refuses for lack of
            // groups or branches.
            callOptionHistory("Add Click");
            AddFunction();
        }
        /// <summary>
        /// Method to call Service
        /// </summary>
        /// <param name="pClick"></param>
        private void callOptionHistory(string pClick)
        {
            // Fire-and-forget audit call on a new client, with no completion handler. The text
            // records the screen path and the button pressed.
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-User Level Security-" + pClick, 2148, null);
        }
        #endregion
        #region Edit
        // For Edit
        void btnBasic_EditClick()
        {
            // Requires loaded users. Unlike Add, it sets no SelectedIndex on the combos it
            // rebinds.
            callOptionHistory("Edit Click");
            if (_UserList != null && _UserList.Count > 0)
            {
                IsWritetext();
                ctxtUserID.IsReadOnly = true;
                myPager.IsEnabled = false;
                cboLock.ItemsSource = _Lock;
                cboLock.DisplayMember = "CUSERLOCK";
                cboLock.ValueMember = "CUSERLOCK";
                cboUseridStatus.ItemsSource = _userIdStatus;
                cboUseridStatus.DisplayMember = "CUSERIDSTATUS";
                cboUseridStatus.ValueMember = "CUSERIDSTATUS";
                cboLoginSatus.ItemsSource = _LoginStaus;
                cboLoginSatus.DisplayMember = "CLOGINSTATUS";
                cboLoginSatus.ValueMember = "CLOGINSTATUS";
                cboBranch.ItemsSource = _BrnachList;
                cboBranch.DisplayMember = "BRANCHCODE";
                cboBranch.ValueMember = "BRANCHCODE";
                var glist = _GroupList.Where(x => x.CAPPROVED == "Y").Select(d => d.CGROUPID).Distinct().Select(t => new GroupMasterSC { CGROUPID = t }).ToList();
                cboGroup.ItemsSource = glist;
                cboGroup.DisplayMember = "CGROUPID";
                cboGroup.ValueMember = "CGROUPID";

                this.Dispatcher.BeginInvoke(() =>
                {
                    ctxtUserID.Focus();
                });
                // Attaches the status handler so that a status change during editing clears the
                // dates and sets whether they can be edited.
                cboUseridStatus.SelectedIndexChanged += new RoutedEventHandler(cboUseridStatus_SelectedIndexChanged);
                // The inactive dates are cleared on entering Edit, so saving a Leave or Resigned
                // user requires both dates to be entered again.
                this.dtFrom.Text = dtTo.Text = String.Empty;
                if (cboUseridStatus.Text == "Active") this.dtFrom.IsEnabled = this.dtTo.IsEnabled = false;
                if (CurrentCompany.Firmnumber == "IBL-000001") chkRestPass.IsChecked = false; else chkRestPass.IsChecked = true;

                chkDormant.IsReadOnly = false;
                dtDormant.IsEnabled = true;

            }
            else
            {
                MessageHelper.Show("No data for edit", "No Record");
            }
        }
        #endregion
        #region Excel
        //for Excel
        void btnBasic_ExcelClick()
        {
            // Exports through a hidden browse grid. The current mSearchBox is configured, bound to
            // a copy of the user list, opened hidden, exported and then closed.
            callOptionHistory("Excel Click");
            if (_UserList != null && _UserList.Count > 0)
            {
                GenerateBrowseWindow();
                mSearchBox.GridControl.ItemsSource = _UserList.ToList();
                mSearchBox.Hide();
                mSearchBox.Open(true);
                mSearchBox.Hide();

                this.Cursor = Cursors.Wait;

                string title = "User Master Details For F.Y." + CurrentCompany.FinancialYear + "";
                // Pipe-separated column names and colours that pair up by position: CUSERID with
                // Cyan, CUSERLOCK with Pink, CGROUPID with yellow.
                string FilterString = "CUSERID|CUSERLOCK|CGROUPID";
                string FilterBackColor = "Cyan|Pink|yellow";
                string Header = TalteTra.ExportToExcel.ExportDataGrid(this.mSearchBox.GridControl, "UserDetails", "UserDetails", title, CurrentCompany.Telnofen, FilterString, FilterBackColor, AppResources.XLVersion, 0, null);


                // A non-empty return from the export is shown to the user as a message.
                if (!string.IsNullOrWhiteSpace(Header))
                {
                    MessageHelper.Show(Header, "Excel");
                }
                this.Cursor = Cursors.Arrow;

                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }

        }
        //Genrate BrowseDetails
        void GenerateBrowseWindow()
        {
            // Configures the 13 browse columns. Every Set call below lists its values in the same
            // column order as SetFieldName, so adding a column means adding one entry to each
            // call.
            mSearchBox.GridView.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            this.mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse User Master Details");

            mSearchBox.SetFieldHeader("Firm No.","User ID", "User Name", "Department", "Lock", "Branch", "PSID", "Group", "User ID Status", "Date Form", "Date To", "Email ID", "Login Status");
            mSearchBox.SetColumnWidth("120", "100", "150", "100", "50", "100", "100", "150", "60", "100", "100", "150", "50");
            mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "C", "C", "C", "D", "D", "C", "C");
            mSearchBox.SetFieldName("CUSERFIRMCODE","CUSERID", "CUSERNAME", "CDEPARTMENT", "CUSERLOCK", "CUSERBRANCH", "CUSERBANKID", "CGROUPID", "CUSERIDSTATUS", "DINACTIVEFROM", "DINACTIVETO", "CUSEREMAILID", "CLOGINSTATUS");

            // The firm column is hidden only for firm "UTI-000001", matching the hidden firm
            // selector on the form.
            if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))
            {
                mSearchBox.SetColumnVisible("Y","Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");                
            }
            else
            {
                mSearchBox.SetColumnVisible("N", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
            }

            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
        }
        
        #endregion
        #region Browse
        //For Browse
        void btnBasic_BrowseClick()
        {
            // Each Browse opens a new SearchBox in a new tab bound directly to _UserList. The
            // double-click handler then loads the chosen user into the form.
            callOptionHistory("Browse Click");
            if (_UserList != null && _UserList.Count > 0)
            {
                IsLoading = true;
                mSearchBox = new SearchBox();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                mSearchBox.GridControl.ShowLoadingPanel = true;
                GenerateBrowseWindow();
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _UserList;
                // Marks that a browse grid exists, so the load completion rebinds it with fresh
                // data.
                browsClk = true;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }
        #endregion
        #region Save
        //For Save
        void btnBasic_SaveClick()
        {
            callOptionHistory("Save Click");
            if (this.CurrCRUDState.Substring(0, 1) == "I")
            {
               // The duplicate test trims both sides and is case-sensitive, so " admin" matches
               // "admin" but "Admin" does not.
               GroupUserDetailSC RetUserID = _UserList.Where(x => x.CUSERID.Trim() == this.ctxtUserID.Text.Trim()).FirstOrDefault();
               
               
               if (RetUserID != null)
               {
                   btnUser.CancelTransaction();
                   MessageHelper.Show("UserID already Exist", "UserID Problem", this.ctxtUserID);
                   return;
               }
               if (CurrentCompany.Firmnumber !="IBL-000001")
               {
                   if (string.IsNullOrEmpty(this.ctxtPassword.Text))
                   {
                       btnUser.CancelTransaction();
                       MessageHelper.Show("Password cannot be left Empty", "Password Problem", this.ctxtPassword);
                       return; 
                   }
                   if (string.IsNullOrEmpty(this.ctxtRepass.Text))
                   {
                       btnUser.CancelTransaction();
                       MessageHelper.Show("Reconfirm Password cannot be left Empty", "Reconfirm Password Problem", this.ctxtRepass);
                       return;
                   }
               }
            }
            if(CurrentCompany.Firmnumber =="IBL-000001"&&string.IsNullOrWhiteSpace(ctxtEmailID.Text)) {
             btnUser.CancelTransaction();
                MessageHelper.Show("EmailID cannot be left empty");
                 return;
            }
            // Password checks run only when a password is entered. A blank password passes on to
            // the service.
            if (!string.IsNullOrEmpty(this.ctxtPassword.Text))
            {
                if (this.ctxtRepass.Text != ctxtPassword.Text)
                {
                    btnUser.CancelTransaction();
                    MessageHelper.Show("Password and Reconfirm Password Not Match", "Reconfirm Password Problem", this.ctxtPassword);
                    return;
                }
                string ErrorMsg = string.Empty;
                // On update, the strength rules apply only when the password differs from TcPass,
                // so an unchanged loaded password is accepted as it is. On insert they always
                // apply.
                if (CurrCRUDState == "Updated") { if (TcPass != ctxtPassword.Text) ErrorMsg = HasSpecialCharacters(Convert.ToString(this.ctxtPassword.Text)); else ErrorMsg = string.Empty; }
                else
                    ErrorMsg = HasSpecialCharacters(Convert.ToString(this.ctxtPassword.Text));
                if (!string.IsNullOrWhiteSpace(ErrorMsg))
                {
                    btnUser.CancelTransaction();
                    MessageHelper.Show("Passward is weak. " + ErrorMsg, "Password Problem", this.ctxtPassword);
                    return;
                }
            }
            if ((this.cboUseridStatus.Text == "Leave" || this.cboUseridStatus.Text == "Resigned") && (string.IsNullOrEmpty(this.dtFrom.Text) || string.IsNullOrEmpty(this.dtTo.Text)))
            {
                btnUser.CancelTransaction();
                MessageHelper.Show("Date cannot be Left Empty", "Date Problem", this.dtFrom);
                return;
            }
            if (!string.IsNullOrEmpty(this.ctxtEmailID.Text) && (!this.ctxtEmailID.Text.Contains("@") || !this.ctxtEmailID.Text.Contains(".")))
            {
                btnUser.CancelTransaction();
                MessageHelper.Show("Email ID not valid", "Email ID Problem", this.ctxtEmailID);
                return;
            }

            if (this.dtFrom.DateTime > this.dtTo.DateTime)
            {
                btnUser.CancelTransaction();
                MessageHelper.Show("From date greater than To date ", "Date Problem", this.dtFrom);
                return;
            }

            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.UserDetailsUpdateCompleted += new EventHandler<UserDetailsUpdateCompletedEventArgs>(mClient_UserDetailsUpdateCompleted);
            // Takes the profile from the first group row with the selected ID. First throws when
            // no row matches cboGroup.Text.
            string profile = _GroupList.Where(x => x.CGROUPID == this.cboGroup.Text).Select(x => x.CPROFILE).First();
            // The password goes as Base64 and the lock as Y/N. Inactive dates are empty for Active
            // and otherwise formatted dd/MMM/yyyy. The operation is "I" or "U", the firm is the
            // current firm for "UTI-000001" and cboFirm otherwise, and a blank mobile number
            // becomes 0.
            mClient.UserDetailsUpdateAsync
                 (
                      this.ctxtUserID.Text, this.ctxtUserName.Text, this.ctxtDeparat.Text, (this.chkRestPass.IsChecked == true ? "Y" : "N"),
                      EncodePasswordToBase64(this.ctxtPassword.Text), this.cboGroup.Text, (this.cboLock.Text == "LOCK" ? "Y" : "N"),
                      this.cboBranch.Text, this.ctxtPSId.Text, this.ctxtEmailID.Text, this.cboLoginSatus.Text, this.cboUseridStatus.Text, (this.cboUseridStatus.Text == "Active" ? string.Empty : this.dtFrom.DateTime.ToString("dd/MMM/yyyy")),
                      (this.cboUseridStatus.Text == "Active" ? string.Empty : this.dtTo.DateTime.ToString("dd/MMM/yyyy")), profile, CurrCRUDState.Substring(0, 1),
                      (CurrentCompany.Firmnumber == "UTI-000001" ? CurrentCompany.Firmnumber : this.cboFirm.Text), (string.IsNullOrWhiteSpace(this.ctxtMobile.Text) ? 0 : Convert.ToDouble(this.ctxtMobile.Text)),
                      (this.chkDormant.IsChecked == true ? "Y" : "N"), (this.dtDormant.DateTime.ToString("dd/MMM/yyyy")), null
                 );
            IsLoading = true;

        }
        /// <summary>
        /// Base64 Encoding char
        /// </summary>
        /// <param name="password"></param>
        /// <returns></returns>
        public static string EncodePasswordToBase64(string password)
        {
            try
            {
                string pass = string.Empty;
                if (string.IsNullOrEmpty(password))
                    pass = " ";
                else
                {
                    byte[] encData_byte = new byte[password.Length];
                    encData_byte = System.Text.Encoding.UTF8.GetBytes(password);
                    pass = Convert.ToBase64String(encData_byte);
                }
                return pass;
            }
            catch (Exception ex)
            {
                // Rethrows with "Error in base64Encode" prefixed to the original message.
                throw new Exception("Error in base64Encode" + ex.Message);
            }
        }
        #endregion
        #region Delete
        //For Delete
        void btnBasic_DeleteClick()
        {
            // Sends the values currently on screen through the same update call, using operation
            // letter "D". The result comes back through mClient_UserDetailsUpdateCompleted like a
            // save.
            callOptionHistory("Delete Click");
            if (_UserList != null && _UserList.Count > 0)
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.UserDetailsUpdateCompleted += new EventHandler<UserDetailsUpdateCompletedEventArgs>(mClient_UserDetailsUpdateCompleted);
                string profile = _GroupList.Where(x => x.CGROUPID == cboGroup.Text).Select(x => x.CPROFILE).First();


         mClient.UserDetailsUpdateAsync
              (
                   this.ctxtUserID.Text, this.ctxtUserName.Text, this.ctxtDeparat.Text, (this.chkRestPass.IsChecked == true ? "Y" : "N"),
                     EncodePasswordToBase64(this.ctxtPassword.Text), this.cboGroup.Text, (this.cboLock.Text == "LOCK" ? "Y" : "N"),
                   this.cboBranch.Text, this.ctxtPSId.Text, this.ctxtEmailID.Text, this.cboLoginSatus.Text, this.cboUseridStatus.Text, (this.cboUseridStatus.Text == "Active" ? string.Empty : this.dtFrom.DateTime.ToString("dd/MMM/yyyy")),
                   (this.cboUseridStatus.Text == "Active" ? string.Empty : this.dtTo.DateTime.ToString("dd/MMM/yyyy")), profile, CurrCRUDState.Substring(0, 1),
                   (CurrentCompany.Firmnumber == "UTI-000001" ? CurrentCompany.Firmnumber : this.cboFirm.Text), (string.IsNullOrWhiteSpace(this.ctxtMobile.Text) ? 0 : Convert.ToDouble(this.ctxtMobile.Text)),
                (this.chkDormant.IsChecked == true ? "Y" : "N"), (this.dtDormant.DateTime.ToString("dd/MM/yyyy")), null
              ); IsLoading = true;
            }
            else
            {
                MessageHelper.Show("No Data Found For Delete", "No Data");
            }
        }
        #endregion
        #region Result for Fetching
        /// <summary>
        /// Fill UI When Record Found
        /// </summary>
        /// <param name="e"></param>
        void mClient_getUserGroupRoleDetailsCompleted(object sender, getUserGroupRoleDetailsCompletedEventArgs e)
        {
            try
            {
                ln_RecNo = 1;
                Isreadtext();
                // Detaches this handler from the client that raised it. FillViewData attaches it
                // again to the next client.
                mClient.getUserGroupRoleDetailsCompleted -= new EventHandler<getUserGroupRoleDetailsCompletedEventArgs>(mClient_getUserGroupRoleDetailsCompleted);
                IsLoading = false;
                myPager.IsEnabled = true;
                List<ListContainer> ListC = null;
                cboUseridStatus.Text = string.Empty;
                // The lists are replaced only when both the error check and the unpacking succeed.
                // Otherwise the previous lists stay as they were.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                    && DeCompressor.Execute<List<ListContainer>>(e.Result, out ListC, true, "", ""))
                {
                    // The container positions are fixed: 0 users, 1 groups, 2 branches, 3 firms.
                    _UserList = DeCompressor.Execute<List<GroupUserDetailSC>>(ListC[0].ListItem, "");
                    _GroupList = DeCompressor.Execute<List<GroupMasterSC>>(ListC[1].ListItem, "");
                    _BrnachList = DeCompressor.Execute<List<GetBranchMaster>>(ListC[2].ListItem, "");
                    _Firm = DeCompressor.Execute<List<GetFirmMaster>>(ListC[3].ListItem, "");
                    // Passes the role data returned with the result to Helper.RoleButton for
                    // btnUser.
                    Helper.RoleButton(btnUser, e.RoleButton);
                    if (_UserList != null && _UserList.Count > 0)
                    {
                        if (browsClk)
                        {
                            // Clears the source before setting it again, so the grid picks up the
                            // new list instance.
                            mSearchBox.GridControl.ItemsSource = null;
                            mSearchBox.GridControl.ItemsSource = _UserList;
                        }
                        ln_MaxRecNo = _UserList.Count;
                        // Sizes the pager to the number of loaded users.
                        myPager.InitializePager(ln_MaxRecNo);
                        // Shows the first user, mirroring what FetchingRecord does for index 0.
                        ctxtUserID.Text = _UserList.FirstOrDefault().CUSERID;
                        ctxtUserName.Text = _UserList.FirstOrDefault().CUSERNAME;

                        chkRestPass.IsChecked = _UserList.FirstOrDefault().CPSWDEXPIRED == "Y" ? true : false;


                        chkDormant.IsChecked = _UserList.FirstOrDefault().CDORMANT == "Y" ? true : false;
                        dtDormant.EditValue = Convert.ToDateTime(_UserList.FirstOrDefault().DDORMANTDATE).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList.FirstOrDefault().DDORMANTDATE;

                        ctxtPassword.Text = _UserList.FirstOrDefault().CPASSWORD;
                        TcPass = ctxtPassword.Text;
                        ctxtRepass.Text = _UserList.FirstOrDefault().CPASSWORD;
                        ctxtDeparat.Text = _UserList.FirstOrDefault().CDEPARTMENT;
                        cboBranch.Text = _UserList.FirstOrDefault().CUSERBRANCH;
                        cboLock.Text = _UserList.FirstOrDefault().CUSERLOCK == "Y" ? "LOCK" : "UNLOCK";
                        ctxtPSId.Text = _UserList.FirstOrDefault().CUSERBANKID;
                        cboGroup.Text = _UserList.FirstOrDefault().CGROUPID;
                        cboLoginSatus.Text = _UserList.FirstOrDefault().CLOGINSTATUS;
                        cboUseridStatus.Text = _UserList.FirstOrDefault().CUSERIDSTATUS;
                        this.dtFrom.EditValue = Convert.ToDateTime(_UserList.FirstOrDefault().DINACTIVEFROM).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList.FirstOrDefault().DINACTIVEFROM;
                        this.dtTo.EditValue = Convert.ToDateTime(_UserList.FirstOrDefault().DINACTIVETO).ToString("dd/MM/yyyy") == "01/01/0001" ? System.Convert.DBNull : _UserList.FirstOrDefault().DINACTIVETO;
                        ctxtEmailID.Text = _UserList.FirstOrDefault().CUSEREMAILID;
                        ctxtMobile.Text = Convert.ToString(_UserList.FirstOrDefault().NMOBILE);


                        cboFirm.ItemsSource = _Firm;
                        cboFirm.DisplayMember = "CUSERFIRMCODE";
                        cboFirm.ValueMember = "CUSERFIRMCODE";

                        var rt = (List<GetFirmMaster>)cboFirm.ItemsSource;
                        int rtcount = cboFirm.Items.Count;
                        // Selects the firm whose code equals the current firm number. When several
                        // match, the last one wins. For firms [A, B, C] with current firm B,
                        // SelectedIndex becomes 1.
                        for (int rti = 0; rti <= rt.Count - 1; rti++)
                        {
                            if (rt[rti].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                cboFirm.SelectedIndex = rti;
                            }
                        }
                        chkDormant.IsReadOnly = true;
                        dtDormant.IsEnabled = false;
                    }
                    else
                    {
                        cboFirm.ItemsSource = _Firm;
                        cboFirm.DisplayMember = "CUSERFIRMCODE";
                        cboFirm.ValueMember = "CUSERFIRMCODE";

                        var rt = (List<GetFirmMaster>)cboFirm.ItemsSource;
                        int rtcount = cboFirm.Items.Count;
                        for (int rti = 0; rti <= rt.Count - 1; rti++)
                        {
                            if (rt[rti].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                cboFirm.SelectedIndex = rti;
                            }
                        }
                        // With no users, the form is cleared, reset-password is checked, the
                        // dormant fields are locked and "No Data Found" is shown.
                        ctxtUserID.Text = ctxtUserName.Text = ctxtPassword.Text = ctxtRepass.Text = ctxtDeparat.Text = cboBranch.Text =
                        cboLock.Text = ctxtPSId.Text = cboGroup.Text = cboLoginSatus.Text = cboUseridStatus.Text = dtFrom.Text = dtTo.Text = ctxtEmailID.Text = ctxtMobile.Text = string.Empty;
                        chkRestPass.IsChecked = true;
                        chkDormant.IsReadOnly = true;
                        dtDormant.IsEnabled = false;
                        MessageHelper.Show("No Data Found", "No Data", this.btnUser);
                        return;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);


            }

        }
        #endregion

        //Result for update
        void mClient_UserDetailsUpdateCompleted(object sender, UserDetailsUpdateCompletedEventArgs e)
        {
            try
            {
                // Save and delete completion. On success it shows the message, reloads, commits
                // and only then clears CurrCRUDState. The message reads the state first, for
                // example "Record Inserted successfully.". On an error result or an exception it
                // cancels the transaction.
                IsLoading = false;
                mClient.UserDetailsUpdateCompleted -= new EventHandler<UserDetailsUpdateCompletedEventArgs>(mClient_UserDetailsUpdateCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    MessageHelper.Show("Record " + CurrCRUDState.ToString() + " successfully.", "Record " + CurrCRUDState.ToString() + " ");
                    FillViewData();
                    btnUser.CommitTransaction();
                    CurrCRUDState = string.Empty;
                }
                else
                {
                    btnUser.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                btnUser.CancelTransaction();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);


            }


        }
        #endregion

        #endregion

        #endregion==================================================================================================================

        public string GetTitle()
        {
            return "User Menu Role Security";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }
        //Dispose the memory
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getUserGroupRoleDetailsCompleted -= new EventHandler<getUserGroupRoleDetailsCompletedEventArgs>(mClient_getUserGroupRoleDetailsCompleted);
                mClient.UserDetailsUpdateCompleted -= new EventHandler<UserDetailsUpdateCompletedEventArgs>(mClient_UserDetailsUpdateCompleted);
                mClient = null;
            }
            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis = null;
            }
            cboUseridStatus.SelectedIndexChanged -= new RoutedEventHandler(cboUseridStatus_SelectedIndexChanged);
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            _BrnachList = null;
            _GroupList = null;
            _Lock = null;
            _LoginStaus = null;
            _userIdStatus = null;
            _UserList = null;
            _Firm = null;
            mSearchBox = null;

            btnUser = null;
            if (cboBranch != null)
            {
                cboBranch.DisplayMember = cboBranch.ValueMember = null;
                cboBranch.ItemsSource = null;
                cboBranch = null;
            }
            if (cboFirm != null)
            {
                cboFirm.DisplayMember = cboFirm.ValueMember = null;
                cboFirm.ItemsSource = null;
                cboFirm = null;
            }
            if (cboGroup != null)
            {
                cboGroup.DisplayMember = cboGroup.ValueMember = null;
                cboGroup.ItemsSource = null;
                cboGroup = null;
            }
            if (cboLock != null)
            {
                cboLock.DisplayMember = cboLock.ValueMember = null;
                cboLock.ItemsSource = null;
                cboLock = null;
            }
            if (cboLoginSatus != null)
            {
                cboLoginSatus.DisplayMember = cboLoginSatus.ValueMember = null;
                cboLoginSatus.ItemsSource = null;
                cboLoginSatus = null;
            }
            if (cboUseridStatus != null)
            {
                cboUseridStatus.DisplayMember = cboUseridStatus.ValueMember = null;
                cboUseridStatus.ItemsSource = null;
                cboUseridStatus = null;
            }
            ctxtMobile = ctxtUserName = ctxtUserID = ctxtPSId = ctxtEmailID = ctxtDeparat = null;
            ctxtPassword = ctxtRepass = null;
            CurrCRUDState = null;
            chkRestPass = null;
            dtDormant = dtTo = dtFrom = null;
            layoutGroup2 = null;
            layoutItem14 = layoutItem13 = layoutItem11 = layoutItem10 = layoutItem = FirmlayoutItem = null;
            layoutItem4 = layoutItem2 = layoutItem19 = layoutItem18 = layoutItem17 = layoutItem16 = null;
            layoutItem5 = layoutItem6 = layoutItem7 = layoutItem8 = layoutItem9 = null;
            layoutDormant = layoutDormantdt = null;
            myPager = null;
            TcPass = null;
        }

        /// <summary>
        /// Single-property wrappers, so each combo's DisplayMember and ValueMember can name a
        /// property.
        /// </summary>
        public class LockSC
        {
            public string CUSERLOCK { get; set; }
        }
        public class UserIDstussSC
        {
            public string CUSERIDSTATUS { get; set; }
        }
        public class LoginSC
        {
            public string CLOGINSTATUS { get; set; }
        }

        private void ctxtPassword_Validate(object sender, RoutedEventArgs e)
        {

        }
        private void ctxtRepass_Validate(object sender, RoutedEventArgs e)
        {

        }
    }
}
