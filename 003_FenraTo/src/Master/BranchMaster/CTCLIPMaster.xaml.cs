/*
 * A WPF screen that lists, adds and deletes CTCL IP address records (and, in one mode, IP address
 * and branch code pairs) held by a remote master service, showing one record at a time through a
 * pager. The constructor picks the mode from the option string, wires the CRUD toolbar to the
 * click handlers, starts the record load and asks the addon service for the add, edit and delete
 * rights. Every service call follows one pattern: subscribe a completion handler, start the async
 * call, then let the handler unsubscribe itself and update lstDetails, the pager and the toolbar.
 * lstDetails is the shared list that the pager, the search window and the Excel export all read,
 * and records are matched by their NROWNUMBER value.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.MasterProxy;
using FenraTo.AddonProxy;
using Model;
using System.Windows.Markup;

namespace FenraTo.Master.BranchMaster
{
    public partial class CTCLIPMaster : BaseControl, IBaseControl
    {
        #region "Declaration"

        /// <summary>
        /// Option string passed by the caller. Its two recognised values, "brHOBranchMa1954" and
        /// "brHOBranchMa1958", choose the captions, role keys, grid columns and save arguments; any
        /// other value leaves those branches untouched.
        /// </summary>
        private string OptionName = string.Empty;
        /// <summary>
        /// Action code for the save service: "I" from Add, "U" from Edit, "D" from Delete. The save
        /// completion handler reads it again to pick its message, and nothing clears it after a
        /// save.
        /// </summary>
        private string tcAction = string.Empty;
        /// <summary>
        /// Row number of the record on the form, as set by FetchingRecord.
        /// </summary>
        private int? ln_RecNo = 0;
        /// <summary>
        /// Row number of the item last picked in the search window.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        private string oldIPAddr = string.Empty;

        private string header = string.Empty;
        private string lcStr = string.Empty;
        /// <summary>
        /// These six strings hold pipe-separated lists with one entry per grid column, all in the
        /// same order; the column generators fill them, pass them to Generate and then set them
        /// back to null.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string tcSubString = string.Empty;
        private string lcFilter = string.Empty;

        /// <summary>
        /// Master service client. SaveData and getMasterDetails each replace it with a new client,
        /// and the completion handlers unsubscribe through this field, so it has to point at the
        /// client that raised the event.
        /// </summary>
        private FenraTo.MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Addon service client used both for the role lookup and for the export history call.
        /// </summary>
        private FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Records from the last load. The load handler replaces the whole list through
        /// DeCompressor.Execute, so other code must read it through this field rather than keep a
        /// reference.
        /// </summary>
        private List<BranchGrpMasterSC> lstDetails = new List<BranchGrpMasterSC>();
        /// <summary>
        /// Rows for the shortcut key grid; filled and released inside ShortCutBind.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        private BranchGrpMasterSC obj1 = null;
        private List<BranchGrpMasterSC> _listTempCTCL = null;
        /// <summary>
        /// Holds a filtered subset of lstDetails while the search window is filtered.
        /// </summary>
        private List<BranchGrpMasterSC> mTemp = null;
        private AppControls.SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Grid built in code by ColumnGenerator only so that ExportToExcel has columns and rows to
        /// write.
        /// </summary>
        private GridControl grConDetails = null;
        /// <summary>
        /// Used only for its Generate method, to put columns onto the search window's grid.
        /// </summary>
        private SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// One search window for the life of the control; it is hidden after a pick and shown again
        /// by later searches.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();

        /// <summary>
        /// Source of Current_Url for the addon client endpoint.
        /// </summary>
        App app = (App)Application.Current;

        #endregion

        #region "Initialize Component"

        public CTCLIPMaster(string OptName)
        {
            InitializeComponent();
            _CurrCRUDControl = MyOperations;

            // SearchDone is subscribed once here; mSearchBox_Closed removes and re-adds it, which
            // keeps it at a single subscription.
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            // Both inputs start read-only; only Add_Click enables them for typing.
            txtIPAddr.IsEnabled = false;
            txtCTCLBranch.IsEnabled = false;
            OptionName = OptName;
            // The form is bound to the whole list until the load handler binds it to the first
            // record.
            MainLayout.DataContext = lstDetails;

            #region "Change header text"
            // With "brHOBranchMa1954" the branch label is hidden because that mode saves an IP
            // address alone; "brHOBranchMa1958" shows it for IP and branch pairs.
            if (OptionName == "brHOBranchMa1954")
            {
                lblCTCLBranch.Visibility = Visibility.Collapsed;
                IPGroup.Header = "CTCL Ip Master";
            }
            else if (OptionName == "brHOBranchMa1958")
            {
                lblCTCLBranch.Visibility = Visibility.Visible;
                IPGroup.Header = "CTCL Branch Group Master";
            }
            #endregion

            #region "Initializing Methods"
            // ShortCutBind and CRUD run synchronously. getMasterDetails and CheckRole only start
            // async calls, so their replies can arrive in either order.
            ShortCutBind();
            CRUD();
            getMasterDetails();
            #endregion

            #region "APPLY ROLES"

            CheckRole();

            #endregion

            // The role reply later sets Edit from the user's edit right, and the load reply sets
            // it false again, so the final Edit state depends on which reply arrives last.
            MyOperations.SetEnable(ButtonType.Edit, false);
            
        }

        #endregion

        #region"On Checking Roles"

        /// <summary>
        /// Creates the addon client on first use only, pointed at app.Current_Url. The three role
        /// keys are passed in add, edit, delete order, and the reply handler reads the results at
        /// indexes 0, 1 and 2 in that same order.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
            {
                this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress endpoint = new EndpointAddress(app.Current_Url);
                mOptionHistory.Endpoint.Address = endpoint;
            }
            this.mOptionHistory.GetRolesDetailsCompleted += new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (OptionName == "brHOBranchMa1954")
                mOptionHistory.GetRolesDetailsAsync("CTCLIPMASTERADD", "CTCLIPMASTEREDIT", "CTCLIPMASTERDEL", null);
            else
                mOptionHistory.GetRolesDetailsAsync("CTCLIPBRANCHADD", "CTCLIPBRANCHEDIT", "CTCLIPBRANCHDEL", null);
        }
        
        #endregion

        #region "CRUD Function on Buttons"

        /// <summary>
        /// Each toolbar button calls one delegate. Every handler here returns true, so no button
        /// action is ever refused at this level.
        /// </summary>
        public void CRUD()
        {
            MyOperations.AddFunc = Add_Click;
            MyOperations.EditFunc = Edit_Click;
            MyOperations.SaveFunc = Save_Click;
            MyOperations.ExcelFunc = Excel_Click;
            MyOperations.DeleteFunc = Delete_Click;
            MyOperations.InfoFunc = Info_Click;
            MyOperations.CancelFunc = Cancel_Click;
            MyOperations.SearchFunc = Search_Click;
        }

        #region "Cancel on Cancel Button on CRUD Buttons"

        /// <summary>
        /// Locks the inputs and reloads from the service, so the form shows server data again and
        /// any typed but unsaved values are replaced when the load reply arrives.
        /// </summary>
        private bool Cancel_Click()
        {
            txtCTCLBranch.IsEnabled = false;
            txtIPAddr.IsEnabled = false;
            Mypager.IsEnabled = true;
            getMasterDetails();
            MyOperations.SetEnable(ButtonType.Excel, true);
            MyOperations.SetEnable(ButtonType.Search, true);
            MyOperations.SetEnable(ButtonType.Edit, false);
            return true;
        }

        #endregion

        #region "Show Info on Info Button"

        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        #endregion

        #region "Delete on Delete"
        /// <summary>
        /// Deletes using whatever the text boxes show at the moment, through the same SaveData path
        /// as insert, but with action "D".
        /// </summary>
        private bool Delete_Click()
        {
            tcAction = "D";
            SaveData();
            return true;
        }
        #endregion

        #region "Export to Excel and Insert History in tbladdon_options_history on Excel Button"

        /// <summary>
        /// A new addon client is created for each export. The export itself runs only after the
        /// history call completes, in OptionHst_Click, so this method returns before any file is
        /// written.
        /// </summary>
        private bool Excel_Click()
        {
            this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            this.mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            this.mOptionHistory.OptionHistoryAsync("Master", "Setup Accounts - Excel Click", 10, null);
              return true;
        }

        #region "Inserting History of Export to Excel in tbladdon_options_history table"
        
        /// <summary>
        /// Unsubscribes first so that a later export on a new client does not run twice, then
        /// exports whether or not the history call reported an error.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

            OptionHst_Click();
        }
        
        #endregion

        /// <summary>
        /// ColumnGenerator binds grConDetails to lstDetails. When lstDetails is null the
        /// ItemsSource check below fails, so the outer else is the path for a missing list and the
        /// inner else is the path for an empty one.
        /// </summary>
        private void OptionHst_Click()
        {
            ColumnGenerator();

            header = string.Empty;
            lcStr = string.Empty;

            if (grConDetails.ItemsSource != null)
            {
                if (lstDetails.Count > 0)
                {
                    if (OptionName == "brHOBranchMa1954")
                    {
                        // Both modes name the file "CtclIpAdd" plus the current day, month and
                        // four-digit year with no separators; they differ only in the header text
                        // and the third argument passed to ExportDataGrid.
                        header = string.Format("CTCL Ip Address Details For the Financial Year " + CurrentCompany.FinancialYear);
                        lcStr = ExportToExcel.ExportDataGrid(grConDetails, "CtclIpAdd" + DateTime.Now.ToString("ddMMyyyy"), "BranchGrpMaster", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    }
                    else if (OptionName == "brHOBranchMa1958")
                    {
                        header = string.Format("CTCL Ip Branch Details For the Financial Year " + CurrentCompany.FinancialYear);
                        lcStr = ExportToExcel.ExportDataGrid(grConDetails, "CtclIpAdd" + DateTime.Now.ToString("ddMMyyyy"), "FTDelearException", header, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                    }

                    // ExportDataGrid returns a message string, which is shown only when it is not
                    // blank. For an unrecognised option lcStr stays empty and nothing is shown.
                    if (!String.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export done");
                }
                else
                    MessageHelper.Show("No data Exists");

            }
            else
                MessageHelper.Show("No data Exists");

            IsLoading = false;
            header = null;
            lcStr = null;
        }

        #endregion

        #region "For Bind column and itemsource in control in OptionHst_Click method"

        /// <summary>
        /// Builds a fresh grid for each export. For "brHOBranchMa1958" there are two columns
        /// matched by position: cCtclIpAddress with width 120, then cCtclBranchCode with width 100.
        /// For "brHOBranchMa1954" there is only the IP column. Any other option passes empty lists.
        /// </summary>
        public void ColumnGenerator()
        {
            grConDetails = new GridControl();

            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            if (OptionName == "brHOBranchMa1958")
            {
                lcFieldName = "cCtclIpAddress|cCtclBranchCode";
                lcFieldHeader = "CTCL Ip Address|CTCL Branch Code";
                lnColumnWidth = "120|100";
                lcDataType = "C|C";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";
            }
            else if (OptionName == "brHOBranchMa1954")
            {
                lcFieldName = "cCtclIpAddress";
                lcFieldHeader = "CTCL Ip Address";
                lnColumnWidth = "120";
                lcDataType = "C";
                lcColumnVisible = "Y";
                lcColumnSummary = "N";
            }

            // The SearchBox is disposed as soon as Generate returns; only the columns it added to
            // grConDetails are kept.
            using (grdColumnGenerate = new SearchBox())
            {
                AppControls.SearchBox grdColumnGen = grdColumnGenerate;
                grdColumnGen.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConDetails, "", false);
            }

            // Rows are bound after the columns exist, so every column can find its field.
            grConDetails.ItemsSource = lstDetails;

            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
        }

        #endregion

        #region "ShortCuts on shortcut Key Info"

        /// <summary>
        /// Only the three rights-controlled actions carry a role key in STr4, and that key matches
        /// the one sent by CheckRole for the same mode. Search, Save, Cancel and Excel carry none.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            if (OptionName == "brHOBranchMa1954")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CTCLIPMASTERADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CTCLIPMASTERDEL" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "CTCLIPMASTEREDIT" });
            }
            else if (OptionName == "brHOBranchMa1958")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CTCLIPBRANCHADD" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CTCLIPBRANCHDEL" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "CTCLIPBRANCHEDIT" });
            }

            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            // The field is cleared once the grid is filled, so the control keeps no list of its
            // own.
            lstShortcutInfo = null;
        }

        #endregion

        #region "Save on Save Button"

        /// <summary>
        /// Sends whichever action was last set; before any Add, Edit or Delete, tcAction is still
        /// the empty string.
        /// </summary>
        private bool Save_Click()
        {
            SaveData();
            return true;
        }

        #endregion

        #region "Assign Variable in Edit Button"

        /// <summary>
        /// Only the action code changes here; the text boxes stay disabled as they were.
        /// </summary>
        private bool Edit_Click()
        {
            tcAction = "U";
            return true;
        }

        #endregion

        #region "Make Previous Entry Empty on Add Button"

        /// <summary>
        /// Clears both inputs for a new entry. Disabling the pager stops PagerIndexChanged from
        /// calling FetchingRecord, which would rebind the form while the entry is typed. The insert
        /// reply re-enables the pager.
        /// </summary>
        private bool Add_Click()
        {
            tcAction = "I";
            txtIPAddr.IsEnabled = true;
            txtCTCLBranch.IsEnabled = true;
            txtIPAddr.Text = "";
            txtCTCLBranch.Text = "";
            Mypager.IsEnabled = false;

            return true;
        }

        #endregion

        #region "SaveData through Service"

        /// <summary>
        /// A null Text is sent as a single space. In "brHOBranchMa1954" mode the branch argument is
        /// always the empty string. IsLoading stays true until the save reply arrives.
        /// </summary>
        public void SaveData()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();

            mClient.SaveCTCLIPMastCompleted += new EventHandler<SaveCTCLIPMastCompletedEventArgs>(mClient_SaveCTCLIPMastCompleted);
            if (OptionName == "brHOBranchMa1954")
                mClient.SaveCTCLIPMastAsync(OptionName, tcAction, txtIPAddr.Text == null ? " " : txtIPAddr.Text, "", null);
            else
                mClient.SaveCTCLIPMastAsync(OptionName, tcAction, txtIPAddr.Text == null ? " " : txtIPAddr.Text, txtCTCLBranch.Text == null ? " " : txtCTCLBranch.Text, null);
        }

        #endregion

        #region "Get & Bind data throughservice and filling Data"

        /// <summary>
        /// Creates a new client for each load, so the handler is attached to that client only.
        /// IsLoading is cleared in mClient_getCTCLIPMasterCompleted.
        /// </summary>
        public void getMasterDetails()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getCTCLIPMasterCompleted += new EventHandler<getCTCLIPMasterCompletedEventArgs>(mClient_getCTCLIPMasterCompleted);
            mClient.getCTCLIPMasterAsync(OptionName, null);
        }

        #endregion

        #region "Search on Search Details"

        /// <summary>
        /// Columns are rebuilt before the window opens. The filter handler is subscribed here, and
        /// ItemsSource is set to the full list after ShowDialog is called.
        /// </summary>
        private bool Search_Click()
        {
            SearchColumnGenerator();
            Mypager.IsEnabled = false;
            mSearchBox.RadioButtonChecked += new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
            mSearchBox.ItemsSource = lstDetails;
            return true;
        }

        /// <summary>
        /// Columns are cleared first so that repeated searches do not add the same columns twice.
        /// The IP column is 130 wide in two-column mode and 120 in one-column mode.
        /// </summary>
        private void SearchColumnGenerator()
        {
            grConDetails = new GridControl();

            /*############ For Bind column and itemsource in control for Search ############ START*/
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            if (OptionName == "brHOBranchMa1958")
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Uds Search Window";
                lcFieldName = "cCtclIpAddress|cCtclBranchCode";
                lcFieldHeader = "Ctcl Ip Address|Ctcl Branch Code";
                lnColumnWidth = "130|100";
                lcDataType = "C|C";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false);
            }
            else if (OptionName == "brHOBranchMa1954")
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Uds Search Window";
                lcFieldName = "cCtclIpAddress";
                lcFieldHeader = "Ctcl Ip Address";
                lnColumnWidth = "120";
                lcDataType = "C";
                lcColumnVisible = "Y";
                lcColumnSummary = "N";
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false);
            }

            /*############ For Bind column and itemsource in control for Search ############ END*/

            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
        }

        #endregion

        /// <summary>
        /// Looks the record up by its NROWNUMBER value, not by list position. For example,
        /// RecordNumber 3 binds the form to the record whose NROWNUMBER equals 3. If nothing
        /// matches, the form and the pager stay as they were. Exceptions are logged under this
        /// method's name and are not rethrown.
        /// </summary>
        public void FetchingRecord(int? RecordNumber)
        {
            try
            {
                if (lstDetails.Count > 0)
                {
                    _listTempCTCL = lstDetails.Where(q => q.NROWNUMBER.Equals(RecordNumber)).ToList();

                    if (_listTempCTCL.Count > 0)
                    {
                        MainLayout.DataContext = _listTempCTCL[0];
                        ln_RecNo = RecordNumber;
                        Mypager._CurrRec = ln_RecNo.Value;
                    }
                    _listTempCTCL = null;
                }
            }
            catch (Exception Ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region "Splitted method into parts"

        /// <summary>
        /// On error the message is shown and the buttons keep their current state. Otherwise each
        /// result is converted with Convert.ToBoolean and switches Add, Edit and Delete in the
        /// order the keys were sent.
        /// </summary>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null) { MessageHelper.Show(e.Error); }
            else if(e.Result!=null && e.Result.Count>0)
            {
                MyOperations.SetEnable(ButtonType.Add, Convert.ToBoolean(e.Result[0]));
                MyOperations.SetEnable(ButtonType.Edit, Convert.ToBoolean(e.Result[1]));
                MyOperations.SetEnable(ButtonType.Delete, Convert.ToBoolean(e.Result[2]));
            }
        }

        /// <summary>
        /// ErrorHandle has to pass before Execute runs, because &amp;&amp; stops at the first
        /// false. Execute then writes a new list into lstDetails.
        /// </summary>
        void mClient_getCTCLIPMasterCompleted(object sender, getCTCLIPMasterCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.getCTCLIPMasterCompleted -= new EventHandler<getCTCLIPMasterCompletedEventArgs>(mClient_getCTCLIPMasterCompleted);

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lstDetails, true, "", ""))
            {
                if (lstDetails != null)
                {
                    if (lstDetails.Count > 0)
                    {
                        Mypager.IsEnabled = true;
                        // The pager gets one page per record, so 25 records give 25 pages, and a
                        // page index is later used as a row number in FetchingRecord.
                        int TotalPage = lstDetails.Count;
                        Mypager.InitializePager(TotalPage);
                        MainLayout.DataContext = lstDetails[0];
                    }
                    else
                        MessageHelper.Show("No Records Exist.", "No Data", txtIPAddr);
                }
                else
                    MessageHelper.Show("No Records Exist.", "No Data", txtIPAddr);
            }
            MyOperations.SetEnable(ButtonType.Edit, false);
        }

        /// <summary>
        /// On success, insert and delete show a message, while update shows none; all three then
        /// reload. On failure, a delete resets the toolbar through the Add state, and any other
        /// action resets it through Idle and reloads.
        /// </summary>
        void mClient_SaveCTCLIPMastCompleted(object sender, SaveCTCLIPMastCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.SaveCTCLIPMastCompleted -= new EventHandler<SaveCTCLIPMastCompletedEventArgs>(mClient_SaveCTCLIPMastCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (tcAction == "I")
                {
                    Mypager.IsEnabled = true;
                    MessageHelper.Show("Record Inserted Successfully", "Success", txtIPAddr);
                }
                else if (tcAction == "D")
                    MessageHelper.Show("Record Deleted Successfully", "Success", txtIPAddr);
                getMasterDetails();
                txtIPAddr.IsEnabled = false;
                txtCTCLBranch.IsEnabled = false;
            }
            else
            {
                if (tcAction == "D")
                {
                    MyOperations.CurrFormState = FormStates.Add;
                    MyOperations.CancelTransaction();
                }
                else
                {
                    MyOperations.CurrFormState = FormStates.Idle;
                    MyOperations.CancelTransaction();
                    getMasterDetails();
                }
                txtIPAddr.IsEnabled = false;
                txtCTCLBranch.IsEnabled = false;
            }
            // Whatever the outcome, the block below leaves the inputs locked, Delete, Search, Save
            // and Excel enabled, Edit disabled (the later call overrides the earlier one) and the
            // form Idle.
            if (tcAction == "D")
            {
                MyOperations.CurrFormState = FormStates.Add;
                MyOperations.CancelTransaction();
            }
            txtIPAddr.IsEnabled = false;
            txtCTCLBranch.IsEnabled = false;
            MyOperations.SetEnable(ButtonType.Edit, true);
            MyOperations.SetEnable(ButtonType.Delete, true);
            MyOperations.SetEnable(ButtonType.Search, true);
            MyOperations.SetEnable(ButtonType.Save, true);
            MyOperations.SetEnable(ButtonType.Excel, true);
            MyOperations.SetEnable(ButtonType.Edit, false);
            MyOperations.CurrFormState = FormStates.Idle;
            MyOperations.CancelTransaction();
        }

        #endregion

        #region "Events on Browse Button"

        /// <summary>
        /// Removing a handler that is not subscribed does nothing, so the remove and re-add pair
        /// leaves SearchDone with exactly one subscription. Columns and the filter are cleared for
        /// the next opening.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            Mypager.IsEnabled = true;
            this.mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            this.mSearchBox.RadioButtonChecked -= new System.EventHandler(this.mSearchBox_RadioButtonChecked);
            this.mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            this.mSearchBox.Columns.Clear();
            this.mSearchBox.GridControl.FilterString = string.Empty;
        }

        /// <summary>
        /// A negative FocusedRowHandle means no data row is focused, so there is nothing to pick.
        /// The pager's page, its text box and the form are all set from the picked record's
        /// NROWNUMBER.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                if (mSearchBox.GridControl.View.FocusedRowHandle < 0)
                    return;

                obj1 = mSearchBox.GridControl.SelectedItem as BranchGrpMasterSC;

                if (obj1 != null)
                {
                    CurrentRecordNumber = obj1.NROWNUMBER;
                    Mypager._CurrRec = CurrentRecordNumber.Value;
                    Mypager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    FetchingRecord(CurrentRecordNumber);
                    Mypager.IsEnabled = true;
                }
                this.mSearchBox.RadioButtonChecked -= new System.EventHandler(this.mSearchBox_RadioButtonChecked);
                // The window is hidden rather than closed, because mSearchBox is reused by later
                // searches.
                this.mSearchBox.Hide();

                obj1 = null;
            }
        }

        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.ItemsSource = lstDetails;
            
            tcSubString = string.Empty;
            // The handler subscribes itself again here and removes that subscription at the end,
            // for Refresh and Confirm as for every other filter.
            this.mSearchBox.RadioButtonChecked += new System.EventHandler(this.mSearchBox_RadioButtonChecked);

            // The filter comes from the clicked radio button's content text. "Refresh" and
            // "Confirm" only trigger the full-list rebind above.
            lcFilter = ((System.Windows.Controls.ContentControl)(sender)).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                {
                    mSearchBox.ItemsSource = null;
                    mSearchBox.ItemsSource = lstDetails;
                }
                else if (lcFilter == "0-9")
                {
                    mTemp = new List<BranchGrpMasterSC>();
                    // Matches for each digit are appended in turn, so the result is grouped by
                    // first digit. For example, "2.1", "10.5" and "1.9" in list order come out as
                    // "10.5", "1.9", "2.1".
                    for (int i = 0; i <= 9; ++i)
                    {
                        mTemp.AddRange(lstDetails.Where(x => x.cCtclIpAddress.StartsWith(i.ToString())));
                        mSearchBox.ItemsSource = null;
                        mSearchBox.ItemsSource = mTemp;
                    }
                    mTemp = null;
                }
                else
                {
                    // Matches the letter in either case. When nothing matches, ItemsSource stays
                    // null and the grid shows no rows.
                    mTemp = lstDetails.Where(x => x.cCtclIpAddress.StartsWith(lcFilter.ToUpper()) || x.cCtclIpAddress.StartsWith(lcFilter.ToLower())).ToList();
                    mSearchBox.ItemsSource = null;

                    if (mTemp != null)
                    {
                        if (mTemp.Count > 0)
                        {
                            mSearchBox.ItemsSource = mTemp;
                        }
                    }
                    mTemp = null;
                }
            }
            this.mSearchBox.RadioButtonChecked -= new System.EventHandler(this.mSearchBox_RadioButtonChecked);

            tcSubString = null;
            lcFilter = null;
        }
        #endregion

        #region "On Pager Index Changed Event"

        /// <summary>
        /// Because the pager has one record per page, the new page index is treated as a row
        /// number.
        /// </summary>
        private void MyPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        #endregion

        #region "GetTitle"

        /// <summary>
        /// An unrecognised option gives an empty title.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brHOBranchMa1954")
                return "CTCL IP Master";
            else if (OptionName == "brHOBranchMa1958")
                return "CTCL IP Branch Group Master";
            else
                return "";
        }
        #endregion

        #region "Set focus"
        /// <summary>
        /// The IP address box receives focus when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return (Control)this.txtIPAddr;
            }
        }
        #endregion

        #region "IDisposable Members / Dispose"

      
        /// <summary>
        /// Aborts both service clients and removes their completion handlers so that late replies
        /// are not handled, then releases every field. The control must not be used after this,
        /// because most methods read fields that are now null.
        /// </summary>
        public void Dispose()
        {
            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                this.mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            if (this.mClient != null)
            {
                this.mClient.Abort();
                this.mClient.getCTCLIPMasterCompleted -= new EventHandler<getCTCLIPMasterCompletedEventArgs>(mClient_getCTCLIPMasterCompleted);
                this.mClient.SaveCTCLIPMastCompleted -= new EventHandler<SaveCTCLIPMastCompletedEventArgs>(mClient_SaveCTCLIPMastCompleted);
                mClient = null;
            }
            this.OptionName = null;
            this.tcAction = null;
            this.oldIPAddr = null;
            this.header = null;
            this.lcStr = null;
            this.lcFieldHeader = null;
            this.lnColumnWidth = null;
            this.lcDataType = null;
            this.lcFieldName = null;
            this.lcColumnVisible = null;
            this.lcColumnSummary = null;
            this.tcSubString = null;
            this.lcFilter = null;
            this.lstDetails = null;
            this.lstShortcutInfo = null;
            this.obj1 = null;
            this._listTempCTCL = null;
            this.mTemp = null;
            this.grdColumnGenerate = null;
            this.grConDetails = null;
            this.mBrowseBox = null;
            mSearchBox = null;
        }

        #endregion
    }
}
