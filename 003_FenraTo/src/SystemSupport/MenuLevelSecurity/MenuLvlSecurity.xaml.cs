/*
 * Drives a user-security screen that runs in one of three modes chosen by the option string: plain
 * user and menu level security, operator-wise menu security (brMenuLevelS2781) and mobile login
 * control (brMenuLevelS2840). The constructor lays out the controls for the mode, wires the
 * btnBasic and btnMenu toolbar callbacks and starts an asynchronous load of users, firms and
 * profiles. Every server call follows the same pattern: create a client, attach a Completed
 * handler, start the Async call, then in the handler detach, decompress the ListContainer result
 * and bind it to grids, combos or the ten menu tree lists. Menu and mobile saves first upload a
 * compressed file of parallel lists and then ask the server to apply it. Shared fields such as
 * _UserList, _RoleList, _Menutree, CurrCRUDState and AddEditBtnStatus carry state between these
 * steps.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Ribbon;
using Model;
using System.Windows.Input;
using MasterProxy = FenraTo.MasterProxy;
using FenraTo.LDErrorWriter;
using System.Windows.Markup;
using System.Reflection;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class MenuLvlSecurity : BaseControl, IBaseControl, IComponentConnector
    {
        #region Declaration
        /// <summary>
        /// Holds the uploader for the pending menu or mobile-login file; its completion handler
        /// starts the server-side apply step.
        /// </summary>
        Uploader objUploader;
        /// <summary>
        /// Assigned only when the header check box in the user grid fires Loaded, so it stays null
        /// until that header has been shown.
        /// </summary>
        private CheckBox chkSelectAll;
        /// <summary>
        /// Treats two menu entries as equal when their naspuniqueid matches, so Distinct keeps the
        /// first entry per id; for ids 5, 5, 7 it yields two entries, 5 and 7.
        /// </summary>
        public class ListComparer : IEqualityComparer<MenuTreeSC>
        {
            public bool Equals(MenuTreeSC obj1, MenuTreeSC obj2)
            {
                // Equal ids give equal hash codes through GetHashCode below, which Distinct relies
                // on to group candidates before calling Equals.
                if (obj1.naspuniqueid == obj2.naspuniqueid)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            public int GetHashCode(MenuTreeSC obj1)
            {
                return obj1.naspuniqueid.GetHashCode();
            }
        }
        /// <summary>
        /// One SearchBox serves three jobs: generating the user and role grid columns, the
        /// mobile-login browse window and the hidden grid used for the Excel export.
        /// </summary>
        private SearchBox mGridGenrater = new SearchBox();
        int AddEditBtnStatus = 0;// 0-Select mode(read only) 1- Add mode(Add mode) 2-Edit mode(For User-Master) 5-Edit(for Menu-Save)
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// Outgoing payload for uploads; each StringArr holds one list, and the lists are added in
        /// a fixed order so that index i of each list describes the same menu or the same operator.
        /// </summary>
        List<StringArr> loString = new List<StringArr>();
        List<string> lcOperator = new List<string>();
        List<string> lcRestrict = new List<string>();
        List<string> lcmenuprompt = new List<string>();
        /// <summary>
        /// These lists are cleared and refilled on every menu save, one entry per distinct menu
        /// sent.
        /// </summary>
        List<int> lnitemmenu = new List<int>();
        List<string> lclevelname = new List<string>();
        List<int> lnmenuorderno = new List<int>();
        List<int> lnasluniqueid = new List<int>();
        List<string> lcaspopt = new List<string>();
        /// <summary>
        /// Users, roles, firms and menu tree as last returned by the server; the role and menu
        /// lists are replaced on each getRoleGridDetails reply.
        /// </summary>
        List<MenuLvlSC> _UserList = new List<MenuLvlSC>();
        List<MenuRolSC> _RoleList = new List<MenuRolSC>();
        List<GetFirmMaster> _Firm = new List<GetFirmMaster>();
        List<MenuTreeSC> _Menutree = new List<MenuTreeSC>();
        /// <summary>
        /// Set to "Inserted", "Updated" or "Deleted" by the toolbar callbacks just before the
        /// matching handler runs; save, delete and the completion message all read it.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string lcFieldHeader = string.Empty;
        /// <summary>
        /// The mobile-login record picked in the browse window; delete edits and sends this same
        /// object.
        /// </summary>
        filedirectory _filedirect = null;
        string lnColumnWidth = string.Empty;       
        List<MenuLvlSC> chkusernamegrd = new List<MenuLvlSC>();
        
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// Replaced by a new client before each request, so a Completed handler detaches from
        /// whichever client the field holds at that moment.
        /// </summary>
        SystemSupportProxy.SystemSupportServiceClient mClient = null;
        MasterProxy.MasterServiceClient mClient1 = null;
        List<ProfileSC> _Profile = new List<ProfileSC>();
        /// <summary>
        /// The option string passed in; compared against two literal values throughout, with any
        /// other value meaning the plain user security mode.
        /// </summary>
        string OptionType = string.Empty;
        string tcMultiOperator = string.Empty;
        List<tbllds> lstShortcutInfo = null;
        #endregion
        #region Constructor
        /// <summary>
        /// The steps run in order: layout for the mode, toolbar wiring, user load, grid columns,
        /// shortcut list. FillViewData sets _CurrCRUDControl to btnBasic, so that is the current
        /// toolbar when construction ends.
        /// </summary>
        public MenuLvlSecurity(string OptType)
        {
            OptionType = OptType;
            if (OptionType == "brMenuLevelS2840")
                ActAsTabControl = true;
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            _CurrCRUDControl = btnMenu;
            EnableDisableControl();
            CrudNavigation();
            FillViewData();
            GenUserGrid();
            GenRoleGrid();
            ShortCutBind();
            // In mobile-login mode the constructor ends by calling CommitTransaction on btnBasic
            // after the user load has been started.
            if (OptionType == "brMenuLevelS2840")
                btnBasic.CommitTransaction();
        }
        #endregion
        #region Function

        /// <summary>
        /// Adjusts visibility, sizes and enabled state for the mode. The operator-wise mode enables
        /// the menu trees and starts a menu load at once; the mobile mode hides menus and roles and
        /// shows the device and registration fields; only the plain mode hooks the user grid's
        /// focused-row event.
        /// </summary>
        void EnableDisableControl()
        {
            grdUsr.Width = 350;
            if (OptionType == "brMenuLevelS2781")
            {
                btnMenu.ShowEdit = false;
                btnMenu.SetEnable(ButtonType.Excel, true);
                cbcFirm.IsEnabled = true;
                lyRestriction.Visibility = System.Windows.Visibility.Visible;
                lygSelect.Width = 400;
                lygSelect.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                userDLayoutgroup.Visibility = System.Windows.Visibility.Collapsed;
                layoutItem14.Visibility = layoutItem11.Visibility = layoutItem0.Visibility = Visibility.Collapsed;
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                // The last argument returns as e.UserState and selects the "ShowSelect" branch in
                // mClient_getRoleGridDetailsCompleted; the user name box is normally still empty
                // at this point.
                mClient.getRoleGridDetailsAsync(ctxtUsername.Text, OptionType, "ShowSelect");
                treeListMastView.IsEnabled = treedaytodayView.IsEnabled = treeListQweiesView.IsEnabled = treeMISrepView.IsEnabled = treeListMaineportView.IsEnabled = treeSyssupView.IsEnabled = treeGUtilityView.IsEnabled = treePersAddonIView.IsEnabled = treePersAddonIIView.IsEnabled = treePersAddonIIIView.IsEnabled = true;
                // Trees are unbound and show a loading panel until the reply rebinds them.
                treeListMastrCont.ItemsSource = treedaytodayCont.ItemsSource = treeListQwriesCont.ItemsSource = treeListMainrepCont.ItemsSource = treeMISreportCont.ItemsSource = treeSysSupCont.ItemsSource = treeGUtilityCont.ItemsSource = treePersAddonICont.ItemsSource = treePersAddonIICont.ItemsSource = treePersAddonIIICont.ItemsSource = null;
                treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = treePersAddonIIICont.ShowLoadingPanel = true;

            }
            else if (OptionType == "brMenuLevelS2840")// Mobile login
            {
                cbcFirm1.IsEnabled = true;
                btnBasic.ShowExcel = false;
                btnBasic.SetEnable(ButtonType.Excel, true);
                layoutItem6.Visibility = Visibility.Collapsed;
                lgfirmobil.Visibility = System.Windows.Visibility.Visible;
                userDLayoutgroup.Visibility = System.Windows.Visibility.Visible;
                lgfirmobil.Width = 280;
                TabHeader = "Mobile Login Control";
                MenuGroup.Visibility = lgroleuser.Visibility = grdRole.Visibility = Visibility.Collapsed;
                userDLayoutgroup.Width = 350;
                btnBasic.ShowBrowse = true;
                layallowusertosave.Visibility = layallowregno.Visibility = layregno.Visibility = layDevInfo.Visibility = Visibility.Visible;
                // Hide
                layoutItem3.Visibility = layoutItem8.Visibility = layoutItem5.Visibility = layoutItem9.Visibility = layoutItem4.Visibility = layoutItem1.Visibility = layoutItem2.Visibility = System.Windows.Visibility.Collapsed;
                lauallowlogin.Visibility = System.Windows.Visibility.Visible;
                lygSelect.Width = 400;
                lygSelect.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                layoutItem14.Visibility = layoutItem11.Visibility = lyRestriction.Visibility = System.Windows.Visibility.Collapsed;
                lgmenusname.Visibility = System.Windows.Visibility.Collapsed;
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                mClient.getRoleGridDetailsAsync(ctxtUsername.Text, OptionType, "ShowSelect");
            }
            else
                tblUsr.FocusedRowChanged += new FocusedRowChangedEventHandler(tblUsr_FocusedRowChanged);
        }
        /// <summary>
        /// Fills the shortcut help grid; the first six rows are shared, and the last row is Browse
        /// in mobile mode and Excel in the other modes, matching the button each mode shows.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            if (OptionType == "brMenuLevelS2840")
                lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            else
                lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Resets the selection combos and grid filters and reloads users, firms and profiles;
        /// IsLoading stays true until mClient_getUserDetailsCompleted clears it. Cancel on both
        /// toolbars and each successful save come back here.
        /// </summary>
        void FillViewData()
        {
            _CurrCRUDControl = btnBasic;
            cboUserSelRole.Clear();
            cboMenuasuser.Clear();
            grdUsr.ItemsSource = cboUserSelRole.ItemsSource = cboMenuasuser.ItemsSource = null;
            grdUsr.FilterString = grdRole.FilterString = string.Empty;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getUserDetailsCompleted += new EventHandler<SystemSupportProxy.getUserDetailsCompletedEventArgs>(mClient_getUserDetailsCompleted);
            mClient.getUserDetailsAsync(string.Empty);
            if (OptionType == "brMenuLevelS2840")
            {
                _CurrCRUDControl.Focus();
            }
            IsLoading = true;
        }
        /// <summary>
        /// Add, Edit and Delete set CurrCRUDState before their handler runs, because
        /// btnBasic_SaveClick and the completion message read it later. Each callback returns true,
        /// and both toolbars share Validate.
        /// </summary>
        void CrudNavigation()
        {
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnBasic.CancelFunc = () => { FillViewData(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            btnMenu.EditFunc = () => { CurrCRUDState = "Updated"; btnMenu_EditClick(); return true; };
            btnMenu.SaveFunc = () => { btnMenu_SaveClick(); return true; };
            btnMenu.CancelFunc = () => { FillViewData(); return true; };
            btnBasic.ValidateFunc = Validate;
            btnMenu.ValidateFunc = Validate;
        }
        #endregion
        #region BTN Basic              
        /// <summary>
        /// Opens the browse window with a loading panel, then requests mobile-login records;
        /// mClient1_getTermCompleted fills the grid when the reply arrives.
        /// </summary>
        private void btnBasic_BrowseClick()
        {
            IsLoading = true;
            if (mGridGenrater == null)
                mGridGenrater = new SearchBox();
            mGridGenrater.GridControl.FilterString = string.Empty;
            mGridGenrater.GridDoubleClickHandler += new SearchBox.GridRowSelected(mGridGenrater_GridDoubleClickHandler);
            GenerateBrowseWindow();
            mGridGenrater.Open(true);
            mGridGenrater.GridControl.ShowLoadingPanel = true;            
            mClient1 = ServiceFactory.CreateMasterClient();
            mClient1.getTermCompleted += new EventHandler<MasterProxy.getTermCompletedEventArgs>(mClient1_getTermCompleted);
            // The call is asked for the mobile option string; the reply's fourth container holds
            // the records.
            mClient1.getTermAsync(string.Empty, 0, "", "brMenuLevelS2840");           
            btnBasic.CancelTransaction();

        }
        /// <summary>
        /// Copies the chosen mobile-login record into the form. Only a data row, with a handle of 0
        /// or above, is used, so nothing changes when no row is focused.
        /// </summary>
        private void mGridGenrater_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            if (mGridGenrater.GridControl.View.FocusedRowHandle >= 0)
            {
                filedirectory lineEle = mGridGenrater.GridControl.SelectedItem as filedirectory;
                LayoutRoot.DataContext = lineEle;
                _filedirect = lineEle;
                cbcFirm1.Text = lineEle.cFirmnumber;
                // callowclient set to 1 checks the allow-login box; any other value unchecks it.
                if (lineEle.callowclient == 1) { chkAllowlogin.IsChecked = true; }
                else { chkAllowlogin.IsChecked = false; }
                // Convert.ToBoolean maps 0 to false and any other number to true.
                chkAllowusertosave.IsChecked = Convert.ToBoolean(lineEle.NALLOWUSERTOSAVE);
                chkAllowrehno.IsChecked = Convert.ToBoolean(lineEle.NALLOWREGISTEREDLOGIN);
                txtregno.Text = lineEle.CREGISTEREDNUMBER;
                txtDevInfo.Text = lineEle.CDEVICEINFO;                                          
                // Selecting the first tab again after the current dispatcher work finishes keeps
                // the form tab in front once the window has handled the double click.
                Dispatcher.BeginInvoke(new Action(() => { TabControl.SelectedIndex = 0; }));
            }
        }       
        /// <summary>
        /// The seven arrays are positional: entry i of each array describes column i, so firm is
        /// 100 wide, of type C and bound to cFirmnumber. Adding a column means adding one entry to
        /// every array.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mGridGenrater.SetTitle("Browse Mobile Login Window");
            mGridGenrater.SetFieldHeader(new string[7] { "Firm", "Operator", "Allow Mobile Login", "Allow User To Save", "Allow Registere Login", "Registered No", "Device Info" });
            mGridGenrater.SetColumnWidth(new string[7] { "100", "80", "60", "70", "70", "80", "100" });
            mGridGenrater.SetDataType(new string[7] { "C", "C", "N", "N", "N", "C", "C" });
            mGridGenrater.SetFieldName(new string[7] { "cFirmnumber", "tcoperator", "callowclient", "NALLOWUSERTOSAVE", "NALLOWREGISTEREDLOGIN", "CREGISTEREDNUMBER", "CDEVICEINFO" });
            mGridGenrater.SetColumnVisible(new string[7] { "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mGridGenrater.SetColumnSummary(new string[7] { "N", "N", "N", "N", "N", "N", "N" });
        }
        /// <summary>
        /// Detaches first, then binds the fourth result container as filedirectory rows and shows
        /// the grid as a new tab. Failures during decompression or binding are written to the error
        /// log.
        /// </summary>
        private void mClient1_getTermCompleted(object sender, MasterProxy.getTermCompletedEventArgs e)
        {
            IsLoading = false;
            mClient1.getTermCompleted -= new EventHandler<MasterProxy.getTermCompletedEventArgs>(mClient1_getTermCompleted);
            try
            {
                List<ListContainer> lResultToCompany = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lResultToCompany, true, "", ""))
                {
                    List<filedirectory> outgoinData = DeCompressor.Execute<List<filedirectory>>(lResultToCompany[3].ListItem, "");
                    mGridGenrater.GridControl.ItemsSource = outgoinData;
                    mGridGenrater.GridControl.ShowLoadingPanel = false;
                    AddTabItem(mGridGenrater.GridControl, string.Format("{0} - Browse Window", TitleHint));
                    mGridGenrater.GridControl.Focus();
                }
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }
        /// <summary>
        /// Shows the validation errors and returns false when any bound control is invalid; both
        /// toolbars call it before saving.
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
        /// <summary>
        /// Puts the user section in view-only state: the password, role-copy and menu controls are
        /// disabled, the role Grant column is locked and the user grid is usable for picking a row.
        /// AddEditBtnStatus goes back to 0, so the password check boxes stop reacting.
        /// </summary>
        private void UserMenuCreReadonlyFunc()
        {
            #region Readonly

            cboUserSelRole.IsEnabled = ctxtPassword.IsEnabled = ctxtConfirPassword.IsEnabled = treeListMastView.IsEnabled = treedaytodayView.IsEnabled = treeListQweiesView.IsEnabled = treeMISrepView.IsEnabled = treeListMaineportView.IsEnabled = treeSyssupView.IsEnabled = treeGUtilityView.IsEnabled = treePersAddonIView.IsEnabled = treePersAddonIIView.IsEnabled = treePersAddonIIIView.IsEnabled = cboMenuasuser.IsEnabled = false;
            cbcFirm.IsEnabled = false;
            ctxtUsername.IsReadOnly = chkAccLock.IsReadOnly = chkAdminRol.IsReadOnly = chkPassRest.IsReadOnly = chkPasswExp.IsReadOnly = true;
            grdRole.Columns["AccessFlag"].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdUsr.IsEnabled = true;
            ccboProfile.IsEnabled = false;
            cboMenuasuser.Text = cboUserSelRole.Text = string.Empty;
            myViewControl.IsEnabled = true;
            AddEditBtnStatus = 0;

            #endregion
        }
        /// <summary>
        /// Column specs are pipe-separated strings whose positions line up, so "User Name|Select"
        /// with widths "190|60" gives two columns. Data type K makes a check box column; in the two
        /// multi-user modes it binds NSelect, which the saves read to find the selected operators.
        /// </summary>
        void GenUserGrid()
        {
            if (OptionType == "brMenuLevelS2781" || OptionType == "brMenuLevelS2840")
            {
                lcFieldHeader = "User Name|Select";
                lnColumnWidth = "190|60";
                lcDataType = "C|K";
                lcFieldName = "username|NSelect";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";

            }
            else
            {
                lcFieldHeader = "User Name|Mobile|Email ID";
                lnColumnWidth = "190|120|120";
                lcDataType = "C|C|C";
                lcFieldName = "username|";
                lcColumnVisible = "Y|N|N";
                lcColumnSummary = "N|N|N";
            }
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdUsr, "", false, "", "");
            if (OptionType == "brMenuLevelS2840" || OptionType == "brMenuLevelS2781")
            {
                // The header template supplies the select-all check box, whose Loaded event stores
                // it in chkSelectAll.
                grdUsr.Columns["NSelect"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
                grdUsr.Columns["NSelect"].Width = 125;
            }
        }
        /// <summary>
        /// Role grid: code, description and the Grant check box bound to AccessFlag, which is
        /// editable only in add or edit.
        /// </summary>
        void GenRoleGrid()
        {
            lcFieldHeader = "Role Code|Role Name|Grant";
            lnColumnWidth = "115|140|50";
            lcDataType = "C|C|K";
            lcFieldName = "granted_role|croledescription|AccessFlag";
            lcColumnVisible = "Y|Y|Y";
            lcColumnSummary = "N|N|N";
            mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdRole, "", false, "", "");
        }
        /// <summary>
        /// Sets up the hidden SearchBox grid for export with two columns, role name and the Y/N
        /// text of the grant flag.
        /// </summary>
        void GenerateExcelRole()
        {
            mGridGenrater.GridControl.FilterString = string.Empty;
            mGridGenrater.GridView.ShowGroupPanel = false;
            mGridGenrater.Width = 300;
            mGridGenrater.KeepPosition = false;
            mGridGenrater.SetFieldHeader(new string[2] { "Role Name", "Grant" });
            mGridGenrater.SetColumnWidth(new string[2] { "240", "65" });
            mGridGenrater.SetDataType(new string[2] { "C", "C" });
            mGridGenrater.SetFieldName(new string[2] { "croledescription", "AccessFlagYN" });
            mGridGenrater.SetColumnVisible(new string[2] { "Y", "Y" });
            mGridGenrater.SetColumnSummary(new string[2] { "N", "N" });
            mGridGenrater.GridControl.ShowLoadingPanel = true;
        }
        #region Master
        /// <summary>
        /// Mobile mode only clears the login form and unlocks firm and user selection. The other
        /// modes enter add state (AddEditBtnStatus 1): they request an empty role grid for a blank
        /// user, clear every user field, lock the user grid and menu toolbar, and focus the user
        /// name after pending layout work.
        /// </summary>
        void AddFunction()
        {
            if (OptionType == "brMenuLevelS2840")
            {
                chkAllowlogin.IsReadOnly = false;
                chkAllowlogin.IsChecked = false;
                chkSelectAll.IsEnabled = true;
                chkAllowrehno.IsChecked = false;
                chkAllowusertosave.IsChecked = false;
                txtregno.Text = txtDevInfo.Text = string.Empty;
                grdUsr.IsEnabled = true;
                cbcFirm1.IsEnabled = true;
                cbcFirm1.Text = string.Empty;
            }
            else
            {
                AddEditBtnStatus = 1;
                ccboProfile.IsEnabled = true; // for active the cbcprofile 
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                string strBuild = string.Empty;
                // A blank user name with "ShowAdd" brings back the role list to tick; the reply
                // only rebinds the role grid.
                mClient.getRoleGridDetailsAsync(strBuild, OptionType, "ShowAdd");
                grdRole.ItemsSource = null;
                grdRole.ShowLoadingPanel = true;
                ctxtMobile.Text = string.Empty;
                ctxtEmailID.Text = string.Empty;
                ctxtMobile.IsEnabled = true;
                ctxtEmailID.IsEnabled = true;
                ctxtMobile.IsReadOnly = false;
                ctxtEmailID.IsReadOnly = false;
                ctxtUsername.Text = string.Empty;
                ctxtPassword.Text = string.Empty;
                ctxtConfirPassword.Text = string.Empty;
                // In add mode the reset box is unchecked and locked, while both password fields
                // stay enabled, so a new password is always entered.
                chkPassRest.IsReadOnly = true;
                chkPassRest.IsChecked = false;
                ctxtUsername.IsReadOnly = false;
                ctxtPassword.IsEnabled = true;
                ctxtConfirPassword.IsEnabled = true;
                chkAccLock.IsReadOnly = false;
                chkAccLock.IsChecked = false;
                chkPasswExp.IsChecked = false;
                chkPasswExp.IsReadOnly = true;
                chkAdminRol.IsChecked = false;
                chkAdminRol.IsReadOnly = true;
                grdRole.Columns["AccessFlag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                btnMenu.IsEnabled = false;
                myViewControl.IsEnabled = false;
                grdUsr.IsEnabled = false;
                cboUserSelRole.IsEnabled = true;
                cboMenuasuser.IsEnabled = false;
                cbcFirm.IsEnabled = false;
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtUsername.Focus();
                });
            }
        }
        void btnBasic_AddClick()
        {
            AddFunction();
        }
        /// <summary>
        /// Mobile mode clears the form as in add. The other modes enter edit state
        /// (AddEditBtnStatus 2): user name locked, profile enabled, password fields disabled until
        /// the reset box is checked, lock, expiry, admin and reset boxes editable and roles
        /// grantable.
        /// </summary>
        void EditFunction()
        {
            if (OptionType == "brMenuLevelS2840")
            {
                cbcFirm1.Text = string.Empty;
                chkAllowlogin.IsChecked = false;
                chkSelectAll.IsEnabled = true;
                chkAllowrehno.IsChecked = false;
                chkAllowusertosave.IsChecked = false;
                txtregno.Text = txtDevInfo.Text = string.Empty;
                grdUsr.IsEnabled = true;
                cbcFirm1.IsEnabled = true;
            }
            else
            {
                AddEditBtnStatus = 2;
                btnMenu.IsEnabled = false;
                ctxtMobile.IsEnabled = true;
                ctxtEmailID.IsEnabled = true;
                ctxtMobile.IsReadOnly = false;
                ctxtEmailID.IsReadOnly = false;
                myViewControl.IsEnabled = grdUsr.IsEnabled = false;
                ctxtUsername.IsReadOnly = ccboProfile.IsEnabled = true;
                // Chained assignment sets all three properties to false: both password fields are
                // disabled, and the account lock box becomes editable.
                ctxtPassword.IsEnabled = ctxtConfirPassword.IsEnabled = chkAccLock.IsReadOnly = false;
                chkPasswExp.IsReadOnly = chkAdminRol.IsReadOnly = chkPassRest.IsReadOnly = false;
                grdRole.Columns["AccessFlag"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                cboUserSelRole.IsEnabled = true;
                cboMenuasuser.IsEnabled = cbcFirm.IsEnabled = false;
                Dispatcher.BeginInvoke(() =>
                {
                    ccboProfile.Focus();
                });
            }
        }
        void btnBasic_EditClick()
        {
            EditFunction();
        }
        /// <summary>
        /// Mobile mode builds the selected-operator list and uploads it; the server apply step runs
        /// from objUploader_FileUploadCompleted. Other modes check the form in order and call
        /// ExProcMenuLvlSec with the role list and Y/N flags; each failed check shows a message and
        /// cancels the toolbar transaction.
        /// </summary>
        void btnBasic_SaveClick()
        {
            if (OptionType == "brMenuLevelS2840")
            {
                cbcFirm1.IsReadOnly = chkAllowlogin.IsReadOnly = false;
                grdUsr.IsEnabled = true;
                // Reads the grid's bound list, so the selection covers every row with NSelect set,
                // whether or not it passes the grid filter.
                List<string> lcOperator = (grdUsr.ItemsSource as List<MenuLvlSC>).Where(p => p.NSelect == true).ToList().Select(q => q.username).ToList();
                if (lcOperator.Count == 0)
                {
                    AppControls.MessageHelper.Show("Please Select at least one User");
                    btnMenu.CurrCRUDStyle = CRUDStyle.Reset;
                    return;
                }
                loString.Clear();
                loString.Add(new StringArr { strArr = lcOperator });
                // A fresh Guid keeps each upload's file name distinct; the later call swaps .txt
                // for .xml in the same name.
                lcXmlFileName = "MobileLogin" + Guid.NewGuid().ToString() + ".txt";
                var serializedmeneuString = ServerSerialization.Client.Serialize(loString);
                var loginByteArray = DeCompressor.GetCompressedByteArray(serializedmeneuString);
                objUploader = new Uploader(lcXmlFileName, loginByteArray);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.StartUpload();
                return;
            }
            if (CurrCRUDState == "Inserted")
            {
                // Duplicate check on insert trims both sides and compares exactly, so "ann "
                // matches "ann" but "Ann" does not.
                MenuLvlSC result = _UserList.Where(x => x.username.Trim() == ctxtUsername.Text.Trim()).FirstOrDefault();
                if (result != null)
                {
                    MessageHelper.Show("User Name already Exists", "User Name Problem", ctxtUsername);
                    btnBasic.CancelTransaction();
                    return;
                }
            }
            if (chkPassRest.IsChecked == true && (string.IsNullOrWhiteSpace(ctxtPassword.Text) || string.IsNullOrWhiteSpace(ctxtConfirPassword.Text)))
            {
                MessageHelper.Show("User's Password and Confirm Password cannot be left Empty", "Empty Password Problem", ctxtUsername);
                btnBasic.CancelTransaction();
                return;
            }
            else if (CurrCRUDState.Substring(0, 1) != "U" && (string.IsNullOrWhiteSpace(ctxtPassword.Text) || string.IsNullOrWhiteSpace(ctxtConfirPassword.Text)))
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("User's Password and Confirm Password cannot be left Empty", "Empty Password Problem", ctxtPassword);
                return;
            }
            else if (ctxtPassword.Text != ctxtConfirPassword.Text)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("User's Password and Confirm Password should be the same", "Password Mismatch Problem", ctxtConfirPassword);
                return;
            }
            else if (chkAdminRol.IsChecked == true)
            {
                btnBasic.CancelTransaction();
                MessageHelper.Show("Please Uncheck the Admin Role to Assign Other Roles", "Role Save", chkAdminRol);
                return;
            }
            string lcmobile = ctxtMobile.Text;
            string lcemailid = ctxtEmailID.Text;
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.ExProcMenuLvlSecCompleted += new EventHandler<SystemSupportProxy.ExProcMenuLvlSecCompletedEventArgs>(mProcMaster_ExProcMenuLvlSecCompleted);
            var serializedLogicParameter = ServerSerialization.Client.Serialize(_RoleList);
            var byteArray = DeCompressor.GetCompressedByteArray(serializedLogicParameter);
            // The whole role list goes with its AccessFlag values; both passwords are sent as
            // Base64 text of their UTF-8 bytes and each check box becomes "Y" or "N".
            mClient.ExProcMenuLvlSecAsync(byteArray, Convert.ToString(CurrCRUDState), ctxtUsername.Text.Trim(), EncodePasswordToBase64(ctxtPassword.Text), EncodePasswordToBase64(ctxtConfirPassword.Text), ccboProfile.Text, chkPasswExp.IsChecked == true ? "Y" : "N", chkAccLock.IsChecked == true ? "Y" : "N", chkAdminRol.IsChecked == true ? "Y" : "N", chkPassRest.IsChecked == true ? "Y" : "N", lcmobile, lcemailid);
            IsLoading = true;
        }
        /// <summary>
        /// Returns the Base64 form of the UTF-8 bytes; "ab" gives the bytes 0x61 0x62 and the text
        /// "YWI=". Any exception, including a null password, is rethrown as a plain Exception with
        /// the message prefixed.
        /// </summary>
        public static string EncodePasswordToBase64(string password)
        {
            try
            {
                byte[] encDataByte = new byte[password.Length];
                encDataByte = System.Text.Encoding.UTF8.GetBytes(password);
                return Convert.ToBase64String(encDataByte);
            }
            catch (Exception ex)
            {
                throw new Exception("Error in base64Encode" + ex.Message);
            }
        }
        /// <summary>
        /// Exports the current role list for the shown user to Excel. The shared SearchBox is given
        /// export columns and the role list, and Hide is called before and after Open so its window
        /// does not stay shown while its grid is exported.
        /// </summary>
        void btnBasic_ExcelClick()
        {
            if (_UserList != null && _UserList.Count > 0)
            {
                GenerateExcelRole();
                mGridGenrater.GridControl.ItemsSource = _RoleList;
                mGridGenrater.Hide();
                mGridGenrater.Open(true);
                mGridGenrater.Hide();
                if (mGridGenrater.GridControl.VisibleRowCount > 0)
                {
                    this.Cursor = Cursors.Wait;
                    // Pipe-separated title lines for the sheet: financial year, user name and
                    // profile.
                    string filterpane = "User Master for the For F.Y." + CurrentCompany.FinancialYear + "|" + "User Name : " + ctxtUsername.Text + "|" + "Profile :" + ccboProfile.Text;
                    // Columns and colors pair by position: croledescription is Cyan and
                    // AccessFlagYN is Yellow.
                    string coloredcolumn = "croledescription|AccessFlagYN|";
                    string coloredcolor = "Cyan|Yellow|";
                    string result = TalteTra.ExportToExcel.ExportDataGrid(mGridGenrater.GridControl, "User", "User", filterpane, CurrentCompany.Telnofen, coloredcolumn, coloredcolor, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(result))
                    {
                        MessageHelper.Show(result, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                mGridGenrater.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }
        /// <summary>
        /// Mobile mode needs a record chosen through the browse window (it sets
        /// LayoutRoot.DataContext); the record is given the current firm and a comma-joined list of
        /// selected users, such as "u1,u2", and sent with "D" and "Delete". Other modes send only
        /// the roles with AccessFlag 1 to ExProcMenuLvlSec with the "Deleted" state.
        /// </summary>
        void btnBasic_DeleteClick()
        {
            if (OptionType == "brMenuLevelS2840")
            {
                if (LayoutRoot.DataContext != null)
                {
                    _filedirect.cFirmnumber = cbcFirm1.Text.ToString();
                    string lcopoertor = string.Join(",", (grdUsr.ItemsSource as List<MenuLvlSC>).Where(p => p.NSelect == true).ToList().Select(q => q.username).ToArray());
                    _filedirect.tcoperator = lcopoertor;
                    mClient1 = ServiceFactory.CreateMasterClient();
                    mClient1.insertfiledirectCompleted += new EventHandler<MasterProxy.insertfiledirectCompletedEventArgs>(mClient1_insertfiledirectCompleted);
                    mClient1.insertfiledirectAsync(_filedirect, CurrCRUDState.Substring(0, 1), "Delete");
                }
                else
                {
                    AppControls.MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }

            }
            else
            {
                if (_UserList.Count > 0 && _UserList != null)
                {
                    string lcmobile = ctxtMobile.Text;
                    string lcemailid = ctxtEmailID.Text;
                    mClient = ServiceFactory.CreateSystemSupportClient();
                    mClient.ExProcMenuLvlSecCompleted += new EventHandler<SystemSupportProxy.ExProcMenuLvlSecCompletedEventArgs>(mProcMaster_ExProcMenuLvlSecCompleted);
                    List<MenuRolSC> borole = _RoleList.Where(row => row.AccessFlag == 1).ToList();
                    var serializedLogicParameter = ServerSerialization.Client.Serialize(borole);
                    var byteArray = DeCompressor.GetCompressedByteArray(serializedLogicParameter);
                    mClient.ExProcMenuLvlSecAsync(byteArray, Convert.ToString(CurrCRUDState), ctxtUsername.Text, ctxtPassword.Text, ctxtConfirPassword.Text, ccboProfile.Text, chkPasswExp.IsChecked == true ? "Y" : "N", chkAccLock.IsChecked == true ? "Y" : "Y", chkAdminRol.IsChecked == true ? "Y" : "N", chkPassRest.IsChecked == true ? "Y" : "N", lcmobile, lcemailid);
                    IsLoading = true;
                }
                else
                {
                    AppControls.MessageHelper.Show("Table does not contain any records for deletion", "Delete Problem");
                }
            }
        }
        /// <summary>
        /// Enters menu edit state (AddEditBtnStatus 5). UserMenuCreReadonlyFunc runs first, because
        /// it disables the trees and menu combo; the lines after it turn the menu side back on and
        /// keep the user side locked.
        /// </summary>
        void btnMenu_EditClick()
        {
            btnBasic.IsEnabled = false;
            UserMenuCreReadonlyFunc();
            myViewControl.IsEnabled = true;
            grdUsr.IsEnabled = false;
            cboUserSelRole.IsEnabled = false;
            cboMenuasuser.IsEnabled = true;
            cbcFirm.IsEnabled = true;
            AddEditBtnStatus = 5;
            myViewControl.Focus();
            treeListMastView.IsEnabled = treedaytodayView.IsEnabled = treeListQweiesView.IsEnabled = treeMISrepView.IsEnabled = treeListMaineportView.IsEnabled = treeSyssupView.IsEnabled = treeGUtilityView.IsEnabled = treePersAddonIView.IsEnabled = treePersAddonIIView.IsEnabled = treePersAddonIIIView.IsEnabled = true;
        }
        /// <summary>
        /// Sends menu rights as seven parallel lists, one entry per distinct menu id, plus the
        /// selected operators in operator-wise mode. The bytes are uploaded as a file, and
        /// objUploader_FileUploadCompleted asks the server to apply it.
        /// </summary>
        void btnMenu_SaveClick()
        {
            ListComparer comparer = new ListComparer();
            if (OptionType == "brMenuLevelS2781")
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
            }
            List<MenuTreeSC> lstMenu = _Menutree.Distinct(comparer).ToList();
            lcRestrict.Clear();
            lcmenuprompt.Clear();
            lnitemmenu.Clear();
            lclevelname.Clear();
            lnmenuorderno.Clear();
            lnasluniqueid.Clear();
            lcaspopt.Clear();
            for (int nRecNo = 0; nRecNo < lstMenu.Count; nRecNo++)
            {
                // only the restricted menus are sent for operator wise security
                if (OptionType == "brMenuLevelS2781" && lstMenu[nRecNo].crestrict != true)
                    continue;
                // Items from Distinct are the same objects held in _Menutree, so a null flag set
                // to true here also changes the shared tree entry.
                if (lstMenu[nRecNo].crestrict == null)
                    lstMenu[nRecNo].crestrict = true;
                // Operator-wise mode uses one Yes/No choice for every menu sent; other modes
                // invert each tree flag, so true, including a former null, becomes "N" and false
                // becomes "Y".
                if (OptionType == "brMenuLevelS2781")
                    lcRestrict.Add(cmbRestriction.DisplayText == "Yes" ? "Y" : "N");
                else
                    lcRestrict.Add(lstMenu[nRecNo].crestrict == true ? "N" : "Y");
                lcmenuprompt.Add(lstMenu[nRecNo].cprompt);
                lnitemmenu.Add(lstMenu[nRecNo].nitemnumber);
                lclevelname.Add(lstMenu[nRecNo].clevelname);
                lnmenuorderno.Add(lstMenu[nRecNo].nmenuorder);
                lnasluniqueid.Add(lstMenu[nRecNo].naspuniqueid);
                lcaspopt.Add(lstMenu[nRecNo].cAspopt);
            }
            loString.Clear();
            loString.Add(new StringArr { strArr = lcRestrict });
            loString.Add(new StringArr { strArr = lcmenuprompt });
            loString.Add(new StringArr { IntArr = lnitemmenu });
            loString.Add(new StringArr { strArr = lclevelname });
            loString.Add(new StringArr { IntArr = lnmenuorderno });
            loString.Add(new StringArr { IntArr = lnasluniqueid });
            loString.Add(new StringArr { strArr = lcaspopt });
            // Operator-wise mode adds the chosen operators as an eighth list; with none chosen it
            // shows a message and stops before uploading.
            if (OptionType == "brMenuLevelS2781")
            {
                List<string> lcSelOperator = (grdUsr.ItemsSource as List<MenuLvlSC>).Where(p => p.NSelect == true).ToList().Select(q => q.username).ToList();
                if (lcSelOperator.Count == 0)
                {
                    AppControls.MessageHelper.Show("Please Select at least one User");
                    btnMenu.CurrCRUDStyle = CRUDStyle.Reset;
                    return;
                }
                loString.Add(new StringArr { strArr = lcSelOperator });
            }
            lcXmlFileName = "MelvSec" + Guid.NewGuid().ToString() + ".txt";
            var serializedmeneuString = ServerSerialization.Client.Serialize(loString);
            var byteArray = DeCompressor.GetCompressedByteArray(serializedmeneuString);
            objUploader = new Uploader(lcXmlFileName, byteArray);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.StartUpload();
        }
        void mClient1_insertfiledirectCompleted(object sender, MasterProxy.insertfiledirectCompletedEventArgs e)
        {
        }
        /// <summary>
        /// Shows the focused user and loads that user's roles and menus with "ShowSelect". The
        /// password fields hold the stored value, and the reset box starts unchecked.
        /// </summary>
        void tblUsr_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            MenuLvlSC UserRow = e.NewRow as MenuLvlSC;
            if (UserRow == null) return;
            ctxtUserId.Text = UserRow.user_id;
            ctxtUsername.Text = UserRow.username;
            chkPassRest.IsChecked = false;
            ctxtPassword.Text = UserRow.password;
            ctxtConfirPassword.Text = UserRow.password;
            ccboProfile.Text = UserRow.Profile;
            ctxtMeneuOperat.Text = UserRow.username;
            ctxtMobile.Text = UserRow.mobile;
            ctxtEmailID.Text = UserRow.emailid;
            // Three account states set the boxes; any other status leaves them as they were for
            // the previous row.
            if (UserRow.account_status == "LOCKED")
            {
                chkAccLock.IsChecked = true;
                chkAdminRol.IsChecked = false;
                chkPasswExp.IsChecked = false;
            }
            else if (UserRow.account_status == "OPEN")
            {
                chkAccLock.IsChecked = false;
                chkAdminRol.IsChecked = false;
                chkPasswExp.IsChecked = false;
            }
            else if (UserRow.account_status == "EXPIRED & LOCKED")
            {
                chkAccLock.IsChecked = true;
                chkAdminRol.IsChecked = true;
                chkPasswExp.IsChecked = true;
            }
            if (!string.IsNullOrWhiteSpace(ctxtUsername.Text))
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                mClient.getRoleGridDetailsAsync(ctxtUsername.Text, OptionType, "ShowSelect");
                grdRole.ItemsSource = null;
                treeListMastrCont.ItemsSource = treedaytodayCont.ItemsSource = treeListQwriesCont.ItemsSource = treeListMainrepCont.ItemsSource = treeMISreportCont.ItemsSource = treeSysSupCont.ItemsSource = treeGUtilityCont.ItemsSource = treePersAddonICont.ItemsSource = treePersAddonIICont.ItemsSource = treePersAddonIIICont.ItemsSource = null;
                grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = treePersAddonIIICont.ShowLoadingPanel = true;
            }
        }
        /// <summary>
        /// Only in add (1) or edit (2) state: checking reset enables and clears both password
        /// fields for a new entry, and unchecking disables them again.
        /// </summary>
        void chkPassRest_Checked(object sender, RoutedEventArgs e)
        {
            if (AddEditBtnStatus == 1 || AddEditBtnStatus == 2)
            {
                ctxtPassword.IsEnabled = true;
                ctxtConfirPassword.IsEnabled = true;
                ctxtPassword.Text = string.Empty;
                ctxtConfirPassword.Text = string.Empty;
                ctxtPassword.Focus();
            }
        }
        void chkPassRest_Unchecked(object sender, RoutedEventArgs e)
        {
            if (AddEditBtnStatus == 1 || AddEditBtnStatus == 2)
            {
                ctxtPassword.IsEnabled = false;
                ctxtConfirPassword.IsEnabled = false;
            }
        }
        /// <summary>
        /// Only in edit state: checking expiry clears and locks the reset box and disables the
        /// password fields; unchecking turns reset on and opens cleared password fields, so a new
        /// password has to be typed.
        /// </summary>
        void chkPasswExp_Checked(object sender, RoutedEventArgs e)
        {
            if (AddEditBtnStatus == 2)
            {
                chkPassRest.IsChecked = false;
                chkPassRest.IsReadOnly = true;
                ctxtPassword.IsEnabled = false;
                ctxtConfirPassword.IsEnabled = false;
            }
        }
        void chkPasswExp_Unchecked(object sender, RoutedEventArgs e)
        {
            if (AddEditBtnStatus == 2)
            {
                chkPassRest.IsChecked = true;
                chkPassRest.IsReadOnly = false;
                ctxtPassword.IsEnabled = true;
                ctxtConfirPassword.IsEnabled = true;
                ctxtPassword.Text = string.Empty;
                ctxtConfirPassword.Text = string.Empty;
                ctxtPassword.Focus();
            }
        }
        void tblUsr_MouseMove(object sender, MouseEventArgs e)
        {
            if (grdUsr.IsEnabled)
            {
                Cursor = Cursors.Hand;
            }
            else
            {
                Cursor = Cursors.Arrow;
            }
        }
        /// <summary>
        /// Picking a user here copies that user's granted roles into the role grid as a starting
        /// point; the "ShowAdd" reply only rebinds roles.
        /// </summary>
        void cboUserSelRole_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)))
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                mClient.getRoleGridDetailsAsync(Convert.ToString(e.EditValue), OptionType, "ShowAdd");
                grdRole.ItemsSource = null;
                grdRole.ShowLoadingPanel = true;
            }
        }
        /// <summary>
        /// Picking a user here loads that user's menu rights into the trees through the
        /// "MenuSelectUser" branch, so they can be saved for the current menu operator.
        /// </summary>
        void cboMenuasuser_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (e.EditValue != null && !string.IsNullOrWhiteSpace(Convert.ToString(e.EditValue)))
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.getRoleGridDetailsCompleted += new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                mClient.getRoleGridDetailsAsync(Convert.ToString(e.EditValue), OptionType, "MenuSelectUser");
                treeListMastrCont.ItemsSource = treedaytodayCont.ItemsSource = treeListQwriesCont.ItemsSource = treeListMainrepCont.ItemsSource = treeMISreportCont.ItemsSource = treeSysSupCont.ItemsSource = treeGUtilityCont.ItemsSource = treePersAddonICont.ItemsSource = treePersAddonIICont.ItemsSource = treePersAddonIIICont.ItemsSource = null;
                treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = treePersAddonIIICont.ShowLoadingPanel = true;
            }
        }
        /// <summary>
        /// Handles all three role-and-menu requests. Roles are replaced only in plain mode, while
        /// the menu tree is always replaced; e.UserState then decides what is bound. In
        /// "ShowSelect" and "MenuSelectUser" the tree is reduced to enabled menus by FinalLst, made
        /// distinct by id and split over ten tree lists by cmenuin.
        /// </summary>
        void mClient_getRoleGridDetailsCompleted(object sender, SystemSupportProxy.getRoleGridDetailsCompletedEventArgs e)
        {
            try
            {
                grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = treePersAddonIIICont.ShowLoadingPanel = false;
                mClient.getRoleGridDetailsCompleted -= new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);
                List<ListContainer> lResultToCompany = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lResultToCompany, true, "", ""))
                {
                    if (OptionType != "brMenuLevelS2781" && OptionType != "brMenuLevelS2840")
                        _RoleList = DeCompressor.Execute<List<MenuRolSC>>(lResultToCompany[0].ListItem, "");
                    _Menutree = DeCompressor.Execute<List<MenuTreeSC>>(lResultToCompany[1].ListItem, "");
                    ListComparer comparer = new ListComparer();
                    if (Convert.ToString(e.UserState) == "ShowSelect")
                    {
                        if (_RoleList != null && _RoleList.Count > 0 && OptionType != "brMenuLevelS2781" && OptionType != "brMenuLevelS2840")
                        {
                            grdRole.ItemsSource = _RoleList;
                            // The admin box mirrors the grant of the DBA role: it is checked when
                            // a DBA row has AccessFlag 1.
                            var lResult = _RoleList.Where(x => x.granted_role == "DBA" && x.AccessFlag == 1).ToList();
                            if (lResult != null && lResult.Count > 0)
                                chkAdminRol.IsChecked = true;
                            else
                                chkAdminRol.IsChecked = false;
                        }
                        if (_Menutree != null && _Menutree.Count > 0)
                        {
                            _Menutree = FinalLst();// to filter  the enabled menu 
                            treeListMastrCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Mast");
                            treedaytodayCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Dayto");
                            treeListQwriesCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Quanevo");
                            treeListMainrepCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "MainR");
                            treeMISreportCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "MIS");
                            treeSysSupCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "SysSu");
                            treeGUtilityCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "GenUt");
                            treePersAddonICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdI");
                            treePersAddonIICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdII");
                            treePersAddonIIICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdIII");
                        }

                    }
                    else if (Convert.ToString(e.UserState) == "ShowAdd")
                    {
                        if (_RoleList != null && _RoleList.Count > 0)
                            grdRole.ItemsSource = _RoleList;
                    }
                    else if (Convert.ToString(e.UserState) == "MenuSelectUser")
                    {
                        _Menutree = FinalLst();
                        treeListMastrCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Mast");
                        treedaytodayCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Dayto");
                        treeListQwriesCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "Quanevo");
                        treeListMainrepCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "MainR");
                        treeMISreportCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "MIS");
                        treeSysSupCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "SysSu");
                        treeGUtilityCont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "GenUt");
                        treePersAddonICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdI");
                        treePersAddonIICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdII");
                        treePersAddonIIICont.ItemsSource = _Menutree.Distinct(comparer).ToList().Where(c => c.cmenuin == "PerAdIII");
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                grdRole.ShowLoadingPanel = treeListMastrCont.ShowLoadingPanel = treedaytodayCont.ShowLoadingPanel = treeListQwriesCont.ShowLoadingPanel = treeListMainrepCont.ShowLoadingPanel = treeMISreportCont.ShowLoadingPanel = treeSysSupCont.ShowLoadingPanel = treeGUtilityCont.ShowLoadingPanel = treePersAddonICont.ShowLoadingPanel = treePersAddonIICont.ShowLoadingPanel = treePersAddonIIICont.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Keeps only menus whose TileTag appears in the company's enabled-menu text followed by a
        /// comma. The bytes are read as UTF-16, one token is rewritten before matching, and a tile
        /// tagged "X1" is kept when the text contains "X1,".
        /// </summary>
        private List<MenuTreeSC> FinalLst()
        {
            List<MenuTreeSC> FinalLst = new List<MenuTreeSC>();
            string lcMenuRepl = Encoding.Unicode.GetString(CurrentCompany.lcEnableMenu, 0, CurrentCompany.lcEnableMenu.Length);
            lcMenuRepl += "brSystemSupp2138,";// always enabled, otherwise all access could be lost
            lcMenuRepl = lcMenuRepl.Replace("_4qt12dtru", "A4qt12dtru");
            FinalLst = _Menutree.AsEnumerable().Where(a => lcMenuRepl.Contains(a.TileTag + ",")).ToList();
            return FinalLst;
        }
        /// <summary>
        /// Plain mode first returns to view-only state. The toolbars are enabled and loading ends
        /// even when the reply fails. On success the first three containers give users, firms and
        /// profiles; both user combos share the user list, and the firm combo for the mode is
        /// bound.
        /// </summary>
        void mClient_getUserDetailsCompleted(object sender, SystemSupportProxy.getUserDetailsCompletedEventArgs e)
        {
            if (OptionType != "brMenuLevelS2781" && OptionType != "brMenuLevelS2840")
                UserMenuCreReadonlyFunc();
            btnBasic.IsEnabled = true;
            btnMenu.IsEnabled = true;
            IsLoading = false;
            List<ListContainer> lResultToCompany = null;
            mClient.getUserDetailsCompleted -= new EventHandler<SystemSupportProxy.getUserDetailsCompletedEventArgs>(mClient_getUserDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lResultToCompany, true, "", ""))
            {
                _UserList = DeCompressor.Execute<List<MenuLvlSC>>(lResultToCompany[0].ListItem, "");
                _Firm = DeCompressor.Execute<List<GetFirmMaster>>(lResultToCompany[1].ListItem, "");
                _Profile = DeCompressor.Execute<List<ProfileSC>>(lResultToCompany[2].ListItem, "");

                if (_UserList != null && _UserList.Count > 0)
                {
                    grdUsr.ItemsSource = _UserList;
                    Dispatcher.BeginInvoke(() =>
                    {
                        grdUsr.Focus();
                    });
                    cboUserSelRole.ItemsSource = cboMenuasuser.ItemsSource = _UserList;
                    if (OptionType == "brMenuLevelS2840")
                    {
                        cbcFirm1.ItemsSource = _Firm;
                        List<GetFirmMaster> FirmList = (List<GetFirmMaster>)(cbcFirm1.ItemsSource);
                        int len = cbcFirm1.Items.Count;
                        // The loop does not stop at a match, so when several firms match the
                        // current firm number the last one is selected.
                        for (int nRecNo = 0; nRecNo <= FirmList.Count - 1; nRecNo++)
                        {
                            if (FirmList[nRecNo].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                cbcFirm1.SelectedIndex = nRecNo;
                            }
                        }
                    }
                    else
                    {
                        cbcFirm.ItemsSource = _Firm;
                        List<GetFirmMaster> FirmList = (List<GetFirmMaster>)(cbcFirm.ItemsSource);
                        int len = cbcFirm.Items.Count;
                        for (int nRecNo = 0; nRecNo <= FirmList.Count - 1; nRecNo++)
                        {
                            if (FirmList[nRecNo].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                            {
                                cbcFirm.SelectedIndex = nRecNo;
                            }
                        }

                    }
                    ccboProfile.ItemsSource = _Profile;
                    // The first profile is preselected; this only happens when at least one user
                    // came back.
                    ccboProfile.SelectedIndex = 0;
                }
            }
        }
        /// <summary>
        /// After a user save or delete, a successful insert calls AddFunction and cancels the
        /// transaction, leaving an empty add form for the next user; update and delete reload the
        /// screen and commit. A failed reply keeps the form, cancels and focuses the user name.
        /// </summary>
        void mProcMaster_ExProcMenuLvlSecCompleted(object sender, SystemSupportProxy.ExProcMenuLvlSecCompletedEventArgs e)
        {
            try
            {
                mClient.ExProcMenuLvlSecCompleted -= new EventHandler<SystemSupportProxy.ExProcMenuLvlSecCompletedEventArgs>(mProcMaster_ExProcMenuLvlSecCompleted);
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    AppControls.MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "User Master", ctxtUsername);
                    if (CurrCRUDState != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                    }
                    else
                    {
                        AddFunction();
                        btnBasic.CancelTransaction();
                    }
                }
                else
                {
                    Dispatcher.BeginInvoke(() =>
                    {
                        ctxtUsername.Focus();
                    });
                    btnBasic.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                btnBasic.CancelTransaction();
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs the server apply step once the file state reads "Uploaded"; any other state does
        /// nothing. The operator sent is the user shown in ctxtMeneuOperat, and only mobile mode
        /// sends firm, login, save, registration and device values, with zeros and blanks in the
        /// other modes.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                string lcMultiOperator = ctxtMeneuOperat.Text;
                string lcFirm = cbcFirm.Text;
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    if (OptionType == "brMenuLevelS2840")
                    {
                        string lcFirmNumber = cbcFirm1.Text;
                        // This value comes from the allow-user-to-save box, while the allow-login
                        // box is passed separately in the call.
                        int llallowclient = (chkAllowusertosave.IsChecked == true ? 1 : 0);
                        int lballowreg = (chkAllowrehno.IsChecked == true ? 1 : 0);
                        string lcreghno = txtregno.Text;
                        string lcdevice = txtDevInfo.Text;
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.UpdateInsertMenusCompleted += new EventHandler<SystemSupportProxy.UpdateInsertMenusCompletedEventArgs>(loWebServerMenu_UpdateInsertMenusCompleted);
                        mClient.UpdateInsertMenusAsync(lcXmlFileName.Replace(".txt", ".xml"), lcMultiOperator, lcFirmNumber, OptionType, OptionType, chkAllowlogin.IsChecked == true ? 1 : 0, llallowclient, lballowreg, lcreghno, lcdevice);
                    }
                    else
                    {
                        mClient = ServiceFactory.CreateSystemSupportClient();
                        mClient.UpdateInsertMenusCompleted += new EventHandler<SystemSupportProxy.UpdateInsertMenusCompletedEventArgs>(loWebServerMenu_UpdateInsertMenusCompleted);
                        mClient.UpdateInsertMenusAsync(lcXmlFileName.Replace(".txt", ".xml"), lcMultiOperator, lcFirm, OptionType, OptionType, 0, 0, 0, "", "");
                    }

                    IsLoading = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// On success the reply text is shown without its first three characters, the screen is
        /// reloaded and the menu toolbar is committed. The controls are then unlocked for the mode
        /// whether or not the call succeeded.
        /// </summary>
        void loWebServerMenu_UpdateInsertMenusCompleted(object sender, SystemSupportProxy.UpdateInsertMenusCompletedEventArgs e)
        {
            try
            {
                mClient.UpdateInsertMenusCompleted -= new EventHandler<SystemSupportProxy.UpdateInsertMenusCompletedEventArgs>(loWebServerMenu_UpdateInsertMenusCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    AppControls.MessageHelper.Show(e.Result.Remove(0, 3));
                    FillViewData();
                    btnMenu.CommitTransaction();
                    if (OptionType == "brMenuLevelS2840")
                    {
                        // Mobile mode commits and then cancels btnBasic, in that order.
                        btnBasic.CommitTransaction();
                        btnBasic.CancelTransaction();
                    }
                }
                IsLoading = false;
                grdUsr.IsEnabled = true;
                if (OptionType == "brMenuLevelS2781")
                {
                    cbcFirm.IsEnabled = true;
                    btnMenu.CurrCRUDStyle = CRUDStyle.Reset;
                }
                if (OptionType == "brMenuLevelS2840")
                {
                    cbcFirm1.IsEnabled = true;
                    btnBasic.IsEnabled = true;
                    chkAllowlogin.IsChecked = false;
                    chkAllowrehno.IsChecked = false;
                    chkAllowusertosave.IsChecked = false;
                    txtregno.Text = txtDevInfo.Text = string.Empty;
                }
                else
                {
                    btnBasic.IsEnabled = true;
                    cbcFirm.IsEnabled = false;
                    cboMenuasuser.IsEnabled = false;
                    cboUserSelRole.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                if (OptionType == "brMenuLevelS2781")
                {
                    cbcFirm.IsEnabled = true;
                    btnMenu.CurrCRUDStyle = CRUDStyle.Reset;
                    btnMenu.CancelTransaction();
                }
                if (OptionType == "brMenuLevelS2840")
                {
                    cbcFirm.IsEnabled = true;
                    btnBasic.CurrCRUDStyle = CRUDStyle.Edit;
                    btnBasic.CancelTransaction();
                }
                else
                {
                    btnBasic.IsEnabled = true;
                    UserMenuCreReadonlyFunc();
                    grdUsr.IsEnabled = true;
                    cbcFirm.IsEnabled = false;
                    cboMenuasuser.IsEnabled = false;
                    btnMenu.CommitTransaction();
                }
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion
        /// <summary>
        /// Window title for each mode; any option string other than the two listed gets the plain
        /// title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionType == "brMenuLevelS2781")
            {
                return "Operator Wise Menu Level Security System";
            }
            else if (OptionType == "brMenuLevelS2840")
            {
                return "Mobile Login Security";
            }
            else
                return "Operator Menu Level Security System";
        }
        public Control DefaultFocusableControl
        {
            get { return grdUsr; }
        }
        /// <summary>
        /// Detaches every handler this class attaches, aborts the current client and drops
        /// references to controls and lists. A freshly created delegate removes the earlier
        /// subscription because delegates compare equal on target and method.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getRoleGridDetailsCompleted -= new EventHandler<SystemSupportProxy.getRoleGridDetailsCompletedEventArgs>(mClient_getRoleGridDetailsCompleted);//Remove from EventHandler
                mClient.getUserDetailsCompleted -= new EventHandler<SystemSupportProxy.getUserDetailsCompletedEventArgs>(mClient_getUserDetailsCompleted);//Remove from EventHandler
                mClient.UpdateInsertMenusCompleted -= new EventHandler<SystemSupportProxy.UpdateInsertMenusCompletedEventArgs>(loWebServerMenu_UpdateInsertMenusCompleted);
                mClient.ExProcMenuLvlSecCompleted -= new EventHandler<SystemSupportProxy.ExProcMenuLvlSecCompletedEventArgs>(mProcMaster_ExProcMenuLvlSecCompleted);
                mClient.Abort();
                mClient = null;
            }
            if (chkSelectAll != null)
            {
                chkSelectAll.Checked -= new RoutedEventHandler(chkSelectAll_Checked);
                chkSelectAll.Loaded -= new RoutedEventHandler(chkSelectAll_Loaded);
                chkSelectAll.Unchecked -= new RoutedEventHandler(chkSelectAll_Unchecked);
            }
            chkPassRest.Checked -= new RoutedEventHandler(chkPassRest_Checked);
            chkPassRest.Unchecked -= new RoutedEventHandler(chkPassRest_Unchecked);
            chkPasswExp.Checked -= new RoutedEventHandler(chkPasswExp_Checked);
            chkPasswExp.Unchecked -= new RoutedEventHandler(chkPasswExp_Unchecked);
            tblUsr.FocusedRowChanged -= new FocusedRowChangedEventHandler(tblUsr_FocusedRowChanged);//Event Details Changed - Item Selected Event 
            tblUsr.MouseMove -= new MouseEventHandler(tblUsr_MouseMove);
            cboMenuasuser.PopupClosed -= new ClosePopupEventHandler(cboMenuasuser_PopupClosed);
            cboUserSelRole.PopupClosed -= new ClosePopupEventHandler(cboUserSelRole_PopupClosed);
            grdRole = null;
            grdUsr = null;
            treedaytodayCont = null;
            treedaytodayView = null;
            treeGUtilityCont = null;
            treeGUtilityView = null;
            treeListMaineportView = null;
            treeListMainrepCont = null;
            treeListMastrCont = null;
            treeListMastView = null;
            treeListQweiesView = null;
            treeListQwriesCont = null;
            treeMISreportCont = null;
            treeMISrepView = null;
            treeSysSupCont = null;
            treeSyssupView = null;
            objUploader = null;
            _Firm = null;
            loString = null;
            _Menutree = null;
            _RoleList = null;
            _UserList = null;
            lcaspopt = null;
            lcColumnSummary = null;
            lcColumnVisible = null;
            lcDataType = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lclevelname = null;
            lcmenuprompt = null;
            lcOperator = null;
            lcRestrict = null;
            lcXmlFileName = null;
            lnasluniqueid = null;
            lnColumnWidth = null;
            lnitemmenu = null;
            lnmenuorderno = null;
            CurrCRUDState = null;
            myViewControl.Close();
            btnBasic = btnMenu = null;
            lyRestriction = null;
            _Profile.Clear();
            _Profile = null;
            cbcFirm.ItemsSource = null;
            cbcFirm = null;
            cboMenuasuser.ItemsSource = null;
            cboMenuasuser = null;
            cboUserSelRole.ItemsSource = null;
            cboUserSelRole = null;
            ccboProfile.ItemsSource = null;
            ccboProfile = null;
            chkPasswExp = chkPassRest = chkAdminRol = chkAccLock = null;
            ctxtConfirPassword = ctxtPassword = null;
            chkSelectAll = null;
            ctxtUsername = ctxtUserId = ctxtMeneuOperat = null;
            MasterTab = MISReportTab = MainReportTab = GeneralUtilityTab = DaytodayTab = null;
            gcMasterCheckBox = null;
            layoutGroup3 = null;
            layoutItem14 = layoutItem13 = layoutItem12 = layoutItem11 = layoutItem10 = layoutItem1 = layoutItem0 = layoutItem9 = layoutItem8 = layoutItem7 = layoutItem6 = layoutItem5 = layoutItem4 = layoutItem3 = layoutItem2 = null;
            LayoutRoot = null;
            MenuGroup = null;
            mGridGenrater = null;
            myViewControl = null;
            SysSupTab = QweriesTab = PersAddonTabII = PersAddonTabI = null;
            tblRol = tblUsr = null;
            treePersAddonIIICont = treePersAddonIICont = treePersAddonICont = null;
            treePersAddonIIIView = treePersAddonIIView = treePersAddonIView = null;
            userDLayoutgroup = null;
        }
        /// <summary>
        /// Clears NSelect on every row that the grid shows now, such as rows passing the current
        /// filter, while hidden rows keep their value. The grid is then rebound so the check boxes
        /// redraw.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                List<MenuLvlSC> chkclientledgerTemp = new List<MenuLvlSC>();
                chkusernamegrd = grdUsr.ItemsSource as List<MenuLvlSC>;
                if (chkusernamegrd != null)
                {
                    chkclientledgerTemp = new List<MenuLvlSC>();
                    for (int i = 0; i < grdUsr.VisibleRowCount; i++)
                    {
                        MenuLvlSC addclientledger = grdUsr.GetRow(i) as MenuLvlSC;
                        chkclientledgerTemp.Add(addclientledger);
                    }
                    chkusernamegrd.Select(x => x).ToList().ForEach(y => y.NSelect = chkclientledgerTemp.Contains(y) == false ? y.NSelect : false);
                    grdUsr.ItemsSource = null;
                    grdUsr.ItemsSource = chkusernamegrd;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Stores the header check box and enables it only in operator-wise mode; AddFunction and
        /// EditFunction enable it in mobile mode.
        /// </summary>
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            chkSelectAll = (CheckBox)sender;
            if (OptionType == "brMenuLevelS2781")
                chkSelectAll.IsEnabled = true;
            else

                chkSelectAll.IsEnabled = false;
        }
        /// <summary>
        /// Sets NSelect true on every row the grid shows now and false on every hidden row, so with
        /// a filter applied only the filtered rows stay selected. Rebinding afterwards refreshes
        /// the check boxes.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            List<MenuLvlSC> chkclientledgerTemp = new List<MenuLvlSC>();
            chkusernamegrd = grdUsr.ItemsSource as List<MenuLvlSC>;
            if (chkusernamegrd != null)
            {
                chkclientledgerTemp = new List<MenuLvlSC>();
                for (int i = 0; i < grdUsr.VisibleRowCount; i++)
                {
                    MenuLvlSC addclientledger = grdUsr.GetRow(i) as MenuLvlSC;
                    chkclientledgerTemp.Add(addclientledger);
                }

                chkusernamegrd.Select(x => x).ToList().ForEach(y => y.NSelect = chkclientledgerTemp.Contains(y) == true ? y.NSelect = true : false);
                grdUsr.ItemsSource = null;
                grdUsr.ItemsSource = chkusernamegrd;
            }
        }
    }
}
