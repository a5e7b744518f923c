/*
 * A WPF user control that keeps a list of branch-group records for one of two modes, chosen by the
 * option name given to the constructor: "brHOBranchMa1955" (branch code plus admin group code) or
 * "brGeneralMas2314" (one front code). The constructor wires the toolbar callbacks and starts an
 * asynchronous load through the master service; the load's completion handler fills lstRecs, sizes
 * the pager and shows the first record. Pager moves, search picks and Cancel all go through
 * FetchingRecord, which finds a record by its NROWNUMBER. Add and Edit set cAction, Save sends it
 * with the insert call, and the insert completion handler reads it to pick its message. A
 * successful insert or delete reloads the whole list from the service.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Editors.DataPager;
using Model;
using DevExpress.Xpf.Grid;
using System.Data;
using System.Reflection;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Office.Internal;
using DevExpress.XtraRichEdit.Export.Ws;
using AppControls;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.MasterProxy;
using TalteTra;

namespace FenraTo.Master.BranchMaster
{
    public partial class BranchGrpMaster : BaseControl, IBaseControl
    {
        #region Global area
        string OptionName = string.Empty;
        /// <summary>
        /// Last index reported by the pager, passed straight to FetchingRecord as a record number.
        /// </summary>
        private int? ln_RecNo = 0;
        /// <summary>
        /// Set from the row picked in the search window; Dispose resets it to 0.
        /// </summary>
        private int? CurrentRecordNumber = 1;
        /// <summary>
        /// Save_Click sets this to "Inserted" for both inserts and updates, and the insert
        /// completion handler checks it.
        /// </summary>
        string CurrCRUDState = string.Empty;
        /// <summary>
        /// Holds "Insert" after Add_Click or "Update" after Edit_Click; the value goes to the
        /// service and also picks the success message.
        /// </summary>
        string cAction = string.Empty;
        /// <summary>
        /// Front code captured when Edit starts. In the general mode it is sent as the second save
        /// argument, so the service gets the value from before the edit.
        /// </summary>
        string oldFrontCode = string.Empty;
        private string tcSubString = string.Empty;
        private string lcFilter = string.Empty;
        #region column Generate
        /// <summary>
        /// Column specs for grid generation are pipe-delimited strings, one entry per column, kept
        /// in step across the six fields; each generator fills them and then sets them to null.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        #endregion
        string header = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Each service call replaces this with a new client, so Dispose only detaches from and
        /// aborts the most recent one.
        /// </summary>
        MasterServiceClient mClient = null;
        SearchBox grdColumnGenerate = null;
        DevExpress.Xpf.Grid.GridControl grConDetails = null;
        /// <summary>
        /// One search window is created per control and reused across searches.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        SearchBox mBrowseBox = new SearchBox();
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// In-memory copy of every record from the last load. Search filters, the duplicate check
        /// on save, navigation and the Excel export all read from it.
        /// </summary>
        List<BranchGrpMasterSC> lstRecs = new List<BranchGrpMasterSC>();
        BranchGrpMasterSC obj1 = null;
        List<BranchGrpMasterSC> mTemp = null;
        List<tbllds> lstShortcutInfo = null;
        List<BranchGrpMasterSC> _listTemp = null;
        List<BranchGrpMasterSC> _listTempCTCL = null;
        #endregion

        #region Constructor
        /// <summary>
        /// The Constructor
        /// </summary>
        public BranchGrpMaster(string OptName)
        {
            // OptionName must be set before the calls below, because getDetails sends it to the
            // service and ShortCutBind branches on it.
            OptionName = OptName;
            InitializeComponent();
            Operation();
            getDetails();
            ShortCutBind();
            _CurrCRUDControl = myOperations;


            // Closed and SearchDone are attached once here. mSearchBox_Closed removes SearchDone
            // and then adds it back, so it stays attached for later searches.
            mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            // In HO mode the branch code is capped at 6 characters, and both fields stay read-only
            // until Add or Edit unlocks them.
            if (OptionName == "brHOBranchMa1955")
            {
                txtCtclBranch.MaxLength = 6;
                // This binds the form to the whole list for now; the load completion handler later
                // rebinds it to the first record.
                MainLayout.DataContext = lstRecs;
                txtCtclBranch.IsEnabled = false;
                txtAdminCode.IsEnabled = false;
            }
            else if (OptionName=="brGeneralMas2314")
            {
                // The general mode reuses the branch-code box as "Front Code" and hides the
                // admin-group field.
                lblCtclBranch.Label = "Front Code";
                lblAdminGrpCode.Visibility = Visibility.Collapsed;
                txtCtclBranch.IsEnabled = false;
            }
        }

        /// <summary>
        /// This is Function Contains All MyOperation Button Click Event Specify here
        /// </summary>
        public void Operation()
        {
            // Each toolbar button is routed to one handler here. Every handler returns true.
            myOperations.AddFunc = Add_Click;
            myOperations.SaveFunc = Save_Click;
            myOperations.CancelFunc = Cancel_Click;
            myOperations.DeleteFunc = Delete_Click;
            myOperations.ExcelFunc = Excel_Click;
            myOperations.InfoFunc = InfoClick;
            myOperations.SearchFunc = Search_Click;
            myOperations.EditFunc = Edit_Click;
        }

        #endregion

        #region Function
        /// <summary>
        /// Switches to update mode and records the current code before the user can change it. The
        /// pager is disabled, so navigating cannot replace the record being edited.
        /// </summary>
        private bool Edit_Click()
        {
            cAction = "Update";
            oldFrontCode = txtCtclBranch.Text.Trim();
            myPager.IsEnabled = false;
            // When there are no records, only a message is shown, but the method still returns
            // true.
            if (myPager._TotalRec <= 0)
                AppControls.MessageHelper.Show("No Detail Found for Editing.", "No Data", myOperations);
            else if (OptionName == "brHOBranchMa1955")
            {
                txtAdminCode.IsEnabled = true;
                txtCtclBranch.IsEnabled = false;
            }
            else if (OptionName=="brGeneralMas2314")
            {
                txtCtclBranch.IsEnabled = true;
            }
            return true;
        }

        /// <summary>
        /// Builds the search columns for the current mode and opens the search window. Each call
        /// adds a RadioButtonChecked handler, which the radio handler or the close handler later
        /// removes.
        /// </summary>
        private bool Search_Click()
        {
            SearchColumnGenerator();
            myPager.IsEnabled = false;
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Search";
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
            mSearchBox.ItemsSource = null;
            // After the dialog call returns, the window's source is reset to the full cached list.
            mSearchBox.ItemsSource = lstRecs;
            return true;
        }

        /// <summary>
        /// Re-enables the pager and drops the radio-button handler. It removes SearchDone and adds
        /// it again, so the window is still wired for the next search.
        /// </summary>
        private void mSearchBox_Closed(object sender, EventArgs e)
        {
            myPager.IsEnabled = true;
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Runs when the user confirms a row. The row's NROWNUMBER becomes the pager position, and
        /// FetchingRecord loads that record into the form.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                obj1 = mSearchBox.GridControl.SelectedItem as BranchGrpMasterSC;
                if (obj1 != null)
                {
                   int RecordNoIn =  obj1.NROWNUMBER;
                   CurrentRecordNumber = obj1.NROWNUMBER;
                    myPager._CurrRec = CurrentRecordNumber.Value;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    string SIONO = obj1.CtclBrCode.Trim();
                    FetchingRecord(CurrentRecordNumber);
                    myPager.IsEnabled = true;
                    RecordNoIn = 0;
                    SIONO = null;
                }
                // The radio handler is removed and the window hidden, whether or not a row was
                // selected.
                mSearchBox.RadioButtonChecked -= new System.EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.Hide();
                obj1 = null;
            }
        }

        /// <summary>
        /// Filters the search list by the first character of CtclBrCode. The filter is the clicked
        /// control's Content text, so sender must be a ContentControl.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.ItemsSource = lstRecs;
            tcSubString = string.Empty;
            // This re-subscribes the handler inside itself. The removal below runs for every
            // filter, including "Refresh" and "Confirm", so no extra subscription is left behind.
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            SearchColumnGenerator();
            lcFilter = ((ContentControl)sender).Content.ToString();
            // "Refresh" and "Confirm" skip filtering, so the window keeps the full list set at the
            // top of this method.
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                {
                    mSearchBox.ItemsSource = null;
                    mSearchBox.ItemsSource = lstRecs;
                }
                else if (lcFilter == "0-9")
                {
                    mTemp = new List<BranchGrpMasterSC>();
                    for (int i = 0; i <= 9; i++)
                    {
                        mTemp.AddRange(lstRecs.Where(x => x.CtclBrCode.StartsWith(i.ToString())));
                        mSearchBox.ItemsSource = null;
                        mSearchBox.ItemsSource = mTemp;
                    }
                    mTemp = null;
                }
                else
                {
                    // Letter filters match either case. For example, "B" keeps both "B01" and
                    // "b02".
                    mTemp = lstRecs.Where(x => x.CtclBrCode.StartsWith(lcFilter.ToUpper()) || x.CtclBrCode.StartsWith(lcFilter.ToLower())).ToList();
                    mSearchBox.ItemsSource = null;
                    mSearchBox.ItemsSource = mTemp;
                    mTemp = null;
                }
            }
            // This removal runs on every path, so the handler count stays the same after each
            // click.
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            tcSubString = null;
            lcFilter = null;
        }

        /// <summary>
        /// Defines the search window's columns for the current mode, using parallel pipe-delimited
        /// specs. For example, HO mode gets two columns, CtclBrCode and AdminGrpCode, each 100
        /// wide, type C, visible, with no summary. Any other option name leaves the existing
        /// columns untouched.
        /// </summary>
        private void SearchColumnGenerator()
        {
            grConDetails = new DevExpress.Xpf.Grid.GridControl();
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            if (OptionName == "brHOBranchMa1955")
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Uds Search Window";
                lcFieldName = "CtclBrCode|AdminGrpCode";
                lcFieldHeader = "Ctcl Branch Code|Admin Group Code";
                lnColumnWidth = "100|100";
                lcDataType = "C|C";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";
                // mBrowseBox is used only as a column generator that writes into the search
                // window's own grid.
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);
            }
            else if (OptionName=="brGeneralMas2314")
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Uds Search Window";
                lcFieldName = "CtclBrCode";
                lcFieldHeader = "Front Code";
                lnColumnWidth = "100";
                lcDataType = "C";
                lcColumnVisible = "Y";
                lcColumnSummary = "N";
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl);
            }
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
        }

        private bool InfoClick()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Builds the shortcut help rows. The mode-specific Add, Delete and Edit rows carry a
        /// fourth key in STr4; the shared Search, Save, Cancel and Excel rows leave it unset.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (OptionName == "brHOBranchMa1955")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CTCLBRANCHADD" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CTCLBRANCHDEL" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "CTCLBRANCHEDIT" });
            }
            else if (OptionName=="brGeneralMas2314")
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "EXCEPTIONALMASTADD" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "EXCEPTIONALMASTDEL" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "EXCEPTIONALMASTUPDATE" });
            }
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            // The list is handed to the help grid and then released, so the field holds it only
            // during this call.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
            lstShortcutInfo = null;
        }

        /// <summary>
        /// Logs an option-history entry asynchronously, with no completion handler attached. It
        /// then builds an off-screen grid bound to lstRecs and exports that grid. The file name is
        /// a fixed prefix plus today's date as day, month and four-digit year.
        /// </summary>
        private bool Excel_Click()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Master - H.O. : Branch  Master", "Branch Group Master - Excel Click", 1995);
            ColumnGenerator();
            header = string.Empty;
            lcStr = string.Empty;
            // The generated grid's source is lstRecs, so a null list after a failed load shows "No
            // data Exists" here.
            if (grConDetails.ItemsSource != null)
            {
                if (lstRecs.Count > 0)
                {
                    if (OptionName == "brHOBranchMa1955")
                    {
                        header = string.Format("Branch Group Master Details | For the Financial Year " + CurrentCompany.FinancialYear);
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConDetails, "BranchGroupMaster" + DateTime.Now.ToString("ddMMyyyy"), "BranchGrpMaster", header, CurrentCompany.Telnofen, "", "Cyan", AppResources.XLVersion);
                    }
                    else if (OptionName == "brGeneralMas2314")
                    {
                        header = string.Format("FT Delear Exception Details | For the Financial Year " + CurrentCompany.FinancialYear);
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(grConDetails, "FTDelearException" + DateTime.Now.ToString("ddMMyyyy"), "FTDelearException", header, CurrentCompany.Telnofen, "", "Cyan", AppResources.XLVersion);
                    }
                    // The result message appears only when the export returns non-blank text.
                    if (!string.IsNullOrWhiteSpace(lcStr))
                        AppControls.MessageHelper.Show(lcStr, "Export done", "");
                }
                else
                    AppControls.MessageHelper.Show("No data Exists");
            }
            else
                AppControls.MessageHelper.Show("No data Exists");
            IsLoading = false;
            header = null;
            lcStr = null;
            return true;
        }

        /// <summary>
        /// Sends the branch box's current text and the mode to the service. The new client gets its
        /// own completion handler, which reports the outcome.
        /// </summary>
        private bool Delete_Click()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.DelBranchGrpCompleted += new EventHandler<DelBranchGrpCompletedEventArgs>(mClient_DelBranchGrpCompleted);
            mClient.DelBranchGrpAsync(txtCtclBranch.Text.ToString(), OptionName);
            return true;
        }

        /// <summary>
        /// Locks both fields and starts a reload. getDetails is asynchronous, so FetchingRecord(1)
        /// runs against the list already in memory, before the reload arrives.
        /// </summary>
        private bool Cancel_Click()
        {
            txtAdminCode.IsEnabled = false;
            txtCtclBranch.IsEnabled = false;
            myPager.IsEnabled = true;
            getDetails();
            FetchingRecord(1);
            myOperations.SetEnable(ButtonType.Refresh, true);
            myOperations.SetEnable(ButtonType.Navigation, true);
            return true;
        }

        /// <summary>
        /// HO mode rejects a save when the cached list already has a record with the same trimmed
        /// branch and admin codes, compared case-sensitively. An update that changes neither value
        /// therefore gets "Record exist Already."
        /// </summary>
        private bool Save_Click()
        {
            myPager.IsEnabled = true;
            CurrCRUDState = "Inserted";
            if (OptionName == "brHOBranchMa1955")
            {
                _listTemp = lstRecs.Where(p => p.CtclBrCode.Trim().Equals(txtCtclBranch.Text.Trim()) && p.AdminGrpCode.Trim().Equals(txtAdminCode.Text.Trim())).ToList();
                if (_listTemp.Count == 0)
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertBrGroupCompleted += new EventHandler<InsertBrGroupCompletedEventArgs>(mClient_InsertBrGroupCompleted);
                    // In HO mode the second argument is the admin group code.
                    mClient.InsertBrGroupAsync(txtCtclBranch.Text, txtAdminCode.Text, OptionName, cAction);
                }
                else
                {
                    AppControls.MessageHelper.Show("Record exist Already.");
                    myOperations.CurrFormState = FormStates.Non;
                    IsLoading = false;
                }
            }
            else if (OptionName=="brGeneralMas2314")
            {
                // The general mode only checks that the front code is not blank. It does not set
                // IsLoading before calling the service.
                if (string.IsNullOrWhiteSpace(txtCtclBranch.Text))
                    AppControls.MessageHelper.Show("Please Enter Front Code");
                else
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.InsertBrGroupCompleted += new EventHandler<InsertBrGroupCompletedEventArgs>(mClient_InsertBrGroupCompleted);
                    // The second argument is oldFrontCode. On an insert it holds whatever the last
                    // Edit captured, or is empty if Edit was never used.
                    mClient.InsertBrGroupAsync(txtCtclBranch.Text.ToString(), oldFrontCode, OptionName, cAction);
                }

            }
            return true;
        }

        /// <summary>
        /// This is Function is Used to Add the new List in Screen to Add the new records
        /// </summary>
        private bool Add_Click()
        {
            // Rebinds the form to a blank record and clears both boxes. The pager stays disabled
            // until Save or Cancel re-enables it.
            cAction = "Insert";
            MainLayout.DataContext = new BranchGrpMasterSC();
            txtCtclBranch.IsEnabled = true;
            txtAdminCode.IsEnabled = true;
            txtCtclBranch.Text = txtAdminCode.Text = "";
            txtCtclBranch.Focus();
            myPager.IsEnabled = false;
            return true;
        }

        /// <summary>
        /// This function is used to get the columns to the corresponding from Fields
        /// Generate the columns dynamiccaly
        /// </summary>
        public void ColumnGenerator()
        {
            grConDetails = new DevExpress.Xpf.Grid.GridControl();
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;
            if (OptionName == "brHOBranchMa1955")
            {
                lcFieldName = "CtclBrCode|AdminGrpCode";
                lcFieldHeader = "Ctcl Branch Code|Admin Group Code";
                lnColumnWidth = "100|100";
                lcDataType = "C|C";
                lcColumnVisible = "Y|Y";
                lcColumnSummary = "N|N";
            }
            else if (OptionName=="brGeneralMas2314")
            {
                lcFieldName = "CtclBrCode";
                lcFieldHeader = "Front Code";
                lnColumnWidth = "100";
                lcDataType = "C";
                lcColumnVisible = "Y";
                lcColumnSummary = "N";
            }
            // The generator is a disposable SearchBox, released as soon as the columns exist.
            using (grdColumnGenerate = new SearchBox())
            {
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConDetails);
            }
            grConDetails.ItemsSource = lstRecs;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
        }

        /// <summary>
        /// This function is used to display the details in first time
        /// </summary>
        public void getDetails()
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.getBranchGrpMasterCompleted += new EventHandler<getBranchGrpMasterCompletedEventArgs>(mClient_getBranchGrpMasterCompleted);
            mClient.getBranchGrpMasterAsync(OptionName);
        }

        /// <summary>
        /// This function is used to fetch the from details corresponding to the record number from table
        /// </summary>
        /// <param name="RecordNumber">Record Number</param>
        public void FetchingRecord(int? RecordNumber)
        {
            int lnTotalRecords = 0;
            try
            {
                if (lstRecs.Count > 0)
                {
                    _listTempCTCL = lstRecs.Where(q => q.NROWNUMBER.Equals(RecordNumber)).ToList();
                    if (_listTempCTCL.Count > 0)
                    {
                        myPager.IsEnabled = true;
                        lnTotalRecords = lstRecs.Count;
                        myPager._CurrRec = RecordNumber.Value;
                        // The form binding and both text boxes are set from the same match, so
                        // they agree even while the boxes are read-only.
                        MainLayout.DataContext = _listTempCTCL[0];
                        txtCtclBranch.Text = _listTempCTCL[0].CtclBrCode;
                        txtAdminCode.Text = _listTempCTCL[0].AdminGrpCode;
                    }
                    _listTempCTCL = null;
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Custom Event
        /// <summary>
        /// Treats the pager's new index as a record number, so navigation depends on NROWNUMBER
        /// values matching pager positions.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }

        #endregion

        #region ServiceClient

        /// <summary>
        /// Clears loading, then checks for a service error. A result containing "99" is treated as
        /// success: the message follows cAction, the fields are locked and the list is reloaded.
        /// </summary>
        void mClient_InsertBrGroupCompleted(object sender, InsertBrGroupCompletedEventArgs e)
        {
            IsLoading = false;
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result.Contains("99"))
                {
                    txtCtclBranch.IsEnabled = false;
                    txtAdminCode.IsEnabled = false;
                    if (cAction == "Insert")
                        AppControls.MessageHelper.Show("Record Inserted Successfully");
                    else if (cAction == "Update")
                        AppControls.MessageHelper.Show("Record Updated Successfully");
                    getDetails();
                    txtCtclBranch.IsEnabled = txtAdminCode.IsEnabled = false;
                    myOperations.CurrFormState = FormStates.Non;
                }
                // Save always sets CurrCRUDState to "Inserted", so the form state resets even when
                // the result lacks "99".
                if (CurrCRUDState == "Inserted")
                    myOperations.CurrFormState = FormStates.Non;
                myOperations.CancelTransaction();
            }
            else
            {
                // On a service error, the transaction is cancelled and the form goes back to the
                // first cached record, if there is one.
                myOperations.CurrFormState = FormStates.Non;
                myOperations.CancelTransaction();
                if (lstRecs.Count > 0)
                    MainLayout.DataContext = lstRecs[0];
            }
            myOperations.SetEnable(ButtonType.Refresh, true);
            myOperations.SetEnable(ButtonType.Navigation, true);
        }

        void mClient_getBranchGrpMasterCompleted(object sender, getBranchGrpMasterCompletedEventArgs e)
        {
            IsLoading = false;
            // Role-based button settings from the result are applied before any error check.
            Helper.RoleButton(myOperations, e.RoleButton);

            // The field is replaced before parsing. If ErrorHandle fails, the && skips Execute, so
            // the new empty list is what the failure branch below sees.
            lstRecs = new List<BranchGrpMasterSC>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<BranchGrpMasterSC>>(e.Result, out lstRecs))
            {
                if (lstRecs != null)
                {
                    if (lstRecs.Count > 0)
                    {
                        myPager.IsEnabled = true;
                        int lnRecordCount = lstRecs.Count;
                        // The pager is sized to the record count; for example, 12 records give 12
                        // positions.
                        myPager.InitializePager(lnRecordCount);
                        if (lstRecs.Count > 0)
                            MainLayout.DataContext = lstRecs[0];
                    }
                    else
                        AppControls.MessageHelper.Show("No Records Exist.");
                }
                else
                    AppControls.MessageHelper.Show("No Records Exist.");
            }
            else
            {
                // In the failure path, a list with fewer than two records disables Save, Delete,
                // Navigation and Excel, clears both boxes and empties the pager.
                if (lstRecs != null)
                {
                    if (lstRecs.Count > 1)
                    {
                        myOperations.CurrFormState = FormStates.Non;
                        myOperations.CancelTransaction();
                        MainLayout.DataContext = lstRecs[0];
                        myOperations.SetEnable(ButtonType.Save, true);
                        myOperations.SetEnable(ButtonType.Delete, true);
                        myOperations.SetEnable(ButtonType.Navigation, true);
                        myOperations.SetEnable(ButtonType.Excel, true);
                        myOperations.SetEnable(ButtonType.Navigation, true);
                    }
                    else
                    {
                        myOperations.SetEnable(ButtonType.Save, false);
                        myOperations.SetEnable(ButtonType.Delete, false);
                        myOperations.SetEnable(ButtonType.Navigation, false);
                        myOperations.SetEnable(ButtonType.Excel, false);
                        txtAdminCode.Text = "";
                        txtCtclBranch.Text = "";
                        myPager.InitializePager(0);
                        AppControls.MessageHelper.Show("No Records Exist.");
                    }
                }
                else
                {
                    myOperations.SetEnable(ButtonType.Save, false);
                    myOperations.SetEnable(ButtonType.Delete, false);
                    myOperations.SetEnable(ButtonType.Navigation, false);
                    myOperations.SetEnable(ButtonType.Excel, false);
                    txtAdminCode.Text = "";
                    txtCtclBranch.Text = "";
                    myPager.InitializePager(0);
                    AppControls.MessageHelper.Show("No Records Exist.");
                }
            }
            myOperations.SetEnable(ButtonType.Refresh, true);
        }

        /// <summary>
        /// After any delete attempt the transaction is cancelled first. A result containing "99"
        /// reports success and reloads the list; a service error returns the form to the Edit
        /// state.
        /// </summary>
        void mClient_DelBranchGrpCompleted(object sender, DelBranchGrpCompletedEventArgs e)
        {
            IsLoading = false;
            myOperations.CancelTransaction();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (e.Result.Contains("99"))
                {
                    AppControls.MessageHelper.Show("Record Deleted Successfully");
                    getDetails();
                    myOperations.CurrFormState = FormStates.Non;
                }
            }
            else
            {
                myOperations.CurrFormState = FormStates.Edit;
                myOperations.CancelTransaction();
            }
            myOperations.SetEnable(ButtonType.Refresh, true);
            myOperations.SetEnable(ButtonType.Navigation, true);
        }
        #endregion

        #region IBaseControl Members
        /// <summary>
        /// This Function Set the Header for the Forms that Created Control
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brHOBranchMa1955")
            {
                return "Ctcl Branch Group Master";
            }
            else if (OptionName=="brGeneralMas2314")
            {
                return "Client Exceptional Master";
            }
            return "";
        }


        /// <summary>
        /// This Property is used to Set the Assign the Default Control to Set the Default Focus on Screen Loading
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return txtCtclBranch;
            }
        }
        #endregion

        #region  Dispose
        /// <summary>
        /// This is Dispose function is Manual Disposing 
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.InsertBrGroupCompleted -= new EventHandler<InsertBrGroupCompletedEventArgs>(mClient_InsertBrGroupCompleted);
                mClient.getBranchGrpMasterCompleted -= new EventHandler<getBranchGrpMasterCompletedEventArgs>(mClient_getBranchGrpMasterCompleted);
                mClient.DelBranchGrpCompleted -= new EventHandler<DelBranchGrpCompletedEventArgs>(mClient_DelBranchGrpCompleted);
                mClient = null;
            }
            OptionName = null;
            ln_RecNo = 0;
            CurrentRecordNumber = 0;
            CurrCRUDState = null;
            cAction = null;
            oldFrontCode = null;
            tcSubString = null;
            lcFilter = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            header = null;
            lcStr = null;
            lstRecs = null;
            obj1 = null;
            mTemp = null;
            lstShortcutInfo = null;
            _listTemp = null;
            _listTempCTCL = null;
            myPager.PagerIndexChanged -= new FenraTo.CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            _CurrCRUDControl = null; this.DataContext = null; this.Content = null;
            if (mSearchBox != null)
            {
                mSearchBox.Closed -= new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox = null;
            }
            grdColumnGenerate = null;
            grConDetails = null;
            mBrowseBox = null;
            MainLayout = null;
            myOperations = null;
            myPager = null;
            lblCtclBranch = null;
            txtCtclBranch = null;
            lblAdminGrpCode = null;
            txtAdminCode = null;
        }
        #endregion Dispose
    }
}
