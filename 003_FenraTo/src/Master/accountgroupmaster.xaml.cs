/*
 * A WPF screen for viewing and maintaining account groups. Each group has a code, a name and a
 * group type at either level 1 or level 2. The crud toolbar delegates record CurrCRUDState and
 * then call the button handlers. Reads go through getAccountGroupDetailAsync, tagged with a string
 * such as "Normal", "Fetch", "Browse", "Excel" or "Search", and one shared completion handler
 * branches on that tag. Saves and deletes send the model built by Assign to
 * getAccountGroupMasterAsync, and the reply resets the form according to CurrCRUDState. In the
 * browse grid, a change to a group code is checked on the server before the update is sent.
 */
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using LD;
using FenraTo;
using FenraTo.CustomControl;
using Model;

using System;
using System.Windows;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Collections.Generic;
using System.Windows.Controls;
using System.ServiceModel;
using System.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using System.Reflection;
using System.ComponentModel;
using FenraTo.MasterProxy;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;



namespace FenraTo.Master
{ 
    public partial class AccountGroupMaster : BaseControl, IBaseControl
    {
        #region Declaration

        #region Variables
        /// <summary>
        /// Record number the pager shows and the one last fetched. It starts at 1 and is set by the
        /// pager, the browse grid double-click and the lookup popup.
        /// </summary>
        int? ln_RecNo = 1;// for pager starting page no         
        /// <summary>
        /// Total record count the server reports in a non-Browse reply. When a Fetch returns no
        /// list, the pager is set back to this value.
        /// </summary>
        int LastRecordNumber = 0;
        /// <summary>
        /// Shared grid used both for Browse and for the Excel export source.
        /// BasicButtons_BrowseClick replaces it with a new instance, so handlers attached to an
        /// earlier grid stay on that old instance.
        /// </summary>
        SearchBox searchbox = new SearchBox();
        List<getAccountGroup> loExch = new List<getAccountGroup>();
        /// <summary>
        /// Level of the group type being edited: 0 for none, 1 for main level, 2 for second level.
        /// Assign recomputes it from the combo texts before sending, so the check box handlers'
        /// values are overwritten at save time.
        /// </summary>
        int lcLevelNo = 0;
        /// <summary>
        /// One of "Inserted", "Updated" or "Deleted", set by the crud delegates. It is empty until
        /// the first such action. Assign takes its first letter, and the save reply uses it to
        /// choose how to reset the form.
        /// </summary>
        string CurrCRUDState = string.Empty;
        #endregion

        #region Client Objects
        /// <summary>
        /// Service client for the most recent request. Each request builds a new client and
        /// subscribes its own handler, so this field only ever points at the latest one.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient mClient = null;
        #endregion

        #endregion

        #region Constructor

        /// <summary>
        /// InitializeComponent must run before any control is touched. The form then starts in view
        /// mode, loads the first record and the count with "Normal", wires the toolbar and fills
        /// the shortcut list.
        /// </summary>
        public AccountGroupMaster()
        {
            // to resctrict multiple instance of same master            
            AllowMultipleInstance = false;
            InitializeComponent();
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            ReadOnly(true);
            FillDetails(string.Empty, "Normal");
            CrudNavigation();
            ShortCutBind();
        }

        #endregion

        #region CRUD operations

