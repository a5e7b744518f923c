/*
 * Runs the main window of a client-risk screen. The constructor connects the toolbar's actions to
 * handlers and starts four asynchronous lookups on the MIS reports service. Clients can be found
 * through an alphabet-filtered account search, and saved client/risk-template pairs can be picked
 * from a browse grid. Records are loaded by row number through FetchRecords. Each service request
 * after startup builds a new client in objService and subscribes a Completed handler on that
 * instance, so results arrive only through that handler. CurrCRUDState, SaveFlag and the check
 * flags are shared between the toolbar actions, Validations and those handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using FenraTo.MISReportProxy;
using System.Windows.Media.Animation;
using Model;
using AppControls;
using DevExpress.Xpf.Grid;
using System.Windows.Input;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports;
using MessageBox = DevExpress.Xpf.Core.DXMessageBox;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Grid.HitInfo;
using DevExpress.Printing.Preview;
using System.Reflection;
using DevExpress.Xpf.Editors;
using FenraTo.CustomControl;
using FenraTo.AddonProxy;

namespace FenraTo.MISReports
{
    public partial class ClientRiskDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Set back to false by every FetchRecords call, before the new request is sent.
        /// </summary>
        bool Flag = false;
        /// <summary>
        /// The Cancel action sets this back to 1, together with the pager.
        /// </summary>
        private int? ln_RecNo = 1;
        string icRiskTemplateDetails = string.Empty;

        List<GetRegionMaster> listSelectedRegion = null;
        List<GetBranchMaster> listFilteredBranch = null;
        List<getClientlisttable> listFilteredClient = null;
        List<GetDealerMaster> listDealerFilter = null;
        MISReportsServiceClient objService = null;
        MasterProxy.MasterServiceClient proxy = null;
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Replaced by a new SearchBox each time CreateSearchWindow rebuilds the search grid's
        /// columns.
        /// </summary>
        SearchBox generateCol = null;
        /// <summary>
        /// A single search window serves the whole control. Its SearchDone and Closed events are
        /// subscribed once, in the constructor, and the window is then reused for every search.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        /// <summary>
        /// The Add, Edit and Delete toolbar actions set this to "Inserted", "Updated" or "Deleted".
        /// Cancel and a browse selection clear it, and Save leaves whatever the previous action
        /// set.
        /// </summary>
        string CurrCRUDState = string.Empty;

        List<GetSubfamily> _listSubFamily = new List<GetSubfamily>();
        List<GetFamilyMaster> _listFamily = new List<GetFamilyMaster>();
        List<GetBranchMaster> _listBranchMaster = new List<GetBranchMaster>();
        List<GetZonalMaster> _listZone = new List<GetZonalMaster>();
        List<GetRegionMaster> _listRegion = new List<GetRegionMaster>();
        List<GetDealerMaster> _listDealerMaster = new List<GetDealerMaster>();
        List<GetTeamLeaderMaster> _listTeamLeaderMaster = new List<GetTeamLeaderMaster>();
        List<GetIntroducerMaster> _listIntroducerMaster = new List<GetIntroducerMaster>();
        List<GetRelationshipMaster> _listRelationshipMaster = new List<GetRelationshipMaster>();
        private int LastRecordNumber = 0;
        List<GetClientRiskTemplate> listForNavi = new List<GetClientRiskTemplate>();
        List<GetClientRiskTemplate> _lstfilterClient = new List<GetClientRiskTemplate>();
        /// <summary>
        /// Gates SearchClick. When the value is 1, the next non-empty result is loaded into the
        /// grid. After a load, or after a "No Data Found" message, the value becomes 2, which stops
        /// both until it is reset.
        /// </summary>
        private int searchcount = 0;
        private int AdditionalMarginCheck = 0;
        private int ClientCodeCheck = 0;
        private int TopUpPerSpanCheck = 1;
        private int TopUpPerExposureCheck = 0;
        /// <summary>
        /// Holds the NROWNUMBER of the row chosen in the browse grid, which then drives the pager
        /// and FetchRecords.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        bool RecAddClient = false;
        List<GetClientRiskTemplate> _listFilterClientDetails = null;
        List<GetBranchMaster> listBranchMaster = null;
        List<GetBranchMaster> listBranch = null;
        List<GetFamilyMaster> listFilterFamily = null;
        List<GetFamilyMaster> listFamily = null;
        List<GetSubfamily> listSubFamily = null;
        List<GetSubfamily> listfilterSubFamily = null;
        List<GetDealerMaster> listDealer = null;
        List<GetZonalMaster> listSelectedZone = null;
        List<GetRegionMaster> listFilteredRegion = null;
        List<getClientlisttable> listdistinct = null;
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> listContainer = null;

        string selectedBranch = string.Empty;
        string selectedFamily = string.Empty;
        string selectedSubFamily = string.Empty;
        string selectedRegion = string.Empty;
        string selectedDealer = string.Empty;
        string selectedTeamLeader = string.Empty;
        string selectedIntroducer = string.Empty;
        string selectedRelation = string.Empty;
        string fileName = string.Empty;
        string tcfilename = string.Empty;
        string selectionCriteria = string.Empty;
        string branchCode = string.Empty;
        string familyCode = string.Empty;
        string subFamilyCode = string.Empty;

        string tcZonefilter = string.Empty;
        string tcRegionfilter = string.Empty;
        string tcDealerfilter = string.Empty;
        string tcTeamfilter = string.Empty;
        string tcIntrofilter = string.Empty;
        string tcRelationfilter = string.Empty;
        /// <summary>
        /// Set to "Y" when btnBasic_Click requests data, and back to "N" by Cancel.
        /// </summary>
        string SaveFlag = "N";
        List<GetTeamLeaderMaster> listFilterTeamLeader = null;
        List<MarginParameterLimits> mParamLimits = null;
        List<MarginParameterLimits> temp = null;
        List<GetRegionMaster> listRegion = null;
        List<GetTeamLeaderMaster> listTeamLeader = null;
        List<GetIntroducerMaster> listIntroducer = null;
        List<GetRelationshipMaster> listRelation = null;
        List<GetZonalMaster> listZone = null;
        List<GetTeamLeaderMaster> listTeamLeaderMaster = null;
        List<GetIntroducerMaster> listIntroducerMaster = null;        
        List<GetRelationshipMaster> listRelationshipMaster = null;
        List<GetDealerMaster> listDealerMaster = null;
        List<ListContainer> _list = null;
        /// <summary>
        /// FieldHeader through ColumnSummary hold pipe-delimited column specs for the search grid.
        /// Entry i of each string describes the same column.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string str = string.Empty;
        List<GetClientRiskTemplate> listrecentAddClient = null;
        List<getClientlisttable> _listFilter = null;
        List<getClientlisttable> lst = null;
        List<GetClientRiskTemplate> _lstSaveRecClient = null;
        List<ListContainer> _listtemp=null;

        public ClientRiskDetails()
        {
            InitializeComponent();
            // Hands the crud toolbar to the base control's field before its action callbacks are
            // assigned below.
            _CurrCRUDControl = crud;
            this.TabHeader = "Client Risk Detail-Main Window";
            // Each toolbar callback records the new CRUD state first and then calls the matching
            // handler with null sender and args. It always returns true to the toolbar, whatever
            // the handler did.
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnbasic_AddClick(null, null);
               return true;
               
            };

            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnbasic_EditClick(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnbasic_DeleteClick(null, null);
                return true;
            };

            // Save sets no CRUD state, so the save handler sees the state left by the last Add,
            // Edit or Delete.
            crud.SaveFunc = () =>
            {
                btnbasic_SaveClick(null, null);
                return true;
            };

            crud.RefreshFunc = () =>
            {
                btnbasic_RefreshClick(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                btnBasic_SearchClick(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            crud.BrowseFunc = () =>
            {
                BrowseClick();
                return true;
            };

            // Cancel puts the screen back into its default browsing state. Selection checkboxes
            // are restored, editing is locked and the first record is reloaded.
            crud.CancelFunc = () =>
            {
                if(chkSelectAll.IsChecked == true)
                    chkSelectAll.IsChecked=false;                

                CurrCRUDState = string.Empty;
                // The reload is asynchronous. The control resets below run at once, before record
                // 1 actually arrives.
                FetchRecords(1);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                ClearsText();
                ccboRiskTemplateCode.Text = "";
                AllowEditing(false);
                leCldetails.IsEnabled = false;
                ccboRiskTemplateCode.IsEnabled = false;
                crud.SetEnable(AppControls.ButtonType.Edit, false);
                SaveFlag = "N";
                chkRecAddClient.IsEnabled = false;
                btnBasic.IsEnabled = false;
                // When "entire client" was unchecked, it is checked again and the selection
                // criteria are recomputed with false.
                if (chkEntireClient.IsChecked == false)
                {
                    chkEntireClient.IsChecked = true;
                    setSelectionCriteria(false);
                }

                if (chkIgswProv.IsChecked == false)
                    chkIgswProv.IsChecked = true;
                return true;
            };

            // Marks the control busy while the startup lookups are in flight.
            this.IsLoading = true;           

            ccboRiskTemplateCode.SelectedIndex = 0;
            _listTemplateCode = new List<GetClientRiskTemplate>();
            _listClientDetails = new List<ListContainer>();
            _listRiskID = new List<GetClientRiskTemplate>();
            _listRiskTempDetails = new List<GetClientRiskTemplate>();
            _listMargin = new List<GetMarginType>();
            _listSearch = new List<getClientlisttable>();

            // Subscribed only here, so the shared search window raises each of these handlers once
            // per event.
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            
            Readonly(true);
            // These four requests go out on the same client without waiting for one another. The
            // code imposes no order on when their Completed handlers run.
            objService = ServiceFactory.CreateMISReportsClient();
            objService.GetTemplateCodeCompleted += new EventHandler<GetTemplateCodeCompletedEventArgs>(obj_GetTemplateCodeCompleted);
            objService.GetTemplateCodeAsync();

            objService.GetRiskTemplateDetailsCompleted += new EventHandler<GetRiskTemplateDetailsCompletedEventArgs>(obj_GetRiskTemplateDetailsCompleted);
            objService.GetRiskTemplateDetailsAsync();

            objService.GetMarginTypeCompleted += new EventHandler<GetMarginTypeCompletedEventArgs>(obj_GetMarginTypeCompleted);
            objService.GetMarginTypeAsync();

            objService.GetRiskIDCompleted += new EventHandler<GetRiskIDCompletedEventArgs>(obj_GetRiskIDCompleted);
            objService.GetRiskIDAsync();
            
            // Edit and Delete stay disabled until a search selection in frmSearch_SearchDone turns
            // them on.
            crud.SetEnable(AppControls.ButtonType.Edit, false);
            crud.SetEnable(AppControls.ButtonType.Delete, false);
            ShortCutBind();
            lookUpRegion.IsEnabled=leBrancCode.IsEnabled=lookupFamily.IsEnabled = false;

        }

        #region Search Window Events
        /// <summary>
        /// Runs when the search window reports back. The toolbar returns to display mode and
        /// Edit/Delete are enabled, whether or not the search completed.
        /// </summary>
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                crud.CurrFormState = FormStates.Display;
                crud.CancelTransaction();
                crud.SetEnable(AppControls.ButtonType.Edit, true);
                crud.SetEnable(AppControls.ButtonType.Delete, true);

                if (completedWork)
                {
                    getClientlisttable mSrchRow = frmSearch.GridControl.SelectedItem as getClientlisttable;

                    // An empty OOWNCODE only shows a message and leaves the window open. Otherwise
                    // the client code is copied into the client lookup.
                    if (mSrchRow.OOWNCODE.Equals(string.Empty)) MessageHelper.Show("No record has been selected.");
                    else leCldetails.Text = mSrchRow.OOWNCODE;

                    if (!mSrchRow.OOWNCODE.Equals(string.Empty))
                    {
                        // The window is hidden and its radio-button handler detached only after a
                        // real client code has been taken.
                        frmSearch.Hide();
                        frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Filters the cached client list by account name and shows one row per client code. An
        /// empty filter does nothing beyond clearing listdistinct.
        /// </summary>
        private void SearchClick(string searchFilter)
        {
            listdistinct = new List<getClientlisttable>();
            if (searchFilter != "")
            {
                CreateSearchWindow();

                frmSearch.ItemsSource = null;
                frmSearch.GridControl.ShowLoadingPanel = true;

                List<getClientlisttable> tempList = null;

                if (searchFilter != "")
                {
                    // "All" keeps every client. "0-9" keeps names whose first character is a
                    // digit. Any other value is used as a prefix; for example, "B" keeps "Bharat"
                    // and drops "Anand". Each result is sorted by FIBSACCT.
                    if (searchFilter == "All")
                        tempList = _listSearch.OrderBy(obj => obj.FIBSACCT).ToList();
                    else if (searchFilter == "0-9")
                        tempList = _listSearch.AsEnumerable().Where(obj => obj.FIBSACCT[0] >= '0' && obj.FIBSACCT[0] <= '9').OrderBy(obj => obj.FIBSACCT).ToList();
                    else
                        tempList = _listSearch.Where(obj => obj.FIBSACCT.StartsWith(searchFilter)).OrderBy(obj => obj.FIBSACCT).ToList();

                    // Keeps the first row of each OOWNCODE group. Because the list is already
                    // sorted, that is the row with the alphabetically lowest FIBSACCT.
                    listdistinct = tempList.GroupBy(p => p.OOWNCODE).Select(g => g.First()).ToList();
                }

                if (listdistinct.Count > 0)
                {
                    // Results reach the grid only when searchcount is 1. The columns are rebuilt
                    // before the new source is bound.
                    if (searchcount == 1)
                    {
                        frmSearch.Columns.Clear();

                        CreateSearchWindow();

                        frmSearch.ItemsSource = listdistinct;
                        searchcount = 2;
                    }
                }
                else
                {
                    // "No Data Found" appears only when searchcount is not already 2 and the
                    // search was not triggered by the window's refresh.
                    if (searchcount != 2)
                    {
                        frmSearch.ItemsSource = null;
                        searchFilter = "";
                       
                        if (frmSearch.IsRefreshClick==false )
                        {
                            MessageHelper.Show("No Data Found");
                            searchcount = 2;
                        }
                    }
                }
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
        }
        /// <summary>
        /// Rebuilds the search grid's twelve columns from the pipe-delimited specs. Exceptions are
        /// logged, not rethrown.
        /// </summary>
        private void CreateSearchWindow()
        {
            try
            {
                frmSearch.Columns.Clear();

                frmSearch.Title = "Account Search";
                FieldHeader = "Client Code|Client Name|Client Type|Branch|Dealer|Zone|Region|Family|Sub-Family|Team Leader|Introducer|Relationship";
                FieldName = "OOWNCODE|FIBSACCT|FIBSTYPE|BRCODE|DEALERCODE|ZONE|REGION|FAMILY|SUBFAMILY|TEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // The widths follow the same order as the headers: Client Code 100, Client Name
                // 150, and 80 or 100 for the rest.
                ColumnWidth = "100|150|100|80|80|80|80|80|80|80|80|80";
                DataType = "C|C|C|C|C|C|C|C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Browse Window
        /// <summary>
        /// Sets up the two browse columns, client code and risk template code, as visible character
        /// columns with no summaries.
        /// </summary>
        private void CreateBrowseWindow()
        {
            try
            {
                _mbrowseBox.SearchTitle = "Client Risk Details";
                _mbrowseBox.SetFieldName(new string[] {"ClientCode","RiskTemplateCode"});
                _mbrowseBox.SetFieldHeader(new string[] {"Client Code","Risk Template Code"});
                _mbrowseBox.SetDataType(new string[] {"C","C"});
                _mbrowseBox.SetColumnVisible(new string[] {"Y","Y"});
                _mbrowseBox.SetColumnSummary(new string[] {"N","N"});
                _mbrowseBox.SetColumnWidth(new string[] {"100","100"});
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the browse list. A new SearchBox is created each time, its double-click handler is
        /// attached and its columns are defined before Open. FillBrowse then requests the data for
        /// it.
        /// </summary>
        private void BrowseClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the browse action through the add-on service. The call is asynchronous
                // and its result is not awaited here.
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Ld Equate Option - Client Risk Details - Browse Click", 2182);

                _mbrowseBox = new SearchBox();
                _mbrowseBox.GridDoubleClickHandler+=new SearchBox.GridRowSelected(_mbrowseBox_GridDoubleClickHandler);
                CreateBrowseWindow();

                _mbrowseBox.Open(true);
                _mbrowseBox.GridView.ShowGroupPanel = _mbrowseBox.KeepPosition = false;
                _mbrowseBox.HorizontalAlignment = HorizontalAlignment.Left;
                _mbrowseBox.VerticalAlignment = VerticalAlignment.Top;
                _mbrowseBox.Height = 400;

                FillBrowse();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks for the browse rows on a fresh service client. They reach the grid only when
        /// GetClientRiskDetailsBrowseCompleted fires on that client.
        /// </summary>
        private void FillBrowse()
        {
            this.IsLoading = true;
            objService = ServiceFactory.CreateMISReportsClient();
            objService.GetClientRiskDetailsBrowseCompleted += new EventHandler<GetClientRiskDetailsBrowseCompletedEventArgs>(objService_GetClientRiskDetailsBrowseCompleted);
            objService.GetClientRiskDetailsBrowseAsync();
        }

        /// <summary>
        /// Loads the record picked in the browse grid, then switches to the first tab and disables
        /// Refresh.
        /// </summary>
        private void _mbrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            this.IsLoading = true;

            // Takes the grid's selected item first. Only when there is none, and the passed index
            // is non-negative, does it fall back to the row at that index.
            GetClientRiskTemplate mSrchRow = _mbrowseBox.GridControl.SelectedItem as GetClientRiskTemplate;
            if (mSrchRow == null && SelectedRecordNo >= 0)
                mSrchRow = _mbrowseBox.GridControl.GetRow(SelectedRecordNo) as GetClientRiskTemplate;
            if (mSrchRow != null)
            {
                // The row's NROWNUMBER becomes the current record. The pager, its text box and the
                // FetchRecords call all use it, so they stay in step.
                CurrentRecordNumber = mSrchRow.NROWNUMBER;
                myPager._CurrRec = (int)CurrentRecordNumber;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber); LayoutRoot.DataContext = mSrchRow;

                CurrCRUDState = string.Empty;
                this.SelectedTabIndex = 0;
                FetchRecords(CurrentRecordNumber);

                crud.SetEnable(AppControls.ButtonType.Refresh, false);
                TabControl.TabHiding += new TabControlTabHidingEventHandler(TabControl_TabHiding);
            }
            else
                this.IsLoading = false;
        }
        #endregion

        #region Info Window - Shortcut key
        /// <summary>
        /// Only raises the flag that shows the shortcut grid. ShortCutBind filled that grid in the
        /// constructor.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid with seven entries. Only Add, Edit and Delete carry the
        /// screen code in STr4.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "ITRADECLIENTRISKDETAILS" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "ITRADECLIENTRISKDETAILS" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "ITRADECLIENTRISKDETAILS" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
       #endregion
               
        #region Selecting Margin Against Risk ID
        /// <summary>
        /// Called when a margin type is chosen from a list box. The choice is written into the
        /// MarginType cell of the focused row of the product risk grid.
        /// </summary>
        private bool? Listbox_SelectMarginType(bool? dialogResult, ListBoxEdit listBoxEdit, String p_Opt)
        {
            try
            {
                gcProductRiskID.View.ShowEditor();
                // Returns false when nothing is chosen. It also returns false when any exception
                // is logged.
                if (listBoxEdit.EditValue == null)
                    return false;
                // Keeps the display text of the chosen item in str, then copies the item's
                // MarginType value into the cell.
                str = listBoxEdit.SelectedItem.ToString();
                GetMarginType selectedMargin = (GetMarginType)listBoxEdit.SelectedItem;

                gcProductRiskID.SetCellValue(gcProductRiskID.View.FocusedRowHandle, gcProductRiskID.Columns["MarginType"], selectedMargin.MarginType);
                // Commits the edit so the grid's row data holds the new margin type right away.
                gcProductRiskID.View.CommitEditing();

                return true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
            return false;
        }
        #endregion

        #region Validations
        /// <summary>
        /// Checks the input before saving. The checks run in order, so only the first failure is
        /// reported and returns false.
        /// </summary>
        public bool Validations()
        {
            // The refresh prompt appears only when the template text is exactly two spaces and the
            // grid has no data bound.
            if (ccboRiskTemplateCode.Text == "  ")
            {
                if (gcProductRiskID.ItemsSource == null)
                {
                    MessageHelper.Show("Please click on Refresh Button.");
                    return false;
                }
            }

            // AdditionalMarginCheck and the two top-up checks are flags: 1 blocks saving, so
            // values above 100 percent are rejected. Any other value passes.
            if (AdditionalMarginCheck == 1)
            {
                MessageHelper.Show("Additional Margin Percent cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            else if (TopUpPerSpanCheck == 1)
            {
                MessageHelper.Show("Top Up Per Span cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            else if (TopUpPerExposureCheck == 1)
            {
                MessageHelper.Show("Top Up Per Exposure cannot be greater than 100.", "Message", gcProductRiskID);
                return false;
            }
            else 
                return true;
        }
        #endregion

        #region Screen Data Clearing
        /// <summary>
        /// Resets the template combo to its first item, empties the product risk grid and turns
        /// editing on. Cancel turns editing off again right after calling this.
        /// </summary>
        public void ClearsText()
        {           
            ccboRiskTemplateCode.SelectedIndex=0;
            gcProductRiskID.ItemsSource = null;
            AllowEditing(true);
        }
        #endregion
               
        #region Service to Fill Records by Filter
        /// <summary>
        /// Requests the filter data for client selection, passing the chkIgswProv value converted
        /// to an integer. The results are delivered to objService_GetFilterDataCompleted.
        /// </summary>
        private void GetClientList()
        {
            this.IsLoading = true;
            objService = ServiceFactory.CreateMISReportsClient();
            objService.GetFilterDataCompleted += new EventHandler<GetFilterDataCompletedEventArgs>(objService_GetFilterDataCompleted);
            objService.GetFilterDataAsync(Convert.ToInt32(chkIgswProv.EditValue));
        }
        #endregion

        #region FetchRecords
        /// <summary>
        /// Requests one client risk record by row number. The lambda captures RecordNumber, so the
        /// completion handler knows which record was asked for.
        /// </summary>
        public void FetchRecords(int? RecordNumber)
        {
            try
            {
                this.IsLoading = true;
                objService = ServiceFactory.CreateMISReportsClient();
                // The recently-added-clients flag is read at call time. Changing the checkbox
                // later does not change a request already sent.
                RecAddClient = Convert.ToBoolean(chkRecAddClient.EditValue);
                Flag = false;
                // The handler is attached to the new client created just above, so each request
                // gets exactly one completion callback.
                objService.GetClientRiskDetailsCompleted += (s, gcManager) => OnGetClientRiskDetailsCompleted(s, gcManager, RecordNumber);

                objService.GetClientRiskDetailsAsync(RecordNumber, false, RecAddClient);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion      

        #region EnableDisable
        /// <summary>
        /// Enables or disables the client lookup and template combo together. Readonly below sets
        /// read-only on the same two controls instead.
        /// </summary>
        private void EnableDisable(bool Status)
        {
            leCldetails.IsEnabled = ccboRiskTemplateCode.IsEnabled = Status;

        }
        private void Readonly(bool Status)
        {
            leCldetails.IsReadOnly = ccboRiskTemplateCode.IsReadOnly = Status;
        }
        #endregion

        #region Save Button click
        /// <summary>
        /// Requests client risk data for the current options and sets SaveFlag to "Y". The response
        /// is handled by objService_getClientriskDataCompleted.
        /// </summary>
        private void btnBasic_Click(object sender, MouseButtonEventArgs e)
        {
            this.IsLoading = true;
            bool IsAddClient = false;
            SaveFlag = "Y";
            int intIchartype;

            // Only an explicit check counts. An unchecked or null checkbox state sends false.
            if (chkRecAddClient.IsChecked == true)
                IsAddClient = true;
            else
                IsAddClient = false;

            intIchartype = Convert.ToInt32(chkIgswProv.EditValue);
            objService = ServiceFactory.CreateMISReportsClient();
            objService.getClientriskDataCompleted += new EventHandler<getClientriskDataCompletedEventArgs>(objService_getClientriskDataCompleted);
            objService.getClientriskDataAsync(IsAddClient, intIchartype);          
        }
        #endregion
    }
}
