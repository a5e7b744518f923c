/*
 * Maintains courier records (code, name, three address lines, city, pincode, state, country) for
 * the current firm and financial year through an asynchronous master service. Toolbar actions from
 * the crud control reach the button handlers through delegates set in CrudAction, which first
 * record the action in CurrCRUDState; that state later decides the action letter sent on save,
 * which fields stay read-only and what the form does after a save. Reads go through FillData,
 * whose user-state string ("Normal", "GetRecord", "Search", "Browse", "Excel") travels as the
 * async user state and is branched on in mClient_GetCourierMasterCompleted to fill the form,
 * pager, lookup or browse grid. Writes go through SetCourierMasterAsync and finish in
 * mClient_SetCourierMasterCompleted. Each request builds a new service client, and the completion
 * handlers detach themselves when they run.
 */
using AppControls;
using FenraTo.CustomControl;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using FenraTo.Master.GeneralMaster;

namespace FenraTo.Master.GeneralMaster
{
    /// <summary>
    /// Courier Master
    /// </summary>
    public partial class CourierMaster : BaseControl, IBaseControl
    {
        #region Global Variable Declarations

        /// <summary>
        /// Add-on service client created only on the Excel path when more than one record is
        /// loaded; its completion handler runs the export.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Replaced by a new client on every FillData, save and delete, so it holds only the most
        /// recent request's client; Dispose aborts that one.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Search window whose grid serves both the browse tab and the Excel export; btnBrws_Click
        /// and GenerateExcelFile can replace it with a fresh instance.
        /// </summary>
        SearchBox lo_BrwsGrid = new SearchBox();
        /// <summary>
        /// One-based number of the displayed record, set by the pager, the lookup and the browse
        /// grid. Search and Browse results are indexed with it minus one, so record 3 maps to list
        /// index 2, and 0 maps to index 0.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count reported by a "Normal" read and used to size the pager.
        /// </summary>
        int ln_MaxRecNo = 0;
        string lcFirmumber = string.Empty;
        string lcFinancialYear = "";
        /// <summary>
        /// Holds "Inserted", "Updated" or "Deleted", set by the crud delegates before the matching
        /// handler runs. btnSave_Click takes its first character as USERACTION, so it must be
        /// non-empty before a save.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string lo_MsgStr = string.Empty;
        string lcSql = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Last list returned by a successful read; GenerateExcelFile chooses its branch from this
        /// list's count.
        /// </summary>
        List<getCourierMaster> lo_CourierEntLst = null;
        /// <summary>
        /// Role button list from the last successful read, applied to crud again after a delete.
        /// </summary>
        List<string> RolesDet=new List<string>();
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Record built by the last save and passed to SetCourierMasterAsync.
        /// </summary>
        getCourierMaster vCourierParam = new getCourierMaster();
        /// <summary>
        /// Receives the list decoded from each read; listCourier and lo_CourierEntLst are then set
        /// to this same list.
        /// </summary>
        List<getCourierMaster> lo_CourierList = null;
        List<getCourierMaster> listCourier = null;

        #endregion Global Variable Declarations

        #region Constructor Definition

        /// <summary>
        /// Constructor of class
        /// </summary>
        public CourierMaster()
        {
            // The crud delegates are wired last, after the first read has been requested and the
            // fields made read-only.
            AllowMultipleInstance = false;
            InitializeComponent();
            // Fills the shortcut-key grid that InfoClick shows.
            ShortCutBind();
            // Clearing first also puts the company's country into txtCountry before any record
            // arrives.
            ClearControls();
            // Starting read in "Normal" state; its completion shows the first record and sets up
            // the pager with the total count.
            FillData(null, false, "", "Normal", true);
            IsReadOnlyControls(true, "MyControl");
            MyControlManager.SetIsRequired(txtCode, true);
            MyControlManager.SetIsRequired(txtName, true);
            CrudAction();
        }

