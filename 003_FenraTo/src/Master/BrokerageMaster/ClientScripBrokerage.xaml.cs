/*
 * Maintains brokerage slab tables for each client and scrip pair: a header of client, scrip and
 * description, plus a grid of contiguous slabs, each with an end value, rates and a "%" or "Rs."
 * unit for brokerage, daily square-off, settlement square-off and open position. The CRUD toolbar
 * calls the button handlers through lambdas set in CrudAction, and each lambda records
 * CurrCRUDState, which the grid, lookup and save handlers read to decide what they may do. Records
 * load asynchronously through the master service, and one completion handler routes each result by
 * its user-state string ("Normal", "Fetching", "Search", "Browse", "Excel"). On save,
 * ValidateControls flattens the grid into a "~"-separated, "|"-terminated string that Assign packs
 * into the update parameter. Printing builds a SQL filter from the print dialog's ranges and UDS
 * lists and sends it to the reports service, while two search windows fill code boxes and report
 * selections.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.PdfViewer;
using DevExpress.XtraReports.UI;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.ReportDataProxy;
using Model;
using FenraTo.Web.Reports;

namespace FenraTo.Master.BrokerageMaster
{
    public partial class ClientScripBrokerage : BaseControl, IBaseControl
    {
        #region variable

        /// <summary>
        /// Window hosting the print-options dialog; created in btnPrnt_Click, closed by the OK
        /// handler and set back to null by dxBillPrint_Closed.
        /// </summary>
        private BaseDXWindow dxWindow = null;
        /// <summary>
        /// Replaced in the OK handler by the sender of the OK event; the report-completed handler
        /// later reads its selection ranges for report parameters, so it must still hold that
        /// sender when the reply arrives.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Hosts the browse and Excel grid; btnBrws_Click and GenerateExcelFile replace it with a
        /// fresh instance, and several column generators also use its Generate method to lay out
        /// columns in other grids.
        /// </summary>
        SearchBox mSearchBox = new SearchBox();
        /// <summary>
        /// Search window for the print dialog's range and UDS pickers;
        /// usrRptClientScripBrokerage_UDSClickEvent replaces it with a new instance on every picker
        /// click.
        /// </summary>
        LDSearchWindow mPSearchBox = new LDSearchWindow();
        BillPrintOption usrRptClientScripBrokerage = null;
        /// <summary>
        /// Lookup window for picking a client or scrip code while inserting; created once in the
        /// constructor and hidden rather than closed after a pick, so the same instance and its
        /// handlers are reused.
        /// </summary>
        LDSearchWindow mClientSearch = null;
        /// <summary>
        /// End value the last slab must reach. ValidateControls rejects a grid whose last row ends
        /// anywhere else, and the grid handlers stop adding rows after a row ends exactly here.
        /// Example: slabs 0.0001–5000 and 5000.0001–9999999.9999 form a complete table.
        /// </summary>
        double MAXLIMITRS = 9999999.9999;
        /// <summary>
        /// AddEditBtn records which search is open: 1 client lookup, 2 scrip lookup, 21 report
        /// client range or UDS, 22 report scrip range or UDS; the completion and SearchDone
        /// handlers branch on it. ln_MaxRecNo holds the total record count used to size the pager.
        /// </summary>
        int AddEditBtn = 0, ln_MaxRecNo = 0;
        /// <summary>
        /// ln_RecNo tracks the pager position; CurrentRecordNumber is the row number shown in the
        /// pager text box after a search pick.
        /// </summary>
        int? ln_RecNo = 1, CurrentRecordNumber = 1;
        /// <summary>
        /// Firm number and financial year are copied from CurrentCompany when the control loads;
        /// lcBrokdetail holds the serialized slab string built by ValidateControls and sent by
        /// Assign.
        /// </summary>
        string lcFirmumber = string.Empty, lcFinancialYear = string.Empty, lcBrokdetail = string.Empty;
        /// <summary>
        /// Ceiling for percentage rates taken from the third list of each view result; zero
        /// disables the ceiling check in ValidateControls.
        /// </summary>
        double lnMaxBrokAllowed = 0;
        /// <summary>
        /// OptionCalledFor names the report field the UDS window is filling ("UDS", "ClientFrom",
        /// "CompTo" and so on); it is blanked by the lookup buttons so the company-list handler can
        /// tell the two windows apart.
        /// </summary>
        string lcBrokCode = string.Empty, OptionCalledFor = string.Empty, lcReportFilter = string.Empty;
        /// <summary>
        /// Set by CreateRow so that the first time focus leaves ENDRS afterwards the empty-end
        /// warning is skipped; grVwCSBrok_FocusedColumnChanged clears it again.
        /// </summary>
        bool llNewRow = false;
        /// <summary>
        /// Context-menu items for the slab grid; they are added to the row menu in add and edit
        /// mode and removed on cancel or after a save.
        /// </summary>
        BarButtonItem addRowItem = new BarButtonItem { Content = "Add Record", Name = "addRowItem" };
        BarButtonItem deleteRowItem = new BarButtonItem { Content = "Delete", Name = "deleteRowItem" };
        SearchBox generateCol = new SearchBox();
        DevExpress.Xpf.Printing.DocumentPreview documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
        /// <summary>
        /// Pipe-separated column layout strings handed to SearchBox.Generate; position i in each
        /// string describes the same column.
        /// </summary>
        String CurrCRUDState = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty, ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;
        String lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty, lcSql = string.Empty;
        /// <summary>
        /// Per-row slab values gathered while ValidateControls serializes the grid; lcBrokMin is
        /// always sent as "0".
        /// </summary>
        String lcStartrs = string.Empty, lcEndrs = string.Empty, lcBrokrate = string.Empty, lcBrokrs = string.Empty, lcDrate = string.Empty, lcDrs = string.Empty, lcSettrate = string.Empty, lcSettrs = string.Empty, lcBrokMin = "0", lcOpprates = string.Empty, lcOpprs = string.Empty, lcRowid = string.Empty, lo_MsgStr = string.Empty;
        String lcMainString = string.Empty, lcOrderBy = string.Empty, lcUDS_String = string.Empty;
        String lcClientCode = string.Empty, lcClientName = string.Empty, lcScripCode = string.Empty, lcScripName = string.Empty, lcDescription = string.Empty;
        /// <summary>
        /// Header rows from element 0 of the last view result; FillRecords reuses it for Browse and
        /// Excel when it already holds more than one row.
        /// </summary>
        public List<GetClientScripBrokerage> loClientScripBrokerage = null;
        List<GetClientScripBrokerage> loSearchData = new List<GetClientScripBrokerage>();
        /// <summary>
        /// Observable collection bound to the slab grid; adding an item here adds a grid row. Loads
        /// replace it with a new collection, while ClearControls clears and refills the same
        /// instance.
        /// </summary>
        ObservableCollection<GetClientScripDetails> loBrowse22 = new ObservableCollection<GetClientScripDetails>();
        List<String> RolesDet = new List<string>();
        /// <summary>
        /// Unit choices "%" and "Rs." used as the items of the combo editor on the four unit
        /// columns.
        /// </summary>
        List<GetClientScripBrokRs> lcList = new List<GetClientScripBrokRs>();
        List<GetClientScripDetails> loBrowseData = null;
        List<GetClientScripName> loClientScripName = null;
        ClientScripBrokerageParam ClientScripBrokerageParam = null;
        List<GetClientScripMaxBrokAllowed> loClientScriMaxBrokAllowed = null;
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// One combo editor shared by grid columns 3, 5, 7 and 9, rebuilt by ClearControls and
        /// btnEdit_Click.
        /// </summary>
        ComboBoxEditSettings loBrs = new ComboBoxEditSettings();
        List<tbllds> lstShortcutInfo = null;
        MasterServiceClient mClient = null;
        AddonServiceClient mAddon = null;
        MyServiceClient mDos = null;

        #endregion

        #region init & loaded

        /// <summary>
        /// The lookup window is created and subscribed before ClearControls, because later handlers
        /// expect it to exist. FillRecords("Normal") then starts the asynchronous load of the first
        /// record and the pager, and CrudAction finally wires the toolbar.
        /// </summary>
        public ClientScripBrokerage()
        {
            AllowMultipleInstance = false;
            InitializeComponent();
            _CurrCRUDControl = crud;
            mClientSearch = new LDSearchWindow();
            mClientSearch.Closed += new EventHandler(mClientSearch_Closed);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);

            // Must follow InitializeComponent, since ClearControls indexes grid columns 3 to 9 to
            // attach the unit combo.
            ClearControls();
            ShortCutBind();
            FillRecords("Normal", false, "", "");
            CrudAction();
        }

        // CRUD Action Button Functions
        private void CrudAction()
        {
            // Each toolbar lambda stores a state word before calling its handler. Assign later
            // sends the first letter of that word, so "Inserted", "Updated" and "Deleted" become
            // "I", "U" and "D". Save sets no state of its own, so it keeps the state left by Add
            // or Edit.
            _CurrCRUDControl = crud;
            crud.control = ctxtClientCode;
            crud.AddFunc = () => { CurrCRUDState = "Inserted"; btnAdd_Click(null, null); return true; };
            crud.EditFunc = () => { CurrCRUDState = "Updated"; btnEdit_Click(null, null); return true; };
            crud.DeleteFunc = () => { CurrCRUDState = "Deleted"; btnDelete_Click(null, null); return true; };
            crud.ValidateFunc = ValidateControls;
            crud.SaveFunc = () => { btnSave_Click(null, null); return true; };
            crud.PrintFunc = () => { CurrCRUDState = "Print"; btnPrnt_Click(null, null); return true; };
            crud.ExcelFunc = () => { btnExcel_Click(null, null); return true; };
            crud.SearchFunc = () => { CurrCRUDState = "Search"; btnFind_Click(null, null); return true; };
            crud.BrowseFunc = () => { btnBrws_Click(null, null); return true; };
            crud.InfoFunc = () => { InfoClick(); return true; };
            // Cancel returns the screen to view mode: it drops the row-menu items, resets the
            // form, reloads the first record and re-enables the pager at position 1.
            crud.CancelFunc = () =>
             {
                 CurrCRUDState = "Normal";
                 grVwCSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                 grVwCSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                 ClearControls();
                 FillRecords("Normal", false, "", "");
                 EnableDisableControls(true);
                 ln_RecNo = 1;
                 myPager._CurrRec = 1;
                 myPager.IsEnabled = true;
                 return true;
             };
        }

        // Parameters for save
        private ClientScripBrokerageParam Assign()
        {
            // Reads the header boxes at call time. The slab string is not rebuilt here:
            // icbrokdetail carries whatever ValidateControls last produced, or an empty string if
            // it has not run yet.
            lcClientCode = ctxtClientCode.Text;
            lcClientName = ctxtClientName.Text;
            lcScripCode = ctxtScripCode.Text;
            lcScripName = ctxtScripName.Text;
            lcDescription = ctxtDescription.Text;

            // Builds the update parameter from the firm and year captured on load, the state
            // letter, the two codes, the description and the serialized slab string.
            ClientScripBrokerageParam = new ClientScripBrokerageParam
            {
                icfirmnumber = lcFirmumber,
                icfinancialyear = lcFinancialYear,
                icuseraction = Convert.ToString(CurrCRUDState).Substring(0, 1),
                icclientcode = lcClientCode,
                icscripcode = lcScripCode,
                icdescription = lcDescription,
                icbrokdetail = lcBrokdetail
            };
            return ClientScripBrokerageParam;
        }
        /// <summary>
        /// Captures the company context when the control is loaded; until then Assign would send
        /// empty firm and year values.
        /// </summary>
        private void UserControl_Loaded(object sender, RoutedEventArgs e)
        {
            lcFirmumber = CurrentCompany.Firmnumber;
            lcFinancialYear = CurrentCompany.FinancialYear;
        }

        #endregion init & loaded

        #region grid column generator

        /// <summary>
        /// Lays out the report search window's grid for picking clients. The UDS variant adds a
        /// leading "NSelect" column of type K, which UdsSearch_SearchDone reads as the checkbox
        /// marking selected rows. The range variants have no checkbox because only the current row
        /// is taken.
        /// </summary>
        public void P_ClientGridColumnGenerator()
        {
            try
            {
                // Resets the lc-prefixed layout fields; the layout itself travels through the
                // unprefixed FieldHeader, FieldName and related fields below.
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                if (OptionCalledFor == "UDS")
                {
                    mPSearchBox.Columns.Clear();
                    // A throwaway SearchBox is used only for its Generate method, which writes the
                    // columns into mPSearchBox.GridControl.
                    generateCol = new SearchBox();

                    mPSearchBox.Title = "UDS Search Window";
                    FieldHeader = "Select|Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "NSelect|OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "60|100|300|120|100";
                    DataType = "K|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";

                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mPSearchBox.GridControl, "", false, "", "");
                }
                else if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
                {
                    mPSearchBox.Columns.Clear();
                    generateCol = new SearchBox();

                    mPSearchBox.Title = "Range Search Window";
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|300|120|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";

                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mPSearchBox.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Lays out the client lookup grid. UdsSearch and lookup results bind OOWNCODE and
        /// FIBSACCT, which mClientSearch_SearchDone copies into the code and name boxes.
        /// </summary>
        public void ClientGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                // Clears any filter left from the previous use of the shared lookup window so new
                // results are not hidden.
                mClientSearch.GridControl.FilterString = string.Empty;

                FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Family|SubFamily|Dealer|TeamLeader|Introducer|RelationShip";
                FieldName = "OOWNCODE|FIBSACCT|CTERMCODE|BRCODE|FAMILY|SUBFAMILY|DEALERCODE|TEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ColumnWidth = "100|250|100|100|100|100|100|100|100|100";
                DataType = "C|C|C|C|C|C|C|C|C|C";
                ColumnSummary = "N|N|N|N|N|N|N|N|N|N";

                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Scrip-side version of the report search layout: "CompUDS" adds the NSelect checkbox
        /// column for multi-select, while "CompFrom"/"CompTo" show plain code, name and demat
        /// columns.
        /// </summary>
        public void P_ScripGridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                if (OptionCalledFor == "CompUDS")
                {
                    mPSearchBox.Columns.Clear();
                    mPSearchBox.GridControl.FilterString = string.Empty;

                    mPSearchBox.Title = "UDS Search Window";
                    FieldHeader = "Select|Scrip Code|Scrip Name|Demat";
                    FieldName = "NSelect|OOWNCODE|FIBSACCT|DEMAT";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "60|100|250|100";
                    DataType = "K|C|C|C";
                    ColumnSummary = "N|N|N|N";

                    mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mPSearchBox.GridControl, "", false, "", "");
                }
                else if (OptionCalledFor == "CompFrom" || OptionCalledFor == "CompTo")
                {
                    mPSearchBox.Columns.Clear();
                    mPSearchBox.GridControl.FilterString = string.Empty;

                    mPSearchBox.Title = "Range Search Window";
                    FieldHeader = "Scrip Code|Scrip Name|Demat";
                    FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                    ColumnVisible = "Y|Y|Y";
                    ColumnWidth = "100|250|100";
                    DataType = "C|C|C";
                    ColumnSummary = "N|N|N";

                    mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mPSearchBox.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Scrip lookup layout in the shared lookup window; SearchDone reads OOWNCODE as the scrip
        /// code and FIBSACCT as the scrip name from the selected row.
        /// </summary>
        public void ScripGridColumnGenerator()
        {
            try
            {
                mClientSearch.Columns.Clear();
                mClientSearch.GridControl.FilterString = string.Empty;

                FieldHeader = "Scrip Code|Scrip Name|Demat";
                FieldName = "OOWNCODE|FIBSACCT|DEMAT";
                ColumnVisible = "Y|Y|Y";
                ColumnWidth = "100|250|100";
                DataType = "C|C|C";
                ColumnSummary = "N|N|N";
                mSearchBox.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mClientSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion grid column generator

        #region helper

        /// <summary>
        /// True when Tab is pressed in a visible column of any row except the last visible one; the
        /// key handler then copies this row's end into the next row's start.
        /// </summary>
        private bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1
                && grid.CurrentColumn.Visible
                && e.Key == Key.Tab;
        }
        /// <summary>
        /// True only for Tab from the last visible column of the last row, which is the point where
        /// the key handler appends a new slab. A null current column returns false before any other
        /// test.
        /// </summary>
        private bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn == null)
                return false;
            else
                return view.FocusedRowHandle == grid.VisibleRowCount - 1
                    && grid.CurrentColumn.Visible
                    && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1
                    && e.Key == Key.Tab;
        }
        /// <summary>
        /// Works only in add or edit mode. It checks the focused slab and, if it passes, appends a
        /// blank slab whose start is the previous end plus 0.0001, keeping slabs contiguous at four
        /// decimals. Example: a row ending at 5000 produces a new row starting at 5000.0001.
        /// </summary>
        private void CreateRow()
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double lnStarts = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS"));
                double lnEnds = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "ENDRS"));
                double lnBrokRate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRATE"));
                string lcBrokRs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRS"));
                double lnDbrokrate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRATE"));
                string lcDbrokrs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRS"));

                /* lnEnds - should be enter
                lnStarts - should be enter
                lnBrokRate - should be >0
                Can add new record*/

                if (lnEnds == 0)
                {
                    /* End Rate should not be Zero */
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnEnds < lnStarts)
                {
                    /* End Rate should not be < Starts Rate */
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnEnds > MAXLIMITRS)
                {
                    /* End Rate should not be > MAXRATE */
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnBrokRate <= 0)
                {
                    /* Broking Rate should not be <= 0 */
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else
                {
                    // Marks the new row so the first exit from its ENDRS cell does not warn about
                    // an empty end.
                    llNewRow = true;
                    //Add new Row & Move to Next row
                    loBrowse22.Add(new GetClientScripDetails { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", VSQUARE = 0, VSQAURERS = "Rs.", OPENPOS = 0, OPPOSRS = "Rs." });
                    GrConCSBrok.ItemsSource = loBrowse22;
                    //Added for Commit 
                    GrConCSBrok.View.CommitEditing();
                    grVwCSBrok.MoveLastRow();
                    //Updating the New column
                    GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS", lnEnds + 0.0001);
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["ENDRS"];
                }
            }
        }

        // Generate Excel file
        public void GenerateExcelFile()
        {
            // Excel export reuses the browse service: it sets up browse-style columns, opens the
            // search box and requests data with user state "Excel", and the browse-completed
            // handler then performs the export.
            try
            {
                mSearchBox = new SearchBox();
                if (mSearchBox.GridControl.ItemsSource == null)
                {
                    //Generate Excel Grid from SearchBox Grid
                    GenerateBrowseWindow("Excel");            // for browse and Excel only
                    mSearchBox.Open(true);
                    BrowseRecords("Excel");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // Fetch records for Browse Window and Excel
        public void BrowseRecords(String tcCalledFor)
        {
            // A new master client is created for each request; the completed handler unsubscribes
            // itself and branches on the user state, which is the same word passed here as the
            // call's own argument.
            try
            {
                //On btn Browse call event of mClient_GetClientScripBrokerageBrowseCompleted
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripBrokerageBrowseCompleted += new EventHandler<GetClientScripBrokerageBrowseCompletedEventArgs>(mClient_GetClientScripBrokerageBrowseCompleted);
                mClient.GetClientScripBrokerageBrowseAsync("", "", tcCalledFor, "", tcCalledFor);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //Excel & Browse Search Window Columns Generator
        private void GridSearchColumnGenerator()
        {
            // Same layouts as P_ClientGridColumnGenerator, but the columns are written into
            // mSearchBox's grid instead of the report search window's grid.
            try
            {
                lcFieldHeader = string.Empty;
                lcFieldName = string.Empty;
                lnColumnWidth = string.Empty;
                lcDataType = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;

                if (OptionCalledFor == "UDS")
                {
                    mPSearchBox.Columns.Clear();
                    generateCol = new SearchBox();

                    mPSearchBox.Title = "UDS Search Window";
                    FieldHeader = "Select|Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "NSelect|OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y|Y";
                    ColumnWidth = "60|100|250|120|100";
                    DataType = "K|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";

                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
                }
                if (OptionCalledFor == "ClientFrom" || OptionCalledFor == "ClientTo")
                {
                    mPSearchBox.Columns.Clear();
                    generateCol = new SearchBox();

                    mPSearchBox.Title = "Range Search Window";
                    FieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                    FieldName = "OOWNCODE|FIBSACCT|TERMINALCODE|BRCODE";
                    ColumnVisible = "Y|Y|Y|Y";
                    ColumnWidth = "100|250|120|100";
                    DataType = "C|C|C|C";
                    ColumnSummary = "N|N|N|N|N";

                    generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, mSearchBox.GridControl, "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the document from the model and shows it in a new tab titled for this report.
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Client Scrip Brokerage Master Report"));
        }

        // Browse and Excel columns
        private void GenerateBrowseWindow(String lcBrExcel)
        {
            // Headers, widths, data types, field names, visibility and summary flags are parallel
            // arrays: entry i in each describes the same column, so adding a column means adding
            // an entry to all six.
            mSearchBox.SetTitle("Browse Client Scrip Brokerage Master");
            mSearchBox.SetFieldHeader(new String[] { "Client Code", "Client Name", "Scrip Code", "Scrip Name", "Description", "Start", "End", "Brokerage", "Rs / %", "Daily Square Off", "Rs / %", "Settlement Square Off", "Rs / %", "Open Position", "Rs / %" });
            mSearchBox.SetColumnWidth(new String[] { "80", "200", "80", "150", "150", "120", "120", "120", "70", "120", "70", "120", "70", "120", "70" });

            // Browse and Excel currently receive identical data types and field names from both
            // branches.
            if (lcBrExcel == "Browse")
            {
                mSearchBox.SetDataType(new String[] { "C", "C", "C", "C", "C", "N4", "N4", "N4", "C", "N4", "C", "N4", "C", "N4", "C" });
                mSearchBox.SetFieldName(new String[] { "CLIENTCODE", "CLIENTNAME", "SCRIPCODE", "SCRIPNAME", "DESCRIPTION", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS" });
            }
            else
            {
                mSearchBox.SetDataType(new String[] { "C", "C", "C", "C", "C", "N4", "N4", "N4", "C", "N4", "C", "N4", "C", "N4", "C" });
                mSearchBox.SetFieldName(new String[] { "CLIENTCODE", "CLIENTNAME", "SCRIPCODE", "SCRIPNAME", "DESCRIPTION", "STARTS", "ENDRS", "BROKRATE", "BROKRS", "DBROKRATE", "DBROKRS", "VSQUARE", "VSQAURERS", "OPENPOS", "OPPOSRS" });
            }

            mSearchBox.SetColumnVisible(new String[] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
            mSearchBox.SetColumnSummary(new String[] { "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N" });
        }

        #endregion helper

        #region fetch records & enable/disable

        /// <summary>
        /// Starts an asynchronous view load; cCalledFor is both the service argument and the user
        /// state that mClient_GetClientScripBrokerageViewCompleted routes on. SearchRecord with its
        /// two codes selects one client and scrip pair, while an empty pair with "Search" fetches
        /// the header list for the lookup.
        /// </summary>
        public void FillRecords(String cCalledFor, Boolean SearchRecord, String lcOowncode, String lcScripCode)
        {
            try
            {
                lcSql = string.Empty;
                Boolean lcfetch = false;

                // Every load first locks the header boxes and grid columns, so the form is
                // read-only while data arrives.
                EnableDisableControls(true); ;

                //Excel Generation Main Grid
                if (cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    // For Browse or Excel, an already loaded header list of more than one row is
                    // shown directly and no request is made; otherwise the loading panel is shown
                    // and a fetch follows.
                    if (loClientScripBrokerage.Count > 1)
                    {
                        IsLoading = false;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        mSearchBox.GridControl.ItemsSource = loClientScripBrokerage;
                        return;
                    }
                    else
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                    lcfetch = true;
                }
                else if (cCalledFor == "Search" || cCalledFor == "Browse" || cCalledFor == "Excel")
                {
                    lcfetch = true;
                }

                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripBrokerageViewCompleted += new EventHandler<GetClientScripBrokerageViewCompletedEventArgs>(mClient_GetClientScripBrokerageViewCompleted);

                // A search sends record number 0; any other call sends null.
                if (SearchRecord)
                {
                    mClient.GetClientScripBrokerageViewAsync(0, lcfetch, SearchRecord, lcOowncode, lcScripCode, cCalledFor, cCalledFor);
                }
                else
                {
                    mClient.GetClientScripBrokerageViewAsync(null, lcfetch, SearchRecord, lcOowncode, lcScripCode, cCalledFor, cCalledFor);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Pager path: asks for the record at the given position with user state "Fetching", which
        /// falls to the default branch of the completed handler and binds that record's header and
        /// slabs.
        /// </summary>
        public void FetchingRecord(int? nRecordNo)
        {
            try
            {
                EnableDisableControls(true);
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();

                mClient.GetClientScripBrokerageViewCompleted += new EventHandler<GetClientScripBrokerageViewCompletedEventArgs>(mClient_GetClientScripBrokerageViewCompleted);
                mClient.GetClientScripBrokerageViewAsync(nRecordNo, false, false, "", "", "View", "Fetching");
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Passing true makes the header read-only and the slab columns non-editable; false opens
        /// them for editing. Column 0 stays non-editable in both modes, and grVwCS_ShowingEditor
        /// also blocks the STARTS editor. The method always returns null.
        /// </summary>
        public object EnableDisableControls(Boolean tcEnable)
        {
            ctxtClientCode.IsReadOnly = tcEnable;
            ctxtClientName.IsReadOnly = tcEnable;
            ctxtScripCode.IsReadOnly = tcEnable;
            ctxtScripName.IsReadOnly = tcEnable;
            ctxtDescription.IsReadOnly = tcEnable;

            if (tcEnable)
            {
                GrConCSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                GrConCSBrok.Columns[0].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                GrConCSBrok.Columns[1].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[4].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[5].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[6].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[7].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[8].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                GrConCSBrok.Columns[9].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }

            return null;
        }

        #endregion fetch records & enable/disable

        #region clear, validate, info
        /// <summary>
        /// Serves as the toolbar's validation step. Every failure cancels the CRUD transaction,
        /// shows a message and returns false. Checks run in this order: header fields, at least one
        /// slab, percentage ceiling, last slab end; only when all pass is the slab string rebuilt.
        /// </summary>
        public Boolean ValidateControls()
        {
            Boolean llValidate = false;
            lo_MsgStr = string.Empty;
            llValidate = true;

            //START: SELECTION DETAIL VALIDATION
            if (ctxtClientCode.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();

                MessageHelper.Show("Client Code Cannot be Left Empty");
                return false;
            }
            else if (ctxtClientName.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Client Code does not Exist in Master");
                return false;
            }
            else if (ctxtScripCode.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Scrip Code Cannot be Left Empty");
                return false;
            }
            else if (ctxtScripName.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Scrip Code does not Exist in Master");
                return false;
            }
            else if (ctxtDescription.Text.Trim() == string.Empty)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Description Cannot be Left Empty");
                return false;
            }
            else if (GrConCSBrok.VisibleRowCount == 0)
            {
                crud.CancelTransaction();
                MessageHelper.Show("No Brokerage Slab Details Has been Added");
                return false;
            }
            //Checking Max BROKRS is not greater than Max BROKRS ALLOWED
            Boolean llContinue = false;
            Boolean llExceeded = false;
            Double lnEndValue = 0;
            int li = 0;
            // Reads every visible slab. After a full pass lnEndValue holds the last row's end,
            // which the final-slab check below relies on.
            for (li = 0; li <= GrConCSBrok.VisibleRowCount - 1; li++)
            {
                // Columns are read by position here and below: 0 start, 1 end, then rate and unit
                // pairs for brokerage, daily square-off, settlement square-off and open position,
                // with 10 holding the row id.
                lnEndValue = Convert.ToDouble(GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[1]));
                Double lnBrokRate = Convert.ToDouble(GrConCSBrok.GetCellValue(li, "BROKRATE"));
                string lcBrokRs = Convert.ToString(GrConCSBrok.GetCellValue(li, "BROKRS"));
                Double lnDbrokrate = Convert.ToDouble(GrConCSBrok.GetCellValue(li, "DBROKRATE"));
                string lcDbrokrs = Convert.ToString(GrConCSBrok.GetCellValue(li, "DBROKRS"));
                Double lnSquarerate = Convert.ToDouble(GrConCSBrok.GetCellValue(li, "VSQUARE"));
                string lcSquarerrs = Convert.ToString(GrConCSBrok.GetCellValue(li, "VSQAURERS"));
                Double lnOpprate = Convert.ToDouble(GrConCSBrok.GetCellValue(li, "OPENPOS"));
                string lcOpprs = Convert.ToString(GrConCSBrok.GetCellValue(li, "OPPOSRS"));

                // The ceiling applies only to rates whose unit is "%"; "Rs." amounts are not
                // limited. Example: with a ceiling of 2.5, a brokerage of 3 in "%" fails, while 3
                // in "Rs." passes.
                if (lnMaxBrokAllowed != 0)
                {
                    if ((lnBrokRate > lnMaxBrokAllowed && lcBrokRs == "%") || (lnDbrokrate > lnMaxBrokAllowed && lcDbrokrs == "%") || (lnSquarerate > lnMaxBrokAllowed && lcSquarerrs == "%") || (lnOpprate > lnMaxBrokAllowed && lcOpprs == "%"))
                        llContinue = false;
                    else
                        llContinue = true;
                }
                else
                    llContinue = true;

                if (!llContinue)
                {
                    llExceeded = true;
                    break;
                }
            }
            if (llExceeded)
            {
                crud.CancelTransaction();
                MessageHelper.Show("Maximum Brokerage Allowable Exceeds Limit Specified in Software Behaviour Panel");
                return false;
            }

            // Check for Last row 
            if (lnEndValue != MAXLIMITRS)
            {
                crud.CancelTransaction();
                MessageHelper.Show("End Slab Rate of Rs 9999999.99 not entered");
                return false;
            }

            // Serializes each slab as twelve fields, each followed by "~", and closes the row with
            // "|". Example row on insert: "0.0001~5000~0.5~%~0.1~%~0~Rs.~0~0~Rs.~~|", where the
            // "0" before the open-position rate is the fixed minimum and the empty last field is
            // the row id.
            lcRowid = string.Empty;
            lcBrokdetail = string.Empty;
            for (li = 0; li <= GrConCSBrok.VisibleRowCount - 1; li++)
            {
                lcStartrs = string.Empty;
                lcEndrs = string.Empty;
                lcBrokrate = string.Empty;
                lcBrokrs = string.Empty;
                lcDrate = string.Empty;
                lcDrs = string.Empty;
                lcSettrate = string.Empty;
                lcSettrs = string.Empty;
                lcBrokMin = "0";
                lcOpprates = string.Empty;
                lcOpprs = string.Empty;

                lcStartrs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[0]).ToString().Trim();
                lcEndrs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[1]).ToString().Trim();
                lcBrokrate = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[2]).ToString().Trim();
                lcBrokrs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[3]).ToString().Trim();
                lcDrate = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[4]).ToString().Trim();
                lcDrs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[5]).ToString().Trim();
                lcSettrate = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[6]).ToString().Trim();
                lcSettrs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[7]).ToString().Trim();
                lcOpprates = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[8]).ToString().Trim();
                lcOpprs = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[9]).ToString().Trim();

                // Only updates send each row's existing id from column 10, with a null cell sent
                // as empty; inserts always send an empty id.
                if (CurrCRUDState.ToString() == "Updated")
                {
                    if (GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[10]) != null)
                        lcRowid = GrConCSBrok.GetCellValue(li, GrConCSBrok.Columns[10]).ToString().Trim();
                    else
                        lcRowid = "";
                }
                else
                {
                    lcRowid = "";
                }
                lcBrokdetail += lcStartrs + "~" + lcEndrs + "~" + lcBrokrate + "~" + lcBrokrs + "~" + lcDrate + "~" + lcDrs + "~" + lcSettrate + "~" + lcSettrs + "~" + lcBrokMin + "~" + lcOpprates + "~" + lcOpprs + "~" + lcRowid + "~|";
            }

            if (lo_MsgStr != "")
            {
                crud.CancelTransaction();
                MessageHelper.Show(lo_MsgStr);
                llValidate = false;
            }
            else
                llValidate = true;

            return llValidate;
        }

        // Info Button Functionality
        private void InfoClick()
        {
            // Sets the base-control flag that shows the shortcut list filled in ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Resets the form for a new entry: empty header boxes and a single starter slab beginning
        /// at 0.0001 with zero end and rates. The grid is detached before loBrowse22 is cleared and
        /// refilled, then bound again.
        /// </summary>
        public void ClearControls()
        {
            try
            {
                ctxtClientCode.Text = "";
                ctxtClientName.Text = "";
                ctxtScripCode.Text = "";
                ctxtScripName.Text = "";
                ctxtDescription.Text = "";
                GrConCSBrok.ItemsSource = null;

                loBrowse22.Clear();
                loBrowse22.Add(new GetClientScripDetails { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", VSQUARE = 0, VSQAURERS = "Rs.", OPENPOS = 0, OPPOSRS = "Rs." });
                lcList = new List<GetClientScripBrokRs>();
                lcList.Add(new GetClientScripBrokRs { STR1 = "%" });
                lcList.Add(new GetClientScripBrokRs { STR1 = "Rs." });

                // The unit combo is rebuilt and attached to the four unit columns; popup and
                // autocomplete make typing "%" or "R" pick a unit directly.
                loBrs = new ComboBoxEditSettings();
                loBrs.ItemsSource = lcList;
                loBrs.DisplayMember = "STR1";
                loBrs.ValueMember = "STR1";
                loBrs.ImmediatePopup = true;
                loBrs.AutoComplete = true;
                GrConCSBrok.Columns[3].EditSettings = loBrs;
                GrConCSBrok.Columns[5].EditSettings = loBrs;
                GrConCSBrok.Columns[7].EditSettings = loBrs;
                GrConCSBrok.Columns[9].EditSettings = loBrs;

                GrConCSBrok.ItemsSource = loBrowse22;
                GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        // Fetch detail of the row selected in Browse
        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            // Handles a double-click in the browse grid: switches to the first tab, reads the
            // row's client and scrip codes, and asks for that record in "Search" mode to bind its
            // header, slabs and pager text.
            TabControl.SelectedIndex = 0;
            int SelectRecord = 0;
            String lcClientCode = System.Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "CLIENTCODE"));
            String lcScripCode = System.Convert.ToString(mSearchBox.GridControl.GetCellValue(SelectedRecordNo, "SCRIPCODE"));

            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripBrokerageViewCompleted += (src, e) =>
            {
                mListContainer = null;
                this.mSearchBox.GridControl.ShowLoadingPanel = false;
                // Result lists are positional: 0 header rows, 1 slab details, 2 maximum brokerage
                // allowed.
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out mListContainer))
                {
                    loClientScriMaxBrokAllowed = DeCompressor.Execute<List<GetClientScripMaxBrokAllowed>>(mListContainer[2].ListItem);
                    loClientScripBrokerage = DeCompressor.Execute<List<GetClientScripBrokerage>>(mListContainer[0].ListItem);
                    if (e.UserState.Equals("Search"))
                    {
                        LayoutRoot.DataContext = loClientScripBrokerage[0];
                        // The record's row number becomes both the pager text and ln_RecNo, so
                        // paging continues from the opened record.
                        SelectRecord = loClientScripBrokerage[0].NROWNUMBER;
                        CurrentRecordNumber = loClientScripBrokerage[0].NROWNUMBER;
                        myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                        loBrowseData = DeCompressor.Execute<List<GetClientScripDetails>>(mListContainer[1].ListItem);
                        ObservableCollection<GetClientScripDetails> ObsuColl = new ObservableCollection<GetClientScripDetails>(loBrowseData);
                        loBrowse22 = ObsuColl;
                        GrConCSBrok.ItemsSource = loBrowse22;
                        ln_RecNo = SelectRecord;
                    }
                }
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
            };
            // A request is sent only when both codes are non-empty.
            if (lcClientCode != string.Empty & lcScripCode != string.Empty)
            {
                mClient.GetClientScripBrokerageViewAsync(0, false, true, lcClientCode, lcScripCode, "Search", "Search");
            }
        }
        #endregion

        #region crud events
        /// <summary>
        /// In insert mode, leaving a non-blank client code looks up its name through the "CLIENT"
        /// query. An empty result clears the name box, which then makes ValidateControls reject the
        /// client.
        /// </summary>
        private void ctxtClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            // Fetch the client name on leaving the code in Insert mode
            if (CurrCRUDState == "Inserted")
            {
                if (!string.IsNullOrWhiteSpace(ctxtClientCode.Text))
                {
                    mClient = ServiceFactory.CreateMasterClient();
                    mClient.GetClientScripnNameCompleted += (src, ex) =>
                    {
                        mListContainer = null;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        if (DeCompressor.ErrorHandle(ex.Error) &&
                            DeCompressor.Execute(ex.Result, out mListContainer))
                        {
                            loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                            if (loClientScripName.Count() > 0)
                            {
                                ctxtClientName.Text = loClientScripName[0].SEARCHNAME;
                            }
                            else
                            {
                                ctxtClientName.Text = "";
                            }
                        }
                    };
                    mClient.GetClientScripnNameAsync("CLIENT", ctxtClientCode.Text, null);
                }
            }
        }
        /// <summary>
        /// Scrip name lookup through the "SCRIP" query; it runs only in insert mode and only once a
        /// client code has been entered.
        /// </summary>
        private void ctxtScripCode_LostFocus(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" && ctxtClientCode.Text.ToString().Trim() != string.Empty)
            {
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripnNameCompleted += (src, ex) =>
                {
                    mListContainer = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    if (DeCompressor.ErrorHandle(ex.Error) &&
                        DeCompressor.Execute(ex.Result, out mListContainer))
                    {
                        loClientScripName = DeCompressor.Execute<List<GetClientScripName>>(mListContainer[0].ListItem);
                        if (loClientScripName.Count() > 0)
                        {
                            ctxtScripName.Text = loClientScripName[0].SEARCHNAME;
                        }
                        else
                        {
                            ctxtScripName.Text = "";
                        }
                    }
                };
                mClient.GetClientScripnNameAsync("SCRIP", ctxtScripCode.Text, null);
            }
        }

        /// <summary>
        /// Runs when OK is pressed in the print dialog. It checks that each chosen selection mode
        /// has its inputs, closes the dialog, maps the output index to a mode word, builds a SQL
        /// filter and asks the reports service for the data. The mode word is passed as the user
        /// state, and the completed handler branches on it.
        /// </summary>
        private void usrRptClientScripBrokerage_OkClickEvent(object sender, System.EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;

            String lcClientudsSel, lcCompudsSel;
            Int32 lnNoOfCopy = 0;
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // First check: with neither all-accounts nor alphabetical selection ticked, both code
            // range boxes must be filled.
            if (!usrRptClientScripBrokerage.chkEntAcc.IsChecked.Value && !usrRptClientScripBrokerage.chkAlphaSel.IsChecked.Value && (usrRptClientScripBrokerage.ctxtAlphaSelFrom.Text.Trim() == string.Empty || usrRptClientScripBrokerage.ctxtAlphaSelTo.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Account Code cannot be Empty.");
            }
            else if (!usrRptClientScripBrokerage.chkEntAcc.IsChecked.Value && usrRptClientScripBrokerage.chkAlphaSel.IsChecked.Value && usrRptClientScripBrokerage.rdRange.IsChecked.Value && (usrRptClientScripBrokerage.ctxtCompNamFrom.Text.Trim() == string.Empty || usrRptClientScripBrokerage.ctxtCompNamTo.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Account Name cannot be Empty.");
            }
            else if (!usrRptClientScripBrokerage.chkEntComp.IsChecked.Value && usrRptClientScripBrokerage.rdCompRange.IsChecked.Value && (usrRptClientScripBrokerage.ctxtCompNamFrom.Text.Trim() == string.Empty || usrRptClientScripBrokerage.ctxtCompNamTo.Text.Trim() == string.Empty))
            {
                MessageHelper.Show("From/To Company Name cannot be Empty.");
            }
            else if (!usrRptClientScripBrokerage.chkEntAcc.IsChecked.Value && usrRptClientScripBrokerage.rdUds.IsChecked.Value && usrRptClientScripBrokerage.ctxtUdsSel.Text.Trim() == string.Empty)
            {
                MessageHelper.Show("Account UDS Selection cannot be Empty.");
            }
            else if (!usrRptClientScripBrokerage.chkEntComp.IsChecked.Value && usrRptClientScripBrokerage.rdCompUds.IsChecked.Value && usrRptClientScripBrokerage.ctxtCompUdsSel.Text.Trim() == string.Empty)
            {
                MessageHelper.Show("Company UDS Selection cannot be Empty.");
            }
            else
            {
                // The dialog is closed before the request is built; its controls are still read
                // below through usrRptClientScripBrokerage.
                dxWindow.Content = null;
                dxWindow.Close();

                // Output index 0 maps to "Printer", 1 to "File", 2 to "Window Preview", 3 to "Dos
                // Preview", and any other value to an empty string.
                _PrintOptionsSC.PrintOption = ((_PrintOptionsSC.OutputIndex == 0) ? "Printer" : (_PrintOptionsSC.OutputIndex == 1) ? "File" :
                    (_PrintOptionsSC.OutputIndex == 2) ? "Window Preview" : (_PrintOptionsSC.OutputIndex == 3) ? "Dos Preview" : "");

                if ((_PrintOptionsSC.PrintOption == null))
                {
                    MessageHelper.Show("Output Type not Selected");
                }
                else
                {
                    // Sort order is appended after all filter clauses, so every clause added below
                    // must start with " and ".
                    lcOrderBy = " Order by Clscmast.Clicode, Clscmast.Scripcode, Clscdetl.Clicode, Clscdetl.Scripcode, Clscdetl.Endrs ";

                    // Clauses come from the text boxes alone: any filled pair or list adds a
                    // clause, whichever option button is chosen.
                    if (usrRptClientScripBrokerage.ctxtAlphaSelFrom.Text.Trim() != string.Empty && usrRptClientScripBrokerage.ctxtAlphaSelTo.Text.Trim() != string.Empty)
                    {
                        // Single quotes are doubled so the text stays inside its SQL literal.
                        // Example: O'Hara becomes O''Hara.
                        lcMainString = lcMainString + " and Clscmast.Clicode >= '" + usrRptClientScripBrokerage.ctxtAlphaSelFrom.Text.Replace("'", "''") + "' and Clscmast.Clicode <= '" + usrRptClientScripBrokerage.ctxtAlphaSelTo.Text.Replace("'", "''") + "' ";
                    }
                    if (usrRptClientScripBrokerage.ctxtUdsSel.Text.Trim() != string.Empty)
                    {
                        // Turns a comma list into a quoted IN list. Example: "C1,C2" becomes
                        // "C1','C2", and the surrounding quotes make it ('C1','C2').
                        lcClientudsSel = usrRptClientScripBrokerage.ctxtUdsSel.Text.Replace("'", "''").Replace(",", "','");
                        lcMainString = lcMainString + " and Clscmast.Clicode in ('" + lcClientudsSel + "') ";
                    }

                    if (usrRptClientScripBrokerage.ctxtClientFrom.Text.Trim() != string.Empty && usrRptClientScripBrokerage.ctxtClientTo.Text.Trim() != string.Empty)
                    {
                        lcMainString = lcMainString + " and Ldfibs.Fibsacct >= '" + usrRptClientScripBrokerage.ctxtClientFrom.Text.Replace("'", "''") + "' and Ldfibs.Fibsacct <= '" + usrRptClientScripBrokerage.ctxtClientTo.Text.Replace("'", "''") + "' ";
                    }
                    // Scrip UDS
                    if (usrRptClientScripBrokerage.ctxtCompUdsSel.Text.Trim() != string.Empty)
                    {
                        lcCompudsSel = usrRptClientScripBrokerage.ctxtCompUdsSel.Text.Replace("'", "''").Replace(",", "','");
                        lcMainString = lcMainString + " and Clscmast.Scripcode in ('" + lcCompudsSel + "') ";
                    }

                    if (usrRptClientScripBrokerage.ctxtCompNamFrom.Text.Trim() != string.Empty && usrRptClientScripBrokerage.ctxtCompNamTo.Text.Trim() != string.Empty)
                    {
                        lcMainString = lcMainString + " and Company.Fibsacct >= '" + usrRptClientScripBrokerage.ctxtCompNamFrom.Text.Replace("'", "''") + "' and Company.Fibsacct <= '" + usrRptClientScripBrokerage.ctxtCompNamTo.Text.Replace("'", "''") + "' ";
                    }
                    lcMainString = lcMainString + lcOrderBy;
                    // The complete filter including ORDER BY is kept in lcReportFilter as well as
                    // sent.
                    lcReportFilter = lcMainString;  //Mainstring is selection criteria and order

                    // Report Calling Formalities
                    IsLoading = true;
                    mDos = ServiceFactory.CreateMyReportsClient();
                    // Copy count comes from the dialog only for printer and file output; previews
                    // always use one copy.
                    if (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1)
                        lnNoOfCopy = Convert.ToInt32(_PrintOptionsSC.NoofCopies);
                    else
                        lnNoOfCopy = 1;

                    //  Report Calling
                    mDos.GetDosClientScripBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosClientScripBrokerageCompletedEventArgs>(mDos_GetDosClientScripBrokerageCompleted);
                    mDos.GetDosClientScripBrokerageAsync(lcMainString, _PrintOptionsSC.cFileName, lnNoOfCopy, _PrintOptionsSC.OutputIndex, _PrintOptionsSC.AlphaSelFrom, _PrintOptionsSC.AlphaSelTo, _PrintOptionsSC.PrintOption);
                }
            }
        }

        #region dataGrid io events

        // Add, Edit, Delete, Save, Browse, Excel, Print and Discard
        private void btnAdd_Click(object sender, BasicButtonArgs e)
        {
            // Removing before adding leaves exactly one subscription even after repeated Add
            // clicks; removing a handler that is not attached does nothing.
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            // The add and delete row items appear in the grid's cell menu only while adding or
            // editing; cancel and the save handler remove them.
            grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            // The pager is disabled so paging cannot replace the form while a new record is being
            // entered.
            myPager.IsEnabled = false;
            ClearControls();
            EnableDisableControls(false);
            // Hides the search lookup and shows the plain code box, reversing what btnFind_Click
            // does.
            lkpBrokCode.Visibility = Visibility.Hidden;
            ctxtClientCode.Visibility = Visibility.Visible;
            ctxtScripCode.Visibility = Visibility.Visible;
            ctxtScripCode.Text = string.Empty;
            ctxtClientCode.Text = string.Empty;
            ctxtScripCode.Text = string.Empty;
            ctxtClientName.Text = "";
            ctxtScripName.Text = "";
            // Name boxes stay disabled because they are filled only by the code lookups.
            ctxtClientName.IsEnabled = false;
            ctxtScripName.IsEnabled = false;
            ctxtClientCode.Focus();
        }
        // Grid row menu and brokerage combo for editing
        private void btnEdit_Click(object sender, BasicButtonArgs e)
        {
            // Editing needs a loaded record. Without one, the transaction is committed rather than
            // cancelled and focus returns to the code box.
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found for Editing.", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtClientCode.Focus();
                return;
            }

            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
            grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
            grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);

            //Re-assigning the rs column
            loBrs = new ComboBoxEditSettings();
            lcList = new List<GetClientScripBrokRs>();
            lcList.Add(new GetClientScripBrokRs { STR1 = "%" });
            lcList.Add(new GetClientScripBrokRs { STR1 = "Rs." });

            loBrs.ImmediatePopup = true;
            loBrs.AutoComplete = true;
            loBrs.ItemsSource = lcList;
            loBrs.DisplayMember = "STR1";
            loBrs.ValueMember = "STR1";
            GrConCSBrok.Columns[3].EditSettings = loBrs;
            GrConCSBrok.Columns[5].EditSettings = loBrs;
            GrConCSBrok.Columns[7].EditSettings = loBrs;
            GrConCSBrok.Columns[9].EditSettings = loBrs;

            // EnableDisableControls(false) opens every field, and the lines below lock the client
            // and scrip boxes again, so an edit keeps the same pair and only the description and
            // slabs can change.
            EnableDisableControls(false);
            myPager.IsEnabled = false;
            lkpBrokCode.Visibility = Visibility.Hidden;
            ctxtClientCode.Visibility = Visibility.Visible;
            ctxtClientCode.IsReadOnly = true;
            ctxtClientName.IsReadOnly = true;
            ctxtScripCode.IsReadOnly = true;
            ctxtScripName.IsReadOnly = true;
            ctxtClientName.IsEnabled = false;
            ctxtScripName.IsEnabled = false;
            ctxtDescription.Focus();
        }
        /// <summary>
        /// Deletion goes through the same update service with state "Deleted", sending the current
        /// header. ValidateControls is not called on this path, so the slab string is whatever the
        /// last validation left.
        /// </summary>
        private void btnDelete_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found for Deletion", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtClientCode.Focus();
                return;
            }

            if (ctxtClientCode.Text.Trim() != string.Empty && ctxtScripCode.Text.Trim() != string.Empty)
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateMasterClient();
                mClient.GetClientScripBrokerageUpdateCompleted += new EventHandler<GetClientScripBrokerageUpdateCompletedEventArgs>(mClient_GetClientScripBrokerageUpdateCompleted);
                mClient.GetClientScripBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
            }
            else
            {
                // Without both codes no request is sent and the transaction is cancelled.
                crud.CancelTransaction();
            }
        }
        /// <summary>
        /// In add or edit mode, leaving the ENDRS cell warns when the end is zero or less. A row
        /// just created by CreateRow is exempt once, because llNewRow is cleared after any exit
        /// from ENDRS.
        /// </summary>
        private void grVwCSBrok_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if (CurrCRUDState == "Inserted" | CurrCRUDState == "Updated")
            {
                if (e.OldColumn != null && e.OldColumn.FieldName == "ENDRS")
                {
                    if (!llNewRow)
                    {
                        if (Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "ENDRS")) <= 0)
                        {
                            ErrorWindow.Result lResult = MessageHelper.Show("End Rate Cannot be Left Empty", "End Rate Problem", MsgBoxBtnType.Ok);
                            // Focus is returned to the grid after the message, through the
                            // dispatcher, so the user stays on the slab being fixed.
                            this.Dispatcher.BeginInvoke(() =>
                            {
                                GrConCSBrok.Focus();
                            });
                        }
                    }
                    llNewRow = false;
                }
            }
        }
        /// <summary>
        /// In add or edit mode, a change to the column named "Opposrs" (the last unit column) runs
        /// the same slab checks as CreateRow. If they pass and the end is not the final limit, a
        /// follow-up slab is appended starting just past this row's end.
        /// </summary>
        private void grVwBS_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            String lcFieldName = ((CellValueEventArgs)e).Column.FieldName;

            if (lcFieldName == "Opposrs")
            {
                if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
                {
                    double lnStarts = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS"));
                    double lnEnds = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "ENDRS"));
                    double lnBrokRate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRATE"));
                    string lcBrokRs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRS"));
                    Double lnDbrokrate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRATE"));
                    string lcDbrokrs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRATE"));

                    /* lnEnds - should be enter
                    lnStarts - should be enter
                    lnBrokRate - should be >0
                    Can add new record*/

                    if (lnEnds == 0)
                    {
                        /* End Rate should not be Zero */
                        MessageHelper.Show("End Slab Rate Cannot be Zero");
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                    }
                    else if (lnEnds < lnStarts)
                    {
                        /* End Rate should not be < Start Rate */
                        MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                    }
                    else if (lnEnds > MAXLIMITRS)
                    {
                        /* End Rate should not be > MAXRATE */
                        MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99");
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                    }
                    else if (lnBrokRate <= 0)
                    {
                        /* Broking Rate should not be <= 0 */
                        MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Brokrate"];
                    }
                    else if (lnEnds != MAXLIMITRS)
                    {
                        //Add new Row & Move to Next row
                        loBrowse22.Add(new GetClientScripDetails { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", VSQUARE = 0, VSQAURERS = "Rs.", OPENPOS = 0, OPPOSRS = "Rs." });
                        GrConCSBrok.ItemsSource = loBrowse22;
                        //Added for Commit 
                        GrConCSBrok.View.CommitEditing();
                        grVwCSBrok.MoveLastRow();
                        //Updating the New column
                        GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS", lnEnds + 0.0001);
                        GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["ENDRS"];
                    }
                }
            }
        }

        /// <summary>
        /// Tab handling in the slab grid, with two paths. Tab from the last cell of the last row
        /// appends a new slab unless that row already ends at the limit. Tab on any earlier row
        /// commits the edit and either trims every row below a row that now ends at the limit, or
        /// carries the new end into the next row's start.
        /// </summary>
        private void GrConCSBrok_PreviewKeyDown(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            TableView view = sender as TableView;
            GridControl grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
            {
                double lnStarts = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS"));
                double lnEnds = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "ENDRS"));

                // End Rate 9999999.99 - should not enter new row || Checking for last row
                if (lnEnds != MAXLIMITRS)
                {
                    // CreateRow repeats the slab checks, so a failing row shows its message and no
                    // row is added; focus then moves to the first column of the last row.
                    this.CreateRow();
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
            else
            {
                if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null && (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated"))
                {
                    // Commits first so the focused row's ENDRS value read below is the one just
                    // typed.
                    GrConCSBrok.View.CommitEditing();
                    double lnStarts = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS"));
                    double lnEnds = 0;
                    if (e.KeyEventArgs.Key == Key.Return || e.KeyEventArgs.Key == Key.Tab)
                    {
                        lnEnds = Double.Parse(GrConCSBrok.GetFocusedRowCellValue("ENDRS").ToString());
                        // A row ending exactly at the limit must be the last slab, so every row
                        // after it is removed.
                        if (lnEnds == MAXLIMITRS) // check for last row
                        {
                            GrConCSBrok.View.CommitEditing();
                            grVwCSBrok.MoveNextRow(); // Focus needs to be removed
                            ObservableCollection<GetClientScripDetails> validList = new ObservableCollection<GetClientScripDetails>();
                            int li = GrConCSBrok.VisibleRowCount;
                            // Collects the row after the focused one and every row below it, then
                            // removes them from the bound collection; RefreshData redraws the
                            // grid.
                            for (int lnOwnCode = grVwCSBrok.FocusedRowHandle; lnOwnCode <= li; lnOwnCode++) // remove all rows below End rate
                            {
                                validList.Add(GrConCSBrok.GetRow(lnOwnCode) as GetClientScripDetails);
                            }
                            foreach (var lc in validList)
                            {
                                loBrowse22.Remove(lc);
                            }
                            GrConCSBrok.RefreshData();
                        }
                        else
                        {
                            // Moves to the next row, sets its start to this end plus 0.0001, then
                            // returns and advances one cell. Example: changing a row's end from
                            // 5000 to 8000 makes the next row start at 8000.0001.
                            GrConCSBrok.View.CommitEditing();
                            grVwCSBrok.MoveNextRow();
                            GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS", lnEnds + 0.0001);
                            grVwCSBrok.MovePrevRow();
                            grVwCSBrok.MoveNextCell();
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Commits when the ENDRS editor closes, so key and menu handlers reading the cell get the
        /// new value.
        /// </summary>
        private void grVwCS_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (e.Column.FieldName == "ENDRS")
            {
                //Added for Commit 
                GrConCSBrok.View.CommitEditing();
            }
            return;
        }
        /// <summary>
        /// STARTS is always derived from the previous row's end, so its editor is cancelled for
        /// data rows; negative handles, which are not data rows, pass through.
        /// </summary>
        private void grVwCS_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Column.FieldName == "STARTS")
            {
                e.Cancel = true;
            }
        }
        /// <summary>
        /// Deletes the focused slab in add or edit mode. Row 0 is protected so the table always
        /// keeps its first slab starting at 0.0001.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                // Starting records can't be deleted
                if (grVwCSBrok.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("First Slab Details Cannot be Deleted");
                }
                else
                {
                    grVwCSBrok.DeleteRow(grVwCSBrok.FocusedRowHandle);
                }
            }
        }
        /// <summary>
        /// Menu version of CreateRow: the same checks on the focused row, but the new slab is
        /// always appended at the end of the list while its start is computed from the focused
        /// row's end.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted" || CurrCRUDState.ToString() == "Updated")
            {
                double lnStarts = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS"));
                double lnEnds = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "ENDRS"));
                double lnBrokRate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRATE"));
                string lcBrokRs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "BROKRS"));
                double lnDbrokrate = Convert.ToDouble(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRATE"));
                string lcDbrokrs = Convert.ToString(GrConCSBrok.GetCellValue(grVwCSBrok.FocusedRowHandle, "DBROKRS"));

                /* lnEnds - should be enter
                lnStarts - should be enter
                lnBrokRate - should be >0
                Can add new record*/

                if (lnEnds == 0)
                {
                    /* End Rate should not be Zero */
                    MessageHelper.Show("End Slab Rate Cannot be Zero");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnEnds < lnStarts)
                {
                    /* End Rate should not be < Starts Rate */
                    MessageHelper.Show("End Slab Rate Cannot be Less than Start Slab Rate");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnEnds > MAXLIMITRS)
                {
                    /* End Rate should not be > MAXRATE */
                    MessageHelper.Show("End Slab Rate Cannot be Greater than 9999999.99");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else if (lnBrokRate <= 0)
                {
                    /* Broking Rate should not be <= 0 */
                    MessageHelper.Show("Brokerage Slab Rate Should be Greater than Zero");
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["Endrs"];
                }
                else
                {
                    //Add new Row & Move to Next row
                    loBrowse22.Add(new GetClientScripDetails { STARTS = 0.0001, ENDRS = 0, BROKRATE = 0, BROKRS = "Rs.", DBROKRATE = 0, DBROKRS = "Rs.", VSQUARE = 0, VSQAURERS = "Rs.", OPENPOS = 0, OPPOSRS = "Rs." });

                    GrConCSBrok.ItemsSource = loBrowse22;

                    //Added for Commit 
                    GrConCSBrok.View.CommitEditing();
                    grVwCSBrok.MoveLastRow();
                    //Updating the New column
                    GrConCSBrok.SetCellValue(grVwCSBrok.FocusedRowHandle, "STARTS", lnEnds + 0.0001);
                    GrConCSBrok.CurrentColumn = GrConCSBrok.Columns["ENDRS"];
                }
            }
        }

        /// <summary>
        /// Brokerage info Search Button click event
        /// </summary>
        private void ctxtClientCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            // Only in insert mode: opens the shared lookup for client codes (AddEditBtn 1). The
            // RadioButtonChecked subscription is removed again when the window closes.
            if (CurrCRUDState.ToString() == "Inserted")
            {
                OptionCalledFor = "";
                AddEditBtn = 1;

                mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);

                // Inside this branch the state is always "Inserted", so both boxes are cleared
                // before a pick.
                ctxtClientCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtClientCode.Text;
                ctxtClientName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtClientName.Text;

                mClientSearch.Columns.Clear();
                ClientGridColumnGenerator();
                // The window opens as a dialog with no rows; they are loaded when one of its
                // letter or filter buttons fires mClientSearch_RadioButtonChecked.
                mClientSearch.ShowDialog();
                mClientSearch.GridControl.FilterString = string.Empty;
                mClientSearch.Title = "Account Search";
            }
        }
        /// <summary>
        /// Scrip counterpart of the client lookup, using AddEditBtn 2 and the scrip column layout.
        /// </summary>
        private void ctxtScripCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (CurrCRUDState.ToString() == "Inserted")
            {
                OptionCalledFor = "";
                AddEditBtn = 2;
                mClientSearch.RadioButtonChecked += new EventHandler(mClientSearch_RadioButtonChecked);
                ctxtScripCode.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtScripCode.Text;
                ctxtScripName.Text = CurrCRUDState.ToString() == "Inserted" ? string.Empty : ctxtScripName.Text;

                ScripGridColumnGenerator();
                mClientSearch.ShowDialog();
                mClientSearch.Title = "Account Search";
            }
        }

        /// <summary>
        /// Handles the letter buttons in the lookup window. The button text selects the filter:
        /// "All", "0-9", a single letter, "Refresh" or "Confirm"; a button without content counts
        /// as "All". Results arrive in a completed handler that fills the grid only when the user
        /// state is "Button".
        /// </summary>
        private void mClientSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mAddon = ServiceFactory.CreateAddonServiceClient();
            Int32 IbtnNo = 58;
            int lnCond = 0;
            if (AddEditBtn == 1)
            {
                ClientGridColumnGenerator();
            }
            else
            {
                ScripGridColumnGenerator();
            }
            String lc_SqlStr = "";
            String lc_BtnTxt = "";
            if (((RadioButton)sender).Content != null)
            {
                lc_BtnTxt = ((RadioButton)sender).Content.ToString();
            }
            else
            {
                lc_BtnTxt = "All";
            }

            if (AddEditBtn == 1)
            {
                if (lc_BtnTxt != "Refresh" && lc_BtnTxt != "Confirm")
                {
                    // Client filters always keep codes whose first two characters are 'In'. "0-9"
                    // keeps names whose first character code lies outside 65–90, the uppercase A–Z
                    // range, and a letter such as "B" adds fibsacct like 'B%'.
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' ";
                    else if (lc_BtnTxt == "0-9")
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' And (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90)";
                    else
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' And Ldfibs.fibsacct like '" + lc_BtnTxt + "%' ";

                    //on Button click call mClientSearch DataContext
                    mAddon.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(IbtnNo, lnCond, "Ldfibs", "Fibsacct1", lc_SqlStr, "", "Oracle", "Button");

                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
                // Refresh sends an empty filter, which drops the 'In' prefix restriction as well.
                if (lc_BtnTxt == "Refresh")
                {
                    lc_SqlStr = "";

                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";

                    //on Refresh call mClientSearch DataContext
                    mAddon.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(IbtnNo, lnCond, "Ldfibs", "Fibsacct1", lc_SqlStr, "", "Oracle", "Button");

                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            else
            {
                // Scrip filters use the same letter rules on Company.fibsacct with no prefix
                // restriction, and go through the master client created by the last request rather
                // than a new one.
                if (lc_BtnTxt != "Refresh" && lc_BtnTxt != "Confirm")
                {
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";
                    else if (lc_BtnTxt == "0-9")
                        lc_SqlStr = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                    else
                        lc_SqlStr = "And Company.fibsacct like '" + lc_BtnTxt + "%' ";

                    //on Button click call mClientSearch DataContext
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lc_SqlStr, "", "Button");

                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
                if (lc_BtnTxt == "Refresh")
                {
                    lc_SqlStr = "";
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";

                    //on Refresh call mClientSearch DataContext
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lc_SqlStr, "", "Button");

                    mClientSearch.GridControl.ShowLoadingPanel = true;
                }
            }
        }

        /// <summary>
        /// SearchDone event for hide window and call grid column generator & selected grid row value to control
        /// </summary>
        private void mClientSearch_SearchDone(bool completedWork)
        {
            // Copies the picked row's OOWNCODE and FIBSACCT into the client or scrip boxes
            // according to AddEditBtn.
            if (completedWork)
            {
                if (AddEditBtn == 1)
                {
                    getClientlisttable getclientlisttable = (this.mClientSearch.TableView as TableView).DataControl.SelectedItem as getClientlisttable;
                    if (getclientlisttable != null)
                    {
                        ctxtClientCode.Text = getclientlisttable.OOWNCODE;
                        ctxtClientName.Text = getclientlisttable.FIBSACCT;
                    }
                }
                else
                {
                    GetClientScripCompany getclientscripcompany = (this.mClientSearch.TableView as TableView).DataControl.SelectedItem as GetClientScripCompany;
                    if (getclientscripcompany != null)
                    {
                        ctxtScripCode.Text = getclientscripcompany.OOWNCODE;
                        ctxtScripName.Text = getclientscripcompany.FIBSACCT;
                    }
                }
                // The window is hidden, not closed, so the same instance can be shown again; its
                // DataContext is cleared.
                mClientSearch.Hide();
                mClientSearch.DataContext = null;
                completedWork = false;
            }
        }
        /// <summary>
        /// On close the SearchDone handler is removed and added back so exactly one stays attached.
        /// RadioButtonChecked is removed so the next lookup click does not attach a second copy.
        /// </summary>
        private void mClientSearch_Closed(object sender, EventArgs e)
        {
            mClientSearch.SearchDone -= mClientSearch_SearchDone;
            mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mClientSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mClientSearch.ItemsSource = string.Empty;
        }

        #region mClient service event

        private void mDos_GetDosClientScripBrokerageCompleted(object sender, ReportDataProxy.GetDosClientScripBrokerageCompletedEventArgs e)
        {
            // Clears the busy state before the result is examined, so an error reply also ends the
            // loading indicator.
            IsLoading = false;
            mDos.GetDosClientScripBrokerageCompleted += new EventHandler<ReportDataProxy.GetDosClientScripBrokerageCompletedEventArgs>(mDos_GetDosClientScripBrokerageCompleted);

            Int32 lnMode;

            // Window preview unpacks the returned XML and builds the report locally with company
            // details, the chosen selection ranges and UDS lists as parameters.
            if (e.UserState.Equals("Window Preview") && DeCompressor.ErrorHandle(e.Error))
            {
                DeCompressor.UnZipFile(e.Result, ".xml");
                ClientScripBrokerageReport report = new ClientScripBrokerageReport();
                report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                report.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;

                report.Parameters["FromClientCode"].Value = _PrintOptionsSC.AlphaSelFrom;
                report.Parameters["ToClientCode"].Value = _PrintOptionsSC.AlphaSelTo;
                report.Parameters["FromClientName"].Value = _PrintOptionsSC.AlphaSelFrom;
                report.Parameters["ToClientName"].Value = _PrintOptionsSC.AlphaSelTo;
                report.Parameters["ClientUDS_String"].Value = usrRptClientScripBrokerage.ctxtUdsSel.Text;

                report.Parameters["FromScripCode"].Value = _PrintOptionsSC.CompNameFrom;
                report.Parameters["ToScripCode"].Value = _PrintOptionsSC.CompNameTo;
                report.Parameters["FromScripName"].Value = _PrintOptionsSC.CompNameFrom;
                report.Parameters["ToScripName"].Value = _PrintOptionsSC.CompNameTo;
                report.Parameters["ScripUDS_String"].Value = usrRptClientScripBrokerage.ctxtCompUdsSel.Text;

                report.Parameters["FilterString"].Value = "";
                // Order parameter follows the code-wise option button: "CodeWise" when it is
                // checked, otherwise "Alphabetical".
                report.Parameters["pcOrderBy"].Value = (usrRptClientScripBrokerage.rdCodewise.IsChecked == true ? "CodeWise" : "Alphabetical");
                // The report reads the unpacked XML by the zip name without its extension.
                // Example: "CLIBROK.zip" becomes "CLIBROK".
                report.Parameters["IMXMLFile"].Value = e.Result.ZipName.Replace(".zip", "");

                ReportModel model = new ReportModel(report, this, null, true);
            }
            else
            {
                if (e.UserState.Equals("Dos Preview") || e.UserState.Equals("File") || e.UserState.Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        // Other outputs go to PrintFactory with a mode number: File 2, Printer 1,
                        // Dos Preview 4.
                        lnMode = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnMode);
                    }
                }
            }
        }

        /// <summary>
        /// To Save Data afer Add or Edit or Delete
        /// </summary>
        private void mClient_GetClientScripBrokerageUpdateCompleted(object sender, GetClientScripBrokerageUpdateCompletedEventArgs e)
        {
            // The handler removes its own subscription, since each save or delete subscribes on a
            // newly created client.
            IsLoading = false;
            mClient.GetClientScripBrokerageUpdateCompleted -= new EventHandler<GetClientScripBrokerageUpdateCompletedEventArgs>(mClient_GetClientScripBrokerageUpdateCompleted);
            // On a service error the message is shown, the first record is reloaded, the form is
            // locked and the transaction committed, leaving the screen in view mode.
            if (e.Error != null)
            {
                MessageHelper.Show(e.Error);
                grVwCSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                grVwCSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                FillRecords("Normal", false, "", "");
                EnableDisableControls(true);
                crud.CommitTransaction();
                myPager.IsEnabled = true;
            }
            else
            {
                // The message uses the state word, giving for example "Record Updated
                // Successfully"; the follow-up runs only when the user answers OK.
                ErrorWindow.Result lResult = MessageHelper.Show("Record " + CurrCRUDState.ToString() + " Successfully");
                if (lResult == ErrorWindow.Result.Ok)
                {
                    grVwCSBrok.RowCellMenuCustomizations.Remove(addRowItem);
                    grVwCSBrok.RowCellMenuCustomizations.Remove(deleteRowItem);
                    if (CurrCRUDState.ToString() == "Deleted")
                    {
                        // After a delete the first record is reloaded, and role-based button
                        // states are applied again.
                        FillRecords("Normal", false, "", "");
                        myPager.IsEnabled = true;
                        Helper.RoleButton(crud, RolesDet);
                    }
                    else if (CurrCRUDState.ToString() == "Inserted")
                    {
                        // After an insert the screen stays in insert mode with a fresh form and
                        // the row menu restored, ready for the next entry; focus moves to the
                        // client code once the dispatcher is idle.
                        addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
                        addRowItem.ItemClick += new ItemClickEventHandler(addRowItem_ItemClick);
                        deleteRowItem.ItemClick += new ItemClickEventHandler(deleteRowItem_ItemClick);
                        grVwCSBrok.RowCellMenuCustomizations.Add(addRowItem);
                        grVwCSBrok.RowCellMenuCustomizations.Add(deleteRowItem);
                        ClearControls();
                        myPager.IsEnabled = false;
                        EnableDisableControls(false);
                        crud.CancelTransaction();
                        this.Dispatcher.BeginInvoke(() => { ctxtClientCode.Focus(); });
                    }
                    else
                    {
                        // After an update the form is locked and the pager re-enabled.
                        EnableDisableControls(true);
                        crud.CommitTransaction();
                        myPager.IsEnabled = true;
                    }
                }
            }
        }

        // Fetch Browse Record
        private void mClient_GetClientScripBrokerageBrowseCompleted(object sender, GetClientScripBrokerageBrowseCompletedEventArgs e)
        {
            // The handler unsubscribes itself before using the result, because BrowseRecords
            // subscribes a new client each time.
            mClient.GetClientScripBrokerageBrowseCompleted -= new EventHandler<GetClientScripBrokerageBrowseCompletedEventArgs>(mClient_GetClientScripBrokerageBrowseCompleted);
            List<ListContainer> mResults = null;

            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out mResults))
            {
                List<GetClientScripBrowse> loBrowseData = DeCompressor.Execute<List<GetClientScripBrowse>>(mResults[0].ListItem);
                IsLoading = false;
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = loBrowseData;

                // Browse opens the result grid as a tab, adding it only if no tab with the same
                // title exists yet.
                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridView.ReportCode = "365";
                    if (!ContainsTab(string.Format("{0}-Browse Window", this.TitleHint)))
                        this.AddTabItem(mSearchBox.GridControl, string.Format("{0}-Browse Window", this.TitleHint));
                }
                else if (e.UserState.Equals("Excel"))
                {
                    // Excel clears any grid filter so every row is exported. The two pipe lists
                    // pair up by position: CLIENTNAME is coloured Cyan and SCRIPNAME Yellow.
                    mSearchBox.GridControl.FilterString = string.Empty;
                    String lcCaption = "Client Scrip Brokerage Accounts Master Details For F.Y." + CurrentCompany.FinancialYear;
                    String lcExcelstring = "CLIENTNAME" + "|" + "SCRIPNAME" + "|";
                    String lcBgColor = "Cyan" + "|" + "Yellow" + "|" ;
                    String lcGridexportPath = ExportToExcel.ExportDataGrid(mSearchBox.GridControl, "ClientScripBrokerage", "ClientScripBrokerage", lcCaption, CurrentCompany.Telnofen, lcExcelstring, lcBgColor, AppResources.XLVersion);

                    if (!String.IsNullOrWhiteSpace(lcGridexportPath))
                        MessageHelper.Show(lcGridexportPath, "Excel");
                }
            }
        }

        /// <summary>
        /// on Button and Refresh call mAddon/mclient_getClientlisttableCompleted completed
        /// </summary>
        private void mClient_getClientlisttableCompleted(object sender, AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            // Serves both the client lookup (AddEditBtn 1) and the report client picker (21),
            // which use the same list query. Rows are applied only for the "Button" user state and
            // are de-duplicated and sorted by name.
            try
            {
                IsLoading = false;
                List<ListContainer> mResults = null;

                if (AddEditBtn == 1 || AddEditBtn == 21)
                {
                    if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out mResults))
                    {
                        List<getClientlisttable> loTempData = DeCompressor.Execute<List<getClientlisttable>>(mResults[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            if (loTempData.Count > 0)
                            {
                                if (AddEditBtn == 1)
                                    mClientSearch.ItemsSource = loTempData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                                else if (AddEditBtn == 21)
                                    mPSearchBox.ItemsSource = loTempData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            }
                            else
                            {
                                if (AddEditBtn == 1)
                                    mClientSearch.ItemsSource = null;
                                else if (AddEditBtn == 21)
                                    mPSearchBox.ItemsSource = null;
                                MessageHelper.Show("No data found", "Data");
                            }

                            if (AddEditBtn == 1)
                            {
                                mClientSearch.GridControl.ShowLoadingPanel = false;
                            }
                            else if (AddEditBtn == 21)
                            {
                                // For the report picker the radio handler is unsubscribed once the
                                // rows arrive.
                                mPSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                                mPSearchBox.GridControl.ShowLoadingPanel = false;
                            }
                        }
                    }
                }
                else
                {
                    // Any other AddEditBtn value treats the reply as a company list and fills the
                    // lookup window with the scrip layout.
                    if (DeCompressor.ErrorHandle(e.Error) &&
                        DeCompressor.Execute(e.Result, out mResults))
                    {
                        List<GetClientScripCompany> loTempData = DeCompressor.Execute<List<GetClientScripCompany>>(mResults[0].ListItem);
                        if (Convert.ToString(e.UserState) == "Button")
                        {
                            mClientSearch.Columns.Clear();
                            ScripGridColumnGenerator();
                            if (loTempData != null && loTempData.Count > 0)
                                mClientSearch.ItemsSource = loTempData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            else
                                MessageHelper.Show("No data found", "Data");
                            mClientSearch.GridControl.ShowLoadingPanel = false;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// on Button and Refresh call mAddon/mclient_getClientScripCompanyCompleted completed
        /// </summary>
        private void mClient_getClientScripCompanyCompleted(object sender, getClientScripCompanyCompletedEventArgs e)
        {
            // Fills the scrip lists for both windows: a non-empty OptionCalledFor means the report
            // picker asked for it, while an empty one (set by the lookup buttons) means the scrip
            // lookup. Results are de-duplicated and sorted by name.
            try
            {
                IsLoading = false;
                List<ListContainer> mResults = null;
                if (DeCompressor.ErrorHandle(e.Error) &&
                    DeCompressor.Execute(e.Result, out mResults))
                {
                    List<GetClientScripCompany> loTempData = DeCompressor.Execute<List<GetClientScripCompany>>(mResults[0].ListItem);
                    if (Convert.ToString(e.UserState) == "Button")
                    {
                        mClientSearch.Columns.Clear();
                        ScripGridColumnGenerator();
                        if (loTempData.Count > 0)
                        {
                            if (OptionCalledFor.Trim() != string.Empty)
                            {
                                mPSearchBox.ItemsSource = loTempData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            }
                            else
                            {
                                mClientSearch.ItemsSource = loTempData.Distinct().OrderBy(x => x.FIBSACCT).ToList();
                            }
                        }
                        else
                            MessageHelper.Show("No data found", "Data");
                        mPSearchBox.GridControl.ShowLoadingPanel = false;
                        mClientSearch.GridControl.ShowLoadingPanel = false;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        //To avoid unnecessary uds company and clients date which is loaded
        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            // Resets the report picker's handlers and items when it closes, so each new picker
            // starts empty.
            mPSearchBox.SearchDone -= mClientSearch_SearchDone;
            mPSearchBox.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
            mPSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
            mPSearchBox.ItemsSource = string.Empty;
        }
        /// <summary>
        /// Loads the record for the current page, search, browse or excel
        /// </summary>
        private void mClient_GetClientScripBrokerageViewCompleted(object sender, GetClientScripBrokerageViewCompletedEventArgs e)
        {
            ((MasterServiceClient)sender).GetClientScripBrokerageViewCompleted -= new EventHandler<GetClientScripBrokerageViewCompletedEventArgs>(mClient_GetClientScripBrokerageViewCompleted);
            // Unsubscribes through the sender, because every load subscribes a freshly created
            // client.
            List<ListContainer> mResults = null;
            
            if (DeCompressor.ErrorHandle(e.Error) &&
                DeCompressor.Execute(e.Result, out mResults))
            {
                // Role-based button states are refreshed on every successful load.
                RolesDet = e.RoleButton;
                Helper.RoleButton(crud, RolesDet);
                // Result lists are positional: 0 header rows, 1 slab details, 2 maximum brokerage
                // allowed.
                loClientScriMaxBrokAllowed = DeCompressor.Execute<List<GetClientScripMaxBrokAllowed>>(mResults[2].ListItem);
                loClientScripBrokerage = DeCompressor.Execute<List<GetClientScripBrokerage>>(mResults[0].ListItem);

                // A search reply does not touch the record count. Only "Normal" resets the pager,
                // using the total from vCount, and the count is kept only when at least one header
                // came back.
                if (!e.UserState.Equals("Search"))
                {
                    if (loClientScripBrokerage.Count > 0)
                        ln_MaxRecNo = e.vCount;

                    if (e.UserState.Equals("Normal"))
                        myPager.InitializePager(ln_MaxRecNo);
                }

                if (loClientScriMaxBrokAllowed != null && loClientScriMaxBrokAllowed.Count > 0)
                    lnMaxBrokAllowed = Convert.ToDouble(loClientScriMaxBrokAllowed[0].MAXBROKALLOWED);

                if (e.UserState.Equals("Browse"))
                {
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = loClientScripBrokerage;
                }
                else if (e.UserState.Equals("Excel"))
                {
                    //From Main Grid
                    mSearchBox.GridControl.ItemsSource = loClientScripBrokerage;
                }
                else
                {
                    // A search fills the lookup popup with every header row, keyed by NROWNUMBER,
                    // binds the slabs returned with it and focuses the lookup.
                    if (e.UserState.Equals("Search"))
                    {
                        loSearchData = DeCompressor.Execute<List<GetClientScripBrokerage>>(mResults[0].ListItem);
                        if (loSearchData.Count > 0)
                        {
                            lkpBrokCode.ItemsSource = loSearchData;
                            lkpBrokCode.ValueMember = "NROWNUMBER";
                        }
                        lkpBrokCode.PopupWidth = 680;
                        lkpBrokCode.PopupHeight = 440;

                        List<GetClientScripDetails> loBrowseData = DeCompressor.Execute<List<GetClientScripDetails>>(mResults[1].ListItem);
                        ObservableCollection<GetClientScripDetails> ObsuColl = new ObservableCollection<GetClientScripDetails>(loBrowseData);
                        loBrowse22 = ObsuColl;
                        GrConCSBrok.ItemsSource = loBrowse22;
                        lkpBrokCode.Focus();
                    }
                    else
                    {
                        // Normal and pager loads bind the first header row to the form and its
                        // slabs to the grid; an empty reply shows "No Detail Found."
                        if (loClientScripBrokerage.Count() > 0)
                        {
                            IsLoading = false;
                            LayoutRoot.DataContext = loClientScripBrokerage[0];

                            MyControlManager.SetIsRequired(ctxtClientName, true);
                            MyControlManager.SetIsRequired(ctxtScripName, true);
                            loBrowseData = DeCompressor.Execute<List<GetClientScripDetails>>(mResults[1].ListItem);
                            ObservableCollection<GetClientScripDetails> ObsuColl = new ObservableCollection<GetClientScripDetails>(loBrowseData);
                            loBrowse22 = ObsuColl;
                            GrConCSBrok.ItemsSource = loBrowse22;
                        }
                        else
                        {
                            MessageHelper.Show("No Detail Found.", "No Data", MsgBoxBtnType.Ok);
                        }
                    }
                }

            }
            // The busy state is cleared whether or not the reply succeeded.
            IsLoading = false;
            //It must come down so that the other cond can be executed as well.
            if (e.UserState.Equals("Browse"))
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
            }
        }
        #endregion mClient events

        // For Help button Click
        public string GetTitle()
        {
            // Title string used for the help button.
            return "Client Scrip Brokerage";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // The client code box receives focus by default.
                return ctxtClientCode;
            }
        }

        /// <summary>
        /// Aborts the three service clients, detaches every handler attached in this class or its
        /// markup, and nulls all fields so the control holds no references. The control cannot be
        /// used after this runs.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetClientScripBrokerageUpdateCompleted -= new EventHandler<GetClientScripBrokerageUpdateCompletedEventArgs>(mClient_GetClientScripBrokerageUpdateCompleted);
                mClient.getClientScripCompanyCompleted -= new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                mClient.GetClientScripBrokerageViewCompleted -= new EventHandler<GetClientScripBrokerageViewCompletedEventArgs>(mClient_GetClientScripBrokerageViewCompleted);
                mClient.GetClientScripBrokerageBrowseCompleted -= new EventHandler<GetClientScripBrokerageBrowseCompletedEventArgs>(mClient_GetClientScripBrokerageBrowseCompleted);
            }
            if (mDos != null)
            {
                mDos.Abort();
                mDos.GetDosClientScripBrokerageCompleted -= new EventHandler<ReportDataProxy.GetDosClientScripBrokerageCompletedEventArgs>(mDos_GetDosClientScripBrokerageCompleted);
                mDos = null;
            }
            if (mAddon != null)
            {
                mAddon.Abort();
                mAddon.getClientlisttableCompleted -= new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mAddon = null;
            }
            addRowItem.ItemClick -= new ItemClickEventHandler(addRowItem_ItemClick);
            deleteRowItem.ItemClick -= new ItemClickEventHandler(deleteRowItem_ItemClick);
            myPager.PagerIndexChanged -= myPager_PagerIndexChanged;
            grVwCSBrok.HiddenEditor -= grVwCS_HiddenEditor;
            grVwCSBrok.FocusedColumnChanged -= grVwCSBrok_FocusedColumnChanged;
            grVwCSBrok.ShowingEditor -= grVwCS_ShowingEditor;
            grVwCSBrok.CellValueChanged -= grVwBS_CellValueChanged;
            ctxtClientCode.LostFocus -= ctxtClientCode_LostFocus;
            lkpBrokCode.PopupClosed -= lkpClSCBrokCode_PopupClosed;
            ctxtScripCode.LostFocus -= ctxtScripCode_LostFocus;

            // Zeroing the limit and counters and nulling the strings below leaves nothing from the
            // disposed form reachable through this instance.
            MAXLIMITRS = 0;
            AddEditBtn = 0;
            ln_RecNo = 0;
            CurrentRecordNumber = 0;
            ln_MaxRecNo = 0;
            lnMaxBrokAllowed = 0;
            lcFirmumber = lcFinancialYear = lcBrokdetail = lcBrokCode = OptionCalledFor = lcReportFilter = null;
            llNewRow = false;
            loClientScripBrokerage = null;
            CurrCRUDState = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcSql = null;
            lcStartrs = null;
            lcEndrs = null;
            lcBrokrate = null;
            lcBrokrs = null;
            lcDrate = null;
            lcDrs = null;
            lcSettrate = null;
            lcSettrs = null;
            lcBrokMin = null;
            lcOpprates = null;
            lcOpprs = null;
            lcRowid = null;
            lo_MsgStr = null;
            lcMainString = null;
            lcOrderBy = null;
            lcUDS_String = null;
            lcClientCode = null;
            lcClientName = null;
            lcScripCode = null;
            lcScripName = null;
            lcDescription = null;
            loSearchData = null;
            loBrowse22 = null;
            RolesDet = null;
            lcList = null;
            loBrowseData = null;
            loClientScripName = null;
            ClientScripBrokerageParam = null;
            loClientScriMaxBrokAllowed = null;
            mListContainer = null;
            lstShortcutInfo = null;
            if (mClientSearch != null)
            {
                mClientSearch.Closed -= new EventHandler(mClientSearch_Closed);
                mClientSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                mClientSearch.RadioButtonChecked -= new EventHandler(mClientSearch_RadioButtonChecked);
                mClientSearch = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            }
            if (usrRptClientScripBrokerage != null)
            {
                usrRptClientScripBrokerage.UDSClickEvent -= new EventHandler(usrRptClientScripBrokerage_UDSClickEvent);
                usrRptClientScripBrokerage.OkClickEvent -= new EventHandler(usrRptClientScripBrokerage_OkClickEvent);
                usrRptClientScripBrokerage = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
            }
            if (mPSearchBox != null)
            {
                mPSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                mPSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
                mPSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mPSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mClientSearch_SearchDone);
                mPSearchBox = null;
            }
            _PrintOptionsSC = null;
            mSearchBox = null;
            addRowItem = null;
            deleteRowItem = null;
            generateCol = null;
            documentPreview = null;
            loBrs = null;
            _CurrCRUDControl = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        private void ShortCutBind()
        {
            // Builds the shortcut list shown by InfoClick. Each entry gives the action, its key
            // chord and a description; only Add, Edit and Delete carry a fourth value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CLISCRIPBROKADD" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CLISCRIPBROKEDT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CLISCRIPBROKDEL" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        #endregion

        #endregion

        #region clickevents

        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            // Dropping the reference on close lets the next print open a fresh window.
            dxWindow = null;
        }
        private void myPager_PagerIndexChanged(object sender, DevExpress.Xpf.Editors.DataPager.DataPagerPageIndexChangedEventArgs e)
        {
            // Each pager page is one record, so the new page index is passed straight on as the
            // record number to fetch.
            ln_RecNo = e.NewValue;
            FetchingRecord(ln_RecNo);
        }
        /// <summary>
        /// Reloads from the first record, in the same way as the initial load.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            //Go to the First Page
            FillRecords("Normal", false, "", "");
        }
        /// <summary>
        /// Search mode needs a loaded record. It swaps the code box for the lookup, loads all
        /// header rows into it, and handles the pick in lkpClSCBrokCode_PopupClosed.
        /// </summary>
        private void btnFind_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtClientCode.Focus();
                return;
            }

            EnableDisableControls(true);
            ctxtClientCode.Visibility = Visibility.Hidden;
            lkpBrokCode.Visibility = Visibility.Visible;

            FillRecords("Search", true, "", "");
        }
        /// <summary>
        /// Each browse uses a new search box with the double-click handler attached, so a row can
        /// be opened back into the form.
        /// </summary>
        private void btnBrws_Click(object sender, BasicButtonArgs e)
        {
            if (LayoutRoot.DataContext == null)
            {
                ErrorWindow.Result lResult = MessageHelper.Show("No Detail Found", "No Data", MsgBoxBtnType.Ok);
                crud.CommitTransaction();
                ctxtClientCode.Focus();
                return;
            }

            IsLoading = true;
            mSearchBox = new SearchBox();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            GenerateBrowseWindow("Browse");          // for browse and Excel only
            mSearchBox.Open(true);
            mSearchBox.GridControl.ShowLoadingPanel = true;
            BrowseRecords("Browse");
        }
        /// <summary>
        /// Sends the current header and the slab string built by ValidateControls, with the state
        /// word as the action; mClient_GetClientScripBrokerageUpdateCompleted handles the reply.
        /// </summary>
        private void btnSave_Click(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateMasterClient();
            mClient.GetClientScripBrokerageUpdateCompleted += new EventHandler<GetClientScripBrokerageUpdateCompletedEventArgs>(mClient_GetClientScripBrokerageUpdateCompleted);
            mClient.GetClientScripBrokerageUpdateAsync(Assign(), Convert.ToString(CurrCRUDState), null);
        }
        /// <summary>
        /// Builds and shows the print dialog as a modal window. Once loaded, its output list
        /// excludes the PDF export and email choices; the file name defaults to "CLIBROK" and the
        /// company section is shown.
        /// </summary>
        private void btnPrnt_Click(object sender, BasicButtonArgs e)
        {
            usrRptClientScripBrokerage = new BillPrintOption(" ");
            usrRptClientScripBrokerage.Loaded += (Src, ex) => { usrRptClientScripBrokerage.ccboOutput.ItemsSource = ((usrRptClientScripBrokerage.Resources["ComboFill"] as PrintComboSC).PrintOutputSC).Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList(); };
            usrRptClientScripBrokerage.UDSClickEvent += new EventHandler(usrRptClientScripBrokerage_UDSClickEvent);
            usrRptClientScripBrokerage.OkClickEvent += new EventHandler(usrRptClientScripBrokerage_OkClickEvent);
            dxWindow = new BaseDXWindow()
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.Flight,
                Title = "Client Scrip Brokerage Master Report",
                Content = usrRptClientScripBrokerage,
                _CurrActionControl = usrRptClientScripBrokerage.navPrintOk
            };
            usrRptClientScripBrokerage.lytitmBrokageA.Visibility = Visibility.Hidden;
            usrRptClientScripBrokerage.lytitmBrokageB.Visibility = Visibility.Hidden;
            usrRptClientScripBrokerage.ccboOutput.SelectedIndex = 2;
            usrRptClientScripBrokerage.ctxtFilename.Text = "CLIBROK";
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            usrRptClientScripBrokerage.lytGrpCompany.Visibility = Visibility.Visible;
            dxWindow.ShowDialog();
        }

        private void dxBillPrint_Opened(object sender, EventArgs e)
        {
            // Focus moves to the output combo after a delay, once the window has finished opening.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                usrRptClientScripBrokerage.ccboOutput.Focus();
            });
        }
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            GenerateExcelFile();
        }

        /// <summary>
        /// After a pick in the search lookup, copies the chosen header into the form, requests that
        /// pair's slabs in "Search" mode, restores the code box and sets the pager to the item's
        /// row number.
        /// </summary>
        private void lkpClSCBrokCode_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            try
            {
                if (lkpBrokCode.SelectedItem != null)
                {
                    GetClientScripBrokerage lobroker = lkpBrokCode.DataContext as GetClientScripBrokerage;

                    string lcClcode = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).CLIENTCODE;
                    string lcScript = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).SCRIPCODE;

                    ctxtClientCode.Text = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).CLIENTCODE;
                    ctxtClientName.Text = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).CLIENTNAME;
                    ctxtScripCode.Text = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).SCRIPCODE;
                    ctxtScripName.Text = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).SCRIPNAME;
                    ctxtDescription.Text = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).DESCRIPTION;
                    FillRecords("Search", true, lcClcode, lcScript);
                    lkpBrokCode.Visibility = Visibility.Hidden;
                    ctxtClientCode.Visibility = Visibility.Visible;
                    // ln_RecNo takes the lookup's zero-based index, while the pager text and
                    // current record use the item's NROWNUMBER.
                    int lnFocusedRow = lkpBrokCode.SelectedIndex;
                    ln_RecNo = lnFocusedRow;

                    //Accessing Total Count from the Selected Item
                    CurrentRecordNumber = (lkpBrokCode.SelectedItem as GetClientScripBrokerage).NROWNUMBER;
                    myPager.TxtTop.Text = Convert.ToString(CurrentRecordNumber);
                    myPager._CurrRec = CurrentRecordNumber.Value;

                    ComboBoxEdit lcbox = new ComboBoxEdit();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion clickevents

        #region uds search window

        private void usrRptClientScripBrokerage_UDSClickEvent(object sender, EventArgs e)
        {
            // The sender is a string naming the dialog field that asked for a picker, not a
            // control.
            OptionCalledFor = (String)sender;

            //ClientFrom,ClientTo --> usrRptClientScripBrokerage.rdRange.IsChecked || UDS --> usrRptClientScripBrokerage.rdUds.IsChecked
            //CompFrom,CompTo --> usrRptClientScripBrokerage.rdCompRange.IsChecked || CompUDS --> usrRptClientScripBrokerage.rdCompUds.IsChecked

            if (OptionCalledFor == "ClientFrom" | OptionCalledFor == "ClientTo" | OptionCalledFor == "UDS")
            {
                // Client variants use AddEditBtn 21 and scrip variants 22; each click builds a new
                // picker window with its three handlers, lays out its columns and shows it without
                // blocking.
                AddEditBtn = 21;
                mPSearchBox = new LDSearchWindow();
                mPSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                mPSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
                mPSearchBox.Closed += new EventHandler(UdsSearch_Closed);

                //two grids search window column generator
                P_ClientGridColumnGenerator();
                mSearchBox.Title = usrRptClientScripBrokerage.rdRange.IsChecked.Value || usrRptClientScripBrokerage.rdRange.IsChecked.Value ? "Range Search Window" : "Uds Search Window";
                mPSearchBox.Show();
            }
            else if (OptionCalledFor == "CompFrom" | OptionCalledFor == "CompTo" | OptionCalledFor == "CompUDS")
            {
                AddEditBtn = 22;
                mPSearchBox = new LDSearchWindow();
                mPSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
                mPSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
                mPSearchBox.Closed += new EventHandler(UdsSearch_Closed);

                //uds search window column generator
                P_ScripGridColumnGenerator();
                mSearchBox.Title = usrRptClientScripBrokerage.rdCompRange.IsChecked.Value || usrRptClientScripBrokerage.rdCompRange.IsChecked.Value ? "Range Search Window" : "Uds Search Window";
                mPSearchBox.Show();
            }
        }

        private void UdsSearch_SearchDone(bool completedWork)
        {
            // Applies the picker's result according to AddEditBtn. Codes 1 and 2 fill the form's
            // code and name boxes; 21 and 22 fill the print dialog's range boxes or UDS lists.
            if (completedWork)
            {
                if (AddEditBtn == 1)
                {
                    getClientlisttable getclientlisttable = (this.mPSearchBox.TableView as TableView).DataControl.SelectedItem as getClientlisttable;
                    if (getclientlisttable != null)
                    {
                        ctxtClientCode.Text = getclientlisttable.OOWNCODE;
                        ctxtClientName.Text = getclientlisttable.FIBSACCT;
                    }
                }
                else if (AddEditBtn == 2)
                {
                    GetClientScripCompany getclientscripcompany = (this.mPSearchBox.TableView as TableView).DataControl.SelectedItem as GetClientScripCompany;
                    if (getclientscripcompany != null)
                    {
                        ctxtScripCode.Text = getclientscripcompany.OOWNCODE;
                        ctxtScripName.Text = getclientscripcompany.FIBSACCT;
                    }
                }
                else if (AddEditBtn == 21)
                {
                    if (completedWork)
                    {
                        if (OptionCalledFor == "ClientFrom" | OptionCalledFor == "ClientTo")
                        {
                            getClientlisttable lo_tempCldata = mPSearchBox.GridControl.CurrentItem as getClientlisttable;
                            if (lo_tempCldata != null)
                            {
                                if (OptionCalledFor == "ClientFrom" | OptionCalledFor == "ClientTo")
                                {
                                    // Range picks fill From first and To on later picks. A To name
                                    // that sorts before From under string.Compare, which uses the
                                    // current culture, is refused. Example: with From "Beta",
                                    // picking "Alpha" shows the message and clears To.
                                    if (usrRptClientScripBrokerage.ctxtClientFrom.Text == string.Empty)
                                    {
                                        usrRptClientScripBrokerage.ctxtClientFrom.Text = lo_tempCldata.FIBSACCT;
                                    }
                                    else if (usrRptClientScripBrokerage.ctxtClientFrom.Text != string.Empty)
                                    {
                                        if (string.Compare(usrRptClientScripBrokerage.ctxtClientFrom.Text, lo_tempCldata.FIBSACCT) > 0)
                                        {
                                            MessageHelper.Show("End Client Name Should be greater than Start Client Name");
                                            usrRptClientScripBrokerage.ctxtClientTo.Text = string.Empty;
                                        }
                                        else
                                        {
                                            usrRptClientScripBrokerage.ctxtClientTo.Text = lo_tempCldata.FIBSACCT;
                                        }
                                    }
                                }
                            }
                        }
                        // UDS: gathers rows from every list in molSelectedItems, keeps those with
                        // NSelect ticked, joins their codes with commas and drops the trailing
                        // one. Example: "C1,C2," becomes "C1,C2".
                        if (OptionCalledFor == "UDS")
                        {
                            usrRptClientScripBrokerage.ctxtUdsSel.Clear();
                            string lcUdsCode = "";
                            List<getClientlisttable> list = new List<getClientlisttable>();
                            for (short i = 0; i < this.mPSearchBox.molSelectedItems.Count; i++)
                            {
                                var items = this.mPSearchBox.molSelectedItems.ElementAt(i);
                                object obj = null;

                                foreach (object o in items.Value as IList<object>)
                                {
                                    obj = o;
                                    list.Add(obj as getClientlisttable);
                                }
                            }

                            foreach (getClientlisttable lo_temp in list)
                            {
                                if (lo_temp.NSelect)
                                {
                                    lcUdsCode = lcUdsCode + lo_temp.OOWNCODE + ",";
                                }
                            }
                            if (lcUdsCode.Length > 0)
                            {
                                usrRptClientScripBrokerage.ctxtUdsSel.Text = lcUdsCode.Substring(0, lcUdsCode.Length - 1);
                            }
                        }
                    }
                    // The picker is hidden rather than closed and its radio handler is removed
                    // before returning.
                    mPSearchBox.Hide();
                    completedWork = false;
                    mPSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    return;
                }
                else if (AddEditBtn == 22)
                {
                    if (completedWork)
                    {
                        if (OptionCalledFor == "CompFrom" | OptionCalledFor == "CompTo")
                        {
                            GetClientScripCompany lo_tempCldata = mPSearchBox.GridControl.CurrentItem as GetClientScripCompany;
                            if (lo_tempCldata != null)
                            {
                                if (OptionCalledFor == "CompFrom" | OptionCalledFor == "CompTo")
                                {
                                    if (usrRptClientScripBrokerage.ctxtCompNamFrom.Text == string.Empty)
                                    {
                                        usrRptClientScripBrokerage.ctxtCompNamFrom.Text = lo_tempCldata.FIBSACCT;
                                    }
                                    else if (usrRptClientScripBrokerage.ctxtCompNamFrom.Text != string.Empty)
                                    {
                                        if (string.Compare(usrRptClientScripBrokerage.ctxtCompNamFrom.Text, lo_tempCldata.FIBSACCT) > 0)
                                        {
                                            MessageHelper.Show("End Scrip Name Should be greater than Start Scrip Name");
                                            usrRptClientScripBrokerage.ctxtCompNamTo.Text = string.Empty;
                                        }
                                        else
                                        {
                                            usrRptClientScripBrokerage.ctxtCompNamTo.Text = lo_tempCldata.FIBSACCT;
                                        }
                                    }
                                }
                            }
                        }
                        // Scrip UDS works the same way, writing the joined scrip codes into the
                        // company UDS box.
                        if (OptionCalledFor == "CompUDS")
                        {
                            usrRptClientScripBrokerage.ctxtCompUdsSel.Clear();
                            string lcUdsCode = "";
                            List<GetClientScripCompany> list = new List<GetClientScripCompany>();
                            for (short i = 0; i < this.mPSearchBox.molSelectedItems.Count; i++)
                            {
                                var items = this.mPSearchBox.molSelectedItems.ElementAt(i);
                                object obj = null;

                                foreach (object o in items.Value as IList<object>)
                                {
                                    obj = o;
                                    list.Add(obj as GetClientScripCompany);
                                }
                            }

                            foreach (GetClientScripCompany lo_temp in list)
                            {
                                if (lo_temp.NSelect)
                                {
                                    lcUdsCode = lcUdsCode + lo_temp.OOWNCODE + ",";
                                }
                            }
                            if (lcUdsCode.Length > 0)
                            {
                                usrRptClientScripBrokerage.ctxtCompUdsSel.Text = lcUdsCode.Substring(0, lcUdsCode.Length - 1);
                            }
                        }
                    }
                    mPSearchBox.Hide();
                    completedWork = false;
                    mPSearchBox.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                    return;
                }
                mPSearchBox.Hide();
                mPSearchBox.DataContext = null;
                completedWork = false;
            }
        }

        /// <summary>
        /// Letter buttons in the report picker, using the same filter rules as the lookup window:
        /// client filters keep the 'In' code prefix, scrip filters use Company.fibsacct. Scrip
        /// requests go through the existing master client.
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            mAddon = ServiceFactory.CreateAddonServiceClient();
            mPSearchBox.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            Int32 IbtnNo = 58;
            int lnCond = 0;
            if (AddEditBtn == 21)
            {
                P_ClientGridColumnGenerator();
            }
            else if (AddEditBtn == 22)
            {
                P_ScripGridColumnGenerator();
            }
            String lc_SqlStr = "";
            String lc_BtnTxt = "";
            if (((RadioButton)sender).Content != null)
            {
                lc_BtnTxt = ((RadioButton)sender).Content.ToString();
            }
            else
            {
                lc_BtnTxt = "All";
            }

            if (AddEditBtn == 21)
            {
                if (lc_BtnTxt != "Refresh" && lc_BtnTxt != "Confirm")
                {
                    // Example: a "K" button for clients adds Ldfibs.fibsacct like 'K%' to the 'In'
                    // prefix filter.
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' ";
                    else if (lc_BtnTxt == "0-9")
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' And (ascii(substr(Ldfibs.fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.fibsacct, 1,1)) > 90)";
                    else
                        lc_SqlStr = "And Substr(Ldfibs.Code, 1, 2) = 'In' And Ldfibs.fibsacct like '" + lc_BtnTxt + "%' ";

                    //on Button click call mPSearchBox DataContext
                    mAddon.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(IbtnNo, lnCond, "Ldfibs", "Fibsacct1", lc_SqlStr, "", "Oracle");

                    mPSearchBox.GridControl.ShowLoadingPanel = true;
                }
                if (lc_BtnTxt == "Refresh")
                {
                    lc_SqlStr = "";
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";

                    //on Refresh call mPSearchBox DataContext
                    mAddon.getClientlisttableCompleted += new EventHandler<AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    mAddon.getClientlisttableAsync(IbtnNo, lnCond, "Ldfibs", "Fibsacct1", lc_SqlStr, "", "Oracle", "Button");

                    mPSearchBox.GridControl.ShowLoadingPanel = true;
                }
            }
            else
            {
                if (lc_BtnTxt != "Refresh" && lc_BtnTxt != "Confirm")
                {
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";
                    else if (lc_BtnTxt == "0-9")
                        lc_SqlStr = "And (ascii(substr(Company.fibsacct, 1,1)) < 65 or ascii(substr(Company.fibsacct, 1,1)) > 90)";
                    else
                        lc_SqlStr = "And Company.fibsacct like '" + lc_BtnTxt + "%' ";

                    //on Button click call mPSearchBox DataContext
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lc_SqlStr, "", "Button");

                    mPSearchBox.GridControl.ShowLoadingPanel = true;
                }
                if (lc_BtnTxt == "Refresh")
                {
                    lc_SqlStr = "";
                    if (lc_BtnTxt == "All")
                        lc_SqlStr = "";

                    //on Refresh call mPSearchBox DataContext
                    mClient.getClientScripCompanyCompleted += new EventHandler<getClientScripCompanyCompletedEventArgs>(mClient_getClientScripCompanyCompleted);
                    mClient.getClientScripCompanyAsync(lc_SqlStr, "", "Button");

                    mPSearchBox.GridControl.ShowLoadingPanel = true;
                }
            }
        }
        #endregion
    }
}
