/*
 * Maintains instrument-wise charge records (exchange code, instrument type, charge code, start and
 * end dates and a percentage) in a WPF master screen driven by a shared CRUD toolbar. The
 * constructor wires the toolbar delegates, starts a first "Normal" load, asks for role-based
 * button rights and fills the three lookups, each as a separate asynchronous service call.
 * FillData sends a state string with every GetInstruCharge call, and the completion handler uses
 * that returned state to decide whether to move the pager, fill the browse grid or export to
 * Excel. Add and Edit swap the read-only text boxes for lookups, and Save and Delete both go
 * through SaveClick, which sends the operation name held in CurrCRUDState. After any saved result
 * the form is cleared, the text boxes return and a fresh "Normal" load runs.
 */
using System;
using System.Collections.Generic;

using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;

using System.Windows.Threading;
using FenraTo.MasterProxy;
using AppControls;
using FenraTo.AddonProxy;
using TalteTra;
using FenraTo.LDErrorWriter;
using System.Reflection;
using System.ServiceModel;

namespace FenraTo.Master.ExtraChargesMaster
{
    public partial class IntrumentCharges : BaseControl, IBaseControl
    {
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// One-based position of the record on screen, kept in step with the pager and used to pick
        /// the focused row when a browse list arrives.
        /// </summary>
        int? CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count reported by the last "Normal" load; Excel export is refused while it
        /// is zero.
        /// </summary>
        int MaxRecordNumber = 0;
      
        string lcFirmumber = string.Empty;
        string lcFinancialYear = string.Empty;
        /// <summary>
        /// Operation name set by the toolbar delegates ("Inserted", "Updated", "Deleted", "Excel",
        /// "Browse"). It is sent to the save service and used in the result message. Save does not
        /// set it, so it keeps whatever Add, Edit or Delete left.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string lcChargeCode = string.Empty;

        MasterServiceClient _ProxyMaster = null;
        AddonServiceClient _ProxyAddon = null;

        /// <summary>
        /// The record being shown or edited is the LayoutRoot DataContext, so replacing this object
        /// rebinds every editor on the form at once.
        /// </summary>
        public Model.modInstruCharges InstrumentTurnCharges
        {
            get { return LayoutRoot.DataContext as Model.modInstruCharges; }
            set { LayoutRoot.DataContext = value; }
        }

        public List<Model.tblld> lstExch
        {
            get { return lkpExchCode.ItemsSource as List<Model.tblld>; }
            set { lkpExchCode.ItemsSource = value; }
        }

        public List<Model.tblld> lstInstru
        {
            get { return lkpInstru.ItemsSource as List<Model.tblld>; }
            set { lkpInstru.ItemsSource = value; }
        }

        public List<Model.GetExtraCodeMaster> lstChargeCode
        {
            get { return leChargesCode.ItemsSource as List<Model.GetExtraCodeMaster>; }
            set { leChargesCode.ItemsSource = value; }
        }
        /// <summary>
        /// Rows of the current browse grid. A new SearchBox from Browse starts without them until
        /// its load completes.
        /// </summary>
        public List<Model.modInstruCharges> lstInstruCharges
        {
            get { return mSearchBox.GridControl.ItemsSource as List<Model.modInstruCharges>; }
            set { mSearchBox.GridControl.ItemsSource = value; }
        }

        #region Shortcut Keys
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        #endregion Shortcut Keys

        #region Constant Value
        Model.modInstruCharges objInstruChanges = null;
        Model.modInstruCharges InstrumentTurnCharg = null;
        Model.modInstruChargesParam _modInstruChargesParam = null;
        Model.modInstruCharges Temp = null;
        #endregion Constant Names

        #region Initialization

        public IntrumentCharges()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            CrudCall();
            RolesFlipInitalized();
            LoadMasters();
        }
    
        #endregion Initialisation

        #region CurdCall
        void CrudCall()
        {
            _CurrCRUDControl = crud;

            // Each delegate records the operation name before running its handler, so SaveClick
            // later sends the matching state. Delete has no separate handler and saves the current
            // record with state "Deleted".
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.ExcelFunc = () => { CurrCRUDState = "Excel"; btnExcel_Click(null, null); return true; };
            crud.ValidateFunc = Validate;
            crud.BrowseFunc = () => { CurrCRUDState = "Browse"; btnBrws_Click(null, null); return true; };
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel re-enables the pager that AddRecord disabled, drops any unsaved values and
            // reloads from the first record.
            crud.CancelFunc = () => { myPager.IsEnabled = true; ClearControls(); FillData(null, false, "Normal"); return true; };

            ClearControls();

            // First data request; the "Normal" state makes the completion handler set
            // MaxRecordNumber and initialise the pager.
            FillData(null, false, "Normal");
        }
        #endregion CrudCall

