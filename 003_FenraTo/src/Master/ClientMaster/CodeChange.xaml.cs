/*
 * Edits and submits batches of code-change rows in one of four modes picked by OptionName: moving
 * clients to a new branch (brClientMast1258), shifting a whole branch (brClientMast1964), merging
 * scrips (brCompanyMas1558), or changing client codes for any other value. Rows come from typing,
 * from the shared gcUds search window, or from a two-field pipe-delimited import, and each edited
 * code cell is checked through GetClientScripnName, which fills names and moves focus. SaveClick
 * validates every visible row, then either uploads the rows with a scheduler entry for
 * InsertCodeChange, or sends them one at a time through GetCodeChangeUpdate, each completion
 * starting the next. Fields such as loBrowse22, objmodCc, mClient and oUploader carry state
 * between click handlers and asynchronous completions.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.ObjectModel;

using FenraTo.MasterProxy;
using FenraTo;
using FenraTo.LDErrorWriter;
using Model;
using DevExpress.Utils;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using System.IO;
using System.IO.IsolatedStorage;
using DevExpress.Xpf.Bars;
using System.Security.Cryptography;
using DevExpress.Xpf.Controls;
using FenraTo.iTradeProxy;


namespace FenraTo.Master.ClientMaster
{
    public partial class CodeChange : BaseControl, IBaseControl
    {
        /// <summary>
        /// Current application object; InsertClientCode reads its Current_Url to derive the address
        /// handed to the scheduled job.
        /// </summary>
        App app = (App)Application.Current;
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Running total of rows entered: AddClick sets it to 1, each successful CreateRow adds 1
        /// and CancelClick resets it to 0; it is shown in txtTotalChanges.
        /// </summary>
        double lnTotalChanges;
        /// <summary>
        /// Number of rows whose GetCodeChangeUpdate reply has been recorded, shown in
        /// txtChangesOver; only the sequential No-path save advances it, and CancelClick resets it.
        /// </summary>
        double lnChangesOver;
        /// <summary>
        /// Mode marker: AddClick sets "Add" and RefreshClick sets "Refresh".
        /// grConCodeChange_PreviewKeyDown ignores every key unless it is "Add", so keyboard row
        /// entry works only after Add has been pressed.
        /// </summary>
        string flag = string.Empty;
        /// <summary>
        /// Receives the "100 %" text once the last sequential update finishes; no intermediate
        /// percentage is ever written to it.
        /// </summary>
        string lcPercentCompleted = string.Empty;
        /// <summary>
        /// Lines of the last imported file, split on carriage-return and line-feed characters with
        /// blank entries removed.
        /// </summary>
        string[] mRowData;
        /// <summary>
        /// First element of the RoleButton array returned by the role check. It is compared against
        /// "true" to allow enabling New after the end date validates, and to create the audit tab
        /// after a branch batch finishes.
        /// </summary>
        string addRole = string.Empty;
        /// <summary>
        /// Working rows bound to the grid during entry. AddClick and CancelClick clear it in place;
        /// the No-path save and the import swap in a new collection; the sequential update walks it
        /// by index, so its order is the send order.
        /// </summary>
        ObservableCollection<ModClientCodeChange> loBrowse22 = new ObservableCollection<ModClientCodeChange>();
        /// <summary>
        /// Rows sent in the upload built by InsertClientCode. mClient_InsertCodeChangeCompleted
        /// copies server remarks back into it by position, so its order must match the order of the
        /// reply list.
        /// </summary>
        List<ModClientCodeChange> objmodCc = new List<ModClientCodeChange>();
        /// <summary>
        /// Scheduler entry built by InsertClientCode; CommandJob passes this same list to SetJobUrl
        /// right after it is filled.
        /// </summary>
        List<ModelValtetoScheduler> mScheduledList = null;
        List<ModClientCodeChange> _lstcodedet = null;
        List<ModClientCodeChange> _listTemp = new List<ModClientCodeChange>();
        /// <summary>
        /// Shortcut rows shown in the info panel: STr1 to STr3 hold label, key and description, and
        /// STr4 carries the role name on the Save row.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        List<GetClientScripName> loClientScripName = null;
        List<ModClientCodeChange> lstbranch = null;
        List<GetClientScripName> loBranchScripName = null;
        /// <summary>
        /// Shared service client. CheckRole, InsertClientCode, the search radio buttons, each cell
        /// lookup and the branch lookup load all replace it with a new instance, so later calls
        /// such as GetCodeChangeUpdateAsync and the Dispose cleanup use whichever instance was
        /// created last.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Client for job registration, created when the job file upload finishes.
        /// </summary>
        iTradeServiceClient _proxyItrade = null;
        /// <summary>
        /// Context-menu entries added to the grid's row cell menu in the constructor; their
        /// ItemClick handlers are detached once a history list is loaded by RefreshClick.
        /// </summary>
        BarButtonItem deleteRowItem = new BarButtonItem() { Content = "Delete", Name = "deleteRowItem" };
        BarButtonItem addRowItem = new BarButtonItem() { Content = "Add Record", Name = "addRowItem" };
        /// <summary>
        /// Raised by Dispose only when OptionName is brClientMast41, with null sender and null
        /// arguments.
        /// </summary>
        public event EventHandler _CodeChange;
        /// <summary>
        /// Upload in progress. InsertClientCode and SetJobUrl each assign a new Uploader here, and
        /// the completion handlers read this field to detach themselves.
        /// </summary>
        Uploader oUploader;
        /// <summary>
        /// Title for the current mode; any OptionName other than the three checked values falls
        /// through to "Client Code Change", the same fallback the constructor and ShortCutBind use.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brClientMast1258")
                return "Branch Code Change";
            else if (OptionName == "brClientMast1964")
                return "Entire Branch Shift";
            else if (OptionName == "brCompanyMas1558")
                return "Scrip Code Merger";
            else
                return "Client Code Change";
        }
        /// <summary>
        /// Single search window reused by every mode. GridColumnGenerator rebuilds its columns
        /// before it is shown, and its Closed, SearchDone and RadioButtonChecked events are wired
        /// once in the constructor.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        public Control DefaultFocusableControl { get { return ttxtstime; } }
        /// <summary>
        /// Start and end values captured at construction; CancelClick restores the date editors to
        /// these rather than to the current time.
        /// </summary>
        DateTime dtstdate;
        DateTime dtenddate;
        /// <summary>
        /// Builds search-window columns from parallel pipe-delimited strings passed by
        /// GridColumnGenerator.
        /// </summary>
        SearchBox generateCol = new SearchBox();

        /// <summary>
        /// Last account picked in the search window; set by gcUds_SearchDone.
        /// </summary>
        GetSetupAccountsSearch obj1 = null;
        /// <summary>
        /// Last scrip picked in the search window, used only in the brCompanyMas1558 mode.
        /// </summary>
        ModClientCodeChange objScripmerg = null;

        /// <summary>
        /// Mode key set from the constructor argument; every mode branch in this class tests it
        /// against brClientMast1258, brClientMast1964, brCompanyMas1558 and brClientMast41.
        /// </summary>
        public string OptionName = string.Empty;
        /// <summary>
        /// Filter fragment built in gcUds_RadioButtonChecked and sent with the search request.
        /// </summary>
        string tcSubString = string.Empty;
        string lcClientCode = string.Empty;
        string lcBranchCode = string.Empty;
        #region Branch Code Change
        /// <summary>
        /// Focused-row values read by CreateRow in the two branch modes before that row is
        /// validated.
        /// </summary>
        string lcoldclientcode = string.Empty;
        string lcoldclientname = string.Empty;
        string lcnewbranchcode = string.Empty;
        string lcoldbranchcode = string.Empty;
        string lcoldbranchname = string.Empty;
        /// <summary>
        /// Per-row values read by SaveClick and the key handler in the branch modes; each loop
        /// iteration overwrites them, so after a save they hold the last row checked.
        /// </summary>
        string lcOldClientCode = string.Empty;
        string lcOldBranchCode = string.Empty;
        string lcOldBranchName = string.Empty;
        string lcNewBranchCode = string.Empty;
        /// <summary>
        /// Text of the radio button last clicked in the search window.
        /// </summary>
        string lcFilter = string.Empty;
        /// <summary>
        /// Column specifications handed to generateCol.Generate; entries at the same position in
        /// each string describe one column.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        string lcOldClientName = string.Empty;
        /// <summary>
        /// IsSent flag and remark of the focused row, read by CreateRow in the branch modes.
        /// </summary>
        bool lcIssent = false;
        string lcRemark = string.Empty;
        #endregion
        string filename = string.Empty;
        /// <summary>
        /// Serialized scheduler list produced in SetJobUrl before it is compressed.
        /// </summary>
        byte[] mResult = null;
        string Roles = string.Empty;
        /// <summary>
        /// Reader over the imported file; closed right after its text is read.
        /// </summary>
        StreamReader streamReader = null;
        /// <summary>
        /// Name of the file uploaded by InsertClientCode, passed to InsertCodeChangeAsync once that
        /// upload succeeds.
        /// </summary>
        string _filename = string.Empty;
        /// <summary>
        /// Audit tab content; CreateTab replaces it with an instance constructed with
        /// isBranchCodeChange set to true.
        /// </summary>
        FenraTo.MISReports.Audit.AuditBranchMismatch auditbranchmismatch = new FenraTo.MISReports.Audit.AuditBranchMismatch();
        bool isBranchCodeChange = false;
        string _Title = string.Empty;
        /// <summary>
        /// Sets the mode, builds the view, wires search and context-menu events and the CRUD
        /// callbacks, then configures columns per mode. CheckRole runs last and finishes
        /// asynchronously, so addRole is still empty while the constructor runs.
        /// </summary>
        public CodeChange(string OptionType)
        {
            OptionName = OptionType;
            base.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            grConCodeChange.ItemsSource = null;
            // Formats the current time without fractional seconds and parses it back in en-GB, so
            // the editor starts at a whole second: 14:05:09.734 becomes 14:05:09. Both editors get
            // the same instant, giving a zero-length range until the user edits one.
            ttxtstime.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "dd/MM/yyyy HH:mm:ss",
                                new System.Globalization.CultureInfo("en-GB"));
            ttxtendtime.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"), "dd/MM/yyyy HH:mm:ss",
                                new System.Globalization.CultureInfo("en-GB"));
            // Saved after the editors are set so CancelClick can restore exactly these starting
            // values.
            this.dtstdate = ttxtstime.DateTime;
            this.dtenddate = ttxtendtime.DateTime;
            // Closing the search window moves focus to the next entry column, SearchDone writes
            // the chosen item into the row, and the radio buttons start server searches.
            gcUds.Closed += new EventHandler(mSearchBox_Closed);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            // Adds the Delete and Add Record items to the row cell context menu and routes them to
            // deleteRowItem_ItemClick and addRowItem_ItemClick.
            grVwCodeChange.RowCellMenuCustomizations.Add(deleteRowItem);
            grVwCodeChange.RowCellMenuCustomizations.Add(addRowItem);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            // CrudCall supplies the callbacks behind Add, Save, Cancel, Import, Info, Refresh and
            // the scheduled job, so it has to run before any toolbar button can act.
            CrudCall();
            ShortCutBind();
            // Branch mode: shows the old client and branch columns with the new branch column,
            // hides scrip and new-client columns, enables Other and the scheduled-job button, and
            // shows the daily-job checkbox instead of the warning text.
            if (OptionName == "brClientMast1258")
            {
                _Title = "Branch Code Change";
                ((DXTabItem)TabControl.Items[0]).Header = "Branch Code Change";
                this.crud.SetEnable(ButtonType.Other, true);
                this.crud.ShowScheduleJob = true;
                grCololdClientCode.Visible = grCololdClientName.Visible = grCololdBranchCode.Visible = grCololdBranchName.Visible = grColnewBranchCode.Visible = true;
                grColnewClientCode.Visible = grColNewScripCode.Visible =
                    grColOldScripCode.Visible = grColOldScripName.Visible = grColNewBranchName.Visible = false;
                // Report code attached to the grid view; each mode assigns its own value.
                grVwCodeChange.ReportCode = "290";
                grColOldScripName.ShowInColumnChooser =
                   grColNewScripCode.ShowInColumnChooser =
                   grColOldScripCode.ShowInColumnChooser =
                   grColnewClientCode.ShowInColumnChooser =
                   grCololdClientName.ShowInColumnChooser = false;
                // The daily-job checkbox appears only in this mode; its state decides between a
                // yearly and a daily job in InsertClientCode.
                lgtxtwar.Visibility = Visibility.Collapsed;
                lychkEdit.Visibility = Visibility.Visible;

                grCololdClientName.Header = "Client Name";
                grCololdClientCode.Header = "Client Code";
                BtnEnableDissable(true, false, true, false);
                // Grid columns 0 and 1 are opened for editing by position and the new-branch
                // editor is cleared; AddClick later sets leExchBranchType as that column's editor
                // again.
                if (grVwCodeChange.FocusedRowHandle == 0)
                {
                    grConCodeChange.Columns[0].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[1].AllowEditing = DefaultBoolean.True;
                    grColnewBranchCode.EditSettings = null;
                }
                // Orders the visible columns as client code, client name, old branch code, old
                // branch name and new branch code.
                grCololdClientCode.VisibleIndex = 0;
                grCololdClientName.VisibleIndex = 1;
                grCololdBranchCode.VisibleIndex = 2;
                grCololdBranchName.VisibleIndex = 3;
                grColnewBranchCode.VisibleIndex = 4;
                // The branch lookup editor fetches its branch list from the server each time it
                // loads.
                leExchBranchType.Loaded += new RoutedEventHandler(leExchBranchType_Loaded);
            }
            else if (OptionName == "brClientMast1964")
            {
                // Branch-shift mode: the old client columns are relabelled as the offset account,
                // branch columns come first and the old branch name is read-only.
                grColnewClientCode.Visible = grColOldScripCode.Visible = grColOldScripName.Visible = false;
                grColNewScripCode.Visible = false;
                grColNewBranchName.Visible = grColnewBranchCode.Visible = true;
                grVwCodeChange.ReportCode = "304";
                grCololdClientName.Header = "Offset Account Name";
                grCololdClientCode.Header = "Offset Code";
                grCololdBranchName.Header = "Old Branch Name";
                grCololdBranchName.AllowEditing = DefaultBoolean.False;
                grColnewClientCode.ShowInColumnChooser =
                  grColNewScripCode.ShowInColumnChooser =
                  grColOldScripCode.ShowInColumnChooser =
                  grColOldScripName.ShowInColumnChooser = false;
                grCololdBranchCode.VisibleIndex = 0;
                grCololdBranchName.VisibleIndex = 1;
                grColnewBranchCode.VisibleIndex = 2;
                grColNewBranchName.VisibleIndex = 3;
                grCololdClientCode.VisibleIndex = 4;
                grCololdClientName.VisibleIndex = 5;
                grCololdClientCode.HeaderToolTip = "Enter Offset Code or Click Search Button";
                this.lgtxtwar.Visibility = System.Windows.Visibility.Collapsed;
                // Other and import are turned off; ShortCutBind also leaves Import out of the
                // shortcut list for this mode.
                this.crud.SetEnable(ButtonType.Other, false);
                this.crud.ShowImport = false;
                BtnEnableDissable(true, false, true, false);
                leExchBranchType.Loaded += new RoutedEventHandler(leExchBranchType_Loaded);
            }
            else if (OptionName == "brCompanyMas1558")
            {
                // Scrip mode: hides every client and branch column and removes them from the
                // column chooser, leaving old scrip code, old scrip name and new scrip code in
                // that order.
                grColnewClientCode.Visible = grColNewBranchName.Visible = grColnewBranchCode.Visible = false;
                grCololdClientCode.Visible = grCololdClientName.Visible = grCololdBranchCode.Visible = grCololdBranchName.Visible = false;
                grColnewClientCode.ShowInColumnChooser =
                    grCololdClientName.ShowInColumnChooser =
                    grCololdClientCode.ShowInColumnChooser =
                    grColnewBranchCode.ShowInColumnChooser =
                    grCololdBranchName.ShowInColumnChooser =
                    grColNewBranchName.ShowInColumnChooser =
                    grCololdBranchCode.ShowInColumnChooser = false;

                grColOldScripCode.Visible = grColOldScripName.Visible = grColNewScripCode.Visible = true;
                lgtxtwar.Visibility = System.Windows.Visibility.Collapsed;
                grColOldScripCode.VisibleIndex = 0;
                grColOldScripName.VisibleIndex = 1;
                grColNewScripCode.VisibleIndex = 2;
                grVwCodeChange.ReportCode = "330";
                BtnEnableDissable(true, false, true, false);
            }
            else
            {
                // Client code change, used for brClientMast41 and any other unmatched OptionName:
                // branch and scrip columns are hidden and kept out of the column chooser.
                grVwCodeChange.ReportCode = "233";
                grColNewBranchName.Visible = grColnewBranchCode.Visible = grCololdBranchName.Visible = grCololdBranchCode.Visible = false;
                grColOldScripCode.Visible = grColOldScripName.Visible = grColNewScripCode.Visible = false;
                grColOldScripName.ShowInColumnChooser =
                    grColNewScripCode.ShowInColumnChooser =
                    grColOldScripCode.ShowInColumnChooser =
                    grColnewBranchCode.ShowInColumnChooser =
                    grCololdBranchName.ShowInColumnChooser =
                    grCololdBranchCode.ShowInColumnChooser = false;
                BtnEnableDissable(true, false, true, false);
            }
            // Starts the asynchronous role check; mClient_RoleCheckCompleted applies button rights
            // and sets addRole when the reply arrives.
            CheckRole();
        }
        /// <summary>
        /// Connects the CRUD toolbar to this control's handlers. Each lambda returns true whatever
        /// its handler did, so the toolbar never receives a failure from them.
        /// </summary>
        private void CrudCall()
        {
            this.crud.AddFunc = () => { AddClick(); return true; };
            this.crud.SaveFunc = () => { SaveClick(); return true; };
            this.crud.CancelFunc = () => { CancelClick(); return true; };
            this.crud.ImportFunc = () => { BtnBasic_ImportClick(); return true; };
            this.crud.InfoFunc = () => { InfoClick(); return true; };
            this.crud.RefreshFunc = () => { RefreshClick(); return true; };
            // The scheduled-job button calls CommandJob directly and receives its return value.
            this.crud.ScheduledJobFunc = CommandJob;
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut-key info grid. Roles depends on the mode and is attached to the Save
        /// row as STr4; the branch-shift list omits Import, matching the hidden import button for
        /// that mode.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            Roles = string.Empty;
            if (OptionName == "brClientMast1258")
                Roles = "BRANCHCHANGE";
            else if (OptionName == "brClientMast1964")
                Roles = "ENTIREBRANCHCHANGE";
            else if (OptionName == "brCompanyMas1558")
                Roles = "SCRIPCODEMERGER";
            else
                Roles = "CLIENTCODECHANGE";

            if (OptionName == "brClientMast1964")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = Roles });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Check Date", STr2 = "", STr3 = "Date Change-Job will be Scheduled" });
            }
            else
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = Roles });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Check Date", STr2 = "", STr3 = "Date Change-Job will be Scheduled" });
            }
            // The finished list is handed to the info grid in one call after both branches have
            // built it.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Creates a fresh master client, stores it in mClient, and asks which buttons OptionName
        /// allows; the reply is handled in mClient_RoleCheckCompleted.
        /// </summary>
        public void CheckRole()
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.RoleCheckCompleted += new EventHandler<FenraTo.MasterProxy.RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);
            mClient.RoleCheckAsync(OptionName);
        }
        /// <summary>
        /// Rebuilds the search window columns for the mode. The strings are parallel pipe-separated
        /// lists: in the branch modes position 1 is header "Account Code", field OOWNCODE, visible
        /// Y, width 100, type C, no summary. Field names must match properties of the items later
        /// bound, GetSetupAccountsSearch for accounts and ModClientCodeChange for scrips. Any
        /// failure is written to the error log, not shown.
        /// </summary>
        private void GridColumnGenerator(string tcType = "Default")
        {
            try
            {
                if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                {
                    gcUds.Columns.Clear();
                    gcUds.Title = "Search Window";
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Branch Name";
                    FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE|BRANCHNAME";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|120|100|250";
                    DataType = "C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl);
                }
                else if (OptionName == "brCompanyMas1558")
                {
                    gcUds.Columns.Clear();
                    gcUds.Title = "Search Window";
                    FieldHeader = "Scrip Code|Scrip Name";
                    FieldName = "COLDSCRIPCODE|COLDSCRIPNAME";
                    ColumnVisible = "Y|Y";
                    ColumnWidth = "100|250";
                    DataType = "C|C";
                    ColumnSummary = "N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl);
                }
                else
                {
                    gcUds.Columns.Clear();
                    gcUds.Title = "Search Window";
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Family|SubFamily|Dealer|TeamLeader|Introducer|RelationShip";
                    FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRANCHCODE|FAMILY|SUBFAMILY|DEALERCODE|TEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnWidth = "100|250|100|100|100|100|100|100|100|100";
                    DataType = "C|C|C|C|C|C|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gcUds.GridControl);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Crud Operations
        /// <summary>
        /// Starts a new batch: rejects a start later than the end, replaces the rows with a single
        /// blank row, rebinds the grid and opens editing on the first entry column. Setting flag to
        /// "Add" enables the key handler that validates and appends rows.
        /// </summary>
        private void AddClick()
        {
            flag = "Add";
            this.IgnoreFocus = true;
            // Pushes any open cell edit into its row before the rows are cleared.
            grVwCodeChange.CommitEditing();
            grConCodeChange.IsEnabled = true;
            try
            {
                // Compare returns a positive value only when start is later than end, so equal
                // times pass; on failure the existing rows are left untouched.
                if (DateTime.Compare(ttxtstime.DateTime, ttxtendtime.DateTime) > 0)
                {
                    AppControls.MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", ttxtendtime);
                    base.IsLoading = false;
                    return;
                }
                loBrowse22.Clear();
                this.crud.SetEnable(ButtonType.Cancel, true);
                // Strings start as "" so the Trim() calls in CreateRow and the cell handlers have
                // a non-null value to work on.
                loBrowse22.Add(new ModClientCodeChange()
                {
                    COLDCLIENTCODE = "",
                    COLDCLIENTNAME = "",
                    CNEWCLIENTCODE = "",
                    COLDBRANCHCODE = "",
                    CNEWBRANCHCODE = "",
                    COLDBRANCHNAME = "",
                    CSTATUS = "",
                    CREMARKS = "",
                    CNEWBRANCHNAME = "",
                    CNEWCLIENTNAME = "",
                    DCHANGEDONEDATE = DateTime.Now,
                    IsSent = false,
                    COLDSCRIPCODE = "",
                    COLDSCRIPNAME = "",
                    CNEWSCRIPCODE = "",
                });
                // The batch now holds exactly one row, so the counter is set rather than
                // incremented.
                lnTotalChanges = 1;
                txtTotalChanges.Content = lnTotalChanges.ToString();
                // Setting ItemsSource to null first forces a rebind even when loBrowse22 is the
                // instance already bound, since assigning the same value raises no change.
                grConCodeChange.ItemsSource = null;
                grConCodeChange.ItemsSource = loBrowse22;
                // Restores the old-client-code editor, which mClient_GetDetailsfromtblCompleted
                // removes when history rows are shown.
                grCololdClientCode.EditSettings = ctxtOldClientCode;
                // Editing rights here are set by column position, so they depend on the grid's
                // column order; the old client code editor opens first and the new branch column
                // gets the lookup editor.
                if (OptionName == "brClientMast1258")
                {
                    grConCodeChange.Columns[0].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[1].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[3].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[4].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[5].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                    // BeginInvoke queues ShowEditor to run after this method returns and the
                    // pending rebinding is processed, so the editor opens on the new row.
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                    grColnewBranchCode.EditSettings = leExchBranchType;
                }
                else if (OptionName == "brClientMast1964")
                {
                    // Branch-shift mode: both old and new branch cells use the branch lookup
                    // editor and entry starts at the old branch code.
                    grConCodeChange.Columns[0].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[1].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[2].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[3].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[4].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[5].AllowEditing = DefaultBoolean.False;
                    grColnewBranchCode.EditSettings = leExchBranchType;
                    grColnewBranchCode.AllowEditing = DefaultBoolean.True;
                    grCololdBranchCode.EditSettings = leExchBranchType;
                    grCololdBranchCode.AllowEditing = DefaultBoolean.True;
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDBRANCHCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDBRANCHCODE"); }));
                    grCololdBranchName.AllowEditing = DefaultBoolean.False;
                }
                else if (OptionName == "brCompanyMas1558")
                {
                    // Scrip mode: old and new scrip codes are editable; the scrip name stays
                    // read-only because the lookup fills it.
                    grColOldScripCode.AllowEditing = DefaultBoolean.True;
                    grColNewScripCode.AllowEditing = DefaultBoolean.True;
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDSCRIPCODE"); }));
                    grColOldScripName.AllowEditing = DefaultBoolean.False;
                }
                else
                {
                    // Client mode: old and new client codes are editable by position, the name
                    // column between them is not.
                    grConCodeChange.Columns[0].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.Columns[1].AllowEditing = DefaultBoolean.False;
                    grConCodeChange.Columns[2].AllowEditing = DefaultBoolean.True;
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
                this.crud.SetEnable(ButtonType.Save, true);
                this.crud.SetEnable(ButtonType.Export, true);
                // Sets the current column back to position 0 and queues one more ShowEditor;
                // queued calls run in the order they were added, after this method returns.
                grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                this.Dispatcher.BeginInvoke(new Action(() => { grConCodeChange.View.ShowEditor(); }));
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Scheduled-job button. InsertClientCode builds mScheduledList synchronously before its
        /// upload starts, so SetJobUrl uploads the list just built; this order of calls is what
        /// links the two. Each call starts its own upload.
        /// </summary>
        private bool CommandJob()
        {
            InsertClientCode();
            SetJobUrl(mScheduledList);
            return true;
        }
        /// <summary>
        /// Validates all rows and, after a Yes/No prompt, runs the change either as one uploaded
        /// batch (Yes, InsertClientCode) or as a chain of single-row updates (No,
        /// GetCodeChangeUpdate). Validation stops at the first bad row, so at most one message is
        /// shown.
        /// </summary>
        private void SaveClick()
        {
            try
            {
                grVwCodeChange.CommitEditing();
                // Clearing the filter before reading by index makes VisibleRowCount and
                // GetCellValue cover every row, not only rows matching a filter.
                grConCodeChange.FilterString = null;
                string loError = string.Empty;
                base.IsLoading = true;
                if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                {
                    // Branch modes: each row needs an old client code and a new branch code free
                    // of quote, underscore and percent; "B'01" or "B_01" is rejected.
                    for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                    {
                        lcOldClientCode = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE");
                        lcOldBranchCode = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHCODE");
                        lcOldBranchName = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHNAME");
                        lcNewBranchCode = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHCODE");
                        if (string.IsNullOrWhiteSpace(lcOldClientCode))
                        {
                            loError = loError + "Client code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                            break;
                        }
                        if (string.IsNullOrWhiteSpace(lcNewBranchCode))
                        {
                            loError = loError + "New Branch code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[5];
                            break;
                        }
                        if (lcNewBranchCode.Trim().Contains("'")
                            | lcNewBranchCode.Trim().Contains("_")
                            | lcNewBranchCode.Trim().Contains("%")
                            | lcNewBranchCode.Trim().Substring(0, 1) == " ")
                        {
                            loError = loError + "New Branch code cannot contain special character " + Environment.NewLine;
                            break;
                        }
                    }
                }
                else if (OptionName == "brCompanyMas1558")
                {
                    // Scrip mode: an old scrip code, an old scrip name and a new scrip code are
                    // all required.
                    for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                    {
                        string lnscripcode = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPCODE");
                        string lnschripname = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPNAME");
                        string lnnewscripcode = (string)grConCodeChange.GetCellValue(liIndex, "CNEWSCRIPCODE");
                        if (string.IsNullOrWhiteSpace(lnscripcode))
                        {
                            loError = loError + "Scrip code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                            break;
                        }
                        // The name is filled only by a successful master lookup, so an empty name
                        // means the typed code was not found and the row is refused.
                        if (string.IsNullOrWhiteSpace(lnschripname))
                        {
                            loError = loError + "Scrip Name does not exist in master" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                            break;
                        }
                        if (string.IsNullOrWhiteSpace(lnnewscripcode))
                        {
                            loError = loError + "New Scrip code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[2];
                            break;
                        }
                    }
                }
                else
                {
                    // Client mode: the new code must be present, free of quote, underscore and
                    // percent, and not a reserved SYS code.
                    for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                    {
                        string lcOldClientCode = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE");
                        string lcOldClientName = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME");
                        string lcNewClientCode = (string)grConCodeChange.GetCellValue(liIndex, "CNEWCLIENTCODE");
                        if (string.IsNullOrWhiteSpace(lcOldClientCode))
                        {
                            loError = loError + "Client code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                            break;
                        }
                        if (string.IsNullOrWhiteSpace(lcNewClientCode))
                        {
                            loError = loError + "New client code cannot be empty" + Environment.NewLine;
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns[2];
                            break;
                        }
                        if (lcNewClientCode.Trim().Contains("'")
                            || lcNewClientCode.Trim().Contains("_")
                            || lcNewClientCode.Trim().Contains("%")
                            || lcNewClientCode.Trim().Substring(0, 1) == " ")
                        {
                            loError = loError + "New client code cannot contain special character " + Environment.NewLine;
                            break;
                        }
                        // Reserved codes are SYS1 to SYS26, SYS46 and SYS47, compared exactly
                        // after trimming, so " SYS5 " is refused.
                        if (lcNewClientCode.Trim() == "SYS1" || lcNewClientCode.Trim() == "SYS2" || lcNewClientCode.Trim() == "SYS3"
                        || lcNewClientCode.Trim() == "SYS4" || lcNewClientCode.Trim() == "SYS5" || lcNewClientCode.Trim() == "SYS6"
                        || lcNewClientCode.Trim() == "SYS7" || lcNewClientCode.Trim() == "SYS8" || lcNewClientCode.Trim() == "SYS9"
                        || lcNewClientCode.Trim() == "SYS10" || lcNewClientCode.Trim() == "SYS11" || lcNewClientCode.Trim() == "SYS12"
                        || lcNewClientCode.Trim() == "SYS13" || lcNewClientCode.Trim() == "SYS14" || lcNewClientCode.Trim() == "SYS15"
                        || lcNewClientCode.Trim() == "SYS16" || lcNewClientCode.Trim() == "SYS17" || lcNewClientCode.Trim() == "SYS18"
                        || lcNewClientCode.Trim() == "SYS19" || lcNewClientCode.Trim() == "SYS20" || lcNewClientCode.Trim() == "SYS21"
                        || lcNewClientCode.Trim() == "SYS22" || lcNewClientCode.Trim() == "SYS23"
                            || lcNewClientCode.Trim() == "SYS24" || lcNewClientCode.Trim() == "SYS25"
                            || lcNewClientCode.Trim() == "SYS26"
                            || lcNewClientCode.Trim() == "SYS46" || lcNewClientCode.Trim() == "SYS47")
                        {
                            loError = loError + "System reserved code cannot be changed" + Environment.NewLine;
                            break;
                        }
                    }
                }
                // Any message ends the save here: it is shown against the grid's current column,
                // which the failing check pointed at, and only Cancel stays enabled.
                if (loError != string.Empty)
                {
                    AppControls.MessageHelper.Show(loError, "Code Change Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                    BtnEnableDissable(false, false, false, true);
                    base.IsLoading = false;
                    return;
                }
                else
                {
                    this.crud.SetEnable(ButtonType.Save, true);
                }
                // Yes runs the whole batch at once through an upload; No queues the rows and sends
                // them one by one.
                AppControls.ErrorWindow.Result loResult = AppControls.MessageHelper.Show("Would you like to Run Code change Immediately select YES Or like to save list on branch change request select NO", "Save Data", AppControls.MsgBoxBtnType.YesNo);
                if (loResult == AppControls.ErrorWindow.Result.Yes)
                {
                    InsertClientCode();
                }
                else if (loResult == AppControls.ErrorWindow.Result.No)
                {
                    // The No path exists only for these four options; any other client-mode
                    // OptionName shows the prompt but sends nothing.
                    if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964" || OptionName == "brCompanyMas1558" || OptionName == "brClientMast41")
                    {
                        // A new collection replaces the one bound to the grid, so the sequential
                        // update works on this snapshot of the rows, each with remark "Pending"
                        // and the editor dates.
                        loBrowse22 = new ObservableCollection<ModClientCodeChange>();
                        for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                        {
                            if (OptionName == "brClientMast1258")
                            {
                                loBrowse22.Add(new ModClientCodeChange()
                                {
                                    COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                                    COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                                    COLDBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHCODE"),
                                    COLDBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHNAME"),
                                    CNEWBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHCODE"),
                                    DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                                    DSTARTDATE = ttxtstime.DateTime,
                                    DENDDATE = ttxtendtime.DateTime,
                                    IsSent = false,
                                    CREMARKS = "Pending"
                                });
                            }
                            else if (OptionName == "brClientMast1964")
                            {
                                loBrowse22.Add(new ModClientCodeChange()
                                {
                                    COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                                    COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                                    COLDBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHCODE"),
                                    COLDBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHNAME"),
                                    CNEWBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHCODE"),
                                    CNEWBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHNAME"),
                                    DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                                    DSTARTDATE = ttxtstime.DateTime,
                                    DENDDATE = ttxtendtime.DateTime,
                                    IsSent = false,
                                    CREMARKS = "Pending"
                                });
                            }
                            else if (OptionName == "brClientMast41")
                            {
                                loBrowse22.Add(new ModClientCodeChange()
                                {
                                    COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                                    COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                                    CNEWCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWCLIENTCODE"),
                                    DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                                    DSTARTDATE = ttxtstime.DateTime,
                                    DENDDATE = ttxtendtime.DateTime,
                                    IsSent = false,
                                    CREMARKS = "Pending"
                                });
                            }
                            else
                            {
                                // Reached only for brCompanyMas1558, since the enclosing condition
                                // admits just the four listed modes.
                                loBrowse22.Add(new ModClientCodeChange()
                                {
                                    COLDSCRIPCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPCODE"),
                                    COLDSCRIPNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPNAME"),
                                    CNEWSCRIPCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWSCRIPCODE"),
                                    DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                                    DSTARTDATE = ttxtstime.DateTime,
                                    DENDDATE = ttxtendtime.DateTime,
                                    IsSent = false,
                                    CREMARKS = "Pending"
                                });
                            }
                        }
                        // Starts the chain: row 0 is marked In Process and sent with user state 0;
                        // mClient_GetCodeChangeUpdateCompleted reads that state as the row index
                        // and sends the next row.
                        loBrowse22[0].IsSent = true;
                        loBrowse22[0].CREMARKS = "In Process";
                        base.IsLoading = true;
                        // The completion handler detaches itself on entry and reattaches before
                        // each further send, so exactly one subscription exists per outstanding
                        // request.
                        mClient.GetCodeChangeUpdateCompleted += new EventHandler<GetCodeChangeUpdateCompletedEventArgs>(mClient_GetCodeChangeUpdateCompleted);
                        mClient.GetCodeChangeUpdateAsync(loBrowse22[0], OptionName, 0);


                    }
                }
                // Runs after any prompt result; on the No path the replies are still pending when
                // Save is switched off here.
                this.crud.SetEnable(ButtonType.Cancel, true);
                this.ttxtstime.IsEnabled = true;
                this.ttxtendtime.IsEnabled = true;
                this.crud.SetEnable(ButtonType.Save, false);
            }
            catch (Exception ex)
            {
                // Any exception during validation or row building is shown as a message.
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Packs the visible rows and a scheduler entry into one compressed file, uploads it, and
        /// on success asks the server to apply it through InsertCodeChangeAsync. The rows read here
        /// carry only codes, names and change date; status fields come from the server reply.
        /// </summary>
        public void InsertClientCode()
        {
            try
            {
                base.IsLoading = true;
                // A new client replaces mClient; the InsertCodeChange completion is attached to
                // this instance once the upload succeeds.
                mClient = ServiceFactory.CreateMasterClient();
                grVwCodeChange.CommitEditing();
                // Lowercases the service address, then swaps its service1.svc segment for the
                // AutoJob/CodeChange.aspx page with an empty srvSendVal parameter; lowercasing
                // first makes the match ignore the address's original casing, while the inserted
                // path keeps its own case.
                string url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/CodeChange.aspx?srvSendVal=");
                // A local service address is refused: the run stops and the CRUD transaction is
                // cancelled.
                if (url.Contains("localhost"))
                {
                    AppControls.MessageHelper.Show("You Can't Set Job");
                    base.IsLoading = false;
                    this.crud.CancelTransaction();
                    return;
                }
                // Branch, branch-shift and scrip modes all build rows for one
                // LD_AD_BRANCHCODECHANGE job.
                if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964" || OptionName == "brCompanyMas1558")
                {
                    objmodCc = new List<ModClientCodeChange>();
                    for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                    {
                        if (OptionName == "brClientMast1258")
                        {
                            objmodCc.Add(new ModClientCodeChange()
                            {
                                COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                                COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                                COLDBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHCODE"),
                                COLDBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHNAME"),
                                CNEWBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHCODE"),
                                DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                            });
                        }
                        else if (OptionName == "brClientMast1964")
                        {
                            objmodCc.Add(new ModClientCodeChange()
                            {
                                COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                                COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                                COLDBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHCODE"),
                                COLDBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDBRANCHNAME"),
                                CNEWBRANCHCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHCODE"),
                                CNEWBRANCHNAME = (string)grConCodeChange.GetCellValue(liIndex, "CNEWBRANCHNAME"),
                                DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),
                            });
                        }
                        else
                        {
                            objmodCc.Add(new ModClientCodeChange()
                            {
                                COLDSCRIPCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPCODE"),
                                COLDSCRIPNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDSCRIPNAME"),
                                CNEWSCRIPCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWSCRIPCODE"),
                                DCHANGEDONEDATE = Convert.ToDateTime(grConCodeChange.GetCellValue(liIndex, "DCHANGEDONEDATE")),

                            });
                        }
                    }
                    // One yearly job spanning the editor start and end. queryString joins
                    // OptionName, both dates in the current culture's default format and a fixed
                    // srvOption suffix with pipes.
                    mScheduledList = new List<ModelValtetoScheduler>();
                    mScheduledList.Add(new ModelValtetoScheduler()
                    {
                        JobName = "LD_AD_BRANCHCODECHANGE",
                        jobtype = "Yearly",
                        OptionName = "Branch Code Change",
                        jobFor = 9,
                        JobStartDate = ttxtstime.DateTime,
                        JobStartTime = ttxtstime.DateTime,
                        JobEndDate = ttxtendtime.DateTime,
                        JobEndTime = ttxtendtime.DateTime,
                        mcJobEndDateTime = ttxtendtime.DateTime,
                        queryString = OptionName + "|" + ttxtstime.DateTime + "|" + ttxtendtime.DateTime + "|&srvOption=codechange",
                        isFTPNeeded = false,
                        JobInterval = 1,
                        url = url,
                    });
                    // A ticked daily-job box turns the yearly job into a daily one; unticked or
                    // null keeps Yearly.
                    bool? _daylyjob = chkDailyJob.IsChecked;
                    if (_daylyjob == true)
                        mScheduledList[0].jobtype = "Daily";
                }
                else
                {
                    // Client mode: the LD_AD_CLIENTCODECHANGE job runs daily; only the start date,
                    // start time and overall end are set, not JobEndDate, JobEndTime or
                    // JobInterval.
                    objmodCc = new List<ModClientCodeChange>();
                    for (int liIndex = 0; liIndex <= grConCodeChange.VisibleRowCount - 1; liIndex++)
                    {
                        objmodCc.Add(new ModClientCodeChange()
                        {
                            COLDCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTCODE"),
                            CNEWCLIENTCODE = (string)grConCodeChange.GetCellValue(liIndex, "CNEWCLIENTCODE"),
                            COLDCLIENTNAME = (string)grConCodeChange.GetCellValue(liIndex, "COLDCLIENTNAME"),
                        });
                    }
                    mScheduledList = new List<ModelValtetoScheduler>();
                    mScheduledList.Add(new ModelValtetoScheduler()
                    {
                        JobName = "LD_AD_CLIENTCODECHANGE",
                        jobtype = "Daily",
                        OptionName = "Client Code Change",
                        jobFor = 9,
                        JobStartDate = ttxtstime.DateTime,
                        JobStartTime = ttxtstime.DateTime,
                        mcJobEndDateTime = ttxtendtime.DateTime,
                        queryString = OptionName + "|" + ttxtstime.DateTime + "|" + ttxtendtime.DateTime + "|&srvOption=codechange",
                        isFTPNeeded = false,
                        url = url,
                    });
                }
                // File name = random number from 1 to 999999, UTC time of day with colons and dot
                // removed, a GUID and .txt. With 4821 and 09:15:30.1234567 the prefix is
                // 48210915301234567, then the GUID.
                Random rnd = new Random();
                _filename = string.Format("{0}{1}", rnd.Next(1, 1000000),
                        Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + Guid.NewGuid() + ".txt";
                // Two containers in fixed order: index 0 holds the compressed rows, index 1 the
                // compressed scheduler list; the outer list is compressed again as the file body.
                List<ListContainer> _listTempProject = new List<ListContainer>();
                _listTempProject.Add(new ListContainer()
                {
                    ListItem = DeCompressor.ExecuteCompressInByte<List<ModClientCodeChange>>(objmodCc),
                });
                _listTempProject.Add(new ListContainer()
                {
                    ListItem = DeCompressor.ExecuteCompressInByte<List<ModelValtetoScheduler>>(mScheduledList),
                });
                byte[] file = DeCompressor.ExecuteCompressInByte<List<ListContainer>>(_listTempProject);
                // Upload results arrive in oUploader_UploadError or
                // oUploader1_FileUploadCompleted; nothing is sent to InsertCodeChange until the
                // upload succeeds.
                oUploader = new Uploader(_filename, file);
                oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader1_FileUploadCompleted);
                oUploader.StartUpload();
            }
            catch (Exception exx)
            {
                // The full exception text, including its stack, is shown to the user.
                MessageHelper.Show(exx.ToString());
            }
        }
        /// <summary>
        /// Continues InsertClientCode once the file is stored. Only a successful upload goes on;
        /// the handler removes itself from oUploader, and the server receives just the file name
        /// and mode, the rows travelling inside the file.
        /// </summary>
        void oUploader1_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.FinishedSuccessfully)
            {
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader1_FileUploadCompleted);
                mClient.InsertCodeChangeCompleted += new EventHandler<InsertCodeChangeCompletedEventArgs>(mClient_InsertCodeChangeCompleted);
                mClient.InsertCodeChangeAsync(_filename, OptionName);
            }
        }
        /// <summary>
        /// Opens the account search dialog for client and branch modes; for scrips it only sets the
        /// title.
        /// </summary>
        private void SearchClick()
        {
            if (OptionName == "brCompanyMas1558")
            {
                gcUds.Title = "Scrip Search";
            }
            else
            {
                gcUds.Title = "Account Search";
                gcUds.ShowDialog();
            }
        }

        /// <summary>
        /// Drops the current batch: clears the grid, rows and counters, restores the buttons to New
        /// and Refresh, and resets the date editors to the values captured at construction. In
        /// branch mode the Other button comes back and the daily-job box is unticked.
        /// </summary>
        private void CancelClick()
        {
            base.IsLoading = false;
            grConCodeChange.ItemsSource = null;
            lnTotalChanges = 0;
            lnChangesOver = 0;
            BtnEnableDissable(true, false, true, false);
            this.crud.SetEnable(ButtonType.Export, true);
            loBrowse22.Clear();
            if (OptionName == "brClientMast1258")
            {
                this.crud.SetEnable(ButtonType.Other, true);
                if (chkDailyJob.IsChecked == true)
                    chkDailyJob.IsChecked = false;
            }
            txtTotalChanges.Content = lnTotalChanges.ToString();
            txtChangesOver.Content = lnChangesOver.ToString();
            txtPercentageComplete.Content = "0 %";
            ttxtstime.EditValue = dtstdate;
            ttxtendtime.EditValue = dtenddate;
        }

        /// <summary>
        /// Sets the four CRUD buttons in the order New, Save, Refresh, Cancel; (true, false, true,
        /// false) leaves New and Refresh on and Save and Cancel off.
        /// </summary>
        public void BtnEnableDissable(bool add, bool save, bool refresh, bool cancel)
        {
            this.crud.SetEnable(ButtonType.New, add);
            this.crud.SetEnable(ButtonType.Save, save);
            this.crud.SetEnable(ButtonType.Refresh, refresh);
            this.crud.SetEnable(ButtonType.Cancel, cancel);
        }

        #endregion
        #region UIEvents
        /// <summary>
        /// Loads already recorded changes between the two editor dates through
        /// GetDetailsfromtblAsync; the completion shows them read-only.
        /// </summary>
        private void RefreshClick()
        {
            flag = "Refresh";
            base.IsLoading = true;
            if (grConCodeChange.ItemsSource != null)
                grConCodeChange.ItemsSource = null;
            try
            {
                // DateTime.ToString() uses the current culture, and ParseExact accepts only
                // dd/MM/yyyy HH:mm:ss, so these lines succeed only when the culture's default
                // format matches; otherwise the FormatException is logged and loading stops.
                DateTime pCLdate = DateTime.ParseExact(ttxtstime.DateTime.ToString(), "dd/MM/yyyy HH:mm:ss",
                                new System.Globalization.CultureInfo("en-GB"));
                DateTime _Todate = DateTime.ParseExact(ttxtendtime.DateTime.ToString(), "dd/MM/yyyy HH:mm:ss",
                                new System.Globalization.CultureInfo("en-GB"));
                grConCodeChange.ItemsSource = null;
                // Start later than end cancels the refresh with a message on the end editor.
                if (DateTime.Compare(ttxtstime.DateTime, ttxtendtime.DateTime) > 0)
                {
                    AppControls.MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", ttxtendtime);
                    base.IsLoading = false;
                    return;
                }
                // Attached per refresh and removed by the completion, keeping one subscription per
                // request.
                mClient.GetDetailsfromtblCompleted += new EventHandler<GetDetailsfromtblCompletedEventArgs>(mClient_GetDetailsfromtblCompleted);
                mClient.GetDetailsfromtblAsync(pCLdate, _Todate, OptionName);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
        }
        #endregion

        /// <summary>
        /// Validates the focused row and appends a blank row after it. The reads cast IsSent to
        /// bool and call Trim() on code cells, so those cells must be non-null; otherwise the
        /// exception is logged and no row is added.
        /// </summary>
        private void CreateRow()
        {
            bool Isent;
            string Remark;

            try
            {
                if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                {
                    // Commits the open edit so the focused row's values reflect what was just
                    // typed.
                    grVwCodeChange.CommitEditing();
                    lcoldclientcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                    lcoldclientname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME");
                    lcnewbranchcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE");
                    lcoldbranchcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHCODE");
                    lcoldbranchname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME");
                    lcIssent = (bool)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "IsSent");
                    lcRemark = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CREMARKS");

                    if (lcoldclientcode.Trim() == "")
                    {
                        AppControls.MessageHelper.Show("Client  Code cannot be empty", "Client Code Problem", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                        return;
                    }
                    if (lcnewbranchcode.Trim() == "")
                    {
                        AppControls.MessageHelper.Show("New Branch Code cannot be empty", "Branch Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                        return;
                    }
                    // Branch-shift rows also carry CNEWBRANCHNAME, which the new-branch lookup
                    // fills.
                    if (OptionName == "brClientMast1964")
                    {
                        loBrowse22.Add(new ModClientCodeChange()
                        {
                            COLDCLIENTCODE = "",
                            COLDCLIENTNAME = "",
                            CNEWBRANCHCODE = "",
                            COLDBRANCHCODE = "",
                            COLDBRANCHNAME = "",
                            CREMARKS = "",
                            CNEWBRANCHNAME = "",
                            DCHANGEDONEDATE = DateTime.Now,
                            IsSent = false,
                        });
                    }
                    else
                    {
                        loBrowse22.Add(new ModClientCodeChange()
                        {
                            COLDCLIENTCODE = "",
                            COLDCLIENTNAME = "",
                            CNEWBRANCHCODE = "",
                            COLDBRANCHCODE = "",
                            COLDBRANCHNAME = "",
                            CREMARKS = "",
                            DCHANGEDONEDATE = DateTime.Now,
                            IsSent = false,
                        });
                    }
                    // Rebinds to loBrowse22. After an import the grid was bound to the import
                    // list, whose items loBrowse22 also holds, so the same rows reappear plus the
                    // new blank one.
                    grConCodeChange.ItemsSource = loBrowse22;
                    this.grConCodeChange.View.CommitEditing();
                    this.grVwCodeChange.MoveLastRow();
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                    // For branch shift the current column is moved again, so entry starts at the
                    // old branch code rather than the client code.
                    if (OptionName == "brClientMast1964")
                    {
                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDBRANCHCODE"];
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDBRANCHCODE"); }));
                    }
                }
                else if (OptionName == "brCompanyMas1558")
                {
                    // Scrip mode: old and new scrip codes must be present before a new blank scrip
                    // row is added.
                    string lnscripcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPCODE");
                    string lnschripname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPNAME");
                    string lnnewscripcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWSCRIPCODE");
                    Isent = (bool)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "IsSent");
                    Remark = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CREMARKS");
                    if (lnscripcode.Trim() == "")
                    {
                        MessageHelper.Show("Scrip Code Cannot be Empty", "Scrip Code Problem");
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDSCRIPCODE"); }));
                        return;
                    }
                    if (lnnewscripcode.Trim() == "")
                    {
                        
                        MessageHelper.Show("New Scrip Code Cannot be Empty", "Scrip Code Problem");
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWSCRIPCODE"); }));
                        return;
                    }
                    loBrowse22.Add(new ModClientCodeChange()
                    {
                        COLDSCRIPCODE = "",
                        COLDSCRIPNAME = "",
                        CNEWSCRIPCODE = "",
                        CREMARKS = "",
                        DCHANGEDONEDATE = DateTime.Now,
                        IsSent = false,
                    });
                    grConCodeChange.ItemsSource = loBrowse22;
                    this.grConCodeChange.View.CommitEditing();
                    this.grVwCodeChange.MoveLastRow();
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDSCRIPCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDSCRIPCODE"); }));
                }
                else
                {
                    // Client mode: old and new client codes must be present before a new blank row
                    // is added.
                    string lcclientcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                    string lcclientname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME");
                    string lcchangeclientcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWCLIENTCODE");
                    Isent = (bool)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "IsSent");
                    Remark = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CREMARKS");
                    if (lcclientcode.Trim() == "")
                    {
                        MessageHelper.Show("Client Code Cannot be Empty", "Client Code Problem");
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                        return;
                    }
                    if (lcchangeclientcode.Trim() == "")
                    {
                        MessageHelper.Show("New Client Code Cannot be Empty", "Client Code Problem");
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWCLIENTCODE"); }));
                        return;
                    }
                    loBrowse22.Add(new ModClientCodeChange()
                    {
                        COLDCLIENTCODE = "",
                        COLDCLIENTNAME = "",
                        CNEWCLIENTCODE = "",
                        CNEWCLIENTNAME = "",
                        CREMARKS = "",
                        DCHANGEDONEDATE = DateTime.Now,
                        IsSent = false,
                    });
                    grConCodeChange.ItemsSource = loBrowse22;
                    this.grConCodeChange.View.CommitEditing();
                    this.grVwCodeChange.MoveLastRow();
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                }
                // Reached only after a row was appended; every validation failure returns earlier.
                lnTotalChanges = lnTotalChanges + 1;
                txtTotalChanges.Content = lnTotalChanges.ToString();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Set Job
        /// <summary>
        /// Uploads the scheduler list alone as its own file; once stored,
        /// oUploader_FileUploadCompleted registers it through InsertJobDetailsAsync. The list is
        /// serialized and compressed directly, without the ListContainer wrapping InsertClientCode
        /// uses, and the name has no GUID. The result is true whenever no exception escapes, since
        /// lbResult never changes.
        /// </summary>
        public bool SetJobUrl(List<ModelValtetoScheduler> mScheduledList)
        {

            base.IsLoading = true;
            bool lbResult = true;
            Random rnd = new Random();
            string tcFileName = string.Format("{0}{1}", rnd.Next(1, 1000000),
                        Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

            mResult = ServerSerialization.Client.Serialize(mScheduledList);
            byte[] loarray = DeCompressor.GetCompressedByteArray(mResult);
            oUploader = new Uploader(tcFileName, loarray);
            oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
            oUploader.StartUpload();
            return lbResult;
        }
        #endregion

        /// <summary>
        /// Imports two-column pipe-delimited lines for branch, scrip and brClientMast41 modes;
        /// other modes do nothing. Each field is trimmed and uppercased, and the list is sent to
        /// GetDetailsfromImpAsync, whose reply fills names and becomes the grid contents.
        /// </summary>
        private void BtnBasic_ImportClick()
        {
            try
            {
                if (OptionName == "brClientMast1258" || OptionName == "brCompanyMas1558" || OptionName == "brClientMast41")
                {
                    lstbranch = new List<ModClientCodeChange>();
                    grConCodeChange.ItemsSource = null;
                    // Fresh rows collection; the grid stays unbound until the server reply
                    // arrives.
                    loBrowse22 = new ObservableCollection<ModClientCodeChange>();
                    AppControls.ErrorWindow.Result result = AppControls.MessageHelper.Show("Would you like to Import File ?", "File Import", AppControls.MsgBoxBtnType.OkCancel);
                    if (result == AppControls.ErrorWindow.Result.Ok)
                    {
                        Microsoft.Win32.OpenFileDialog openFileDialog = new Microsoft.Win32.OpenFileDialog { Filter = "(*.*)|*.*", Multiselect = false };
                        // Removes the editor settings of grid column 5 before the imported rows
                        // arrive.
                        grConCodeChange.Columns[5].EditSettings = null;
                        if (openFileDialog.ShowDialog() == true)
                        {
                            streamReader = new StreamReader(openFileDialog.OpenFile());
                            // Splitting on each newline character with RemoveEmptyEntries leaves
                            // one entry per non-blank line, so CRLF files give no empty rows.
                            mRowData = streamReader.ReadToEnd().Split(Environment.NewLine.ToArray(), StringSplitOptions.RemoveEmptyEntries).ToArray();
                            grConCodeChange.ShowLoadingPanel = false;
                            // The file is fully read into mRowData, so the reader can close before
                            // parsing starts.
                            streamReader.Close();
                            for (int i = 0; i < mRowData.Count(); i++)
                            {
                                // A line must have exactly two fields. "c001 | b02" gives old
                                // "C001" and new "B02" after trim and uppercase; "A|B|C" or a line
                                // without a pipe stops the whole import with a message and nothing
                                // is sent.
                                if (mRowData[i].Split('|').Count() == 2)
                                {
                                    string[] _row = mRowData[i].Split('|').ToArray();
                                    if (OptionName == "brClientMast1258")
                                    {
                                        lstbranch.Add(new ModClientCodeChange()
                                        {
                                            COLDCLIENTCODE = _row[0] == "" ? "" : Convert.ToString(_row[0].Trim()).ToUpperInvariant(),
                                            CNEWBRANCHCODE = _row[1] == "" ? "" : Convert.ToString(_row[1].Trim()).ToUpperInvariant(),
                                        });

                                    }
                                    else if (OptionName == "brCompanyMas1558")
                                    {
                                        lstbranch.Add(new ModClientCodeChange()
                                        {
                                            COLDSCRIPCODE = _row[0] == "" ? "" : Convert.ToString(_row[0].Trim()).ToUpperInvariant(),
                                            CNEWSCRIPCODE = _row[1] == "" ? "" : Convert.ToString(_row[1].Trim()).ToUpperInvariant(),

                                        });
                                    }
                                    else
                                    {
                                        lstbranch.Add(new ModClientCodeChange()
                                        {
                                            COLDCLIENTCODE = _row[0] == "" ? "" : Convert.ToString(_row[0].Trim()).ToUpperInvariant(),
                                            CNEWCLIENTCODE = _row[1] == "" ? "" : Convert.ToString(_row[1].Trim()).ToUpperInvariant()
                                        });
                                    }
                                }
                                else
                                {
                                    AppControls.MessageHelper.Show("File Format is not Correct", "Error in File Selection");
                                    return;
                                }
                            }

                            // Only after every line has parsed is the list sent to the server to
                            // be completed.
                            base.IsLoading = true;
                            mClient.GetDetailsfromImpCompleted += new EventHandler<FenraTo.MasterProxy.GetDetailsfromImpCompletedEventArgs>(mClient_GetDetailsfromImpCompleted);
                            mClient.GetDetailsfromImpAsync(OptionName, lstbranch);
                            grConCodeChange.ShowLoadingPanel = false;

                        }
                        else
                        {
                            AppControls.MessageHelper.Show("No Download File Selected by You", "Download File Selection");
                            return;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #region CreateTab
        /// <summary>
        /// Runs after the last branch-code row finishes when addRole is "true". Removes each tab
        /// after the first whose string form is not "Branch Code Change"; the first tab is never
        /// examined. Then adds a new audit tab.
        /// </summary>
        void CreateTab()
        {
            if (TabControl != null)
            {
                if (TabControl.Items.Count > 1)
                {
                    int count = TabControl.Items.Count;
                    // Walks from the end down to index 1 so RemoveAt never shifts an item that has
                    // not been visited yet.
                    for (int i = count - 1; i > 0; i--)
                    {
                        DXTabItem Tabs = TabControl.Items[i] as DXTabItem;
                        if (Convert.ToString(Tabs) != "Branch Code Change")
                            TabControl.Items.RemoveAt(i);
                    }
                }
            }
            isBranchCodeChange = true;
            auditbranchmismatch = new MISReports.Audit.AuditBranchMismatch(isBranchCodeChange);
            base.AddTabItem(auditbranchmismatch, "Audit Branch Mismatch");
        }
        #endregion
        #region Completed
        /// <summary>
        /// Shows the server-completed import rows and enables Save and Cancel. Each item is also
        /// added to loBrowse22 and stamped with the current time; both lists hold the same objects,
        /// so the grid shows the stamp too. With zero rows the grid stays unbound.
        /// </summary>
        void mClient_GetDetailsfromImpCompleted(object sender, FenraTo.MasterProxy.GetDetailsfromImpCompletedEventArgs e)
        {

            base.IsLoading = false;
            mClient.GetDetailsfromImpCompleted -= new EventHandler<FenraTo.MasterProxy.GetDetailsfromImpCompletedEventArgs>(mClient_GetDetailsfromImpCompleted);
            _lstcodedet = new List<ModClientCodeChange>();
            loBrowse22.Clear();
            // ErrorHandle runs first; when it returns false the && skips Execute, so nothing is
            // deserialized from a failed call.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModClientCodeChange>>(e.Result, out _lstcodedet))
            {
                if (_lstcodedet.Count > 0)
                {
                    grConCodeChange.ItemsSource = null;
                    grConCodeChange.ItemsSource = _lstcodedet;
                    this.crud.SetEnable(ButtonType.Save, true);
                    this.crud.SetEnable(ButtonType.Cancel, true);
                    for (int i = 0; i < _lstcodedet.Count; i++)
                    {
                        loBrowse22.Add(_lstcodedet[i]);
                        loBrowse22[i].DCHANGEDONEDATE = System.DateTime.Now;
                    }
                }
            }
        }
        /// <summary>
        /// One step of the sequential save. UserState is the row index sent with the request. If
        /// another row follows, it is marked In Process and sent at once, before this row's result
        /// is written; the reply text then becomes this row's remark and the done counter grows.
        /// </summary>
        public void mClient_GetCodeChangeUpdateCompleted(object sender, GetCodeChangeUpdateCompletedEventArgs e)
        {
            mClient.GetCodeChangeUpdateCompleted -= new EventHandler<GetCodeChangeUpdateCompletedEventArgs>(mClient_GetCodeChangeUpdateCompleted);
            base.IsLoading = false;
            try
            {
                // A service error ends the chain here: rows after this one keep "Pending" and
                // nothing more is sent.
                if (DeCompressor.ErrorHandle(e.Error))
                {

                    int value = Convert.ToInt16(e.UserState);
                    // With three rows the replies carry 0, 1 and 2; only replies 0 and 1 start
                    // another send.
                    if (loBrowse22.Count > value + 1)
                    {
                        int liIndex = value + 1;
                        loBrowse22[liIndex].IsSent = true;
                        loBrowse22[liIndex].CREMARKS = "In Process";
                        base.IsLoading = true;
                        mClient.GetCodeChangeUpdateCompleted += new EventHandler<GetCodeChangeUpdateCompletedEventArgs>(mClient_GetCodeChangeUpdateCompleted);
                        mClient.GetCodeChangeUpdateAsync(loBrowse22[liIndex], OptionName, liIndex);
                    }
                    else
                    {
                        // After the last row, branch mode with addRole "true" replaces extra tabs
                        // and adds the audit tab.
                        if (OptionName == "brClientMast1258")
                        {
                            if (addRole == "true")
                            {
                                CreateTab();
                            }
                        }

                    }
                    loBrowse22[value].IsSent = true;
                    // The trimmed server text replaces the In Process remark on the row the reply
                    // belongs to.
                    loBrowse22[value].CREMARKS = e.Result.Trim().ToString();
                    // Null then the collection again makes the grid refresh, since the bound
                    // instance is unchanged.
                    grConCodeChange.ItemsSource = null;
                    grConCodeChange.ItemsSource = loBrowse22;
                    lnChangesOver = lnChangesOver + 1;
                    txtChangesOver.Content = lnChangesOver.ToString();
                    // At the last reply, index 2 of three rows, 2 + 1 equals the count and the
                    // progress label reads 100 %.
                    if ((value + 1) < loBrowse22.Count())
                    {
                        ModClientCodeChange lnew = loBrowse22[value + 1];
                    }
                    else
                    {
                        if ((value + 1) == loBrowse22.Count())
                        {
                            lcPercentCompleted = "100 %";
                            txtPercentageComplete.Content = lcPercentCompleted;

                        }
                    }
                    // Buttons are restored after every successful reply, including the
                    // intermediate ones.
                    this.crud.SetEnable(ButtonType.Other, true);
                    this.crud.SetEnable(ButtonType.Export, true);
                    BtnEnableDissable(true, false, true, true);

                }
            }
            catch (Exception ex)
            {
                // On an exception loading stops, the error is logged and Cancel is enabled.
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.crud.SetEnable(ButtonType.Cancel, true);
            }
        }

        /// <summary>
        /// Applies the batch result. In branch-shift, scrip and brClientMast41 modes the reply
        /// remarks are copied into objmodCc by position, so the reply must list rows in send order
        /// and be no longer than objmodCc. In branch mode the reply list itself is shown.
        /// </summary>
        public void mClient_InsertCodeChangeCompleted(object sender, InsertCodeChangeCompletedEventArgs e)
        {
            mClient.InsertCodeChangeCompleted -= new EventHandler<InsertCodeChangeCompletedEventArgs>(mClient_InsertCodeChangeCompleted);
            grConCodeChange.ItemsSource = null;

            List<ModClientCodeChange> _Templist = new List<ModClientCodeChange>();
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModClientCodeChange>>(e.Result, out _Templist))
                {
                    if (OptionName == "brClientMast1964" || OptionName == "brCompanyMas1558" || OptionName == "brClientMast41")
                    {
                        if (_Templist.Count > 0)
                        {
                            for (int i = 0; i < _Templist.Count; i++)
                            {
                                objmodCc[i].IsSent = true;
                                objmodCc[i].CREMARKS = _Templist[i].CREMARKS;
                            }
                            grConCodeChange.ItemsSource = null;
                            grConCodeChange.ItemsSource = objmodCc;
                        }
                    }
                    else if (OptionName == "brClientMast1258")
                    {
                        // Branch mode marks every returned row as sent and binds the reply
                        // directly.
                        for (int i = 0; i < _Templist.Count; i++)
                        {
                            _Templist[i].IsSent = true;
                        }
                        grConCodeChange.ItemsSource = null;
                        grConCodeChange.ItemsSource = _Templist;
                    }

                    // After a successful reply New, Import, Other and Export are re-enabled so
                    // another batch can start.
                    this.crud.SetEnable(ButtonType.Other, true);
                    this.crud.SetEnable(ButtonType.Export, true);
                    this.crud.SetEnable(ButtonType.New, true);
                    this.crud.SetEnable(ButtonType.Import, true);
                }

            }

            catch (Exception ex)
            {
                base.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Job registration finished: on success a message confirms it and only Cancel stays
        /// enabled.
        /// </summary>
        private void _proxyItrade_InsertJobDetailsCompleted(object sender, InsertJobDetailsCompletedEventArgs e)
        {
            _proxyItrade.InsertJobDetailsCompleted -= new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
            base.IsLoading = false;
            List<ModelValtetoScheduler> _list = new List<ModelValtetoScheduler>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModelValtetoScheduler>>(e.Result, out _list))
            {

                AppControls.MessageHelper.Show("Job Scheduled Process Completed", "Completed");
                base.IsLoading = false;
                BtnEnableDissable(false, false, false, true);

            }
        }
        /// <summary>
        /// Shows history rows read-only. Editing is switched off on code and name columns, the
        /// old-client and scrip editors are removed (AddClick restores the old-client one), and
        /// only Cancel stays enabled. An empty reply just re-enables Refresh.
        /// </summary>
        void mClient_GetDetailsfromtblCompleted(object sender, GetDetailsfromtblCompletedEventArgs e)
        {
            mClient.GetDetailsfromtblCompleted -= new EventHandler<GetDetailsfromtblCompletedEventArgs>(mClient_GetDetailsfromtblCompleted);
            base.IsLoading = false;
            try
            {
                List<ModClientCodeChange> _list = new List<ModClientCodeChange>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModClientCodeChange>>(e.Result, out _list))
                {
                    if (_list.Count > 0)
                    {
                        grConCodeChange.ItemsSource = null;
                        for (int i = 0; i < _list.Count; i++)
                        {
                            // Remarks "OK" and "99~Success" both become "success"; any other text
                            // stays as received.
                            _list[i].CREMARKS = _list[i].CREMARKS == "OK" ? "success" : _list[i].CREMARKS == "99~Success" ? "success" : _list[i].CREMARKS;
                        }
                        grConCodeChange.ItemsSource = _list;
                        grCololdClientCode.AllowEditing = grCololdClientName.AllowEditing = grCololdBranchName.AllowEditing = grCololdBranchCode.AllowEditing = grColnewBranchCode.AllowEditing = DefaultBoolean.False;
                        grCololdClientCode.EditSettings = null;
                        grColNewScripCode.AllowEditing = grColOldScripName.AllowEditing = grColOldScripCode.AllowEditing = DefaultBoolean.False;
                        grColOldScripCode.EditSettings = grColNewScripCode.EditSettings = null;
                        // Detaching the row-menu handlers keeps the listed history rows from being
                        // added to or deleted through the context menu.
                        addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                        BtnEnableDissable(false, false, false, true);
                        // When the toolbar is in the Refreshed state it is returned to Idle and
                        // its transaction cancelled, leaving Export on and Save off.
                        if (crud.CurrFormState == FormStates.Refreshed)
                        {
                            crud.CurrFormState = FormStates.Idle;
                            crud.CancelTransaction();
                            this.crud.SetEnable(ButtonType.Save, false);
                            this.crud.SetEnable(ButtonType.Export, true);
                        }

                    }
                    else
                        this.crud.SetEnable(ButtonType.Refresh, true);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.crud.SetEnable(ButtonType.Refresh, true);
            }
        }
        /// <summary>
        /// Applies allowed buttons to the toolbar and keeps element 0 of RoleButton in addRole; the
        /// array must hold at least one element.
        /// </summary>
        void mClient_RoleCheckCompleted(object sender, FenraTo.MasterProxy.RoleCheckCompletedEventArgs e)
        {
            mClient.RoleCheckCompleted -= new EventHandler<FenraTo.MasterProxy.RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);
            Helper.RoleButton(crud, e.RoleButton);
            addRole = e.RoleButton[0];
        }

        /// <summary>
        /// Account search reply. Columns are rebuilt before binding, and an empty list shows No
        /// Data Found and unbinds the window.
        /// </summary>
        void mClient_SearchAccountTableCompleted(object sender, SearchAccountTableCompletedEventArgs e)
        {
            mClient.SearchAccountTableCompleted -= new EventHandler<SearchAccountTableCompletedEventArgs>(mClient_SearchAccountTableCompleted);
            this.gcUds.GridControl.ShowLoadingPanel = false;
            List<ListContainer> _listTemp = new List<ListContainer>();
            List<GetSetupAccountsSearch> ors = new List<GetSetupAccountsSearch>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _listTemp))
            {
                // The first container in the reply holds the account list.
                ors = DeCompressor.Execute<List<GetSetupAccountsSearch>>(_listTemp[0].ListItem);
                gcUds.Columns.Clear();
                gcUds.Title = "Account Search";
                GridColumnGenerator("Search");
                if (ors.Count == 0)
                {
                    AppControls.MessageHelper.Show("No Data Found", "Data");
                    gcUds.ItemsSource = null;
                }
                else
                {
                    gcUds.ItemsSource = ors;
                }

            }
        }
        /// <summary>
        /// Scrip search reply: items are ModClientCodeChange, whose COLDSCRIPCODE and COLDSCRIPNAME
        /// match the field names GridColumnGenerator uses in scrip mode.
        /// </summary>
        void mClient_getScripCodeCompleted(object sender, getScripCodeCompletedEventArgs e)
        {
            mClient.getScripCodeCompleted -= new EventHandler<getScripCodeCompletedEventArgs>(mClient_getScripCodeCompleted);
            this.gcUds.GridControl.ShowLoadingPanel = false;
            List< ModClientCodeChange> orsEx_Code = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModClientCodeChange>>(e.Result, out orsEx_Code))
            {
                
                gcUds.Columns.Clear();
                gcUds.Title = "Scrip Search";
                GridColumnGenerator("Search");
                if (orsEx_Code.Count == 0)
                {
                    AppControls.MessageHelper.Show("No Data Found", "Data");
                    gcUds.ItemsSource = null;
                }
                else
                    gcUds.ItemsSource = orsEx_Code;
            }
        }
        /// <summary>
        /// Active-branch check for the new branch in branch mode. "Y" moves entry to the change
        /// date; any other non-null answer shows a message, overwrites the cell with a single space
        /// and reopens it. A single space counts as whitespace, so the new-branch lookup in
        /// grVwCodeChange_CellValueChanged skips it. A null reply does nothing.
        /// </summary>
        void mClient_CheckActiveBranchCompleted(object sender, CheckActiveBranchCompletedEventArgs e)
        {
            mClient.CheckActiveBranchCompleted -= new EventHandler<CheckActiveBranchCompletedEventArgs>(mClient_CheckActiveBranchCompleted);
            base.IsLoading = false;
            string lcnewbranchname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE");
            if (e.Result != null)
            {
                if (e.Result == "Y")
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["DCHANGEDONEDATE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("DCHANGEDONEDATE"); }));
                }
                else
                {
                    AppControls.MessageHelper.Show("Branch Code has not been Marked as Active");
                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE", " ");
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                }

            }

        }

        /// <summary>
        /// Branch list for the lookup editor used by the branch code columns, with a fixed popup
        /// size.
        /// </summary>
        void mClient_FillBranchLookupCompleted(object sender, FillBranchLookupCompletedEventArgs e)
        {
            mClient.FillBranchLookupCompleted -= new EventHandler<FillBranchLookupCompletedEventArgs>(mClient_FillBranchLookupCompleted);
            List<GetBranchMaster> _list = new List<GetBranchMaster>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<GetBranchMaster>>(e.Result, out _list))
            {
                leExchBranchType.ItemsSource = _list;
                leExchBranchType.PopupWidth = 650;
                leExchBranchType.PopupHeight = 1000;
            }
        }
        #endregion
        #region GridEvents
        /// <summary>
        /// Writes the search choice into the focused row, only when the window reports completed
        /// work. The selection is cast to GetSetupAccountsSearch: branch mode fills code, name,
        /// branch code and branch name; branch shift fills code and name only.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                obj1 = gcUds.GridControl.SelectedItem as GetSetupAccountsSearch;
                if (obj1 != null)
                {
                    if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                    {
                        if (OptionName == "brClientMast1964")
                        {
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTCODE", obj1.OOWNCODE);
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTNAME", obj1.FIBSACCT);
                        }
                        else
                        {
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTCODE", obj1.OOWNCODE);
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTNAME", obj1.FIBSACCT);
                            grConCodeChange.SetFocusedRowCellValue("COLDBRANCHCODE", obj1.BRANCHCODE);
                            grConCodeChange.SetFocusedRowCellValue("COLDBRANCHNAME", obj1.BRANCHNAME);
                        }
                    }
                    else
                    {
                        // Client mode: the current column decides which side of the change the
                        // picked account fills, new code or old code and name.
                        if (grConCodeChange.CurrentColumn == grConCodeChange.Columns["CNEWCLIENTCODE"])
                        {
                            grConCodeChange.SetFocusedRowCellValue("CNEWCLIENTCODE", obj1.OOWNCODE);
                            this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("DCHANGEDONEDATE"); }));
                        }
                        else
                        {
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTCODE", obj1.OOWNCODE);
                            grConCodeChange.SetFocusedRowCellValue("COLDCLIENTNAME", obj1.FIBSACCT);
                            this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWCLIENTCODE"); }));
                        }

                    }
                }
                else if (OptionName == "brCompanyMas1558")
                {
                    // When the account cast fails in scrip mode, the selection is read as a scrip;
                    // the current column again chooses old or new code.
                    objScripmerg = gcUds.GridControl.SelectedItem as ModClientCodeChange;
                    if (objScripmerg != null)
                    {
                        if (grConCodeChange.CurrentColumn == grConCodeChange.Columns["CNEWSCRIPCODE"])
                        {
                            grConCodeChange.SetFocusedRowCellValue("CNEWSCRIPCODE", objScripmerg.COLDSCRIPCODE);
                            this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("DCHANGEDONEDATE"); }));
                        }
                        else
                        {

                            grConCodeChange.SetFocusedRowCellValue("COLDSCRIPCODE", objScripmerg.COLDSCRIPCODE);
                            grConCodeChange.SetFocusedRowCellValue("COLDSCRIPNAME", objScripmerg.COLDSCRIPNAME);
                            grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWSCRIPCODE"];
                            this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWSCRIPCODE"); }));
                        }
                    }
                    else
                        grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                }

                // The window is hidden after any completed search, whether or not a value was
                // written.
                gcUds.Hide();
            }
        }
        /// <summary>
        /// Starts a server search for the clicked filter button; "Refresh" and "Confirm" only move
        /// the grid's current column. Each search uses a new client.
        /// </summary>
        void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            this.gcUds.GridControl.ShowLoadingPanel = true;
            // The sender is cast to ContentControl and its Content text becomes the filter name.
            lcFilter = ((ContentControl)sender).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                {
                    tcSubString = string.Empty;
                }
                else if (lcFilter == "0-9")
                {
                    // Selects names whose first character code is below 65 or above 90: "1" (49)
                    // and "a" (97) match, "Z" (90) does not.
                    tcSubString = "and (ascii(Substr(FIBSACCT, 1,1)) < 65 or ascii(Substr(FIBSACCT, 1,1)) > 90)";
                }
                else
                {
                    // Any other button text becomes a prefix match with single quotes doubled, so
                    // "B" gives: and FIBSACCT like 'B%'
                    tcSubString = "and FIBSACCT like '" + lcFilter.Replace("'", "''") + "%' ";
                }
                if (OptionName == "brCompanyMas1558")
                {
                    mClient.getScripCodeCompleted += new EventHandler<getScripCodeCompletedEventArgs>(mClient_getScripCodeCompleted);
                    mClient.getScripCodeAsync(tcSubString);
                }
                else if (OptionName == "brClientMast1964")
                {
                    mClient.SearchAccountTableCompleted += new EventHandler<SearchAccountTableCompletedEventArgs>(mClient_SearchAccountTableCompleted);
                    mClient.SearchAccountTableAsync(string.Empty, tcSubString, "Button");
                }
                else
                {
                    mClient.SearchAccountTableCompleted += new EventHandler<SearchAccountTableCompletedEventArgs>(mClient_SearchAccountTableCompleted);
                    // Client modes append |CodeChange to the condition sent to the account search;
                    // branch shift sends it unchanged.
                    mClient.SearchAccountTableAsync(string.Empty, tcSubString + "|CodeChange", "Button");
                }
            }
            else
            {
                if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[3];
                else
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
            }
        }
        /// <summary>
        /// Runs when the search window closes. It moves focus by mode: an empty code sends the user
        /// back to column 0, a filled one to the next entry column (5 in branch modes, new scrip
        /// code in scrip mode, 2 in client mode).
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            // Removing then re-adding SearchDone keeps exactly one handler attached, since
            // removing an absent handler does nothing.
            gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            grVwCodeChange.FocusedRowHandle = grVwCodeChange.FocusedRowHandle;
            int rowHandl = grVwCodeChange.FocusedRowHandle;
            string lcScripCode = (string)grConCodeChange.GetCellValue(rowHandl, grConCodeChange.Columns["COLDSCRIPCODE"]);
            string lcClientCode = (string)grConCodeChange.GetCellValue(rowHandl, grConCodeChange.Columns[0]);
            if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
            {

                if (string.IsNullOrWhiteSpace(lcClientCode))
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
                else
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[5];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
            }
            else if (OptionName == "brCompanyMas1558")
            {
                if (string.IsNullOrWhiteSpace(lcScripCode))
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
                else
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWSCRIPCODE"];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWSCRIPCODE"); }));
                    grVwCodeChange.CommitEditing();
                }
            }
            else
            {
                if (string.IsNullOrWhiteSpace(lcClientCode))
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
                else
                {
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[2];
                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor(); }));
                }
            }

            base.IsLoading = false;
        }
        /// <summary>
        /// Search button in the grid: opens the window only for a focused row with handle 0 or
        /// above. In scrip mode a current new-scrip column is kept, so the choice fills the new
        /// code; otherwise the current column becomes column 0.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (OptionName == "brCompanyMas1558")
            {
                if (grConCodeChange.View.FocusedRowHandle >= 0)
                {
                    gcUds.ItemsSource = null;
                    gcUds.Title = "Scrip Search";
                    GridColumnGenerator("Search");
                    if (grConCodeChange.CurrentColumn != grConCodeChange.Columns["CNEWSCRIPCODE"])
                        grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                    grConCodeChange.View.ShowEditor();
                    gcUds.ShowDialog();
                }
            }
            else
            {
                if (grConCodeChange.View.FocusedRowHandle >= 0)
                {
                    gcUds.ItemsSource = null;
                    gcUds.Title = "Account Search";
                    GridColumnGenerator("Search");
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                    grConCodeChange.View.ShowEditor();
                    gcUds.ShowDialog();
                }
            }
        }

        /// <summary>
        /// The row at handle 0 cannot be deleted; any other focused row is removed from the grid.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (grVwCodeChange.FocusedRowHandle == 0)
                AppControls.MessageHelper.Show("First slab details cannot be deleted");
            else
                grVwCodeChange.DeleteRow(grVwCodeChange.FocusedRowHandle);
        }
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRow();
        }
        #endregion
        /// <summary>
        /// Keyboard entry, active only after Add. Enter or Tab on the remarks column validates the
        /// focused row by mode; only Enter then calls CreateRow and moves to the new row, so Tab
        /// checks without adding. F2 opens the scrip search in scrip mode when a scrip code column
        /// is current.
        /// </summary>
        private void grConCodeChange_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (flag == "Add")
            {
                // Guards the reads below against a focused handle that does not name a valid row.
                if ((e.Key == Key.Return || e.Key == Key.Tab) && grConCodeChange.CurrentColumn == grConCodeChange.Columns["CREMARKS"])
                {
                    if (grConCodeChange.IsValidRowHandle(grVwCodeChange.FocusedRowHandle))
                    {
                        if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
                        {
                            lcOldClientCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                            string lcclientname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME");
                            string lcbranchcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHCODE");
                            string lcbranchname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME");
                            string lcnewbranch = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE");
                            if (string.IsNullOrWhiteSpace(lcOldClientCode))
                            {
                                AppControls.MessageHelper.Show("Client code cannot be empty", "Branch Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                                return;
                            }
                            if (string.IsNullOrWhiteSpace(lcnewbranch))
                            {
                                AppControls.MessageHelper.Show("New Branch Code cannot be empty", "Branch Code Error", grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                                this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                                return;
                            }
                            // The edit is committed before CreateRow so its own checks read the
                            // final values.
                            if (grConCodeChange.IsValidRowHandle(grVwCodeChange.FocusedRowHandle))
                            {
                                grConCodeChange.View.CommitEditing();
                                if (e.Key == Key.Return)
                                {
                                    CreateRow();
                                    grVwCodeChange.MoveNextRow();
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                                    // Branch shift moves the start column to the old branch code,
                                    // as CreateRow does.
                                    if (OptionName == "brClientMast1964")
                                    {
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDBRANCHCODE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDBRANCHCODE"); }));
                                    }
                                }
                            }

                        }
                        else if (OptionName == "brCompanyMas1558")
                        {

                            string lnscripcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPCODE");
                            string lnschripname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPNAME");
                            string lnnewscripcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWSCRIPCODE");
                            if (string.IsNullOrWhiteSpace(lnscripcode))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                AppControls.MessageHelper.Show("Scrip code cannot be empty", "Scrip Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            if (string.IsNullOrWhiteSpace(lnschripname))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                AppControls.MessageHelper.Show("Scrip Name does not exist in master", "Scrip Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            if (string.IsNullOrWhiteSpace(lnnewscripcode))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[2];
                                AppControls.MessageHelper.Show("New Scrip code cannot be empty", "Scrip Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            if (grConCodeChange.IsValidRowHandle(grVwCodeChange.FocusedRowHandle))
                            {
                                grConCodeChange.View.CommitEditing();
                                if (e.Key == Key.Return)
                                {
                                    CreateRow();
                                    grVwCodeChange.MoveNextRow();
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDSCRIPCODE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDSCRIPCODE"); }));
                                }
                            }
                        }
                        else
                        {
                            lcOldClientCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                            string lcclientname = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME");
                            string lcchangeclientcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWCLIENTCODE");
                            if (string.IsNullOrWhiteSpace(lcOldClientCode))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                AppControls.MessageHelper.Show("Client code cannot be empty", "Client Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            // The client name is filled only by a successful lookup, so an empty
                            // name means the old code was not found in master.
                            if (string.IsNullOrWhiteSpace(lcclientname))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                AppControls.MessageHelper.Show("Client code does not exist in master", "Client Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            if (string.IsNullOrWhiteSpace(lcchangeclientcode))
                            {
                                grConCodeChange.CurrentColumn = grConCodeChange.Columns[2];
                                AppControls.MessageHelper.Show("New client code cannot be empty", "Client Code Error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                return;
                            }
                            if (grConCodeChange.IsValidRowHandle(grVwCodeChange.FocusedRowHandle))
                            {
                                grConCodeChange.View.CommitEditing();
                                if (e.Key == Key.Return)
                                {
                                    CreateRow();
                                    grVwCodeChange.MoveNextRow();
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                                }
                            }
                        }

                    }
                }
                // F2 is checked after the Enter/Tab block and needs the Add flag as well.
                if (e.Key == Key.F2)
                {
                    if (OptionName == "brCompanyMas1558")
                    {
                        if (grConCodeChange.View.FocusedRowHandle >= 0)
                        {
                            if (grConCodeChange.CurrentColumn == grConCodeChange.Columns["COLDSCRIPCODE"] || grConCodeChange.CurrentColumn == grConCodeChange.Columns["CNEWSCRIPCODE"])
                            {
                                gcUds.ItemsSource = null;
                                gcUds.Title = "Scrip Search";
                                GridColumnGenerator("Search");
                                gcUds.ShowDialog();
                            }
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Job file stored: its name is sent to InsertJobDetailsAsync with add false and 0; the
        /// reply is handled in _proxyItrade_InsertJobDetailsCompleted.
        /// </summary>
        void oUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            bool add = false;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            if (e.ItemInfo.State == DevExpress.Xpf.Controls.UploadDataState.FinishedSuccessfully)
            {
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
                _proxyItrade.InsertJobDetailsCompleted += new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
                _proxyItrade.InsertJobDetailsAsync(e.ItemInfo.Name.ToString(), add, 0);
            }
        }
        /// <summary>
        /// Upload failure: the handler detaches itself, shows the error and hides the grid's
        /// loading panel; no service call follows.
        /// </summary>
        void oUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
            AppControls.MessageHelper.Show(e.Message, "Error");

            grConCodeChange.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Checks each edited code cell against master through GetClientScripnNameAsync, using
        /// lookup type CLIENT, BRANCHSHIFT, BRANCH or SCRIP by mode and column. Each edit creates a
        /// new client with its own completion lambda, which is never removed and serves just that
        /// request. Whitespace values skip the lookup.
        /// </summary>
        private void grVwCodeChange_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            grVwCodeChange.CommitEditing();
            if (OptionName == "brClientMast1258" || OptionName == "brClientMast1964")
            {
                grVwCodeChange.CommitEditing();
                if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "COLDCLIENTCODE")
                {
                    // Branch mode looks the code up as CLIENT and fills name, old branch code and
                    // branch name; branch shift looks it up as BRANCHSHIFT and fills only the
                    // name.
                    string lcClientCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                    if (lcClientCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        // The lambda reads the focused row when the reply arrives, so it writes to
                        // whatever row has focus at that moment.
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                List<GetClientScripName> lstClientName = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (lstClientName.Count() > 0)
                                {
                                    if (OptionName == "brClientMast1964")
                                    {
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME", lstClientName[0].SEARCHNAME);
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["DCHANGEDONEDATE"];
                                    }
                                    else
                                    {
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME", lstClientName[0].SEARCHNAME);
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHCODE", lstClientName[0].SEARCHBRANCH);
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME", lstClientName[0].SEARCHBRANCHNAME);
                                        // On a match entry moves to the new branch code; a miss
                                        // clears the name and reopens the client code.
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                                    }
                                }
                                else
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME", "");
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                    AppControls.MessageHelper.Show("Client code does not exist in master", "Client code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                                }

                            }
                        };
                        if (OptionName == "brClientMast1964")
                        {
                            mClient.GetClientScripnNameAsync("BRANCHSHIFT", lcClientCode);
                        }
                        else
                        {
                            mClient.GetClientScripnNameAsync("CLIENT", lcClientCode);
                        }

                    }
                    else
                    {
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                    }
                }
                else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "COLDBRANCHCODE")
                {
                    // Old branch code is looked up as BRANCH; a miss clears the branch name and
                    // points at column 3.
                    lcBranchCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHCODE");
                    if (lcBranchCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                loBranchScripName = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (loBranchScripName.Count() > 0)
                                {
                                    if (OptionName == "brClientMast1964")
                                    {
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME", loBranchScripName[0].SEARCHNAME);
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                                        grVwCodeChange.CommitEditing();
                                    }
                                    else
                                    {
                                        grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME", loBranchScripName[0].SEARCHNAME);
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                                    }
                                }
                                else
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDBRANCHNAME", "");
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[3];
                                    AppControls.MessageHelper.Show("Branch code does not exist in master", "Branch code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                }
                            }
                        };
                        mClient.GetClientScripnNameAsync("BRANCH", lcBranchCode);
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("Branch code cannot be Empty", "Branch Code Error", grConCodeChange);
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDBRANCHCODE"); }));
                    }
                }
                else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "CNEWBRANCHCODE")
                {
                    // New branch code is looked up as BRANCH; a miss shows a message and clears
                    // the cell.
                    string lcNewBranchCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE");
                    if (lcNewBranchCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                loBranchScripName = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (loBranchScripName.Count() > 0)
                                {
                                    if (OptionName == "brClientMast1964")
                                    {
                                        // Branch shift writes the branch name to e.RowHandle, the
                                        // row that was edited, then returns entry to the offset
                                        // code.
                                        grConCodeChange.SetCellValue(e.RowHandle, "CNEWBRANCHNAME", loBranchScripName[0].SEARCHNAME);
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDCLIENTCODE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDCLIENTCODE"); }));
                                        grConCodeChange.View.CommitEditing();
                                    }
                                    else
                                    {
                                        // Branch mode goes on to CheckActiveBranchAsync, whose
                                        // reply decides whether the new branch may stay.
                                        mClient.CheckActiveBranchCompleted += new EventHandler<CheckActiveBranchCompletedEventArgs>(mClient_CheckActiveBranchCompleted);
                                        mClient.CheckActiveBranchAsync(lcNewBranchCode);
                                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["DCHANGEDONEDATE"];
                                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("DCHANGEDONEDATE"); }));
                                        grConCodeChange.View.CommitEditing();
                                    }

                                }
                                else
                                {
                                    AppControls.MessageHelper.Show("New Branch code does not  exist in the client master", "New Branch code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWBRANCHCODE", "");

                                }
                            }
                        };
                        mClient.GetClientScripnNameAsync("BRANCH", lcNewBranchCode);
                        // Save is enabled and the transaction cancelled as soon as the lookup is
                        // sent, before its reply.
                        crud.SetEnable(ButtonType.Save, true);
                        crud.CancelTransaction();
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("New Branch code cannot be Empty", "New Branch code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                        this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWBRANCHCODE"); }));
                        grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWBRANCHCODE"];
                    }
                }
            }
            else if (OptionName == "brCompanyMas1558")
            {
                // Scrip mode: a found old scrip code fills the scrip name and moves to the new
                // code; a miss clears the name and reopens the old code.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "COLDSCRIPCODE")
                {
                    string lcScripCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPCODE");
                    if (lcScripCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (loClientScripName.Count() > 0)
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPNAME", loClientScripName[0].SEARCHNAME);
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWSCRIPCODE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWSCRIPCODE"); }));
                                    grVwCodeChange.CommitEditing();
                                }
                                else
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPNAME", "");
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["COLDSCRIPCODE"];
                                    AppControls.MessageHelper.Show("Scrip code does not exist in master", "Scrip code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("COLDSCRIPCODE"); }));
                                }
                            }
                        };
                        mClient.GetClientScripnNameAsync("SCRIP", lcScripCode);
                    }
                }
                else if (string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "COLDSCRIPCODE")
                {
                    // Clearing the old scrip code also clears its name, so SaveClick's name check
                    // refuses the row.
                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDSCRIPNAME", "");
                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                }
                else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "CNEWSCRIPCODE")
                {
                    // The new scrip code must exist in master; a miss shows a message and clears
                    // it.
                    string lcScripCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWSCRIPCODE");
                    if (lcScripCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                List<GetClientScripName> lstNewScrip = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (lstNewScrip.Count() > 0)
                                {
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["DCHANGEDONEDATE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("DCHANGEDONEDATE"); }));
                                    grConCodeChange.View.CommitEditing();
                                }
                                else
                                {
                                    AppControls.MessageHelper.Show("New Scrip code does not exist in master", "New Scrip code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWSCRIPCODE", "");
                                }
                            }

                        };
                        mClient.GetClientScripnNameAsync("SCRIP", lcScripCode);
                    }

                }
            }
            else
            {
                // Client mode: a found old code fills the name and moves to the new code; a miss
                // clears the name.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "COLDCLIENTCODE")
                {
                    lcClientCode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTCODE");
                    if (lcClientCode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (loClientScripName.Count() > 0)
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME", loClientScripName[0].SEARCHNAME);
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns["CNEWCLIENTCODE"];
                                    this.Dispatcher.BeginInvoke(new Action(() => { grVwCodeChange.ShowEditor("CNEWCLIENTCODE"); }));
                                }
                                else
                                {
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "COLDCLIENTNAME", "");
                                    grConCodeChange.CurrentColumn = grConCodeChange.Columns[0];
                                    AppControls.MessageHelper.Show("Client code does not exist in master", "Client code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                }
                            }
                        };
                        mClient.GetClientScripnNameAsync("CLIENT", lcClientCode);
                    }
                }
                else if (!string.IsNullOrWhiteSpace(Convert.ToString(e.Value)) && (e.Column).FieldName == "CNEWCLIENTCODE")
                {
                    // The new client code uses the opposite rule: a match means the code is
                    // already taken, so it is rejected and cleared; no match lets it stand.
                    string lcnewclientcode = (string)grConCodeChange.GetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWCLIENTCODE");
                    if (lcnewclientcode.Trim() != string.Empty)
                    {
                        base.IsLoading = true;
                        mClient = ServiceFactory.CreateMasterClient();
                        mClient.GetClientScripnNameCompleted += (src, ex) =>
                        {
                            base.IsLoading = false;
                            List<ListContainer> _lst = null;
                            if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out _lst))
                            {
                                List<GetClientScripName> ors = DeCompressor.Execute<List<GetClientScripName>>(_lst[0].ListItem);
                                if (ors.Count() > 0)
                                {
                                    AppControls.MessageHelper.Show("New client code already exist in the client master", "New client code error", true, grConCodeChange, grConCodeChange.Columns[grConCodeChange.CurrentColumn.FieldName]);
                                    grConCodeChange.SetCellValue(grVwCodeChange.FocusedRowHandle, "CNEWCLIENTCODE", "");
                                }

                            }
                        };
                        mClient.GetClientScripnNameAsync("CLIENT", lcnewclientcode);
                    }
                }
            }
        }
        /// <summary>
        /// Tooltip text is set again on every mouse move over the editor.
        /// </summary>
        private void ttxtstime_MouseMove(object sender, MouseEventArgs e)
        {
            ttxtstime.SetValue(ToolTipService.ToolTipProperty, "Enter Start Date and Time");
        }

        private void ttxtendtime_MouseMove(object sender, MouseEventArgs e)
        {
            ttxtendtime.SetValue(ToolTipService.ToolTipProperty, "Enter End Date and Time");
        }

        /// <summary>
        /// Each time the lookup editor loads, a new client fetches the branch list; the result
        /// lands in mClient_FillBranchLookupCompleted.
        /// </summary>
        private void leExchBranchType_Loaded(object sender, RoutedEventArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.FillBranchLookupAsync();
            mClient.FillBranchLookupCompleted += new EventHandler<FillBranchLookupCompletedEventArgs>(mClient_FillBranchLookupCompleted);
        }

        /// <summary>
        /// Validation of the end date. Only when the value changed by editing and start is later
        /// than end: New is disabled and focus returns to the end editor. Otherwise Refresh is
        /// enabled, and New too when addRole is "true".
        /// </summary>
        private void ttxtendtime_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanged
                && DateTime.Compare(ttxtstime.DateTime, ttxtendtime.DateTime) > 0)
            {
                AppControls.MessageHelper.Show("End Date Should be Greater than Start Date", "Transaction Date problem", ttxtendtime);
                this.crud.SetEnable(ButtonType.New, false);
                this.Dispatcher.BeginInvoke(new Action(() => { ttxtendtime.Focus(); }));
                base.IsLoading = false;
            }
            else
            {
                if (this.crud != null)
                {
                    this.crud.SetEnable(ButtonType.Refresh, true);
                    if (addRole == "true")
                        this.crud.SetEnable(ButtonType.New, true);
                }
            }
        }

        /// <summary>
        /// Save follows the daily-job box: on when ticked, off otherwise.
        /// </summary>
        private void chkDailyJob_Checked(object sender, RoutedEventArgs e)
        {
            bool? _dailyjob = chkDailyJob.IsChecked;
            if (_dailyjob == true)
            {
                this.crud.SetEnable(ButtonType.Save, true);
            }
            else
                this.crud.SetEnable(ButtonType.Save, false);
        }

        /// <summary>
        /// Tears the control down: raises the close event for brClientMast41, aborts service
        /// clients and removes their handlers, then releases data, events and XAML references.
        /// </summary>
        public void Dispose()
        {
            // This check must stay first, since OptionName is blanked further down; raising
            // _CodeChange here needs a subscriber in this mode.
            if (OptionName == "brClientMast41")
            {
                _CodeChange(null, null);
                _CodeChange = null;
            }
            #region Service
            if (mClient != null)
            {
                mClient.Abort();

                // Removing a handler that is not attached does nothing, so every known completion
                // can be detached regardless of which requests ran.
                mClient.InsertCodeChangeCompleted -= new EventHandler<InsertCodeChangeCompletedEventArgs>(mClient_InsertCodeChangeCompleted);
                mClient.GetCodeChangeUpdateCompleted -= new EventHandler<GetCodeChangeUpdateCompletedEventArgs>(mClient_GetCodeChangeUpdateCompleted);
                mClient.GetDetailsfromtblCompleted -= new EventHandler<GetDetailsfromtblCompletedEventArgs>(mClient_GetDetailsfromtblCompleted);
                mClient.GetDetailsfromImpCompleted -= new EventHandler<GetDetailsfromImpCompletedEventArgs>(mClient_GetDetailsfromImpCompleted);
                mClient.CheckActiveBranchCompleted -= new EventHandler<CheckActiveBranchCompletedEventArgs>(mClient_CheckActiveBranchCompleted);
                mClient.RoleCheckCompleted -= new EventHandler<RoleCheckCompletedEventArgs>(mClient_RoleCheckCompleted);
                mClient.SearchAccountTableCompleted -= new EventHandler<SearchAccountTableCompletedEventArgs>(mClient_SearchAccountTableCompleted);
                mClient.getScripCodeCompleted -= new EventHandler<getScripCodeCompletedEventArgs>(mClient_getScripCodeCompleted);
                mClient.FillBranchLookupCompleted -= new EventHandler<FillBranchLookupCompletedEventArgs>(mClient_FillBranchLookupCompleted);
                mClient = null;
            }
            if (_proxyItrade != null)
            {
                _proxyItrade.Abort();
                _proxyItrade.InsertJobDetailsCompleted -= new EventHandler<InsertJobDetailsCompletedEventArgs>(_proxyItrade_InsertJobDetailsCompleted);
                _proxyItrade = null;
            }
            #endregion
            objmodCc = null;
            mScheduledList = null;
            _lstcodedet = null;
            _listTemp = null;
            lstShortcutInfo = null;
            loClientScripName = null;
            lstbranch = null;
            loBranchScripName = null;
            obj1 = null;
            leExchBranchType.ItemsSource = null;
            leExchBranchType.ItemsSource = null;
            ttxtstime.MouseMove -= new MouseEventHandler(ttxtstime_MouseMove);
            ttxtendtime.MouseMove -= new MouseEventHandler(ttxtendtime_MouseMove);
            ttxtendtime.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(ttxtendtime_LostFocus);
            leExchBranchType.Loaded -= new RoutedEventHandler(leExchBranchType_Loaded);
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            #region Handle
            // OptionName is blanked here and again further down; both happen after the
            // brClientMast41 check at the top.
            tcSubString = OptionName = lcPercentCompleted = CurrCRUDState = string.Empty;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            loBrowse22 = null;
            mRowData = null;
            app = null;
            #endregion
            #region Grid
            if (gcUds != null)
            {
                gcUds.ItemsSource = null;

                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds = null;
            }
            if (grConCodeChange != null)
            {
                grConCodeChange.ItemsSource = null;
                grConCodeChange.PreviewKeyDown -= new KeyEventHandler(grConCodeChange_PreviewKeyDown);
                grConCodeChange = null;
            }
            if (grVwCodeChange != null)
                grVwCodeChange.CellValueChanged -= new CellValueChangedEventHandler(grVwCodeChange_CellValueChanged);
            if (oUploader != null)
            {
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                oUploader = null;
            }
            #endregion
            #region Calculation Label
            txtTotalChanges = null;
            txtChangesOver = null;
            txtPercentageComplete = null;
            deleteRowItem = null;
            addRowItem = null;
            ttxtendtime = ttxtstime = null;
            streamReader = null;
            #endregion
            lcOldClientCode = lcOldBranchCode = lcOldBranchName = lcNewBranchCode = null;
            OptionName = string.Empty; generateCol = null;
            #region Row
            lgtxtwar = null;
            Roles = string.Empty;
            this.DataContext = null;
            this.Content = null;
            #endregion
            #region grids
            grVwCodeChange = null;
            // These column editors are cleared before the XAML region below sets the same column
            // fields to null; moved after it, these lines would hit null references.
            grCololdClientCode.EditTemplate = null;
            grCololdBranchCode.EditSettings = null;
            grColnewBranchCode.EditSettings = null;
            #endregion

            lcIssent = false;
            lnChangesOver = lnTotalChanges = 0;
            #region XAML
            lgBrCodechange = null;
            lgtime = null;
            sttime = null;
            endtime = null;
            crud = null;
            grConCodeChange = null;
            grVwCodeChange = null;
            grCololdClientCode = null;
            ctxtOldClientCode = null;
            btnSearch = null;
            ctxtOldClientCode = null;
            grCololdClientName = null;
            grColnewClientCode = null;
            grCololdBranchCode = null;
            grCololdBranchName = null;
            grColnewBranchCode = null;
            leExchBranchType = null;
            grColNewBranchName = null;
            colChangeDone = null;
            dtchangedone = null;
            colIsSent = null;
            grcolRemarks = null;
            #endregion
        }
    }
}
