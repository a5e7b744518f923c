/*
 * Maintains commodity-specific charge records in a XAML user control: a header (charge code,
 * commodity code, levies basis, description) plus a grid of quantity slabs, each with start, end,
 * rate, Rs./% unit and multiple. The shared crud toolbar drives it through the delegates set in
 * CrudAction, which store a state word in CurrCRUDState before calling the button handlers; that
 * word then gates slab editing and row adding, and its first letter is sent as the user action on
 * save. Data moves through asynchronous master-service calls whose completed handlers unpack a
 * ListContainer list by index (0 master rows, 1 slab rows, 2 maximum brokerage) and branch on the
 * UserState tag passed with the call. Browse and Excel export share a MyBrowseWindow, and printing
 * opens a BillPrintOption dialog whose OK leads to a report-service call that is previewed or sent
 * to PrintFactory. Dispose detaches the handlers and nulls the fields.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using DevExpress.Xpf.Editors;
using System.ServiceModel;
using FenraTo.LDErrorWriter;
using AppControls;
using System.Windows.Threading;
using Model;
using FenraTo.MasterProxy;
using DevExpress.Data;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using FenraTo.ReportDataProxy;
using TalteTra;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.Web.Reports;

namespace FenraTo.Master.ExtraChargesMaster
{
    public partial class CommoditySpecific : BaseControl, IBaseControl
    {
        // Declaration of Variables
        #region DeclarationSection
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print settings; usrReportCommSpecific_OkClickEvent replaces this with the dialog's own
        /// options object (the event sender), and Function_chkCriteria reads output index, copies
        /// and file name from it.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to GrConCommSpecific. ClearControls seeds it with one starter row,
        /// CreateRow and the add handlers append to it, and the view-completed handlers replace it
        /// with a new collection built from container index 1. Code that edits slabs must therefore
        /// go through this field, not through a saved reference to an older collection.
        /// </summary>
        ObservableCollection<GetCommoditySpecificDetails> loBrowse22 = new ObservableCollection<GetCommoditySpecificDetails>();
        /// <summary>
        /// Print options dialog; btnPrnt_Click builds a new one on every print, and the OK and
        /// report-completed handlers read its brokerage range and sort radio buttons.
        /// </summary>
        BillPrintOption usrReporCommSpecific = null;
        /// <summary>
        /// Browse/Excel window; GenerateBrowseWindow, GenerateExcelFile and btnBrws_Click each
        /// assign a new instance, and the completed handlers write into whichever instance this
        /// field holds when the reply arrives.
        /// </summary>
        MyBrowseWindow mSearchBox = new MyBrowseWindow();
        /// <summary>
        /// Commodity search window; one instance is kept for the control's lifetime, with its
        /// Closed and SearchDone handlers attached in the constructor.
        /// </summary>
        LDSearchWindow mClientSearch = new LDSearchWindow();
        DocumentPreview documentPreview = new DocumentPreview();
        /// <summary>
        /// Top end value for the slab table: ValidateControls requires the last slab to end exactly
        /// here, CreateRow rejects any end above it, and the key and cell handlers stop adding rows
        /// once a slab ends at it. Dispose sets it to 0.
        /// </summary>
        double MAXLIMITRS = 9999999999;  // Here QTY normally mean the brokerage slab rate 

        /// <summary>
        /// Grid context-menu items; btnAdd_Click and btnEdit_Click add them to the row menu, and
        /// cancel or a successful save removes them again, so they appear only while a record is
        /// being entered or edited.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem { Content = "Delete", Name = "deleteRowItem" };

        /// <summary>
        /// ln_RecNo is the pager position passed to FetchingRecord, CurrentRecordNumber the row
        /// number shown in the pager box, and ln_MaxRecNo the record total (vCount) used to
        /// initialise the pager.
        /// </summary>
        int? ln_RecNo = 1, CurrentRecordNumber = 1; int ln_MaxRecNo = 0;
        /// <summary>
        /// lcFirmumber and lcFinancialYear are filled from CurrentCompany in UserControl_Loaded;
        /// lcBrokdetail is the slab string built by ValidateControls and sent by Assign.
        /// </summary>
        string lcFirmumber = string.Empty, lcFinancialYear = string.Empty, lcBrokdetail = string.Empty;
        /// <summary>
        /// Cap on a % slab rate, read from container index 2 on every view load; ValidateControls
        /// skips the cap check while it is 0.
        /// </summary>
        double lnMaxBrokAllowed = 0;
        /// <summary>
        /// CurrCRUDState holds "Inserted", "Updated", "Deleted" or "Print" as set by the crud
        /// delegates; llNewRow tells the focused-column handler to skip one empty-end check right
        /// after CreateRow adds a row.
        /// </summary>
        string lcBrokCode = string.Empty; bool llNewRow = false; string CurrCRUDState = string.Empty;
        string lcStampCode = string.Empty, lcCompCode = string.Empty, lcLevisApplicable = string.Empty, lcDescription = string.Empty;
        string lcSql = string.Empty, lo_MsgStr = string.Empty;
        /// <summary>
        /// Per-row scratch values that ValidateControls fills while it joins each slab into
        /// lcBrokdetail.
        /// </summary>
        string lcStartQty = string.Empty, lcEndQty = string.Empty, lcCharges = string.Empty, lcBrokrs = string.Empty;
        string lcMultiple = string.Empty;
        string lcRowid = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        string lcChargeCode = string.Empty, tcSubString = string.Empty, lcFilter = string.Empty, lcFieldname = string.Empty, lcOowncode = string.Empty;
        string lcMainString = string.Empty, lcOrderBy = string.Empty, lcUDS_String = string.Empty;
        string lcFilterCriteria = string.Empty;
        string lcSubString = string.Empty;
        string sRepHdr = string.Empty, lcColorStyle = string.Empty;
        string lcStr = string.Empty;

        /// <summary>
        /// Master service client; most calls create a fresh client into this field and subscribe
        /// their completed handler on it, and those handlers unsubscribe through the same field.
        /// The commodity radio-button handler reuses whichever client is current.
        /// </summary>
        MasterProxy.MasterServiceClient mClient = null;
        /// <summary>
        /// Report service client, created per print run in Function_chkCriteria.
        /// </summary>
        MyServiceClient mDos = null;

        /// <summary>
        /// Role list returned with each view load and reapplied to the crud buttons after a
        /// successful save.
        /// </summary>
        List<string> RolesDet = new List<string>();

        /// <summary>
        /// Item type for the levies combo; the LEVIESAPPLICABLE text is both its display and its
        /// value, and that text is what Assign sends as the charge basis.
        /// </summary>
        public class GetLeviesApplicable
        {
            string g1;
            public string LEVIESAPPLICABLE
            {
                get { return g1; } set { g1 = value; }
            }
        }

        /// <summary>
        /// Master rows from container index 0 of the last view load; FillRecords reuses them for
        /// Browse/Excel when more than one row is already held.
        /// </summary>
        public List<GetCommoditySpecific> loCommSpecific;
        List<GetLeviesApplicable> loLeviesApplicable = null;
        CommoditySpecificParam CommoditySpecificParam = null;
        /// <summary>
        /// Rs./% choices and the combo settings built from them; ClearControls and btnEdit_Click
        /// rebuild both and attach them to slab column 3.
        /// </summary>
        List<GetCommoditySpecificBrokRs> lcList = new List<GetCommoditySpecificBrokRs>();
        ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Result of container index 2; only its first row's MAXBROKALLOWED is read, so each view
        /// reply must carry at least one row there.
        /// </summary>
        List<GetCommoditySpecificMaxBrokAllowed> loMaxBrokAllowed = null;
        List<GetCommoditySpecificDetails> loBrowseData = null;
        List<GetClientScripName> loClientScripName = null;
        List<ListContainer> mContainer = null;
        List<GetClientScripCompany> ListOffset = null;
        /// <summary>
        /// Browse rows bound to mSearchBox by the browse-completed handler, for both browsing and
        /// Excel export.
        /// </summary>
        List<GetCommoditySpecificBrowse> loTerminalBrowse = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        #endregion
        #region Constructor

        /// <summary>
        /// Setup order matters: InitializeComponent must run before any control is touched,
        /// ClearControls seeds the slab grid before the first load, GetBasicDetails starts filling
        /// the charge-code list, FillRecords("Normal") requests the first record and the pager
        /// total, and CrudAction wires the toolbar last.
        /// </summary>
        public CommoditySpecific()
        {
            // Keeps the host from opening a second copy of this screen.
            base.AllowMultipleInstance = false;

            InitializeComponent();

            _CurrCRUDControl = crud;//important.
            crud.control = leChargesCode;//to focus default focusable control after invoking from shortcut key helper

            ShortCutBind();
            ClearControls();
            GetBasicDetails();

            // Wired once here; mClientSearch_Closed later removes and re-adds SearchDone so it
            // stays subscribed exactly once across repeated searches.
            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

            //Levies Applicable
            loLeviesApplicable = new List<GetLeviesApplicable>();
            // Three basis choices; btnAdd_Click selects index 1 ("Total Qty") as the default for a
            // new record.
            loLeviesApplicable.Add(new GetLeviesApplicable { LEVIESAPPLICABLE = "Total Volume" });
            loLeviesApplicable.Add(new GetLeviesApplicable { LEVIESAPPLICABLE = "Total Qty" });
            loLeviesApplicable.Add(new GetLeviesApplicable { LEVIESAPPLICABLE = "Total Lots" });

            cbLeviesApplicable.ItemsSource = loLeviesApplicable;
            cbLeviesApplicable.ValueMember = "LEVIESAPPLICABLE";
            cbLeviesApplicable.DisplayMember = "LEVIESAPPLICABLE";

            //block to lock the manual entry of charges code
            leChargesCode.IsEnabled = false;

            // Loads the first record with no record number; the completed handler binds it and,
            // because the tag is "Normal", initialises the pager with the record count.
            FillRecords("Normal", false, "");
            // Flags the three editors as required; the crud ValidateFunc runs Validate, which
            // checks the whole control through MyValidationHelper.
            MyControlManager.SetIsRequired(leChargesCode, true);
            MyControlManager.SetIsRequired(ctxtChargesName, true);
            MyControlManager.SetIsRequired(ctxtCommodityName, true);

            CrudAction();
        }

        private void CrudAction()
        {
            // Each delegate stores its state word before calling its handler, because the
            // handlers, Assign and the grid events read CurrCRUDState; every delegate returns true
            // whatever its handler does. Save sets no state, so it keeps the Inserted or Updated
            // word left by Add or Edit.
            this._CurrCRUDControl = crud;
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
            // The toolbar validates through Validate (required-field check), while btnSave_Click
            // runs ValidateControls for the header and slab rules.
            crud.ValidateFunc = Validate;
            crud.SaveFunc = () =>
            {
                btnSave_Click(null, null);
                return true;
            };
            crud.PrintFunc = () =>
            {
                CurrCRUDState = "Print";
                btnPrnt_Click(null, null);
                return true;
            };
            crud.ExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            crud.SearchFunc = () =>
            {
                btnFind_Click(null, null);
                return true;
            };
            crud.BrowseFunc = () =>
            {
                btnBrws_Click(null, null);
                return true;
            };
            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Cancel discards the edit by reloading the first record, locking the form, hiding the
            // row menu items and resetting the pager to record 1.
            crud.CancelFunc = () =>
            {
                // Removing Add and Delete Option from Grid Right Click when cancel is recorded
                grVwCommSpecific.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCommSpecific.RowCellMenuCustomizations.Remove(deleteRowItem);

                FillRecords("Normal", false, "");
                leChargesCode.IsEnabled = false;
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };
        }

        private void ShortCutBind()
        {
            // Rows for the shortcut-key help grid shown by InfoClick; STr1 is the action, STr2 its
            // key, STr3 the help text, and only Add, Edit and Delete carry an STr4 code.
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "COMMODITYSPECSTAMPCHARGEADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "COMMODITYSPECSTAMPCHARGEEDIT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "COMMODITYSPECSTAMPCHARGEDELETE" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo);
        }
        #endregion

        #region Report

        #region Print
        /// <summary>
        /// This Method is to Display Report Preview
        /// </summary>
        /// <param name="model">Report Preview Model</param>
        private void PrintReport(ReportPreviewModel model)
        {
            //  Set the Document Source
            documentPreview = new DocumentPreview();
            // The model must be attached and its document created before the preview is shown in a
            // new tab.
            documentPreview.Model = model;
            model.CreateDocument(); // Mandatory
            // string.Format with an empty argument array returns the title text unchanged.
            AddTabItem(documentPreview, string.Format("Terminal Brokerage Master Report",
                 new object[0]));
        }
        #endregion

        #endregion

        #region DataGrid
        /// <summary>
        /// Configures eleven columns through parallel arrays: index n of the headers, widths, data
        /// types, field names, visibility and summary arrays all describe the same column, so every
        /// array must keep eleven entries in the same order. Browse and Excel set the same types
        /// and fields.
        /// </summary>
        private void GenerateBrowseWindow(string lcBrExcel)
        {
            // A new window replaces any earlier one in mSearchBox; Enter and double-click both
            // route to mSearchBox_GridDoubleClickHandler, which loads the chosen record into the
            // form.
            mSearchBox = new MyBrowseWindow();

            mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
            mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
            mSearchBox.SetTitle("Browse Commodity Specific Charges Master");
            mSearchBox.SetFieldHeader(new string[] { "Charges Code", "Charge Description", "Commodity Code",
            "Commodity Description", "Levis Applicable", "Description","Start Range", "End Range", "Charges", "Rs. / %", "Multiples"});
            mSearchBox.SetColumnWidth(new string[] { "90", "180", "90", "180", "100", "200", "90", "90", "90", "80", "90"});


            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "N", "N", "N6", "C", "N" });

                mSearchBox.SetFieldName(new string[] { "CSTAMPCODE", "CSTAMPDESC", "CCOMPCODE", "CCOMPNAME",
                    "CLEVISAPPLICABLE", "CDESCRIPTION","NSTARTQUANTITY", "NENDQUANTITY", "NSTAMPRATE", "CSTAMPINRS", "NQTYMULTIPLE"});

            }
            else
            {
                //added for excel export

                mSearchBox.SetDataType(new string[] { "C", "C", "C", "C", "C", "C", "N", "N", "N6", "C", "N" });

                mSearchBox.SetFieldName(new string[] { "CSTAMPCODE", "CSTAMPDESC", "CCOMPCODE", "CCOMPNAME",
                    "CLEVISAPPLICABLE", "CDESCRIPTION", "NSTARTQUANTITY", "NENDQUANTITY", "NSTAMPRATE", "CSTAMPINRS", "NQTYMULTIPLE" });

            }
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
        }


        /// <summary>
        /// Builds the Excel grid: columns first, then BrowseRecords("Excel"), whose completed
        /// handler fills the grid and exports it. The ItemsSource check is made on the window just
        /// created here.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new MyBrowseWindow();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.GenerateGridColumns();
                    BrowseRecords("Excel");
                }
            }
            catch (System.Exception Ex)
            {
                // Errors are written to the error log instead of being shown to the user.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The same tag goes as an argument and as the call's user state, and
        /// mClient_GetCommoditySpecificBrowseCompleted branches on it to open a browse tab or
        /// export to Excel.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommoditySpecificBrowseCompleted += new EventHandler<MasterProxy.GetCommoditySpecificBrowseCompletedEventArgs>(mClient_GetCommoditySpecificBrowseCompleted);
                mClient.GetCommoditySpecificBrowseAsync("", "", tcCalledFor, "",tcCalledFor );
            }
            catch (System.Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// True when Tab is pressed on any row but the last visible one while the current column is
        /// visible; e.g. with 3 rows, row handle 1 qualifies and handle 2 does not. It lets
        /// PreviewKeyDown push this row's end value into the next row's start.
        /// </summary>
        private bool ShouldChangeNextRowNSTARTQTY(GridControl grid, TableView view, KeyEventArgs e)
        {
            return (view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && e.Key == Key.Tab);
        }

        /// <summary>
        /// True only for Tab on the last cell of the last row: with 3 rows and 5 visible columns,
        /// row handle 2 at VisibleIndex 4. A null current column returns false before any property
        /// is read.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
            {
                return false;
            }
            return (view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == ((GridViewBase)view).VisibleColumns.Count - 1 && (e.Key == Key.Tab));
        }

        /// <summary>
        /// Appends a slab while inserting or editing. The focused row is checked in order: end
        /// zero, end below start, end above MAXLIMITRS, rate zero or less; the first failure shows
        /// its message, refocuses the end column and adds nothing. Otherwise the new row starts one
        /// above the old end, e.g. old end 100 gives start 101, with end, multiple and rate 0 and
        /// unit Rs.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double OldStartQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY"));
                double OldEndQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NENDQTY"));
                double OldStampsAre = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTAMPRATE"));
                string OldChargesIn = (string)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "CSTAMPINRS"));

                if (OldEndQty == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else if (OldEndQty < OldStartQty)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else if (OldEndQty > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }

                else if (OldStampsAre <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else
                {
                    // Set before the row is added so the focus move into the new row is not
                    // treated as leaving an empty end value in
                    // grVwCommSpecific_FocusedColumnChanged.
                    llNewRow = true;
                    loBrowse22.Add(new GetCommoditySpecificDetails { NSTARTQTY = OldEndQty + 1, NENDQTY = 0, NQTYMULTIPLE = 0, NSTAMPRATE = 0, CSTAMPINRS = "Rs." });
                    GrConCommSpecific.View.CommitEditing();
                    // The collection is reassigned and edits committed before moving to the last
                    // row, so the new row is in the grid when focus lands on its end column.
                    GrConCommSpecific.ItemsSource = loBrowse22;

                    GrConCommSpecific.View.CommitEditing();
                    grVwCommSpecific.MoveLastRow();
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
            }
        }

        #region FillData
        /// <summary>
        /// cCalledFor is the call's tag: Browse and Excel can reuse loCommSpecific, while Browse,
        /// Excel, Search and Search1 ask for whole records and Normal does not. With SearchRecord
        /// the record number is sent as 0, otherwise as null, and lcOowncode (the parameter,
        /// shadowing the field) carries the "charge|commodity" key of a searched record.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            try
            {
                lcSql = string.Empty;
                bool WholeRecord = false;
                // Each load starts with the form locked, so a reply never lands in editable
                // controls.
                this.EnableDisableControls(true);

                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // With more than one master row already held, the browse grid is filled from
                    // loCommSpecific without a service call; with one or none the loading panel is
                    // shown and every record is fetched.
                    if (loCommSpecific.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loCommSpecific;
                        return;
                    }
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    WholeRecord = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Search1" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    WholeRecord = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommoditySpecificViewCompleted += new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>(mClient_GetCommoditySpecificViewCompleted);
                if (SearchRecord)
                    mClient.GetCommoditySpecificViewAsync(0, WholeRecord, SearchRecord, lcOowncode, cCalledFor);
                else
                    mClient.GetCommoditySpecificViewAsync(null, WholeRecord, SearchRecord, lcOowncode, cCalledFor);

            }
            catch (Exception Ex)
            {
                // The error text is built from the exception message and the current method name.
                MessageHelper.Show("01~Error Description : " + Ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Pager path: loads the record at nRecordNo under the "Fetching" tag, which the completed
        /// handler treats like Normal by binding the first returned row and its slabs, but without
        /// reinitialising the pager.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                this.EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommoditySpecificViewCompleted += new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>(mClient_GetCommoditySpecificViewCompleted);
                mClient.GetCommoditySpecificViewAsync(nRecordNo, false, false, "", "Fetching");
            }
            catch (Exception Ex)
            {
                MessageHelper.Show("01~Error Description : " + Ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// true locks the form: header editors read-only and slab columns 0–4 uneditable. false
        /// opens them, except column 0 (start), which stays locked because each start is derived
        /// from the previous slab's end. It always returns null.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            leChargesCode.IsReadOnly = tcEnable;
            ctxtCommodityCode.IsReadOnly = tcEnable;
            cbLeviesApplicable.IsReadOnly = tcEnable;
            ctxtDescription.IsReadOnly = tcEnable;

            if (tcEnable)
            {
                GrConCommSpecific.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommSpecific.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommSpecific.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommSpecific.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommSpecific.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConCommSpecific.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCommSpecific.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommSpecific.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommSpecific.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCommSpecific.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }
        #endregion

        #region Validations
        /// <summary>
        /// Function to verify mandatory fields
        /// </summary>
        /// <returns></returns>
        /// 
        public bool ValidateControls()
        {
            bool funcResult = false;
            lo_MsgStr = string.Empty;
            funcResult = true;

            if (leChargesCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = "Charges Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtChargesName.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Charges Description Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCommodityCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Commodity Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtCommodityName.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Commodity Description Cannot be Left Empty" + Environment.NewLine;
            }
            if (GrConCommSpecific.VisibleRowCount == 0)
            {
                lo_MsgStr = lo_MsgStr + "No Charges Slab Details Has been Added" + Environment.NewLine;
            }

            // lnZeroBR records why the slab loop stopped: 0 none, 1 zero rate, 2 % rate over the
            // cap.
            int lnZeroBR = 0; bool llError = false; double lnEndAmt = 0; int i;
            for (i = 0; i <= GrConCommSpecific.VisibleRowCount - 1; i++)
            {
                lnEndAmt = (double)(GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[1]));
                double lnstamp = (double)(GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[2]));
                string lcCharges = (string)(GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[3]));

                // A single first slab spanning the whole range (end 9999999999) may have rate 0. A
                // zero rate is flagged only from the second row on, so the first row's rate is
                // never flagged here.
                if (lnEndAmt == MAXLIMITRS & lnstamp == 0 & i == 0)
                {
                    //Ignore this check
                }
                else if (lnstamp == 0 & i > 0)
                {
                    lnZeroBR = 1; llError = true;
                    break;
                }
                // The cap applies only to % rows and only when a nonzero cap was loaded; e.g. cap
                // 2.5 and a row of 3 % stop the loop with code 2, while 3 Rs. passes.
                if (lnMaxBrokAllowed != 0)
                {
                    if (lnstamp > lnMaxBrokAllowed && lcCharges == "%")
                    {
                        lnZeroBR = 2; llError = true;
                        break;
                    }
                }
            }
            if (llError & lnZeroBR == 1)
            {
                lo_MsgStr = lo_MsgStr + "Brokerage Slab Rate Should be Greater than Zero" + Environment.NewLine;
            }
            if (llError & lnZeroBR == 2)
            {
                lo_MsgStr = lo_MsgStr + "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
            }

            // lnEndAmt holds the last row read, so after a full loop this tests the final slab: a
            // table ending at 5000 adds the message, and with no rows lnEndAmt stays 0 and the
            // message is added too.
            if (lnZeroBR == 0 & lnEndAmt != MAXLIMITRS)
            {
                lo_MsgStr = lo_MsgStr + "End Slab Rate of Rs 9999999999 not entered" + Environment.NewLine;
            }

            lcRowid = string.Empty; lcBrokdetail = string.Empty;

            // Serialises every visible slab as five values joined by "~" and closed with "~|",
            // e.g. "1~100~2.5~%~1~|101~9999999999~3~Rs.~1~|"; Assign sends this as the slab
            // details, so ValidateControls must run before Assign on a save.
            for (i = 0; i <= GrConCommSpecific.VisibleRowCount - 1; i++)
            {
                lcStartQty = string.Empty; lcEndQty = string.Empty; lcCharges = string.Empty; lcBrokrs = string.Empty;
                lcMultiple = string.Empty;
                lcStartQty = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[0]).ToString().Trim();
                lcEndQty = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[1]).ToString().Trim();
                lcCharges = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[2]).ToString().Trim();
                lcBrokrs = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[3]).ToString().Trim();
                lcMultiple = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[4]).ToString().Trim();
                if (CurrCRUDState.ToString() == "Update")
                {
                    lcRowid = GrConCommSpecific.GetCellValue(i, GrConCommSpecific.Columns[5]).ToString().Trim();
                }
                else
                {
                    lcRowid = "";
                }

                lcBrokdetail += lcStartQty + "~" + lcEndQty + "~" + lcCharges + "~" + lcBrokrs + "~" + lcMultiple + "~|";

            }
            if (lo_MsgStr != "")
            {
                // The crud transaction is cancelled before the message box so the toolbar stays in
                // edit mode for corrections.
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                funcResult = false;
            }
            else
            {
                funcResult = true;
            }
            return funcResult;
        }
        //End of ValidateControls

        public void ScripGridColumnGenerator()
        {
            try
            {
                // Columns are cleared and the filter reset first so each call rebuilds the same
                // three columns from an empty set. The specs are pipe-delimited, one entry per
                // column in each string.
                SearchBox mSearch = new SearchBox();
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;
                FieldHeader = "Scrip Code|Scrip Name|Demat";
                FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";

                /* Use The Below method to Arrange Columns in Grid, where FieldHeader is the ColumnHeader,
                 * FieldName is the Table Field Name, ColumnVisible will specify whether the column needs to be visible or not,
                 * ColumnWidth will help in defining the width for each column, 
                 * DataType will specify what type of column it will be (Numeric,Date,Check Box)
                 * ColumnSummary will specify whether the column will display Sum(Numeric)
                 * ismaingrid - true - This is main grid - Default
                 *              false - Sub Grid
                 * focusablecell - Specify the name of the column to be focused
                 * cxtname - Context Menu Grid - true - For main grid there is context menu required
                 *                      Context Menu Grid - false - For sub-grid there is no requirement
                 * lv_enabled - false - Enable rowindicator, Focus will be set
                 *              true - Disable rowindicator, Focus will be set          
                 
                 (Only For Search function as of now)*/
                mSearch.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl);
            }
            catch (System.Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Basic Details
        private void GetBasicDetails()
        {
            // Fills the charge-code lookup through
            // mClient_GetCommoditySpecificExtraDetailCompleted.
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCommoditySpecificExtraDetailCompleted += new EventHandler<GetCommoditySpecificExtraDetailCompletedEventArgs>(mClient_GetCommoditySpecificExtraDetailCompleted);
            mClient.GetCommoditySpecificExtraDetailAsync(null);
        }

        #endregion

        #region Operation

        // Assigning the entered values to the parameter object
        private CommoditySpecificParam Assign()
        {
            // Copies the form into the fields and the parameter object. A blank description is
            // sent as a single space. The user action is the first letter of the state word, e.g.
            // "Inserted" gives "I" and "Deleted" gives "D", and the slab string is whatever
            // lcBrokdetail last held.
            lcStampCode = leChargesCode.Text;
            lcCompCode = ctxtCommodityCode.Text;
            lcLevisApplicable = cbLeviesApplicable.Text;
            lcDescription = string.IsNullOrWhiteSpace(ctxtDescription.Text.Trim()) ? " " : ctxtDescription.Text;

            CommoditySpecificParam = new CommoditySpecificParam
            {
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icfirmnumber = lcFirmumber,
                icstampcode = lcStampCode,
                iccompcode = lcCompCode,
                iccommoditydesc = lcDescription,
                icchargeon = lcLevisApplicable,
                iccomstampdetails = lcBrokdetail
            };
            return CommoditySpecificParam;
        }

        private bool Validate()
        {
            // Checks the whole control as one element; on failure the validation errors are shown
            // and the toolbar is told not to continue.
            if (!MyValidationHelper.IsValid(this, new FrameworkElement[] { this }))
            {
                ShowValidationError();
                return false;
            }
            return true;
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }
        // Clear Controls in UserControl
        public void ClearControls()//similar to init
        {
            try
            {
                // Resets the header, replaces the slab collection with one starter row (start 1,
                // end 0, multiple 1, rate 0, Rs.) and rebuilds the Rs./% dropdown for column 3.
                // ItemsSource is detached while the collection is cleared and reattached
                // afterwards.
                leChargesCode.Text = "";
                ctxtCommodityCode.Text = "";
                cbLeviesApplicable.Text = "";
                ctxtDescription.Text = "";
                GrConCommSpecific.ItemsSource = null;
                loBrowse22.Clear();
                loBrowse22.Add(new GetCommoditySpecificDetails { NSTARTQTY = 1, NENDQTY = 0, NQTYMULTIPLE = 1, NSTAMPRATE = 0, CSTAMPINRS = "Rs." });
                lcList = new List<GetCommoditySpecificBrokRs>();
                lcList.Add(new GetCommoditySpecificBrokRs { STR1 = "%" });
                lcList.Add(new GetCommoditySpecificBrokRs { STR1 = "Rs." });
                loBrs = new ComboBoxEditSettings();
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                loBrs.ImmediatePopup = true;    //Added on 29-Apr-2014 to open drop down as soon as the dropdown is at edit mode
                loBrs.AutoComplete = true;        //Added on 29-Apr-2014 to open drop down as soon as the dropdown is at edit mode
                GrConCommSpecific.Columns[3].EditSettings = loBrs;
                GrConCommSpecific.ItemsSource = loBrowse22;
                // Focus goes to the end column because the start column cannot be edited.
                GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
            }
            catch (Exception Ex) { MessageHelper.Show("01~Error Description : " + Ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name); }
        }

        #endregion Operation

        #region Crud Action Executions

        // To Generate Excel File
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            // Excel export follows the browse path with the "Excel" tag.
            GenerateExcelFile();
        }

        private void leChargesCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                // Copies the chosen item's code and internal description; the LostFocus handler
                // does the same, so a choice made by typing and tabbing away also fills the name.
                if (leChargesCode.SelectedItem != null)
                {
                    lcChargeCode = (leChargesCode.SelectedItem as GetCommoditySpecificExtraDetails).CHARGECODE;

                    ctxtChargesName.Text = (leChargesCode.SelectedItem as GetCommoditySpecificExtraDetails).INTERNALDESCRIPTION;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void leChargesCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if (leChargesCode.SelectedItem != null)
                {
                    lcChargeCode = (leChargesCode.SelectedItem as GetCommoditySpecificExtraDetails).CHARGECODE;

                    ctxtChargesName.Text = (leChargesCode.SelectedItem as GetCommoditySpecificExtraDetails).INTERNALDESCRIPTION;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void ctxtCommodityCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // In insert mode only, typing a commodity code and leaving the box looks up its name;
            // an empty box makes no call.
            if (CurrCRUDState == "Inserted" & ctxtCommodityCode.Text.ToString().Trim() != string.Empty)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripnNameCompleted += new EventHandler<MasterProxy.GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.GetClientScripnNameAsync("SCRIP", ctxtCommodityCode.Text, null);
            }
        }

        void mClient_GetClientScripnNameCompleted(object sender, GetClientScripnNameCompletedEventArgs e)
        {
            // The handler detaches first so a later lookup on the same client does not run it
            // twice.
            mClient.GetClientScripnNameCompleted -= new EventHandler<GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
            mListContainer = null;
            //Setting Progress bar to visiblility false.
            mSearchBox.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                // The first match's name is shown, and an unknown code clears the name.
                if (loClientScripName.Count() > 0)
                {
                    ctxtCommodityName.Text = loClientScripName[0].SEARCHNAME;
                }
                else
                {
                    ctxtCommodityName.Text = "";
                }
            }
        }

        private void ctxtCommodityCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // In insert mode only, clears code and name, hooks the filter buttons and opens the
            // search window modally; mClientSearch_SearchDone fills the fields from the chosen
            // row.
            if (CurrCRUDState.ToString() == "Inserted")
            {
                ctxtCommodityCode.Text = (CurrCRUDState.ToString() == "Inserted") ? string.Empty : ctxtCommodityCode.Text;
                ctxtCommodityName.Text = (CurrCRUDState.ToString() == "Inserted") ? string.Empty : ctxtCommodityName.Text;

                // Added on every open and removed on Closed and on SearchDone, so it stays
                // subscribed once per open.
                mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Title = "Account Search";
                ScripGridColumnGenerator();
                mClientSearch.ShowDialog();
            }
        }

        /// <summary>
        /// Turns the clicked filter button into a SQL fragment: "All" (or a button with no content)
        /// gives none, "0-9" keeps names whose first character's ASCII code falls outside 65–90,
        /// i.e. not A–Z, and any other label becomes a prefix match, e.g. "B" gives "And
        /// Company.fibsacct like 'B%' ". Single quotes in the label are doubled so it stays inside
        /// the literal.
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            ScripGridColumnGenerator();
            tcSubString = string.Empty;
            lcFilter = string.Empty;
            //Getting the selected radiobutton content
            if (((ContentControl)sender).Content != null)
            {
                lcFilter = ((ContentControl)sender).Content.ToString();
            }
            else
            {
                lcFilter = "All";
            }

            // "Confirm" makes no call; "Refresh" reloads with the empty fragment set above, i.e.
            // every company.
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    tcSubString = "";
                else if (lcFilter == "0-9")
                    tcSubString = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                else
                    tcSubString = "And Company.fibsacct like '" + lcFilter.Replace("'", "''") + "%' ";

                // The current mClient is reused here, and the reply is tagged "Button" so
                // mClient_getClientScripCompanyCompleted fills the search grid.
                mClient.getClientScripCompanyCompleted += new EventHandler<MasterProxy.getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
            if (lcFilter == "Refresh")
            {
                if (lcFilter == "All")
                    tcSubString = "";

                mClient.getClientScripCompanyCompleted += new EventHandler<MasterProxy.getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.getClientScripCompanyAsync(tcSubString, "", "Button");
                mClientSearch.GridControl.ShowLoadingPanel = true;
            }
        }

        void mClientSearch_Closed(object sender, EventArgs e)
        {
            // Detaches the filter handler and re-adds SearchDone after removing it, so SearchDone
            // ends up attached exactly once.
            mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
        }

        void mClientSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                // Copies the selected company's code and name; a closed search with no selection
                // leaves both fields unchanged before the window is hidden.
                if ((mClientSearch.TableView.DataControl.SelectedItem as GetClientScripCompany) != null)
                {
                    ctxtCommodityCode.Text = (mClientSearch.TableView.DataControl.SelectedItem as GetClientScripCompany).OOWNCODE;
                    ctxtCommodityName.Text = (mClientSearch.TableView.DataControl.SelectedItem as GetClientScripCompany).FIBSACCT;
                }
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Hide();
            }
        }

        private void cbLeviesApplicable_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the basis dropdown from the keyboard.
            if (e.Key == Key.Space)
            {
                ((ComboBoxEdit)sender).ShowPopup();
            }
        }

        private void cbLeviesApplicable_PopupOpened(object sender, RoutedEventArgs e)
        {
            // Keeps the dropdown shut while the combo is read-only, i.e. outside add and edit.
            if (cbLeviesApplicable.IsReadOnly)
            {
                cbLeviesApplicable.IsPopupOpen = false;
            }
            else
            {
                cbLeviesApplicable.IsPopupOpen = true;
            }
        }

        #endregion

        #region PagerIndex
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // The new page index is used as the record number to fetch.
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        #endregion

        #region Searchers
        /// <summary>
        /// Used in Find mode: fills the header from the chosen master row and loads its slabs with
        /// FillRecords("Search1") using the key "CHARGECODE|CCOMPCODE", e.g. "A01|X". The pager box
        /// and current record are set from the row's NROWNUMBER.
        /// </summary>
        private void lkpCommoditySpecificCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lsChargesCode.SelectedItem != null)
                {
                    string lcOowncode = (lsChargesCode.SelectedItem as GetCommoditySpecific).CHARGECODE + "|" + (lsChargesCode.SelectedItem as GetCommoditySpecific).CCOMPCODE;
                    leChargesCode.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CHARGECODE;
                    ctxtChargesName.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CSTAMPDESC;
                    ctxtCommodityCode.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CCOMPCODE;
                    ctxtCommodityName.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CCOMPNAME;
                    cbLeviesApplicable.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CCHARGEON;
                    ctxtDescription.Text = (lsChargesCode.SelectedItem as GetCommoditySpecific).CDESCRIPTION;
                    FillRecords("Search1", true, lcOowncode);

                    int lnRecNo = lsChargesCode.SelectedIndex;
                    ln_RecNo = lsChargesCode.SelectedIndex;
                    CurrentRecordNumber = (lsChargesCode.SelectedItem as GetCommoditySpecific).NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    myPager._CurrRec = (int)CurrentRecordNumber;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        private void grVwCommSpecific_HiddenEditor(object sender, EditorEventArgs e)
        {
            // Committing as the end editor closes puts the typed value into the row before focus
            // and key handlers read NENDQTY from it.
            if (e.Column.FieldName == "NENDQTY")
            {
                GrConCommSpecific.View.CommitEditing();
            }
        }

        private void grVwCommSpecific_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            // Negative handles are not data rows and are left alone; start values are set only by
            // code, from the previous slab's end.
            if (e.RowHandle < 0) return;

            // Preventing --> Start Quantity should Not be edited
            if (e.Column.FieldName == "NSTARTQTY")
            {
                e.Cancel = true;
            }
        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Only while entering or editing; row 0 is protected so the table always keeps its
            // first slab.
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwCommSpecific.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
                else
                {
                    grVwCommSpecific.DeleteRow(grVwCommSpecific.FocusedRowHandle);
                }
            }
        }

        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Same four focused-row checks as CreateRow. On success a row is appended, focus moves
            // to it and its start is set to the old end plus 0.0001, e.g. old end 100 gives start
            // 100.0001; the row briefly holds start 1 until SetCellValue runs.
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double OldStartQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY"));
                double OldEndQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NENDQTY"));
                double OldStampsAre = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTAMPRATE"));
                string OldChargesIn = (string)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "CSTAMPINRS"));

                if (OldEndQty == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else if (OldEndQty < OldStartQty)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else if (OldEndQty > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else if (OldStampsAre <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
                else
                {
                    //Adding Row to Collection
                    loBrowse22.Add(new GetCommoditySpecificDetails { NSTARTQTY = 1, NENDQTY = 0, NQTYMULTIPLE = 0, NSTAMPRATE = 0, CSTAMPINRS = "Rs." });
                    GrConCommSpecific.ItemsSource = loBrowse22;

                    //Moving Last Row
                    GrConCommSpecific.View.CommitEditing();
                    grVwCommSpecific.MoveLastRow();

                    GrConCommSpecific.SetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY", OldEndQty + 0.0001);

                    GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                }
            }
        }

        private void grVwCommSpecific_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            // When focus leaves the end column while entering or editing, an end of zero or less
            // pulls focus back with a message. llNewRow suppresses that check once, right after
            // CreateRow, and is then cleared.
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
                if (e.OldColumn != null)
                {
                    if (e.OldColumn.FieldName == "NENDQTY")
                    {
                        if (llNewRow == false)
                        {
                            if ((double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NENDQTY")) <= 0)
                            {
                                GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                                MessageHelper.Show("End Rate Cannot be Left Empty");
                            }
                        }
                        llNewRow = false;
                    }
                }
        }

        private void grVwCommSpecific_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            lcFieldname = e.Column.FieldName;

            // Runs only for changes in the "Opposrs" field: the focused row must pass the same
            // four checks, and if its end is below MAXLIMITRS a new slab starting at end plus
            // 0.0001 is appended and focused.
            if (lcFieldname == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double OldStartQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY"));
                    double OldEndQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NENDQTY"));
                    double OldStampsAre = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTAMPRATE"));
                    string OldChargesIn = (string)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "CSTAMPINRS"));

                    if (OldEndQty == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                        return;
                    }
                    else if (OldEndQty < OldStartQty)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                        return;
                    }
                    else if (OldEndQty > MAXLIMITRS)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999999");
                        GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                        return;
                    }
                    else if (OldStampsAre <= 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["Brokrate"];
                        return;
                    }

                    if (OldEndQty != MAXLIMITRS)
                    {
                        //Adding Row to Collection
                        loBrowse22.Add(new GetCommoditySpecificDetails { NSTARTQTY = 1, NENDQTY = 0, NQTYMULTIPLE = 0, NSTAMPRATE = 0, CSTAMPINRS = "Rs." });
                        GrConCommSpecific.ItemsSource = loBrowse22;

                        //Moving Last Row
                        GrConCommSpecific.View.CommitEditing();
                        grVwCommSpecific.MoveLastRow();

                        GrConCommSpecific.SetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY", OldEndQty + 0.0001);

                        GrConCommSpecific.CurrentColumn = GrConCommSpecific.Columns["NENDQTY"];
                    }
                }
            }
        }
        private void GrConCommSpecific_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            // Tab drives slab entry. On the last cell of the last row it adds a slab unless the
            // table already ends at MAXLIMITRS. On an earlier row it carries the edited end into
            // the next row's start, or trims the table when the end reaches MAXLIMITRS. Both paths
            // need no pending validation error and an insert or edit state.
            TableView view = sender as TableView;
            GridControl grid = view.Grid;

            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                double OldStartQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY"));
                double OldEndQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NENDQTY"));
                if (OldEndQty != MAXLIMITRS)
                {
                    this.CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
            else if (ShouldChangeNextRowNSTARTQTY(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                GrConCommSpecific.View.CommitEditing();
                double CurrentEndQty = (double)(GrConCommSpecific.GetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY"));
                double NextEndQty = 0;
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                {
                    // The edited row's end decides the case: it either closes the table or becomes
                    // the basis of the next start.
                    NextEndQty = double.Parse(GrConCommSpecific.GetFocusedRowCellValue("NENDQTY").ToString());

                    // A slab ending at the maximum must be the last, so focus moves to the next
                    // row and that row and every one after it are removed from loBrowse22; e.g.
                    // rows ending 100, 500 and 9999999999 with row 0 changed to 9999999999 leave
                    // only row 0.
                    if (NextEndQty == MAXLIMITRS)
                    {
                        GrConCommSpecific.View.CommitEditing();
                        grVwCommSpecific.MoveNextRow();
                        var loDetailRecords = new ObservableCollection<GetCommoditySpecificDetails>();

                        for (int i = grVwCommSpecific.FocusedRowHandle; i <= (GrConCommSpecific.VisibleRowCount - 1); i++)
                        {
                            loDetailRecords.Add(GrConCommSpecific.GetRow(i) as GetCommoditySpecificDetails);
                        }
                        foreach (GetCommoditySpecificDetails detailRecords in loDetailRecords)
                        {
                            bool isRemove= loBrowse22.Remove(detailRecords);
                        }

                        GrConCommSpecific.RefreshData();
                        grVwCommSpecific.MoveFirstRow();
                    }
                    else
                    {
                        // Otherwise the next row's start becomes this end plus 0.0001, e.g. end
                        // 150 gives 150.0001, and focus returns to the edited row's next cell.
                        GrConCommSpecific.View.CommitEditing();
                        grVwCommSpecific.MoveNextRow();
                        GrConCommSpecific.SetCellValue(grVwCommSpecific.FocusedRowHandle, "NSTARTQTY", NextEndQty + 0.0001);
                        grVwCommSpecific.MovePrevRow();
                        grVwCommSpecific.MoveNextCell();
                    }
                }
            }
        }
        #endregion

        #region SearchDoubleClick
        /// <summary>
        /// Opens the record chosen in the browse grid: the key "CSTAMPCODE|CCOMPCODE" comes from
        /// the passed item, or from the grid cell at SelectedRecordNo when no item is given. A
        /// "Search" view load then binds the first master row, the pager box and the slab
        /// collection.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo, GetCommoditySpecificBrowse CurrentSelectedItem = null)
        {
            TabControl.SelectedIndex = 0;
            var SelectRecord = 0;
            lcOowncode = string.Empty;

            if (CurrentSelectedItem != null)
            {
                lcOowncode = Convert.ToString(CurrentSelectedItem.CSTAMPCODE) + "|" + Convert.ToString(CurrentSelectedItem.CCOMPCODE);
            }
            else
            {
                lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CSTAMPCODE")) + "|" + Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CCOMPCODE"));
            }
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetCommoditySpecificViewCompleted += new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>((src, e) =>
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
                {
                    // Container indices follow the shared layout: 2 maximum brokerage, 0 master
                    // rows, 1 slabs.
                    loMaxBrokAllowed = DeCompressor.Execute<List<GetCommoditySpecificMaxBrokAllowed>>(mListContainer[2].ListItem);
                    loCommSpecific = DeCompressor.Execute<List<GetCommoditySpecific>>(mListContainer[0].ListItem);
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loCommSpecific[0];
                        SelectRecord = loCommSpecific[0].NROWNUMBER;
                        CurrentRecordNumber = loCommSpecific[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);

                        GrConCommSpecific.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecificDetails>>(mListContainer[1].ListItem);
                        loBrowseData = DeCompressor.Execute<List<GetCommoditySpecificDetails>>(mListContainer[1].ListItem);
                        // A new observable collection replaces loBrowse22 so later row adds and
                        // removals act on the loaded slabs.
                        ObservableCollection<GetCommoditySpecificDetails> collectionData = new ObservableCollection<GetCommoditySpecificDetails>(loBrowseData);
                        loBrowse22 = collectionData;
                        GrConCommSpecific.ItemsSource = loBrowse22;

                        ln_RecNo = SelectRecord;
                        TabControl.SelectedIndex = 0;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            });

            if (lcOowncode != string.Empty)
            {
                mClient.GetCommoditySpecificViewAsync(0, false, true, lcOowncode, "Search");
            }
        }
        #endregion

        #region UserControlEvents
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            // The firm number is captured here, so Assign sends it only after the control has
            // loaded.
            lcFirmumber = CurrentCompany.Firmnumber; lcFinancialYear = CurrentCompany.FinancialYear;
        }
        #endregion

        #region Button_Actions
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            #region ADD Row Item Bind
            // Removing before adding keeps exactly one handler on each menu item however many
            // times Add or Edit is pressed.
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);

            grVwCommSpecific.RowCellMenuCustomizations.Add(addRowItem);
            grVwCommSpecific.RowCellMenuCustomizations.Add(deleteRowItem);
            #endregion

            // The pager is disabled while entering so paging cannot reload the form mid-edit.
            myPager.IsEnabled = false;
            ClearControls();

            leChargesCode.IsEnabled = true;
            ctxtCommodityCode.IsEnabled = true;

            EnableDisableControls(false);
            // Index 1 selects "Total Qty" as the default basis.
            cbLeviesApplicable.SelectedIndex = 1;

            // The search lookup is swapped back for the charge-code picker that Find may have
            // shown.
            lsChargesCode.Visibility = Visibility.Collapsed;
            leChargesCode.Visibility = Visibility.Visible;
            leChargesCode.Focus();

            ctxtChargesName.Text = string.Empty;
            ctxtCommodityName.Text = string.Empty;
        }

        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // No bound record means nothing to edit: the user is told, the toolbar gets
            // CommitTransaction and focus returns to the charge code.
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result vMesBoxResult
                    = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);

                crud.CommitTransaction();
                leChargesCode.Focus();
            }
            else
            {
                #region ADD Row Item Bind
                addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);

                grVwCommSpecific.RowCellMenuCustomizations.Add(addRowItem);
                grVwCommSpecific.RowCellMenuCustomizations.Add(deleteRowItem);

                // Dropdown Filling at record edit changing to dropdown (for Start to End charges Rs. % dropdown option)
                loBrs = new ComboBoxEditSettings();
                lcList = new List<GetCommoditySpecificBrokRs>();
                lcList.Add(new GetCommoditySpecificBrokRs { STR1 = "%" });
                lcList.Add(new GetCommoditySpecificBrokRs { STR1 = "Rs." });
                loBrs.ImmediatePopup = true;    //Added on 29-Apr-2014 to open drop down as soon as the dropdown is at edit mode
                loBrs.AutoComplete = true;        //Added on 29-Apr-2014 to open drop down as soon as the dropdown is at edit mode
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";

                GrConCommSpecific.Columns[3].EditSettings = loBrs;
                #endregion

                myPager.IsEnabled = false;

                // The key fields (charge and commodity) stay locked in edit, so only the basis,
                // description and slabs can change.
                leChargesCode.IsEnabled = false;
                ctxtChargesName.IsEnabled = false;
                ctxtCommodityCode.IsEnabled = false;
                ctxtCommodityName.IsEnabled = false;

                EnableDisableControls(false);
                cbLeviesApplicable.Focus();
            }
        }

        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result vMesBoxResult
                    = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);

                crud.CommitTransaction();
                leChargesCode.Focus();
            }
            else
            {
                // Deletion sends the bound record through Assign with the "Deleted" state; the
                // update-completed handler then reloads the first record.
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommoditySpecificUpdateCompleted += new EventHandler<MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs>(mClient_GetCommoditySpecificUpdateCompleted);
                mClient.GetCommoditySpecificUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);

            }
        }

        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result vMesBoxResult
                  = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);

                crud.CommitTransaction();
                leChargesCode.Focus();
            }

            else
            {
                // Find locks the form and swaps the charge-code editor for the lsChargesCode
                // lookup, which the "Search" load fills with every master row.
                EnableDisableControls(true);
                leChargesCode.Visibility = Visibility.Collapsed;
                lsChargesCode.Visibility = Visibility.Visible;
                lsChargesCode.IsEnabled = true;
                lsChargesCode.Text = leChargesCode.Text;
                FillRecords("Search", false, "");
            }
        }

        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result vMesBoxResult
                 = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);

                crud.CommitTransaction();
                leChargesCode.Focus();
            }
            else
            {
                // Builds the browse window and requests the list; the completed handler opens it
                // as a tab.
                IsLoading = true;
                mSearchBox = new MyBrowseWindow();
                mSearchBox.GridRowDoubleClicked += new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
                mSearchBox.GridEnterClicked += new MyBrowseWindow.GridEnterClickHandler(mSearchBox_GridEnterClicked);
                GenerateBrowseWindow("Browse");
                mSearchBox.GenerateGridColumns();
                mSearchBox.GridControl.ShowLoadingPanel = true;
                BrowseRecords("Browse");
            }
        }

        void mSearchBox_GridEnterClicked(object sender, KeyEventArgs e)
        {
            // The current grid item is passed, so the row number 0 is used only when there is no
            // current item.
            mSearchBox_GridDoubleClickHandler(0, (GetCommoditySpecificBrowse)mSearchBox.GridControl.CurrentItem);
        }
        void mSearchBox_GridDoubleClickHandler(object sender, RowDoubleClickEventArgs e)
        {
            mSearchBox_GridDoubleClickHandler(0, (GetCommoditySpecificBrowse)mSearchBox.GridControl.CurrentItem);
        }

        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "");
        }

        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            // ValidateControls must pass first because it builds the slab string that Assign
            // sends; the state word goes along as the operation name.
            if (ValidateControls())
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetCommoditySpecificUpdateCompleted += new EventHandler<MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs>(mClient_GetCommoditySpecificUpdateCompleted);
                mClient.GetCommoditySpecificUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
            }
        }

        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            // Passed as WholeRecord and SearchRecord, so the view request carries a null record
            // number and a null user state.
            var CurrentRecordOnly = true;
            bool BrPrint = false;

            //New Instance of Usercontrol
            usrReporCommSpecific = new BillPrintOption(" ");
            usrReporCommSpecific.Loaded += (Src, ex) =>
            {
                // The output list omits PDF and Email once the dialog has loaded.
                usrReporCommSpecific.ccboOutput.ItemsSource = ((usrReporCommSpecific.Resources["ComboFill"]) as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()
                && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            };

            //Subscribing to the Control Event
            usrReporCommSpecific.OkClickEvent += new EventHandler(usrReportCommSpecific_OkClickEvent);


            dxWindow = new BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.SlideAndFade,
                Title = "Terminal Brokerage Master Report",
                Content = usrReporCommSpecific,
                _CurrActionControl = usrReporCommSpecific.navPrintOk
            };
            // The closed handler clears dxWindow, so OK handling must run while the window is
            // open.
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);

            //For Have a preset Print out as Window Preview as output as PDf is omitted
            usrReporCommSpecific.ccboOutput.SelectedIndex = 2;
            usrReporCommSpecific.ctxtFilename.Text = "COMSTAMP";

            //Labels can be changed to other names as required
            usrReporCommSpecific.lytGrpClient.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;

            usrReporCommSpecific.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytItemEntAcc.Label = " Entire Brokerage Code";

            usrReporCommSpecific.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReporCommSpecific.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReporCommSpecific.cboBrokA.Visibility = Visibility.Visible;
            usrReporCommSpecific.cboBrokB.Visibility = Visibility.Visible;

            usrReporCommSpecific.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.lytAlphaTo.Visibility = Visibility.Collapsed;

            usrReporCommSpecific.layoutItem12.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.lytClientRange.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.lytClientUds.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.ctxtUdsSel.Visibility = Visibility.Collapsed;

            usrReporCommSpecific.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReporCommSpecific.lytAccountTo.Visibility = Visibility.Collapsed;

            usrReporCommSpecific.lytGrpCompany.Visibility = Visibility.Collapsed;

            mClient = ServiceFactory.CreateMasterClient();
            // Once the master list arrives, it fills both the From and To brokerage combos, each
            // bound to BROKCODE with the first item selected, and only then opens the dialog.
            mClient.GetCommoditySpecificViewCompleted += new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>((src, ex) =>
            {
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error, "") && DeCompressor.Execute<List<ListContainer>>(ex.Result, out mListContainer))
                {
                    usrReporCommSpecific.cboBrokA.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecific>>(mListContainer[0].ListItem);
                    usrReporCommSpecific.cboBrokB.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecific>>(mListContainer[0].ListItem);

                    usrReporCommSpecific.cboBrokA.ValueMember = "BROKCODE";
                    usrReporCommSpecific.cboBrokA.DisplayMember = "BROKCODE";
                    usrReporCommSpecific.cboBrokB.ValueMember = "BROKCODE";
                    usrReporCommSpecific.cboBrokB.DisplayMember = "BROKCODE";

                    usrReporCommSpecific.cboBrokA.SelectedIndex = 0;
                    usrReporCommSpecific.cboBrokB.SelectedIndex = 0;

                    dxWindow.ShowDialog();
                    // Another Loaded handler that drops only PDF and resets the output choice to
                    // index 2 with focus on it.
                    usrReporCommSpecific.Loaded += (Src, e1) =>
                    {
                        usrReporCommSpecific.ccboOutput.ItemsSource = ((usrReporCommSpecific.Resources["ComboFill"]) as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()).ToList();

                        //Setting back the default output filter as window preview
                        DelayedExecutionExtension.DelayedExecute(this, () =>
                        {
                            usrReporCommSpecific.ccboOutput.SelectedIndex = 2;
                            usrReporCommSpecific.ccboOutput.Focus();
                        });
                    };
                }
            });
            mClient.GetCommoditySpecificViewAsync(null, CurrentRecordOnly, BrPrint, "", null);
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            //Focus on First field - Output
            DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrReporCommSpecific.ccboOutput.Focus();
            });
        }

        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        private void usrReportCommSpecific_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;

            // Unless the entire range is ticked, both From and To codes are required and the
            // dialog stays open.
            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && (usrReporCommSpecific.cboBrokA.Text.Trim() == string.Empty || usrReporCommSpecific.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
            }
            else
            {
                (dxWindow).Content = null;
                dxWindow.Close();
                //Assigning the Input received from UI Containers
                _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer"
                    : _PrintOptionsSC.OutputIndex == 1 ? "File" :
                    _PrintOptionsSC.OutputIndex == 2 ? "Window Preview"
                    : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
                //Check if the Print Option is Null, then throw message
                if (_PrintOptionsSC.PrintOption != null)
                {
                    Function_chkCriteria();
                }
                else
                    MessageHelper.Show("Output Type not Selected");
            }
        }

        /// <summary>
        /// (Old Function Name: Function ChkCriteria)
        /// Method to Check for Report criteria and Sort options selected from the Print options, 
        /// and there by generating the report
        /// </summary>
        public void Function_chkCriteria()
        {
            // Builds the report request: a "From|To" filter when a range is chosen, e.g. "A|C",
            // copies only for printer or file output (otherwise 1), and alphabetical or code-wise
            // order. The print option goes as user state so the completed handler can branch on
            // it.
            IsLoading = true;
            lcFilterCriteria = string.Empty;

            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && usrReporCommSpecific.cboBrokA.Text.Trim() != string.Empty && usrReporCommSpecific.cboBrokB.Text.Trim() != string.Empty)
            {
                lcFilterCriteria = usrReporCommSpecific.cboBrokA.Text + "|" + usrReporCommSpecific.cboBrokB.Text;
            }

            //Number of copies applies to printer and file output only
            int lNoofCopies = (_PrintOptionsSC.OutputIndex == 0
                || _PrintOptionsSC.OutputIndex == 1)
                ? Convert.ToInt32(_PrintOptionsSC.NoofCopies)
                : 1;

            //Alpha Or Code Wise <NEW>
            lcSubString = usrReporCommSpecific.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";

            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosCommoditySpecificCompleted += new EventHandler<GetDosCommoditySpecificCompletedEventArgs>(mDos_GetDosCommoditySpecificCompleted);
            mDos.GetDosCommoditySpecificAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, lNoofCopies, _PrintOptionsSC.OutputIndex, lcSubString, "", _PrintOptionsSC.PrintOption);
        }

        #region Print
        /// <summary>
        /// (Previously FUNCTION DOSreport)
        /// Method to Print the selected Report based on the selected criteria and sort options.
        /// </summary>
        private void mDos_GetDosCommoditySpecificCompleted(object sender, GetDosCommoditySpecificCompletedEventArgs e)
        {
            // Detaches first and rebuilds the same From|To filter as a report parameter.
            IsLoading = false;
            mDos.GetDosCommoditySpecificCompleted -= new EventHandler<GetDosCommoditySpecificCompletedEventArgs>(mDos_GetDosCommoditySpecificCompleted);
            lcFilterCriteria = string.Empty;

            if (usrReporCommSpecific.chkEntAcc.IsChecked == false && usrReporCommSpecific.cboBrokA.Text.Trim() != string.Empty && usrReporCommSpecific.cboBrokB.Text.Trim() != string.Empty)
            {
                lcFilterCriteria = usrReporCommSpecific.cboBrokA.Text + "|" + usrReporCommSpecific.cboBrokB.Text;
            }
            //Accepting the Output Stream of the report as per the output file type
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error, ""))
            {
                //For Window Preview, we need to UnZip the File before loading it to the report
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                Web.Reports.CommoditySpecific commoditySpecific = new Web.Reports.CommoditySpecific();

                commoditySpecific.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                commoditySpecific.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                commoditySpecific.Parameters["pcTelnoFen"].Visible = false;
                commoditySpecific.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                commoditySpecific.Parameters["pcCompanyAdd"].Visible = false;
                commoditySpecific.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                commoditySpecific.Parameters["pcCompanyAdd1"].Visible = false;
                commoditySpecific.Parameters["lcFilterString"].Value = lcFilterCriteria;
                commoditySpecific.Parameters["pcOrderBy"].Value = usrReporCommSpecific.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
                commoditySpecific.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                new ReportModel(commoditySpecific, this,null, true);
            }
            else if (e.UserState.Equals("Dos Preview")
                || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
            {
                //For Others, we can directly send the server response (byte array) the printer handling
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // Other outputs go straight to PrintFactory with mode 2 for File, 1 for
                    // Printer and 4 for Dos Preview.
                    int lcMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lcMode, null, true);
                }
            }
        }
        #endregion
        

        #endregion

        #region WCFFunctions
        void mClient_GetCommoditySpecificUpdateCompleted(object sender, MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs e)
        {
            // On error the pager is re-enabled and the transaction cancelled, so the user stays in
            // edit mode. On success the message reads e.g. "Record Inserted Successfully", the row
            // menu items are removed, a delete reloads the first record, the form locks and role
            // buttons are reapplied.
            mClient.GetCommoditySpecificUpdateCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs>(mClient_GetCommoditySpecificUpdateCompleted);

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
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", CurrCRUDState + " Successfully", MsgBoxBtnType.Ok);

                // Removing Add and Delete Option from Grid Right Click
                grVwCommSpecific.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCommSpecific.RowCellMenuCustomizations.Remove(deleteRowItem);

                if (CurrCRUDState.ToString() == "Deleted")
                {
                    FillRecords("Normal", false, "");
                }

                leChargesCode.IsEnabled = false;
                EnableDisableControls(true);
                myPager.IsEnabled = true;
                Helper.RoleButton(crud, RolesDet);
            }
        }

        void mClient_GetCommoditySpecificViewCompleted(object sender, MasterProxy.GetCommoditySpecificViewCompletedEventArgs e)
        {
            // Handles every tagged view load. Each reply refreshes role buttons, the % cap and
            // loCommSpecific, sets ln_MaxRecNo from vCount when any master row came back, and
            // initialises the pager only for "Normal". It then branches on the tag, and always
            // clears the loading indicators at the end, even on error.
            mClient.GetCommoditySpecificViewCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>(mClient_GetCommoditySpecificViewCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                loMaxBrokAllowed = DeCompressor.Execute<List<GetCommoditySpecificMaxBrokAllowed>>(mListContainer[2].ListItem);
                loCommSpecific = DeCompressor.Execute<List<GetCommoditySpecific>>(mListContainer[0].ListItem);

                if (!e.UserState.Equals("Search") || !e.UserState.Equals("Search1"))
                {
                    if (loCommSpecific.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }

                lnMaxBrokAllowed = System.Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);

                // Browse and Excel fill the browse grid with the master rows.
                if (e.UserState.Equals("Browse"))
                {
                    #region browse
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loCommSpecific;
                    #endregion
                }
                else if (e.UserState.Equals("Excel"))
                {
                    #region browse
                    mSearchBox.GridControl.ItemsSource = loCommSpecific;
                    #endregion
                }
                else if (e.UserState.Equals("Search1"))
                {
                    #region search1
                    // Search1 loads the chosen record's slabs into a new collection and locks the
                    // lookup so the loaded record stays shown.
                    loBrowse22 = new ObservableCollection<GetCommoditySpecificDetails>(DeCompressor.Execute<List<GetCommoditySpecificDetails>>(mListContainer[1].ListItem));
                    GrConCommSpecific.ItemsSource = loBrowse22;
                    lsChargesCode.IsEnabled = false;
                    lsChargesCode.Focus();
                    #endregion
                }
                else if (e.UserState.Equals("Search"))
                {
                    #region search
                    // Search fills the lookup with every master row for selection.
                    lsChargesCode.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecific>>(mListContainer[0].ListItem);
                    lsChargesCode.PopupWidth = 660;
                    lsChargesCode.PopupHeight = 440;
                    GrConCommSpecific.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecificDetails>>(mListContainer[1].ListItem);
                    lsChargesCode.Focus();
                    #endregion
                }
                else
                {
                    // Normal and Fetching bind the first master row as the form's data context
                    // along with its slabs; an empty reply shows "No Detail Found".
                    if (loCommSpecific.Count > 0)
                    {
                        IsLoading = false;
                        LayoutRoot.DataContext = loCommSpecific[0];

                        loBrowseData = DeCompressor.Execute<List<GetCommoditySpecificDetails>>(mListContainer[1].ListItem);
                        ObservableCollection<GetCommoditySpecificDetails> collectionData = new ObservableCollection<GetCommoditySpecificDetails>(loBrowseData);
                        loBrowse22 = collectionData;
                        GrConCommSpecific.ItemsSource = loBrowse22;
                    }
                    else
                    {
                        MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                    }
                }
            }

            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }

        void mClient_getClientScripCompanyCompleted(object sender, MasterProxy.getClientScripCompanyCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                mContainer = null;

                // Only "Button" replies are shown: the grid is rebuilt and filled with distinct
                // rows ordered by name, and an empty result still clears the grid before its
                // message.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    ListOffset = DeCompressor.Execute<List<GetClientScripCompany>>(mContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();//Here Column is generated
                        if (ListOffset.Count > 0)//field is not empty
                        {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                        }
                        else
                        {
                            mClientSearch.ItemsSource = ListOffset.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            MessageHelper.Show("No data found", "Data");
                        }

                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (System.Exception Ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void mClient_GetCommoditySpecificBrowseCompleted(object sender, GetCommoditySpecificBrowseCompletedEventArgs e)
        {
            // Fills the browse grid for both tags; Browse then opens it as a tab with column 2
            // read-only, while Excel clears any filter so every row is exported.
            mClient.GetCommoditySpecificBrowseCompleted -= new EventHandler<GetCommoditySpecificBrowseCompletedEventArgs>(mClient_GetCommoditySpecificBrowseCompleted);
            mListContainer = null;

            // To Generate Excel
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                loTerminalBrowse = DeCompressor.Execute<List<GetCommoditySpecificBrowse>>(mListContainer[0].ListItem);

                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loTerminalBrowse;

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    mSearchBox.GridView.ReportCode = "374";                    
                    AddTabItem(mSearchBox, string.Format("{0}-Browse Window", TitleHint));                    
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    sRepHdr = "Commodity Specific Charges Mastr Details For F.Y." + CurrentCompany.FinancialYear;
                    // Field and colour lists are pipe-delimited pairs: CSTAMPDESC with Cyan,
                    // CCOMPNAME with Yellow.
                    lcFieldname = "CSTAMPDESC|CCOMPNAME|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "CommoditySpecific", "CommoditySpecific", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion);

                    // Any non-empty text returned by the export is shown to the user.
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Excel");
                }
            }
        }

        void mClient_GetCommoditySpecificExtraDetailCompleted(object sender, GetCommoditySpecificExtraDetailCompletedEventArgs e)
        {
            mClient.GetCommoditySpecificExtraDetailCompleted -= new EventHandler<GetCommoditySpecificExtraDetailCompletedEventArgs>(mClient_GetCommoditySpecificExtraDetailCompleted);
            mListContainer = null;

            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
            {
                leChargesCode.ItemsSource = DeCompressor.Execute<List<GetCommoditySpecificExtraDetails>>(mListContainer[0].ListItem);
                leChargesCode.AutoPopulateColumns = false;
                leChargesCode.PopupWidth = 360;
                leChargesCode.PopupHeight = 440;
            }
        }
        #endregion

        #region Reporting Email
        public string GetTitle() { return "Commodity Specific"; }

        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // The control that receives focus by default.
            get { return leChargesCode; }
        }
        #endregion

        #region Dispose
        public void Dispose()
        {

            // Clients are aborted before their handlers are detached so no reply reaches a
            // disposed control.
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetCommoditySpecificUpdateCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificUpdateCompletedEventArgs>(mClient_GetCommoditySpecificUpdateCompleted);
                mClient.GetCommoditySpecificViewCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificViewCompletedEventArgs>(mClient_GetCommoditySpecificViewCompleted);
                mClient.GetCommoditySpecificBrowseCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificBrowseCompletedEventArgs>(mClient_GetCommoditySpecificBrowseCompleted);
                mClient.GetCommoditySpecificExtraDetailCompleted -= new EventHandler<MasterProxy.GetCommoditySpecificExtraDetailCompletedEventArgs>(mClient_GetCommoditySpecificExtraDetailCompleted);
                mClient.GetClientScripnNameCompleted -= new EventHandler<MasterProxy.GetClientScripnNameCompletedEventArgs>(mClient_GetClientScripnNameCompleted);
                mClient.getClientScripCompanyCompleted -= new EventHandler<MasterProxy.getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient = null;
            }

            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosCommoditySpecificCompleted -= new EventHandler<GetDosCommoditySpecificCompletedEventArgs>(mDos_GetDosCommoditySpecificCompleted);
                mDos = null;
            }

            // Detaches the event handlers, then clears every field; after LayoutRoot and Content
            // are nulled the control cannot be used again.
            leChargesCode.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leChargesCode_PopupClosed);
            leChargesCode.LostFocus -= new RoutedEventHandler(leChargesCode_LostFocus);
            ctxtCommodityCode.LostFocus -= new RoutedEventHandler(ctxtCommodityCode_LostFocus);
            ctxtCommodityCode.DefaultButtonClick -= new RoutedEventHandler(ctxtCommodityCode_DefaultButtonClick);
            cbLeviesApplicable.KeyDown -= new KeyEventHandler(cbLeviesApplicable_KeyDown);
            cbLeviesApplicable.PopupOpened -= new RoutedEventHandler(cbLeviesApplicable_PopupOpened);
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lsChargesCode.PopupClosed -= new ClosePopupEventHandler(lkpCommoditySpecificCode_PopupClosed);
            grVwCommSpecific.HiddenEditor -= new EditorEventHandler(grVwCommSpecific_HiddenEditor);
            grVwCommSpecific.ShowingEditor -= new ShowingEditorEventHandler(grVwCommSpecific_ShowingEditor);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            grVwCommSpecific.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwCommSpecific_FocusedColumnChanged);
            grVwCommSpecific.CellValueChanged -= new CellValueChangedEventHandler(grVwCommSpecific_CellValueChanged);
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            MAXLIMITRS = lnMaxBrokAllowed = 0;
            ln_RecNo = CurrentRecordNumber = ln_MaxRecNo = 0;
            lcBrokCode = lcBrokdetail = lcFinancialYear = lcFirmumber = null;
            CurrCRUDState = null; llNewRow = false;
            lcStampCode = lcCompCode = lcLevisApplicable = lcDescription = lcSql = lo_MsgStr = lcStartQty = lcEndQty = lcCharges = lcBrokrs =
            lcMultiple = lcRowid = FieldHeader = FieldName = ColumnVisible = ColumnWidth = DataType = ColumnSummary = lcChargeCode = tcSubString =
            lcFilter = lcFieldname = lcOowncode = lcMainString = lcOrderBy = lcUDS_String = lcFilterCriteria = lcSubString = sRepHdr = lcColorStyle = null;

            RolesDet = null; loCommSpecific = null; loLeviesApplicable = null; CommoditySpecificParam = null; lcList = null;
            mListContainer = null; loMaxBrokAllowed = null; loBrowseData = null; loClientScripName = null; mContainer = null; ListOffset = null;
            loTerminalBrowse = null; lstShortcutInfo = null;
            if (usrReporCommSpecific != null)
            {
                usrReporCommSpecific.OkClickEvent -= new EventHandler(usrReportCommSpecific_OkClickEvent);
                usrReporCommSpecific = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridRowDoubleClicked -= new MyBrowseWindow.RowDoubleClickEventHandler(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
            }
            if (mClientSearch != null)
            {
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch.Closed -= new EventHandler(mClientSearch_Closed);
                mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                mClientSearch = null;
            }

            // Printing
            documentPreview = null;

            // Rs. dropdown clearing
            loBrs = null;

            _PrintOptionsSC = null;
            loBrowse22 = null;

            addRowItem = null; deleteRowItem = null;

            _CurrCRUDControl = null; LayoutRoot = null;
            this.DataContext = null; this.Content = null;
        }
        #endregion
    }
}
