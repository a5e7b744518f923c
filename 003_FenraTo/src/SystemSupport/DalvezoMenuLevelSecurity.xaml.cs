/*
 * Lets a user view and change which menu commands each role may use, across seven tree grids that
 * each show one menu group code ("Mas", "Day", "Mai", "MIS", "Cli", "Scr", "Liv"). The constructor
 * wires the toolbar callbacks, disables editing and starts an asynchronous menu request. The reply
 * is decompressed into _listcontainer, where index 0 holds per-role permission rows, 1 the full
 * menu tree and 2 the role list. GetList and AssignItemsource then merge the selected role's flags
 * into the menu tree rows. Save flattens every tree row into parallel role, command and 0/1 lists,
 * serialises, compresses and uploads them, and once the upload reports "Uploaded" asks the service
 * to apply the file. CurrState, set by the Add and Edit callbacks, decides whether the role name
 * comes from the text box or the picker.
 */
using System;
using System.Linq;
using System.Windows.Input;
using AppControls;
using Model;
using System.Collections.Generic;
using TalteTra;
using System.Windows;
using DevExpress.Data;
using FenraTo.AddonProxy;
using FenraTo.SystemSupportProxy;
using FenraTo.LDErrorWriter;
using System.Reflection;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Controls;
using ServerSerialization;

namespace FenraTo.SystemSupport
{
    public partial class DalvezoMenuLevelSecurity : BaseControl,IBaseControl
    {
        #region Constructor

        public DalvezoMenuLevelSecurity()
        {
            InitializeComponent();
            // Registers btnMenu in the base class field for the current CRUD control; its Func
            // callbacks below return true after running their action.
            _CurrCRUDControl = btnMenu;
            // CurrState is set before EditClick so that SaveClick and the update reply later treat
            // this as an edit and send the picker text as the role.
            btnMenu.EditFunc = () => { CurrState = "Updated"; EditClick(); return true; };
            btnMenu.SaveFunc = () => { SaveClick(); return true; };
            // EditClick disables the role picker, so Cancel turns it back on and makes it writable
            // again after the shared cancel steps.
            btnMenu.CancelFunc = () => { CancelClick(); cboOperator.IsEnabled = true; cboOperator.IsReadOnly = false; return true; };
            // Add sets "Inserted" first, because Validation and SaveClick then read the role name
            // from ctxtOperator instead of cboOperator.
            btnMenu.AddFunc = () => { CurrState = "Inserted"; AddClick(); return true; };
            btnMenu.InfoFunc = () => { InfoClick(); return true; };
            // Starts in the loading state with the trees and "Menu As User" picker disabled.
            // AssignItemsource, or the failure branch of the menu reply, clears the flag once the
            // request returns.
            IsLoading = true;
            EnabledDisable(false);
            getMenuDetails();
          
        }

        /// <summary>
        /// Shows the shortcut key panel by setting the base flag; the rows it displays come from
        /// ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #endregion