        #region RolesFlip / Loaded Event
        private void RolesFlipInitalized()
        {
            ShortCutBind();

            IsLoading = true;
            _ProxyAddon = ServiceFactory.CreateAddonServiceClient();
            _ProxyAddon.CommonRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            // The three role codes match the STr4 values given to Add, Edit and Delete in
            // ShortCutBind; the completion handler applies the result to the toolbar buttons.
            _ProxyAddon.CommonRolesDetailsAsync("INSTRUTURNCHARGADD", "INSTRUTURNCHARGEDIT", "INSTRUTURNCHARGDEL");
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add Data", STr4 = "INSTRUTURNCHARGADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Data", STr4 = "INSTRUTURNCHARGEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "INSTRUTURNCHARGDEL" });
            // Save, Cancel, Browse and Excel carry no role code, so they are only listed in the
            // shortcut help.
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion RolesFlip / Loaded Event

        /// <summary>
        /// To search Master Data
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Acts only when the grid has rows and the clicked row has a non-blank exchange code.
            // Column filters are cleared in both branches so the next browse starts unfiltered.
            if (lstInstruCharges != null && !String.IsNullOrWhiteSpace(Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "cExchcode"))))
            {
                int RowNumber = Convert.ToInt32(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "nrownumber")) + 1;
                foreach (GridColumn oGridColumn in mSearchBox.GridControl.Columns)
                    mSearchBox.GridControl.ClearColumnFilter(oGridColumn.FieldName.ToString());

                // The focused row object itself becomes the DataContext, and nrownumber is its
                // one-based position, which moves the pager and CurrentRecordNumber to match.
                Temp = mSearchBox.GridControl.GetFocusedRow() as Model.modInstruCharges;
                InstrumentTurnCharges = Temp;

                CurrentRecordNumber = Convert.ToInt16(Temp.nrownumber);
                myPager._CurrRec = CurrentRecordNumber.Value;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                // Switches back to the first tab so the chosen record is visible in the entry
                // form.
                TabControl.SelectedIndex = 0;
            }
            foreach (GridColumn oGridColumn in mSearchBox.GridControl.Columns)
                mSearchBox.GridControl.ClearColumnFilter(oGridColumn.FieldName.ToString());
        }

        // Pager Related code
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The pager index is one-based. The "GetRecord" state makes the handler show the first
            // row returned and leaves MaxRecordNumber and the pager unchanged.
            CurrentRecordNumber = e.NewValue;
            FillData(CurrentRecordNumber, false, "GetRecord");
        }

        #region CRUD Methods / Events

        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            AddRecord();
        }

        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            SaveClick();
        }

        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (InstrumentTurnCharges != null)
            {
                // Editing works on a new copy of the bound record, so changes do not touch the
                // object held in the browse grid list. Exchange and instrument stay read-only
                // through IsReadOnly, while IsICReadOnly is false.
                objInstruChanges = new Model.modInstruCharges();
                objInstruChanges.cExchcode = InstrumentTurnCharges.cExchcode;
                objInstruChanges.cIntstrumentType = InstrumentTurnCharges.cIntstrumentType;
                objInstruChanges.CHARGECODE = InstrumentTurnCharges.CHARGECODE;

                objInstruChanges.dStartDate = InstrumentTurnCharges.dStartDate;
                objInstruChanges.dEndDate = InstrumentTurnCharges.dEndDate;
                objInstruChanges.nPercentage = InstrumentTurnCharges.nPercentage;

                objInstruChanges.IsReadOnly = true;
                objInstruChanges.IsICReadOnly = false;

                txtExchCode.Visibility = System.Windows.Visibility.Hidden;
                lkpExchCode.Visibility = System.Windows.Visibility.Visible;

                txtInstruType.Visibility = System.Windows.Visibility.Hidden;
                lkpInstru.Visibility = System.Windows.Visibility.Visible;

                ctxtchargecode.Visibility = System.Windows.Visibility.Hidden;
                leChargesCode.Visibility = System.Windows.Visibility.Visible;

                InstrumentTurnCharges = objInstruChanges;

                // Focus is deferred through the dispatcher so it runs after the visibility changes
                // and the rebinding have been processed.
                Dispatcher.BeginInvoke(() => dtEndDate.Focus());
            }
        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            // MaxRecordNumber is only set by a "Normal" load, so export works only once such a
            // load has reported records.
            if (MaxRecordNumber > 0)
            {

                string lcTitle = "Intstrument Turnover Charges Master For Financial Year : " + CurrentCompany.FinancialYear;

                GenerateBrowseWindow();
                // The existing search box is reused. The "Excel" state makes the completion
                // handler fill its grid and then call GenerateExcelFile instead of opening a
                // browse tab.
                mSearchBox.Open(true);
                FillData(null, true, "Excel");
            }
            else
                MessageHelper.Show("No records found for Export to Excel");
        }

        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            // A fresh SearchBox is created per browse, so the double-click handler is attached
            // once to each new box. The previous grid's rows are replaced along with it.
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);

            GenerateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            FillData(null, true, "Browse");
        }

        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            SaveClick();
        }


        private void leChargesCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (leChargesCode.SelectedItem == null) return;
                // The chosen code is copied both to the field and to the hidden text box that is
                // shown again after a save.
                lcChargeCode = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).CHARGECODE;
                ctxtchargecode.Text = (leChargesCode.SelectedItem as Model.GetExtraCodeMaster).CHARGECODE;
            }
            catch (Exception ex)
            {
                // Any failure while reading the selection is written to the error log and not
                // shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion CRUD Methods / Events

        #region Other Methods
        void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// With the default state, and any state other than "Inserted" or "Updated", a blank
        /// read-only record is bound. The two edit states bind an editable record dated from now to
        /// 31 Dec 2999.
        /// </summary>
        private void ClearControls(string UserState = "Normal")
        {
            InstrumentTurnCharg = new Model.modInstruCharges();
            if (!UserState.Equals("Inserted") && !UserState.Equals("Updated"))
            {
                spnPercentage.IsReadOnly = true;
                InstrumentTurnCharg.IsReadOnly = InstrumentTurnCharg.IsICReadOnly = true;
            }
            else
            {
                spnPercentage.IsReadOnly = false;
                InstrumentTurnCharg.dStartDate = DateTime.Now;
                InstrumentTurnCharg.dEndDate = new DateTime(2999, 12, 31);
                InstrumentTurnCharg.IsReadOnly = false;
                InstrumentTurnCharg.IsICReadOnly = false;
            }
            InstrumentTurnCharges = InstrumentTurnCharg;
        }

        private bool Myvalidation()
        {
            // Only the date parts are compared, so equal days pass. For example, start 10 Mar
            // 14:00 and end 10 Mar 09:00 pass, while an end on 9 Mar fails.
            if (InstrumentTurnCharges.dStartDate.Date > InstrumentTurnCharges.dEndDate.Date)
            {
                MessageHelper.Show("End Date should be greater than Start Date", "End Date Problem", dtEndDate);
                // Cancels the toolbar's pending transaction so the toolbar leaves save mode after
                // the rejected date range.
                crud.CancelTransaction();
                return false;
            }
            else
                return true;
        }

        private Model.modInstruChargesParam Assign()
        {
            // Copies the six editable values of the bound record into the service parameter and
            // also keeps it in a field.
            _modInstruChargesParam = new Model.modInstruChargesParam()
            {
                cExchcode = InstrumentTurnCharges.cExchcode,
                cIntstrumentType = InstrumentTurnCharges.cIntstrumentType,
                CHARGECODE = InstrumentTurnCharges.CHARGECODE,
                dStartDate = InstrumentTurnCharges.dStartDate,
                dEndDate = InstrumentTurnCharges.dEndDate,
                nPercentage = InstrumentTurnCharges.nPercentage,
            };
            return _modInstruChargesParam;
        }

        /// <summary>
        /// cUserState is passed as the request argument and as the call's state object, which comes
        /// back as e.UserState. A null record number with cAllRecords true asks for the full list
        /// used by Browse and Excel.
        /// </summary>
        private void FillData(int? cRecordNumber, bool cAllRecords, string cUserState)
        {
            IsLoading = true;
            _ProxyMaster = ServiceFactory.CreateMasterClient();
            // A new client is created per call, and the handler removes itself on completion so
            // each client raises its event only once.
            _ProxyMaster.GetInstruChargeCompleted += new EventHandler<FenraTo.MasterProxy.GetInstruChargeCompletedEventArgs>(_ProxyMaster_GetInstruChargeCompleted);
            _ProxyMaster.GetInstruChargeAsync(cRecordNumber, cAllRecords, cUserState, cUserState);
        }

       
        #endregion Other Methods

        #region Browse/Search

        /// <summary>
        /// Method to Generate Browse Window.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            mSearchBox.SetReportCode("490");
            // The six setter calls below are matched by position: the header, width, type code,
            // field name, visibility and summary at each index describe one column. They must stay
            // the same length and order, and the field names must match modInstruCharges
            // properties.
            mSearchBox.SetFieldHeader(
                 "Exchange Code", "Instrument Type", "Charge Code", "Start Date", "End Date", "% age"
                 );
            mSearchBox.SetColumnWidth("100", "100", "100", "100", "100", "100");
            mSearchBox.SetDataType("C", "C", "C", "DT", "DT", "N7");
            mSearchBox.SetFieldName("cExchcode", "cIntstrumentType", "CHARGECODE", "dStartDate", "dEndDate", "nPercentage");
            mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y");
            mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N");
            mSearchBox.SearchTitle = "Browse Intrument Charges Master";
        }

        // To Generate Excel File
        public void GenerateExcelFile()
        {
            if (mSearchBox.GridControl.VisibleRowCount > 0)
            {
                // The wait cursor is restored after the export call returns, and a non-blank
                // result string from ExportDataGrid is shown to the user.
                this.Cursor = Cursors.Wait;
                string lcTitle = "Intstrument Turnover Charges Master For Financial Year : " + CurrentCompany.FinancialYear;
                string lcresult = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "InstruTurnChargMaster", "InstruTurnChargMaster", lcTitle, CurrentCompany.Telnofen, "CZONAME", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcresult))
                {
                    MessageHelper.Show(lcresult, "Export to Excel", MsgBoxBtnType.Ok);
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
            }

        }
        #endregion Browse/Search

        #region Add Sec
        // To  Add new record

        public void AddRecord()
        {
            ClearControls("Inserted");
            // Index 0 preselects the first item of each lookup. The charge code list has "*Other*"
            // and "*Turnover*" appended at its end, so they are never the default.
            lkpExchCode.SelectedIndex = 0;
            lkpInstru.SelectedIndex = 0;
            leChargesCode.SelectedIndex = 0;

            dtStartDate.EditValue = DateTime.Now;
            dtEndDate.EditValue = new DateTime(2999, 12, 31);
          
            lkpExchCode.Visibility = System.Windows.Visibility.Visible;
            lkpInstru.Visibility = System.Windows.Visibility.Visible;
            leChargesCode.Visibility = System.Windows.Visibility.Visible;

            txtExchCode.Visibility = System.Windows.Visibility.Hidden;
            txtInstruType.Visibility = System.Windows.Visibility.Hidden;
            ctxtchargecode.Visibility = System.Windows.Visibility.Hidden;
            // The pager is disabled while adding so paging cannot replace the unsaved record.
            // Cancel and a completed save enable it again.
            myPager.IsEnabled = false;
            Dispatcher.BeginInvoke(() => lkpExchCode.Focus());
        }

        #endregion Add Sec

        #region Save Sec

        private void SaveClick()
        {
            // Nothing is sent when the date check fails. Otherwise the record from Assign goes out
            // with the current CurrCRUDState and IsLoading stays set until the completion handler
            // runs.
            if (Myvalidation())
            {
                IsLoading = true;
                _ProxyMaster = ServiceFactory.CreateMasterClient();
                _ProxyMaster.SaveInstruChargeCompleted += new EventHandler<FenraTo.MasterProxy.SaveInstruChargeCompletedEventArgs>(_ProxyMaster_SaveInstruChargeCompleted);
                _ProxyMaster.SaveInstruChargeAsync(Assign(), CurrCRUDState);
            }
        }
        #endregion  Save Sec

        #region IBaseControl Members

        /// <summary>
        /// Hides the base Validate and is given to the toolbar as ValidateFunc. It runs the form's
        /// field rules and shows their errors before any save.
        /// </summary>
        private new bool Validate()
        {
            if (!MyValidationHelper.IsValid(this, this))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        #endregion

        #region Master Load Methods
        private void LoadMasters()
        {
            IsLoading = true;
            _ProxyMaster = ServiceFactory.CreateMasterClient();
            _ProxyMaster.GetExchInstrAddCompleted += new EventHandler<FenraTo.MasterProxy.GetExchInstrAddCompletedEventArgs>(_ProxyMaster_GetExchInstrAddCompleted);
            _ProxyMaster.GetExchInstrAddAsync(null);
            // The charge code popup columns are not generated from the items, and the popup gets a
            // fixed 360 by 440 size.
            leChargesCode.AutoPopulateColumns = false;
            leChargesCode.PopupWidth = 360d;
            leChargesCode.PopupHeight = 440d;
        }
        #endregion Master Load Methods

        #region Service Events

        void _ProxyAddon_CommonRolesDetailsCompleted(object sender, FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
            // Enables or disables the toolbar buttons from the role result for the three role
            // codes requested at start-up.
            Helper.RoleButton(crud, e.RoleButton);
        }

        /// Method to get Data In master grid
        void _ProxyMaster_GetInstruChargeCompleted(object sender, FenraTo.MasterProxy.GetInstruChargeCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyMaster.GetInstruChargeCompleted -= _ProxyMaster_GetInstruChargeCompleted;
            List<Model.modInstruCharges> Lst;
            // The result is used only when the call reported no error and the payload unpacks into
            // the record list. Otherwise nothing on the form changes.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Lst, true))
            {
                if (Lst.Count > 0)
                {
                    int index;
                    // For "Browse" (and "Search") the row at the current pager position is
                    // focused. For example, CurrentRecordNumber 5 gives index 4, and 0 stays at
                    // index 0. Every other state shows the first row.
                    if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        index = (CurrentRecordNumber.Value == 0 ? 0 : CurrentRecordNumber.Value - 1);
                    else
                        index = 0;

                    InstrumentTurnCharges = Lst[index];

                    if (e.UserState.Equals("Normal"))
                    {
                        MaxRecordNumber = e.vCount;
                        myPager.InitializePager(MaxRecordNumber);
                    }
                    // Browse and Excel both load the full list into the search grid and focus the
                    // chosen row. Only Browse adds the grid as a tab, while Excel goes straight to
                    // export.
                    if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        lstInstruCharges = Lst;
                        mSearchBox.GridControl.View.FocusedRowHandle = index;
                        Dispatcher.BeginInvoke(() => mSearchBox.GridControl.Focus());
                        if (e.UserState.Equals("Excel"))
                        {
                            GenerateExcelFile();
                        }
                        else
                            AddTabItem(mSearchBox.GridControl, String.Format("{0}-Browse Window", TitleHint));
                    }
                }
                else
                {
                    MessageHelper.Show("No Data Found");
                    // An empty result binds a blank record, and an empty browse also hides the
                    // search window it had opened.
                    LayoutRoot.DataContext = new Model.modInstruCharges();
                    if (e.UserState.Equals("Browse"))
                        mSearchBox.Hide();
                }
            }
        }

        /// Method to fill the exchange, instrument and charge code lookups
        void _ProxyMaster_GetExchInstrAddCompleted(object sender, FenraTo.MasterProxy.GetExchInstrAddCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyMaster.GetExchInstrAddCompleted -= _ProxyMaster_GetExchInstrAddCompleted;
            List<Model.ListContainer> Lst = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out Lst, true))
            {
                // The reply holds separately packed lists: index 0 exchanges, 1 instruments, 2
                // charge codes. Each ListItem is unpacked on its own.
                lstExch = DeCompressor.Execute<List<Model.tblld>>(Lst[0].ListItem);
                lstInstru = DeCompressor.Execute<List<Model.tblld>>(Lst[1].ListItem);
                lstChargeCode = DeCompressor.Execute<List<Model.GetExtraCodeMaster>>(Lst[2].ListItem);
                // Two pseudo codes are appended after the server's charge codes so they appear at
                // the end of the lookup.
                lstChargeCode.Add(new Model.GetExtraCodeMaster
                {
                    CHARGECODE = "*Other*",
                    INTERNALDESCRIPTION = "*Other*",
                });
                lstChargeCode.Add(new Model.GetExtraCodeMaster
                {
                    CHARGECODE = "*Turnover*",
                    INTERNALDESCRIPTION = "*Turnover*",
                });
            }
        }

        void _ProxyMaster_SaveInstruChargeCompleted(object sender, FenraTo.MasterProxy.SaveInstruChargeCompletedEventArgs e)
        {
            IsLoading = false;
            _ProxyMaster.SaveInstruChargeCompleted -= _ProxyMaster_SaveInstruChargeCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The toolbar transaction is committed whenever the call itself succeeded, even if
                // the returned string reports a failure.
                crud.CommitTransaction();
                if (e.Result != null)
                {
                    // A result starting with "99~" counts as success and gives a message built
                    // from CurrCRUDState, for example "Record Inserted" followed by
                    // "Successfully". Any other prefix shows " Record Failed".
                    var Text = (e.Result.Substring(0, 3).Equals("99~") ? "Record " + CurrCRUDState + "Successfully" : " Record Failed");
                    MessageHelper.Show(Text);
                    myPager.IsEnabled = true;
                    ClearControls();
                    // Switches back from the edit lookups to the read-only text boxes and reloads
                    // from the first record, as at start-up.
                    lkpExchCode.Visibility = System.Windows.Visibility.Hidden;
                    lkpInstru.Visibility = System.Windows.Visibility.Hidden;
                    leChargesCode.Visibility = System.Windows.Visibility.Hidden;
                    txtExchCode.Visibility = System.Windows.Visibility.Visible;
                    txtInstruType.Visibility = System.Windows.Visibility.Visible;
                    ctxtchargecode.Visibility = System.Windows.Visibility.Visible;
                    FillData(null, false, "Normal");
                    
                }
            }
            else
                crud.CancelTransaction();
        }

        #endregion events
        public string GetTitle()
        {
            return "Instrument Wise Charges";
        }
       
        #region Control
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        #endregion Control

       
        #region Dispose

        public new void Dispose()
        {
            #region Basic Class Level

            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            lcChargeCode = null;

            // Service Related Events 
            if (_ProxyMaster != null)
            {
                // Each client is aborted and its handlers removed before the field is cleared, so
                // a late reply cannot run against controls that are being released.
                _ProxyMaster.Abort();
                _ProxyMaster.SaveInstruChargeCompleted -= _ProxyMaster_SaveInstruChargeCompleted;
                _ProxyMaster.GetExchInstrAddCompleted -= _ProxyMaster_GetExchInstrAddCompleted;
                _ProxyMaster.GetInstruChargeCompleted -= _ProxyMaster_GetInstruChargeCompleted;
                _ProxyMaster = null;
            }

            if (_ProxyAddon != null)
            {
                _ProxyAddon.CommonRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.CommonRolesDetailsCompletedEventArgs>(_ProxyAddon_CommonRolesDetailsCompleted);
                _ProxyAddon.Abort();
                _ProxyAddon = null;
            }

            #region Adopted From Chill

            // The form's controls are unbound and their field references set to null one by one.
            ctxtchargecode.DataContext = null;
            ctxtchargecode = null;
            CurrentRecordNumber = 0;

            dtEndDate.DataContext = null;
            dtEndDate = null;

            dtStartDate.DataContext = null;
            dtStartDate = null;

            InstrumentTurnCharges = null;
            lcFinancialYear = lcFirmumber = null;


            // The three lookup lists are cleared without a null check; only the browse list is
            // checked first.
            lstChargeCode.Clear();
            lstChargeCode = null;
            lstExch.Clear();
            lstExch = null;
            lstInstru.Clear();
            lstInstru = null;


            if (lstInstruCharges != null)
            {
                lstInstruCharges.Clear();
                lstInstruCharges = null;
            }

            leChargesCode.DataContext = null;
            leChargesCode = null;

            lkpExchCode.DataContext = null;
            lkpExchCode = null;

            lkpInstru.DataContext = null;
            lkpInstru = null;

            MaxRecordNumber = 0;
            if (mSearchBox != null)
            {
                mSearchBox.DataContext = null;
          
                // The grid's columns and rows are dropped so the search box releases its data
                // before its reference is cleared.
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox = null;
            }

            myPager.DataContext = null;
            myPager = null;

            spnPercentage.DataContext = null;
            spnPercentage = null;

            txtExchCode.DataContext = null;
            txtExchCode = null;

            txtInstruType.DataContext = null;
            txtInstruType = null;

            #endregion Adopted From Chill
             
            // The root DataContext is cleared before the content and LayoutRoot are released,
            // which removes the binding to the last record.
            LayoutRoot.DataContext = null;
            this.Content = null;
            LayoutRoot = null;
            #endregion Basic Class Level

           
        }
        #endregion Dispose
    }
}
