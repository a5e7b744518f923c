/*
 * Maintains security groups: each group has an ID, a name, a profile and, for firms other than the
 * one fixed firm number, a software type, plus a set of allowed menus and roles. Loading runs as a
 * chain: FillViewData requests the group list, its completion handler fills the header fields and
 * requests that group's menus and roles, and that handler binds nine menu trees and the role grid.
 * Add, Edit, Delete, Save, Browse, Excel and Cancel arrive through the delegates wired to btnGroup
 * in CrudNavigation, with CurrCRUDState and AddEditFlag recording the current mode. Saving packs
 * every menu and role flag into a compressed upload, and only after that upload completes is the
 * group inserted or updated on the service.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Model;
using System.Reflection;
using FenraTo.SystemSupportProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Editors;
using TalteTra;
using System.Collections;
using System.Linq.Expressions;
using System.Xml.Linq;
using System.Collections.ObjectModel;
using AppControls;
using DevExpress.Xpf.Core;
using System.Windows.Resources;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class GroupMenuRoleUserCreate : BaseControl, IBaseControl
    {
        /// <summary>
        /// The optional group ID is kept in lcgroupid so that, once the group list loads, that
        /// group is shown instead of the first one; a null or unknown ID falls back to the first
        /// group.
        /// </summary>
        public GroupMenuRoleUserCreate(string cgroupid = null)
        {
            InitializeComponent();

            // Registers btnGroup as the base control's current CRUD control.
            _CurrCRUDControl = btnGroup;
            lcgroupid = cgroupid;
            // Field initialisers run before this body, so _SoftwareTyp already exists; only firms
            // whose number differs from the fixed one get the eleven software-type choices and a
            // visible software-type field, while the other firm has the field collapsed and always
            // sends an empty software type.
            if (CurrentCompany.Firmnumber != "UTI-000001")
            {
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Branch" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Region" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Zone" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Sub-HO" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Diet" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Dealer" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Introducer" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Family" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Sub-Family" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Team Leader" });
                _SoftwareTyp.Add(new SoftwareTypSC() { SOFTWARETYP = "LD Relationship" });

                laySoftware.Visibility = Visibility.Visible;
                cboSoftTyp.Clear();
                cboSoftTyp.ItemsSource = _SoftwareTyp;
                cboSoftTyp.SelectedIndex = 0;
            }
            else
            {
                laySoftware.Visibility = Visibility.Collapsed;
            }
            // FillViewData starts the asynchronous group load, CrudNavigation then wires the
            // button delegates, and ShortCutBind fills the shortcut help grid; the loaded data
            // arrives later through mClient_getGroupDetailsCompleted.
            FillViewData();
            CrudNavigation();
            ShortCutBind();
        }

        /// <summary>
        /// Instance of LDmain scheme Model Class to get pass to WCF Object array to send the update
        /// </summary>
        private List<GroupMasterSC> _GroupList = new List<GroupMasterSC>();
        /// <summary>
        /// Menus for the current group after the enabled-menu filter; the trees display filtered
        /// copies of it and Save reads every entry's MENUFLAG.
        /// </summary>
        private List<MenuMasterSC> _MenuTreelist = new List<MenuMasterSC>();
        /// <summary>
        /// Every role returned for the current group; each role points at a menu through
        /// NMENUINDEX, and the grid shows either all of them or only those of the selected menu.
        /// </summary>
        private List<RoleMasterSC> _RolesList = new List<RoleMasterSC>();
        /// <summary>
        /// Save accumulates one entry per menu and role here; it is emptied only by the upload
        /// completion and upload error handlers.
        /// </summary>
        private List<MargeMenuRoleSC> _GroupnewMRlist = new List<MargeMenuRoleSC>();
        private List<SoftwareTypSC> _SoftwareTyp = new List<SoftwareTypSC>();
        /// <summary>
        /// Row type for the software-type combo box, bound through its SOFTWARETYP property as
        /// display and value member.
        /// </summary>
        public class SoftwareTypSC
        {
            public string SOFTWARETYP { get; set; }
        }

        /// <summary>
        /// Treats two groups as equal when their CGROUPID values match, so Distinct keeps the first
        /// row for each group ID.
        /// </summary>
        public class ListComparerGroup : IEqualityComparer<GroupMasterSC>
        {
            public bool Equals(GroupMasterSC obj1, GroupMasterSC obj2)
            {
                if (obj1.CGROUPID == obj2.CGROUPID)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            /// <summary>
            /// Hashes the same key Equals compares, so equal groups always hash alike; a null
            /// CGROUPID makes this call throw.
            /// </summary>
            public int GetHashCode(GroupMasterSC obj1)
            {
                return obj1.CGROUPID.GetHashCode();
            }
        }

        /// <summary>
        /// Treats two menu rows as equal when their NASPUNIQUEID values match, which removes
        /// repeated menu rows before they reach the trees.
        /// </summary>
        public class ListComparer : IEqualityComparer<MenuMasterSC>
        {
            public bool Equals(MenuMasterSC obj1, MenuMasterSC obj2)
            {
                if (obj1.NASPUNIQUEID == obj2.NASPUNIQUEID)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            public int GetHashCode(MenuMasterSC obj1)
            {
                return obj1.NASPUNIQUEID.GetHashCode();
            }
        }

        /// <summary>
        /// Profiles loaded with the group list; they feed the profile combo in Add and Edit.
        /// </summary>
        private List<ProfileMasterSC> _DbaProfile = new List<ProfileMasterSC>();
        /// <summary>
        /// lcMRflag, lnMenuRoleUniqNo and lcRestictflag are parallel lists built by Save: index i
        /// in each describes the same menu or role entry, and loString carries the three lists in
        /// that order.
        /// </summary>
        private List<string> lcMRflag = new List<string>();
        private List<StringArr> loString = new List<StringArr>();
        private List<int> lnMenuRoleUniqNo = new List<int>();
        /// <summary>
        /// The browse search box; Browse replaces it with a new instance each time, while Excel
        /// reuses whichever instance is current.
        /// </summary>
        private AppControls.SearchBox mGridGenrater = new AppControls.SearchBox();
        private List<string> lcRestictflag = new List<string>();

        /// <summary>
        /// Name of the uploaded .txt file; the insert/update call passes the same name with an .xml
        /// extension.
        /// </summary>
        private string lcXmlFileName = string.Empty;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty; its first letter is sent as the
        /// operation code and the whole word appears in the success message, so it must be
        /// non-empty when Save or Delete reaches the service call.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// EntryLockFlag value for the form: View after a load, New in Add and Modify in Edit; the
        /// tree and select-all handlers change role flags only in New or Modify.
        /// </summary>
        int AddEditFlag = 0;
        private string _SVCName = string.Empty;
        /// <summary>
        /// Defining WCF Instance Object
        /// </summary>
        private FenraTo.SystemSupportProxy.SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Client for option-history calls, replaced on every call and aborted in Dispose.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHis = null;
        private Uploader objUploader;
        private List<RoleMasterSC> _TempRole = null;
        string lcgroupid = string.Empty;

        /// <summary>
        /// When double clicking on a row that row is passed to this function this function is for Browse
        /// </summary>
        /// <param name="SelectedRecordNo"></param>
        /// 
        void mGridGenrater_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // A browse selection would overwrite the fields being entered, so it is refused while
            // an insert or update is in progress.
            if ((CurrCRUDState == "Inserted") || (CurrCRUDState == "Updated"))
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
                return;
            }
            else
            {
                // Switches back to the first tab so the loaded group is visible.
                TabControl.SelectedIndex = 0;
                if (SelectedRecordNo >= 0)
                {
                    // The handler reads the grid's selected row rather than the row number; a
                    // selection that is not a group returns without change.
                    GroupMasterSC loOK = mGridGenrater.GridControl.SelectedItem as GroupMasterSC;
                    if (loOK == null) return;

                    ctxtGroupID.Text = loOK.CGROUPID;
                    ctxtGroupName.Text = loOK.CGROUPNAME;
                    cboProfile.Text = loOK.CPROFILE;
                    // The software type is only shown for firms other than the fixed one, matching
                    // the constructor.
                    if (CurrentCompany.Firmnumber != "UTI-000001")
                    {
                        cboSoftTyp.Clear();
                        cboSoftTyp.Text = loOK.CSOFTWARETYPE;
                    }
                    // Loads the menus and roles for the chosen group; the loading panels stay on
                    // until mClient_getMenuRoleDetailsCompleted turns them off.
                    if (ctxtGroupID.Text != string.Empty)
                    {
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.getMenuRoleDetailsCompleted += mClient_getMenuRoleDetailsCompleted;
                        mClient.getMenuRoleDetailsAsync(ctxtGroupID.Text);
                        grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = true;
                    }
                }
            }
        }
        /// <summary>
        /// Keeps a menu's roles in step with its check box and then shows only that menu's roles in
        /// the grid.
        /// </summary>
        private void treeListMastView_NodeChanged(object sender, DevExpress.Xpf.Grid.TreeList.TreeListNodeChangedEventArgs e)
        {
            // Outside Add and Edit the form is read-only, so node changes leave the role flags
            // alone.
            if (AddEditFlag == (int)EntryLockFlag.New || AddEditFlag == (int)EntryLockFlag.Modify)
            {
                MenuMasterSC obj = e.Node.Content as MenuMasterSC;
                if (obj == null) return;

                // Roles link to menus through NMENUINDEX, which is compared with this menu's
                // NASPUNIQUEID.
                Int64 ValueNode = obj.NASPUNIQUEID;

                // Only an explicit false clears the roles; a null MENUFLAG takes the else branch
                // and sets them.
                if (obj.MENUFLAG == false)
                {
                    // Net effect: every role of this menu ends with ROLEFLAG false; roles already
                    // false are left as they are.
                    _RolesList.Where(p => p.NMENUINDEX == ValueNode).Select(x => x).ToList().ForEach(y => y.ROLEFLAG = (_RolesList.Contains(y) && y.ROLEFLAG == true) ? y.ROLEFLAG = false : y.ROLEFLAG);
                }
                else
                {
                    // Net effect: every role of this menu ends with ROLEFLAG true; for example,
                    // checking menu 12 sets roles with NMENUINDEX 12 to true and leaves roles of
                    // other menus untouched.
                    _RolesList.Where(p => p.NMENUINDEX == ValueNode).Select(x => x).ToList().ForEach(y => y.ROLEFLAG = (_RolesList.Contains(y) && y.ROLEFLAG == false) ? y.ROLEFLAG = true : y.ROLEFLAG);
                }
                // The grid gets a new list holding the same role objects, so edits in the grid
                // change the entries in _RolesList that Save reads.
                grdRole.ItemsSource = _RolesList.Where(x => x.NMENUINDEX == ValueNode).ToList();
            }
        }
        /// <summary>
        /// Passing true locks the form for viewing: header fields read-only, the role check column
        /// not editable and all nine menu tree views disabled; false unlocks them.
        /// </summary>
        private void GroupReadonlyTrueFls(bool TruFls)
        {
            ctxtGroupID.IsReadOnly = ctxtGroupName.IsReadOnly = cboProfile.IsReadOnly = TruFls;
            ((GridColumn)grdRole.Columns["ROLEFLAG"]).AllowEditing = (TruFls) ? DevExpress.Utils.DefaultBoolean.False : DevExpress.Utils.DefaultBoolean.True;
            treeListMastView.IsEnabled = treedaytodayView.IsEnabled = treeListQweiesView.IsEnabled = treeMISrepView.IsEnabled = treeListMaineportView.IsEnabled = treeSyssupView.IsEnabled = treeGUtilityView.IsEnabled = treePersAddonIView.IsEnabled = treePersAddonIIView.IsEnabled = !TruFls;
        }
        /// <summary>
        /// Returns the form to view mode and reloads from the service; this path runs at start, on
        /// Cancel and after every insert, update or delete response.
        /// </summary>
        private void FillViewData()
        {
            // The software-type combo is locked separately below because it exists only for firms
            // other than the fixed one.
            GroupReadonlyTrueFls(true);
            if (CurrentCompany.Firmnumber != "UTI-000001")
            {
                cboSoftTyp.IsReadOnly = true;
            }
            // A new client is created per request and the handler subscribed to it; the handler
            // unsubscribes itself when it runs.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getGroupDetailsCompleted += mClient_getGroupDetailsCompleted;
            mClient.getGroupDetailsAsync();
            IsLoading = true;
            
            // The grid and trees are emptied until the new menu and role data arrives, so
            // selections from the previous group are not shown meanwhile.
            grdRole.ItemsSource = null;

            treeListMastrCont.ItemsSource = treedaytodayCont.ItemsSource = treeListQwriesCont.ItemsSource = treeListMainrepCont.ItemsSource = treeMISreportCont.ItemsSource = treeSysSupCont.ItemsSource = treeGUtilityCont.ItemsSource = treePersAddonICont.ItemsSource = treePersAddonIICont.ItemsSource = null;
        }

        /// <summary>
        /// Add, Edit and Delete set CurrCRUDState before running, because save and delete later
        /// send its first letter; Save, Browse and Excel leave it unchanged.
        /// </summary>
        private void CrudNavigation()
        {
            btnGroup.AddFunc = () => { CurrCRUDState = "Inserted"; btnGroup_AddClick(); return true; };
            btnGroup.EditFunc = () => { CurrCRUDState = "Updated"; btnGroup_EditClick(); return true; };
            btnGroup.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnGroup_DeleteClick(); return true; };
            btnGroup.ExcelFunc = () => { btnGroup_ExcelClick(); return true; };
            btnGroup.SaveFunc = () => { btnGroup_SaveClick(); return true; };
            btnGroup.BrowseFunc = () => { btnGroup_BrowsClick(); return true; };
            // Cancel discards the mode and reloads, which also restores view mode through
            // FillViewData.
            btnGroup.CancelFunc = () => { CurrCRUDState = ""; FillViewData(); return true; };
            btnGroup.InfoFunc = () => { InfoClick(); return true; };
            // The && means Groupvalidate runs only after the generic form validation passes.
            btnGroup.ValidateFunc = () => Validate() && Groupvalidate();
        }
        #region Validation
        /// <summary>
        /// Runs the shared validation helper over this control and shows its errors when any rule
        /// fails.
        /// </summary>
        bool Validate()
        {
            bool transfer = MyValidationHelper.IsValid(this, this);

            if (!transfer)
            {
                ShowValidationError();
                return false;
            }
            return true;
        }
        #endregion
        /// <summary>
        /// Only raises the flag that shows the shortcut help.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Rows give action, key and description; only the first three carry the fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> tblnav = new List<tbllds>();
            tblnav.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "MENUGROUPMASTERSECURITY" });
            tblnav.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "MENUGROUPMASTERSECURITY" });
            tblnav.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "MENUGROUPMASTERSECURITY" });
            tblnav.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            tblnav.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            tblnav.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            tblnav.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(tblnav, false);
        }
        /// <summary>
        /// Checks in order: group ID, then group name, then at least one checked menu and at least
        /// one checked role; the first failure shows its message and returns false.
        /// </summary>
        bool Groupvalidate()
        {
            if (string.IsNullOrWhiteSpace(ctxtGroupID.Text))
            {
                MessageHelper.Show("Group ID cannot be Left Empty", "Group ID Problem", ctxtGroupID);
                return false;
            }
            else if (string.IsNullOrWhiteSpace(ctxtGroupName.Text))
            {
                MessageHelper.Show("Group Name cannot be Left Empty", "Group Name Problem", ctxtGroupName);
                return false;
            }
            else
            {
                // Convert.ToBoolean returns false for a null MENUFLAG, so only explicitly checked
                // menus count here, although Save later treats null as checked.
                int menuflag = _MenuTreelist.Where(x => Convert.ToBoolean(x.MENUFLAG) == true).ToList().Count;
                if (menuflag == 0)
                {
                    // The menu and role failures also cancel the CRUD transaction; the empty-ID
                    // and empty-name failures do not.
                    MessageHelper.Show("Please Select Menu", "Menu Problem", ctxtGroupID);
                    btnGroup.CancelTransaction();
                    return false;
                }
                // Counts across all roles, not only those of checked menus, so one checked role
                // anywhere is enough.
                int roleflag = _RolesList.Where(x => x.ROLEFLAG == true).ToList().Count;
                if (roleflag == 0)
                {
                    MessageHelper.Show("Please Select Role", "Role Problem", ctxtGroupID);
                    btnGroup.CancelTransaction();
                    return false;
                }

            }
            return true;
        }
        /// <summary>
        /// Puts the form into New mode with blank ID and name and requests the menu and role lists.
        /// </summary>
        private void GoupAddFunction()
        {
            AddEditFlag = (int)EntryLockFlag.New;
            GroupReadonlyTrueFls(false);
            ctxtGroupID.Text = ctxtGroupName.Text = string.Empty;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getMenuRoleDetailsCompleted += mClient_getMenuRoleDetailsCompleted;
            // The request passes an empty group ID; the response goes through the same handler as
            // a normal group load.
            mClient.getMenuRoleDetailsAsync(string.Empty);
            grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = true;
            // Rebinds the profile combo to the loaded profiles and selects the first one.
            cboProfile.Clear();
            cboProfile.ItemsSource = _DbaProfile;
            cboProfile.DisplayMember = "CPROFILEID";
            cboProfile.ValueMember = "CPROFILEID";
            cboProfile.SelectedIndex = 0;
            if (CurrentCompany.Firmnumber != "UTI-000001")
            {
                cboSoftTyp.IsReadOnly = false;
                cboSoftTyp.Clear();
                cboSoftTyp.ItemsSource = _SoftwareTyp;
                cboSoftTyp.DisplayMember = "SOFTWARETYP";
                cboSoftTyp.ValueMember = "SOFTWARETYP";
                cboSoftTyp.SelectedIndex = 0;
            }
            // BeginInvoke queues the focus call on the dispatcher, so it runs after the current
            // work finishes.
            Dispatcher.BeginInvoke(() => { ctxtGroupID.Focus(); });
        }
        /// <summary>
        /// Logs the click to option history before entering Add mode.
        /// </summary>
        private void btnGroup_AddClick()
        {
            callOptionHistory("Add Click");
            GoupAddFunction();
        }
        /// <summary>
        /// Sends an option-history record without waiting for it; no completion handler is attached
        /// and a new client replaces the previous one on each call.
        /// </summary>
        private void callOptionHistory(string pClick)
        {
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            // The label joins the fixed prefix with the click name, e.g. "Menu Level
            // Security-Group Master-Save Click".
            mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-Group Master-" + pClick, 2147);
        }
        /// <summary>
        /// Edit needs at least one loaded group; otherwise it shows a message and cancels the
        /// transaction.
        /// </summary>
        private void GroupEditFunction()
        {
            if (_GroupList != null && _GroupList.Count > 0)
            {
                AddEditFlag = (int)EntryLockFlag.Modify;
                GroupReadonlyTrueFls(false);
                // The group ID stays read-only in Edit, so the update is sent for the group that
                // was loaded; only the name, profile, software type and selections change.
                ctxtGroupID.IsReadOnly = true;
                cboProfile.ItemsSource = _DbaProfile;
                cboProfile.DisplayMember = "CPROFILEID";
                cboProfile.ValueMember = "CPROFILEID";
                if (CurrentCompany.Firmnumber != "UTI-000001")
                {
                    cboSoftTyp.IsReadOnly = false;
                    cboSoftTyp.ItemsSource = _SoftwareTyp;
                    cboSoftTyp.DisplayMember = "SOFTWARETYP";
                    cboSoftTyp.ValueMember = "SOFTWARETYP";
                }
                Dispatcher.BeginInvoke(() => { ctxtGroupName.Focus(); });
            }
            else
            {
                AppControls.MessageHelper.Show("No Data Found For Edit", "No Data");
                btnGroup.CancelTransaction();
            }
        }
        private void btnGroup_EditClick()
        {
            callOptionHistory("Edit Click");
            GroupEditFunction();
        }
        /// <summary>
        /// Sets up the columns of the current search box: three text columns for ID, name and
        /// profile, with matching widths, all visible and without summaries.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mGridGenrater.GridControl.FilterString = string.Empty;
            mGridGenrater.GridView.ShowGroupPanel = false;
            mGridGenrater.Width = 600.00;
            mGridGenrater.KeepPosition = false;
            mGridGenrater.SetTitle("Browse Group Master");
            mGridGenrater.SetFieldHeader(new string[] { "Group ID", "Group Name", "Profile" });
            mGridGenrater.SetColumnWidth(new string[] { "110", "240", "150" });
            mGridGenrater.SetDataType(new string[] { "C", "C", "C" });
            mGridGenrater.SetFieldName(new string[] { "CGROUPID", "CGROUPNAME", "CPROFILE" });
            mGridGenrater.SetColumnVisible(new string[] { "Y", "Y", "Y" });
            mGridGenrater.SetColumnSummary(new string[] { "N", "N", "N" });
            mGridGenrater.GridControl.ShowLoadingPanel = true;
        }
        /// <summary>
        /// Opens a new browse tab listing each group once; double-clicking a row comes back through
        /// mGridGenrater_GridDoubleClickHandler.
        /// </summary>
        private void btnGroup_BrowsClick()
        {
            callOptionHistory("Browse Click");
            if (_GroupList != null && _GroupList.Count > 0)
            {
                // A fresh search box per browse means the double-click handler is subscribed once
                // on each new instance.
                mGridGenrater = new AppControls.SearchBox();
                mGridGenrater.GridDoubleClickHandler += new SearchBox.GridRowSelected(mGridGenrater_GridDoubleClickHandler);
                IsLoading = true;
                AddTabItem(mGridGenrater.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                
                GenerateBrowseWindow();
                mGridGenrater.Open(true);
                IEqualityComparer<GroupMasterSC> GroupComparer = new ListComparerGroup();
                // The comparer leaves one row per CGROUPID; the second Distinct uses the objects'
                // own equality.
                mGridGenrater.GridControl.ItemsSource = _GroupList.Distinct(GroupComparer).Distinct().ToList();

                mGridGenrater.GridControl.ShowLoadingPanel = false;

                IsLoading = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }
        /// <summary>
        /// Exports the group list to Excel through the current search box, which is opened to hold
        /// the grid and closed afterwards.
        /// </summary>
        private void btnGroup_ExcelClick()
        {
            callOptionHistory("Excel Click");
            if (_GroupList != null && _GroupList.Count > 0)
            {
                GenerateBrowseWindow();
                mGridGenrater.Open(true);

                IEqualityComparer<GroupMasterSC> GroupComparer = new ListComparerGroup();
                mGridGenrater.GridControl.ItemsSource = _GroupList.Distinct(GroupComparer).Distinct().ToList();
                // VisibleRowCount is checked after binding, so an export runs only when the grid
                // shows at least one row.
                if (mGridGenrater.GridControl.VisibleRowCount > 0)
                {
                    // The wait cursor covers the export and is reset after any error message.
                    this.Cursor = Cursors.Wait;
                    string lcTitleName = "Group Master For the Financial Year " + CurrentCompany.FinancialYear;
                    string lcHeadername = "CGROUPID|CGROUPNAME|";
                    string lcHeaderColor = "Cyan|Yellow|";
                    // Only the group ID and group name are listed as headers with colours;
                    // ExportDataGrid returns an error text, and empty or whitespace means success.
                    var lcErrorMsg = TalteTra.ExportToExcel.ExportDataGrid(mGridGenrater.GridControl, "GroupMasters", "GroupMasters", lcTitleName, CurrentCompany.Telnofen, lcHeadername, lcHeaderColor, AppResources.XLVersion, 0, (Control)null);
                    if (!string.IsNullOrWhiteSpace(lcErrorMsg))
                    {
                        MessageHelper.Show(lcErrorMsg, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                // The search box is closed whether or not rows were exported.
                mGridGenrater.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "No Data");
            }
        }
        /// <summary>
        /// Deletes the group shown in the ID field; the request carries no upload file and no
        /// software type, and CurrCRUDState "Deleted" sends "D".
        /// </summary>
        private void btnGroup_DeleteClick()
        {
            callOptionHistory("Delete Click");
            if (_GroupList != null && _GroupList.Count > 0)
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.UpdateInsertGroupCompleted += new EventHandler<UpdateInsertGroupCompletedEventArgs>(loWebServerMenu_UpdateInsertGroupCompleted);
                // The response goes to the same handler as insert and update, which reloads the
                // form.
                mClient.UpdateInsertGroupAsync(string.Empty, ctxtGroupID.Text, ctxtGroupName.Text, cboProfile.Text, string.Empty, CurrCRUDState.Substring(0, 1));
                IsLoading = true;
            }
            else
            {
                MessageHelper.Show("No Data For Delete", "No Data");
                btnGroup.CancelTransaction();
            }
        }
        /// <summary>
        /// Save button method
        /// </summary>
        private void btnGroup_SaveClick()
        {
            // Save does not send the group itself: it builds the menu and role flag file, uploads
            // it, and objUploader_FileUploadCompleted then starts the insert or update.
            callOptionHistory("Save Click");
            IsLoading = true;
            // A null MENUFLAG is stored as true before packing, so an untouched menu is sent as
            // selected.
            foreach (var x in _MenuTreelist)
            {
                if (x.MENUFLAG == null) { x.MENUFLAG = true; }
                // Menus are packed as "M" entries keyed by NASPUNIQUEID; CYNFLAG is "N" for a
                // checked entry and "Y" for an unchecked one, so a checked menu 5 becomes ("M", 5,
                // "N").
                _GroupnewMRlist.Add(new MargeMenuRoleSC() { CROLEMENUFLAG = "M", NROLEMENUNIQUEID = x.NASPUNIQUEID, CYNFLAG = (x.MENUFLAG == true) ? "N" : "Y" });
            }
            foreach (var x in _RolesList)
            {
                // Roles follow the menus as "R" entries keyed by NROLEINDEX with the same flag
                // rule; an unchecked role 9 becomes ("R", 9, "Y").
                _GroupnewMRlist.Add(new MargeMenuRoleSC() { CROLEMENUFLAG = "R", NROLEMENUNIQUEID = x.NROLEINDEX, CYNFLAG = (x.ROLEFLAG == true) ? "N" : "Y" });
            }

            // Splits the entries into three parallel lists; Convert.ToInt32 throws
            // OverflowException for an ID above int.MaxValue.
            for (int i = 0; i < _GroupnewMRlist.Count; i++)
            {
                lcMRflag.Add(_GroupnewMRlist[i].CROLEMENUFLAG);
                lnMenuRoleUniqNo.Add(Convert.ToInt32(_GroupnewMRlist[i].NROLEMENUNIQUEID));
                lcRestictflag.Add(_GroupnewMRlist[i].CYNFLAG);
            }

            // The order flags, IDs, restriction flags is the layout of the serialized payload.
            loString.Add(new StringArr() { strArr = lcMRflag });
            loString.Add(new StringArr() { IntArr = lnMenuRoleUniqNo });
            loString.Add(new StringArr() { strArr = lcRestictflag });

            // A new GUID in the name keeps each upload file distinct.
            lcXmlFileName = "RoleMelvSec" + Guid.NewGuid().ToString() + ".txt";
            // The list is serialized, then compressed to bytes, and those bytes are what the
            // uploader sends.
            var lcCompressor = ServerSerialization.Client.Serialize(loString);
            var resultarry = DeCompressor.GetCompressedByteArray(lcCompressor);
            objUploader = new Uploader(lcXmlFileName, resultarry);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            // Completion and error arrive through the two handlers subscribed above; IsLoading
            // stays on until the upload error handler or the insert/update response clears it.
            objUploader.StartUpload();
        }
        /// <summary>
        /// Handles the group list response: unpacks groups and profiles, picks the group to show,
        /// then starts the menu and role request for it.
        /// </summary>
        void mClient_getGroupDetailsCompleted(object sender, getGroupDetailsCompletedEventArgs e)
        {
            try
            {
                // Unsubscribing stops this handler from running again on later responses from the
                // same client.
                mClient.getGroupDetailsCompleted -= mClient_getGroupDetailsCompleted;
                // Any load puts the form into View mode, so tree and select-all changes stop
                // editing role flags.
                AddEditFlag = (int)EntryLockFlag.View;
                IsLoading = false;
                cboProfile.Clear();
                List<ListContainer> lrecResult;//Declare the List Collection Class to Handle multiple List
                // ErrorHandle runs first and Execute only when it returns true; if either fails,
                // the lists and header fields keep their previous values apart from the cleared
                // profile combo.
                if (DeCompressor.ErrorHandle(e.Error, null, null, _SVCName) && DeCompressor.Execute(e.Result, out lrecResult, true, this.GetType().ToString(), MethodBase.GetCurrentMethod().Name))
                {
                    Helper.RoleButton(btnGroup,e.RoleButton);
                    // The response holds two containers: index 0 is the group list and index 1 the
                    // profile list.
                    _GroupList = DeCompressor.Execute<List<GroupMasterSC>>(lrecResult[0].ListItem, this.GetType().ToString());
                    _DbaProfile = DeCompressor.Execute<List<ProfileMasterSC>>(lrecResult[1].ListItem, this.GetType().ToString());
                    // Both lists must be non-empty; otherwise ID and name are blanked and focus
                    // goes to the button bar.
                    if (_GroupList != null && _GroupList.Count > 0 && _DbaProfile != null && _DbaProfile.Count > 0)
                    {
                        // The constructor's group ID wins when it exists in the list; otherwise
                        // the first group is shown.
                        if (lcgroupid != null && _GroupList.Any(x => x.CGROUPID == lcgroupid))
                        {
                            ctxtGroupID.Text = lcgroupid;
                            ctxtGroupName.Text = _GroupList.Where(x => x.CGROUPID == lcgroupid).FirstOrDefault().CGROUPNAME;
                            cboProfile.Text = _GroupList.Where(x => x.CGROUPID == lcgroupid).FirstOrDefault().CPROFILE;
                            if (CurrentCompany.Firmnumber != "UTI-000001")
                            {
                                cboSoftTyp.Clear();
                                cboSoftTyp.Text = _GroupList.Where(x => x.CGROUPID == lcgroupid).FirstOrDefault().CSOFTWARETYPE;
                            }
                        }
                        else
                        {
                            ctxtGroupID.Text = _GroupList.FirstOrDefault().CGROUPID;
                            ctxtGroupName.Text = _GroupList.FirstOrDefault().CGROUPNAME;
                            cboProfile.Text = _GroupList.FirstOrDefault().CPROFILE;
                            if (CurrentCompany.Firmnumber != "UTI-000001")
                            {
                                cboSoftTyp.Clear();
                                cboSoftTyp.Text = _GroupList.FirstOrDefault().CSOFTWARETYPE;
                            }
                        }
                        // Continues the load chain with the menu and role request for the shown
                        // group.
                        if (ctxtGroupID.Text != string.Empty)
                        {
                            mClient = ServiceFactory.CreateSystemSupportClient();
                            mClient.getMenuRoleDetailsCompleted += mClient_getMenuRoleDetailsCompleted;
                            mClient.getMenuRoleDetailsAsync(ctxtGroupID.Text);
                            grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = true;
                        }
                    }
                    else
                    {
                        ctxtGroupID.Text = ctxtGroupName.Text = string.Empty;
                        btnGroup.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Handles the menu and role response: turns off loading panels, filters the menus to the
        /// enabled set and binds each tree to its own section.
        /// </summary>
        void mClient_getMenuRoleDetailsCompleted(object sender, getMenuRoleDetailsCompletedEventArgs e)
        {
            try
            {
                mClient.getMenuRoleDetailsCompleted -= mClient_getMenuRoleDetailsCompleted;
                IsLoading = false;
                grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = false;
                List<ListContainer> lrecResult;
                if (DeCompressor.ErrorHandle(e.Error, null, null, _SVCName) && DeCompressor.Execute(e.Result, out lrecResult, true, this.GetType().ToString(), MethodBase.GetCurrentMethod().Name))
                {
                    // Index 0 holds the menus and index 1 the roles.
                    _MenuTreelist = DeCompressor.Execute<List<MenuMasterSC>>(lrecResult[0].ListItem, this.GetType().ToString());
                    _RolesList = DeCompressor.Execute<List<RoleMasterSC>>(lrecResult[1].ListItem, this.GetType().ToString());
                    // With no menus returned, the trees and grid keep the empty sources
                    // FillViewData set, while _RolesList still holds the new roles.
                    if (_MenuTreelist != null && _MenuTreelist.Count > 0)
                    {
                        // FinalLst can return an empty list, in which case every tree is bound to
                        // an empty sequence.
                        _MenuTreelist = FinalLst();
                        IEqualityComparer<MenuMasterSC> MenuComparer = new ListComparer();
                        // Each tree gets its own copy of the distinct menus filtered to the
                        // CMENUIN code of its section, e.g. "Mast" for treeListMastrCont.
                        treeListMastrCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "Mast");
                        treedaytodayCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "Dayto");
                        treeListQwriesCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "Quanevo");
                        treeListMainrepCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "MainR");
                        treeMISreportCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "MIS");
                        treeSysSupCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "SysSu");
                        treeGUtilityCont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "GenUt");
                        treePersAddonICont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "PerAdI");
                        treePersAddonIICont.ItemsSource = _MenuTreelist.Distinct(MenuComparer).ToList().Where(c => c.CMENUIN == "PerAdII");
                        // Before any menu is picked the grid shows every role.
                        grdRole.ItemsSource = _RolesList.ToList();
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Keeps only menus whose CBRLVLNAME followed by a comma occurs in the company's
        /// enabled-menu text; with no enabled-menu bytes the result is empty.
        /// </summary>
        List<MenuMasterSC> FinalLst()
        {
            List<MenuMasterSC> lo = new List<MenuMasterSC>();

            if (CurrentCompany.lcEnableMenu != null && CurrentCompany.lcEnableMenu.Length > 0)
            {
                // The bytes are decoded as UTF-16 little-endian text, read as a comma-separated
                // list of names.
                string lcEnableMenu = Encoding.Unicode.GetString(CurrentCompany.lcEnableMenu, 0, CurrentCompany.lcEnableMenu.Length);
                // This extra name is always appended, so a menu with that CBRLVLNAME passes
                // whenever the enabled text exists.
                lcEnableMenu += "brSystemSupp2138,";
                // The test is a substring match: with enabled text "brA,brB," a menu named "brA"
                // is kept, and so is one named "rA", because "rA," occurs inside it.
                lo = _MenuTreelist.AsEnumerable().Where(a => lcEnableMenu.Contains(a.CBRLVLNAME + ",")).ToList();
            }

            return lo;
        }
        /// <summary>
        /// FileUploadCompleted event Handles the insertion of files
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Only the "Uploaded" state starts the save call; any other state leaves
                // everything as it is.
                if (Convert.ToString(e.ItemInfo.State) == "Uploaded")
                {
                    string tstr = string.Empty;
                    // The software type is sent only for firms other than the fixed one; that firm
                    // sends an empty string.
                    if (CurrentCompany.Firmnumber != "UTI-000001")
                    {
                        tstr = cboSoftTyp.Text;
                    }
                    else
                    {
                        tstr = string.Empty;
                    }
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.UpdateInsertGroupCompleted += new EventHandler<UpdateInsertGroupCompletedEventArgs>(loWebServerMenu_UpdateInsertGroupCompleted);
                    // The server-side name differs from the uploaded one only by extension; the
                    // last argument is the first letter of CurrCRUDState, "I" for insert or "U"
                    // for update.
                    mClient.UpdateInsertGroupAsync(lcXmlFileName.Replace(".txt", ".xml"), ctxtGroupID.Text, ctxtGroupName.Text, cboProfile.Text, tstr, CurrCRUDState.Substring(0, 1));
                    IsLoading = true;

                    // The working lists are emptied so the next Save starts from nothing; the form
                    // itself is reloaded by the insert/update response.
                    _MenuTreelist.Clear();
                    _RolesList.Clear();
                    _GroupnewMRlist.Clear();
                    loString.Clear();
                    lcMRflag.Clear();
                    lcRestictflag.Clear();
                    lnMenuRoleUniqNo.Clear();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// On upload failure, clears the packed lists but keeps the menu and role selections, so a
        /// later Save starts from empty lists with the same selections, then cancels the
        /// transaction.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            IsLoading = false;
            _GroupnewMRlist.Clear();
            loString.Clear();
            lcMRflag.Clear();
            lcRestictflag.Clear();
            lnMenuRoleUniqNo.Clear();
            MessageHelper.Show(e.Message, "Upload");
            btnGroup.CancelTransaction();
        }

        /// <summary>
        /// Handles the insert, update or delete result; on success and on a service error alike,
        /// FillViewData reloads the form.
        /// </summary>
        void loWebServerMenu_UpdateInsertGroupCompleted(object sender, UpdateInsertGroupCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, null, null, _SVCName))
                {
                    // The message uses the full state word, e.g. "Record Group ID 'G1' Inserted
                    // successfully.".
                    MessageHelper.Show("Record Group ID '" + ctxtGroupID.Text + "' " + CurrCRUDState + " successfully.", "Record " + CurrCRUDState + " ", ctxtGroupID);
                    FillViewData();
                    btnGroup.CommitTransaction();
                    // Reset after commit so the next double-click browse is no longer blocked.
                    CurrCRUDState = "";
                }
                else
                {
                    // On a service error the reload runs and the transaction is cancelled instead
                    // of committed.
                    FillViewData();
                    btnGroup.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                btnGroup.CancelTransaction();
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region IBaseControl Members
        public string GetTitle()
        {
            return "Group Master";
        }
        /// <summary>
        /// Initial focus goes to the button bar.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return btnGroup; }
        }
        #endregion
        #region IDisposable Members
        /// <summary>
        /// Releases service clients, event subscriptions and references; after this call the fields
        /// and controls are null.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // Removing a new delegate instance works because delegates compare equal by target
                // and method.
                mClient.getGroupDetailsCompleted -= mClient_getGroupDetailsCompleted;
                mClient.getMenuRoleDetailsCompleted -= mClient_getMenuRoleDetailsCompleted;
                mClient.UpdateInsertGroupCompleted -= new EventHandler<UpdateInsertGroupCompletedEventArgs>(loWebServerMenu_UpdateInsertGroupCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (mOptionHis != null) { mOptionHis.Abort(); mOptionHis = null; }
            // mGridGenrater may be the latest browse instance, so this removes the subscription
            // from that one.
            mGridGenrater.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mGridGenrater_GridDoubleClickHandler);
            treeListMastView.NodeChanged -= new DevExpress.Xpf.Grid.TreeList.TreeListNodeChangedEventHandler(treeListMastView_NodeChanged);
            _GroupList = null;
            _MenuTreelist = null;
            _RolesList = null;
            _GroupnewMRlist = null;
            _DbaProfile = null;
            objUploader = null;
            lcMRflag = null;
            lcRestictflag = null;
            lcXmlFileName = null;
            lnMenuRoleUniqNo = null;
            CurrCRUDState = null;
            mGridGenrater = null;
            // myViewControl is closed before its reference is cleared below.
            myViewControl.Close();
            grdRole = null;
            _TempRole = null;
            _SoftwareTyp.Clear();
            _SoftwareTyp = null;
            btnGroup = null;
            if (cboProfile != null) { cboProfile.ItemsSource = null; cboProfile.DisplayMember = cboProfile.ValueMember = null; cboProfile = null; }
            if (cboSoftTyp != null) { cboSoftTyp.ItemsSource = null; cboSoftTyp.DisplayMember = cboSoftTyp.ValueMember = null; cboSoftTyp = null; }
            ctxtGroupID = ctxtGroupName = null;
            DaytodayTab = null;
            gcGrant = gcMasterCheckBox = gcRole = null;
            GeneralUtilityTab = null;
            myViewControl = null;
            layoutGroup4 = layoutGroup3 = layoutGroup1 = null;
            layoutItem3 = layoutItem2 = layoutItem1 = laySoftware = null;
            PersAddonTabII = PersAddonTabI = MISReportTab = MasterTab = MainReportTab = QweriesTab = PersAddonTabII = null;
            SysSupTab = null;
            tblRol = null;
            treeListMastrCont = treeListMainrepCont = treeGUtilityCont = treedaytodayCont = null;
            treeSyssupView = treeListMaineportView = treeGUtilityView = treedaytodayView = null;
            treePersAddonIView = treePersAddonIIView = treeMISrepView = treeListQweiesView = treeListMastView = null;
            treeSysSupCont = treePersAddonIICont = treePersAddonICont = treeMISreportCont = treeListQwriesCont = null;
            loString = null;
        }
        #endregion
        /// <summary>
        /// Select-all for the role grid: checks or clears every role that belongs to the menu of
        /// any role currently shown.
        /// </summary>
        private void nchkSelectAll_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (AddEditFlag == (int)EntryLockFlag.New || AddEditFlag == (int)EntryLockFlag.Modify)
            {
                // Acts only in Add or Edit and only when the grid has a source.
                if (grdRole.ItemsSource == null) return;
                // Every source this class assigns to the grid is a List<RoleMasterSC>, so the cast
                // keeps the same role objects.
                _TempRole = grdRole.ItemsSource as List<RoleMasterSC>;

                if ((bool)e.NewValue)
                {
                    foreach (var item in _TempRole)
                    {
                        // For each shown role, all roles with its NMENUINDEX become true; when the
                        // grid shows one menu's roles, those are exactly the roles changed.
                        _RolesList.Where(p => p.NMENUINDEX == item.NMENUINDEX).Select(x => x).ToList().ForEach(y => y.ROLEFLAG = (_RolesList.Contains(y) && y.ROLEFLAG == false) ? y.ROLEFLAG = true : y.ROLEFLAG);
                    }

                }
                else
                {
                    foreach (var item in _TempRole)
                    {
                        _RolesList.Where(p => p.NMENUINDEX == item.NMENUINDEX).Select(x => x).ToList().ForEach(y => y.ROLEFLAG = (_RolesList.Contains(y) && y.ROLEFLAG == true) ? y.ROLEFLAG = false : y.ROLEFLAG);
                    }
                }
                // Setting the source to null first forces the grid to rebind and show the changed
                // flags.
                grdRole.ItemsSource = null;
                grdRole.ItemsSource = _TempRole;
            }
        }

    }
}