        /// <summary>
        /// Rows for the shortcut grid: STr1 is the action, STr2 the key chord and STr3 the
        /// description.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        private void ShortCutBind()
        {
            // A fresh list on each call keeps repeated binds from stacking duplicate rows.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #region Variable declaration
        /// <summary>
        /// Each server request creates a new client and overwrites this field, so Dispose only
        /// aborts and unhooks the most recent one.
        /// </summary>
        SystemSupportServiceClient mSupp = null;
        AddonServiceClient mOptionHis = null;
        List<MenuMaster> _Menutree = new List<MenuMaster>();
        /// <summary>
        /// Decompressed menu reply, read by index: 0 is role permission rows, 1 the full menu tree,
        /// 2 the role list. Indexing assumes at least three entries.
        /// </summary>
        List<ListContainer> _listcontainer = new List<ListContainer>();
        /// <summary>
        /// Name of the last uploaded file, kept so the upload callback can pass its ".xml" form to
        /// the update call.
        /// </summary>
        string lcXmlFileName = string.Empty;
        /// <summary>
        /// "Inserted" during Add, "Updated" during Edit, empty before either. It is not reset after
        /// a save.
        /// </summary>
        string CurrState = string.Empty;
        #endregion

        #region Methods

        /// <summary>
        /// Add button action
        /// </summary>
        public void AddClick()
        {
            // Records the click in option history. The record call is started and not awaited.
            callOptionHis("Add Click");
            // Swaps the role picker for a text box so a new role name can be typed.
            ctxtOperator.Visibility = Visibility.Visible;
            cboOperator.Visibility = Visibility.Collapsed;
            // Shows the plain menu tree, with no role's flags merged in, as the starting point for
            // the new role.
            GetNewList();
            EnabledDisable(true);
            
            // Focus is deferred so it runs after the visibility change has taken effect; focusing
            // a collapsed box would do nothing.
            this.DelayedExecute(()=>ctxtOperator.Focus());
        }

        #region callOptionHis
        private void callOptionHis(string pClick)
        {
            // Creates a new client on every call and fires the history call without a completion
            // handler. Nothing here checks its result.
            mOptionHis = ServiceFactory.CreateAddonServiceClient();
            mOptionHis.OptionHistoryAsync("System Support", "Menu Level Security-Personalized Branch Level Security-" + pClick, 2469, null);
        }
        #endregion

        /// <summary>
        /// Get new list 
        /// </summary>
        public void GetNewList()
        {
            // Runs only after a menu reply has filled the container. Each tree gets the rows of
            // index 1 whose Name equals its group code; for example, a row named "Day" lands in
            // treedaytodayCont.
            if (_listcontainer != null && _listcontainer.Count > 0)
            {
                List<MenuMaster> Menu = DeCompressor.Execute<List<MenuMaster>>(_listcontainer[1].ListItem, "");
                treeListMastrCont.ItemsSource = Menu.Where(p => p.Name.Equals("Mas")).ToList();
                treedaytodayCont.ItemsSource = Menu.Where(p => p.Name.Equals("Day")).ToList();
                treeListMainrepCont.ItemsSource = Menu.Where(p => p.Name.Equals("Mai")).ToList();
                treeMISreportCont.ItemsSource = Menu.Where(p => p.Name.Equals("MIS")).ToList();
                treeClientWiseCont.ItemsSource = Menu.Where(p => p.Name.Equals("Cli")).ToList();
                treeScripWiseCont.ItemsSource = Menu.Where(p => p.Name.Equals("Scr")).ToList();
                treeRealTimeCont.ItemsSource = Menu.Where(p => p.Name.Equals("Liv")).ToList();
            }

        }

        /// <summary>
        /// Enabled Disable grid
        /// </summary>
        /// <param name="Status"></param>
        public void EnabledDisable(bool Status)
        {
            // Switches the "Menu As User" picker and all seven trees together. cboOperator is left
            // alone here, and callers enable or disable it separately.
            cboMenuasuser.IsEnabled=Status;
            treeListMastrCont.IsEnabled = treedaytodayCont.IsEnabled = treeListMainrepCont.IsEnabled=treeMISreportCont.IsEnabled
                = treeClientWiseCont.IsEnabled = treeScripWiseCont.IsEnabled = treeRealTimeCont.IsEnabled =  Status;
        }

        /// <summary>
        /// Get Menu Details
        /// </summary>
        public void getMenuDetails()
        {
            // The handler is attached to the new client before the async call starts, so the reply
            // always reaches mSupp_getDalvezoMenuCompleted. This runs at construction, on Edit and
            // after each successful save.
            mSupp = ServiceFactory.CreateSystemSupportClient();
            mSupp.getDalvezoMenuCompleted += new EventHandler<getDalvezoMenuCompletedEventArgs>(mSupp_getDalvezoMenuCompleted);
            mSupp.getDalvezoMenuAsync(null);
        }

        #region SelectedIndexChanged
        /// <summary>
        /// Changing the role rebuilds the trees from the cached _listcontainer with no new server
        /// call.
        /// </summary>
        void cboOperator_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            IsLoading = true;
            GetList();
        }
        #endregion
        /// <summary>
        /// Get Calback
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mSupp_getDalvezoMenuCompleted(object sender, getDalvezoMenuCompletedEventArgs e)
        {
            // Both checks must pass: ErrorHandle screens e.Error, then Execute fills
            // _listcontainer from the result. On failure only the loading flag is cleared, and the
            // trees keep whatever they showed.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out _listcontainer, true))
            {
                // Index 2 is the role list. Both pickers share it and use RoleID for both value
                // and display, so cboOperator.Text is the exact RoleID that GetList filters on.
                List<MenuMaster> lstdata = DeCompressor.Execute<List<MenuMaster>>(_listcontainer[2].ListItem, "");
                // Every reply refills the pickers, so a role added since then appears. Only the
                // first reply sets the selection.
                bool firstLoad = cboOperator.ItemsSource == null;
                cboOperator.ItemsSource = cboMenuasuser.ItemsSource = lstdata; 
                cboOperator.ValueMember = cboOperator.DisplayMember = cboMenuasuser.ValueMember = cboMenuasuser.DisplayMember = ("RoleID");
                if (firstLoad) cboOperator.SelectedIndex = 0;
                // Rebuilds the trees for whichever role the picker now shows.
                GetList();
            }

            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// Get Details
        /// </summary>
        public void GetList()
        {
            // Keeps only the permission rows whose RoleID equals the picker text; with "ADMIN"
            // shown, only ADMIN rows remain. The full tree from index 1 is then passed alongside
            // them.
            List<MenuMaster> _Menulist = DeCompressor.Execute<List<MenuMaster>>(_listcontainer[0].ListItem, "");
            _Menulist = _Menulist.Where(p => p.RoleID.Equals(cboOperator.Text)).ToList();
            _Menutree = DeCompressor.Execute<List<MenuMaster>>(_listcontainer[1].ListItem, "");
            AssignItemsource(_Menulist,_Menutree,cboOperator.Text);

        }

        /// <summary>
        /// Assign ItemSource
        /// </summary>
        /// <param name="_MenuRoles"></param>
        /// <param name="_Menutreeobj"></param>
        /// <param name="RoleID"></param>
        public void AssignItemsource(List<MenuMaster> _MenuRoles, List<MenuMaster> _Menutreeobj, string RoleID)
        {
            // For each group code, takes the tree rows with that Name and marks a row authorised
            // when any of the role's rows with the same Name has an equal ICommand and
            // IsAuthorised true. Flags are only ever set to true, never cleared. For example, tree
            // commands A, B, C against role rows A(true) and B(false) tick A, while B and C keep
            // the value the tree data carries. Each group costs role rows times tree rows
            // comparisons, and duplicate matches just set true again.
            List<MenuMaster> _Menunew, _MenuAuth;
            // Loading is cleared at the start, so the flag ends even though the trees are bound
            // afterwards.
            IsLoading = false;
             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name=="Mas").ToList();
            _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Mas")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
             treeListMastrCont.ItemsSource = _Menunew;
             

             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "Day").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Day")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
            
