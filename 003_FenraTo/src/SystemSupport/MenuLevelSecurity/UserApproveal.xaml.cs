/*
 * Hosts an approval grid that runs in one of three modes, chosen by the option name passed to the
 * constructor: user level, user group or profile approval. Loading calls the matching asynchronous
 * service method, decompresses the reply into that mode's list and binds it to the grid, with a
 * None/Approve/Reject editor on column 1. Saving serializes and compresses the chosen rows and
 * uploads them under a GUID-based .txt name. Once the upload reports Uploaded, the service is
 * asked to apply the file under the same name ending in .xml. A successful update commits the CRUD
 * transaction and reloads the grid; Excel export, shortcut help and a group drill-down complete
 * the screen.
 */
using Model;
using DevExpress.Xpf.Grid;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using System;
using TalteTra;
using System.Xml.Linq;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI;
using System.Windows.Threading;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Controls;
using System.Windows;
using System.Collections;
using System.Windows.Input;
using DevExpress.Xpf.Docking;
using FenraTo.SystemSupportProxy;
using AppControls;

namespace FenraTo.SystemSupport.MenuLevelSecurity
{
    public partial class UserApproveal : BaseControl, IBaseControl
    {
        /// <summary>
        /// Service client, replaced by a new instance on every load and on every upload completion;
        /// Dispose detaches the handlers subscribed on it.
        /// </summary>
        SystemSupportServiceClient mClient = null;
        /// <summary>
        /// Client used only to log Excel clicks in the option history.
        /// </summary>
        AddonServiceClient mOptionHis = null;
        /// <summary>
        /// Backing rows for mode 2151; the save filters this list, not the grid's ItemsSource,
        /// which is a separate list built by ToList.
        /// </summary>
        List<GroupUserDetailSC> _UserList = new List<GroupUserDetailSC>();
        /// <summary>
        /// Backing rows for mode 2152, possibly with several rows per group id, which is why both
        /// load and save collapse it through ListComparer.
        /// </summary>
        List<GroupMasterSC> _GroupList = new List<GroupMasterSC>();
        /// <summary>
        /// One combo editor shared by all modes and attached to column 1 after each load; its items
        /// carry the strings None, Approve and Reject as both display and value, so the cell holds
        /// exactly the strings the save compares against.
        /// </summary>
        ComboBoxEditSettings cboAppRej = new ComboBoxEditSettings();
        /// <summary>
        /// Backing rows for mode 2154; the save uploads this whole list without filtering.
        /// </summary>
        List<ProfileMasterSC> _Profile = new List<ProfileMasterSC>();
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Two-entry payload for group approval: group ids first, approval codes second, matched by
        /// position.
        /// </summary>
        List<Model.StringArr> loString = new List<Model.StringArr>();
        List<string> lcFAILLOGATTEMPT = new List<string>(), lcPWDLIFETIME = new List<string>(), lcPWDREUSETIME = new List<string>(), lcPWDREUSEMAX = new List<string>(), lcPWDLOCKTIME = new List<string>(), lcPWDGRACETIME = new List<string>(), lcCONCURRENTSESSION = new List<string>();
        List<int> lnMINPSWLENGTH = new List<int>();
        /// <summary>
        /// Name of the latest upload file; the upload completion handler reads it to build the .xml
        /// name for the service, so it must not change between StartUpload and that callback.
        /// </summary>
        string lcXmlFileName = string.Empty;
        private Uploader objUploader = null;

        /// <summary>
        /// Mode selector; only brMenuLevelS2151, brMenuLevelS2152 and brMenuLevelS2154 are acted
        /// on, and any other value matches no branch in the mode checks.
        /// </summary>
        string tcOptionName = string.Empty;

        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Pipe-separated column specs handed to SearchBox.Generate; entries line up by position,
        /// and the Approve/Reject field is always the second entry, which is why the rest of the
        /// code addresses it as Columns[1].
        /// </summary>
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;