        void CrudNavigation()
        {
            // Each delegate returns true. The Add, Edit and Delete delegates set CurrCRUDState
            // before the handler runs, because Assign and the save reply read it afterwards.
            _CurrCRUDControl = crud;

            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                BasicButtons_AddClick(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                BasicButtons_EditClick(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                BasicButtons_DeleteClick(null, null);
                return true;
            };

            crud.ExcelFunc = () =>
            {
                BasicButtons_ExcelClick(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };

            crud.BrowseFunc = () =>
            {
                BasicButtons_BrowseClick(null, null);
                return true;
            };

            crud.SaveFunc = () =>
            {
                BasicButtons_SaveClick(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Returns the form to view mode: the fields become read-only, the pager is enabled
            // again and both level check boxes are disabled. It then reloads the first record with
            // "Normal", which drops any unsaved edit.
            crud.CancelFunc = () =>
            {
                EnableDisable(false);
                ReadOnly(true);
                myPager.IsEnabled = true;
                chkMainLevel.IsEnabled = false;
                chk2ndLevel.IsEnabled = false;
                IsLoading = false;
                FillDetails(string.Empty, "Normal");
                return true;
            };


            // The toolbar calls CommandValidate to check that code and name are filled.
            crud.ValidateFunc = CommandValidate;

        }

        #endregion

        #region Communication to Server
        /// <summary>
        /// OptionType and cCalledFor are both sent to the server. The completion handler's branches
        /// test e.UserState against the same strings this method receives as cCalledFor: "Browse",
        /// "Excel", "Search" or "Normal".
        /// </summary>
        public void FillDetails(string OptionType, string cCalledFor)
        {
            try
            {
                string errStr = string.Empty;
                bool Isbrowse = false;
                IsLoading = true;
                // Browse and Excel fill searchbox, so its loading panel is shown here. The
                // completion handler hides it again on every reply.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    searchbox.GridControl.ShowLoadingPanel = true;
                    Isbrowse = true;
                }

                else if (cCalledFor == "Search")
                {
                    Isbrowse = true;
                    Dispatcher.BeginInvoke(() =>
                    {
                        leGroupCode.Focus();
                    });
                }
                // A fresh client and a fresh subscription are used per request. The field is
                // cleared once the request is sent, so later calls and Dispose do not reach this
                // client.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getAccountGroupDetailCompleted += mClient_getAccountGroupDetailCompleted;
                mClient.getAccountGroupDetailAsync(null, Isbrowse, OptionType, cCalledFor);
                mClient = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }


        /// <summary>
        /// Single completion handler for every getAccountGroupDetailAsync request. A branch runs
        /// only when DeCompressor.ErrorHandle and that branch's Execute call both return true. The
        /// branches are tried in order: "Fetch" for one pager record, "Browse" for the full grid,
        /// and then any other tag ("Normal", "Excel" or "Search").
        /// </summary>
        private void mClient_getAccountGroupDetailCompleted(object sender, getAccountGroupDetailCompletedEventArgs e)
        {
            List<clsZipFile> zip;
            List<ListContainer> lstvalue;
            List<getAccountGroup> lst;
            try
            {
                zip = null;
                IsLoading = false;

                lstvalue = null;
                lst = null;

                if (DeCompressor.ErrorHandle(e.Error, "") && e.UserState != null && e.UserState.ToString() == "Fetch" && DeCompressor.Execute(e.AccountGroup, e.Error, out lst))
                {

                    // A null list means no record came back for the requested number, so the pager
                    // goes back to the last valid count instead of showing an empty page.
                    if (lst == null)
                    {
                        myPager._CurrRec = LastRecordNumber;

                    }
                    else if (lst.Count > 0)
                    {
                        ctxtActGroupCode.Text = lst[0].ActGroupCode;
                        ctxtActGroupName.Text = lst[0].ActGroupName;
                        leGroupCode.Text = lst[0].ActGroupCode;
                      
                        // Both type combos are cleared first so that only the combo matching the
                        // record's level shows a value. For example, lnLevelno 2 leaves
                        // cbcActGrpType blank and puts MainLevelGroupType into cbc2ndLevel. Any
                        // other level leaves both blank.
                        cbcActGrpType.Text = "";
                        cbc2ndLevel.Text = "";
                        if (lst[0].lnLevelno == 1)
                            cbcActGrpType.Text =lst[0].MainLevelGroupType;
                        else if (lst[0].lnLevelno == 2)
                            cbc2ndLevel.Text = lst[0].MainLevelGroupType;

                        myPager._CurrRec = (int)ln_RecNo;
                    }
                    IsLoading = false;
                }
                else if (DeCompressor.ErrorHandle(e.Error, "") && e.UserState != null && e.UserState.ToString() == "Browse" && e.Result != null && DeCompressor.Execute(e.Result, out zip, false, "", ""))
                {

                    // The grid rows come from the zipped Result. The list for the combo editor
                    // comes separately from e.AccountGroup.
                    lst = DeCompressor.DeSerializeLarge<getAccountGroup>(zip, true, "");
                    searchbox.GridControl.ItemsSource = lst;
                    // Column index 3 is ActGroupCode, according to the field order set in
                    // CreateBrowseGrid. It gets a searchable combo whose value and display are
                    // both the group code. Making it editable is what triggers
                    // GridView_CellValueChanging and the server check that follows.
                    DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings _loItemTypLookUp = new DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings();
                    _loItemTypLookUp.AutoComplete = true;
                    _loItemTypLookUp.PopupWidth = 300;
                    _loItemTypLookUp.IncrementalFiltering = true;
                    _loItemTypLookUp.ValueMember = "ActGroupCode";
                    _loItemTypLookUp.DisplayMember = "ActGroupCode";
                    List<getAccountGroup> loActGrpCameback = new List<getAccountGroup>();
                    DeCompressor.Execute(e.AccountGroup, out loActGrpCameback, true, "", "");
                    _loItemTypLookUp.ItemsSource = loActGrpCameback;
                    if (e.UserState.ToString() == "Browse")
                    {
                        ((((((searchbox.GridControl)).Columns)[3]))).EditSettings = _loItemTypLookUp;
                        ((((((searchbox.GridControl)).Columns)[3]))).AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        ((DataViewBase)(searchbox.GridView)).ShowFilterPanelMode = ShowFilterPanelMode.Never;
                        AddTabItem(searchbox.GridControl, string.Format("{0}-Browse Window", TitleHint));

                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error, "") && e.UserState != null && e.UserState.ToString() != "Browse" && DeCompressor.Execute(e.Result, out lstvalue, true, "", ""))
                {
                    // e.count is the total record count. The pager is only initialised when the
                    // reply carried at least one container, and role buttons are applied to the
                    // toolbar on every such reply.
                    LastRecordNumber = e.count;
                    if (lstvalue.Count > 0)
                        myPager.InitializePager(LastRecordNumber);
                    Helper.RoleButton(crud, e.RoleButton);
                    // For "Excel", the first container holds the rows for the grid, and the export
                    // runs only after they are in place. This is the path BasicButtons_ExcelClick
                    // takes when the grid is still empty.
                    if (e.UserState.ToString() == "Excel")
                    {
                        if (e.UserState.ToString() != "Browse")
                            searchbox.GridControl.ItemsSource = DeCompressor.Execute<List<getAccountGroup>>(lstvalue[0].ListItem, "");

                        if (e.UserState.ToString() == "Excel" || e.UserState.ToString() == "Excel")
                        {
                            GenerateExcelFile();
                        }

                    }
                    else if (e.UserState.ToString() == "Search")
                    {
                        // For "Search", the lookup gets the group list sorted by ActGroupCode.
                        // leActGrpCode_PopupClosed later reads its SelectedIndex as a record
                        // number.
                        List<getAccountGroup> loAccGrp = new List<getAccountGroup>();
                        DeCompressor.Execute(e.AccountGroup, out loAccGrp, true, "", "");
                        leGroupCode.ItemsSource = loAccGrp.OrderBy(i => i.ActGroupCode);
                        leGroupCode.AutoPopulateColumns = false;
                        leGroupCode.PopupWidth = 360;
                        leGroupCode.PopupHeight = 440;
                        Dispatcher.BeginInvoke(() =>
                        {
                            leGroupCode.Focus();
                        });
                    }
                    else
                    {
                        // For "Normal", the first returned group becomes the form's DataContext.
                        // The plain code box is shown again in place of the lookup. An empty list
                        // leaves the current DataContext unchanged.
                        List<getAccountGroup> _loActGrpCameback = new List<getAccountGroup>();
                        DeCompressor.Execute(e.AccountGroup, out _loActGrpCameback, true, "", "");
                        if (_loActGrpCameback != null && _loActGrpCameback.Count > 0)
                        {
                            LayoutRoot.DataContext = _loActGrpCameback[0];
                            ctxtActGroupCode.Text = _loActGrpCameback[0].ActGroupCode;
                            leGroupCode.Text = _loActGrpCameback[0].ActGroupCode;
                            leGroupCode.Visibility = Visibility.Collapsed;
                            ctxtActGroupCode.Visibility = Visibility.Visible;

                        }
                    }
                }

                // This runs after every branch, including when no branch matched, so the loading
                // state and the grid panel are always cleared once a reply arrives.
                IsLoading = false;
                if (searchbox != null && searchbox.GridControl != null)
                    searchbox.GridControl.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Asks for the single record at RecordNumber with tag "Fetch". The pager calls this, and
        /// the reply is handled by the first branch of the completion handler.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getAccountGroupDetailCompleted += mClient_getAccountGroupDetailCompleted;
                mClient.getAccountGroupDetailAsync(RecordNumber, false, string.Empty, "Fetch");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        #endregion

        #region User Defined Methods
        /// <summary>
        /// To Assign the value to getAccountGroup Model
        /// </summary>
        /// <returns>
        /// getAccountGroup Model with all values available in Account Group Screen
        /// </returns>


        getAccountGroup Assign()
        {
            // The level follows whichever type combo has text, and the main level wins if both are
            // filled. With both blank, the type is a single space and the level is 0. icuact is
            // the first letter of CurrCRUDState ("I", "U" or "D"). CurrCRUDState must not be empty
            // here, because Substring(0,1) throws on an empty string.
            string lcActGroupCode = ctxtActGroupCode.Text;
            string lcActGroupName = ctxtActGroupName.Text;
            string lcType = " ";
            lcLevelNo = 0;
            if (!string.IsNullOrWhiteSpace(cbcActGrpType.Text))
            {
                lcType = cbcActGrpType.Text;
                lcLevelNo = 1;
            }
            else if (!string.IsNullOrWhiteSpace(cbc2ndLevel.Text))
            {
                lcType = cbc2ndLevel.Text;
                lcLevelNo = 2;
            }
            return new getAccountGroup { ActGroupCode = lcActGroupCode, ActGroupName = lcActGroupName, MainLevelGroupType = lcType, lnLevelno = lcLevelNo, icuact = Convert.ToString(CurrCRUDState).Substring(0,1) };
        }
        public void EnableDisable(bool status)
        {
            // Sets the code box and both level check boxes to enabled.
            ctxtActGroupCode.IsEnabled = chkMainLevel.IsEnabled = chk2ndLevel.IsEnabled = ctxtActGroupCode.IsEnabled = true;
        }
        /// <summary>
        /// Code and name follow cStatus. Each type combo is editable only while its own check box
        /// is checked. In the "Updated" state code and name are forced read-only afterwards, so
        /// ReadOnly(false) after an update still leaves them locked.
        /// </summary>
        public void ReadOnly(bool cStatus)
        {
               ctxtActGroupName.IsReadOnly = ctxtActGroupCode.IsReadOnly = cStatus;
              if (chkMainLevel.IsChecked == true)
                cbcActGrpType.IsReadOnly = false;
            else
                cbcActGrpType.IsReadOnly = true;
            if (chk2ndLevel.IsChecked == true)
                cbc2ndLevel.IsReadOnly = false;
            else
                cbc2ndLevel.IsReadOnly = true;

              if (CurrCRUDState.ToString() == "Updated")
               {
                ctxtActGroupCode.IsReadOnly = ctxtActGroupName.IsReadOnly = true;
              }

        }
        /// <summary>
        /// Browsing needs a loaded record. A new SearchBox is built each time: columns are defined,
        /// the box is opened, the edit and double-click handlers are attached, and the "Browse"
        /// request is sent last so its reply finds the grid ready.
        /// </summary>
        private void BasicButtons_BrowseClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {
                searchbox = new SearchBox();
                CreateBrowseGrid();               
                searchbox.Open(true);
                searchbox.GridView.ShowGroupPanel = searchbox.KeepPosition = false;
                searchbox.GridView.CellValueChanging += new CellValueChangedEventHandler(GridView_CellValueChanging);
                searchbox.GridDoubleClickHandler += new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);
                FillDetails("Browse", "Browse");
            }
            else
            {
                MessageHelper.Show("No data found.");
            }
        }

        /// <summary>
        /// Only edits to the ActGroupCode column are checked. The old value is kept so the cell can
        /// be restored if the server list has no group of the matching type.
        /// </summary>
        void GridView_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "ActGroupCode")
            {
                _loOldGroupCode = e.OldValue.ToString();
                _loActGroupCode = e.Value.ToString();
                mClient = ServiceFactory.CreateMasterClient();
                mClient.CheckGroupCodeCompleted += new EventHandler<CheckGroupCodeCompletedEventArgs>(mClient_CheckGroupCodeCompleted);
                mClient.CheckGroupCodeAsync(_loActGroupCode);

            }
        }

        /// <summary>
        /// Old and new group codes of the cell being edited in the browse grid, used by
        /// mClient_CheckGroupCodeCompleted.
        /// </summary>
        string _loActGroupCode = string.Empty; string _loOldGroupCode = string.Empty;
        /// <summary>
        /// Keeps only the returned groups whose MainLevelGroupType equals the current row's
        /// ActGroupName. If none match, the user is told and the cell goes back to its old code.
        /// Otherwise the first match's code is sent, together with the row's "code" cell, as an
        /// update.
        /// </summary>
        void mClient_CheckGroupCodeCompleted(object sender, CheckGroupCodeCompletedEventArgs e)
        {
            List<ListContainer> lstvalue = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, e.Error, out lstvalue))
            {

                var loAccGroupLst = new List<getAccountGroup>();
                if (searchbox.GridControl.CurrentItem == null) return;
                string _loActGroupName = ((getAccountGroup)searchbox.GridControl.CurrentItem).ActGroupName;
                loAccGroupLst = DeCompressor.Execute<List<getAccountGroup>>(lstvalue[0].ListItem, "");

                var loGrpLst = loAccGroupLst.Where(i => i.MainLevelGroupType == _loActGroupName);
                List<getAccountGroup> _lotempList = new List<getAccountGroup>();
                _lotempList.AddRange(loGrpLst.ToList());
                if (_lotempList.Count == 0)
                {
                    MessageHelper.Show("Account type does not match with the Group type", "Message Box", searchbox.GridControl);
                    // The cell is restored through the dispatcher so it runs after this handler
                    // returns, rather than while the grid is still processing the change.
                    Dispatcher.BeginInvoke(() =>
                    {
                        searchbox.GridControl.SetCellValue(searchbox.GridControl.View.FocusedRowHandle, "ActGroupCode", _loOldGroupCode.ToString());
                    });
                    return;
                }

                string lcActGroupCode = ((getAccountGroup)searchbox.GridControl.CurrentItem).ActGroupCode;
                string lccode = searchbox.GridControl.GetFocusedRowCellDisplayText("code").ToString();
                getAccountGroup _loGrplist = new getAccountGroup { ActGroupCode = _lotempList.FirstOrDefault().ActGroupCode, code = lccode };
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getGroupCodeUpdateCompleted += new EventHandler<getGroupCodeUpdateCompletedEventArgs>(mClient_getGroupCodeUpdateCompleted);
                mClient.getGroupCodeUpdateAsync(_loGrplist, "Updated");

            }
        }