        /// <summary>
        /// Binds each crud toolbar action to a handler here. Add, Edit and Delete set CurrCRUDState
        /// before calling their handler, because the save, delete and read-only logic read that
        /// state.
        /// </summary>
        void CrudAction()
        {
            // here define the delegate to call function
            _CurrCRUDControl = crud;
            // Control the crud toolbar ties to this form; btnEdit_Click switches it to txtName.
            crud.control = txtCode;

            crud.AddFunc = () =>
            {
                // "Inserted" makes the save completion clear the form afterwards so that another
                // record can be entered.
                CurrCRUDState = "Inserted";
                this.btnAdd_Click(null, null);
                return true;
            };

            crud.EditFunc = () =>
            {
                // "Updated" keeps txtCode read-only and out of the tab order in
                // IsReadOnlyControls, so the key cannot change during an edit.
                CurrCRUDState = "Updated";
                this.btnEdit_Click(null, null);
                return true;
            };

            crud.DeleteFunc = () =>
            {
                CurrCRUDState = "Deleted";
                this.btnDelete_Click(null, null);
                return true;
            };

            // Save does not set CurrCRUDState, so it uses the state left by the preceding Add or
            // Edit.
            crud.SaveFunc = () =>
            {
                this.btnSave_Click(null, null);
                return true;
            };

            crud.ExcelFunc = () =>
            {
                this.btnExcel_Click(null, null);
                return true;
            };

            crud.SearchFunc = () =>
            {
                this.btnFind_Click(null, null);
                return true;
            };

            // crud uses this return value to decide whether the action goes ahead; false means
            // Validate has already shown the errors.
            crud.ValidateFunc = () =>
            {
                return this.Validate();
            };

            crud.BrowseFunc = () =>
            {
                this.btnBrws_Click(null, null);
                return true;
            };

            crud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };

            // Cancel drops any unsaved entry by reloading the first record in "Normal" state and
            // making the form read-only again.
            crud.CancelFunc = () =>
            {

                this.FillData(null, false, "", "Normal", true);
                this.IsReadOnlyControls(true, "MyControl");
                // Pager returns to record 1 and is enabled again; Add and Edit had disabled it.
                myPager._CurrRec = 1;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                myPager.IsEnabled = true;
                // Focus is queued on the dispatcher so that it runs after the current visibility
                // and read-only changes have been handled.
                this.Dispatcher.BeginInvoke(() =>
                {
                    txtCode.Focus();
                });

                return true;
            };
        }

        #region InfoShortcut
        /// <summary>
        /// Turns on the shortcut-key display for the list built in ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        #endregion

        #region Validate  
        /// <summary>
        /// Validation for OnClick Event
        /// </summary>
        /// <returns></returns>
        private bool Validate()
        {
            // Returns false and shows the validation errors when the helper finds this control
            // invalid; the crud toolbar gets the result through ValidateFunc.
            if (!MyValidationHelper.IsValid(this, this))
            {
                this.ShowValidationError();

                return false;
            }
            return true;
        }
        #endregion  

        #endregion  

        #region Connection Release
        /// <summary>
        /// Aborts any outstanding service clients, detaches every handler this class attached and
        /// drops references to data and controls. Afterwards almost every field and named control
        /// is null, so no other method of this control may run.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // The client is aborted before its handlers are removed, and the reference is then
                // cleared so that a late completion finds nothing to update.
                mClient.Abort();
                mClient.GetCourierMasterCompleted -= new EventHandler<MasterProxy.GetCourierMasterCompletedEventArgs>(mClient_GetCourierMasterCompleted);
                mClient.SetCourierMasterCompleted -= new EventHandler<MasterProxy.SetCourierMasterCompletedEventArgs>(mClient_SetCourierMasterCompleted);
                mClient = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            if (lo_BrwsGrid != null)
            {
                lo_BrwsGrid.GridDoubleClickHandler -= lo_BrwsGrid_GridDoubleClickHandler;
                lo_BrwsGrid = null;

            }
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            lkpCode.PopupClosed -= lkpCode_PopupClosed;