        /// <summary>
        /// Order matters here: columns must exist before the Columns[1] access below, and the CRUD
        /// callbacks and shortcut list are wired while the grid still has no items.
        /// </summary>
        public UserApproveal(string OptionName)
        {            
            InitializeComponent();

            _CurrCRUDControl = btnCrud;

            tcOptionName = OptionName;

            GridColumnGenerator();
            CrudNavigation();
            ShortCutBind();
            grdUserAppr.ItemsSource = null;
            // For every firm but one hard-coded firm number, editability of the Approve/Reject
            // cell is decided per row as focus moves; for that firm the load handlers lock the
            // column instead, and its tooltip says maker and checker cannot be the same.
            if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))
                grdUserAppr.CurrentItemChanged += new CurrentItemChangedEventHandler(grdUserAppr_CurrentItemChanged);
            else
                grdUserAppr.Columns[1].HeaderToolTip = "Maker and Checker Id cannot be Same";

            
        }

        /// <summary>
        /// Lets the current user edit the Approve/Reject cell only on rows whose CCREATEDBY equals
        /// their user id; a null new item, or one of another type than the mode expects, leaves the
        /// previous setting in place.
        /// </summary>
        private void grdUserAppr_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (tcOptionName == "brMenuLevelS2151")
            {
                GroupUserDetailSC loUser = e.NewItem as GroupUserDetailSC;
                if (loUser == null) return;
                if (loUser.CCREATEDBY == CurrentUser.Userid)
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                else
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else if (tcOptionName == "brMenuLevelS2152")
            {
                GroupMasterSC loGroup = e.NewItem as GroupMasterSC;
                if (loGroup == null) return;
                if (loGroup.CCREATEDBY == CurrentUser.Userid)
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                else
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else if (tcOptionName == "brMenuLevelS2154")
            {
                ProfileMasterSC loProfile = e.NewItem as ProfileMasterSC;
                if (loProfile == null) return;
                if (loProfile.CCREATEDBY == CurrentUser.Userid)
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                else
                    grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
           
        }

        /// <summary>
        /// Starts the asynchronous load for the current mode on a fresh client, clears the grid and
        /// shows the busy state; each completed handler detaches itself and clears IsLoading.
        /// Profile mode passes "Y" to the service.
        /// </summary>
        private void FillViewData()
        {
            mClient = ServiceFactory.CreateSystemSupportClient();
            if (tcOptionName == "brMenuLevelS2151")
            {
                mClient.getUserAprrovDetailsCompleted += mClient_getUserAprrovDetailsCompleted;
                mClient.getUserAprrovDetailsAsync();
            }
            else if (tcOptionName == "brMenuLevelS2152")
            {
                mClient.getGroupApprovDetailsCompleted += mClient_getGroupApprovDetailsCompleted;
                mClient.getGroupApprovDetailsAsync();
            }
            else if (tcOptionName == "brMenuLevelS2154")
            {
                mClient.getProfileDetailsCompleted += mClient_getProfileDetailsCompleted;
                mClient.getProfileDetailsAsync("Y");
            }
            grdUserAppr.ItemsSource = null;
            IsLoading = true;
        }

        /// <summary>
        /// Builds the grid columns from the mode's spec strings. Example for mode 2152 with the
        /// hard-coded firm: headers Group ID, Approve/Reject and Created By, widths 300, 130 and
        /// 100, visibility Y, Y and N, so Created By is hidden.
        /// </summary>
        private void GridColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();

            if (tcOptionName == "brMenuLevelS2151")
            {
                lcFieldHeader = "User ID|Approve/Reject|Firm Number|Created By";
                lcFieldName = "CUSERID|CAPPROVED|CUSERFIRMCODE|CCREATEDBY";
                lnColumnWidth = "300|130|130|100";
                lcDataType = "C|C|C|C";
                // The hard-coded firm gets Firm Number and Created By hidden; other firms see all
                // four columns.
                if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))                    
                    lcColumnVisible = "Y|Y|Y|Y";                
                else
                    lcColumnVisible = "Y|Y|N|N";
                lcColumnSummary = "N|N|N|N";
            }
            else if (tcOptionName == "brMenuLevelS2152")
            {
                lcFieldHeader = "Group ID|Approve/Reject|Created By";
                lcFieldName = "CGROUPID|CAPPROVED|CCREATEDBY";
                lnColumnWidth = "300|130|100";
                lcDataType = "C|C|C";
                if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))
                    lcColumnVisible = "Y|Y|Y";
                else
                    lcColumnVisible = "Y|Y|N";
                lcColumnSummary = "N|N|N";
            }
            else if (tcOptionName == "brMenuLevelS2154")
            {
                lcFieldHeader = "Profile ID|Approve/Reject|Created By";
                lcFieldName = "CPROFILEID|CAPPROVED|CCREATEDBY";
                lnColumnWidth = "300|130|100";
                lcDataType = "C|C|C";
                if (!CurrentCompany.Firmnumber.Equals("UTI-000001"))
                    lcColumnVisible = "Y|Y|Y";
                else
                    lcColumnVisible = "Y|Y|N";
                lcColumnSummary = "N|N|N";

            }


            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdUserAppr, "", false);
        }

        /// <summary>
        /// Wires the CRUD bar callbacks. Each returns true whatever the outcome, and Cancel just
        /// reloads from the service, which replaces the grid rows and drops unsaved choices.
        /// </summary>
        private void CrudNavigation()
        {
           
            this.btnCrud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                btnCrudRefresh();
                return true;
            };

            this.btnCrud.SaveFunc = () =>
            {
                btnCrudSave();
                return true;
            };

            this.btnCrud.ExcelFunc = () =>
            {
                btnCrudExcel();
                return true;
            };

            this.btnCrud.CancelFunc = () =>
            {
                FillViewData();
                return true;
            };

            this.btnCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Only raises the ShowShortcutKeyInfo flag; the list it refers to is filled by
        /// ShortCutBind.
        /// </summary>
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with the four bar actions; only the Save entry carries the
        /// mode-specific key in STr4, and an unknown mode leaves that key empty.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> r = new List<tbllds>();

            string lcShortcut = string.Empty;

            if (tcOptionName == "brMenuLevelS2151")
                lcShortcut = "MENUUSERLEVELAPPROVAL";
            else if (tcOptionName == "brMenuLevelS2152")
                lcShortcut = "MENUUSERGROUPAPPROVAL";
            else if (tcOptionName == "brMenuLevelS2154")
                lcShortcut = "MENUPROFILEAPPROVAL";

            r.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            r.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = lcShortcut });
            r.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            r.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(r, false);
            r = null;
        }

        private void btnCrudRefresh()
        {
            FillViewData();
        }

        /// <summary>
        /// Logs the click to option history before checking for data, so an export attempt on an
        /// empty grid is still recorded.
        /// </summary>
        private void btnCrudExcel()
        {
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            if (tcOptionName == "brMenuLevelS2151")
                mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-User Level Approval-Excel Click", 2151);
            else if (tcOptionName == "brMenuLevelS2152")
                mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-User Group Approval-Excel Click", 2152);
            else if (tcOptionName == "brMenuLevelS2154")
                mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-Profile Approval -Excel Click", 2154);
            // Exports only when rows are bound. The caption includes the company's financial year,
            // and the mode's key column is marked Cyan. The cursor goes back to the arrow only
            // after ExportDataGrid returns and any message it gives has been shown.
            if (grdUserAppr.ItemsSource != null)
            {
                this.Cursor = Cursors.Wait;
                string lcCaption = string.Empty, lcKeyColumn = string.Empty, lcKeyColor = string.Empty;
                string lcMessage = string.Empty;
                string lcWorksheetName = string.Empty, lcWorksheetName1 = string.Empty;
                if (tcOptionName == "brMenuLevelS2151")
                {
                    lcCaption = "User Level Approval Details For F.Y." + CurrentCompany.FinancialYear;
                    lcKeyColumn = "CUSERID|";
                    lcKeyColor = "Cyan|";
                    lcWorksheetName = "UserLvlAppro";
                    lcWorksheetName1 = "UserLvlAppro";                  
                }
                if (tcOptionName == "brMenuLevelS2152")
                {
                    lcCaption = "User Group Approval Details For F.Y." + CurrentCompany.FinancialYear;
                    lcKeyColumn = "CGROUPID|";
                    lcKeyColor = "Cyan|";
                    lcWorksheetName = "UserGroupAppro";
                    lcWorksheetName1 = "UserGroupAppro";
                }

                if (tcOptionName == "brMenuLevelS2154")
                {
                    lcCaption = "Profile Approval Details For F.Y." + CurrentCompany.FinancialYear;
                    lcKeyColumn = "CPROFILEID|";
                    lcKeyColor = "Cyan|";
                    lcWorksheetName = "ProfileAppro";
                    lcWorksheetName1 = "ProfileAppro";
                }
                lcMessage = ExportToExcel.ExportDataGrid(grdUserAppr, lcWorksheetName, lcWorksheetName1, lcCaption, CurrentCompany.Telnofen, lcKeyColumn, lcKeyColor, AppResources.XLVersion);
                // An empty or whitespace message means there is nothing to report.
                if (!string.IsNullOrWhiteSpace(lcMessage))
                {
                    AppControls.MessageHelper.Show(lcMessage, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                AppControls.MessageHelper.Show("No records found for Export to Excel", "Excel");
            }
        }

        /// <summary>
        /// Builds the save payload for the current mode and starts an upload; the service update
        /// runs later in objUploader_FileUploadCompleted, and IsLoading stays set until the update
        /// reply arrives.
        /// </summary>
        private void btnCrudSave()
        {
            if (grdUserAppr.ItemsSource != null)
            {
                loString = new List<StringArr>();
                List<string> lcGROUPID = new List<string>(), lcAPPROVED = new List<string>();
                if (tcOptionName == "brMenuLevelS2151")
                {
                    // Only rows set to Approve or Reject are sent, and None rows are left out. For
                    // example, rows A=Approve, B=None, C=Reject upload as A and C.
                    List<GroupUserDetailSC> loUserDetails = _UserList.Where(x => x.CAPPROVED == "Approve" || x.CAPPROVED == "Reject").ToList<GroupUserDetailSC>();
                    // The serialized, compressed bytes go up under a new GUID name ending in .txt,
                    // which the completion handler later turns into .xml.
                    lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                    byte[] bytes = ServerSerialization.Client.Serialize(loUserDetails);
                    byte[] compressed = DeCompressor.GetCompressedByteArray(bytes);

                    this.objUploader = new Uploader(lcXmlFileName, compressed);
                    this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    IsLoading = true;
                }
                else if (tcOptionName == "brMenuLevelS2152")
                {
                    // Collapses rows by CGROUPID, keeping the first row per id, then maps each
                    // choice to a one-letter code. For example, G1 Approve, G1 Approve, G2 Reject,
                    // G3 None gives ids [G1, G2, G3] and codes [Y, R, N].
                    var lstComparer = new UserApproveal.ListComparer();
                    var lstDistinct = _GroupList.Distinct(lstComparer).ToList<GroupMasterSC>();
                    for (int i = 0; i < lstDistinct.Count; i++)
                    {                       
                        string lcAppRej = string.Empty;
                        lcGROUPID.Add(lstDistinct[i].CGROUPID);

                        // Any value other than Reject or Approve, including None or null, is sent
                        // as N.
                        switch (lstDistinct[i].CAPPROVED)
                        {
                            case "Reject":
                                lcAppRej = "R";
                                break;
                            case "Approve":
                                lcAppRej = "Y";
                                break;
                            default:
                                lcAppRej = "N";
                                break;
                        }
                        lcAPPROVED.Add(lcAppRej);
                    }

                }
                else if (tcOptionName == "brMenuLevelS2154")
                {
                    // All profiles go up whatever their choice, so None rows reach the service
                    // too.
                    List<ProfileMasterSC> loProfile = _Profile.ToList<ProfileMasterSC>();
                    lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                    byte[] bytes = ServerSerialization.Client.Serialize(loProfile);
                    byte[] compressed = DeCompressor.GetCompressedByteArray(bytes);

                    this.objUploader = new Uploader(lcXmlFileName, compressed);
                    this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    IsLoading = true;
                }


                // The group upload runs here, after the loop has filled both lists in the same
                // order.
                if (tcOptionName == "brMenuLevelS2152")
                {    
                    loString.Add(new StringArr { strArr = lcGROUPID });
                    loString.Add(new StringArr { strArr = lcAPPROVED });
                    lcXmlFileName = Guid.NewGuid().ToString() + ".txt";
                    byte[] bytes = ServerSerialization.Client.Serialize(loString);
                    byte[] compressed = DeCompressor.GetCompressedByteArray(bytes);

                    this.objUploader = new Uploader(lcXmlFileName, compressed);
                    this.objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    IsLoading = true;
                }
            }
            else
            {
                // With no rows bound, no upload starts.
                AppControls.MessageHelper.Show("No data found for save", "No Data", (Control)btnCrud);
            }
        }

        /// <summary>
        /// Only an item state whose text is Uploaded triggers the service update; any other state
        /// ends the save here without calling the service.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                mClient = ServiceFactory.CreateSystemSupportClient();
                mClient.UpdateUserApprovalCompleted += mClient_UpdateUserApprovalCompleted;
                // The service gets the upload name with .txt swapped for .xml, plus the option
                // name, so the call carries the mode.
                mClient.UpdateUserApprovalAsync(lcXmlFileName.Replace(".txt", ".xml"),tcOptionName);
            }
        }

        /// <summary>
        /// On success, commits the CRUD transaction, shows the reply minus its first three
        /// characters and reloads; on error, cancels the transaction and the grid keeps its edits.
        /// </summary>
        void mClient_UpdateUserApprovalCompleted(object sender, UpdateUserApprovalCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                btnCrud.CommitTransaction();
                AppControls.MessageHelper.Show(e.Result.Remove(0, 3));
                FillViewData();
            }
            else
                btnCrud.CancelTransaction();
        }

        /// <summary>
        /// Unpacks the reply in two steps: first the compressed result into a list of containers,
        /// then the first container's ListItem into user rows. The grid gets a list made by ToList,
        /// while _UserList stays the list the save filters.
        /// </summary>
        void mClient_getUserAprrovDetailsCompleted(object sender, getUserAprrovDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getUserAprrovDetailsCompleted -= mClient_getUserAprrovDetailsCompleted;
            List<ListContainer> loResult = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loResult))
            {
                _UserList = DeCompressor.Execute<List<GroupUserDetailSC>>(loResult[0].ListItem);
                if (_UserList != null && _UserList.Count > 0)
                {
                    grdUserAppr.ItemsSource = _UserList.ToList<GroupUserDetailSC>();
                    List<GroupUserDetailSC> loEdit = new List<GroupUserDetailSC>();
                    // These editor items are rows whose only purpose is to carry the three choice
                    // strings.
                    loEdit.Add(new GroupUserDetailSC { CAPPROVED = "None" });
                    loEdit.Add(new GroupUserDetailSC { CAPPROVED = "Approve" });
                    loEdit.Add(new GroupUserDetailSC { CAPPROVED = "Reject" });
                    
                    cboAppRej.ItemsSource = loEdit;
                    cboAppRej.DisplayMember = "CAPPROVED";
                    cboAppRej.ValueMember = "CAPPROVED";
                    grdUserAppr.Focus();
                    // For the hard-coded firm, the column is locked before the editor is attached.
                    if (CurrentCompany.Firmnumber.Equals("UTI-000001"))
                        grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdUserAppr.Columns[1].EditSettings = cboAppRej;
                    // Focus starts on the first column rather than the choice column.
                    grdUserAppr.CurrentColumn = grdUserAppr.Columns[0];

                }
                else
                {
                    grdUserAppr.ItemsSource = null;
                    AppControls.MessageHelper.Show("No data Found", "No Data");
                }
            }
        }

        #region Group Approval

        /// <summary>
        /// Same two-step unpack as user mode, but the grid shows only one row per group id through
        /// ListComparer; the save repeats that collapse on _GroupList.
        /// </summary>
        void mClient_getGroupApprovDetailsCompleted(object sender, getGroupApprovDetailsCompletedEventArgs e)
        {
            mClient.getGroupApprovDetailsCompleted -= mClient_getGroupApprovDetailsCompleted;
            IsLoading = false;
            List<ListContainer> loResult = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loResult))
            {
                _GroupList = DeCompressor.Execute<List<GroupMasterSC>>(loResult[0].ListItem);
                if (_GroupList != null && _GroupList.Count > 0)
                {
                    var lstComparer = new UserApproveal.ListComparer();
                    grdUserAppr.ItemsSource = _GroupList.Distinct(lstComparer).ToList<GroupMasterSC>();
                    List<GroupMasterSC> loEdit = new List<GroupMasterSC>();
                    loEdit.Add(new GroupMasterSC { CAPPROVED = "None" });
                    loEdit.Add(new GroupMasterSC { CAPPROVED = "Approve" });
                    loEdit.Add(new GroupMasterSC { CAPPROVED = "Reject" });
                    cboAppRej.ItemsSource = loEdit;
                    cboAppRej.DisplayMember = "CAPPROVED";
                    cboAppRej.ValueMember = "CAPPROVED";
                    grdUserAppr.Focus();
                    if (CurrentCompany.Firmnumber.Equals("UTI-000001"))
                        grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdUserAppr.Columns[1].EditSettings = cboAppRej;
                    grdUserAppr.CurrentColumn = grdUserAppr.Columns[0];
                    
                }
                else
                {
                    grdUserAppr.ItemsSource = null;
                    AppControls.MessageHelper.Show("No data Found", "No Data");
                }
            }
        }

        #endregion

        #region Profile Approval

        /// <summary>
        /// Same unpack and editor setup as the other modes, for profile rows.
        /// </summary>
        void mClient_getProfileDetailsCompleted(object sender, getProfileDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getProfileDetailsCompleted -= mClient_getProfileDetailsCompleted;
            List<ListContainer> loResult = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loResult))
            {
                _Profile = DeCompressor.Execute<List<ProfileMasterSC>>(loResult[0].ListItem);
                if (_Profile != null && _Profile.Count > 0)
                {
                    grdUserAppr.ItemsSource = _Profile.ToList<ProfileMasterSC>();
                    List<ProfileMasterSC> loEdit = new List<ProfileMasterSC>();
                    loEdit.Add(new ProfileMasterSC { CAPPROVED = "None" });
                    loEdit.Add(new ProfileMasterSC { CAPPROVED = "Approve" });
                    loEdit.Add(new ProfileMasterSC { CAPPROVED = "Reject" });
                    cboAppRej.ItemsSource = loEdit;
                    cboAppRej.DisplayMember = "CAPPROVED";
                    cboAppRej.ValueMember = "CAPPROVED";
                    grdUserAppr.Focus();

                    if (CurrentCompany.Firmnumber.Equals("UTI-000001"))
                        grdUserAppr.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdUserAppr.Columns[1].EditSettings = cboAppRej;
                    grdUserAppr.CurrentColumn = grdUserAppr.Columns[0];
                    
                }
                else
                {
                    grdUserAppr.ItemsSource = null;
                    AppControls.MessageHelper.Show("No data Found", "No Data");

                }
            }
        }

        #endregion

        /// <summary>
        /// Tab title for the mode; an unknown mode yields an empty string.
        /// </summary>
        public string GetTitle()
        {
            string lcOption = string.Empty;
            if (tcOptionName == "brMenuLevelS2151")
                lcOption = "User Level Approval";
            else if  (tcOptionName == "brMenuLevelS2152")
                lcOption = "User Group Approval";
            else if (tcOptionName == "brMenuLevelS2154")
                lcOption = "Profile Approval";

            return lcOption;
        }

        public Control DefaultFocusableControl
        {
            get { return this.grdUserAppr; }
        }


        /// <summary>
        /// Detaches the completed handlers this class adds to the client, the grid and the
        /// uploader, then drops references; btnCrud and the grid become null, so the control is not
        /// used afterwards.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.getUserAprrovDetailsCompleted -= mClient_getUserAprrovDetailsCompleted;
                mClient.UpdateUserApprovalCompleted -= mClient_UpdateUserApprovalCompleted;
                mClient.getProfileDetailsCompleted -= mClient_getProfileDetailsCompleted;
                mClient.getGroupApprovDetailsCompleted -= mClient_getGroupApprovDetailsCompleted;
                mClient = null;
            }

            tblUserAppr.RowDoubleClick -= new RowDoubleClickEventHandler(tblUserAppr_RowDoubleClick);
            grdUserAppr.CurrentItemChanged -= new CurrentItemChangedEventHandler(grdUserAppr_CurrentItemChanged);
            grdUserAppr.ItemsSource = null;
            _UserList = null;
            _Profile = null;
            _GroupList = null;
            loString = null;
            if (objUploader != null)
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader = null;

            btnCrud = null;
            if (cboAppRej != null)
            {
                cboAppRej.ItemsSource = null;
                cboAppRej.DisplayMember = cboAppRej.ValueMember = null;
                cboAppRej = null;
            }

            CurrCRUDState = null;
            grdColumnGenerate = null;
            grdUserAppr = null;
            layoutGroup4 = null;
            lcXmlFileName = lcColumnVisible = lcDataType = lcColumnSummary = lnColumnWidth = lcFieldName = lcFieldHeader = null;
            // Each list field is emptied before its reference is dropped.
            lcCONCURRENTSESSION.Clear();
            lcCONCURRENTSESSION = null;
            lcFAILLOGATTEMPT.Clear();
            lcFAILLOGATTEMPT = null;
            lcPWDGRACETIME.Clear();
            lcPWDGRACETIME = null;
            lcPWDLIFETIME.Clear();
            lcPWDLIFETIME = null;
            lcPWDLOCKTIME.Clear();
            lcPWDLOCKTIME = null;
            lcPWDREUSEMAX.Clear();
            lcPWDREUSEMAX = null;
            lcPWDREUSETIME.Clear();
            lcPWDREUSETIME = null;
            lnMINPSWLENGTH.Clear();
            lnMINPSWLENGTH = null;

            tblUserAppr = null;
            tcOptionName = null;
        }

        /// <summary>
        /// Group mode only: double-clicking a Group ID cell on a focused row opens the group master
        /// browser in a new tab for that CGROUPID. Clicks on other columns, or in the other modes,
        /// do nothing.
        /// </summary>
        private void tblUserAppr_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (tcOptionName == "brMenuLevelS2152")
            {
                if (grdUserAppr.GetFocusedRow() == null || e.HitInfo.Column.FieldName != "CGROUPID") return;
                GroupMasterSC loDetail = (GroupMasterSC)grdUserAppr.SelectedItem;
                GroupMenuRoleUserCreate window = new GroupMenuRoleUserCreate(loDetail.CGROUPID);
                this.AddTabItem(window, "Group Master Browser");

                
            }
        }

        #region Nested Classes

        /// <summary>
        /// Treats two group rows as equal when their CGROUPID strings match, so Distinct keeps one
        /// row per group. Both members read CGROUPID directly, so rows passed in must not be null,
        /// and GetHashCode expects a non-null id.
        /// </summary>
        public class ListComparer : System.Collections.Generic.IEqualityComparer<GroupMasterSC>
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

            public int GetHashCode(GroupMasterSC obj1)
            {
                return obj1.CGROUPID.GetHashCode();
            }
        }       

        #endregion

    }
}
