/*
 * Maintains terminal brokerage masters: a header (code, description, default flag, minimum
 * brokerage) plus a grid of slabs, each holding start, end, rate and an Rs. or % unit. Each
 * service call creates a fresh client and subscribes a completed handler before the async call.
 * The handler detaches itself and branches on the UserState string: "Normal", "Fetching",
 * "Search", "Browse", "Excel" or "Print". The crud control drives every action through delegates
 * wired in CrudAction. CurrCRUDState, shared by all handlers, gates slab editing and supplies the
 * action letter for saving. ValidateControls flattens the slab rows into a delimited string that
 * Assign sends with the header, while printing runs through an options dialog and a report
 * service.
 */
#pragma warning disable 1570, 1591
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;

using DevExpress.Data;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports;
using DevExpress.XtraReports.UI;
using Model;
using FenraTo.ReportDataProxy;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid.TreeList;
using System.Data;
using System.Reflection;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Editors.DataPager;
using FenraTo.Web.Reports;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class TerminalBrokerage : BaseControl, IBaseControl
    {
        #region Initialization
        /// <summary>
        /// Window hosting the print options dialog; dxBillPrint_Closed sets it back to null, and
        /// the OK handler closes it before the report request starts.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Replaced by the OK button's sender; its OutputIndex chooses the output mode and whether
        /// the entered number of copies is used.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Slab rows bound to the grid. The add-row paths append to it and the Tab handler removes
        /// trailing rows from it. Loading a record replaces it with a new collection built from the
        /// service's slab list.
        /// </summary>
        ObservableCollection<GetTerminalBrokerageDetails> loBrowse22 = new ObservableCollection<GetTerminalBrokerageDetails>();

        /// <summary>
        /// Print options control; btnPrnt_Click builds a new one on every print.
        /// </summary>
        BillPrintOption usrReporTerminalBrokerage = null;
        /// <summary>
        /// Browse and Excel window. Browse and Excel each replace it with a new instance, and the
        /// view-completed handler also reads its GridControl.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();

        /// <summary>
        /// Row-cell context menu items. They are put on the slab grid only while adding or editing,
        /// and removed on cancel and after a successful save.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem { Content = "Add Record", Name = "addRowItem" };//DevExpress.Xpf.Bars
        BarButtonItem deleteRowItem = new BarButtonItem { Content = "Delete", Name = "deleteRowItem" };
        DocumentPreview documentPreview = new DocumentPreview();
        ComboBoxEditSettings loBrs = null;

        /// <summary>
        /// MAXLIMITRS is the required end value of the last slab. The Tab handler stops adding rows
        /// once a row ends at it. lnMaxBrokAllowed stays 0, meaning no cap, until the view
        /// response's third list supplies a value.
        /// </summary>
        double MAXLIMITRS = 9999999.9999, lnMaxBrokAllowed = 0;
        /// <summary>
        /// ln_RecNo is the position last requested from the pager. CurrentRecordNumber is the row
        /// number written into the pager's text box after a search.
        /// </summary>
        Int32? ln_RecNo = 1, CurrentRecordNumber = 1;
        /// <summary>
        /// Total record count taken from the view response's vCount and used to initialise the
        /// pager.
        /// </summary>
        int ln_MaxRecNo = 0;
        /// <summary>
        /// lcBrokdetail holds the serialized slab string built by ValidateControls and read by
        /// Assign, so validation has to run before Assign on a save.
        /// </summary>
        string lcFirmumber = string.Empty, lcFinancialYear = string.Empty, lcBrokdetail = string.Empty;
        string lcBrokCode = string.Empty;
        bool llNewRow = false;
        /// <summary>
        /// CurrCRUDState is set by the crud delegates to "Inserted", "Updated", "Deleted" or
        /// "Print". Its first letter becomes the action code sent to the service, and grid handlers
        /// allow slab changes only while it is "Inserted" or "Updated".
        /// </summary>
        string CurrCRUDState = string.Empty, lcSql = string.Empty, lo_MsgStr = string.Empty;
        string lcRowid = string.Empty, lcStartrs = string.Empty, lcEndrs = string.Empty, lcBrokrate = string.Empty, lcBrokrs = string.Empty;
        string lcBrokcode = string.Empty, lcBrokname = string.Empty, lcBrokdefault = string.Empty;
        string lcOowncode = string.Empty, lcFilterCriteria = string.Empty, lcSubString = string.Empty, sRepHdr = string.Empty, lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string lcStr = string.Empty;

        /// <summary>
        /// Reassigned on every request, so Dispose can abort and unsubscribe only the client held
        /// at that moment.
        /// </summary>
        MasterServiceClient mClient = null; MyServiceClient mDos = null;

        /// <summary>
        /// Role list received with each view response and reapplied to the crud buttons after a
        /// save completes.
        /// </summary>
        List<String> RolesDet = new List<string>();

        /// <summary>
        /// Header rows decoded from list 0 of a view response; element 0 becomes the form's
        /// DataContext when a record is shown.
        /// </summary>
        public List<GetTerminalBrokerage> loTerminalBrok;
        TerminalBrokerageParam TermlBrokerageParam = null;
        List<GetTerminalBrokRs> lcList = null;
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Decoded from list 2 of a view response; only its first element's MAXBROKALLOWED is read.
        /// </summary>
        List<GetTerminalMaxBrokAllowed> loMaxBrokAllowed = null;

        List<GetTerminalBrokerageDetails> loBrowseData = null;
        List<GetTerminalBrokerageBrowse> loTerminalBrowse = null;
        private List<tbllds> lstShortcutInfo = null;
        #endregion

        #region Constructor
        /// <summary>
        /// InitializeComponent has to run before anything touching the named controls.
        /// ClearControls then seeds the grid with one empty slab, and FillRecords starts the async
        /// load of the first record, which also initialises the pager. Finally CrudAction wires the
        /// toolbar delegates.
        /// </summary>
        public TerminalBrokerage()
        {
            this.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            ShortCutBind();
            ClearControls();
            FillRecords("Normal", false, "");
            CrudAction();
        }
        #endregion

        #region UserDefined Functions
        /// <summary>
        /// Each delegate sets CurrCRUDState before calling its handler, because Assign, the grid
        /// key handlers and the menu handlers read it. The save delegate relies on the crud control
        /// having called ValidateFunc first, since that builds the slab string Assign sends.
        /// </summary>
        void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.control = ctxtBrokCode;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.ValidateFunc = ValidateControls;
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.PrintFunc = () => { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = () => { btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel removes the slab menu items, reloads the first record in "Normal" mode, makes
            // the form read-only and resets the pager to record 1.
            crud.CancelFunc = () =>

            {
                grVwTermlBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwTermlBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "");
                EnableDisableControls(true);
                ln_RecNo = 1;
                myPager._CurrRec = 1;
                myPager.IsEnabled = true;
                return true;
            };

        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Builds the rows shown by the shortcut-key help grid. Only Add, Edit and Delete carry a
        /// fourth value; the others leave it unset.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "TERMINALBROKERAGEADD" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "TERMINALBROKERAGEEDIT" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "TERMINALBROKERAGEDELETE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Starts an async view request whose completed handler is
        /// mClient_GetTerminalBrokerageViewCompleted. cCalledFor is passed both as the mode
        /// argument and as UserState, so that handler branches on the same string. lcOowncode
        /// carries a "code|name" key when SearchRecord is true.
        /// </summary>
        public void FillRecords(string cCalledFor, bool SearchRecord, string lcOowncode)
        {
            try
            {
                lcSql = string.Empty;
                bool _IsbrowseSearch = false;
                EnableDisableControls(true);
                // For Browse or Excel, when more than one header row is already held, the search
                // box is rebound to them and no request is made. With one row or fewer, the
                // loading panel is shown and the rows are fetched with the browse-search flag set.
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    if (loTerminalBrok.Count > 1)
                    {//If Data Already Fetched
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loTerminalBrok;
                        return;
                    }
                    else
                    {
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                        _IsbrowseSearch = true;
                    }
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    _IsbrowseSearch = true;
                }
                // A new client per call. The completed handler removes itself from the raising
                // client, so handlers do not accumulate on a reused client.
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTerminalBrokerageViewCompleted += new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(mClient_GetTerminalBrokerageViewCompleted);
                // A search by key asks for record number 0 together with the key; other calls pass
                // null so the service picks the record.
                if (SearchRecord == true)
                {
                    mClient.GetTerminalBrokerageViewAsync(0, _IsbrowseSearch, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetTerminalBrokerageViewAsync(null, _IsbrowseSearch, SearchRecord, lcOowncode, cCalledFor, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Pager-driven load of one record by position. Its UserState "Fetching" falls into the
        /// completed handler's final branch, which binds the header and slabs to the form.
        /// </summary>
        public void FetchingRecord(Int32? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTerminalBrokerageViewCompleted += new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(mClient_GetTerminalBrokerageViewCompleted);
                mClient.GetTerminalBrokerageViewAsync(nRecordNo, false, false, "", "View", "Fetching");
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The flag is inverted relative to its name: true makes the header fields read-only and
        /// locks every slab column, while false unlocks end, rate and unit. The start column (index
        /// 0) stays locked in both modes because its values are derived from the previous row's
        /// end. The return value is null in every case.
        /// </summary>
        public object EnableDisableControls(bool tcEnable)
        {
            ctxtBrokCode.IsReadOnly = tcEnable;
            ctxtBrokDescription.IsReadOnly = tcEnable;
            chkSetDefault.IsReadOnly = tcEnable;
            ntxtMinBrokerage.IsReadOnly = tcEnable;
            if (tcEnable)
            {
                GrConTermlBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTermlBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTermlBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTermlBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConTermlBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConTermlBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTermlBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConTermlBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            return null;
        }
        /// <summary>
        /// Collects every problem into lo_MsgStr and shows them together in one message. As a side
        /// effect it rebuilds lcBrokdetail from all visible rows, whether or not validation passes.
        /// On failure it cancels the crud transaction and returns false.
        /// </summary>
        public bool ValidateControls()
        {
            bool llValidate = false;
            lo_MsgStr = string.Empty;
            llValidate = true;

            if (ctxtBrokCode.Text.Trim() == string.Empty)
            {
                lo_MsgStr = "Brokerage Code Cannot be Left Empty" + Environment.NewLine;
            }
            if (ctxtBrokDescription.Text.Trim() == string.Empty)
            {
                lo_MsgStr = lo_MsgStr + "Brokerage Description Cannot be Left Empty" + Environment.NewLine;
            }
            if (Convert.ToDouble(ntxtMinBrokerage.Text == "" ? "0" : ntxtMinBrokerage.Text) < 0)
            {
                lo_MsgStr = lo_MsgStr + "Minimum Daily Brokerage cannot be Less than Zero" + Environment.NewLine;
            }

            if (GrConTermlBrok.VisibleRowCount == 0)
            {
                lo_MsgStr = lo_MsgStr + "No Brokerage Slab Details Has been Added" + Environment.NewLine;
            }

            // lnspecify records which slab error stopped the loop: 1 for a zero rate on a row
            // after the first, 2 for a % rate above the allowed maximum. lnEnd keeps the end value
            // of the last row the loop visited.
            Int32 lnspecify = 0;
            bool llspecify = false;
            double lnEnd = 0;
            for (Int32 n1 = 0; n1 <= GrConTermlBrok.VisibleRowCount - 1; n1++)
            {
                lnEnd = (double)GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[1]);
                var lnRate = (double)GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[2]);
                var lcRsPer = (string)GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[3]);
                // if user didn't change end rate from Defaulted value + row index same as already exist then no need to go further
                if (lnEnd == MAXLIMITRS & lnRate == 0 & n1 == 0)
                { }
                else if (lnRate == 0 & n1 > 0)
                {
                    lnspecify = 1;
                    llspecify = true;
                    break;
                }
                // The rate cap applies only to rows whose unit is "%" and only when a nonzero cap
                // was loaded; Rs. rows are never compared with it.
                if (lnMaxBrokAllowed != 0)
                {
                    if (lnRate > lnMaxBrokAllowed && lcRsPer == "%")
                    {
                        lnspecify = 2;
                        llspecify = true;
                        break;
                    }
                }

            }
            if (llspecify == true & lnspecify == 1)
                lo_MsgStr = lo_MsgStr + "Brokerage Slab Rate Should be Greater than Zero" + Environment.NewLine;
            if (llspecify == true & lnspecify == 2)
                lo_MsgStr = lo_MsgStr + "Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel" + Environment.NewLine;
            // This check runs only when the loop found no slab error, so lnEnd is then the last
            // row's end and must equal MAXLIMITRS exactly. For example, slabs ending at 50000 and
            // then 9999999.9999 pass, while a last slab ending at 50000 adds this message.
            if (lnspecify == 0 & lnEnd != MAXLIMITRS)
            {
                lo_MsgStr = lo_MsgStr + "End Slab Rate of Rs 9999999.9999 not entered" + Environment.NewLine;
            }

            lcRowid = string.Empty;
            lcBrokdetail = string.Empty;
            // Each row becomes "start~end~rate~unit~rowid~|" with trimmed values. For example, a
            // row 0.0001, 10000, 0.05, "%" with no row id gives "0.0001~10000~0.05~%~~|". The
            // doubles are turned into text with the current culture's formatting.
            for (Int32 n1 = 0; n1 <= GrConTermlBrok.VisibleRowCount - 1; n1++)
            {
                lcStartrs = string.Empty;
                lcEndrs = string.Empty;
                lcBrokrate = string.Empty;
                lcBrokrs = string.Empty;
                lcStartrs = (GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[0])).ToString().Trim();
                lcEndrs = (GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[1])).ToString().Trim();
                lcBrokrate = (GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[2])).ToString().Trim();
                lcBrokrs = (GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[3])).ToString().Trim();
                if (CurrCRUDState.ToString() == "Update")
                {
                    lcRowid = (GrConTermlBrok.GetCellValue(n1, GrConTermlBrok.Columns[10])).ToString().Trim();
                }
                else
                {
                    lcRowid = "";
                }
                lcBrokdetail = lcBrokdetail + lcStartrs + "~" + lcEndrs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcRowid + "~|";
            }
            // Any collected message fails validation: the crud transaction is cancelled before the
            // combined text is shown.
            if (lo_MsgStr != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                llValidate = false;
            }
            else
            {
                llValidate = true;
            }
            return llValidate;
        }
        /// <summary>
        /// Builds the save/delete parameter from the header controls, the firm and year captured on
        /// load, and lcBrokdetail. The action code is the first character of CurrCRUDState:
        /// "Inserted" gives "I", "Updated" gives "U" and "Deleted" gives "D". An empty state would
        /// make Substring throw.
        /// </summary>
        TerminalBrokerageParam Assign()
        {
            lcBrokcode = ctxtBrokCode.Text;
            lcBrokname = ctxtBrokDescription.Text;
            lcBrokdefault = (chkSetDefault.IsChecked == true) ? "Y" : "N";
            // The minimum brokerage is sent as a double, with empty text treated as 0.
            var lnMinBrok = Convert.ToDouble(ntxtMinBrokerage.Text.Trim() == string.Empty ? "0" : ntxtMinBrokerage.Text);
            TermlBrokerageParam = new TerminalBrokerageParam()
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icbrokcode = lcBrokcode,
                icterminal = lcBrokname,
                icbrokdefault = lcBrokdefault,
                incontractbrok = lnMinBrok,
                icbrokdetail = lcBrokdetail
            };
            return TermlBrokerageParam;
        }

        /// <summary>
        /// True for Tab in a visible column on any row except the last; this path propagates an
        /// edited end value into the next row's start.
        /// </summary>
        bool ShouldChangeNextRowStarts(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 &&
                   grid.CurrentColumn.Visible && e.Key == Key.Tab;
        }

        /// <summary>
        /// True only for Tab in the last visible column of the last row; this path appends a new
        /// slab. With no current column it returns false instead of dereferencing null.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, System.Windows.Input.KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
                return false;

            return view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
                   grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == Key.Tab;
        }

        /// <summary>
        /// Checks the focused slab in order: end not zero, end not below start, end not above
        /// MAXLIMITRS, rate above zero. The first failure shows its message and aims focus at the
        /// end column. On success a row is appended whose start is the end plus 0.0001; for
        /// example, end 10000 gives a new start of 10000.0001.
        /// </summary>
        void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                var startrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS");
                var endrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "ENDRS");
                var Brokrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRATE");
                var Brokrs = (string)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRS");

                if (endrate == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (endrate < startrate)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (endrate > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.9999");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (Brokrate <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else
                {
                    // llNewRow tells grVwTermlBrok_FocusedColumnChanged to skip its empty-end
                    // check once, since the new row's end is still 0.
                    llNewRow = true;
                    loBrowse22.Add(new GetTerminalBrokerageDetails() { STARTS = endrate + .0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                    // The pending cell edit is committed before and after rebinding the grid to
                    // the collection, so the edited value is in the row and the appended row is
                    // shown before the focus moves to the last row.
                    GrConTermlBrok.View.CommitEditing();
                    GrConTermlBrok.ItemsSource = loBrowse22;
                    GrConTermlBrok.View.CommitEditing();
                    grVwTermlBrok.MoveLastRow();
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["ENDRS"];
                }
            }
        }
        /// <summary>
        /// Prepares a new search box laid out for Excel and opens it. It then requests the browse
        /// rows with "Excel", and the browse-completed handler performs the export. Errors are
        /// written to the error log instead of being shown.
        /// </summary>
        public void GenerateExcelFile()
        {
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    GenerateBrowseWindow("Excel");
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// tcCalledFor is sent as the mode and as UserState, so
        /// mClient_GetTerminalBrokerageBrowseCompleted either docks the rows as a browse tab or
        /// exports them to Excel.
        /// </summary>
        public void BrowseRecords(string tcCalledFor)
        {
            try
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetTerminalBrokerageBrowseCompleted += new EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs>(mClient_GetTerminalBrokerageBrowseCompleted);
                mClient.GetTerminalBrokerageBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Builds the document from the given model, shows it in a new preview control and adds
        /// that as a tab.
        /// </summary>
        void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Terminal Brokerage Master Report"));
        }
        /// <summary>
        /// Lays out eight browse columns. The header, width, type, field, visibility and summary
        /// arrays are matched by position, so they must keep the same order and length. Browse and
        /// Excel differ in the default-flag field name and in the type code of the brokerage-rate
        /// column.
        /// </summary>
        void GenerateBrowseWindow(string lcBrExcel)
        {
            mSearchBox.SetTitle("Browse Terminal Brokerage Master");
            mSearchBox.SetFieldHeader(new string[] { "Code", "Description", "Default", "M.Brokerage", "Start", "End", "Brokerage", "Rs. / %" });
            mSearchBox.SetColumnWidth(new string[] { "80", "150", "60", "110", "110", "110", "110", "60" });

            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType(new string[] { "C", "C", "K", "N", "N", "N", "N4", "C" });
                mSearchBox.SetFieldName(new string[] { "BROKCODE", "BROKNAME", "NBROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS" });
            }
            else
            {
                mSearchBox.SetDataType(new string[] { "C", "C", "K", "N", "N", "N", "N2", "C" });
                mSearchBox.SetFieldName(new string[] { "BROKCODE", "BROKNAME", "BROKDEFAULT", "MINBROK", "STARTS", "ENDRS", "BROKRATE", "BROKRS" });
            }
            mSearchBox.SetColumnVisible(new string[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new string[] { "N", "N", "N", "N", "N", "N", "N", "N" });
        }
        /// <summary>
        /// Resets the header and reseeds the slab collection with one row starting at 0.0001,
        /// ending at 0, in Rs. It rebuilds the unit column's combo with "%" and "Rs." as both
        /// display and stored value. Any exception is shown with the method name.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtBrokCode.Text = "";
                ctxtBrokDescription.Text = "";
                chkSetDefault.IsChecked = false;
                ntxtMinBrokerage.Text = "";
                GrConTermlBrok.ItemsSource = null;
                loBrowse22.Clear();
                loBrowse22.Add(new GetTerminalBrokerageDetails() { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                lcList = new List<GetTerminalBrokRs>();
                lcList.Add(new GetTerminalBrokRs() { STR1 = "%" });
                lcList.Add(new GetTerminalBrokRs() { STR1 = "Rs." });
                loBrs = new ComboBoxEditSettings();
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                GrConTermlBrok.Columns[3].EditSettings = loBrs;
                GrConTermlBrok.ItemsSource = loBrowse22;
                GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region All Events

        /// <summary>
        /// The new page index is used directly as the record number to fetch.
        /// </summary>
        private void myPager_PagerIndexChanged(object sender, DataPagerPageIndexChangedEventArgs e)
        {

            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {

        }
        /// <summary>
        /// Opens the double-clicked browse row on the first tab. It builds a "code|name" key from
        /// the row and requests it in "Search" mode. The inline handler binds the returned header,
        /// default flag, pager text and slabs.
        /// </summary>
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            lcOowncode = Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKCODE")) + "|" +
                        Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "BROKNAME"));
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTerminalBrokerageViewCompleted += new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(((s, e) =>
            {
                mListContainer = null;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                {
                    // The view response carries three lists: index 0 is the header rows, index 1
                    // the slab rows and index 2 the maximum brokerage allowed.
                    loMaxBrokAllowed = DeCompressor.Execute<List<Model.GetTerminalMaxBrokAllowed>>(mListContainer[2].ListItem);
                    loTerminalBrok = DeCompressor.Execute<List<Model.GetTerminalBrokerage>>(mListContainer[0].ListItem);
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loTerminalBrok[0];
                        if (loTerminalBrok[0].BROKDEFAULT == "Y")
                        { chkSetDefault.IsChecked = true; }
                        else
                        { chkSetDefault.IsChecked = false; }
                        SelectRecord = loTerminalBrok[0].NROWNUMBER;
                        CurrentRecordNumber = loTerminalBrok[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        GrConTermlBrok.ItemsSource = DeCompressor.Execute<List<Model.GetTerminalBrokerageDetails>>(mListContainer[1].ListItem);
                        loBrowseData = DeCompressor.Execute<List<Model.GetTerminalBrokerageDetails>>(mListContainer[1].ListItem);
                        // The slabs are wrapped in a new observable collection so that later add
                        // and remove operations from the grid handlers reach the bound grid.
                        loBrowse22 = new ObservableCollection<GetTerminalBrokerageDetails>(loBrowseData);
                        GrConTermlBrok.ItemsSource = loBrowse22;
                        ln_RecNo = SelectRecord;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }));
            if (lcOowncode != String.Empty)
            {
                mClient.GetTerminalBrokerageViewAsync(0, false, true, lcOowncode, "Search", "Search");
            }
        }
        /// <summary>
        /// Firm number and financial year are captured when the control loads; Assign sends them
        /// with every save or delete.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }
        /// <summary>
        /// Every Add or Edit detaches the row menu ItemClick handlers before subscribing again, so
        /// they do not stack. The grid menu is only for editing slabs.
        /// </summary>
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            // The add and delete row items appear in the grid's cell menu only while in entry
            // mode. The pager is disabled so that paging, which reloads the form, cannot replace a
            // record being entered.
            grVwTermlBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwTermlBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            ctxtBrokCode.Focus();
        }
        /// <summary>
        /// With no record bound, it shows a message, commits the crud transaction and stops.
        /// Otherwise it puts the slab menu in place, rebuilds the unit combo and unlocks the form.
        /// </summary>
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _msgResult = MessageHelper.Show("No Detail Found for Editing.", "No Data", AppControls.MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwTermlBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwTermlBrok.RowCellMenuCustomizations.Add(deleteRowItem);
            // The unit combo is rebuilt here because editing keeps the existing slab rows instead
            // of calling ClearControls.
            loBrs = new ComboBoxEditSettings();
            lcList = new List<GetTerminalBrokRs>();
            lcList.Add(new GetTerminalBrokRs() { STR1 = "%" });
            lcList.Add(new GetTerminalBrokRs() { STR1 = "Rs." });
            loBrs.ImmediatePopup = true;
            loBrs.AutoComplete = true;
            loBrs.ItemsSource = lcList;
            loBrs.DisplayMember = "STR1";
            loBrs.ValueMember = "STR1";
            GrConTermlBrok.Columns[3].EditSettings = loBrs;
            myPager.IsEnabled = false;
            EnableDisableControls(false);
            // After everything is unlocked, the code and description are locked again, so an edit
            // can change only the default flag, the minimum brokerage and the slab end, rate and
            // unit.
            ctxtBrokCode.IsReadOnly = true;
            ctxtBrokDescription.IsReadOnly = true;
            chkSetDefault.Focus();
        }
        /// <summary>
        /// Sends the current form through the same update call as save. CurrCRUDState is "Deleted",
        /// so the action code is "D". No validation runs first, so the slab string is whatever the
        /// last validation built.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _msgResult = MessageHelper.Show("No Detail Found for Deletion", "No Data", AppControls.MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTerminalBrokerageUpdateCompleted += new EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>(mClient_GetTerminalBrokerageUpdateCompleted);
            mClient.GetTerminalBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
        }
        /// <summary>
        /// Swaps the code text box for the lookup combo, prefilled with the current code. It then
        /// loads the code list in "Search" mode; the choice is handled in
        /// lkpTermlBrokCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _msgResult = MessageHelper.Show("No Detail Found", "No Data", AppControls.MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }
            EnableDisableControls(true);
            ctxtBrokCode.Visibility = Visibility.Hidden;
            lkpBrokCode.Visibility = Visibility.Visible;
            lkpBrokCode.Text = ctxtBrokCode.Text;
            FillRecords("Search", false, "");
        }
        /// <summary>
        /// Opens a new browse window, hooks its double-click to load the chosen record and requests
        /// the browse rows; the loading panel stays up until the response arrives.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result _msgResult = MessageHelper.Show("No Detail Found", "No Data", AppControls.MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtBrokCode.Focus();
                return;
            }
            IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            GenerateBrowseWindow("Browse");
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            BrowseRecords("Browse");
        }
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            FillRecords("Normal", false, "");
        }
        /// <summary>
        /// Sends the parameter built by Assign, which uses the slab string ValidateControls
        /// produced when the crud control validated before saving. The current state text is passed
        /// as well.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetTerminalBrokerageUpdateCompleted += new EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>(mClient_GetTerminalBrokerageUpdateCompleted);
            mClient.GetTerminalBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
        }
        #region Print

        /// <summary>
        /// Builds the print options dialog. On load, PDF export and e-mail are removed from its
        /// output list. It defaults to output index 2 and file name "TERMBROK", and shows only the
        /// brokerage-code range group while hiding client, alpha, account and company options.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            var lnTerminalBrokerageDetails = true;
            var llAll = false;
            usrReporTerminalBrokerage = new BillPrintOption(" ");
            usrReporTerminalBrokerage.Loaded += ((Src, ex) =>
            {
                usrReporTerminalBrokerage.ccboOutput.ItemsSource = ((usrReporTerminalBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC).Select(Y => Y).
                    Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList();
            });
            usrReporTerminalBrokerage.OkClickEvent += new EventHandler(usrReportTerminalBrokerage_OkClickEvent);
            dxWindow = new AppControls.BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.FromBottom,
                Title = "Terminal Brokerage Master Report",
                Content = usrReporTerminalBrokerage,
                _CurrActionControl = usrReporTerminalBrokerage.navPrintOk
            };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            usrReporTerminalBrokerage.ccboOutput.SelectedIndex = 2;
            usrReporTerminalBrokerage.ctxtFilename.Text = "TERMBROK";
            usrReporTerminalBrokerage.lytGrpClient.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
            usrReporTerminalBrokerage.lytItemEntAcc.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.lytItemEntAcc.Label = " Entire Brokerage Code";
            usrReporTerminalBrokerage.lytitmBrokageA.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.lytitmBrokageB.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.cboBrokA.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.cboBrokB.Visibility = Visibility.Visible;
            usrReporTerminalBrokerage.lytItemClientAlpha.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytAlphaFrom.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytAlphaTo.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.layoutItem12.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytClientRange.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytClientUds.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.ctxtUdsSel.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytAccountFrom.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytAccountTo.Visibility = Visibility.Collapsed;
            usrReporTerminalBrokerage.lytGrpCompany.Visibility = Visibility.Collapsed;
            mClient = ServiceFactory.CreateMasterClient();
            // The dialog is shown only after this "Print" view request returns and fills both
            // range combos with brokerage codes. If the request fails, the dialog does not open.
            mClient.GetTerminalBrokerageViewCompleted += new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(((src, ex) =>
            {
                mListContainer = null;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute<List<ListContainer>>(ex.Result, out mListContainer))
                {
                    usrReporTerminalBrokerage.cboBrokA.ItemsSource = DeCompressor.Execute<List<Model.GetTerminalBrokerage>>(mListContainer[0].ListItem);
                    usrReporTerminalBrokerage.cboBrokB.ItemsSource = DeCompressor.Execute<List<Model.GetTerminalBrokerage>>(mListContainer[0].ListItem);
                    usrReporTerminalBrokerage.cboBrokA.ValueMember = "BROKCODE";
                    usrReporTerminalBrokerage.cboBrokA.DisplayMember = "BROKCODE";
                    usrReporTerminalBrokerage.cboBrokB.ValueMember = "BROKCODE";
                    usrReporTerminalBrokerage.cboBrokB.DisplayMember = "BROKCODE";
                    usrReporTerminalBrokerage.cboBrokA.SelectedIndex = 0;
                    usrReporTerminalBrokerage.cboBrokB.SelectedIndex = 0;
                    dxWindow.ShowDialog();
                }
            }));
            // Requests with no record number, the details flag set, the all flag cleared and mode
            // "Print".
            mClient.GetTerminalBrokerageViewAsync(null, lnTerminalBrokerageDetails, llAll, "", "Print", "Print");
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() =>
            {
                usrReporTerminalBrokerage.ccboOutput.Focus();
            });
        }
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// Unless "entire brokerage code" is checked, both range codes are required. It closes the
        /// dialog, then maps OutputIndex 0, 1, 2 and 3 to "Printer", "File", "Window Preview" and
        /// "Dos Preview", with any other index giving an empty string.
        /// </summary>
        void usrReportTerminalBrokerage_OkClickEvent(object sender, EventArgs e)
        {
            string _lcFilter = string.Empty;
            string lc_AlphaFrom = string.Empty;
            string lc_AlphaTo = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;
            if (usrReporTerminalBrokerage.chkEntAcc.IsChecked == false && (usrReporTerminalBrokerage.cboBrokA.Text.Trim() == string.Empty | usrReporTerminalBrokerage.cboBrokB.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Brokerage Code cannot be Empty.");
                return;
            }
            dxWindow.Content = null;
            dxWindow.Close();
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
            if (_PrintOptionsSC.PrintOption != null)
            {

                Function_chkCriteria();
            }
            else MessageHelper.Show("Output Type not Selected");
        }
        /// <summary>
        /// The filter is "from|to" when a range is chosen, otherwise empty. Copies are taken from
        /// the dialog only for Printer and File and are 1 otherwise. Order is "Alphabetical" or
        /// "CodeWise". PrintOption goes as the last argument, which the completed handler reads
        /// back as UserState.
        /// </summary>
        public void Function_chkCriteria()
        {
            IsLoading = true;
            lcFilterCriteria = string.Empty;
            Int32 Noofcopies;
            if (usrReporTerminalBrokerage.chkEntAcc.IsChecked == false && usrReporTerminalBrokerage.cboBrokA.Text.Trim() != string.Empty && usrReporTerminalBrokerage.cboBrokB.Text.Trim() != string.Empty)
            {// Criteria is Brokerage Code
                lcFilterCriteria = usrReporTerminalBrokerage.cboBrokA.Text + "|" + usrReporTerminalBrokerage.cboBrokB.Text;
            }
            Noofcopies = (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1) ? Convert.ToInt32(_PrintOptionsSC.NoofCopies) : 1;
            lcSubString = usrReporTerminalBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.GetDosTerminalBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosTerminalBrokerageCompletedEventArgs>(mDos_GetDosTerminalBrokerage);
            mDos.GetDosTerminalBrokerageAsync(lcFilterCriteria, _PrintOptionsSC.cFileName, Noofcopies, _PrintOptionsSC.OutputIndex, lcSubString, "", _PrintOptionsSC.PrintOption);

        }
        #endregion
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }
        /// <summary>
        /// Aborts whichever clients are currently held and detaches the handlers wired here, in the
        /// XAML-declared grid, pager and lookup events, and on Loaded. It then drops references to
        /// the collections, dialogs, crud control and content.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetTerminalBrokerageUpdateCompleted -= new EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>(mClient_GetTerminalBrokerageUpdateCompleted);
                mClient.GetTerminalBrokerageViewCompleted -= new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(mClient_GetTerminalBrokerageViewCompleted);
                mClient.GetTerminalBrokerageBrowseCompleted -= new EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs>(mClient_GetTerminalBrokerageBrowseCompleted);
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosTerminalBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosTerminalBrokerageCompletedEventArgs>(mDos_GetDosTerminalBrokerage);
            }
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            myPager.PagerIndexChanged -= new CustomControl.MyPager.PageIndexhandler(myPager_PagerIndexChanged);
            lkpBrokCode.PopupClosed -= new ClosePopupEventHandler(lkpTermlBrokCode_PopupClosed);
            grVwTermlBrok.HiddenEditor -= new EditorEventHandler(grVwTermlBrok_HiddenEditor);
            grVwTermlBrok.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grVwTermlBrok_FocusedColumnChanged);
            grVwTermlBrok.ShowingEditor -= new ShowingEditorEventHandler(grVwTermlBrok_ShowingEditor);
            grVwTermlBrok.CellValueChanged -= new CellValueChangedEventHandler(grVwTermlBrok_CellValueChanged);
            this.Loaded -= new RoutedEventHandler(UserControl_Loaded);
            if (usrReporTerminalBrokerage != null)
            {
                usrReporTerminalBrokerage.OkClickEvent -= new EventHandler(usrReportTerminalBrokerage_OkClickEvent);
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
            }
            dxWindow = null;
            _PrintOptionsSC = null;
            loBrowse22 = null;
            usrReporTerminalBrokerage = null;
            mSearchBox = null;
            MAXLIMITRS = lnMaxBrokAllowed = 0;
            ln_RecNo = CurrentRecordNumber = 0;
            ln_MaxRecNo = 0;
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = null;
            CurrCRUDState = null;
            llNewRow = false;
            loTerminalBrok = null;
            mClient = null;
            mDos = null;
            addRowItem = deleteRowItem = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }
        #endregion

        #region Data Retrieval
        /// <summary>
        /// Detaches itself, then rebuilds the same "from|to" filter text as Function_chkCriteria
        /// for the report's filter parameter. "Window Preview" unzips the returned XML, fills the
        /// report's company and option parameters and hands the report to a ReportModel tied to
        /// this control. Printer, File and Dos Preview instead pass the zip to PrintFactory.
        /// </summary>
        void mDos_GetDosTerminalBrokerage(object sender, ReportDataProxy.GetDosTerminalBrokerageCompletedEventArgs e)
        {
            IsLoading = false;
            mDos.GetDosTerminalBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosTerminalBrokerageCompletedEventArgs>(mDos_GetDosTerminalBrokerage);
            string lcFilterString = string.Empty;
            if (usrReporTerminalBrokerage.chkEntAcc.IsChecked == false && usrReporTerminalBrokerage.cboBrokA.Text.Trim() != string.Empty && usrReporTerminalBrokerage.cboBrokB.Text.Trim() != string.Empty)
            {// Criteria is Brokerage Code
                lcFilterString = usrReporTerminalBrokerage.cboBrokA.Text + "|" + usrReporTerminalBrokerage.cboBrokB.Text;
            }
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error))
            {
                object _Report = null;
                DeCompressor.UnZipFile(e.Result, ".xml", false);

                Web.Reports.TerminalBrokerageReport loTerminalBrokerageReport = new Web.Reports.TerminalBrokerageReport();
                loTerminalBrokerageReport.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                loTerminalBrokerageReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                loTerminalBrokerageReport.Parameters["pcTelnoFen"].Visible = false;
                loTerminalBrokerageReport.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                loTerminalBrokerageReport.Parameters["pcCompanyAdd"].Visible = false;
                loTerminalBrokerageReport.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                loTerminalBrokerageReport.Parameters["pcCompanyAdd1"].Visible = false;
                loTerminalBrokerageReport.Parameters["lcFilterString"].Value = lcFilterString;
                loTerminalBrokerageReport.Parameters["pcOrderBy"].Value = usrReporTerminalBrokerage.rdAlpha.IsChecked == true ? "Alphabetical" : "CodeWise";
                // The report reads its data by the returned zip name without the ".zip" suffix;
                // for example, "TERMBROK.zip" would become "TERMBROK".
                loTerminalBrokerageReport.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                _Report = loTerminalBrokerageReport;
                new ReportModel((DevExpress.XtraReports.IReport)_Report, (BaseControl)this);
            }
            else if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // File maps to mode 2, Printer to 1, and Dos Preview (the remaining case here)
                    // to 4.
                    int i = e.UserState.Equals("File") == true ? 2 : e.UserState.Equals("Printer") == true ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, i, null);
                }
            }
        }
        /// <summary>
        /// Detaches itself, then on error shows it, re-enables the pager and cancels the crud
        /// transaction. On success it removes the slab menu items and acts on the state. A delete
        /// reloads the first record. An insert clears the form and stays in entry mode with the
        /// menu restored for the next record. Anything else locks the form and commits. The saved
        /// role list is reapplied at the end.
        /// </summary>
        void mClient_GetTerminalBrokerageUpdateCompleted(object sender, GetTerminalBrokerageUpdateCompletedEventArgs e)
        {
            mClient.GetTerminalBrokerageUpdateCompleted -= new EventHandler<GetTerminalBrokerageUpdateCompletedEventArgs>(mClient_GetTerminalBrokerageUpdateCompleted);
            if (e.Error != null)
            {
                IsLoading = false;
                MessageHelper.Show(e.Error);
                myPager.IsEnabled = true;
                crud.CancelTransaction();
                return;
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("Record " + CurrCRUDState + " Successfully", (CurrCRUDState + " Successfully"), MsgBoxBtnType.Ok);
                grVwTermlBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwTermlBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                if (CurrCRUDState.ToString() == "Deleted")
                {
                    FillRecords("Normal", false, "");
                    crud.CancelTransaction();
                }
                else if (CurrCRUDState.ToString() == "Inserted")
                {
                    addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                    deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                    addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                    deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                    grVwTermlBrok.RowCellMenuCustomizations.Add(addRowItem);
                    grVwTermlBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                    ClearControls();
                    myPager.IsEnabled = false;
                    EnableDisableControls(false);
                    crud.CancelTransaction();
                    // Focus is posted through the dispatcher so it runs after the current handler
                    // finishes and the rebinding has been processed.
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtBrokCode.Focus();
                    });
                }
                else
                {
                    myPager.IsEnabled = true;
                    EnableDisableControls(true);
                    crud.CommitTransaction();
                    this.Dispatcher.BeginInvoke(() =>
                    {
                        ctxtBrokCode.Focus();
                    });
                }
                Helper.RoleButton(crud, RolesDet);
            }

        }
        /// <summary>
        /// Detaches itself and binds the decoded browse rows. For "Browse" it locks column 2 and
        /// sets the grid's report code, then adds the grid as a tab only if a tab with that title
        /// is not already open. For "Excel" it clears any filter and exports with a header naming
        /// the financial year, showing the export's message if one comes back.
        /// </summary>
        void mClient_GetTerminalBrokerageBrowseCompleted(object sender, GetTerminalBrokerageBrowseCompletedEventArgs e)
        {
            mClient.GetTerminalBrokerageBrowseCompleted -= new EventHandler<GetTerminalBrokerageBrowseCompletedEventArgs>(mClient_GetTerminalBrokerageBrowseCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                loTerminalBrowse = DeCompressor.Execute<List<Model.GetTerminalBrokerageBrowse>>(mListContainer[0].ListItem);
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loTerminalBrowse;
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    mSearchBox.GridView.ReportCode = "369";
                    if (ContainsTab(string.Format("{0}-Browse Window", TitleHint)) == false) AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.FilterString = string.Empty;
                    sRepHdr = "Terminal Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    lcFieldname = "BROKNAME|BROKDEFAULT|";
                    lcColorStyle = "Cyan|Yellow|";
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "TerminalBrokerage", "TerminalBrokerage", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Excel");
                }
            }
        }
        /// <summary>
        /// Detaches from the client that raised it, applies the returned roles and decodes the
        /// header rows and maximum-brokerage list. The branches are then chosen by UserState.
        /// "Browse" and "Excel" feed the search box, and "Search" fills the lookup and slab grid.
        /// "Normal" and "Fetching" bind the first header row and its slabs to the form. The loading
        /// indicators are cleared at the end whether or not the response decoded.
        /// </summary>
        void mClient_GetTerminalBrokerageViewCompleted(object sender, GetTerminalBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetTerminalBrokerageViewCompleted -= new EventHandler<GetTerminalBrokerageViewCompletedEventArgs>(mClient_GetTerminalBrokerageViewCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                loMaxBrokAllowed = DeCompressor.Execute<List<GetTerminalMaxBrokAllowed>>(mListContainer[2].ListItem);
                loTerminalBrok = DeCompressor.Execute<List<GetTerminalBrokerage>>(mListContainer[0].ListItem);
                if (!e.UserState.Equals("Search"))
                {
                    // The record count is taken only when rows came back, and the pager is
                    // initialised only on a "Normal" load, so paging itself does not reset the
                    // pager.
                    if (loTerminalBrok.Count > 0) ln_MaxRecNo = e.vCount;
                    if (e.UserState.Equals("Normal")) myPager.InitializePager(ln_MaxRecNo);
                }
                // The cap is read only when the list is non-empty; otherwise the previous value,
                // initially 0, is kept.
                if (loMaxBrokAllowed != null && loMaxBrokAllowed.Count > 0) lnMaxBrokAllowed = System.Convert.ToDouble(loMaxBrokAllowed[0].MAXBROKALLOWED);
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loTerminalBrok;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    mSearchBox.GridControl.ItemsSource = loTerminalBrok;
                }
                else if (e.UserState.Equals("Search"))
                {
                    lkpBrokCode.ItemsSource = DeCompressor.Execute<List<GetTerminalBrokerage>>(mListContainer[0].ListItem);
                    lkpBrokCode.PopupWidth = 360;
                    lkpBrokCode.PopupHeight = 440;
                    loBrowse22 = new ObservableCollection<GetTerminalBrokerageDetails>(DeCompressor.Execute<List<GetTerminalBrokerageDetails>>(mListContainer[1].ListItem));
                    GrConTermlBrok.ItemsSource = loBrowse22;
                    lkpBrokCode.Focus();
                }
                else
                {
                    if (loTerminalBrok.Count > 0)
                    {
                        IsLoading = false;
                        LayoutRoot.DataContext = loTerminalBrok[0];
                        MyControlManager.SetIsRequired(ctxtBrokCode, true);
                        MyControlManager.SetIsRequired(ctxtBrokDescription, true);
                        if (loTerminalBrok[0].BROKDEFAULT == "Y")
                        { chkSetDefault.IsChecked = true; }
                        else
                        { chkSetDefault.IsChecked = false; }
                        loBrowseData = DeCompressor.Execute<List<GetTerminalBrokerageDetails>>(mListContainer[1].ListItem);
                        loBrowse22 = new ObservableCollection<GetTerminalBrokerageDetails>(loBrowseData);
                        GrConTermlBrok.ItemsSource = loBrowse22;
                    }
                    else
                    {
                        MessageHelper.Show("No Detail Found.", "No Data", AppControls.MsgBoxBtnType.Ok);
                    }
                }
            }
            IsLoading = false;
            mSearchBox.GridControl.ShowLoadingPanel = false;
        }
        #endregion

        #region Helper Function
        public string GetTitle()
        {
            return "Terminal Brokerage";
        }
        public Control DefaultFocusableControl
        {
            get { return ctxtBrokCode; }
        }
        #endregion

        #region grid event
        /// <summary>
        /// With nothing selected it returns at once. Otherwise it copies the selected header into
        /// the form, requests that code's slabs in "Search" mode using a "code|name" key, and swaps
        /// the lookup back for the text box. ln_RecNo takes the lookup index, while the pager shows
        /// and tracks the record's NROWNUMBER. Exceptions are shown as messages.
        /// </summary>
        void lkpTermlBrokCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if ((lkpBrokCode.SelectedItem) == null) return;
                lcBrokCode = (lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).BROKCODE + "|" + (lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).BROKNAME;
                ctxtBrokCode.Text = (lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).BROKCODE;
                ctxtBrokDescription.Text = (lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).BROKNAME;
                chkSetDefault.IsChecked = ((lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).BROKDEFAULT == "Y" ? true : false);
                ntxtMinBrokerage.Text = ((double)(lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).MINBROK).ToString();
                FillRecords("Search", true, lcBrokCode);
                lkpBrokCode.Visibility = Visibility.Hidden;

                ctxtBrokCode.Visibility = Visibility.Visible;
                int _rowIndex;
                _rowIndex = lkpBrokCode.SelectedIndex;
                ln_RecNo = System.Convert.ToInt32(_rowIndex);
                CurrentRecordNumber = (lkpBrokCode.SelectedItem as Model.GetTerminalBrokerage).NROWNUMBER;
                myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                myPager._CurrRec = CurrentRecordNumber.Value;

                ComboBoxEdit s = new ComboBoxEdit();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                return;
            }
        }
        /// <summary>
        /// Handles Tab only in entry states and only when the grid has no validation error. Tab on
        /// the last cell of the last row appends a slab unless that row already ends at MAXLIMITRS.
        /// Tab on an earlier row applies the next branch's end-value propagation.
        /// </summary>
        void GrConTermlBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView _tableView = sender as TableView;
            GridControl grid = _tableView.Grid;
            if (ShouldCreateNewRow(grid, _tableView, e.KeyEventArgs) && _tableView.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                var lnStarts = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS");
                var lnEnds = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "ENDRS");
                if (lnEnds != MAXLIMITRS)
                {
                    CreateRow();
                    _tableView.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
                return;
            }
            else if (ShouldChangeNextRowStarts(grid, _tableView, e.KeyEventArgs) && _tableView.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                GrConTermlBrok.View.CommitEditing();
                var lnStarts = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS");
                var lnCurEnd = 0.0;
                if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                {
                    // If the edited end is MAXLIMITRS, every row after it is removed. For example,
                    // with three slabs, setting row 0's end to 9999999.9999 and pressing Tab drops
                    // rows 1 and 2.
                    lnCurEnd = (double.Parse(GrConTermlBrok.GetFocusedRowCellValue("ENDRS").ToString()));
                    if (lnCurEnd == MAXLIMITRS)
                    {
                        GrConTermlBrok.View.CommitEditing();
                        grVwTermlBrok.MoveNextRow();

                        // Rows are first copied into a separate list and then removed from the
                        // bound collection, so the grid is not changed while its rows are being
                        // enumerated.
                        ObservableCollection<GetTerminalBrokerageDetails> lcBrowse = new ObservableCollection<GetTerminalBrokerageDetails>();
                        var lnTotalRows = GrConTermlBrok.VisibleRowCount - 1;
                        for (int i = grVwTermlBrok.FocusedRowHandle; i <= lnTotalRows; i++)
                        {
                            lcBrowse.Add(GrConTermlBrok.GetRow(i) as Model.GetTerminalBrokerageDetails);
                        }
                        foreach (Model.GetTerminalBrokerageDetails item in lcBrowse)
                        {
                            var lnremove = loBrowse22.Remove(item);
                        }

                        GrConTermlBrok.RefreshData();
                        grVwTermlBrok.MoveFirstRow();
                    }
                    else
                    {
                        // Otherwise the next row's start becomes the edited end plus 0.0001; for
                        // example, an end of 8000 sets the next start to 8000.0001. Focus then
                        // returns to the edited row and moves on one cell.
                        GrConTermlBrok.View.CommitEditing();
                        grVwTermlBrok.MoveNextRow();
                        GrConTermlBrok.SetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS", lnCurEnd + .0001);
                        grVwTermlBrok.MovePrevRow();
                        grVwTermlBrok.MoveNextCell();
                    }
                }
                return;
            }
        }
        /// <summary>
        /// Committing when the end-rate editor closes puts the typed value into the row, where the
        /// key and focus handlers read it.
        /// </summary>
        void grVwTermlBrok_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName != "ENDRS") return;
            GrConTermlBrok.View.CommitEditing();
        }
        /// <summary>
        /// Start values are derived from the previous row's end, so their editor is refused for
        /// every row with a non-negative handle; negative handles are left alone.
        /// </summary>
        void grVwTermlBrok_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }
        /// <summary>
        /// Works only in an entry state. Row 0 is protected because it is the first slab; any other
        /// focused row is deleted from the grid.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                if (grVwTermlBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                    return;
                }
                else
                {
                    grVwTermlBrok.DeleteRow(grVwTermlBrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Runs the same row checks as CreateRow, in the same order. On success it always appends
        /// the new slab at the end, even if an earlier row is focused, and sets its start from the
        /// focused row's end. For example, a focused end of 25000 gives a new start of 25000.0001.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                var startrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS");
                var endrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "ENDRS");
                var Brokrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRATE");
                var Brokrs = (string)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRS");
                if (endrate == 0)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (endrate < startrate)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (endrate > MAXLIMITRS)
                {
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else if (Brokrate <= 0)
                {
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                }
                else
                {
                    loBrowse22.Add(new GetTerminalBrokerageDetails() { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                    GrConTermlBrok.ItemsSource = loBrowse22;
                    GrConTermlBrok.View.CommitEditing();
                    grVwTermlBrok.MoveLastRow();
                    GrConTermlBrok.SetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS", endrate + .0001);
                    GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["ENDRS"];
                }
            }
        }
        /// <summary>
        /// When focus leaves the end-rate column in an entry state, an end of zero or less sends
        /// focus back with a message. A row just created by CreateRow is exempt once, and the flag
        /// is cleared so later moves are checked.
        /// </summary>
        void grVwTermlBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
            {
                if ((e.OldColumn != null) && (e.OldColumn.FieldName == "ENDRS"))
                {
                    if (llNewRow == false)
                    {
                        var lnStarts = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "ENDRS");
                        if (lnStarts <= 0)
                        {
                            GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["ENDRS"];
                            MessageHelper.Show("End Rate Cannot be Left Empty");
                            return;
                        }
                    }
                    llNewRow = false;
                }
            }
        }
        /// <summary>
        /// Acts only on changes to the field named "Opposrs" and only in an entry state. It checks
        /// the focused row's end and rate, stopping with a message at the first failure, and
        /// otherwise may append a follow-on slab whose start is the end plus 0.0001.
        /// </summary>
        void grVwTermlBrok_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            var lcColText = e.Column.FieldName;
            if (lcColText == "Opposrs")
            {

                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    var startrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS");
                    var endrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "ENDRS");
                    var Brokrate = (double)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRATE");
                    var Brokrs = (string)GrConTermlBrok.GetCellValue(grVwTermlBrok.FocusedRowHandle, "BROKRS");
                    if (endrate == 0)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                        return;
                    }
                    else if (endrate < startrate)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                        return;
                    }
                    else if (endrate > 99999)
                    {
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 99999");
                        GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Endrs"];
                        return;
                    }
                    else if (Brokrate <= 0)
                    {
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["Brokrate"];
                        return;
                    }
                    else
                    {
                        if (endrate != 99999)
                        {
                            loBrowse22.Add(new GetTerminalBrokerageDetails() { STARTS = 1, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs." });
                            GrConTermlBrok.ItemsSource = loBrowse22;
                            GrConTermlBrok.View.CommitEditing();
                            grVwTermlBrok.MoveLastRow();
                            GrConTermlBrok.SetCellValue(grVwTermlBrok.FocusedRowHandle, "STARTS", endrate + .0001);
                            GrConTermlBrok.CurrentColumn = GrConTermlBrok.Columns["ENDRS"];
                        }
                    }
                }
            }
        }
        #endregion
    }
}
#pragma warning restore 1570, 1591