        /// <summary>
        /// On success this does nothing further, and the browse grid is not reloaded. Errors go
        /// through DeCompressor.ErrorHandle.
        /// </summary>
        void mClient_getGroupCodeUpdateCompleted(object sender, getGroupCodeUpdateCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                ;
            }
        }

/// <summary>
        /// To Create Browse Grid in Searchbox
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                // The header, type, field, visibility, width and summary arrays are parallel, and
                // entry i of each describes column i. For example, index 3 is "Account Subgroups",
                // bound to ActGroupCode, 150 wide.
                searchbox.SearchTitle = "Browse Account Group Details";
                searchbox.SetFieldHeader(new string[] { "Account Name", "Code", "Account Groups", "Account Subgroups"});
                searchbox.SetDataType(new string[] { "C", "C", "C", "C" });
                searchbox.SetFieldName(new string[] { "ClientName", "code", "ActGroupName", "ActGroupCode" });
                searchbox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y" });
                searchbox.SetColumnWidth(new string[] { "250", "100", "150", "150" });
                searchbox.SetColumnSummary(new string[] { "N", "N", "N", "N" });
                searchbox.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// If the grid has no rows yet, they are loaded first with "Excel", and the completion
        /// handler then calls GenerateExcelFile. Otherwise the existing grid is exported at once.
        /// </summary>
        private void BasicButtons_ExcelClick(object sender, BasicButtonArgs e)
        {
            if (searchbox.GridControl.ItemsSource == null)
            {
                CreateBrowseGrid();
                searchbox.Open(true);
                FillDetails("Excel", "Excel");

            }
            else
            {
                GenerateExcelFile();
            }
        }
        /// <summary>
        /// Exports whatever searchbox currently shows, with a header naming the company's financial
        /// year. A blank path from ExportDataGrid produces no message.
        /// </summary>
        public void GenerateExcelFile()
        {

            if (LayoutRoot.DataContext != null)
            {
                string lcHeaderText = "Account Group Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                string filepath = ExportToExcel.ExportDataGrid(searchbox.GridControl, "AccountGroup", "AccountGroup", lcHeaderText, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

                if (!string.IsNullOrWhiteSpace(filepath))
                {
                    MessageHelper.Show(filepath, "Export Done","" );
                }
            }
            else { MessageHelper.Show("No record found for Export to Excel."); }
        }

