/*
 * Drives a WPF master form for one tier of a sales hierarchy; the tier is chosen by the name
 * passed to the constructor, such as National Head or Team Manager. Startup first loads country,
 * state, city and firm lookups from the add-on service. When those arrive, the first records of
 * the tier are requested, and their handler binds the first record, fills the parent-code combo
 * from the tier above and sizes the pager. CRUD toolbar callbacks set CurrCRUDState and lock or
 * unlock the editors, and saving sends the bound record with that state as its action. Browse,
 * Excel export and the letter-filtered search share one row request, whose handler routes the rows
 * by the llFindClick and llBrowseClick flags.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.DataPager;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using Model;

namespace FenraTo.PersonalAddonII
{
    public partial class Hirerchymaster : BaseControl, IBaseControl
    {
        /// <summary>
        /// Index of the tab last selected, written by tabControl_SelectionChanged. Add, Edit and
        /// Delete copy it into _CurrentTabIndex, and Cancel reselects it after reloading.
        /// </summary>
        private int _tabIndex;

        /// <summary>
        /// The record the main layout is bound to. Reading it casts the layout's DataContext, so it
        /// returns null until a record or a blank record has been assigned.
        /// </summary>
        public ModHirerchyMaster HierarchyContext
        {
            // Throws if the layout was given a DataContext of another type; within this class it
            // only ever receives ModHirerchyMaster instances.
            get { return (ModHirerchyMaster)lyNationalmain.DataContext; }
            set { lyNationalmain.DataContext = value; }
        }

        /// <summary>
        /// Service client for the latest request. FillControls, FillData, SaveData and
        /// ExcelGenerate each replace it with a new client, so Dispose only reaches the newest one.
        /// </summary>
        private AddonServiceClient mClient = null;
        private List<string> RolesDet = new List<string>();
        private List<modNationality> State = null;
        private List<Model.tblld> lstoptType = null;
        private ModHirerchyMaster param = null;
        private SubHierarchyMast objReg = new SubHierarchyMast();
        private List<ModHirerchyMaster> lstHierarchy = null;
        private List<GetFirmMaster> lstFirm = new List<GetFirmMaster>();
        /// <summary>
        /// One cached record list per tier, filled by mClient_GetHierarchy_DataCompleted. Each load
        /// fills the current tier (container 0) and its parent tier (container 1), and the lists
        /// are read by FillTab, the tab handler and the parent-code combo.
        /// </summary>
        private List<ModHirerchyMaster> lcNationalHead = null;
        private List<ModHirerchyMaster> lcRegionalHead = null;
        private List<ModHirerchyMaster> lcRegionalMgr = null;
        private List<ModHirerchyMaster> lcAreaMgr = null;
        private List<ModHirerchyMaster> lcBranchMgr = null;
        private List<ModHirerchyMaster> lcClusterHead = null;
        private List<ModHirerchyMaster> lcTeamMgr = null;
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        private HirerchyMasterExcelSC obj1 = null;
        private string _flag = string.Empty;
        private string stFlag = string.Empty;
        private string _SubOption = string.Empty;
        /// <summary>
        /// "Inserted", "Updated" or "Deleted", set by the CRUD callbacks before their button
        /// handler runs. SaveData sends it as the user action, and the data handler reads it to
        /// choose how the parent combo is set.
        /// </summary>
        private string CurrCRUDState = string.Empty;
        /// <summary>
        /// Hierarchy tier name from the constructor. It chooses column layouts, option codes and
        /// the save option, and it is the default query type for FillData.
        /// </summary>
        private string OptionType = string.Empty;
        private string lcFieldHeader = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcExcelFilename = string.Empty;
        private string lcSheetName = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string _lcnationalcode = string.Empty;
        private string _lcnationalheadname = string.Empty;
        private string _lcNationalheadcode = string.Empty;
        private string lcNationalheadcode = string.Empty;
        private string tcFirmFilter = string.Empty;
        private string lcSubstring = string.Empty;
        private string flag = string.Empty;
        private string FieldHeader = string.Empty;
        private string FieldName = string.Empty;
        private string ColumnVisible = string.Empty;
        private string ColumnWidth = string.Empty;
        private string DataType = string.Empty;
        private string ColumnSummary = string.Empty;
        private string lcFilter = string.Empty;
        private string tcSubString = string.Empty;
        private string lcHirerchyName = string.Empty;
        /// <summary>
        /// Routing flags for mClient_HierarchyExcelDetCompleted: find sends rows to the search
        /// window, browse opens a browse tab, and neither exports to Excel. Each entry point sets
        /// both flags before requesting rows.
        /// </summary>
        private bool llBrowseClick = false;
        private bool llFindClick = false;
        private bool lbAllrecord = false;
        /// <summary>
        /// Record number last chosen in the pager and passed to FillData. MaxRecordNumber holds the
        /// record count the pager is sized to.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        private int MaxRecordNumber = 0;
        private int _CurrentTabIndex = 0;
        /// <summary>
        /// Letter-filtered search dialog, created once and reused: SearchDone hides it rather than
        /// closing it. Its Closed and SearchDone events are wired in the constructor.
        /// </summary>
        private LDSearchWindow mSearchBox2 = new LDSearchWindow();
        private SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Browse/export window. GridColumnGenerator replaces it with a fresh instance on every
        /// call, so the grid handlers are reattached each time.
        /// </summary>
        private MyBrowseWindow mSearchBox = new MyBrowseWindow();
        private GridControl dGrid = new GridControl();
        private DXTabItem item1 = new DXTabItem();
        /// <summary>
        /// Separate client used only to log which option was clicked, so the row request on mClient
        /// is not disturbed.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Builds the form for one tier. The name is stored both as lcHirerchyName and as
        /// OptionType, and the labels are blanked until the data handler sets the tier-specific
        /// captions.
        /// </summary>
        public Hirerchymaster(string tcHirerchyName)
        {
            InitializeComponent();
            // The search window's events are wired once here, because the same window instance is
            // reused for every search.
            mSearchBox2.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox2.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            lcHirerchyName = tcHirerchyName;
            OptionType = tcHirerchyName;
            TabNational.Header = "";
            lyheadcode.Label = "";
            lyheadname.Label = "";
            lyRegCode.Label = "";
            lyRegheadname.Label = "";
            // Starts the async lookup load, whose completion chains into FillData. The CRUD
            // wiring, the shortcut list and read-only mode below are set up synchronously, before
            // any data arrives.
            FillControls();
            CrudCall();
            ShortCutBind();
            EnableControl(true);
        }

        /// <summary>
        /// Checks that the code box and then the name box are non-empty, in that order. On the
        /// first empty one it shows a message that names the tier and points at that box, then
        /// returns false.
        /// </summary>
        private bool Validation()
        {
            _lcnationalcode = txtNationalheadcode.Text;
            _lcnationalheadname = txtNationalheadName.Text;
            if (string.IsNullOrEmpty(_lcnationalcode))
            {
                MessageHelper.Show(OptionType + " Code can not be left Empty", "Message", txtNationalheadcode);
                return false;
            }
            else if (string.IsNullOrEmpty(_lcnationalheadname))
            {
                MessageHelper.Show(OptionType + " Name can not be left Empty", "Message", txtNationalheadName);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Connects the shared CRUD toolbar to this form. Add, Edit and Delete record their state
        /// before calling the button handler. Save leaves the state as it is, so it saves with
        /// whatever Add or Edit set earlier.
        /// </summary>
        private void CrudCall()
        {
            _CurrCRUDControl = crud;
            // Marks the first load; the pager handler later changes it to "Second".
            stFlag = "first";
            crud.AddFunc = () =>
            {
                CurrCRUDState = "Inserted";
                btnAdd_Click(null, null);
                return true;
            };
            crud.EditFunc = () =>
            {
                CurrCRUDState = "Updated";
                btnEdit_Click(null, null);
                return true;
            };
            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                btnDelete_Click(null, null);
                return true;
            };
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.CancelFunc = () =>
            {
                CancelClick();
                return true;
            };
            // Excel, Search, Browse and Info pass through their handler's bool result, while the
            // lambdas above always report success to the toolbar.
            crud.ExcelFunc = btnExcel_Click;
            crud.SearchFunc = btnFind_Click;
            crud.BrowseFunc = btnBrws_Click;
            crud.InfoFunc = InfoClick;
        }

        /// <summary>
        /// Builds the shortcut help grid. Add, Edit and Delete rows carry a key formed from the
        /// tier prefix, for example "Regional Head" gives REGIONALHEADADD, REGIONALHEADEDIT and
        /// REGIONALHEADDEL.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            string lcKeyPrefix;
            switch (lcHirerchyName)
            {
                case "National Head":
                    lcKeyPrefix = "NATIONALHEAD";
                    break;
                case "Regional Head":
                    lcKeyPrefix = "REGIONALHEAD";
                    break;
                case "Regional Manager":
                    lcKeyPrefix = "REGIONALMGR";
                    break;
                case "Branch Manager":
                    lcKeyPrefix = "BRANCHMGR";
                    break;
                case "Cluster Head":
                    lcKeyPrefix = "CLUSTERHEAD";
                    break;
                case "Team Manager":
                    lcKeyPrefix = "TEAMMGR";
                    break;
                // Names without a case here, such as "Area Manager", get a null prefix and
                // therefore an empty STr4 on the three keyed rows.
                default:
                    lcKeyPrefix = null;
                    break;
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = lcKeyPrefix == null ? "" : lcKeyPrefix + "ADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = lcKeyPrefix == null ? "" : lcKeyPrefix + "EDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = lcKeyPrefix == null ? "" : lcKeyPrefix + "DEL" });
            // The remaining rows carry no key string regardless of tier.
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        /// <summary>
        /// Requests one page of hierarchy data. The OptionType parameter hides the field of the
        /// same name, so callers pick the query type; the grid and search paths pass "National
        /// Head~" followed by a code.
        /// </summary>
        private void FillData(int? cRecordNumber, bool cAllRecords, string OptionType, string cUserState)
        {
            // Header and labels are blanked while loading, and the completion handler writes the
            // tier captions back once data arrives.
            TabNational.Header = "";
            lyheadcode.Label = "";
            lyheadname.Label = "";
            lyRegCode.Label = "";
            lyRegheadname.Label = "";
            base.IsLoading = true;
            EnableControl(true);
            // A new client and a new handler subscription are made per request; the previous
            // client in mClient is replaced, not reused.
            mClient = ServiceFactory.CreateAddonServiceClient();
            lbAllrecord = cAllRecords;
            mClient.GetHierarchy_DataCompleted += new EventHandler<GetHierarchy_DataCompletedEventArgs>(mClient_GetHierarchy_DataCompleted);
            mClient.GetHierarchy_DataAsync(cRecordNumber, cAllRecords, OptionType, cUserState);
        }

        /// <summary>
        /// Adds a SubHierarchyMast page to the tab control and sets its header and three labels.
        /// Label3's row is enabled only when EnableTab is true.
        /// </summary>
        private void CreateTab(string Header, string Label1, string Label2, string Label3, bool EnableTab, List<ModHirerchyMaster> lstHirarMast, int tabindex)
        {
            objReg = new SubHierarchyMast();
            objReg.SubHierarchyContext = null;
            tabControl.Items.Add(objReg);
            item1 = new DXTabItem();
            item1 = tabControl.GetTabItem(tabindex);
            // The tab item that receives the header is the one looked up by the newly added page
            // object, which assigns item1 last.
            item1 = tabControl.GetTabItem((object)objReg);
            item1.Header = Header;
            objReg.lyheadcode.Label = Label1;
            objReg.lyheadname.Label = Label2;
            objReg.lyRegCode.Label = Label3;
            objReg.lyRegCode.IsEnabled = EnableTab;
            // An empty or null list binds a blank record so the page's bindings still have a
            // context.
            objReg.SubHierarchyContext = (lstHirarMast != null && lstHirarMast.Count > 0) ? lstHirarMast[0] : new ModHirerchyMaster();
            lstHierarchy = lstHirarMast;
            // The code combo gets the plain cNationalheadcode strings, which is why
            // ccboOptionalcode_SelectedIndexChanged can use SelectedItem.ToString() as the code.
            objReg.ccboOptionalcode.ItemsSource = lstHierarchy.Select(p => p.cNationalheadcode).ToList();
            objReg.ccboOptionalcode.SelectedIndex = 0;
            objReg.ccboOptionalcode.SelectedIndexChanged += new RoutedEventHandler(ccboOptionalcode_SelectedIndexChanged);
            lstHierarchy = null;
        }

        /// <summary>
        /// Binds the selected tab to the record whose cNationalheadcode equals _value, choosing the
        /// list by _SubOption, and resizes the pager to that list's count. An unknown _SubOption
        /// leaves the count at 0. A null list throws, and the exception is caught and logged.
        /// </summary>
        private void FillTab(string _value)
        {
            try
            {
                int lnCount = 0;
                switch (_SubOption)
                {
                    case "Regional Head":
                        // FirstOrDefault gives null when no code matches, and SelectedTab then
                        // binds null to the page.
                        SelectedTab(lcRegionalHead.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcRegionalHead.Count();
                        break;
                    case "Regional Manager":
                        SelectedTab(lcRegionalMgr.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcRegionalMgr.Count;
                        break;
                    case "Area Manager":
                        SelectedTab(lcAreaMgr.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcAreaMgr.Count();
                        break;
                    case "Branch Manager":
                        SelectedTab(lcBranchMgr.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcBranchMgr.Count();
                        break;
                    case "Cluster Head":
                        SelectedTab(lcClusterHead.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcClusterHead.Count();
                        break;
                    case "Team Manager":
                        SelectedTab(lcTeamMgr.Where(x => x.cNationalheadcode == _value).FirstOrDefault());
                        lnCount = lcTeamMgr.Count();
                        break;
                }
                myPager.InitializePager(lnCount);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Casts whatever item is selected in tabControl to SubHierarchyMast, so it must only run
        /// while a sub-hierarchy page is selected.
        /// </summary>
        private void SelectedTab(ModHirerchyMaster _DataCont)
        {
            ((SubHierarchyMast)tabControl.Items[tabControl.SelectedIndex]).SubHierarchyContext = _DataCont;
        }

        /// <summary>
        /// Maps tab index 0 to 6 onto the tier names in order, for example 3 gives "Area Manager",
        /// and stores the result in param.cOption. Other indexes leave cOption unchanged. param
        /// must be non-null, which holds only after SaveData has passed validation once.
        /// </summary>
        private string setoption(int tabindex)
        {
            if (tabindex == 0) param.cOption = "National Head";
            if (tabindex == 1) param.cOption = "Regional Head";
            if (tabindex == 2) param.cOption = "Regional Manager";
            if (tabindex == 3) param.cOption = "Area Manager";
            if (tabindex == 4) param.cOption = "Branch Manager";
            if (tabindex == 5) param.cOption = "Cluster Head";
            if (tabindex == 6) param.cOption = "Team Manager";
            return param.cOption;
        }

        /// <summary>
        /// Prepares a blank record for Add: the parent-code row is hidden only for National Head,
        /// the top tier, which has no parent.
        /// </summary>
        private void ClearControl()
        {
            if (OptionType == "National Head")
                lyRegCode.Visibility = Visibility.Collapsed;
            else
                lyRegCode.Visibility = Visibility.Visible;
            HierarchyContext = new ModHirerchyMaster();
            // Focus is queued on the dispatcher so it runs after the new blank context has been
            // bound and laid out, instead of inside this call.
            Dispatcher.BeginInvoke(new Action(() =>
            {
                ccboFirmNumber.Focus();
            }));
            // Preselects the first firm so that SaveData finds a selected firm value.
            ccboFirmNumber.SelectedIndex = 0;
        }

        /// <summary>
        /// Validates and then sends the bound record to AddHirerchyMasterAsync with the tier as
        /// option and CurrCRUDState as the action. The same path serves insert, update and delete,
        /// so a delete also needs a non-empty code and name.
        /// </summary>
        private void SaveData()
        {
            flag = "False";
            if (Validation())
            {
                // param is the bound record itself, so the blank-field substitutions below also
                // show on the form.
                param = HierarchyContext;
                param.cOption = OptionType;
                param.cUserAction = CurrCRUDState;
                // The firm number is read from the selected firm, which must be a GetFirmMaster,
                // because the combo's source is the firm list loaded in
                // mClient_GetHirerchyDetailsCompleted.
                param.cFirmnumber = ((GetFirmMaster)ccboFirmNumber.SelectedItemValue).cFirmnumber;
                flag = "True";
            }
            if (flag == "True")
            {
                // Empty email fields are sent as a single space and an empty pincode as "0", so
                // none of them go out empty; for example an unset cEmailcc becomes " ".
                if (string.IsNullOrEmpty(param.cEmail))
                {
                    param.cEmail = " ";
                }
                if (string.IsNullOrEmpty(param.cEmailbc))
                {
                    param.cEmailbc = " ";
                }
                if (string.IsNullOrEmpty(param.cEmailcc))
                {
                    param.cEmailcc = " ";
                }
                if (string.IsNullOrEmpty(param.nPincode))
                {
                    param.nPincode = "0";
                }
                base.IsLoading = true;
                mClient = ServiceFactory.CreateAddonServiceClient();
                mClient.AddHirerchyMasterCompleted += new EventHandler<AddHirerchyMasterCompletedEventArgs>(mClient_AddHirerchyMasterCompleted);
                mClient.AddHirerchyMasterAsync(param, null);
            }
            else
            {
                // On a failed validation the toolbar is put back into the mode of the pending
                // action and its transaction is cancelled.
                base.IsLoading = false;
                if (CurrCRUDState == "Inserted")
                    crud.CurrFormState = AppControls.FormStates.Add;
                else if (CurrCRUDState == "Updated")
                    crud.CurrFormState = AppControls.FormStates.Edit;
                else if (CurrCRUDState == "Deleted")
                    crud.CurrFormState = AppControls.FormStates.Delete;
                crud.CancelTransaction();
                flag = "False";
            }
        }

        /// <summary>
        /// Exports the tier's rows to Excel. Without a bound record it reports "No Detail Found",
        /// commits the toolbar transaction and returns false. With both routing flags cleared, the
        /// row handler takes the export branch.
        /// </summary>
        private bool btnExcel_Click()
        {
            llFindClick = false;
            llBrowseClick = false;
            if (lyNationalmain.DataContext == null)
            {
                MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.OK);
                crud.CommitTransaction();
                return false;
            }
            mSearchBox = new MyBrowseWindow();
            mSearchBox.SetReportCode("155");
            mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
            mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            // GridColumnGenerator builds a new browse window and assigns it to mSearchBox, so the
            // column setup and loading panel below apply to that new instance.
            GridColumnGenerator();
            mSearchBox.GenerateGridColumns();
            mSearchBox.GridControl.ShowLoadingPanel = true;
            // An empty search key requests the rows without a filter clause.
            ExcelGenerate("");
            return true;
        }

        /// <summary>
        /// Opens the rows in a browse tab: llBrowseClick routes the result handler to AddTabItem
        /// instead of the export.
        /// </summary>
        private bool btnBrws_Click()
        {
            llFindClick = false;
            llBrowseClick = true;
            GridColumnGenerator();
            mSearchBox.GenerateGridColumns();
            mSearchBox.GridControl.ShowLoadingPanel = true;
            // "Browse" is passed as the search key, so it appears in the option-history text as
            // well as in the row request.
            ExcelGenerate("Browse");
            return true;
        }

        private bool InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Cancel returns to read-only mode, reloads the first page of the tier and reselects the
        /// tab that was active.
        /// </summary>
        private void CancelClick()
        {
            EnableControl(true);
            FillData(null, false, OptionType, "Normal");
            tabControl.SelectedIndex = _tabIndex;
        }

        /// <summary>
        /// Shows the parent-code and parent-name rows for every tier but National Head, then starts
        /// the lookup load whose handler continues with FillData.
        /// </summary>
        private void FillControls()
        {
            if (lcHirerchyName != "National Head")
            {
                lyRegCode.Visibility = Visibility.Visible;
                lyRegheadname.Visibility = Visibility.Visible;
            }
            base.IsLoading = true;
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.GetHirerchyDetailsCompleted += new EventHandler<GetHirerchyDetailsCompletedEventArgs>(mClient_GetHirerchyDetailsCompleted);
            mClient.GetHirerchyDetailsAsync(null);
        }

        /// <summary>
        /// Logs the click and requests the tier's rows, using tcSearchKey as the filter. For
        /// example, Regional Head with key "Browse" logs "Hierarchy Master - Regional Head - Browse
        /// Clicked" with code 2852.
        /// </summary>
        private void ExcelGenerate(string tcSearchKey)
        {
            lcSubstring = OptionType;
            base.IsLoading = true;
            int lnOptionCode;
            // Each listed tier has its own option-history code; any other name, Team Manager
            // included, falls through to 2857.
            if (lcSubstring == "National Head") lnOptionCode = 2851;
            else if (lcSubstring == "Regional Head") lnOptionCode = 2852;
            else if (lcSubstring == "Regional Manager") lnOptionCode = 2853;
            else if (lcSubstring == "Area Manager") lnOptionCode = 2854;
            else if (lcSubstring == "Branch Manager") lnOptionCode = 2855;
            else if (lcSubstring == "Cluster Head") lnOptionCode = 2856;
            else lnOptionCode = 2857;
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Master", "Hierarchy Master - " + lcSubstring + " - " + tcSearchKey + " Clicked", lnOptionCode, null);
            // The rows come back in mClient_HierarchyExcelDetCompleted, which reads the routing
            // flags as they stand when the response arrives.
            mClient = ServiceFactory.CreateAddonServiceClient();
            mClient.HierarchyExcelDetCompleted += new EventHandler<HierarchyExcelDetCompletedEventArgs>(mClient_HierarchyExcelDetCompleted);
            mClient.HierarchyExcelDetAsync(tcSearchKey, lcSubstring, null);
        }

        /// <summary>
        /// Passes each pipe-separated definition string to the browse window as a one-element
        /// array. The count and order of the pipe-separated entries must match across all six
        /// strings.
        /// </summary>
        private void SetBrowseColumns(string tcHeader, string tcName, string tcVisible, string tcWidth, string tcDataType, string tcSummary)
        {
            mSearchBox.SetFieldHeader(new string[] { tcHeader });
            mSearchBox.SetFieldName(new string[] { tcName });
            mSearchBox.SetColumnVisible(new string[] { tcVisible });
            mSearchBox.SetColumnWidth(new string[] { tcWidth });
            mSearchBox.SetDataType(new string[] { tcDataType });
            mSearchBox.SetColumnSummary(new string[] { tcSummary });
        }

        /// <summary>
        /// Creates a fresh browse window with its grid handlers and sets the column layout for the
        /// current tier. A tier name with no branch leaves the window without columns.
        /// </summary>
        private void GridColumnGenerator()
        {
            mSearchBox = new MyBrowseWindow();
            mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
            mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            mSearchBox.SetTitle("Browse Hierarchy Master");

            // Thirteen-column layout for tiers shown without parent columns: code, name, three
            // address lines, city, pincode, country, state, three emails and mobile.
            string lcTopName = "ACODE|ANAME|AADDRESS1|AADDRESS2|AADDRESS3|ACITY|APINCODE|ACOUNTRY|ASTATE|AEMAIL|AEMAILCC|AEMAILBC|AMOBILE";
            string lcTopVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            string lcTopDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C";
            string lcTopSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";

            // Fifteen-column layout that puts the parent's code and name (COPTIONALCODE,
            // COPTIONALNAME) after the record's own code and name.
            string lcSubName = "ACODE|ANAME|COPTIONALCODE|COPTIONALNAME|AADDRESS1|AADDRESS2|AADDRESS3|ACITY|APINCODE|ACOUNTRY|ASTATE|AEMAIL|AEMAILCC|AEMAILBC|AMOBILE";
            string lcSubVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            string lcSubWidth = "100|100|150|150|150|100|100|100|100|100|100|100|100|100|100";
            string lcSubDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
            string lcSubSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            // National Head and Team Manager use the 13-column layout, while the tiers in between
            // use the 15-column one with their parent tier's captions in positions three and four.
            if (OptionType == "National Head")
            {
                SetBrowseColumns("National Head Code|National Head Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcTopName, lcTopVisible, "100|100|150|150|150|100|100|100|100|100|100|100|100", lcTopDataType, lcTopSummary);
            }
            else if (OptionType == "Regional Head")
            {
                SetBrowseColumns("Regional Head Code|Regional Head Name|National Head Code|National Head Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcSubName, lcSubVisible, lcSubWidth, lcSubDataType, lcSubSummary);
            }
            else if (OptionType == "Regional Manager")
            {
                SetBrowseColumns("Regional Manager Code|Regional Manager Name|Regional Head Code|Regional Head Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcSubName, lcSubVisible, lcSubWidth, lcSubDataType, lcSubSummary);
            }
            else if (OptionType == "Area Manager")
            {
                SetBrowseColumns("Area Manager Code|Area Manager Name|Regional Manager Code|Regional Manager Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcSubName, lcSubVisible, lcSubWidth, lcSubDataType, lcSubSummary);
            }
            else if (OptionType == "Branch Manager")
            {
                SetBrowseColumns("Branch Manager Code|Branch Manager Name|Area Manager Code|Area Manager Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcSubName, lcSubVisible, lcSubWidth, lcSubDataType, lcSubSummary);
            }
            else if (OptionType == "Cluster Head")
            {
                SetBrowseColumns("Cluster Head Code|Cluster Head Name|Branch Manager Code|Branch Manager Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcSubName, lcSubVisible, lcSubWidth, lcSubDataType, lcSubSummary);
            }
            else if (OptionType == "Team Manager")
            {
                SetBrowseColumns("Team Manager Code|Team Manager Name|Address1|Address2|Address3|City|PinCode|Country|State|Email|Email CC|Email BC|Mobile",
                    lcTopName, lcTopVisible, "100|100|150|100|100|100|100|100|100|100|100|100|100", lcTopDataType, lcTopSummary);
            }
        }

        /// <summary>
        /// Opens the modal search dialog. The pager is disabled here and is enabled again only in
        /// mSearchBox_SearchDone when a row is picked.
        /// </summary>
        private bool btnFind_Click()
        {
            llFindClick = true;
            SearchColumnGenerator();
            myPager.IsEnabled = false;
            mSearchBox2.ItemsSource = null;
            mSearchBox2.Title = "Account Search";
            // The radio buttons drive the letter filter: each check calls
            // mSearchBox_RadioButtonChecked, which requests rows with a WHERE clause.
            mSearchBox2.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            // Setting llFindClick before showing the dialog makes the row handler fill this
            // dialog's grid instead of the browse window.
            mSearchBox2.ShowDialog();
            return true;
        }

        /// <summary>
        /// Defines the search grid's 92 columns: the firm number followed by 13 columns for each of
        /// the seven tiers. All six strings must keep the same count and order.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                // Columns are cleared first because the same dialog is reused for every search.
                mSearchBox2.Columns.Clear();
                // This title is overwritten by btnFind_Click, which sets "Account Search" after
                // calling this method.
                mSearchBox2.Title = "Uds Search Window";
                FieldHeader = "Firm Number|NH Code|NH Name|NH Add1|NH Add2|NH Add3|NH City|NH Pincode|NH Country|NH State|NH Email|NH Email Cc|NH Email Bc|NH Mobile|RH Code|RH Name|RH Add1|RH Add2|RH Add3|RH City|RH PinCode|RH Country|RH State|RH Email|RH Email Cc|RH Email Bc|RH Mobile|RM Code|RM Name|RM Add1|RM Add2|RM Add3|RM City|RM Pincode|RM Country|RM State|RM Email|RM Email Cc|RM Email Bc|RM Mobile|AM Code|AM Name|AM Add1|AM Add2|AM Add3|AM City|AM Pincode|AM Country|AM State|AM Email|AM Email Cc|AM Email Bc|AM Mobile|BM Code|BM Name|BM Add1|BM Add2|BM Add3|BM City|BM Pincode|BM Country|BM State|BM Email|BM Email Cc|BM Email Bc|BM Mobile|CH Code|CH Name|CH Add1|CH Add2|CH Add3|CH City|CH Pincode|CH Country|CH State|CH Email|CH Email Cc|CH Email Bc|CH Mobile|TM Code|TM Name|TM Add1|TM Add2|TM Add3|TM City|TM Pincode|TM Country|TM State|TM Email|TM Email Cc|TM Email Bc|TM Mobile";
                FieldName = "CFIRMNUMBER|CNATIONALHEADCODE|CNATIONALHEADNAME|CNHADDRESS1|CNHADDRESS2|CNHADDRESS3|CNHCITY|NNHPINCODE|CNHCOUNTRY|CNHSTATE|CNHEMAIL|CNHEMAILCC|CNHEMAILBC|CNHMOBILE|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGADDRESS1|CREGADDRESS2|CREGADDRESS3|CREGCITY|NREGPINCODE|CREGCOUNTRY|CREGSTATE|CREGEMAIL|CREGEMAILCC|CREGEMAILBC|CREGMOBILE|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CREGMGADDRESS1|CREGMGADDRESS2|CREGMGADDRESS3|CREGMGCITY|NREGMGPINCODE|CREGMGCOUNTRY|CREGMGSTATE|CREGMGEMAIL|CREGMGEMAILCC|CREGMGEMAILBC|CREGMGMOBILE|CAREAMANAGERCODE|CAREAMANAGERNAME|CAMADDRESS1|CAMADDRESS2|CAMADDRESS3|CAMCITY|NAMPINCODE|CAMCOUNTRY|CAMSTATE|CAMEMAIL|CAMEMAILCC|CAMEMAILBC|CAMMOBILE|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CBMADDRESS1|CBMADDRESS2|CBMADDRESS3|CBMCITY|NBMPINCODE|CBMCOUNTRY|CBMSTATE|CBMEMAIL|CBMEMAILCC|CBMEMAILBC|CBMMOBILE|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CCLADDRESS1|CCLADDRESS2|CCLADDRESS3|CCLCITY|NCLPINCODE|CCLCOUNTRY|CCLSTATE|CCLEMAIL|CCLEMAILCC|CCLEMAILBC|CCLMOBILE|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CTMADDRESS1|CTMADDRESS2|CTMADDRESS3|CTMCITY|NTMPINCODE|CTMCOUNTRY|CTMSTATE|CTMEMAIL|CTMEMAILCC|CTMEMAILBC|CTMMOBILE";
                // The first entry hides the firm number column; every tier column is visible.
                ColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "100|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80|80|200|150|150|150|100|80|150|150|100|100|100|80";
                // Only the pincode column of each tier is typed N; the rest are character columns.
                DataType = "C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox2.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passing true puts the form into read-only mode and false unlocks it. The parent-name box
        /// is always read-only because ccboOptionalcode_PopupClosed fills it from the chosen
        /// parent.
        /// </summary>
        private void EnableControl(bool flag)
        {
            ccboFirmNumber.IsReadOnly = flag;
            // The code box stays locked while an existing record is being edited (CurrCRUDState
            // "Updated"), so a record's code can be entered only on insert.
            txtNationalheadcode.IsReadOnly = flag || CurrCRUDState == "Updated";
            txtNationalheadName.IsReadOnly = flag;
            txtAdd1.IsReadOnly = txtAdd2.IsReadOnly = txtAdd3.IsReadOnly = flag;
            ccboCountry.IsReadOnly = ccboCity.IsReadOnly = ccboState.IsReadOnly = flag;
            // The combos are disabled as well as made read-only, so their popups cannot open in
            // read-only mode.
            ccboFirmNumber.IsEnabled = ccboCountry.IsEnabled = ccboCity.IsEnabled = ccboState.IsEnabled = !flag;
            txtEmail.IsReadOnly = txtEmailBc.IsReadOnly = txtEmailcc.IsReadOnly = flag;
            txtMobile.IsReadOnly = txtPincode.IsReadOnly = flag;
            ccboOptionalcode.IsEnabled = !flag;
            ccboOptionalcode.IsReadOnly = flag;
            ccboOptionalName.IsReadOnly = true;
        }

        private void mSearchBox_GridDoubleClickHandler(object sender, RowDoubleClickEventArgs e)
        {
            // Double-click and Enter both pass the grid's current row to the overload below, so
            // the two gestures open the same record.
            mSearchBox_GridDoubleClickHandler(0, (HirerchyMasterExcelSC)mSearchBox.GridControl.CurrentItem);
        }

        private void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0, (HirerchyMasterExcelSC)mSearchBox.GridControl.CurrentItem);
        }

        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo, HirerchyMasterExcelSC CurrentSelectedItem = null)
        {
            // Nothing happens when no row is current or the row is not a HirerchyMasterExcelSC.
            if (CurrentSelectedItem == null)
                return;
            // The first tab is selected before the reload so the record is shown on the main page.
            TabControl.SelectedIndex = 0;
            int lnRowNumber = CurrentSelectedItem.NROWNUMBER;
            // Loads the chosen row by its row number, passing "National Head~" followed by the
            // row's national head code as the query type.
            FillData(lnRowNumber, false, "National Head~" + CurrentSelectedItem.CNATIONALHEADCODE, "Normal");
        }

        /// <summary>
        /// Turns the checked radio button's caption into a filter clause and requests rows with it.
        /// Because llFindClick is set by btnFind_Click, the results go to the search dialog.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            lcFilter = ((ContentControl)sender).Content.ToString();
            tcSubString = string.Empty;
            // "Refresh" and "Confirm" send no filter, just like "All".
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                // "0-9" matches names whose first character lies outside the ASCII codes 65 to 90
                // ('A' to 'Z'). Any other caption, for example "B", yields " Where
                // cnationalheadname like 'B%' ", with any single quote in the caption doubled
                // inside the literal.
                if (lcFilter == "All")
                    tcSubString = string.Empty;
                else if (lcFilter == "0-9")
                    tcSubString = " Where (ascii(Substr(cnationalheadname, 1,1)) < 65 or ascii(Substr(cnationalheadname, 1,1)) > 90)";
                else
                    tcSubString = " Where cnationalheadname like '" + lcFilter.Replace("'", "''") + "%' ";
            }
            ExcelGenerate(tcSubString);
        }

        /// <summary>
        /// Only the Space key is handled here; other keys pass through to the control unchanged.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control lcControl = (Control)sender;
            if (e.Key == Key.Space)
            {
                // For a ComboBoxEdit, Space toggles the popup: it closes an open popup and opens a
                // closed one.
                if (lcControl is ComboBoxEdit)
                {
                    ComboBoxEdit lcCombo = (ComboBoxEdit)lcControl;
                    if (lcCombo.IsPopupOpen)
                        lcCombo.ClosePopup();
                    else
                        lcCombo.ShowPopup();
                }
                if (lcControl is LookUpEditBase)
                {
                    LookUpEditBase lcLookUp = (LookUpEditBase)lcControl;
                    if (lcLookUp.IsPopupOpen)
                        lcLookUp.ShowPopup();
                    else
                        lcLookUp.ClosePopup();
                }
            }
        }

        /// <summary>
        /// Records the new tab index and sizes the pager to the record count of the list for that
        /// tab, from 0 (National Head) to 6 (Team Manager). An index above 6 keeps the previous
        /// MaxRecordNumber.
        /// </summary>
        private void tabControl_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            _tabIndex = e.NewSelectedIndex;
            // For sub-hierarchy pages, the page's cOption becomes _SubOption, which FillTab uses
            // to pick its list, and it is copied to the page created last by CreateTab.
            if (_tabIndex != 0 && ((SubHierarchyMast)tabControl.Items[_tabIndex]).SubHierarchyContext != null)
            {
                _SubOption = ((SubHierarchyMast)tabControl.Items[_tabIndex]).SubHierarchyContext.cOption;
                objReg.SubHierarchyContext.cOption = _SubOption;
            }
            // Tab 0 guards against null because lcNationalHead is not reset on each load. The
            // other lists are set to an empty list at the start of every data response, so Count
            // works even for tiers that were never loaded.
            if (_tabIndex == 0)
                MaxRecordNumber = lcNationalHead != null ? lcNationalHead.Count() : 0;
            else if (_tabIndex == 1)
                MaxRecordNumber = lcRegionalHead.Count();
            else if (_tabIndex == 2)
                MaxRecordNumber = lcRegionalMgr.Count();
            else if (_tabIndex == 3)
                MaxRecordNumber = lcAreaMgr.Count();
            else if (_tabIndex == 4)
                MaxRecordNumber = lcBranchMgr.Count();
            else if (_tabIndex == 5)
                MaxRecordNumber = lcClusterHead.Count();
            else if (_tabIndex == 6)
                MaxRecordNumber = lcTeamMgr.Count();
            myPager.InitializePager(MaxRecordNumber);
        }

        /// <summary>
        /// The pager's new value is used as the record number to fetch, so each page shows one
        /// record of the current tier.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, OptionType, "Normal");
            stFlag = "Second";
        }

        /// <summary>
        /// SelectedItem is one of the code strings set up by CreateTab, so its ToString is the code
        /// that FillTab matches on.
        /// </summary>
        private void ccboOptionalcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            FillTab(((ComboBoxEdit)sender).SelectedItem.ToString());
        }

        /// <summary>
        /// Unlocks the editors, binds a blank record and remembers the current tab. CurrCRUDState
        /// is already "Inserted", because the toolbar's AddFunc sets it before calling this.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            EnableControl(false);
            ClearControl();
            _CurrentTabIndex = _tabIndex;
        }

        /// <summary>
        /// When the search window reports Closed, it is closed explicitly.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox2.Close();
        }

        /// <summary>
        /// Runs when the search dialog finishes. Only a completed search with a
        /// HirerchyMasterExcelSC row selected loads a record; in either completed case the dialog
        /// is hidden so it can be shown again.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                obj1 = mSearchBox2.GridControl.SelectedItem as HirerchyMasterExcelSC;
                if (obj1 != null)
                {
                    int lnRowNumber = obj1.NROWNUMBER;
                    string lcCode = obj1.CNATIONALHEADCODE;
                    FillData(lnRowNumber, false, "National Head~" + lcCode, "Normal");
                    // Turns the pager back on after btnFind_Click disabled it.
                    myPager.IsEnabled = true;
                }
                mSearchBox2.Hide();
            }
        }

        /// <summary>
        /// EditFunc has already set CurrCRUDState to "Updated", so EnableControl(false) keeps the
        /// code box locked while the other fields unlock.
        /// </summary>
        public void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            _CurrentTabIndex = _tabIndex;
            EnableControl(false);
        }

        /// <summary>
        /// Deletes by going through SaveData with CurrCRUDState "Deleted". There is no confirmation
        /// step in this method.
        /// </summary>
        public void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            _CurrentTabIndex = _tabIndex;
            SaveData();
        }

        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            SaveData();
        }

        /// <summary>
        /// Binds the four lookup lists, read in the order country, state, city and firm. The
        /// country defaults to the text INDIA, and the firm list is kept in lstFirm so the data
        /// handler can map firm numbers to names. Loading the tier data is chained here so the
        /// lookups exist before records are bound.
        /// </summary>
        private void mClient_GetHirerchyDetailsCompleted(object sender, GetHirerchyDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            List<ListContainer> lstContainer = new List<ListContainer>();
            try
            {
                // ErrorHandle is checked first, so the result is unpacked only when the call
                // reports no error.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, false, "", ""))
                {
                    // Fewer than four containers makes the indexes below throw; the exception is
                    // caught and logged, and no tier data is loaded.
                    if (lstContainer.Count > 0 && lstContainer != null)
                    {
                        ccboCountry.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lstContainer[0].ListItem, "");
                        ccboCountry.ValueMember = "Ccountry";
                        ccboCountry.DisplayMember = "Ccountry";
                        ccboCountry.Text = "INDIA";
                        ccboState.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lstContainer[1].ListItem, "");
                        ccboState.ValueMember = "Cstate";
                        ccboState.DisplayMember = "Cstate";
                        ccboCity.ItemsSource = DeCompressor.Execute<List<getCityStateLookupSC>>(lstContainer[2].ListItem, "");
                        ccboCity.ValueMember = "Ccity";
                        ccboCity.DisplayMember = "Ccity";
                        ccboFirmNumber.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(lstContainer[3].ListItem, "");
                        lstFirm = ccboFirmNumber.ItemsSource as List<GetFirmMaster>;
                        // lcHirerchyName is passed as the query type, so the first load returns
                        // the constructor's tier.
                        FillData(null, false, lcHirerchyName, "Normal");
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Routes the returned rows to one of three places: the search dialog (find), a browse tab
        /// (browse), or an Excel file (neither). When no rows come back, none of the branches runs
        /// and nothing is shown.
        /// </summary>
        private void mClient_HierarchyExcelDetCompleted(object sender, HierarchyExcelDetCompletedEventArgs e)
        {
            base.IsLoading = false;
            try
            {
                List<HirerchyMasterExcelSC> lstExcel = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<HirerchyMasterExcelSC>>(e.Result, out lstExcel, false, "", ""))
                {
                    if (lstExcel.Count > 0 && lstExcel != null)
                    {
                        if (llFindClick)
                        {
                            mSearchBox2.GridControl.ShowLoadingPanel = false;
                            mSearchBox2.GridControl.ItemsSource = lstExcel;
                            mSearchBox2.ItemsSource = lstExcel;
                        }
                        else
                        {
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                            mSearchBox.GridControl.ItemsSource = lstExcel;
                            mSearchBox.ItemsSource = lstExcel;
                            if (llBrowseClick)
                            {
                                // The browse window is opened as a new tab titled with the form's
                                // title hint followed by "-Browse Window".
                                base.AddTabItem(mSearchBox, string.Format("{0}-Browse Window", base.TitleHint));
                                mSearchBox.Focus();
                            }
                            else
                            {
                                // The report header includes the current company's financial year;
                                // the file name, sheet name, field name and colour style are fixed
                                // values for this export.
                                sRepHdr = "Hierarchy Master Details for Financial Year : " + CurrentCompany.FinancialYear;
                                lcExcelFilename = "HierarchyMaster.xml";
                                lcSheetName = "Hierarchy Master Details";
                                lcFieldname = "ACCTNAME";
                                lcColorStyle = "Cyan";
                                if (mSearchBox.GridControl.ItemsSource != null)
                                {
                                    // ExportDataGrid returns an empty or blank string on success,
                                    // and any non-blank string is shown as a message.
                                    string lcResult = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, lcExcelFilename, lcSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                                    if (!string.IsNullOrWhiteSpace(lcResult))
                                    {
                                        // A file-in-use error is replaced by a shorter message
                                        // telling the user the file is already open.
                                        if (lcResult.Contains("The process cannot access the file"))
                                            lcResult = "File Already Open Cannot Save the File";
                                        MessageHelper.Show(lcResult, "Excel", MsgBoxBtnType.OK, "");
                                    }
                                }
                                else
                                {
                                    MessageHelper.Show("No records found for Export to Excel");
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles every tier load. Container 0 holds the current tier's records and container 1
        /// holds the parent tier's records for the parent-code combo, except for National Head,
        /// which reads container 0 only. The first record is bound, its firm name is shown, and the
        /// pager is sized from vCount.
        /// </summary>
        private void mClient_GetHierarchy_DataCompleted(object sender, GetHierarchy_DataCompletedEventArgs e)
        {
            List<ListContainer> lstContainer = null;
            List<GetFirmMaster> lstSelectedFirm;
            base.IsLoading = false;
            // All six lower-tier fields are pointed at one shared empty list, which the branch
            // below replaces for the two tiers it loads. The others stay empty rather than null
            // for the tab and pager code.
            lcRegionalHead = lcRegionalMgr = lcAreaMgr = lcBranchMgr = lcClusterHead = lcTeamMgr = new List<ModHirerchyMaster>();
            try
            {
                // On a service error the header still shows the tier name, but the three role
                // buttons are passed as "false" and Browse, Excel and Search are hidden.
                if (e.Error != null && !string.IsNullOrWhiteSpace(e.Error.Message))
                {
                    TabNational.Header = OptionType;
                    RolesDet = new List<string> { "false", "false", "false" };
                    Helper.RoleButton(crud, RolesDet);
                    crud.ShowBrowse = false;
                    crud.ShowExcel = false;
                    crud.ShowSearch = false;
                }
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstContainer, true, "", ""))
                {
                    // Role flags returned with the data decide which toolbar buttons are enabled.
                    RolesDet = e.RoleButton;
                    Helper.RoleButton(crud, RolesDet);
                    if (lstContainer.Count > 0 && lstContainer != null)
                    {
                        // Each branch sets the captions for its own tier and its parent tier. For
                        // example, Area Manager shows "Area Manager Code" with the parent row
                        // captioned "Regional Manager Code".
                        if (lcHirerchyName == "National Head")
                        {
                            lcNationalHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            TabNational.Header = "National Head";
                            lyheadcode.Label = "National Head Code";
                            lyheadname.Label = "National Head Name";
                            // When the tier has no records, nothing is bound and the previous
                            // context stays on the form.
                            if (lcNationalHead.Count > 0)
                            {
                                HierarchyContext = lcNationalHead[0];
                                // The firm is matched by cFirmnumber, and the combo text becomes
                                // the firm's name; when no firm matches, the text is left as it
                                // was.
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcNationalHead[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Regional Head")
                        {
                            lcRegionalHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcNationalHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Regional Head";
                            lyheadcode.Label = "Regional Head Code";
                            lyheadname.Label = "Regional Head Name";
                            lyRegCode.Label = "National Head Code";
                            lyRegheadname.Label = "National Head Name";
                            if (lcRegionalHead.Count > 0)
                            {
                                HierarchyContext = lcRegionalHead[0];
                                // The parent combo lists the parent tier's records by
                                // cNationalheadcode. After an insert the first parent is
                                // preselected; otherwise the combo text is set to the record's
                                // stored cOptionalCode.
                                ccboOptionalcode.ItemsSource = lcNationalHead;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcRegionalHead[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcRegionalHead[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Regional Manager")
                        {
                            lcRegionalMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcRegionalHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Regional Manager";
                            lyheadcode.Label = "Regional Manager Code";
                            lyheadname.Label = "Regional Manager Name";
                            lyRegCode.Label = "Regional Head Code";
                            lyRegheadname.Label = "Regional Head Name";
                            if (lcRegionalMgr.Count > 0)
                            {
                                HierarchyContext = lcRegionalMgr[0];
                                ccboOptionalcode.ItemsSource = lcRegionalHead;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcRegionalMgr[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcRegionalMgr[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Area Manager")
                        {
                            lcAreaMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcRegionalMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Area Manager";
                            lyheadcode.Label = "Area Manager Code";
                            lyheadname.Label = "Area Manager Name";
                            lyRegCode.Label = "Regional Manager Code";
                            lyRegheadname.Label = "Regional Manager Name";
                            if (lcAreaMgr.Count > 0)
                            {
                                HierarchyContext = lcAreaMgr[0];
                                ccboOptionalcode.ItemsSource = lcRegionalMgr;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcAreaMgr[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcAreaMgr[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Branch Manager")
                        {
                            lcBranchMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcAreaMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Branch Manager";
                            lyheadcode.Label = "Branch Manager Code";
                            lyheadname.Label = "Branch Manager Name";
                            lyRegCode.Label = "Area Manager Code";
                            lyRegheadname.Label = "Area Manager Name";
                            if (lcBranchMgr.Count > 0)
                            {
                                HierarchyContext = lcBranchMgr[0];
                                ccboOptionalcode.ItemsSource = lcAreaMgr;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcBranchMgr[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcBranchMgr[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Cluster Head")
                        {
                            lcClusterHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcBranchMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Cluster Head";
                            lyheadcode.Label = "Cluster Head Code";
                            lyheadname.Label = "Cluster Head Name";
                            lyRegCode.Label = "Branch Manager Code";
                            lyRegheadname.Label = "Branch Manager Name";
                            if (lcClusterHead.Count > 0)
                            {
                                HierarchyContext = lcClusterHead[0];
                                ccboOptionalcode.ItemsSource = lcBranchMgr;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcClusterHead[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcClusterHead[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        else if (lcHirerchyName == "Team Manager")
                        {
                            lcTeamMgr = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[0].ListItem, "");
                            lcClusterHead = DeCompressor.Execute<List<ModHirerchyMaster>>(lstContainer[1].ListItem, "");
                            TabNational.Header = "Team Manager";
                            lyheadcode.Label = "Team Manage Code";
                            lyheadname.Label = "Team Manager Name";
                            lyRegCode.Label = "Cluster Head Code";
                            lyRegheadname.Label = "Cluster Head Name";
                            if (lcTeamMgr.Count > 0)
                            {
                                HierarchyContext = lcTeamMgr[0];
                                ccboOptionalcode.ItemsSource = lcClusterHead;
                                ccboOptionalcode.ValueMember = "cNationalheadcode";
                                ccboOptionalcode.DisplayMember = "cNationalheadcode";
                                if (CurrCRUDState == "Inserted")
                                    ccboOptionalcode.SelectedIndex = 0;
                                else
                                    ccboOptionalcode.Text = lcTeamMgr[0].cOptionalCode;
                                lstSelectedFirm = lstFirm.Where(x => x.cFirmnumber == lcTeamMgr[0].cFirmnumber).ToList();
                                if (lstSelectedFirm != null && lstSelectedFirm.Count > 0)
                                    ccboFirmNumber.Text = lstSelectedFirm[0].CFIRMNAME;
                            }
                        }
                        // A count of 0 leaves the pager as it was.
                        if (e.vCount > 0)
                        {
                            MaxRecordNumber = e.vCount;
                            myPager.InitializePager(MaxRecordNumber);
                        }
                        // After an insert or delete the toolbar transaction is cancelled and
                        // Search is re-enabled, returning the toolbar to its idle state.
                        if (CurrCRUDState == "Deleted" || CurrCRUDState == "Inserted")
                        {
                            crud.CancelTransaction();
                            crud.SetEnable(AppControls.ButtonType.Search, true);
                        }
                    }
                    else
                    {
                        // An empty container list counts as no data: the user is told and the
                        // transaction is committed.
                        MessageHelper.Show("No data found for selected criteria");
                        crud.CommitTransaction();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When the parent-code popup closes, the chosen parent's name is copied into the read-only
        /// parent-name box; if nothing is selected, the box is left alone.
        /// </summary>
        private void ccboOptionalcode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (ccboOptionalcode.SelectedItem != null)
                {
                    ccboOptionalName.Text = (ccboOptionalcode.SelectedItem as ModHirerchyMaster).cNationalheadname;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the save response. The handler is unsubscribed first because a new client and
        /// subscription are created on every save.
        /// </summary>
        private void mClient_AddHirerchyMasterCompleted(object sender, AddHirerchyMasterCompletedEventArgs e)
        {
            base.IsLoading = false;
            mClient.AddHirerchyMasterCompleted -= new EventHandler<AddHirerchyMasterCompletedEventArgs>(mClient_AddHirerchyMasterCompleted);
            try
            {
                // A result starting with "99~" counts as success. A result shorter than three
                // characters makes Substring throw, and the exception is caught and logged.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result.Substring(0, 3) == "99~")
                {
                    MessageHelper.Show(e.Result.ToString());
                    crud.CommitTransaction();
                    EnableControl(true);
                    crud.SetEnable(AppControls.ButtonType.Search, true);
                    // Only a delete reloads the first page; after an insert or update the saved
                    // record remains on screen in read-only mode.
                    if (CurrCRUDState == "Deleted")
                        FillData(null, false, OptionType, "Normal");
                }
                else
                {
                    // Any other result is shown as returned, the form goes back to read-only and
                    // the transaction is cancelled.
                    MessageHelper.Show(e.Result.ToString());
                    EnableControl(true);
                    crud.CancelTransaction();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Title text for the host, for example "Regional Head Master".
        /// </summary>
        public string GetTitle()
        {
            return lcHirerchyName + " Master";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            // Aborts the latest client and removes this form's handlers from it. Removal with a
            // new delegate works because C# compares delegates by target and method.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetHirerchyDetailsCompleted -= new EventHandler<GetHirerchyDetailsCompletedEventArgs>(mClient_GetHirerchyDetailsCompleted);
                mClient.GetHierarchy_DataCompleted -= new EventHandler<GetHierarchy_DataCompletedEventArgs>(mClient_GetHierarchy_DataCompleted);
                mClient.HierarchyExcelDetCompleted -= new EventHandler<HierarchyExcelDetCompletedEventArgs>(mClient_HierarchyExcelDetCompleted);
                mClient.AddHirerchyMasterCompleted -= new EventHandler<AddHirerchyMasterCompletedEventArgs>(mClient_AddHirerchyMasterCompleted);
                mClient = null;
            }
            // Cached lists and working strings are released so the closed form holds no data.
            State = null;
            lstoptType = null;
            param = null;
            objReg = null;
            lstHierarchy = null;
            lstFirm = null;
            lcNationalHead = null;
            lcRegionalHead = null;
            lcRegionalMgr = null;
            lcAreaMgr = null;
            lcBranchMgr = null;
            lcClusterHead = null;
            lcTeamMgr = null;
            lstShortcutInfo = null;
            obj1 = null;
            // Only the current browse window's handlers are removed, since each earlier instance
            // was replaced by GridColumnGenerator.
            if (mSearchBox != null)
            {
                mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
                mSearchBox.GridEnterClicked -= new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            }
            tabControl.SelectionChanged -= new TabControlSelectionChangedEventHandler(tabControl_SelectionChanged);
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            ccboOptionalcode.SelectedIndexChanged -= new RoutedEventHandler(ccboOptionalcode_SelectedIndexChanged);
            _flag = null;
            stFlag = null;
            _SubOption = null;
            CurrCRUDState = null;
            OptionType = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnWidth = null;
            lcDataType = null;
            lcColumnSummary = null;
            sRepHdr = null;
            lcExcelFilename = null;
            lcSheetName = null;
            lcFieldname = null;
            lcColorStyle = null;
            _lcnationalcode = null;
            _lcnationalheadname = null;
            _lcNationalheadcode = null;
            lcNationalheadcode = null;
            tcFirmFilter = null;
            lcSubstring = null;
            flag = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lcFilter = null;
            tcSubString = null;
            // Toolbar and editor references are cleared last, so no code on this control may run
            // after Dispose.
            crud = null;
            txtNationalheadcode = null;
            lyRegCode = null;
            ccboOptionalcode = null;
            txtNationalheadName = null;
            txtAdd1 = null;
            txtAdd2 = null;
            txtAdd3 = null;
            txtPincode = null;
            txtMobile = null;
            txtEmail = null;
            txtEmailBc = null;
            txtEmailcc = null;
        }
    }
}