            // Record counters and all cached strings and lists are released along with the
            // controls below.
            ln_RecNo = 0;
            ln_MaxRecNo = 0;
            lcFirmumber = null;
            lcFinancialYear = null;
            CurrCRUDState = null;
            lo_MsgStr = null;
            lcSql = null;
            sRepHdr = null;
            lcStr = null;
            lo_CourierEntLst = null;
            RolesDet = null;
            lstShortcutInfo = null;
            vCourierParam = null;
            lo_CourierList = null;
            listCourier = null;
            _CurrCRUDControl = null;
            myPager = null;
            _contentLoaded = false;
            crud=null;
            lkpCode=null;
            txtAdd1=null;
            txtAdd2=null;
            txtAdd3=null;
            txtCity=null;
            txtCode=null;
            txtCountry=null;
            txtName=null;
            txtPinCode=null;
            txtState=null;
            LayoutRoot=null;
            lytBtns=null;
            DataContext = null;
            Content = null;
        }
        #endregion Connection Release

        #region Pager

        /// <summary>
        /// Each page of the pager holds one record: moving to page 5 sets ln_RecNo to 5 and asks
        /// for that record in "GetRecord" state. Because that state is neither Search nor Browse,
        /// the completion shows list index 0 and leaves the pager size unchanged.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FillData(ln_RecNo, false, string.Empty, "GetRecord", false);
        }

        #endregion Pager

        #region CRUD


        /// <summary>
        /// Starts a new entry: empty fields except the default country, editable inputs, and the
        /// pager disabled so that navigation cannot overwrite the form while typing.
        /// </summary>
        public void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            ClearControls();
            IsReadOnlyControls(false, "MyControl");
            myPager.IsEnabled = false;
            txtCode.IsEnabled = true;

            this.Dispatcher.BeginInvoke(() =>
                   {
                       txtCode.Focus();
                   });
        }



        /// <summary>
        /// Allows editing only when a record is shown. Every field except the code becomes
        /// editable, and focus moves to the name.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {

            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                AppControls.MessageHelper.Show("No Record To Edit .", "Edit Record", MsgBoxBtnType.Btn4, "Edit");
                return;
            }

            // An open lookup popup is closed first; closing it runs lkpCode_PopupClosed, which
            // restores txtCode.
            if (lkpCode.IsPopupOpen)
            {
                lkpCode.ClosePopup();
            }

            // Because CurrCRUDState is "Updated", this call still leaves txtCode read-only.
            IsReadOnlyControls(false, "MyControl");
            myPager.IsEnabled = false;
            txtCode.IsEnabled = false;
            crud.control = txtName;
            this.Dispatcher.BeginInvoke(() =>
                {
                    txtName.Focus();
                });
        }



        /// <summary>
        /// Deletes the displayed record by key only: firm number, financial year and courier code.
        /// </summary>
        void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtCode.Text))
            {
                AppControls.MessageHelper.Show("Courier Master Does Not Contain Any Records For Deletion.", "Delete Record", MsgBoxBtnType.Btn4, CurrCRUDState.ToString());
                return;
            }

            // Fields are locked while the delete request is pending.
            IsReadOnlyControls(true, "MyControl");

            getCourierMaster CourierParam = new getCourierMaster();
            CourierParam.CFIRMNUMBER = CurrentCompany.Firmnumber;
            CourierParam.CFINANCIALYEAR = CurrentCompany.FinancialYear;
            CourierParam.CCODE = txtCode.Text;

            mClient = ServiceFactory.CreateMasterClient();
            mClient.SetCourierMasterCompleted += new EventHandler<MasterProxy.SetCourierMasterCompletedEventArgs>(mClient_SetCourierMasterCompleted);
            // The "Delete" user state makes the completion clear the form and reload instead of
            // following the save path.
            mClient.SetCourierMasterAsync(CourierParam, CurrCRUDState.ToString(), "Delete");
        }

        /// <summary>
        /// Requests all records in "Search" state, which hides txtCode and shows the lookup. The
        /// lookup's items are cleared right away; the completion fills them when the result
        /// arrives.
        /// </summary>
        void btnFind_Click(object sender, BasicButtonArgs e)
        {
            FillData(null, true, "", "Search", false);
            lkpCode.ItemsSource = null;
           
            this.Dispatcher.BeginInvoke(() =>
            {
                lkpCode.Focus();
            });
        }

        /// <summary>
        /// Reuses an existing browse tab if one is open; otherwise it builds a new search window
        /// with its columns. Then it requests all records in "Browse" state, and the completion
        /// fills the grid and adds the tab if needed.
        /// </summary>
        void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            
            IsLoading = true;
            if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
            {
                lo_BrwsGrid = new SearchBox();
                lo_BrwsGrid.GridDoubleClickHandler += lo_BrwsGrid_GridDoubleClickHandler;
                GenerateBrowseWindow();
            }
            lo_BrwsGrid.Open(true);
            this.lo_BrwsGrid.GridControl.ShowLoadingPanel = true;
            FillData(null, true, "", "Browse", false);
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            // Reloads the first record in "Normal" state, which also resets the pager count.
            FillData(null, false, "", "Normal");
        }


        /// <summary>
        /// Builds the record from the form. Empty optional text fields are sent as a single space
        /// and an empty pincode as 0. Non-numeric pincode text makes Convert.ToInt32 throw before
        /// any request is sent.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            vCourierParam = new getCourierMaster
            {
                CFIRMNUMBER = CurrentCompany.Firmnumber,
                CFINANCIALYEAR = CurrentCompany.FinancialYear,
                CCODE = txtCode.Text,
                CNAME = txtName.Text,
                CADDRESS1 = ((!string.IsNullOrEmpty(txtAdd1.Text)) ? txtAdd1.Text : " "),
                CADDRESS2 = ((!string.IsNullOrEmpty(txtAdd2.Text)) ? txtAdd2.Text : " "),
                CADDRESS3 = ((!string.IsNullOrEmpty(txtAdd3.Text)) ? txtAdd3.Text : " "),
                CCITY = ((!string.IsNullOrEmpty(txtCity.Text)) ? txtCity.Text : " "),
                NPINCODE = ((!string.IsNullOrEmpty(txtPinCode.Text)) ? Convert.ToInt32(txtPinCode.Text) : 0),
                CCOUNTRY = ((!string.IsNullOrEmpty(txtCountry.Text)) ? txtCountry.Text : " "),
                CSTATE = ((!string.IsNullOrEmpty(txtState.Text)) ? txtState.Text : " "),
                USERACTION = CurrCRUDState.ToString().Substring(0, 1)
            };

            // A new client is made for each save, and its completion handler detaches itself when
            // it runs.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.SetCourierMasterCompleted += new EventHandler<MasterProxy.SetCourierMasterCompletedEventArgs>(mClient_SetCourierMasterCompleted);
            // The "Save" user state sends the completion to the insert/update branch;
            // CurrCRUDState gives the first letter, so "Inserted" becomes "I" and "Updated"
            // becomes "U".
            mClient.SetCourierMasterAsync(vCourierParam, CurrCRUDState.ToString(), "Save");

        }

        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        #endregion CRUD

        #region Event

        /// <summary>
        /// Copies the record picked in the search lookup into the form and takes its NROWNUMBER as
        /// ln_RecNo, so a later Search or Browse starts at that record. With no selection the form
        /// stays unchanged, but txtCode is still shown again in place of the lookup.
        /// </summary>
        private void lkpCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                // The item is only read after this check, because an empty lookup or no selection
                // would have no record to cast.
                if (lkpCode.ItemsSource != null && lkpCode.SelectedItem != null)
                {
                    txtCode.Text = (lkpCode.SelectedItem as getCourierMaster).CCODE;
                    txtName.Text = (lkpCode.SelectedItem as getCourierMaster).CNAME;
                    txtAdd1.Text = (lkpCode.SelectedItem as getCourierMaster).CADDRESS1;
                    txtAdd2.Text = (lkpCode.SelectedItem as getCourierMaster).CADDRESS2;
                    txtAdd3.Text = (lkpCode.SelectedItem as getCourierMaster).CADDRESS3;
                    txtCity.Text = (lkpCode.SelectedItem as getCourierMaster).CCITY;
                    txtPinCode.Text = Convert.ToString((lkpCode.SelectedItem as getCourierMaster).NPINCODE);
                    txtState.Text = (lkpCode.SelectedItem as getCourierMaster).CSTATE;
                    txtCountry.Text = (lkpCode.SelectedItem as getCourierMaster).CCOUNTRY;
                    ln_RecNo = Convert.ToInt32((lkpCode.SelectedItem as getCourierMaster).NROWNUMBER);
                }
                txtCode.Visibility = Visibility.Visible;
                lkpCode.Visibility = Visibility.Collapsed;
                this.Dispatcher.BeginInvoke(() =>
                    {
                        txtCode.Focus();
                    });
            }
            catch (Exception ex)
            {
                // Errors are written to the error log rather than shown, so the popup closes even
                // if a copy fails.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }


        #endregion Event

        #region FillFunctions
        //Form Loaded Event

        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // Caches the company's firm number and financial year when the control is loaded;
            // requests read CurrentCompany directly.
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;

        }
        #region ShortCut
        /// <summary>
        /// Each entry is action name, key combination and description; only Add, Edit and Delete
        /// carry a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "COURIERMASTERADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "COURIERMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "COURIERMASTERDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        #endregion ShortCut
        #endregion FillFunctions

        #region Report

        /// <summary>
        /// This function calls on Export of data using Export button click on Browse page or Toolbar Excel Export.
        /// </summary>
        public void GenerateExcelFile()
        {
            // Three cases: exactly one loaded record builds a fresh browse grid and asks for all
            // records in "Excel" state, with the export done in the read completion. More than one
            // record first logs an option-history entry, and its completion exports the list
            // already loaded. No list at all only shows a message.
            try
            {
                // Code For Full Excel Report
                if (lo_CourierEntLst != null && lo_CourierEntLst.Count == 1)
                {
                    // The one-record case replaces the browse window, so the export reads a grid
                    // filled with the full list and not only the record on screen.
                    lo_BrwsGrid = new SearchBox();
                    if (lo_BrwsGrid.GridControl.ItemsSource == null)
                    {
                        GenerateBrowseWindow();
                        lo_BrwsGrid.Open(true);
                        FillData(null, true, "", "Excel");
                    }
                }
                else if (lo_CourierEntLst != null && lo_CourierEntLst.Count > 1)
                {
                    // The export itself happens in mOptionHistory_OptionHistoryCompleted, after
                    // this history call returns.
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    mOptionHistory.OptionHistoryAsync("Masters", "General Master II - Courier Master - Excel Click", 1546, null);
                }
                else
                    MessageHelper.Show("No record found for Export to Excel.");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion Report

        #region Business Logic

        /// <summary>
        /// Same as btnAdd_Click except that it leaves the pager and txtCode's enabled state
        /// unchanged.
        /// </summary>
        public void AddRecord()
        {
            ClearControls();
            IsReadOnlyControls(false, "MyControl");

            this.Dispatcher.BeginInvoke(() =>
                {
                    txtCode.Focus();
                });
        }


        //Grid Generation for Excel And BrowseWindow
        private void GenerateBrowseWindow()
        {
            // The column setters below are positional: index n in every call describes the same
            // column, so each takes ten entries in the same order. Adding a column means extending
            // all six lists together.
            lo_BrwsGrid.SearchTitle = "Browse Courier Master";
            lo_BrwsGrid.GridView.ShowGroupPanel = false;
            lo_BrwsGrid.SetFieldHeader("Courier Code", "Courier Name", "Address Line (1)", "Address Line (2)", "Address Line (3)", "City", "Pincode", "State", "Country", "Sr.No.");
            lo_BrwsGrid.SetColumnWidth("120", "300", "300", "300", "300", "200", "100", "150", "150", "70");
            lo_BrwsGrid.SetFieldName("CCODE", "CNAME", "CADDRESS1", "CADDRESS2", "CADDRESS3", "CCITY", "NPINCODE", "CSTATE", "CCOUNTRY", "NROWNUMBER");
            // NROWNUMBER is hidden but stays in the grid, because the double-click handler reads
            // it back to sync the pager.
            lo_BrwsGrid.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N");
            lo_BrwsGrid.SetColumnSummary("N", "N", "N", "N", "N", "N", "N", "N", "N", "N");
            lo_BrwsGrid.SetDataType("C", "C", "C", "C", "C", "C", "NF", "C", "C", "NR");
        }


        /// <summary>
        /// Loads the double-clicked grid row into the form, switches to the first tab and sets the
        /// pager and ln_RecNo to the row's NROWNUMBER. Rows with a blank code are ignored.
        /// </summary>
        void lo_BrwsGrid_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (lo_BrwsGrid.GridControl.ItemsSource != null)
            {
                if (!string.IsNullOrWhiteSpace(Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE"))))
                {
                    TabControl.SelectedIndex = 0;
                    txtCode.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCODE");
                    txtName.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CNAME");
                    txtAdd1.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS1");
                    txtAdd2.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS2");
                    txtAdd3.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CADDRESS3");
                    txtCity.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCITY");
                    txtPinCode.Text = Convert.ToString(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NPINCODE"));
                    txtState.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CSTATE");
                    txtCountry.Text = (string)lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "CCOUNTRY");
                    // Example: a row whose NROWNUMBER is 7 shows 7 in the pager box and makes a
                    // later Search or Browse start at list index 6.
                    int SRNO = Convert.ToInt32(lo_BrwsGrid.GridControl.GetCellValue(SelectedRecordNo, "NROWNUMBER"));
                    myPager.TxtTop.Text = Convert.ToString(SRNO);
                    myPager._CurrRec = SRNO;
                    ln_RecNo = SRNO;
                }
            }

            // Every column filter is cleared after a double-click, whether or not a row was
            // loaded, so the browse grid shows all records again.
            foreach (GridColumn GCol in lo_BrwsGrid.GridControl.Columns)
            {
                lo_BrwsGrid.GridControl.ClearColumnFilter(GCol.FieldName.ToString());
            }

            this.Dispatcher.BeginInvoke(() =>
                {
                    txtCode.Focus();
                });
        }

        /// <summary>
        /// Sets all nine input fields to the same read-only state. In "Updated" state the code
        /// field is forced read-only and removed from the tab order whatever cStatus says, because
        /// the key must not change during an edit.
        /// </summary>
        public void IsReadOnlyControls(bool cStatus, string vControlName = "MyControl")
        {
            try
            {

                txtCode.IsReadOnly = cStatus;
                txtName.IsReadOnly = cStatus;
                txtAdd1.IsReadOnly = cStatus;
                txtAdd2.IsReadOnly = cStatus;
                txtAdd3.IsReadOnly = cStatus;
                txtCity.IsReadOnly = cStatus;
                txtPinCode.IsReadOnly = cStatus;
                txtState.IsReadOnly = cStatus;
                txtCountry.IsReadOnly = cStatus;

                if (CurrCRUDState.ToString() == "Updated") //Edit
                {
                    txtCode.IsReadOnly = true; //Edit
                    txtCode.IsTabStop = false;
                }
                else
                {
                    txtCode.IsTabStop = true;
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        public void ClearControls()
        {
            try
            {
                // SelectedIndex -1 clears the lookup selection so that an old pick cannot be
                // copied back by lkpCode_PopupClosed.
                lkpCode.SelectedIndex = -1;
                txtCode.Text = string.Empty;
                txtName.Text = string.Empty;
                txtAdd1.Text = string.Empty;
                txtAdd2.Text = string.Empty;
                txtAdd3.Text = string.Empty;
                txtCity.Text = string.Empty;
                txtPinCode.Text = string.Empty;
                txtState.Text = string.Empty;
                // Country is not emptied but reset to the company's country, which gives new
                // records a default.
                txtCountry.Text = CurrentCompany.Countryname;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Gathers all messages before showing them, so one dialog can report several problems.
        /// Code must be present and at most 10 characters ("ABCDEFGHIJK" is 11 and fails); name
        /// must not be empty. Empty optional fields are filled with a space, and pincode with "0",
        /// even when validation fails.
        /// </summary>
        public bool ValidateControls()
        {
            bool lc_IsValidControl = false;
            lo_MsgStr = String.Empty;

            try
            {
                lc_IsValidControl = true;

                if (string.IsNullOrWhiteSpace(txtCode.Text))
                {
                    lo_MsgStr = "Courier Code cannot be Left Empty..." + Environment.NewLine;

                }
                else if (txtCode.Text.Length > 10)
                {
                    lo_MsgStr = lo_MsgStr + "Courier Code cannot be more than 10 Charater..." + Environment.NewLine;
                }
                if (txtName.Text == null || txtName.Text == "")
                {
                    lo_MsgStr = lo_MsgStr + "Courier Name cannot be Left Empty..." + Environment.NewLine;
                }
                if (txtAdd1.Text == null || txtAdd1.Text == "")
                {
                    txtAdd1.Text = " ";
                }
                if (txtAdd2.Text == null || txtAdd2.Text == "")
                {
                    txtAdd2.Text = " ";
                }
                if (txtAdd3.Text == null || txtAdd3.Text == "")
                {
                    txtAdd3.Text = " ";
                }
                if (txtCity.Text == null || txtCity.Text == "")
                {
                    txtCity.Text = " ";
                }
                if (txtPinCode.Text == null || txtPinCode.Text == "")
                {
                    txtPinCode.Text = "0";
                }
                if (txtState.Text == null || txtState.Text == "")
                {
                    txtState.Text = " ";
                }
                if (txtCountry.Text == null || txtCountry.Text == "")
                {
                    txtCountry.Text = " ";
                }

                // On failure the pending crud transaction is cancelled before the message is
                // shown.
                if (lo_MsgStr != "")
                {
                    crud.CancelTransaction();
                    MessageHelper.Show(lo_MsgStr);
                    lc_IsValidControl = false;
                }
                else
                {
                    lc_IsValidControl = true;
                }


            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
            return lc_IsValidControl;
        }

        #region Read Data
        /// <summary>
        /// This function access service to read data from Courier Master and set to all the controls
        /// </summary>
        /// <param name="cRecordNumber">Int. Record Number</param>
        /// <param name="cAllRecords">Boolean. If all records then true else false</param>
        public void FillData(int? cRecordNumber, bool cAllRecords, string cFamilyCode, string cUserState, bool IsLoadCountry = false)
        {
            // Swaps txtCode and the lookup according to the state, locks the fields and starts the
            // read. The state string is sent both as a service argument and as the async user
            // state, and the completion handler branches on the latter.
            try
            {
                if (cUserState == "Search")
                {
                    txtCode.Visibility = Visibility.Collapsed;
                    lkpCode.Visibility = Visibility.Visible;
                }
                else
                {
                    txtCode.Visibility = Visibility.Visible;
                    lkpCode.Visibility = Visibility.Collapsed;
                }
                lcSql = string.Empty;
                IsLoading = true;

                IsReadOnlyControls(true, "MyControl");
                // A new client per read means an earlier request's completion can still arrive;
                // each completion detaches only from the client that raised it.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCourierMasterCompleted += new EventHandler<MasterProxy.GetCourierMasterCompletedEventArgs>(mClient_GetCourierMasterCompleted);
                mClient.GetCourierMasterAsync(cRecordNumber, cAllRecords, cFamilyCode, cUserState, cUserState);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion Read Data 

        #region Download Excel File

        /// <summary>
        /// To write Background process (OptionHistory)
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Detaches at once so that this client raises the export only once.
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

            // Excel report
            sRepHdr = "Courier Master For Financial Year : " + CurrentCompany.FinancialYear;
            // The export reads the browse grid, loaded here with the records of the last Search or
            // Browse, and any filter the user applied there is exported along with it.
            if (lo_BrwsGrid.GridControl.Columns.Count == 0)
            {
                GenerateBrowseWindow();
                lo_BrwsGrid.Open(true);
            }
            // The export uses the list from the last successful read, not whatever the grid showed
            // before.
            lo_BrwsGrid.GridControl.ItemsSource = lo_CourierEntLst;
            lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "CourierMaster", "CourierMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
            // The filter is cleared after export so the browse grid shows everything again.
            lo_BrwsGrid.GridControl.FilterString = string.Empty;

            // A non-empty return from the export is shown to the user as the result of the export.
            if (!string.IsNullOrWhiteSpace(lcStr))
                MessageHelper.Show(lcStr, "Export Done");
            // Excel report end
        }

        #endregion Download Excel File

        #region Set Data

        /// <summary>
        /// This function access service to set details to table of Courier Master
        /// </summary>
        void mClient_SetCourierMasterCompleted(object sender, MasterProxy.SetCourierMasterCompletedEventArgs e)
        {
            // Detaches from whichever client mClient currently holds. Messages are checked in
            // order: transport error, then a service message in gMessage; the result text is shown
            // only when both are empty.
            mClient.SetCourierMasterCompleted -= new EventHandler<MasterProxy.SetCourierMasterCompletedEventArgs>(mClient_SetCourierMasterCompleted);
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
            }
            else if (!string.IsNullOrWhiteSpace(e.gMessage))
            {
                MessageHelper.Show(e.gMessage);
            }
            else
            {
                // After a delete the form is cleared, ln_RecNo is reset to 0 and the first record
                // is reloaded in "Normal" state, which resizes the pager to the new count.
                if (e.UserState.Equals("Delete"))
                {
                    AppControls.MessageHelper.Show(e.Result, CurrCRUDState.ToString());
                    ClearControls();
                    ln_RecNo = 0;
                    FillData(null, false, "", "Normal", true);
                    IsReadOnlyControls(true, "MyControl");
                    // Roles from the last read are applied to the toolbar again after the delete.
                    FenraTo.Helper.RoleButton(crud, RolesDet);
                }
                else
                {
                    // Dialog title follows CurrCRUDState: "Updated" shows "Update"; any other
                    // state shows "Insert".
                    ErrorWindow.Result Res = MessageHelper.Show(e.Result, ((CurrCRUDState.ToString() == "Updated") ? "Update" : "Insert"), MsgBoxBtnType.Btn4);

                    // Choosing the first button after an insert also cancels the crud transaction;
                    // the form is then reset in the insert branch below either way.
                    if (Res == ErrorWindow.Result.Btn1 && CurrCRUDState == "Inserted")
                    {
                        ClearControls();
                        IsReadOnlyControls(false, "MyControl");
                        crud.CancelTransaction();
                        this.Dispatcher.BeginInvoke(() =>
                        {
                            txtCode.Focus();
                        });
                    }

                    // For an insert, the block below reverses this lock: the form ends up empty
                    // and editable with the pager disabled, ready for the next entry. An update
                    // stays locked with the pager enabled, and the transaction is committed.
                    IsReadOnlyControls(true, "MyControl");
                    txtCode.IsEnabled = true;
                    if (CurrCRUDState == "Inserted")
                    {
                        ClearControls();
                        IsReadOnlyControls(false, "MyControl");
                        myPager.IsEnabled = false;
                        txtCode.IsEnabled = true;

                        this.Dispatcher.BeginInvoke(() =>
                            {
                                txtCode.Focus();
                            });
                    }
                    else
                    {
                        myPager.IsEnabled = true;
                        crud.CommitTransaction();
                    }
                }
            }
        }
        #endregion Set Data

        #region GetData

        /// <summary>
        /// This function access service to reads data from Courier Master and set to all the control
        /// </summary>
        void mClient_GetCourierMasterCompleted(object sender, MasterProxy.GetCourierMasterCompletedEventArgs e)
        {
            ((MasterProxy.MasterServiceClient)sender).GetCourierMasterCompleted -= new EventHandler<MasterProxy.GetCourierMasterCompletedEventArgs>(mClient_GetCourierMasterCompleted);
            // Cleared first so that a failed decode cannot leave the previous list in place.
            lo_CourierList = null;
            // Error check and decoding both have to pass before anything is shown. Role buttons
            // come with every successful read and are applied at once.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getCourierMaster>>(e.Result, out lo_CourierList, true, "", ""))
            {
                RolesDet = e.RoleButton;
                FenraTo.Helper.RoleButton(crud, RolesDet);

                if (lo_CourierList.Count > 0)
                {

                    if (lo_CourierList.Count > 0)
                    {
                        int SRECNO;
                        if (e.UserState.Equals("Search") | e.UserState.Equals("Browse"))
                        {
                            // Search and Browse show the record at ln_RecNo minus one, so the form
                            // matches the row last picked; all other states show the list's first
                            // entry.
                            SRECNO = ln_RecNo.Value == 0 ? 0 : ln_RecNo.Value - 1;
                        }
                        else
                        {
                            SRECNO = 0;
                        }

                        listCourier = lo_CourierList;

                        // The same list becomes the source for Excel export and the count check in
                        // GenerateExcelFile.
                        lo_CourierEntLst = lo_CourierList;
                        txtCode.Text = listCourier[SRECNO].CCODE;
                        txtName.Text = listCourier[SRECNO].CNAME;
                        txtAdd1.Text = listCourier[SRECNO].CADDRESS1;
                        txtAdd2.Text = listCourier[SRECNO].CADDRESS2;
                        txtAdd3.Text = listCourier[SRECNO].CADDRESS3;
                        txtCity.Text = listCourier[SRECNO].CCITY;
                        txtPinCode.Text = listCourier[SRECNO].NPINCODE.ToString();
                        txtState.Text = listCourier[SRECNO].CSTATE;
                        txtCountry.Text = listCourier[SRECNO].CCOUNTRY;

                        // Browse moves focus to the new tab, so the form field is not focused in
                        // that case.
                        if (!e.UserState.Equals("Browse"))
                        {
                            this.Dispatcher.BeginInvoke(() =>
                                {
                                    txtCode.Focus();
                                });
                        }

                        if (e.UserState.Equals("Normal"))
                        {
                            // Only a "Normal" read gives the total in vCount; "GetRecord" reads
                            // keep the current pager size.
                            ln_MaxRecNo = e.vCount;

                            if (e.UserState.Equals("Normal"))
                                myPager.InitializePager(ln_MaxRecNo);
                        }
                        if (e.UserState.Equals("Search"))
                        {
                            // The lookup gets the full list, with SRECNO preselected so that the
                            // current record is highlighted.
                            lkpCode.IsReadOnly = false;
                            lkpCode.ItemsSource = lo_CourierList;
                            lkpCode.SelectedIndex = SRECNO;

                            this.Dispatcher.BeginInvoke(() =>
                                {
                                    lkpCode.Focus();
                                });
                        }

                        // Browse and Excel both load the grid; only Browse adds the tab, and only
                        // Excel exports at once, from the grid filled here.
                        if (e.UserState.Equals("Browse") | e.UserState.Equals("Excel"))
                        {
                            lo_BrwsGrid.GridControl.ItemsSource = lo_CourierList;
                            if (e.UserState.Equals("Browse"))
                            {
                                IsLoading = false;
                                // The grid view's report code is set only for the browse path.
                                lo_BrwsGrid.GridView.ReportCode = "384";
                                if (!ContainsTab(string.Format("{0}-Browse Window", TitleHint)))
                                    this.AddTabItem(lo_BrwsGrid.GridControl, string.Format("{0}-Browse Window", TitleHint));
                            }
                            lo_BrwsGrid.GridView.MoveFirstRow();
                            if (e.UserState.Equals("Excel"))
                            {
                                sRepHdr = "Courier Master For Financial Year : " + CurrentCompany.FinancialYear;

                                lcStr = TalteTra.ExportToExcel.ExportDataGrid(lo_BrwsGrid.GridControl, "CourierMaster", "CourierMaster", sRepHdr, CurrentCompany.Telnofen, "CNAME", "Cyan", AppResources.XLVersion);
                                lo_BrwsGrid.GridControl.FilterString = string.Empty;

                                if (!string.IsNullOrWhiteSpace(lcStr))
                                    MessageHelper.Show(lcStr, "Export Done");
                            }
                        }
                    }
                    else
                    {
                        MessageHelper.Show("No data found for selected criteria");
                        txtCode.Visibility = Visibility.Visible;
                        lkpCode.Visibility = Visibility.Collapsed;
                        if (e.UserState.Equals("Browse"))
                            lo_BrwsGrid.Hide();
                    }

                }
                else
                {
                    MessageHelper.Show("No data found for selected criteria");
                }
            }
            // Runs after success and failure alike, so the loading indicator and the grid's
            // loading panel are always cleared.
            IsLoading = false;
            lo_BrwsGrid.GridControl.ShowLoadingPanel = false;
        }
        #endregion GetData

        #endregion Business Logic

        #region IBaseControl Defination
        /// <summary>
        /// Get the property title
        /// </summary>
        /// <returns></returns>
        public String GetTitle()
        {
            // Fixed title used for this control, including the browse tab name built from the
            // title hint.
            return "Courier Master";
        }

        /// <summary>
        /// Value of the DefaultFocusableControl
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                // txtCode is the control that takes focus by default, matching the focus target of
                // most handlers here.
                return txtCode;
            }

        }
        #endregion IBaseControl Defination

    }

}
