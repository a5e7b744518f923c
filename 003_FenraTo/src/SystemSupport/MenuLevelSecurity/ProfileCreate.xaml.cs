/*
 * Drives a screen that creates, edits, deletes, browses and exports user password profiles through
 * a shared toolbar. FillViewData asks the system support service for the profile list
 * asynchronously; its completion handler stores the list in _Profile, binds the first record and
 * sizes the pager. Toolbar lambdas set CurrCRUDState before each action. Save and delete then send
 * the form fields and the first letter of that state to ProfileDetailsUpdateAsync, whose
 * completion handler reloads or resets the form. The pager and the browse grid's double-click both
 * pick a record by index into _Profile, and the toolbar actions log an option-history entry.
 */
using AppControls;
using Model;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.SystemSupportProxy;
using TalteTra;
using FenraTo.AddonProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows;
using System.Reflection;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class ProfileCreate : BaseControl, IBaseControl
    {
        /// <summary>
        /// Replaced by a new client on every load, save or delete, so Dispose can only unsubscribe
        /// from the latest one.
        /// </summary>
        private SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Recreated on each logged toolbar action and aborted in Dispose.
        /// </summary>
        private AddonServiceClient mOptionHis = null;
        /// <summary>
        /// Holds the profiles from the last load, and the pager, browse grid, Excel export and
        /// FetchingRecord all index into it. Null or empty means nothing is loaded.
        /// </summary>
        private List<ProfileMasterSC> _Profile = null;
        /// <summary>
        /// Browse replaces this instance, while Excel export reuses whichever one is current.
        /// </summary>
        private SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Index of the shown record; the pager and the browse double-click set it zero-based.
        /// </summary>
        private int ln_RecNo = 1;
        private int ln_MaxRecNo = 0;
        /// <summary>
        /// Holds "Inserted", "Updated", "Deleted" or empty. Its text appears in the success message
        /// and its first letter is sent as the update mode.
        /// </summary>
        private string CurrCRUDState = string.Empty;

        public ProfileCreate()
        {
            InitializeComponent();
            _CurrCRUDControl = btnBasic;
            // The load is asynchronous, so the form is bound only when the service replies.
            FillViewData();
            CrudNavigation();
            ShortCutBind();

            // Lowers the minimum-length spinner's floor to 0 for this one firm number or when
            // Helper.MyCondition returns true; otherwise the floor is left unchanged.
            if (CurrentCompany.Firmnumber == "IBL-000001" || Helper.MyCondition()) spnMinLength.MinValue = 0;
        }

        #region customBrowseHandler
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Picking a record here would replace the form's DataContext during entry, so
            // selection is refused while adding or editing.
            if (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated")
            {
                MessageHelper.Show("Add Or Edit Mode On", "Mode On");
            }
            else
            {
                // Switches back to the form tab, then turns the focused grid row into its list
                // index. That index matches the position in _Profile because the grid's
                // ItemsSource is that list.
                TabControl.SelectedIndex = 0;
                if (mSearchBox.GridControl.IsValidRowHandle(mSearchBox.GridControl.View.FocusedRowHandle))
                {
                    int nRecordNo = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.GridView.FocusedRowHandle));
                    FetchingRecord(nRecordNo);
                    // Keeps the pager in step. Its box shows one-based numbers, so index 4
                    // displays as 5.
                    ln_RecNo = nRecordNo; myPager._CurrRec = ln_RecNo;
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo + 1);
                }
            }
        }
        #endregion

        private void CrudNavigation()
        {
            // Each lambda sets CurrCRUDState before its handler runs, so the save and the
            // completion message see the intended mode. Cancel clears the mode and reloads from
            // the service, which also disables the inputs again.
            btnBasic.AddFunc = () => { CurrCRUDState = "Inserted"; btnBasic_AddClick(); return true; };
            btnBasic.EditFunc = () => { CurrCRUDState = "Updated"; btnBasic_EditClick(); return true; };
            btnBasic.ExcelFunc = () => { btnBasic_ExcelClick(); return true; };
            btnBasic.BrowseFunc = () => { btnBasic_BrowseClick(); return true; };
            btnBasic.CancelFunc = () => { CurrCRUDState = ""; FillViewData(); return true; };
            btnBasic.SaveFunc = () => { btnBasic_SaveClick(); return true; };
            btnBasic.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnBasic_DeleteClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            btnBasic.ValidateFunc = Validate;
        }

        private bool Validate()
        {
            // Wired as the toolbar's ValidateFunc; it shows the validation errors and returns
            // false when any field fails.
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        //For shortcut Keys
        private void ShortCutBind()
        {
            // Builds the seven rows of the shortcut help grid; only the first three carry the menu
            // key in STr4.
            List<tbllds> lstShortCutKeys = new List<tbllds>();
            lstShortCutKeys.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "MENUUSERPROFILESETTINGS" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "MENUUSERPROFILESETTINGS" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "MENUUSERPROFILESETTINGS" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortCutKeys.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortCutKeys, false);
            lstShortCutKeys = null;
        }

        #region Toolbar Events
        private void btnBasic_SaveClick()
        {
            // Sends the form values, with chkConcurrent as "Y" or "N" and the mode as the first
            // letter of CurrCRUDState, so "Updated" gives "U". The result arrives in
            // mClient_ProfileDetailsUpdateCompleted.
            callOptionHistory("Save Click");
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.ProfileDetailsUpdateCompleted += new EventHandler<ProfileDetailsUpdateCompletedEventArgs>(mClient_ProfileDetailsUpdateCompleted);
            mClient.ProfileDetailsUpdateAsync(ctxtProfileName.Text, ccboLoginAttmp.Text, ccboLifetime.Text, ccboReusetime.Text, ccboReuseMax.Text,
                ccboLockTime.Text, ccboGeaceTime.Text, "N", Convert.ToInt16(spnMinLength.Value), (chkConcurrent.IsChecked == true ? "Y" : "N"), CurrCRUDState.Substring(0, 1));
            // The loading indicator stays on until the completion handler clears it.
            IsLoading = true;
        }
        private void btnBasic_DeleteClick()
        {
            // Delete reuses the same update call; since the toolbar has set CurrCRUDState to
            // "Deleted", the mode letter is "D".
            if (_Profile != null && _Profile.Count > 0)
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.ProfileDetailsUpdateCompleted += new EventHandler<ProfileDetailsUpdateCompletedEventArgs>(mClient_ProfileDetailsUpdateCompleted);
                mClient.ProfileDetailsUpdateAsync(ctxtProfileName.Text, ccboLoginAttmp.Text, ccboLifetime.Text, ccboReusetime.Text, ccboReuseMax.Text,
                    ccboLockTime.Text, ccboGeaceTime.Text, "N", Convert.ToInt16(spnMinLength.Value), (chkConcurrent.IsChecked == true ? "Y" : "N"), CurrCRUDState.Substring(0, 1));
            }
            else
            {
                MessageHelper.Show("No Data Found", "No Data");
            }
        }
        private void mClient_ProfileDetailsUpdateCompleted(object sender, ProfileDetailsUpdateCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // The form changes only when the call succeeds. After an update or delete, the
                // list is reloaded, the toolbar transaction is committed and the mode is cleared.
                if (DeCompressor.ErrorHandle(e.Error,String.Empty))
                {
                    MessageHelper.Show("Record " + CurrCRUDState + " Successfully.", "Profile Settings", ctxtProfileName);
                    if (Convert.ToString(CurrCRUDState) != "Inserted")
                    {
                        FillViewData();
                        btnBasic.CommitTransaction();
                        CurrCRUDState = string.Empty;
                    }
                    else
                    {
                        // After an insert, the form is cleared for another entry and CurrCRUDState
                        // stays "Inserted", so the next save inserts again.
                        btnBasic_AddClick();
                        btnBasic.CancelTransaction();
                    }
                }
            }
            catch (Exception l_Err)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(l_Err.Message, l_Err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void TextEnableTrFls(bool trfls)
        {
            // The chained assignment gives all nine inputs the same enabled state.
            ctxtProfileName.IsEnabled = ccboLoginAttmp.IsEnabled = ccboLifetime.IsEnabled = ccboReusetime.IsEnabled = ccboReuseMax.IsEnabled =
                ccboLockTime.IsEnabled = ccboGeaceTime.IsEnabled = spnMinLength.IsEnabled = chkConcurrent.IsEnabled =
            trfls;
        }
        private void GenerateBrowseWindow()
        {
            // The arrays below are parallel, with position i of each describing one column;
            // position 7, for example, pairs "Password Min Length" with NMINPSWLENGTH.
            mSearchBox.GridControl.FilterString = string.Empty;
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.SetTitle("Browse Profile Master");
            mSearchBox.SetFieldHeader(new string[] {"Profile Name", "Failed Login Attempts", "Password Life Time", "Password Reuse Time", "Password Reuse Max",
                "Password Lock Time", "Password Grace Time", "Password Min Length", "Concurrent Sessions" });
            mSearchBox.SetColumnWidth(new string[] { "90", "150", "150", "150", "150", "150", "150", "150", "150", "150" });
            mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "C", "N", "C" });
            mSearchBox.SetFieldName(new string[] { "CPROFILEID", "CFAILLOGATTEMPT", "CPWDLIFETIME", "CPWDREUSETIME", "CPWDREUSEMAX", "CPWDLOCKTIME", 
                "CPWDGRACETIME", "NMINPSWLENGTH", "CCONCURRENTSESSION" });
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N" });
            mSearchBox.GridControl.ShowLoadingPanel = true;
        }
        private void btnBasic_ExcelClick()
        {
            callOptionHistory("Excel Click");
            if (_Profile != null && _Profile.Count > 0)
            {
                // The grid is filled, and the box is opened and then hidden, so VisibleRowCount
                // and ExportDataGrid work on a loaded grid that is never shown.
                GenerateBrowseWindow();
                mSearchBox.GridControl.ItemsSource = _Profile;
                mSearchBox.Hide();
                mSearchBox.Open(true); mSearchBox.Hide();
                if (mSearchBox.GridControl.VisibleRowCount > 0)
                {
                    this.Cursor = Cursors.Wait;
                    // The format and colour lists are pipe-separated and paired by position:
                    // CPROFILEID gets Cyan and CFAILLOGATTEMPT gets Yellow.
                    string XlHeaderTtle = "Profile Settings Details For F.Y." + CurrentCompany.FinancialYear, XlColFormatList = "CPROFILEID|CFAILLOGATTEMPT",
                    XlCellColorFormat = "Cyan|Yellow", XlSheetName = "ProfileSettings", XlWorkBookName = "ProfileSettings";
                    string XlErrResult = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, XlWorkBookName, XlSheetName,
                        XlHeaderTtle, CurrentCompany.Telnofen, XlColFormatList, XlCellColorFormat, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(XlErrResult))
                    {
                        MessageHelper.Show(XlErrResult, "Excel");
                    }
                    this.Cursor = Cursors.Arrow;
                }
                else
                {
                    MessageHelper.Show("No records found for Export to Excel");
                }
                // The box is closed whether or not any rows were exported.
                mSearchBox.Close();
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }
        private void btnBasic_BrowseClick()
        {
            callOptionHistory("Browse Click");
            if (_Profile != null && _Profile.Count > 0)
            {
                IsLoading = true;
                // A fresh search box is built for each browse, so each one opens its own tab with
                // its own double-click handler.
                mSearchBox = new SearchBox();
                GenerateBrowseWindow();
                mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                mSearchBox.Open(true);
                mSearchBox.GridControl.ItemsSource = _Profile;
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
            else
            {
                MessageHelper.Show("No Data For Browse", "No Data");
            }
        }
        private void btnBasic_AddClick()
        {
            callOptionHistory("Add Click");
            // Clears the inputs and detaches the form from the loaded record. The pager is
            // disabled so paging cannot bind another record during entry.
            ctxtProfileName.Text = ccboLoginAttmp.Text = ccboLifetime.Text = ccboReusetime.Text = ccboReuseMax.Text =
                ccboLockTime.Text = ccboGeaceTime.Text = spnMinLength.Text = string.Empty;
            myPager.IsEnabled = false;
            LayoutRoot.DataContext = null;
            TextEnableTrFls(true);
            // Resets each combo to its first item and the concurrent flag to unchecked.
            ccboLoginAttmp.SelectedIndex = ccboLifetime.SelectedIndex = ccboReusetime.SelectedIndex = ccboReuseMax.SelectedIndex =
                ccboLockTime.SelectedIndex = ccboGeaceTime.SelectedIndex = 0;
            chkConcurrent.IsChecked = false;
            ctxtProfileName.Focus();
        }
        private void callOptionHistory(string pClick)
        {
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            // Each call opens a new addon client and sends the log request without waiting for its
            // reply.
            mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-User Profile Settings-" + pClick, 2150);
        }
        private void btnBasic_EditClick()
        {
            callOptionHistory("Edit Click");
            if (_Profile != null && _Profile.Count > 0)
            {
                myPager.IsEnabled = false;
                TextEnableTrFls(true);
                // The name stays locked, so the update is sent for the profile that was loaded.
                ctxtProfileName.IsEnabled = false;
                ccboLoginAttmp.Focus();
            }
            else
            {
                MessageHelper.Show("No Data Found", "No Data");
            }
        }
        #endregion
        private void FetchingRecord(int nRecord)
        {
            // An index past the end of the list is ignored and leaves the form unchanged. The
            // checkbox is set by hand from the "Y" flag.
            if (nRecord < _Profile.Count)
            {
                LayoutRoot.DataContext = _Profile[nRecord];
                chkConcurrent.IsChecked = (_Profile[nRecord].CCONCURRENTSESSION == "Y" ? true : false); 
            }
        }
        private void FillViewData()
        {
            // Each load uses a new client; the completion handler unsubscribes itself, so it runs
            // once per request.
            mClient = ServiceFactory.CreateSystemSupportClient();
            mClient.getProfileDetailsCompleted+=new EventHandler<getProfileDetailsCompletedEventArgs>(mClient_getProfileDetailsCompleted);
            mClient.getProfileDetailsAsync("N");
        }
        private void mClient_getProfileDetailsCompleted(object sender, getProfileDetailsCompletedEventArgs e)
        {
            try
            {
                // Puts the form back into read-only view before the result is checked, so even a
                // failed load leaves the inputs disabled.
                myPager.IsEnabled = true;
                TextEnableTrFls(false);
                IsLoading = false;
                mClient.getProfileDetailsCompleted -= new EventHandler<getProfileDetailsCompletedEventArgs>(mClient_getProfileDetailsCompleted);
                List<ListContainer> lstContainer;
                // The reply is a compressed list of containers, and the first container's ListItem
                // holds the profile list. Role data from the result is applied to the toolbar.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer))
                {

                     Helper.RoleButton(btnBasic, e.RoleButton);

                    _Profile = DeCompressor.Execute<List<ProfileMasterSC>>(lstContainer[0].ListItem);
                    if (_Profile != null && _Profile.Count > 0)
                    {
                        // Shows record 0 and sizes the pager to the count, so 12 profiles give 12
                        // pages.
                        ln_RecNo = 1;
                        ln_MaxRecNo = _Profile.Count;
                        myPager.InitializePager(ln_MaxRecNo);
                        LayoutRoot.DataContext = _Profile[0];
                        chkConcurrent.IsChecked = (_Profile[0].CCONCURRENTSESSION == "Y" ? true : false); 
                    }
                    else
                    {
                        // With no profiles, the form keeps whatever DataContext it had before.
                        ln_RecNo = 0;
                        MessageHelper.Show("No data Found", "No Data", btnBasic);
                        return;
                    }
                }
            }
            catch (Exception l_Err)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(l_Err.Message, l_Err.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        //Event to identify current record index..
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Pager pages are one-based, so page 3 selects _Profile[2].
            ln_RecNo = e.NewValue - 1;
            FetchingRecord(ln_RecNo);
        }

        #region IBaseControl Members

        public string GetTitle()
        {
            return "User Profile Settings";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // Detaches the event handlers first, then drops the references to clients, data and
            // controls. The addon client is aborted.
            mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            if (myPager != null)
            {
                myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
                myPager = null;
            }
            if (mClient != null)
            {
                mClient.getProfileDetailsCompleted -= new EventHandler<getProfileDetailsCompletedEventArgs>(mClient_getProfileDetailsCompleted);
                mClient.ProfileDetailsUpdateCompleted -= new EventHandler<ProfileDetailsUpdateCompletedEventArgs>(mClient_ProfileDetailsUpdateCompleted);
                mClient = null;
            }
            if (mOptionHis != null)
            {
                mOptionHis.Abort();
                mOptionHis = null;
            }
            _Profile = null;
            mSearchBox = null;
            btnBasic = null;
            // Each combo's item source is cleared before its reference is dropped.
            if (ccboGeaceTime != null) { ccboGeaceTime.ItemsSource = null; ccboGeaceTime = null; }
            if (ccboLifetime != null) { ccboLifetime.ItemsSource = null; ccboLifetime = null;}
            if (ccboLockTime != null) { ccboLockTime.ItemsSource = null; ccboLockTime = null; }
            if (ccboLoginAttmp != null) { ccboLoginAttmp.ItemsSource = null; ccboLoginAttmp = null; }
            if (ccboReuseMax != null) { ccboReuseMax.ItemsSource = null; ccboReuseMax = null; }
            if (ccboReusetime != null) { ccboReusetime.ItemsSource = null; ccboReusetime = null; }
            chkConcurrent = null;
            ctxtProfileName = null;
            CurrCRUDState = null;
            LayoutRoot = null;
            spnMinLength = null;
        }

        #endregion
    }
}