        /// <summary>
        /// Negative row handles are not data rows, so nothing is loaded for them. Otherwise the
        /// selected row's NROWNUMBER becomes the pager position and the form's DataContext, and the
        /// form tab is selected once the current event has finished.
        /// </summary>
        void searchbox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (searchbox.GridControl.View.FocusedRowHandle < 0)
                return;

            getAccountGroup aDataItem = searchbox.GridControl.SelectedItem as getAccountGroup;
            var tempimpLst = leGroupCode.ItemsSource as List<getAccountGroup>;
            ln_RecNo = aDataItem.NROWNUMBER;
            myPager._CurrRec = (int)ln_RecNo;
            myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
            this.LayoutRoot.DataContext = aDataItem;
            Dispatcher.BeginInvoke(new Action(() => this.SelectedTabIndex = 0));

        }

        /// <summary>
        /// Starts a new record from a blank model with editable fields. The pager is disabled so
        /// navigation cannot replace the record being entered. The type lists are requested with a
        /// null state, so both combos end up on their blank first entry.
        /// </summary>
        private void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {

            LayoutRoot.DataContext = new getAccountGroup();
            ctxtActGroupCode.Text = string.Empty;
            ctxtActGroupName.Text = string.Empty;

            EnableDisable(true);
            myPager.IsEnabled = false;
            ReadOnly(false);

            chkMainLevel.IsEnabled = true;
            chkMainLevel.IsChecked = false;
            chk2ndLevel.IsEnabled = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getAccountGroupComboCompleted += new EventHandler<getAccountGroupComboCompletedEventArgs>(mClient_getAccountGroupComboCompleted);
            mClient.getAccountGroupComboAsync(null);


            Dispatcher.BeginInvoke(() => { ctxtActGroupCode.Focus(); });

        }

        /// <summary>
        /// Fills both type combos from the reply: container 0 feeds the main level and container 1
        /// the second level. Each list is prefixed with a single-space entry, so index 0 means no
        /// type. With state "Edit" the type already shown is kept instead of resetting to index 0.
        /// </summary>
        void mClient_getAccountGroupComboCompleted(object sender, FenraTo.MasterProxy.getAccountGroupComboCompletedEventArgs e1)
        {

            IsLoading = false;
            mClient.getAccountGroupComboCompleted -= mClient_getAccountGroupComboCompleted;

            List<ListContainer> lstvalue = null;
            if (DeCompressor.ErrorHandle(e1.Error, "") && DeCompressor.Execute(e1.Result, e1.Error, out lstvalue))
            {
                string lcDefaultLvl1 = string.Empty; string lcDefaultLvl2 = string.Empty;

                if (e1.UserState == (object)"Edit")
                {
                    if (!string.IsNullOrWhiteSpace(cbcActGrpType.Text))
                        lcDefaultLvl1 = cbcActGrpType.Text;
                    else if (!string.IsNullOrWhiteSpace(cbc2ndLevel.Text))
                        lcDefaultLvl2 = cbc2ndLevel.Text;

                }
                List<getAccountGroup> lstfilliter = new List<getAccountGroup>();
                lstfilliter.Add(new getAccountGroup { MainLevelGroupType = " " });
                lstfilliter.AddRange(DeCompressor.Execute<List<getAccountGroup>>(lstvalue[0].ListItem, ""));
                cbcActGrpType.ItemsSource = lstfilliter;
                cbcActGrpType.DisplayMember = "MainLevelGroupType";
                cbcActGrpType.ValueMember = "MainLevelGroupType";
                if (!string.IsNullOrWhiteSpace(lcDefaultLvl1))
                    cbcActGrpType.Text = lcDefaultLvl1;
                else cbcActGrpType.SelectedIndex = 0;

                List<getAccountGroup> lstfilliter2 = new List<getAccountGroup>();
                lstfilliter2.Add(new getAccountGroup { SecondLevelGroupType = " " });
                lstfilliter2.AddRange(DeCompressor.Execute<List<getAccountGroup>>(lstvalue[1].ListItem, ""));
                cbc2ndLevel.ItemsSource = lstfilliter2;
                cbc2ndLevel.DisplayMember = "SecondLevelGroupType";
                cbc2ndLevel.ValueMember = "SecondLevelGroupType";
                if (!string.IsNullOrWhiteSpace(lcDefaultLvl2))
                    cbc2ndLevel.Text = lcDefaultLvl2;
                else cbc2ndLevel.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// Any exception from SaveClick is logged rather than passed to the toolbar.
        /// </summary>
        private void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            try
            {
                SaveClick();
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Code stays locked and only the name and type can change. The check box matching the type
        /// already shown is ticked. The type lists are requested only the first time, when
        /// cbcActGrpType has no list yet. They use state "Edit" so the current type survives the
        /// reload.
        /// </summary>
        private void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext != null)
            {


                EnableDisable(true);
                ctxtActGroupCode.IsReadOnly = true;
                ctxtActGroupName.IsReadOnly = false;
                chkMainLevel.IsEnabled = true;
                chk2ndLevel.IsEnabled = true;
                if (!string.IsNullOrWhiteSpace(cbcActGrpType.Text))
                    chkMainLevel.IsChecked = true;
                else if (!string.IsNullOrWhiteSpace(cbc2ndLevel.Text))
                    chk2ndLevel.IsChecked = true;


                if (cbcActGrpType.ItemsSource as List<getAccountGroup> == null)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.getAccountGroupComboCompleted += new EventHandler<getAccountGroupComboCompletedEventArgs>(mClient_getAccountGroupComboCompleted);
                    mClient.getAccountGroupComboAsync("Edit");
                }
                myPager.IsEnabled = false;
                Dispatcher.BeginInvoke(() => { ctxtActGroupName.Focus(); });
            }
            else
            {
                MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// Sends the current record to the server for deletion
        /// </summary>
        private void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            // The request uses the same call as save. CurrCRUDState is "Deleted" here, so Assign
            // marks the model with "D". The pager stays disabled until the reply arrives.
            if (LayoutRoot.DataContext != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                myPager.IsEnabled = false;
                mClient.getAccountGroupMasterCompleted += new EventHandler<getAccountGroupMasterCompletedEventArgs>(mClient_getAccountGroupMasterCompleted);
                mClient.getAccountGroupMasterAsync(Assign(), Convert.ToString(CurrCRUDState));
            }
            else
            {
                MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }

        /// <summary>
        /// To show the group code lookup in place of the code editor
        /// and load the list of groups to search in
        /// </summary>   
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {

            // The lookup replaces the code box only while the pager is enabled, which means not
            // during an add or edit. The group list is requested in every case.
            try
            {
                if (myPager.IsEnabled)
                {
                    ctxtActGroupCode.Visibility = Visibility.Collapsed;
                    leGroupCode.Visibility = Visibility.Visible;
                    leGroupCode.Text = ctxtActGroupCode.Text;
                    Dispatcher.BeginInvoke(() => { leGroupCode.Focus(); });
                }
                FillDetails("Search", "Search");

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Code must be filled, and at least one type combo must have text. On failure the toolbar
        /// transaction is cancelled and focus goes back to the code box. Otherwise Assign builds
        /// the model and CurrCRUDState tells the server whether to insert or update.
        /// </summary>
        public void SaveClick()
        {
            string tempCalled = string.Empty;
            if (string.IsNullOrWhiteSpace(ctxtActGroupCode.Text))
            {
                crud.CancelTransaction();
                MessageHelper.Show("Account Group Code cannot be left Empty");
                Dispatcher.BeginInvoke(() => ctxtActGroupCode.Focus());

            }
            else if (string.IsNullOrWhiteSpace(cbcActGrpType.Text) && string.IsNullOrWhiteSpace(cbc2ndLevel.Text))
            {
                crud.CancelTransaction();
                MessageHelper.Show("Account Group Type cannot be left Empty");
                Dispatcher.BeginInvoke(() => ctxtActGroupCode.Focus());

            }
            else
            {
                IsLoading = true;
                switch (Convert.ToString(CurrCRUDState))
                {

                    case "Updated":
                        tempCalled = "Update";
                        break;
                    case "Inserted":
                        tempCalled = "Save";
                        break;




                }
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getAccountGroupMasterCompleted += new EventHandler<getAccountGroupMasterCompletedEventArgs>(mClient_getAccountGroupMasterCompleted);
                mClient.getAccountGroupMasterAsync(Assign(), Convert.ToString(CurrCRUDState));
                IsLoading = false;

            }

        }

        /// <summary>
        /// To Validate that Account Group Code and Name cannot be left empty
        /// </summary>
        /// <returns></returns>
        private bool CommandValidate()
        {
            // Returns false at the first blank field, code before name. The field is focused only
            // when the message is closed with Ok.
            string str = string.Empty;
            IsLoading = false;
            if (ctxtActGroupCode.Text == null | string.IsNullOrWhiteSpace(ctxtActGroupCode.Text))
            {
                ErrorWindow.Result result = MessageHelper.Show("Account Group Code cannot be left empty");
                if (ErrorWindow.Result.Ok == result) { ctxtActGroupCode.Focus(); }
                return false;
            }
            else if (ctxtActGroupName.Text == null | string.IsNullOrWhiteSpace(ctxtActGroupName.Text))
            {
                ErrorWindow.Result result = MessageHelper.Show("Account Group Name cannot be left empty");
                if (ErrorWindow.Result.Ok == result) { ctxtActGroupName.Focus(); }
                return false;
            }

            return true;
        }
        #endregion

        #region EventHandlers

        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
            // Ctrl+Shift+V saves, but only during an add or edit. Ctrl+Shift+C reloads the first
            // record.
            if (e.Key == Key.V && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed && (CurrCRUDState == "Inserted" || CurrCRUDState == "Updated"))
            {
                SaveClick();
            }
            else if (e.Key == Key.C && DevExpress.Xpf.Core.Keyboard2.IsControlPressed && DevExpress.Xpf.Core.Keyboard2.IsShiftPressed)
            {
                CancleClick();
            }
        }

        /// <summary>
        /// Only reloads with "Normal". Unlike the toolbar Cancel, it does not reset read-only,
        /// enabled or pager states.
        /// </summary>
        public void CancleClick()
        {

            FillDetails(string.Empty, "Normal");
        }
        /// <summary>
        /// Copies the chosen group into the form and shows its type in the combo for its level. It
        /// then swaps the lookup back for the code box. The record number is the lookup index plus
        /// one, so the third entry gives ln_RecNo 3.
        /// </summary>
        private void leActGrpCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (leGroupCode.SelectedItem == null) return;
                string lcActGrpCode = (leGroupCode.SelectedItem as getAccountGroup).ActGroupCode;
                ctxtActGroupCode.Text = (leGroupCode.SelectedItem as getAccountGroup).ActGroupCode;
                ctxtActGroupName.Text = (leGroupCode.SelectedItem as getAccountGroup).ActGroupName;
                cbc2ndLevel.Text = (leGroupCode.SelectedItem as getAccountGroup).SecondLevelGroupType;
                cbcActGrpType.Text = "";
                cbc2ndLevel.Text = "";
                if ((leGroupCode.SelectedItem as getAccountGroup).lnLevelno == 1)
                    cbcActGrpType.Text = (leGroupCode.SelectedItem as getAccountGroup).MainLevelGroupType;
             if ((leGroupCode.SelectedItem as getAccountGroup).lnLevelno == 2)
                  cbc2ndLevel.Text  = (leGroupCode.SelectedItem as getAccountGroup).MainLevelGroupType;
                leGroupCode.Visibility = Visibility.Collapsed;
                ctxtActGroupCode.Visibility = Visibility.Visible;
                int selected = leGroupCode.SelectedIndex;
                ln_RecNo = selected + 1;
                myPager._CurrRec = (int)ln_RecNo;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);

                ComboBoxEdit objcmb = new ComboBoxEdit();

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The two level check boxes exclude each other. Unchecking the second level here raises
        /// chk2ndLevel_Unchecked, which clears its combo and makes it read-only before this method
        /// continues.
        /// </summary>
        private void chkMainLevel_Checked(object sender, RoutedEventArgs e)
        {
            if (chk2ndLevel.IsChecked == true)
            {
                chk2ndLevel.IsChecked = false;
                cbcActGrpType.IsReadOnly = false;
                lcLevelNo = 1;
                cbc2ndLevel.Text = "";
            }
            else
            {
                cbcActGrpType.IsReadOnly = false;
                lcLevelNo = 1;
            }



        }
        /// <summary>
        /// Clears the main type and locks its combo. An unchecked level therefore contributes no
        /// type when Assign runs.
        /// </summary>
        private void chkMainLevel_Unchecked(object sender, RoutedEventArgs e)
        {
            cbcActGrpType.Text = "";
            cbcActGrpType.IsReadOnly = true;
            lcLevelNo = 0;
        }
        /// <summary>
        /// Mirrors chkMainLevel_Checked: ticking the second level unchecks the main level and opens
        /// the second-level combo for editing.
        /// </summary>
        private void chk2ndLevel_Checked(object sender, RoutedEventArgs e)
        {
            if (chkMainLevel.IsChecked == true)
            {
                chkMainLevel.IsChecked = false;
                cbc2ndLevel.IsReadOnly = false;
                cbcActGrpType.Text = "";
                lcLevelNo = 2;
            }
            else
            {
                cbc2ndLevel.IsReadOnly = false;
                lcLevelNo = 1;
            }
        }
        private void chk2ndLevel_Unchecked(object sender, RoutedEventArgs e)
        {
            cbc2ndLevel.Text = "";
            cbc2ndLevel.IsReadOnly = true;

            lcLevelNo = 0;
        }

        /// <summary>
        /// A read-only combo closes its popup as soon as it opens, so its value cannot be changed
        /// through the list.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit cb = (ComboBoxEdit)sender;
            if (cb.IsReadOnly)
                cb.IsPopupOpen = false;
            else cb.IsPopupOpen = true;
        }
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control cb = (Control)sender;

            // For a ComboBoxEdit, Space toggles the popup between open and closed.
            if (e.Key == Key.Space)
            {
                if (cb is ComboBoxEdit)
                {
                    ComboBoxEdit cbe = (ComboBoxEdit)cb;
                    if (cbe.IsPopupOpen)
                        cbe.ClosePopup();
                    else cbe.ShowPopup();
                }
                if (cb is LookUpEditBase)
                {
                    LookUpEditBase cbe = (LookUpEditBase)cb;
                    if (cbe.IsPopupOpen)
                        cbe.ShowPopup();
                    else cbe.ClosePopup();
                }
            }
        }



        /// <summary>
        /// Every page change fetches the single record at the new page number.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo);
        }
        /// <summary>
        /// A null Result is treated as success, and the reply is then handled by CurrCRUDState.
        /// After an insert, the form is cleared for another entry and the toolbar transaction is
        /// closed. After an update, the form stays on the record. After a delete nothing changes,
        /// and any other state reloads.
        /// </summary>
        void mClient_getAccountGroupMasterCompleted(object sender, getAccountGroupMasterCompletedEventArgs e)
        {
            mClient.getAccountGroupMasterCompleted -= mClient_getAccountGroupMasterCompleted;
            IsLoading = false;
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == null)
                {
                    ErrorWindow.Result result = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                    if (result == ErrorWindow.Result.Ok)
                    {
                        Dispatcher.BeginInvoke(() =>
                        {
                            ctxtActGroupCode.Focus();
                        });
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            LayoutRoot.DataContext = new getAccountGroup();
                            ctxtActGroupCode.Text = string.Empty;
                            ctxtActGroupName.Text = string.Empty;
                            EnableDisable(true);
                            chkMainLevel.IsEnabled = true;
                            chk2ndLevel.IsEnabled = true;
                            ReadOnly(false);
                            Dispatcher.BeginInvoke(() => { ctxtActGroupCode.Focus(); });
                            crud.CancelTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            Dispatcher.BeginInvoke(() =>
                            {
                                ctxtActGroupCode.Focus();
                            });
                            EnableDisable(true);
                            chkMainLevel.IsEnabled = false;
                            chk2ndLevel.IsEnabled = false;
                            ReadOnly(false);
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {


                        }
                        else
                        {
                            FillDetails(string.Empty, "Normal");
                        }
                    }
                    else
                    {
                        // When the success message is not closed with Ok, the form and the browse
                        // grid are emptied.
                        LayoutRoot.DataContext = new getExchangeBooktype();
                        this.searchbox.GridControl.ItemsSource = null;
                    }
                }
                Dispatcher.BeginInvoke(() =>
                {
                    ctxtActGroupCode.Focus();
                });
            }
            else
            {
                // On a server error the toolbar transaction is cancelled and the pager is
                // disabled.
                crud.CancelTransaction();
                myPager.IsEnabled = false;
            }
        }

        #endregion

        #region Implementing IBaseControl interface for Shortcutkey

        void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        void ShortCutBind()
        {
            // Each row gives an action name, its key, a description and, for the first three rows
            // only, a fourth value. The list is handed to the shortcut info grid shown by
            // InfoClick.
            List<tbllds> _loShortcutKeyInfoList = new List<tbllds>();
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add New Record", STr4 = "ACCOUNTGROUPADD" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Update Record", STr4 = "ACCOUNTGROUPEDT" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Record", STr4 = "ACCOUNTGROUPDEL" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            _loShortcutKeyInfoList.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Record" });
            ShortcutKeyInfo.FillGrid(_loShortcutKeyInfoList, false);

        }

        #endregion


        public string GetTitle()
        {
            return "Account Group Master";
        }

        /// <summary>
        /// No control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Only the client held in mClient is aborted and unsubscribed. The control's own handlers
        /// are then detached from the check boxes, pager, combos and browse grid. searchbox must
        /// still be set when Dispose runs, because its GridView is used before the field is
        /// cleared.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.CheckGroupCodeCompleted -= new EventHandler<CheckGroupCodeCompletedEventArgs>(mClient_CheckGroupCodeCompleted);
                mClient.getGroupCodeUpdateCompleted -= new EventHandler<getGroupCodeUpdateCompletedEventArgs>(mClient_getGroupCodeUpdateCompleted);
                mClient.getAccountGroupMasterCompleted -= new EventHandler<getAccountGroupMasterCompletedEventArgs>(mClient_getAccountGroupMasterCompleted);
                mClient.getAccountGroupDetailCompleted -= mClient_getAccountGroupDetailCompleted;
                mClient = null;
            }
            chkMainLevel.Checked -= new RoutedEventHandler(chkMainLevel_Checked);
            chkMainLevel.Unchecked -= new RoutedEventHandler(chkMainLevel_Unchecked);
            chk2ndLevel.Checked -= new RoutedEventHandler(chk2ndLevel_Checked);
            chk2ndLevel.Unchecked -= new RoutedEventHandler(chk2ndLevel_Unchecked);
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            cbc2ndLevel.KeyDown -= ComboBoxKeyEvent;
            cbcActGrpType.KeyDown -= ComboBoxKeyEvent;
            leGroupCode.KeyDown -= ComboBoxKeyEvent;
            searchbox.GridView.CellValueChanging -= new CellValueChangedEventHandler(GridView_CellValueChanging);
            searchbox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(searchbox_GridDoubleClickHandler);

            searchbox = null;

            loExch = null;

            ln_RecNo = 1;
            LastRecordNumber = 0;

            lcLevelNo = 0;
            
            CurrCRUDState = null;

            DataContext = null;
        }
    }
}