             // Only the "Day" group drops rows whose ICommand is the empty string. Because
             // SaveClick reads ItemsSource, those rows are also left out of the upload.
             treedaytodayCont.ItemsSource = _Menunew.Where(p => p.ICommand !="").ToList();
             

             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "Mai").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Mai")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
            
             // The remaining groups repeat the same match with their own code and bind the rows
             // unfiltered.
             treeListMainrepCont.ItemsSource = _Menunew;
             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "MIS").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("MIS")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
            
             treeMISreportCont.ItemsSource = _Menunew;
             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "Cli").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Cli")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
            
             treeClientWiseCont.ItemsSource = _Menunew;
             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "Scr").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Scr")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
             
             treeScripWiseCont.ItemsSource = _Menunew;
             _Menunew = (_Menutreeobj.Distinct().ToList()).Where(c => c.Name == "Liv").ToList();
             _MenuAuth = _MenuRoles.Where(p => p.Name.Equals("Liv")).ToList();
             for (int i = 0; i < _MenuAuth.Count; i++)
             {
                 for (int j = 0; j < _Menunew.Count; j++)
                 {
                     if (_Menunew[j].ICommand.Equals(_MenuAuth[i].ICommand))
                     {
                         if (_MenuAuth[i].IsAuthorised)
                         {
                             _Menunew[j].IsAuthorised = true;
                         }
                     }
                 }
             }
             
             treeRealTimeCont.ItemsSource = _Menunew;     
        }

        /// <summary>
        /// Edit Button Action
        /// </summary>
        void EditClick()
        {
            // Locks the role picker so the role being edited cannot change mid-edit. It enables
            // the trees, then reloads from the server so editing starts from current data; the
            // reply rebuilds the trees through GetList.
            callOptionHis("Edit Click");
            cboOperator.IsEnabled = false;
            EnabledDisable(true);
            getMenuDetails();
        }
        /// <summary>
        /// Only insert mode is checked, and only for an empty new role name; an edit always passes.
        /// </summary>
        private bool Validation()
        {
            if (CurrState.Equals("Inserted"))
            {
                if (string.IsNullOrEmpty(ctxtOperator.Text))
                {
                    MessageHelper.Show("Operator cannot be Left Empty.");
                    return false;
                }
            }
            return true;
        }
       
        /// <summary>
        /// Save button Action
        /// </summary>
        void SaveClick()
        {
            // Builds three parallel lists holding one entry per visible tree row, where index i of
            // each list describes the same row. The role name is repeated on every row; for
            // example, 3 Master rows and 2 Day rows give five entries in each list. The trees are
            // read in this order: Master, Day, Main report, MIS, Client, Real time, Scrip.
            callOptionHis("Save Click");
            if (Validation())
            {
                List<StringArr> lstupload = new List<StringArr>();
                List<string> roldID = new List<string>();
                List<string> nammenu = new List<string>();
                List<int> ison = new List<int>();
                // Trees are bound with List<MenuMaster> by AssignItemsource and GetNewList, which
                // is the type this cast expects.
                List<MenuMaster> _TreeNodeList = treeListMastrCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    // The flag is stored as 1 when authorised and 0 otherwise, to match the int
                    // list the upload carries.
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treedaytodayCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treeListMainrepCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treeMISreportCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treeClientWiseCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treeRealTimeCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                _TreeNodeList = treeScripWiseCont.ItemsSource as List<MenuMaster>;
                for (int i = 0; i < _TreeNodeList.Count; i++)
                {
                    if (CurrState == "Inserted")
                    {
                        roldID.Add(ctxtOperator.Text);
                    }
                    else roldID.Add(cboOperator.Text);
                    nammenu.Add(_TreeNodeList[i].ICommand);
                    ison.Add(Convert.ToBoolean(_TreeNodeList[i].IsAuthorised) ? 1 : 0);
                }
                // Packed as three entries in a fixed order: role IDs, command names, then the int
                // flags. The server side reads them by that position.
                lstupload.Add(new StringArr { strArr = roldID });
                lstupload.Add(new StringArr { strArr = nammenu });
                lstupload.Add(new StringArr { IntArr = ison });
                // A new GUID gives each save its own file name. The name is kept in the field for
                // the upload callback.
                lcXmlFileName = "DalvezoMenu" + Guid.NewGuid().ToString() + ".txt";
                byte[] Textbyte = ServerSerialization.Client.Serialize(lstupload);
                // The payload is serialised and compressed before upload; the service update is
                // only requested from the upload-completed handler.
                byte[] zipBytes = DeCompressor.GetCompressedByteArray(Textbyte);
                Uploader objUploader = new Uploader(lcXmlFileName, zipBytes);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            else
            {
                // Validation fails only in insert mode, so this branch always sets the form state
                // to Edit before CancelTransaction runs.
                if (CurrState == "Inserted") btnMenu.CurrFormState = FormStates.Edit;      
                    btnMenu.CancelTransaction();
            }
        }

        /// <summary>
        /// File Upload Action
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Exceptions here are written to the error log instead of propagating out of the
            // upload event.
            try
            {
                // Only the state text "Uploaded" continues; any other state ends here with no
                // service update.
                if (e.ItemInfo.State.ToString()== "Uploaded")
                {
                    // A fresh client again replaces mSupp, and the handler is attached before the
                    // call starts.
                    mSupp = ServiceFactory.CreateSystemSupportClient();
                    mSupp.UpdateDalvezoMenuSecurityCompleted += new EventHandler<UpdateDalvezoMenuSecurityCompletedEventArgs>(mSupp_UpdateDalvezoMenuSecurityCompleted);
                    // A new role sends the text box value; an edit sends the picker text.
                    // The role to copy comes from the "Menu As User" picker text.
                    mSupp.UpdateDalvezoMenuSecurityAsync(lcXmlFileName.Replace(".txt", ".xml"), CurrState == "Inserted" ? ctxtOperator.Text : cboOperator.Text, cboMenuasuser.Text, null);
                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Upload action callback
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        void mSupp_UpdateDalvezoMenuSecurityCompleted(object sender, UpdateDalvezoMenuSecurityCompletedEventArgs e)
        {

            // Errors are logged rather than thrown. A failed reply shows nothing here beyond what
            // ErrorHandle does.
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    MessageHelper.Show("Record Saved Successfully.");
                    // In both branches the picker is re-enabled and the menu is reloaded; after
                    // Add or Edit the trees are also disabled and the text box is hidden again.
                    if (CurrState.Equals("Inserted") || CurrState.Equals("Updated"))
                    {
                        EnabledDisable(false);
                        ctxtOperator.Visibility = Visibility.Collapsed;
                        cboOperator.Visibility = Visibility.Visible;
                        cboOperator.IsEnabled = true;
                        getMenuDetails();
                    }
                    else
                    {
                        cboOperator.IsEnabled = true;
                        getMenuDetails();
                    }
                }

            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Cancel Button Action
        /// </summary>
        void CancelClick()
        {
            // Returns to view mode without reloading. The constructor's cancel callback re-enables
            // the role picker afterwards.
            callOptionHis("Cancel Click");
            EnabledDisable(false);
            ctxtOperator.Visibility = Visibility.Collapsed;
            cboOperator.Visibility = Visibility.Visible;
        }
        #endregion
        #region GetTitle
        public string GetTitle()
        {
            // Fixed title shown for this screen.
            return "Dalvezo Menu Level Security"; 
        }
        #endregion

        
        #region  DefaultFocusableControl
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The role picker is the control focused by default.
            get { return cboOperator; }
        }
        #endregion

        /// <summary>
        /// Aborts any pending call on the latest client and unhooks both reply handlers. It then
        /// clears the pickers' bindings, detaches the role selection handler, and nulls fields and
        /// named controls so their references are released.
        /// </summary>
        public void Dispose()
        {
            if (mSupp != null)
            {
                mSupp.Abort();
                mSupp.getDalvezoMenuCompleted -= new EventHandler<getDalvezoMenuCompletedEventArgs>(mSupp_getDalvezoMenuCompleted);
                mSupp.UpdateDalvezoMenuSecurityCompleted -= new EventHandler<UpdateDalvezoMenuSecurityCompletedEventArgs>(mSupp_UpdateDalvezoMenuSecurityCompleted);
                mSupp = null;
            }
            if (cboOperator != null)
            {
               cboOperator.ItemsSource = null;
               cboOperator.ValueMember = cboOperator.DisplayMember = null;
               cboOperator.SelectedIndexChanged -= new RoutedEventHandler(cboOperator_SelectedIndexChanged);
                cboOperator = null;
            }
            if (cboMenuasuser != null)
            {
                cboMenuasuser.ItemsSource = null;
                cboMenuasuser.ValueMember = cboMenuasuser.DisplayMember = null;
                cboMenuasuser = null;
            }
            // From here on fields and controls are set to null, so any later use of this instance
            // would meet null references.
            _listcontainer = null;
            btnMenu = null;
            _Menutree = null;
            ClientWiseTab = null;
            ctxtOperator = null;
            CurrState = null;
            DaytodayTab = null;
            gcMasterCheckBox = null;
            layoutGroup3 = null;
            layoutItem10 = null;
            layoutItem14 = null;
            layoutItem165 = null;
            LayoutRoot = null;
            lcXmlFileName = null;
            MainReportTab = null;
            MasterTab = null;
            MenuGroup = null;
            MISReportTab = null;
            myViewControl = null;
            RealTimeTab = null;
            ScripWiseTab = null;
            treeClientWiseCont = null;
            treeClientWiseView = null;
            treedaytodayCont = null;
            treedaytodayView = null;
            treeListMaineportView = null;
            treeListMainrepCont = null;
            treeListMastrCont = null;
            treeListMastView = null;
            treeMISreportCont = null;
            treeMISrepView = null;
            treeRealTimeCont = null;
            treeRealTimeView = null;
            treeScripWiseCont = null;
            treeScripWiseView = null;
        }
    }
}
