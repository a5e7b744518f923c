/*
 * Maintains global extra charges as a header (charge code, description and a default flag) plus a
 * grid of dated rate rows (minimum, maximum, percentage, posting, effective and end dates).
 * Toolbar delegates set CurrCRUDState and then call the matching handler. Data arrives through
 * asynchronous master-service calls whose results are lists of ListContainer, read by position: 0
 * holds header records, 1 holds grid rows and 2 holds browse rows. Save and delete turn the header
 * and every grid row into one request through Assign, and mClient_getGlobalChargesUpdateCompleted
 * reacts according to the state that started it. CurrCRUDState, the pager record number ln_RecNo
 * and the current service client mClient are shared by all of these paths.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using TalteTra;
using FenraTo;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Threading;

namespace FenraTo.Master.ExtraChargesMaster
{
    public partial class GlobalCharges : BaseControl, IBaseControl, IComponentConnector
    {
        #region Column Define
        /// <summary>
        /// Record number shown in the pager; starts at 1 and is replaced by pager moves, browse
        /// double-clicks and lookup selections before being passed to FetchRecords.
        /// </summary>
        int? ln_RecNo = 1;
        /// <summary>
        /// Total record count taken from e.count in FillDetails; it sizes the pager and becomes the
        /// current record when FetchRecords gets no data back.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// Set to "Inserted", "Updated", "Deleted" or "Cancel" by the toolbar delegates; ReadOnly,
        /// SaveClick and the update-completed handler branch on it, and Assign sends its first
        /// letter to the service.
        /// </summary>
        string CurrCRUDState = string.Empty;
        string errorMsg = string.Empty;
        /// <summary>
        /// Pipe-delimited column specifications that GridColumnGenerator fills and hands to
        /// SearchBox.Generate.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcSql = string.Empty;
        /// <summary>
        /// Header records from list position 0; FillDetails binds the whole list to LayoutRoot,
        /// while FetchRecords binds only its first element.
        /// </summary>
        public List<getglobalcharges> loGlobalBrok;
        string chargescode = string.Empty;
        string chargedesc = string.Empty;
        string cdefault = string.Empty;
        /// <summary>
        /// Serialized grid rows built by Assign, one "~"-separated record per row.
        /// </summary>
        string lcglobalCharge = string.Empty;
        string str = string.Empty;
        string sRepHdr = string.Empty;
        string lcStr = string.Empty;
        string lcChargeCode = string.Empty;
        string lcChargecode = string.Empty;
        string lcChargeDesc = string.Empty;
        /// <summary>
        /// Browse popup grid; BasicButtons_BrowseClick replaces it with a new instance on each
        /// click, and GenerateExcelFile exports from it.
        /// </summary>
        SearchBox gcSearch = new SearchBox();
        /// <summary>
        /// Used only to generate the columns of the main grid grConGlobalCharges.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Editor settings that MaskEnable creates and assigns to the editable date and numeric
        /// columns.
        /// </summary>
        DateEditSettings lcNewDate1 = new DateEditSettings();
        TextEditSettings lo_Limit = new TextEditSettings();
        TextEditSettings lo_Limit1 = new TextEditSettings();
        getglobalcharges _getglobalcharges = null;
        /// <summary>
        /// Grid rows for the current charge, read from list position 1.
        /// </summary>
        List<getglobalchargesgrid> loclientGlobal = new List<getglobalchargesgrid>();
        /// <summary>
        /// Rows for the shortcut-key panel; STr4 is filled only for Add, Edit and Delete.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        List<ListContainer> loGloballist = null;
        List<ListContainer> lo_Global = null;
        string _getRecord = string.Empty;
        List<getglobalchargesgrid> _getglobalchargesgrid = null;
        List<getglobalchargesgrid> _lo = null;
        List<getglobalchargesgrid> loMasterGrid = null;
        getglobalchargesgrid objSelect = null;
        IEnumerable<getglobalchargesgrid> lo = null;
        /// <summary>
        /// Service client for the latest request; each call creates a new one, and FillDetails
        /// clears the field right after sending.
        /// </summary>
        MasterServiceClient mClient = null;
        #endregion

        #region Constructor
        /// <summary>
        /// The order matters: InitializeComponent creates the named controls, ShortCutBind fills
        /// the shortcut panel, PageLoad builds the columns and wires the toolbar, and FillDetails
        /// then loads data with no code filter.
        /// </summary>
        public GlobalCharges()
        {
            InitializeComponent();
            ShortCutBind();
            PageLoad();
            FillDetails("Normal", "");
        }

        /// <summary>
        /// Loads details for the given code only; the pager is disabled and hidden, and no shortcut
        /// list is bound.
        /// </summary>
        public GlobalCharges(string SubBrokCode)
        {
            InitializeComponent();
            PageLoad();
            FillDetails("Normal", SubBrokCode);
            myPager.IsEnabled = false;
            myPager.Visibility = Visibility.Hidden;
        }

        #endregion

        #region Export To Excel
        /// <summary>
        /// Exports the rows currently held by the browse grid to an Excel file. The guard checks
        /// LayoutRoot.DataContext, not the browse rows, and a message appears only when
        /// ExportDataGrid returns non-blank text.
        /// </summary>
        public void GenerateExcelFile()
        {
            if (LayoutRoot.DataContext != null)
            {
                sRepHdr = "Global Charges Details for Financial Year : " + CurrentCompany.FinancialYear;
                // Clearing the filter means every loaded browse row is exported, whatever filter
                // the user left on the grid.
                gcSearch.GridControl.FilterCriteria = null;
                lcStr = ExportToExcel.ExportDataGrid(gcSearch.GridControl, "GlobalCharges", "GlobalCharges", sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    AppControls.MessageHelper.Show(lcStr, "Export Done");
                }
            }
            else
            {
                AppControls.MessageHelper.Show("No record found for Export to Excel.");
            }
        }
        #endregion

        #region Browse Grid
        /// <summary>
        /// Configures the browse popup columns. Every Set call is positional, so entry i in each
        /// list describes the same column; all lists must keep eleven entries and stay in step when
        /// a column is added or removed.
        /// </summary>
        public void CreateBrowseGrid()
        {
            try
            {
                gcSearch.SearchTitle = "Browse Global Charges";
                gcSearch.SetFieldHeader("Charge Code", "Internal Charge Code", "Charges Description", "Default", "Minimum", "Maximum", "Percentage", "A/c Posting", "Eff. Date", "End Date", "Description");
                gcSearch.SetDataType("C", "C", "C", "C", "N2", "N2", "N6", "C", "C", "D", "DT");
                gcSearch.SetFieldName("CCHARGECODE", "CHARGECODE", "EXTRACHARG", "CDEFAULT", "NMIN", "NMAX", "NPER", "CACPOSTING", "EFFDATE", "ENDDATE", "CCHARGEDESC");
                gcSearch.SetColumnVisible("Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y");
                gcSearch.SetColumnWidth("80", "150", "250", "70", "80", "80", "80", "80", "80", "80", "150");
                gcSearch.SetColumnSummary("N", "N", "N", "N", "N2", "N2", "N7", "N", "N", "N", "N");
                gcSearch.ShowColumnChooser(false);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Save
        /// <summary>
        /// Converts CurrCRUDState into a verb in str, locks the header, builds the request with
        /// Assign and sends it together with the state. Assign returns null when any grid row lacks
        /// an effective date, and then no request is sent. The reply is handled in
        /// mClient_getGlobalChargesUpdateCompleted.
        /// </summary>
        public void SaveClick()
        {
            str = string.Empty;
            ReadOnly(true);
            EnableDisable(false);
            // "Cancel" or an empty state matches no case and leaves str empty.
            switch (System.Convert.ToString(CurrCRUDState))
            {
                case "Updated":
                    str = "Update";
                    break;

                case "Inserted":
                    str = "Save";
                    break;

                case "Deleted":
                    str = "Delete";
                    break;
            }

            if (ctxtchargecode.Text != null)
            {
                mClient = ServiceFactory.CreateMasterClient();
                _getglobalcharges = Assign();

                if (_getglobalcharges != null)
                {
                    // The handler is attached to the client just created, so it runs for this
                    // request's reply.
                    mClient.getGlobalChargesUpdateCompleted += new EventHandler<getGlobalChargesUpdateCompletedEventArgs>(mClient_getGlobalChargesUpdateCompleted);
                    mClient.getGlobalChargesUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
                }
                ReadOnly(false);
                EnableDisable(true);

                // After an update the header is locked again, so code and description stay
                // read-only once the request is sent.
                if (str == "Update")
                {
                    ReadOnly(true);
                    EnableDisable(false);
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Details have not been Added");
            }
        }
        #endregion

        #region Masking
        /// <summary>
        /// Opens the grid for editing. The column indexes follow GridColumnGenerator's order: 0
        /// EXTRACHARG, 1 NMIN, 2 NMAX, 3 NPER, 4 CACPOSTING, 5 EFFDATE, 6 CHARGECODE, 7 ENDDATE, 8
        /// CROWID. Reordering that list shifts what these indexes touch.
        /// </summary>
        private void MaskEnable()
        {
            lcNewDate1 = new DateEditSettings();
            // Date editor for the effective and end date columns, entered and shown as
            // day/month/year, with the caret moving to the next part as each part is typed.
            lcNewDate1.MaskType = DevExpress.Xpf.Editors.MaskType.DateTimeAdvancingCaret;
            lcNewDate1.Mask = "dd/MM/yyyy";
            lcNewDate1.DisplayFormat = "dd/MM/yyyy";
            lcNewDate1.MaskUseAsDisplayFormat = true;
            grConGlobalCharges.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grConGlobalCharges.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grConGlobalCharges.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grConGlobalCharges.Columns[5].EditSettings = lcNewDate1;
            grConGlobalCharges.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grConGlobalCharges.Columns[7].EditSettings = lcNewDate1;
            grConGlobalCharges.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            lo_Limit = new TextEditSettings();
            lo_Limit.MaskType = MaskType.Numeric;
            // Minimum and maximum accept up to five integer digits and two decimals, for example
            // 12345.67, and are shown with two decimals.
            lo_Limit.Mask = "#####.##";
            lo_Limit.MaskUseAsDisplayFormat = true;
            lo_Limit.DisplayFormat = "n2";
            grConGlobalCharges.Columns[1].EditSettings = lo_Limit;
            grConGlobalCharges.Columns[2].EditSettings = lo_Limit;
            lo_Limit1 = new TextEditSettings();
            lo_Limit1.MaskType = MaskType.Numeric;
            // Percentage accepts up to two integer digits and seven decimals, for example
            // 12.3456789; the mask is not used for display, so DisplayFormat n7 applies instead.
            lo_Limit1.Mask = "##.#######";
            lo_Limit1.MaskUseAsDisplayFormat = false;
            lo_Limit1.DisplayFormat = "n7";
            grConGlobalCharges.Columns[3].EditSettings = lo_Limit1;
        }
        #endregion

        #region Page Load
        /// <summary>
        /// Must run after InitializeComponent: it builds the grid columns, fixes the grid width,
        /// locks the header and wires the toolbar delegates.
        /// </summary>
        private void PageLoad()
        {
            prgrBar.StyleSettings = new ProgressBarMarqueeStyleSettings();
            GridColumnGenerator();
            grConGlobalCharges.Width = 800;
            ReadOnly(true);
            CrudNavigation();
        }
        #endregion

        #region Command Buttons
        /// <summary>
        /// Each toolbar delegate returns true. Add, Edit, Delete and Cancel store their state
        /// before calling their handler, so that handler and the later save both see it. Validation
        /// goes to CommandValidate, which can return false.
        /// </summary>
        private void CrudNavigation()
        {
            // Registers this toolbar as the current CRUD control of the base class.
            this._CurrCRUDControl = this.crud;

            crud.AddFunc = delegate
           {
               this.CurrCRUDState = "Inserted";
               BasicButtons_AddClick(null, null);
               return true;
           };

            crud.EditFunc = delegate
           {
               this.CurrCRUDState = "Updated";
               BasicButtons_EditClick(null, null);
               return true;
           };

            crud.DeleteFunc = delegate
           {
               this.CurrCRUDState = "Deleted";
               BasicButtons_DeleteClick(null, null);
               return true;
           };

            crud.ExcelFunc = delegate
            {
               BasicButtons_ExcelClick(null, null);
                return true;
            };

            crud.SearchFunc = delegate
           {
               btnBasic_SearchClick(null, null);
               return true;
           };

            crud.BrowseFunc = delegate
           {
               BasicButtons_BrowseClick(null, null);
               return true;
           };

            crud.SaveFunc = delegate
           {
               BasicButtons_SaveClick(null, null);
               return true;
           };

            crud.ValidateFunc = CommandValidate;

            crud.CancelFunc = delegate
           {
               this.CurrCRUDState = "Cancel";
               CancelClick();
               return true;
           };

            crud.InfoFunc = delegate
           {
               InfoClick();
               return true;
           };
        }
        #endregion

        #region Private Methods

        #region InfoClick
        /// <summary>
        /// Sets the base-class flag that shows the shortcut panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Each entry holds the action, its key combination and a description; STr4 is an extra key
        /// used only on the first three entries.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "GLOBALCHARGESMASTERADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "GLOBALCHARGESMASTEREDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "GLOBALCHARGESMASTERDEL" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #region CancelClick
        /// <summary>
        /// Leaves editing: locks the editable grid columns, re-enables the pager, locks the header,
        /// swaps the numeric editors for read-style ones and reloads with FillDetails, which
        /// discards unsaved grid changes.
        /// </summary>
        private void CancelClick()
        {
            grConGlobalCharges.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConGlobalCharges.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConGlobalCharges.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConGlobalCharges.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grConGlobalCharges.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            EnableDisable(false);
            myPager.IsEnabled = true;
            ReadOnly(true);
            var culture = new CultureInfo("en-GB");
            var setting = new TextEditSettings();
            // Groups three digits first and then pairs, so 1234567.891 is shown as 12,34,567.89
            // with the n2 mask.
            culture.NumberFormat.NumberGroupSizes = new[] { 3, 2, 2, 2, 2, 2 };
            setting.Mask = "n2";
            setting.MaskType = MaskType.Numeric;
            setting.MaskCulture = culture;
            setting.MaskUseAsDisplayFormat = true;
            grConGlobalCharges.Columns[1].EditSettings = setting;
            grConGlobalCharges.Columns[2].EditSettings = setting;
            var setting1 = new TextEditSettings();
            setting1.Mask = "n2";
            setting1.MaskType = MaskType.Numeric;
            setting1.MaskCulture = culture;
            setting1.MaskUseAsDisplayFormat = true;
            // Cleared here because the FillDetails call below sets it again while it loads.
            IsLoading = false;
            grConGlobalCharges.Columns[3].EditSettings = setting1;
            FillDetails("Normal", "");
        }
        #endregion

        #region Command Validation
        /// <summary>
        /// Checks the description first, then the code, then the focused grid row's effective date,
        /// and stops at the first failure. Header failures, once the message is acknowledged with
        /// Ok, focus the field and clear the grid rows. Success sets IsLoading because the save
        /// follows.
        /// </summary>
        private bool CommandValidate()
        {
            errorMsg = string.Empty;
            IsLoading = false;
            AppControls.ErrorWindow.Result Errmsg;
            if ((ctxtchargedesc.Text == null) || (string.IsNullOrWhiteSpace(ctxtchargedesc.Text)))
            {
                Errmsg = AppControls.MessageHelper.Show("Charges Description cannot be left empty");
                if (AppControls.ErrorWindow.Result.Ok == Errmsg)
                {
                    ctxtchargedesc.Focus();
                    grConGlobalCharges.ItemsSource = null;
                }
                return false;
            }
            else if ((ctxtchargecode.Text == null) || (string.IsNullOrWhiteSpace(ctxtchargecode.Text)))
            {
                Errmsg = AppControls.MessageHelper.Show("Charges Code cannot be left empty");
                if (AppControls.ErrorWindow.Result.Ok == Errmsg)
                {
                    ctxtchargecode.Focus();
                    grConGlobalCharges.ItemsSource = null;
                }
                return false;
            }
            else
            {
                var effdate = grConGlobalCharges.GetFocusedRowCellValue("EFFDATE");
                if (effdate == null)
                {
                    // Passing the grid and column 5 lets the message window point at the Eff. Date
                    // column of the focused row.
                    AppControls.MessageHelper.Show("Effective Date cannot be left Empty", "Error", true, grConGlobalCharges, grConGlobalCharges.Columns[5]);
                    return false;
                }
                else
                {
                    IsLoading = true;
                    return true;
                }
            }
        }
        #endregion

        #region Enable Disable
        public void EnableDisable(bool status)
        {
            ctxtchargedesc.IsEnabled = ctxtchargedesc.IsEnabled = true;
        }
        #endregion

        #region ReadOnly
        /// <summary>
        /// Sets the header editors to read-only or editable. In the "Updated" state code and
        /// description stay read-only whatever cStatus is, and only the default checkbox follows
        /// it. Exceptions are logged, not thrown.
        /// </summary>
        public void ReadOnly(bool cStatus)
        {
            try
            {
                ctxtchargecode.IsReadOnly = cStatus;
                ctxtchargedesc.IsReadOnly = cStatus;
                chkdefault.IsReadOnly = cStatus;
                if (this.CurrCRUDState.ToString() == "Updated")
                {
                    ctxtchargecode.IsReadOnly = true;
                    ctxtchargedesc.IsReadOnly = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Column Generator
        /// <summary>
        /// Builds the main grid's nine columns from parallel pipe-delimited lists, where position i
        /// in each list describes one column. CHARGECODE and CROWID are hidden, and CROWID also has
        /// width 0. This column order is what the index-based code in MaskEnable, CancelClick and
        /// the completion handlers relies on.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();
                this.lcFieldHeader = string.Empty;
                this.lnColumnWidth = string.Empty;
                this.lcDataType = string.Empty;
                this.lcFieldName = string.Empty;
                this.lcColumnVisible = string.Empty;
                this.lcColumnSummary = string.Empty;
                this.lcFieldHeader = "Extra Charges Apply On|Minimum|Maximum|Rs. %|A/c Posting|Eff. Date|Charges Code|End Date|Row id";
                this.lcFieldName = "EXTRACHARG|NMIN|NMAX|NPER|CACPOSTING|EFFDATE|CHARGECODE|ENDDATE|CROWID";
                this.lnColumnWidth = "230|80|80|60|100|100|100|100|0";
                this.lcDataType = "C|N2|N2|N7|C|DT|C|D|C";
                this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|N|Y|N";
                this.lcColumnSummary = "N|N|N|N|N|N|N|N|N";
                this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, grConGlobalCharges);
                // The hidden row id is also kept out of the column chooser, so users cannot bring
                // it back into view.
                grConGlobalCharges.Columns["CROWID"].ShowInColumnChooser = false;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Fill Details
        /// <summary>
        /// Loads data in one of several modes and routes the result by mode. cCalledFor is sent
        /// both as the mode and as the user state, so the completion lambda reads it back from
        /// e.UserState. "Browse", "Excel" and "Search" request with lcClients true; any other
        /// value, such as "Normal", requests with false.
        /// </summary>
        public void FillDetails(string cCalledFor, string lcClientCode)
        {
            try
            {
                lcSql = string.Empty;
                bool lcClients = false;
                // Non-short-circuit "|" on two bools gives the same result as "||"; both
                // comparisons are simply evaluated.
                if (cCalledFor == "Browse" | cCalledFor == "Excel")
                {
                    if (cCalledFor == "Excel")
                        IsLoading = true;
                    else if (cCalledFor == "Browse")
                    {
                        IsLoading = true;
                        gcSearch.GridControl.ShowLoadingPanel = true;
                    }
                    lcClients = true;
                }
                else if (cCalledFor == "Search")
                {
                    lcClients = true;
                }

                // Set for every mode, not only for Browse and Excel.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                // The lambda is attached to the client just created and captures cCalledFor, which
                // the Excel checks below also use.
                mClient.getGlobalChargesDetailsCompleted += (src, e) =>
                {
                    IsLoading = false;
                    loGloballist = null;
                    // Both the error check and the decompression must succeed; otherwise only the
                    // loading flags and focus below run.
                    if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out loGloballist))
                    {
                        // The service reply decides which toolbar buttons stay available.
                        Helper.RoleButton(crud, e.RoleButton);
                        // A null list clears the form; in the "Deleted" state the header list is
                        // also reset to empty, so nothing stays bound to the removed charge.
                        if (loGloballist == null)
                        {
                            if (System.Convert.ToString(CurrCRUDState) == "Deleted")
                            {
                                this.loGlobalBrok = new List<getglobalcharges>();
                            }
                            this.LayoutRoot.DataContext = null;
                            AppControls.MessageHelper.Show("No Data Found");
                        }
                        else
                        {
                            this.ln_MaxRecNo = e.count;
                            // The pager is sized with the server's total count, and only when at
                            // least one list came back.
                            if (loGloballist.Count > 0)
                                this.myPager.InitializePager(this.ln_MaxRecNo);

                            // Browse and Excel both fill the popup grid from list position 2; the
                            // extra cCalledFor check sends Excel calls here even when the user
                            // state differs.
                            if (e.UserState.ToString() == "Browse" | e.UserState.ToString() == "Excel" || cCalledFor == "Excel")
                            {
                                gcSearch.GridControl.ItemsSource = DeCompressor.Execute<List<getglobalchargesgrid>>(loGloballist[2].ListItem);
                                gcSearch.GridView.ShowFilterPanelMode = ShowFilterPanelMode.Never;
                                if (e.UserState.ToString() == "Browse")
                                {
                                    IsLoading = false;
                                    // The filled browse grid opens in a new tab named after the
                                    // title hint.
                                    AddTabItem(gcSearch.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                                }

                                if (System.Convert.ToString(e.UserState) == "Excel" || cCalledFor == "Excel")
                                {
                                    GenerateExcelFile();
                                }
                            }
                            else if (e.UserState.ToString() == "Search")
                            {
                                // Search fills the charge-code lookup from the header records and
                                // the main grid from list position 1.
                                this.leChargesCode.ItemsSource = DeCompressor.Execute<List<getglobalcharges>>(loGloballist[0].ListItem);
                                this.leChargesCode.AutoPopulateColumns = false;
                                this.leChargesCode.PopupWidth = 360;
                                this.leChargesCode.PopupHeight = 440;
                                grConGlobalCharges.ItemsSource = DeCompressor.Execute<List<getglobalchargesgrid>>(loGloballist[1].ListItem);
                            }
                            else
                            {
                                // Normal load: the header list becomes the layout's data context,
                                // and grid rows are shown only when at least one exists, with the
                                // first column locked.
                                this.loGlobalBrok = new List<getglobalcharges>();
                                this.loGlobalBrok = DeCompressor.Execute<List<getglobalcharges>>(loGloballist[0].ListItem);
                                loclientGlobal = DeCompressor.Execute<List<getglobalchargesgrid>>(loGloballist[1].ListItem);
                                if ((loclientGlobal != null) && (loclientGlobal.Count > 0))
                                {
                                    this.grConGlobalCharges.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                    this.grConGlobalCharges.ItemsSource = loclientGlobal;
                                }
                                if ((this.loGlobalBrok != null) && (this.loGlobalBrok.Count >= 0))
                                {
                                    this.LayoutRoot.DataContext = loGlobalBrok;
                                }
                            }
                        }
                        // Removing before adding keeps exactly one CellValueChanged subscription,
                        // however many times FillDetails runs.
                        this.grVwGlobalChargs.CellValueChanged -= new CellValueChangedEventHandler(this.grVwGlobalChargs_CellValueChanged);
                        this.grVwGlobalChargs.CellValueChanged += new CellValueChangedEventHandler(this.grVwGlobalChargs_CellValueChanged);
                    }
                    IsLoading = false;
                    gcSearch.GridControl.ShowLoadingPanel = false;
                    // Focus is moved through the dispatcher so that it runs after this callback
                    // has finished updating the grids.
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        gcSearch.GridControl.Focus();
                    });
                };

                mClient.getGlobalChargesDetailsAsync(null, lcClients, lcClientCode, cCalledFor, cCalledFor);
                // The field is cleared after sending; this request still completes on its own
                // client, and Dispose no longer reaches it.
                mClient = null;
                // DelayedExecute puts focus on the code box after the control has finished its
                // current layout work.
                DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => { ctxtchargecode.Focus(); });
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region FetchRecord
        /// <summary>
        /// Loads one record by number, with an optional charge code, in "View" mode. Position 0
        /// supplies the header, whose first element becomes the data context, and position 1
        /// supplies the grid rows. A null reply moves the pager to the last record; otherwise, when
        /// ln_RecNo is not null, it is replaced by RecordNumber and shown in the pager.
        /// </summary>
        public void FetchRecords(int? RecordNumber, string lcClientCode)
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getGlobalChargesDetailsCompleted += (src, e) =>
                {
                    lo_Global = null;
                    // This overload checks the error and the result together and fills lo_Global
                    // on success.
                    if (DeCompressor.Execute(e.Result, e.Error, out lo_Global))
                    {
                        if (lo_Global == null)
                        {
                            myPager._CurrRec = this.ln_MaxRecNo;
                        }
                        else if (lo_Global.Count > 0)
                        {
                            this.loGlobalBrok = DeCompressor.Execute<List<getglobalcharges>>(lo_Global[0].ListItem);
                            this.LayoutRoot.DataContext = this.loGlobalBrok[0];
                            this.loclientGlobal = DeCompressor.Execute<List<getglobalchargesgrid>>(lo_Global[1].ListItem);
                            // Column 0 (Extra Charges Apply On) stays read-only for loaded rows.
                            this.grConGlobalCharges.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grConGlobalCharges.ItemsSource = loclientGlobal;
                        }
                        if (ln_RecNo != null)
                        {
                            this.ln_RecNo = RecordNumber;
                            this.myPager._CurrRec = this.ln_RecNo.Value;
                            this.myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                        }
                        IsLoading = false;
                    }
                };
                mClient.getGlobalChargesDetailsAsync(RecordNumber, false, lcClientCode, "View", null);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Assign
        /// <summary>
        /// Builds the save or delete request from the header fields and every grid row. If any row
        /// has no effective date, it shows a message, cancels the toolbar transaction, focuses that
        /// row and returns null. NROWNUMBER counts from 1, so row 3 becomes row handle 2.
        /// </summary>
        private getglobalcharges Assign()
        {
            chargescode = ctxtchargecode.Text;
            chargedesc = ctxtchargedesc.Text;
            // The checkbox's three-state value is reduced to "Y" only when it is checked;
            // unchecked and indeterminate both give "N".
            this.cdefault = this.chkdefault.IsChecked == true ? "Y" : "N";
            lcglobalCharge = string.Empty;
            _getglobalchargesgrid = (List<getglobalchargesgrid>)grConGlobalCharges.ItemsSource;
            var _lo = _getglobalchargesgrid.Where(x => x.EFFDATE == null).ToList();
            if (_lo.Count > 0)
            {
                AppControls.MessageHelper.Show("Effective Date cannot be left Empty");
                IsLoading = false;
                crud.CancelTransaction();
                this.grConGlobalCharges.View.FocusedRowHandle = _lo[0].NROWNUMBER - 1;
                return null;
            }
            else
            {
                foreach (var lc_grid in (List<getglobalchargesgrid>)grConGlobalCharges.ItemsSource)
                {
                    // Each row becomes
                    // code~min~max~percent~posting~effective~description~rowid~end~|, for example
                    // C1~10~500~0.25~Y~effective~desc~rowid~end~|. Dates use the current culture's
                    // short date format, and a null end date turns into DateTime.MinValue's date.
                    this.lcglobalCharge = this.lcglobalCharge + lc_grid.CHARGECODE + "~" + lc_grid.NMIN + "~" +
                        lc_grid.NMAX + "~" + lc_grid.NPER + "~" + lc_grid.CACPOSTING + "~" +
                        Convert.ToDateTime(lc_grid.EFFDATE).ToShortDateString() + "~" +
                        lc_grid.EXTRACHARG + "~" + lc_grid.CROWID + "~" + Convert.ToDateTime(lc_grid.ENDDATE).ToShortDateString() + "~|";
                }

                getglobalcharges lcquery = new getglobalcharges()
                {
                    CCHARGECODE = chargescode,
                    CCHARGEDESC = chargedesc,
                    CDEFAULT = this.cdefault,
                    icgriddetails = this.lcglobalCharge,
                    icuact = Convert.ToString(CurrCRUDState).Substring(0, 1)
                };
                return lcquery;
            }
        }
        #endregion

        #endregion

        #region WCF Events
        /// <summary>
        /// Reply to the Edit request: shows the editable rows for the current code, applies the
        /// masks, enables the minimum, maximum and percentage columns, disables the pager and
        /// unlocks the description and default flag. The code stays read-only under "Updated". It
        /// also hooks HiddenEditor so that an empty effective date is reported whenever an editor
        /// closes.
        /// </summary>
        private void mClient_getChargesUpdateDetailsCompleted(object sender, getChargesUpdateDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                loMasterGrid = null;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out loMasterGrid))
                {
                    this.grConGlobalCharges.ItemsSource = loMasterGrid;
                    this.MaskEnable();
                    grConGlobalCharges.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConGlobalCharges.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grConGlobalCharges.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    myPager.IsEnabled = false;
                    ctxtchargedesc.IsReadOnly = false;
                    chkdefault.IsReadOnly = false;
                    ctxtchargedesc.SelectAllOnGotFocus = true;
                    this.grVwGlobalChargs.HiddenEditor += new EditorEventHandler(this.grVwGlobalChargs_HiddenEditor);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reacts only to edits in the End Date column. An emptied end date shows an error and
        /// stops. Any other end date except 2999-12-31 appends a follow-on row that copies the
        /// rates, starts the day after the end date and runs to 2999-12-31. For example, ending a
        /// row on the 15th adds a row starting on the 16th.
        /// </summary>
        private void grVwGlobalChargs_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (grConGlobalCharges.CurrentColumn == grConGlobalCharges.Columns["ENDDATE"])
                {
                    var objSelect = this.grVwGlobalChargs.FocusedRow as getglobalchargesgrid;
                    if (!(objSelect.ENDDATE.HasValue))
                    {
                        AppControls.MessageHelper.Show("End Date cannot be left Empty", "Error Message", true, grConGlobalCharges, grConGlobalCharges.Columns[grConGlobalCharges.CurrentColumn.FieldName]);
                        this.Dispatcher.BeginInvoke(() => { this.grConGlobalCharges.Columns["ENDDATE"].AllowFocus = true; });
                        return;
                    }
                    // 2999-12-31 marks an open-ended row, so the rows added here do not create
                    // another row until their end date is changed.
                    if ((objSelect.ENDDATE.HasValue) && (objSelect.ENDDATE.Value != new DateTime(2999, 12, 31)))
                    {
                        var lineItems = (List<getglobalchargesgrid>)grConGlobalCharges.ItemsSource;
                        var ctDaywise = objSelect;
                        lineItems.Add(new getglobalchargesgrid
                        {
                            EXTRACHARG = ctDaywise.EXTRACHARG,
                            NMIN = ctDaywise.NMIN,
                            NMAX = ctDaywise.NMAX,
                            NPER = ctDaywise.NPER,
                            CACPOSTING = ctDaywise.CACPOSTING,
                            EFFDATE = Convert.ToDateTime(ctDaywise.ENDDATE).AddDays(1),
                            CHARGECODE = ctDaywise.CHARGECODE,
                            ENDDATE = new DateTime(2999, 12, 31)
                        });

                        // The same list is assigned back and the grid is refreshed so that the
                        // appended row appears; MoveLastRow focuses it so it can be edited next.
                        grConGlobalCharges.ItemsSource = lineItems;
                        grVwGlobalChargs.MoveLastRow();
                        grConGlobalCharges.RefreshData();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the main grid from list position 3 of a details reply.
        /// </summary>
        private void mClient_getGlobalChargesDetailsCompleted(object sender, getGlobalChargesDetailsCompletedEventArgs e)
        {
            lo_Global = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out lo_Global))
            {
                this.grConGlobalCharges.ItemsSource = DeCompressor.Execute<List<getglobalchargesgrid>>(lo_Global[3].ListItem);
            }
        }

        /// <summary>
        /// Reply to an insert, update or delete. A null result counts as success and shows, for
        /// example, "Record Inserted Successfully". After Ok: an insert clears the form for the
        /// next entry and ends the toolbar transaction, an update locks the grid columns again, and
        /// a delete reloads the list. A service error cancels the transaction, and a non-null
        /// result shows nothing.
        /// </summary>
        private void mClient_getGlobalChargesUpdateCompleted(object sender, getGlobalChargesUpdateCompletedEventArgs e)
        {
            IsLoading = false;
            myPager.IsEnabled = true;
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                if (e.Result == null)
                {
                    AppControls.ErrorWindow.Result Errmsg = AppControls.MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                    if (Errmsg == AppControls.ErrorWindow.Result.Ok)
                    {
                        if (CurrCRUDState.ToString() == "Inserted")
                        {
                            this.LayoutRoot.DataContext = new getglobalcharges();
                            grConGlobalCharges.ItemsSource = null;
                            EnableDisable(false);
                            ReadOnly(false);
                            this.Dispatcher.BeginInvoke(() => { this.ctxtchargecode.Focus(); });
                            crud.CancelTransaction();
                        }
                        else if (CurrCRUDState.ToString() == "Updated")
                        {
                            this.Dispatcher.BeginInvoke(() => { this.ctxtchargedesc.Focus(); });
                            grConGlobalCharges.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grConGlobalCharges.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grConGlobalCharges.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grConGlobalCharges.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            grConGlobalCharges.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else if (CurrCRUDState.ToString() == "Deleted")
                        {
                            FillDetails("Normal", "");
                        }
                    }
                    // Runs after any successful reply, so focus ends on the code box even after
                    // the description was focused for an update.
                    this.Dispatcher.BeginInvoke(() => { this.ctxtchargecode.Focus(); });
                }
            }
            else
            {
                crud.CancelTransaction();
            }
        }

        #endregion

        #region Grid Double Click
        /// <summary>
        /// Opens the browse row that was double-clicked. The incoming record number is replaced by
        /// the row's NROWNUMBER, which is used both as a row handle and as the end of a count. The
        /// loop counts rows with a non-blank code from index 0 through NROWNUMBER; codes A, blank,
        /// B with NROWNUMBER 2 give record 2. That number is fetched, and the main tab is selected.
        /// </summary>
        private void gcSearch_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (!(gcSearch.GridControl.View.FocusedRowHandle < 0))
            {
                objSelect = gcSearch.GridControl.SelectedItem as getglobalchargesgrid;
                SelectedRecordNo = objSelect.NROWNUMBER;
                lcChargecode = Convert.ToString(gcSearch.GridControl.GetCellValue(SelectedRecordNo, "CCHARGECODE"));
                lcChargeDesc = Convert.ToString(gcSearch.GridControl.GetCellValue(SelectedRecordNo, "CCHARGEDESC"));
                ctxtchargecode.Text = lcChargecode;
                ctxtchargedesc.Text = lcChargeDesc;
                int rec = 0;
                for (int i = 0; i <= SelectedRecordNo; i++)
                {
                    lo = gcSearch.GridControl.ItemsSource as List<getglobalchargesgrid>;
                    _getRecord = lo.ElementAt(i).CCHARGECODE;
                    if (!(string.IsNullOrWhiteSpace(_getRecord))) rec++;
                }
                ln_RecNo = rec;
                myPager._CurrRec = ln_RecNo.Value;
                myPager.TxtTop.Text = Convert.ToString(ln_RecNo);
                FetchRecords(ln_RecNo, lcChargecode);
                // The tab switch goes through the dispatcher so that it happens after the
                // double-click handling has finished.
                this.Dispatcher.BeginInvoke((Action)(() =>
                {
                    this.SelectedTabIndex = 0;
                }));
            }
        }
        #endregion

        #region Events
        /// <summary>
        /// Loads the record at the new pager position without a code filter.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            ln_RecNo = e.NewValue;
            FetchRecords(ln_RecNo, null);
        }
        #endregion

        #region Current Item Changed
        /// <summary>
        /// When the current column is EFFDATE, scans every row for a missing effective date. It
        /// reports the first one found, cancels the toolbar transaction, focuses that row
        /// (NROWNUMBER minus 1) and cancels the row edit.
        /// </summary>
        private void grConGlobalCharges_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (grConGlobalCharges.CurrentColumn.FieldName == "EFFDATE")
            {
                _getglobalchargesgrid = (List<getglobalchargesgrid>)grConGlobalCharges.ItemsSource;
                _lo = _getglobalchargesgrid.Where(x => x.EFFDATE == null).ToList();
                if (_lo.Count > 0)
                {
                    AppControls.MessageHelper.Show("Effective Date cannot be left Empty");
                    IsLoading = false;
                    crud.CancelTransaction();
                    this.grConGlobalCharges.View.FocusedRowHandle = _lo[0].NROWNUMBER - 1;
                    grVwGlobalChargs.CancelRowEdit();
                }
            }
        }
        #endregion

        #region Lost Focus

        /// <summary>
        /// Only during an insert with a non-blank description: loads the charge template rows for a
        /// new charge into the grid and applies the edit masks, so rates can be typed straight
        /// away.
        /// </summary>
        private void ctxtchargedesc_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" && !string.IsNullOrWhiteSpace(this.ctxtchargedesc.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getChargesMasterGridCompleted += (src, e1) =>
                {
                    loMasterGrid = null;
                    if (DeCompressor.ErrorHandle(e1.Error, "") && DeCompressor.Execute(e1.Result, out loMasterGrid))
                    {
                        this.grConGlobalCharges.ItemsSource = this.loMasterGrid;
                        this.MaskEnable();
                    }
                };
                mClient.getChargesMasterGridAsync(null);
            }
        }

        #endregion

        #region Basic Buttons Events
        //Add ButtonClick
        void BasicButtons_AddClick(object sender, BasicButtonArgs e)
        {
            // Starts a new entry: an empty header, no grid rows, pager off and the header
            // editable. The LostFocus hook loads the template rows once the description is left,
            // and focus goes to the code after layout.
            LayoutRoot.DataContext = new getglobalcharges();
            grConGlobalCharges.ItemsSource = null;
            EnableDisable(false);
            myPager.IsEnabled = false;
            ReadOnly(false);
            this.ctxtchargedesc.LostFocus += new RoutedEventHandler(ctxtchargedesc_LostFocus);
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => { ctxtchargecode.Focus(); });
        }

        //Save Button Click
        void BasicButtons_SaveClick(object sender, BasicButtonArgs e)
        {
            // Logs any exception raised by SaveClick, including one from Assign, instead of
            // letting it reach the toolbar.
            try
            {
                this.SaveClick();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //Edit Button Click
        void BasicButtons_EditClick(object sender, BasicButtonArgs e)
        {
            // Runs when something is bound or a code is typed, and asks for the editable rows of
            // that code; the reply goes to mClient_getChargesUpdateDetailsCompleted.
            if (LayoutRoot.DataContext != null || !string.IsNullOrWhiteSpace(ctxtchargecode.Text))
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.getChargesUpdateDetailsCompleted += new EventHandler<getChargesUpdateDetailsCompletedEventArgs>(mClient_getChargesUpdateDetailsCompleted);
                mClient.getChargesUpdateDetailsAsync(Convert.ToString(this.ctxtchargecode.Text), null);
            }
            else
            {
                AppControls.MessageHelper.Show("No record to Edit.");
            }
        }

        /// <summary>
        /// When an editor closes on a row with a non-negative handle, a missing effective date
        /// shows an error against the column just edited and makes EFFDATE focusable; otherwise the
        /// event is marked handled.
        /// </summary>
        private void grVwGlobalChargs_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (((getglobalchargesgrid)e.Row).EFFDATE == null)
            {
                AppControls.MessageHelper.Show("Effective Date cannot be left Empty", "Error Message", true, grConGlobalCharges, grConGlobalCharges.Columns[e.Column.FieldName]);
                this.Dispatcher.BeginInvoke(() => { this.grConGlobalCharges.Columns["EFFDATE"].AllowFocus = true; });
                return;
            }
            else
            {
                e.Handled = true;
            }
        }

        //Delete Button Click
        void BasicButtons_DeleteClick(object sender, BasicButtonArgs e)
        {
            // Sends the same payload as a save, with the state "Deleted" giving "D", so every grid
            // row goes out with the header. When Assign returns null because of a missing
            // effective date, nothing is sent.
            if (LayoutRoot.DataContext != null)
            {
                myPager.IsEnabled = false;
                mClient = ServiceFactory.CreateMasterClient();
                IsLoading = true;
                getglobalcharges lcquery = Assign();
                if (lcquery != null)
                {
                    mClient.getGlobalChargesUpdateCompleted += new EventHandler<getGlobalChargesUpdateCompletedEventArgs>(mClient_getGlobalChargesUpdateCompleted);
                    mClient.getGlobalChargesUpdateAsync(lcquery, Convert.ToString(CurrCRUDState), null);
                }
            }
            else
            {
                AppControls.MessageHelper.Show("Tables does not contain any record for Deletion.");
            }
        }

        //Browse Button Click
        void BasicButtons_BrowseClick(object sender, BasicButtonArgs e) //Browse ButtonClick
        {
            // Builds a fresh browse popup each time: the columns are configured, the popup opens,
            // sorting and the group panel are turned off and double-clicks are hooked. FillDetails
            // then fills it asynchronously. The double-click handler counts rows in list order.
            if (LayoutRoot.DataContext != null || !string.IsNullOrWhiteSpace(ctxtchargecode.Text))
            {
                IsLoading = true;
                gcSearch = new SearchBox();
                CreateBrowseGrid();
                gcSearch.Open(true);
                this.gcSearch.GridView.AllowSorting = false;
                gcSearch.GridView.ShowGroupPanel = gcSearch.KeepPosition = false;
                gcSearch.GridDoubleClickHandler += new SearchBox.GridRowSelected(gcSearch_GridDoubleClickHandler);
                FillDetails("Browse", ctxtchargecode.Text);
            }
            else
            {
                AppControls.MessageHelper.Show("No data found.");
            }
        }

        //Excel Button Click
        void BasicButtons_ExcelClick(object sender, BasicButtonArgs e) //Generate ButtonClick
        {
            // Without loaded browse rows, the grid is opened and loaded in "Excel" mode, and the
            // completion lambda calls GenerateExcelFile; otherwise the rows already loaded are
            // exported straight away.
            if ((this.gcSearch.GridControl.ItemsSource == null))
            {
                CreateBrowseGrid();
                gcSearch.Open(true);
                FillDetails("Excel", "");
            }
            else
            {
                GenerateExcelFile();
            }
        }
        #endregion

        #region Search Click
        /// <summary>
        /// Swaps the code text box for the lookup, fills it with the current code and loads in
        /// "Search" mode, which fills the lookup and the grid.
        /// </summary>
        private void btnBasic_SearchClick(object sender, BasicButtonArgs e)
        {
            EnableDisable(true);
            this.ctxtchargecode.Visibility = Visibility.Hidden;
            this.leChargesCode.Visibility = Visibility.Visible;
            this.leChargesCode.Text = this.ctxtchargecode.Text;
            FillDetails("Search", leChargesCode.Text);
        }
        #endregion

        #region LE Browse Event
        /// <summary>
        /// Copies the selected lookup record into the header, with the checkbox set from "Y",
        /// reloads its grid rows in "Search" mode, swaps the text box back and sets the pager to
        /// the lookup's selected index. Closing with no selection changes nothing.
        /// </summary>
        private void leChargesCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (this.leChargesCode.SelectedItem == null) return;
                lcChargeCode = (this.leChargesCode.SelectedItem as getglobalcharges).CCHARGECODE;
                this.ctxtchargecode.Text = (this.leChargesCode.SelectedItem as getglobalcharges).CCHARGECODE;
                this.ctxtchargedesc.Text = (this.leChargesCode.SelectedItem as getglobalcharges).CCHARGEDESC;
                this.chkdefault.IsChecked = (this.leChargesCode.SelectedItem as getglobalcharges).CDEFAULT == "Y" ? true : false;
                FillDetails("Search", lcChargeCode);
                this.leChargesCode.Visibility = Visibility.Hidden;
                this.ctxtchargecode.Visibility = Visibility.Visible;
                int i = this.leChargesCode.SelectedIndex;
                ln_RecNo = i;
                myPager._CurrRec = ln_RecNo.Value;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region GetTitle
        /// <summary>
        /// Title shown for this control.
        /// </summary>
        public string GetTitle()
        {
            return "Charges Master Definition";
        }
        #endregion

        #region DefaultFocusableControl
        /// <summary>
        /// Control that receives focus first: the charge code box.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return this.ctxtchargecode;
            }
        }
        #endregion

        #region Dispose
        /// <summary>
        /// Aborts the current client and detaches its named handlers, clears cached lists and
        /// strings, resets the record counters to their starting values 1 and 0, and detaches the
        /// UI event handlers. gcSearch loses its double-click handler before it is released.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                // The client is aborted before its handlers are detached, so a pending reply is
                // stopped first.
                mClient.Abort();
                mClient.getGlobalChargesUpdateCompleted -= new EventHandler<getGlobalChargesUpdateCompletedEventArgs>(mClient_getGlobalChargesUpdateCompleted);
                mClient.getChargesUpdateDetailsCompleted -= new EventHandler<getChargesUpdateDetailsCompletedEventArgs>(mClient_getChargesUpdateDetailsCompleted);
                mClient = null;
            }
            loclientGlobal = null;
            loGlobalBrok = null;
            lstShortcutInfo = null;
            loGloballist = null;
            lo_Global = null;
            _getglobalchargesgrid = null;
            _lo = null;
            loMasterGrid = null;
            objSelect = null;
            lo = null;
            ln_RecNo = 1;
            ln_MaxRecNo = 0;
            CurrCRUDState = null;
            errorMsg = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcSql = null;
            chargescode = null;
            chargedesc = null;
            cdefault = null;
            lcglobalCharge = null;
            str = null;
            sRepHdr = null;
            lcStr = null;
            lcChargeCode = null;
            lcChargecode = null;
            lcChargeDesc = null;
            _getRecord = null;
            myPager.PagerIndexChanged -= new MyPager.PageIndexhandler(this.myPager_PagerIndexChanged);
            this.grConGlobalCharges.CurrentItemChanged -= new CurrentItemChangedEventHandler(this.grConGlobalCharges_CurrentItemChanged);
            this.ctxtchargedesc.LostFocus -= new RoutedEventHandler(ctxtchargedesc_LostFocus);
            this.grVwGlobalChargs.HiddenEditor -= new EditorEventHandler(this.grVwGlobalChargs_HiddenEditor);
            this.leChargesCode.PopupClosed -= new ClosePopupEventHandler(leChargesCode_PopupClosed);
            this.grVwGlobalChargs.CellValueChanged -= new CellValueChangedEventHandler(this.grVwGlobalChargs_CellValueChanged);
            if (gcSearch != null)
            {
                gcSearch.GridDoubleClickHandler -= new SearchBox.GridRowSelected(gcSearch_GridDoubleClickHandler);
                gcSearch = null;
            }
            grdColumnGenerate = null;
            lcNewDate1 = null;
            lo_Limit = null;
            lo_Limit1 = null;
            _getglobalcharges = null;
        }
        #endregion
    }
}
