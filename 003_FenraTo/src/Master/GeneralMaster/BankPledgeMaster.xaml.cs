/*
 * Maintains bank pledge records on a WPF screen. It loads the records from a master service, pages
 * through them one at a time, and lets the user add, edit, delete, search, browse them in a grid
 * tab and export them to Excel. Toolbar actions arrive through the crud control, whose callbacks
 * set CurrCRUDState before calling the click handlers, and save sends the first letter of that
 * state as the action code. Every service call is asynchronous: a fresh client is stored in
 * mClient, a completion handler is attached, and the fetch, search and lookup handlers detach
 * themselves and then act on the user-state string sent with the request. The last pledge reply is
 * kept in loBankPledge, and browse and export reuse it when it holds more than one row. A separate
 * depository lookup fills the DP ID and DP name fields, and Dispose aborts the clients and
 * releases handlers, lists and controls.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using System.Windows.Interop;
using System.Windows.Input;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using Model;
using System.ServiceModel;
using TalteTra;
using System.Reflection;
using FenraTo.LDErrorWriter;

namespace FenraTo.Master.GeneralMaster
{
    public partial class BankPledgeMaster : BaseControl,IBaseControl
    {
        #region class decalaration
        /// <summary>
        /// Service client for the most recent master-service request. Each request replaces it with
        /// a new client, and the completion handlers detach from whichever client this field holds
        /// when they run.
        /// </summary>
        MasterServiceClient mClient = null;
        /// <summary>
        /// Client used only to record option-history entries for search, export and browse actions;
        /// Dispose aborts it.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Grid window shown as a browse tab. btnBrws_Click replaces it with a new instance on
        /// every browse, so its one-shot double-click handler is attached once per opening.
        /// </summary>
        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Grid used as the export source; GenerateExcelFile replaces it when the loaded list holds
        /// exactly one row.
        /// </summary>
        SearchBox mExcelBox = new SearchBox();
        /// <summary>
        /// Modal pledge search window, filled through mSearchBox_RadioButtonChecked when a letter
        /// button is pressed.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Modal depository lookup window opened from the DP button; its grid rows are DpMasterSC
        /// items.
        /// </summary>
        LDSearchWindow search = new LDSearchWindow();
        /// <summary>
        /// Latest depository rows returned by GetDiectDPmaster, shared by the lookup grid and the
        /// lost-focus check.
        /// </summary>
        List<DpMasterSC> _DpmasterDetails = new List<DpMasterSC>();
        /// <summary>
        /// Helper whose Generate call builds the lookup window's columns; SearchGridColumnGenerator
        /// recreates it on every call.
        /// </summary>
        SearchBox generateCol = null;
        App app = (App)Application.Current;
        #endregion

        #region Global decalaration
        /// <summary>
        /// Role button list from the latest successful pledge reply, reapplied to the crud toolbar
        /// through Helper.RoleButton.
        /// </summary>
        List<string> RolesDet = new List<string>();
        List<ListContainer> mContainer = null;
        List<ListContainer> mListContainer = null;
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Rows from the latest getBankPledgeMaster reply, whatever mode requested them.
        /// FillRecords reuses this list for browse and export when it holds more than one row, and
        /// it stays null until the first reply unpacks.
        /// </summary>
        public List<GetBankPledgeMaster> loBankPledge;

        /// <summary>
        /// Current record number. It starts at 1 and is reset to 1 after cancel and delete, so the
        /// screen returns to the first record.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// ln_MaxRecNo holds the total count the service reports and sizes the pager on Normal
        /// loads.
        /// </summary>
        int ln_MaxRecNo = 0, AddEditBtn = 0;
        /// <summary>
        /// CurrCRUDState is set to Inserted, Updated or Deleted by the crud callbacks. Its first
        /// letter becomes the action code on save, and the full word appears in the success
        /// messages.
        /// </summary>
        string lcFirmumber = string.Empty, lcFinancialYear = string.Empty, CurrCRUDState = string.Empty, lcColumnSummary = string.Empty, lcColorStyle = string.Empty, lco_Str = string.Empty, lo_MsgStr = string.Empty, lcSql = string.Empty;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty, tcSubString = string.Empty;
        string lcColumnWidth = string.Empty, lcFilter = string.Empty;
        string lcDataType = string.Empty;
        string sRepHdr = string.Empty, lcFieldname = string.Empty, lcStr = string.Empty;
        /// <summary>
        /// Values captured from the form just before a save or delete request is built.
        /// </summary>
        string lcPledgeCode = string.Empty, lcPledgeName = string.Empty, lcAgreementNo = string.Empty, lcDPCode = string.Empty, lcDpId = string.Empty, tcMainstring = string.Empty;
        public class BenSegmentSelection
        {
            public string CSEGMENT { get; set; }
        }

        /// <summary>
        /// Mode of the last pledge reply, copied from its user state.
        /// </summary>
        string cCalledFor = string.Empty;
        #endregion

        #region window loaded
        /// <summary>
        /// Builds the form, starts the first Normal load, and wires the lookup window and the crud
        /// callbacks.
        /// </summary>
        public BankPledgeMaster()
        {
            AllowMultipleInstance = false;
            InitializeComponent();

            // The exchange row is made visible only for these two licence values; save sends 0 for
            // the exchange flag whenever the box is not visible.
            if (app.lcLicVal == "BPL-000004" || app.lcLicVal == "MAG-000001")
                lyExchange.Visibility = System.Windows.Visibility.Visible;

            // Fields are cleared and the lookup columns built before FillRecords starts the
            // asynchronous first load. That load's reply binds the first record and sizes the
            // pager.
            ClearControls();
            ShortCutBind();
            SearchGridColumnGenerator();
            FillRecords("Normal");  //Calling to Browse All Details Fromn table by default
            // SearchDone is attached once here; search_Closed removes it and adds it back, so it
            // never stacks.
            search.Closed += search_Closed;
            search.SearchDone += search_SearchDone;
            CrudAction();
        }

        /// <summary>
        /// Builds the three columns of the depository lookup grid from pipe-separated strings. The
        /// nth segment of every string describes the nth column, so all six strings must keep the
        /// same count and order.
        /// </summary>
        public void SearchGridColumnGenerator()
        {
            search.Columns.Clear();
            generateCol = new SearchBox();
            // Clearing the filter makes each opening start with an unfiltered grid.
            search.GridControl.FilterString = string.Empty;

            lcFieldHeader = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcColumnSummary = string.Empty;

            search.Title = "Account Search";

            lcFieldHeader = "Depository Code" + "|" + "Depository Name" + "|" + "Depository Type";
            // Field names bind to the DpMasterSC rows later set as ItemsSource; DpCode and
            // DepositoryName are read back in search_SearchDone.
            lcFieldName = "DpCode" + "|" + "DepositoryName" + "|" + "Depository";
            lcColumnVisible = "Y" + "|" + "Y" + "|" + "Y";
            lcColumnWidth = "150" + "|" + "300" + "|" + "170";
            lcDataType = "C" + "|" + "C" + "|" + "C";
            lcColumnSummary = "N" + "|" + "N" + "|" + "N";
            generateCol.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, search.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Runs when the lookup window reports a pick: the chosen row's DpCode goes into the DP ID
        /// box and its DepositoryName into the DP name box.
        /// </summary>
        void search_SearchDone(bool completedWork)
        {
            if (completedWork == true)
            {
                DpMasterSC obj = search.TableView.DataControl.SelectedItem as DpMasterSC;
                // With no selected row, both boxes keep the empty text that ClientDpBtn_Click gave
                // them.
                if (obj != null)
                {
                    ctxtClientDPID.Text = obj.DpCode;
                    ctxtDPname.Text = obj.DepositoryName;
                }
                search.Hide();
                search.ItemsSource = null;
                search.DataContext = null;
                completedWork = false;
                // The letter-button handler is detached here and attached again in
                // ClientDpBtn_Click on the next opening, keeping one subscription per opening.
                search.RadioButtonChecked -= search_RadioButtonChecked;
            }
        }
        #endregion

        /// <summary>
        /// Connects the shared crud toolbar to this screen's handlers. Each action calls the
        /// matching click handler with null arguments, so those handlers must not read sender or
        /// the event args.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ctxtPledgeCode;
            // Add, Edit and Delete record the state before running their handler, because
            // btnSave_Click and the success messages read CurrCRUDState later.
            crud.AddFunc = new Func<bool>(() => { this.CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; });
            crud.EditFunc = new Func<bool>(() => { this.CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; });
            crud.DeleteFunc = new Func<bool>(() => { this.CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; });
            crud.SaveFunc = new Func<bool>(() => { btnSave_Click(null, null); return true; });
            crud.ValidateFunc = new Func<bool>(Validate);
            crud.ExcelFunc = new Func<bool>(() => { btnExcel_Click(null, null); return true; });
            crud.SearchFunc = new Func<bool>(() => { btnFind_Click(null, null); return true; });
            crud.BrowseFunc = new Func<bool>(() => { btnBrws_Click(null, null); return true; });
            crud.InfoFunc = new Func<bool>((() => { this.InfoClick(); return true; }));
            // Cancel leaves edit mode: it locks the fields, reloads in Normal mode, resets the
            // pager to record 1 and enables the pager again.
            crud.CancelFunc = new Func<bool>(() =>
            {
                EnableDisableControls(true);
                FillRecords("Normal");
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so it runs after the work already pending
                // there.
                MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { ctxtPledgeCode.Focus(); }));
                return true;
            });
        }

        /// <summary>
        /// Setting ShowShortcutKeyInfo to true shows the shortcut grid that ShortCutBind filled.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Validation hook for the crud control. It runs the validation helper over this whole
        /// control, shows the errors and returns false when any field fails.
        /// </summary>
        private bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        #region Browse and Excel Section
        /// <summary>
        /// One-shot handler: it detaches itself, switches to the first tab, reads NRECORDNO from
        /// the double-clicked row and loads that record. A number of 0 or less loads nothing.
        /// </summary>
        void mBrowseBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            mBrowseBox.GridDoubleClickHandler -= mBrowseBox_GridDoubleClickHandler;
            TabControl.SelectedIndex = 0;
            // The row handle from the grid is used directly to read the record number cell.
            int tnRecNo = Convert.ToInt32(mBrowseBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = tnRecNo;

            if (tnRecNo > 0)
                FetchingRecord(tnRecNo, false, string.Empty);
        }

        /// <summary>
        /// Behaves like the browse double-click, but loads the record without a record-number check
        /// and without changing tab.
        /// </summary>
        void mExcelBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            mExcelBox.GridDoubleClickHandler -= mExcelBox_GridDoubleClickHandler;
            int tnRecNo = Convert.ToInt32(mExcelBox.GridControl.GetCellValue(SelectedRecordNo, "NRECORDNO"));
            ln_RecNo = tnRecNo;
            FetchingRecord(tnRecNo, false, string.Empty); // Calling to Show Single table Details to Screen
        }

        //Method for Generate ToolWindow for Browse Section        
        private void GenerateBrowseWindow()
        {
            // Declares the nine browse columns. Each Set call takes one value per column in the
            // same order, so adding a column means adding a value to all six calls.
            this.mBrowseBox.SetTitle("Browse Bank Pledge Master");

            mBrowseBox.SetFieldHeader("Pledge Code",
                                        "Pledge Name",
                                        "Funding Allowed",
                                        "Agreement No.",
                                        "Closure Dt.",
                                        "DP Code",
                                        "DpId",
                                        "Dp Name",
                                        "Prefrence"
                                        );
            mBrowseBox.SetColumnWidth("90",
                                        "200",
                                        "110",
                                        "150",
                                        "90",
                                        "90",
                                        "90",
                                        "120",
                                        "80"
                                        );
            // These names must match the GetBankPledgeMaster properties, since loBankPledge is
            // bound as the grid source.
            mBrowseBox.SetFieldName("CPLEDGEECODE",
                                        "CPLDEGEENAME",
                                        "NFUNDINGALLOWED",
                                        "CAGREENMENTNUMBER",
                                        "DCLOSUREDATE",
                                        "CPLEDGEDPCODE",
                                        "CPLEDGEDPID",
                                        "CDEPOSITORYNAME",
                                        "NPREFERENCE"
                                        );

            // Data type codes run parallel to the columns: C for the text fields, D for the
            // closure date and N codes for the numeric fields.
            mBrowseBox.SetDataType("C",
                                        "C",
                                        "N4",
                                        "C",
                                        "D",
                                        "C",
                                        "C",
                                        "C",
                                        "N"
                                        );

            mBrowseBox.SetColumnVisible("Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y",
                                        "Y"
                                        );

            mBrowseBox.SetColumnSummary("N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N",
                                        "N"
                                        );
        }

        private void GenerateExcelWindow()
        {
            // Declares the same nine columns as GenerateBrowseWindow, so an export matches what
            // browse shows; the two methods have to be changed together.
            this.mExcelBox.SetTitle("Browse Bank Pledge Master");

            mExcelBox.SetFieldHeader("Pledge Code",
                                     "Pledge Name",
                                     "Funding Allowed",
                                     "Agreement No.",
                                     "Closure Dt.",
                                     "DP Code",
                                     "DpId",
                                     "Dp Name",
                                     "Prefrence"
                                     );
            mExcelBox.SetColumnWidth("90",
                                     "200",
                                     "110",
                                     "150",
                                     "90",
                                     "90",
                                     "90",
                                     "120",
                                     "80"
                                     );
            mExcelBox.SetFieldName("CPLEDGEECODE",
                                     "CPLDEGEENAME",
                                     "NFUNDINGALLOWED",
                                     "CAGREENMENTNUMBER",
                                     "DCLOSUREDATE",
                                     "CPLEDGEDPCODE",
                                     "CPLEDGEDPID",
                                     "CDEPOSITORYNAME",
                                     "NPREFERENCE"
                                     );

            mExcelBox.SetDataType("C",
                                     "C",
                                     "N4",
                                     "C",
                                     "D",
                                     "C",
                                     "C",
                                     "C",
                                     "N"
                                     );

            mExcelBox.SetColumnVisible("Y",
                                     "Y",
                                     "Y",
                                     "Y",
                                     "Y",
                                     "Y",
                                     "Y",
                                     "Y",
                                     "Y"
                                     );

            mExcelBox.SetColumnSummary("N",
                                     "N",
                                     "N",
                                     "N",
                                     "N",
                                     "N",
                                     "N",
                                     "N",
                                     "N"
                                     );
        }

        //For Browse Window
        void mSearchBox_SearchDone(bool completedWork)
        {
            // Handles a pick in the pledge search. The focused row's list index is checked first;
            // the row's NRECORDNO then moves the pager, and its trimmed pledge code drives the
            // fetch.
            if (completedWork == true)
            {
                int rowIndex = Convert.ToInt32(mSearchBox.GridControl.GetListIndexByRowHandle(mSearchBox.TableView.FocusedRowHandle));
                // A negative index means no data row is focused, so nothing is loaded, but the
                // window is still hidden below.
                if (rowIndex >= 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Bank Pledge Master - Search Click - Pledgee Code :- " + lcPledgeCode, 2629);


                    GetBankPledgeMaster row = mSearchBox.GridControl.SelectedItem as GetBankPledgeMaster;
                    // The pager text and current record are set before the fetch, so the pager
                    // shows the picked row's position.
                    ln_RecNo = Convert.ToInt32(mSearchBox.GridControl.GetCellValue(mSearchBox.TableView.FocusedRowHandle, "NRECORDNO"));
                    myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                    myPager._CurrRec = ln_RecNo.Value;
                    lcPledgeCode = row.CPLEDGEECODE.Trim();

                    // Passing record 0 with SearchRecord true asks the service to fetch by pledge
                    // code rather than by position.
                    FetchingRecord(0, true, lcPledgeCode);
                }
            }
            // Runs whether or not a row was picked. The letter-button handler is detached here,
            // and btnFind_Click attaches it again.
            mSearchBox.Hide();
            mSearchBox.DataContext = null;
            completedWork = false;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
        }

        /// <summary>
        /// Builds the five columns of the pledge search grid from pipe-separated strings. The call
        /// goes through mBrowseBox, but the columns are written into mSearchBox's grid, which is
        /// passed as the target.
        /// </summary>
        public void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                this.mSearchBox.Title = "Account Search";

                lcFieldHeader = "PLEDGE CODE" + "|" + "PLEDGE NAME" + "|" + "PLEDGE DPCODE" + "|" + "PLEDGE DPID" + "|" + "DP NAME";
                lcFieldName = "CPLEDGEECODE" + "|" + "CPLDEGEENAME" + "|" + "CPLEDGEDPCODE" + "|" + "CPLEDGEDPID" + "|" + "CDEPOSITORYNAME";
                lcColumnVisible = "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y" + "|" + "Y";
                lcColumnWidth = "90" + "|" + "150" + "|" + "110" + "|" + "110" + "|" + "150" + "";
                lcDataType = "C" + "|" + "C" + "|" + "C" + "|" + "C" + "|" + "C";
                lcColumnSummary = "N" + "|" + "N" + "|" + "N" + "|" + "N" + "|" + "N";
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception notification) { MessageHelper.Show(notification.Message); }
        }

        // Method for Generating Excel File
        public void GenerateExcelFile()
        {
            try
            {
                // A null list means no pledge reply has unpacked yet, which is reported as nothing
                // to export.
                if (loBankPledge!=null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Bank Pledge Master - Excel Click", 2629);


                    // With exactly one row in memory, a fresh export grid is built and opened, and
                    // FillRecords("Excel") asks the service for the rows. The export itself then
                    // runs in mClient_getBankPledgeMasterCompleted.
                    if (loBankPledge.Count == 1)
                    {
                        mExcelBox = new SearchBox();
                        if (this.mExcelBox.GridControl.ItemsSource == null)
                        {
                            GenerateExcelWindow();
                            mExcelBox.Open(true);
                            FillRecords("Excel");
                        }
                    }
                    else
                    {
                        // With more than one row, the grid that mExcelBox already holds is
                        // exported directly, with a header naming the current financial year, and
                        // its filter is cleared afterwards. A list of zero rows matches neither
                        // branch, so nothing is exported and no message appears.
                        if (loBankPledge != null && loBankPledge.Count > 1)
                        {
                            sRepHdr = "Bank Pledge Master Details For F.Y." + CurrentCompany.FinancialYear;
                            lcFieldname = "CPLDEGEENAME";
                            lcColorStyle = "Cyan";

                            // The result string returned by ExportDataGrid is shown only when it
                            // is not blank.
                            lcStr = ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "BankPledgeMaster", "BankPledgeMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                            mExcelBox.GridControl.FilterString = string.Empty;

                            if (!String.IsNullOrWhiteSpace(lcStr))
                                MessageHelper.Show(lcStr, "Export Done");
                        }
                    }
                }
                else
                {
                    MessageHelper.Show("No Record Found for Export to Excel.");
                }
            }
            catch (Exception e)
            {
                // Errors are only logged, so a failed export shows the user nothing.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Controls Enabling,Disabling and Clear during each action's
        /// <summary>
        /// true locks every entry field for viewing, and false opens them for Add or Edit. The DP
        /// ID box is also disabled while locked; it is the only field switched through IsEnabled as
        /// well.
        /// </summary>
        public void EnableDisableControls(bool cStatus)
        {
            try
            {
                ctxtPledgeCode.IsReadOnly = cStatus;
                ctxtPledgeName.IsReadOnly = cStatus;
                ntxtFundingAllowed.IsReadOnly = cStatus;
                ctxtAgreementNumber.IsReadOnly = cStatus;
                ddpClosureDate.IsReadOnly = cStatus;
                ctxtClientDPcode.IsReadOnly = cStatus;
                ctxtClientDPID.IsEnabled = !cStatus;
                ctxtClientDPID.IsReadOnly = cStatus;
                ctxtDPname.IsReadOnly = cStatus;
                ntxtPreference.IsReadOnly = cStatus;
                ntxtExchange.IsReadOnly = cStatus;
            }
            catch (Exception exc)
            {
                MessageHelper.Show("01~Error Description : " + exc.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        public void ClearControls()
        {
            try
            {
                // Blanks the nine entry fields. The exchange checkbox is not touched, so it keeps
                // its last value.
                ctxtPledgeCode.Text = string.Empty;
                ctxtPledgeName.Text = string.Empty;
                ntxtFundingAllowed.Text = string.Empty;
                ctxtAgreementNumber.Text = string.Empty;
                ddpClosureDate.Text = string.Empty;
                ctxtClientDPcode.Text = string.Empty;
                ctxtClientDPID.Text = string.Empty;
                ctxtDPname.Text = string.Empty;
                ntxtPreference.Text = string.Empty;

            }
            catch (Exception exce)
            {
                MessageHelper.Show("01~Error Description : " + exce.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region validation section
        public Boolean ValidateControls()
        {
            // Only the pledge code is required here. On failure the crud transaction is cancelled
            // before the message is shown, and false is returned.
            Boolean lb_Status = false;
            lo_MsgStr = string.Empty;
            lb_Status = true;

            if (string.IsNullOrWhiteSpace(ctxtPledgeCode.Text))
            {
                lo_MsgStr = "Beneficiary DP ID cannot be Left Empty" + Environment.NewLine;
            }


            if (lo_MsgStr != string.Empty)
            {

                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                lb_Status = false;
            }
            else
            {
                lb_Status = true;
            }
            return lb_Status;
        }
        #endregion

        #region fillGrid Section
        /// <summary>
        /// Loads pledge rows for a mode. Normal and Search go straight to the service. Browse and
        /// Excel reuse loBankPledge when it holds more than one row; otherwise they show the
        /// loading panel and go to the service with the record filter on.
        /// </summary>
        public void FillRecords(string cCalledFor)
        {
            try
            {

                lcSql = string.Empty;
                bool lbRecordFilter = false;
                bool lbSearchBox = false;

                // The pledge code is cleared, so every request sent from here carries an empty
                // code, and lbSearchBox stays false.
                lcPledgeCode = string.Empty;

                IsLoading = true;
                // The form is locked while loading, so nothing can be edited before the reply
                // binds it again.
                EnableDisableControls(true);

                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // Example: if the last reply held 5 rows, Browse binds those 5 at once and
                    // returns without a service call; if it held 1 row, the loading panel is shown
                    // and the service is asked again.
                    if (loBankPledge.Count > 1)
                    {
                        IsLoading = false;
                        if (cCalledFor == "Browse")
                        {
                            this.IsLoading = false;
                            mBrowseBox.GridControl.ShowLoadingPanel = false;
                            mBrowseBox.GridControl.ItemsSource = loBankPledge;
                            mBrowseBox.GridView.ReportCode = "756";
                            if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                                AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = false;
                            mExcelBox.GridControl.ItemsSource = loBankPledge;
                        }
                        return;
                    }
                    else
                    {
                        if (cCalledFor == "Browse")
                        {
                            mBrowseBox.GridControl.ShowLoadingPanel = true;
                        }
                        else if (cCalledFor == "Excel")
                        {
                            mExcelBox.GridControl.ShowLoadingPanel = true;
                        }
                    }

                    lbRecordFilter = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                    lbRecordFilter = true;

                // The record number is null, and the mode travels as the user state, which
                // mClient_getBankPledgeMasterCompleted reads to decide what to do with the reply.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBankPledgeMasterCompleted += new EventHandler<getBankPledgeMasterCompletedEventArgs>(mClient_getBankPledgeMasterCompleted);
                mClient.getBankPledgeMasterAsync(null, lbRecordFilter, lbSearchBox, lcPledgeCode, cCalledFor);
            }
            catch (Exception exc)
            {
                MessageHelper.Show("01~Error Description : " + exc.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // Calling to Web Service for Fatching Detail Information
        public void FetchingRecord(int? nRecordNo, bool SearchRecord, string lcPledgeCode)
        {
            // Loads one record, either by position (nRecordNo with SearchRecord false) or by
            // pledge code (SearchRecord true). The Fetching user state makes the completion bind
            // the first row of the reply without setting up the pager again.
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getBankPledgeMasterCompleted += new EventHandler<getBankPledgeMasterCompletedEventArgs>(mClient_getBankPledgeMasterCompleted);
                mClient.getBankPledgeMasterAsync(nRecordNo, false, SearchRecord, lcPledgeCode, "Fetching");
            }
            catch (Exception exc)
            {
                MessageHelper.Show("01~Error Description : " + exc.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Search Control Section
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            // Runs a pledge-name search for the letter button pressed; the button's content text
            // picks the condition string sent to SearchBankPledgeMaster.
            mClient = ServiceFactory.CreateMasterClient();
            tcSubString = string.Empty;
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;  //Event Call To Fill the Grid for Search Details About A,B,C. etc.
            SearchColumnGenerator();

            lcFilter = ((ContentControl)sender).Content.ToString();
            // Refresh and Confirm send no query.
            if ((lcFilter != "Refresh" && lcFilter != "Confirm"))
            {
                // All sends an empty condition. 0-9 matches names whose first character code is
                // below 65 or above 90, that is, not an upper-case A to Z. Any other label matches
                // names starting with it, with single quotes doubled, so a label of O' is sent as
                // O''.
                if (lcFilter == "All")
                    tcSubString = string.Empty;
                else if (lcFilter == "0-9")
                    tcSubString = "And (ascii(Substr( tblPledgeedetails.cPldegeename, 1, 1)) < 65 or ascii(Substr( tblPledgeedetails.cPldegeename, 1, 1)) > 90) Order By  tblPledgeedetails.cPldegeename ";
                else
                    tcSubString = "And  tblPledgeedetails.cPldegeename like '" + lcFilter.Replace("'", "''") + "%' Order By  tblPledgeedetails.cPldegeename ";

                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mClient.SearchBankPledgeMasterCompleted +=new EventHandler<SearchBankPledgeMasterCompletedEventArgs>(mClient_SearchBankPledgeMasterCompleted);
                mClient.SearchBankPledgeMasterAsync(string.Empty, tcSubString, "Button");
                // The loading panel is switched off again only by a successful reply in
                // mClient_SearchBankPledgeMasterCompleted.
                mSearchBox.GridControl.ShowLoadingPanel = true;

            }
        }

        void mClient_SearchBankPledgeMasterCompleted(object sender, SearchBankPledgeMasterCompletedEventArgs e)
        {
            // Unpacks the compressed reply: the first container's ListItem holds the
            // GetBankPledgeMaster rows, which fill the grid after its columns are rebuilt.
            mClient.SearchBankPledgeMasterCompleted -= mClient_SearchBankPledgeMasterCompleted;
            mListContainer = null;
            // ErrorHandle has to pass before Execute unpacks the result; when either one fails,
            // the grid and loading panel are left as they were.
            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                List<GetBankPledgeMaster> mSearchDetails = DeCompressor.Execute<List<GetBankPledgeMaster>>(mListContainer[0].ListItem, "");
                mSearchBox.Columns.Clear();
                SearchColumnGenerator();
                if (mSearchDetails.Count > 0)
                {
                    mSearchBox.ItemsSource = mSearchDetails;
                }
                else
                {
                    // An empty result clears the grid before the No Data Found message is shown.
                    mSearchBox.ItemsSource = null;
                    MessageHelper.Show("No Data Found", "Data");
                }

                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        }

        #endregion
        #region Toolbar Button Events
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            // A null DataContext means no record has been bound yet, which the fetch completion
            // does only when the service returned rows; browse is refused in that case.
            if (LayoutRoot.DataContext == null)
            {
                var reason = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                this.crud.CommitTransaction();
                ctxtPledgeCode.Focus();
            }
            else
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Inspection Reports - Bank Pledge Master - Browse Click", 2629);
                IsLoading = true;

                // A new SearchBox on every browse keeps the double-click handler to one
                // subscription, since the handler detaches itself after one use.
                mBrowseBox = new SearchBox();
                mBrowseBox.GridDoubleClickHandler += mBrowseBox_GridDoubleClickHandler;
                GenerateBrowseWindow();
                mBrowseBox.Open(true);
                mBrowseBox.GridControl.ShowLoadingPanel = true;
                FillRecords("Browse");
            }
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            // Refresh reloads in Normal mode, which sets up the pager again from the new total.
            FillRecords("Normal");
        }

        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            lcPledgeCode=ctxtPledgeCode.Text;
            lcPledgeName=ctxtPledgeName.Text;
            double lcAllowedFunding;
            lcAgreementNo=ctxtAgreementNumber.Text;
            DateTime lcClosureDate=ddpClosureDate.DateTime;
            lcDPCode=ctxtClientDPcode.Text;
            lcDpId =ctxtClientDPID.Text;
            int lcPreference;
            // Both numbers are parsed before any request is sent. For example, funding 2500.75
            // with preference 1 passes, while an empty preference cancels the transaction and
            // stops here.
            if (!double.TryParse(ntxtFundingAllowed.Text, out lcAllowedFunding) || !int.TryParse(ntxtPreference.Text, out lcPreference))
            {
                crud.CancelTransaction();
                MessageHelper.Show("Funding Allowed and Preference must be numeric");
                return;
            }

            mClient = ServiceFactory.CreateMasterClient();
            // Reply convention: a result starting with 99 means success. Any other result carries
            // its message from the fourth character on, so a result of 12~Bad shows Bad.
            mClient.BankPledgeUpdateDeleteCompleted += (src, s) =>
            {
                if (s.Error != null)
                {
                    MessageHelper.Show(s.Error);
                }
                else
                {
                    // A blank result with no error shows nothing and leaves the form as it is.
                    if (!string.IsNullOrWhiteSpace(s.Result))
                    {
                        if (s.Result.Substring(0, 2) == "99")
                        {
                            MessageHelper.Show("Record " + CurrCRUDState + " Successfully", Convert.ToString(CurrCRUDState));
                            // On success the form is cleared and then reloaded in Normal mode,
                            // which binds the first record and locks the fields.
                            ClearControls();
                            FillRecords("Normal");
                            EnableDisableControls(true);
                            ctxtPledgeCode.Focus();
                        }
                        else
                        {
                            crud.CancelTransaction();
                            MessageHelper.Show(s.Result.Substring(3));
                        }
                    }
                }
            };
            // Exchange flag: 1 when the visible box is checked, and 0 when it is unchecked or
            // hidden.
            mClient.BankPledgeUpdateDeleteAsync(CurrCRUDState.Substring(0, 1), lcPledgeCode, lcPledgeName, lcAllowedFunding, lcAgreementNo, lcClosureDate, lcDPCode, lcDpId, lcPreference, ntxtExchange.IsVisible ? Convert.ToInt32(ntxtExchange.IsChecked) : 0);
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // Caches the firm number and financial year when the control loads.
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            // Opens a blank record with all fields editable and the closure date defaulted to now.
            // The DP name stays read-only because it is filled from the DP lookup.
            ClearControls();
            EnableDisableControls(false);
            ddpClosureDate.DateTime = DateTime.Now;
            ctxtDPname.IsReadOnly = true;

            ctxtPledgeCode.Focus();

        }

        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // Edit needs a bound record. The pledge code and name stay read-only, so an update
            // keeps the same code, and focus starts at Funding Allowed.
            if (LayoutRoot.DataContext == null)
            {
                var reason = MessageHelper.Show("No Detail Found for Edit", "No Data", MsgBoxBtnType.Ok);
                this.crud.CommitTransaction();
                ctxtDPname.Focus();
            }
            else
            {
                EnableDisableControls(false);
                ctxtPledgeCode.IsReadOnly = true;
                ctxtPledgeName.IsReadOnly = true;

                ntxtFundingAllowed.Focus();
            }
            
        }

        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            // Delete needs a bound record. It sends action D with the pledge code and closure
            // date, and blank or zero values for everything else.
            if (LayoutRoot.DataContext == null)
            {
                var reason = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                this.crud.CommitTransaction();
                ctxtDPname.Focus();
            }
            else
            {
                lcPledgeCode = ctxtPledgeCode.Text;
                DateTime lcClosureDate = ddpClosureDate.DateTime;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.BankPledgeUpdateDeleteCompleted += (src, s) =>
                {
                    // Unlike save, a blank result counts as success here, because only a non-blank
                    // result that does not start with 99 is treated as an error.
                    if (s.Error != null)
                    {
                        MessageHelper.Show(s.Error);
                        crud.CancelTransaction();
                    }
                    else if (!string.IsNullOrWhiteSpace(s.Result) && s.Result.Substring(0, 2) != "99")
                    {
                        crud.CancelTransaction();
                        MessageHelper.Show(s.Result.Substring(3));
                    }
                    else
                    {

                        MessageHelper.Show("Record " + CurrCRUDState + " Successfully", Convert.ToString(CurrCRUDState));
                        ClearControls();
                        // After a delete the screen goes back to record 1 and reloads, which also
                        // sets up the pager again.
                        ln_RecNo = 1;
                        FillRecords("Normal");
                        EnableDisableControls(true);
                    ctxtPledgeCode.Focus();
                    }
                };
                mClient.BankPledgeUpdateDeleteAsync("D", lcPledgeCode, "", 0, "", lcClosureDate,"","",0,0);
            }
        }

        //This is for show Search Window
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            // Opens the pledge search modally. Each handler is removed before it is added, so
            // repeated openings leave exactly one subscription of each.
            if (LayoutRoot.DataContext == null)
            {
                var reason = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                this.crud.CommitTransaction();
                ctxtPledgeCode.Focus();
            }
            else
            {
                this.mSearchBox.Title = "Account Search";
                this.mSearchBox.Closed -= mSearchBox_Closed;
                this.mSearchBox.Closed += mSearchBox_Closed;
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
                mSearchBox.SearchDone += mSearchBox_SearchDone;
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
                mSearchBox.ShowDialog();
            }
        }

        void mSearchBox_Closed(object sender, EventArgs e)
        {
            // Closing leaves SearchDone attached once and detaches the letter handler until
            // btnFind_Click adds it again.
            mSearchBox.SearchDone -= mSearchBox_SearchDone;
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.SearchDone += mSearchBox_SearchDone;
        }
        #endregion

        #region All Key Down events & Popup Opening, Closing Events
        private void cbSegmentSelection_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the combo's popup from the keyboard.
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cbCombo = (ComboBoxEdit)sender;
                cbCombo.ShowPopup();
            }
        }

        private void cbProductCategory_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the popup: it closes the popup when it is open and opens it otherwise.
            if (e.Key == Key.Space)
            {
                PopupBaseEdit cbPopupBase = (PopupBaseEdit)sender;

                if (cbPopupBase.IsPopupOpen == true)
                {
                    ComboBoxEdit cbDrCategory = (ComboBoxEdit)sender;
                    cbDrCategory.ClosePopup();
                }
                else
                {
                    ComboBoxEdit cbDrCategory = (ComboBoxEdit)sender;
                    cbDrCategory.ShowPopup();
                }
            }
        }

        private void cbMarginExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ComboBoxEdit cbCmSegment = (ComboBoxEdit)sender;
                cbCmSegment.ShowPopup();
            }
        }

        private void ComboPopupOpening(object sender, OpenPopupEventArgs e)
        {
            // Read-only combos refuse to open. The exact type comparison means subclasses of
            // ComboBoxEdit are not affected.
            if (typeof(ComboBoxEdit) == sender.GetType())
            {
                ComboBoxEdit cboSender = (ComboBoxEdit)sender;

                if (cboSender.IsReadOnly == true)
                {
                    cboSender.CancelPopup();
                }
            }
        }
        #endregion

        #region MyPager Event

        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Each pager page is one record, and the new page number is fetched as the record
            // number; for example, page 3 fetches record 3.
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo, false, string.Empty);
        }

        #endregion

        #region Designed as per LD View
        private void ClientDpBtn_Click(object sender, RoutedEventArgs e)
        {
            // Opens the depository lookup with both DP fields cleared, rebuilding its columns and
            // attaching the letter handler, which search_SearchDone and search_Closed detach
            // again.
            ctxtClientDPID.Text = string.Empty;
            ctxtDPname.Text = string.Empty;
            SearchGridColumnGenerator();
            search.RadioButtonChecked += search_RadioButtonChecked;
            search.ShowDialog();
        }

        void search_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Old rows are cleared before a new query. tcMainstring starts empty, so Refresh
                // further down sends an empty condition and reloads every depository.
                search.DataContext = null;
                search.ItemsSource = null;
                tcMainstring = string.Empty;
                lcFilter = ((ContentControl)sender).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    // Same letter rules as the pledge search, applied to the depository code: 0-9
                    // picks codes whose first character code lies outside 65 to 90, and quotes in
                    // the label are doubled.
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    else if (lcFilter == "0-9")
                        tcMainstring = " and (ascii(substr(tblDpmaster.cdpcode, 1,1)) < 65 or ascii(substr(tblDpmaster.cdpcode, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + " and tblDpmaster.cdpcode like '" + lcFilter.Replace("'", "''") + "%' ";


                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDiectDPmasterCompleted += new EventHandler<GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                    mClient.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                    search.GridControl.ShowLoadingPanel = true;

                }
                if (lcFilter == "Refresh")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;

                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetDiectDPmasterCompleted += new EventHandler<GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                    mClient.GetDiectDPmasterAsync(tcMainstring, "DpSerch");
                    search.GridControl.ShowLoadingPanel = true;

                }
            }
            catch (Exception exc)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void search_Closed(object sender, EventArgs e)
        {
            // Leaves SearchDone attached once, detaches the letter handler, and sets ItemsSource
            // to an empty string.
            search.SearchDone -= search_SearchDone;
            search.RadioButtonChecked -= search_RadioButtonChecked;
            search.SearchDone += search_SearchDone;
            search.ItemsSource = string.Empty;
        }

        private void ctxtClientDPID_LostFocus(object sender, RoutedEventArgs e)
        {
            // Checks a typed DP code when the box loses focus, and an empty box sends nothing. The
            // code is trimmed, quote-doubled and matched exactly, and the DpLost user state routes
            // the reply.
            if (!string.IsNullOrEmpty(ctxtClientDPID.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetDiectDPmasterCompleted += new EventHandler<GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                mClient.GetDiectDPmasterAsync(" and tblDpmaster.cdpcode = '" + ctxtClientDPID.Text.Trim().Replace("'", "''") + "' ", "DpLost");
                IsLoading = true;
            }
        }

        void mClient_GetDiectDPmasterCompleted(object sender, GetDiectDPmasterCompletedEventArgs e)
        {
            // Serves both lookup paths, told apart by the user state: DpSerch fills the lookup
            // grid, and DpLost fills the DP name from the first matching row.
            try
            {
                // Loading indicators are cleared first, so they end even when the reply fails to
                // unpack.
                IsLoading = false;
                mClient.GetDiectDPmasterCompleted -= mClient_GetDiectDPmasterCompleted;
                mContainer = null;
                search.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    _DpmasterDetails = DeCompressor.Execute<List<DpMasterSC>>(mContainer[0].ListItem, "");
                    if (e.UserState == "DpSerch")
                    {
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            // The grid gets a copy made by ToList rather than _DpmasterDetails
                            // itself.
                            search.ItemsSource = _DpmasterDetails.ToList();
                        }
                        else
                        {
                            search.ItemsSource = _DpmasterDetails;
                            MessageHelper.Show("No data found", "No Data");
                            return;
                        }



                    }
                    else if (e.UserState == "DpLost")
                    {
                        // A match moves focus on to Preference; no match blanks the DP name and
                        // shows a message tied to the DP ID box.
                        if (_DpmasterDetails.Count > 0 && _DpmasterDetails != null)
                        {
                            ctxtDPname.Text = _DpmasterDetails.FirstOrDefault().DepositoryName;
                            ntxtPreference.Focus();
                        }
                        else
                        {
                            ctxtDPname.Text = string.Empty;
                            MessageHelper.Show("DPID '" + ctxtClientDPID.Text + "' not found", "No Data", ctxtClientDPID);
                            return;
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        //Calling to Web Service for Bringing All Column Name and Values        
        void mClient_getBankPledgeMasterCompleted(object sender, getBankPledgeMasterCompletedEventArgs e)
        {
            // Routes every pledge reply by its user state. Browse fills the browse tab, Excel
            // fills and exports the export grid, and every other mode binds the first row to the
            // form; Normal also sizes the pager from the reported total.
            mClient.getBankPledgeMasterCompleted -= mClient_getBankPledgeMasterCompleted;
            cCalledFor = e.UserState.ToString();

            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<GetBankPledgeMaster>>(e.Result, out loBankPledge))
            {
                // Role buttons come with each successful reply and are applied to the toolbar
                // again each time.
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);

                // An empty reply keeps the previous total.
                if (loBankPledge.Count > 0)
                    ln_MaxRecNo = e.vCount;

                if (cCalledFor == "Normal")
                    myPager.InitializePager(ln_MaxRecNo);

                //For Browse Button Part
                if (e.UserState.Equals("Browse"))
                {
                    if (loBankPledge.Count > 0)
                    {
                        IsLoading = false;
                        mBrowseBox.GridControl.ItemsSource = loBankPledge;
                        mBrowseBox.GridView.ReportCode = "756";
                        if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                            AddTabItem(mBrowseBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                    }
                }

                //For Excel Button Part
                else if (e.UserState.Equals("Excel"))
                {
                    // The rows are bound before ExportDataGrid runs, so the export reflects this
                    // reply; this is the path GenerateExcelFile takes when one row was in memory.
                    mExcelBox.GridControl.ItemsSource = loBankPledge;

                    sRepHdr = "Bank Pledge Master Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "CPLDEGEENAME";
                    lcColorStyle = "Cyan";

                    lcStr = ExportToExcel.ExportDataGrid(mExcelBox.GridControl, "BankPledgeMaster", "BankPledgeMaster", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);
                    mExcelBox.GridControl.FilterString = string.Empty;

                    if (!String.IsNullOrWhiteSpace(lcStr))
                        MessageHelper.Show(lcStr, "Export Done");
                }

                else
                {
                    if (loBankPledge.Count() > 0)
                    {
                        LayoutRoot.DataContext = loBankPledge[0];
                        // The closure date is copied into the date editor explicitly, in addition
                        // to setting the DataContext.
                        ddpClosureDate.DateTime = loBankPledge[0].DCLOSUREDATE;
                    }
                }
            }
            // Reached for failed replies too, so loading always ends. A Browse reply turns off the
            // browse grid's panel, and any other reply turns off the export grid's panel.
            IsLoading = false;

            //For Browse Button Part
            if (e.UserState.Equals("Browse"))
            {
                mBrowseBox.GridControl.ShowLoadingPanel = false;
            }

            //For Excel Button Part
            else
            {
                mExcelBox.GridControl.ShowLoadingPanel = false;
            }

        }


        void mClient_GetBeneficiaryDetailsCompleted(object sender, GetBeneficiaryDetailsCompletedEventArgs e)
        {

            // Handles a GetBeneficiaryDetails reply. On error it enables the pager again and
            // cancels the transaction; on success the message title is Update when CurrCRUDState
            // is Updated and Insert otherwise.
            mClient.GetBeneficiaryDetailsCompleted -= mClient_GetBeneficiaryDetailsCompleted;

            if (e.Error != null)
            {
                IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
            }
            else
            {
                IsLoading = false;
                var reason = MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState == "Updated" ? "Update" : "Insert", MsgBoxBtnType.Ok);

                if (reason == ErrorWindow.Result.Ok && CurrCRUDState == "Inserted")
                    MyExtendedMethods.BeginInvoke(Dispatcher, new Action(() => { ctxtPledgeCode.Focus(); }));

                EnableDisableControls(true);
                ctxtPledgeCode.IsEnabled = true;

                // After an insert the form is cleared and left editable with the pager off, ready
                // for the next entry; after a delete the first record is reloaded and the role
                // buttons are applied again.
                if (CurrCRUDState == "Inserted")
                {
                    ClearControls();
                    myPager.IsEnabled = false;
                    crud.CancelTransaction();
                    EnableDisableControls(false);
                    ctxtPledgeCode.IsEnabled = true;
                    ctxtPledgeCode.Focus();
                }
                else if (CurrCRUDState == "Deleted")
                {
                    this.crud.CancelTransaction();
                    ClearControls();
                    ln_RecNo = 1;
                    FillRecords("Normal");
                    EnableDisableControls(true);
                    ctxtPledgeCode.IsEnabled = true;
                    this.crud.CancelTransaction();
                    Helper.RoleButton(crud, RolesDet);
                }
            }
        }

        public string GetTitle()
        {
            // Title shown for this screen.
            return "Bank Pledge Master";
        }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Control focused by default: the pledge code box.
            get { return this.ctxtPledgeCode; }
        }

        public void Dispose()
        {
            // Releases the screen: it aborts both service clients, detaches handlers from the
            // clients, windows, pager and controls, and nulls the cached lists, strings and named
            // controls.
            if (this.mClient != null)
            {
                this.mClient.Abort();
                this.mClient.GetDiectDPmasterCompleted -= new EventHandler<GetDiectDPmasterCompletedEventArgs>(mClient_GetDiectDPmasterCompleted);
                this.mClient.SearchBankPledgeMasterCompleted -= mClient_SearchBankPledgeMasterCompleted;
                this.mClient.GetBeneficiaryDetailsCompleted -= new EventHandler<GetBeneficiaryDetailsCompletedEventArgs>(mClient_GetBeneficiaryDetailsCompleted);
                this.mClient.getBankPledgeMasterCompleted -= mClient_getBankPledgeMasterCompleted;
                this.mClient.BankPledgeUpdateDeleteCompleted -= (src, s) =>
                {

                };
                this.mClient = null;
            }
            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory = null;
            }

            loBankPledge=null;
            RolesDet=null;
            mContainer=null;
            mListContainer=null;
            _DpmasterDetails=null;
          lstShortcutInfo=null;
          

         lcFirmumber=lcFinancialYear = null;
        CurrCRUDState = null;
         lcFieldHeader = null;
         lcFieldName = null;
         lcColumnVisible = null;
         lcColumnWidth = null;
         lcDataType = null;
         lcColumnSummary = null;
         lcPledgeCode = null;
         sRepHdr = null;
         lcFieldname = null;
         lcColorStyle = null;
         lcStr = null;
         lo_MsgStr = null;
         lcSql = null;
         tcSubString = null;
         lcFilter = null;
         lcPledgeName = null;
         lcAgreementNo = null;
         lcDPCode = null;
         lcDpId = null;
         tcMainstring = null;
         cCalledFor = null;
            // The search window's handlers are detached and its grid emptied before the reference
            // is dropped.
            if (mSearchBox != null){
                this.mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                this.mSearchBox.Closed -= mSearchBox_Closed;
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
                this.mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                this.mSearchBox = null;
            }
            if (mExcelBox != null)
            {
                mExcelBox.GridDoubleClickHandler -= mExcelBox_GridDoubleClickHandler;
            }
            if (search != null)
            {
                search.RadioButtonChecked -= search_RadioButtonChecked;
                search.Closed -= search_Closed;
            }
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            this.Loaded -= UserControl_Loaded;
            ClientDpBtn.Click -= ClientDpBtn_Click;
            ctxtClientDPID.LostFocus -= ctxtClientDPID_LostFocus;
            mBrowseBox.GridDoubleClickHandler -= mBrowseBox_GridDoubleClickHandler;
            mBrowseBox = null;
            mExcelBox = null;
            search = null;
            this._CurrCRUDControl = null;
            // Resetting _contentLoaded lets the generated InitializeComponent load the XAML again
            // if it is called.
            this._contentLoaded = false;
            this.crud = null;
            this.ctxtPledgeCode = null;
            this.LayoutRoot = null;
            this.loBankPledge = null;
            this.myPager = null;
            this.layoutGroup1 = null;
            this.layoutItem1 = null;
            this.layoutGroup2 = null;
            this.layoutItem2 = null;
            this.layoutItem3 = null;
            this.ctxtPledgeName = null;
            this.ntxtFundingAllowed = null;
            this.layoutItem33 = null;
            this.ctxtAgreementNumber = null;
            this.ddpClosureDate = null;
            this.layoutItem4 = null;
            this.ctxtClientDPcode = null;
            this.layoutItem5 = null;
            this.ctxtClientDPID = null;
            this.ClientDpBtn = null;
            this.layoutItem6 = null;
            this.ntxtExchange = null;
            generateCol = null;
            lyExchange = lyPreference = null;
            ctxtDPname = null;
            ntxtPreference = null;
        }

        #region Function to bind data into Shortcut Key Window Grid
        private void ShortCutBind()
        {
            // Fills the shortcut help grid with eight actions and their Alt keys. Only the first
            // three entries carry the screen key in STr4.
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data",STr4= "BANKPLEDGEMASTER" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data" ,STr4= "BANKPLEDGEMASTER"});
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data" ,STr4= "BANKPLEDGEMASTER"});
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion
    }


}
