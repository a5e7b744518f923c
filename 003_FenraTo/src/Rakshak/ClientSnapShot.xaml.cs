/*
 * Shows a client's snapshot for a chosen date. A client code is resolved either when the code box
 * loses focus or through a search window, and one service call then returns six packed result sets
 * that fill five detail grids and a totals panel. The code box and the search window share one
 * addon-service client and one completion handler, which tells them apart by the user-state tag
 * "LostFocus" or "Button". tcClientCode and tcBranch, set only by those lookups, are what getData
 * sends, so a lookup has to finish before a fetch uses the new client. An optional Windows Forms
 * timer repeats the fetch and restarts only after each reply is handled, and Excel export writes
 * each grid that has rows as a sheet under a title built from the totals labels.
 */
using DevExpress.Xpf.Grid;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.RakshakDataProxy;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using System.Reflection;

namespace FenraTo.Rakshak
{
    /// <summary>
    /// Interaction logic for ClientSnapShot.xaml
    /// </summary>
    public partial class ClientSnapShot : BaseControl, IBaseControl
    {
        #region Fields

        /// <summary>
        /// Created fresh each time auto refresh is switched on. Each tick detaches its own handler
        /// and starts one fetch, and the snapshot completion handler reattaches it and restarts it,
        /// so the interval counts from the end of one fetch to the start of the next.
        /// </summary>
        System.Windows.Forms.Timer timer = null;

        /// <summary>
        /// Static, so every instance shares one callback. getData reports Loading and the snapshot
        /// completion reports Generated for the ClientSnapshot tab, and a null value means no
        /// indicator is updated.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Set when lblTimer loads. After that, each handled fetch writes "Last Refresh on" with a
        /// 12-hour invariant time such as "03:15:42 PM", and no label is written while it is still
        /// null.
        /// </summary>
        public LayoutItem mLayoutItem = null;
        public bool IsDashBoard = false;
        /// <summary>
        /// Replaced by a new snapshot client on every getData. Dispose aborts whichever one is
        /// current.
        /// </summary>
        RakshakServiceClient _Proxy = null;
        /// <summary>
        /// Replaced by each code lookup, filter click and Excel export, so the completion handlers
        /// and Dispose act only on the latest client.
        /// </summary>
        AddonServiceClient mClient = null;
        /// <summary>
        /// btnUDS_Click replaces this with a fresh window each time the search is opened.
        /// </summary>
        LDSearchWindow UdsSearch = new LDSearchWindow();
        SearchBox _SearchGrid = null;
        /// <summary>
        /// Rows from the last client lookup. For the "LostFocus" tag only the first row is used.
        /// </summary>
        List<getClientlisttable> ListOffset = new List<getClientlisttable>();

        /// <summary>
        /// A single row that becomes the DataContext of grpTotal after a fetch.
        /// </summary>
        modGridDataSource lstClientDetails = new modGridDataSource();
        /// <summary>
        /// Row lists kept from the last fetch. ExcelCommand checks their counts to decide which
        /// grids become sheets.
        /// </summary>
        List<modGridDataSource> lstExchange = new List<modGridDataSource>();
        List<modGridDataSource> lstExchangeSummary = new List<modGridDataSource>();
        List<modGridDataSource> lstCashDetail = new List<modGridDataSource>();
        List<modGridDataSource> lstFODetail = new List<modGridDataSource>();
        List<modGridDataSource> lstStock = new List<modGridDataSource>();
        /// <summary>
        /// Rebuilt by each export, and kept index-aligned with ListsheetNames so each grid is
        /// paired with its sheet name.
        /// </summary>
        List<GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        /// <summary>
        /// Decompressed containers from the latest service reply. The snapshot reply is read at
        /// fixed positions 0 to 5, and a client lookup reply at position 0.
        /// </summary>
        List<ListContainer> mContainer = null;

        public string _Title = string.Empty;
        /// <summary>
        /// tcClientCode and tcBranch are the values getData sends. Only the LostFocus lookup and a
        /// search-window selection set them, so typing in the code box alone does not change them.
        /// </summary>
        public string tcClientCode = string.Empty;
        string tcBranch = string.Empty;
        /// <summary>
        /// Scratch strings shared by the column generator, the Excel export and the lookup filters.
        /// Each use resets the ones it needs before filling them, and Dispose nulls them all.
        /// </summary>
        string lcFieldname = string.Empty, lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string tcMainstring = string.Empty;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string tcSubString = string.Empty;
        string lcFilter = string.Empty;
        string MenuName = string.Empty;

        #endregion

        #region Constructor
        /// <summary>
        /// Builds every grid's columns up front, so the grids have their fields before any data
        /// arrives. When IsDashBoard is true, the selection criteria are hidden and lyCrocine is
        /// shown as a collapsible group box that starts collapsed.
        /// </summary>
        public ClientSnapShot(bool IsDashBoard = false)
        {
            InitializeComponent();
            this.IsDashBoard = IsDashBoard;
            // Hands the Crud toolbar to the base control as its current action control, and
            // RaiseCRUDEvents then gives that toolbar its functions.
            _CurrActionControl = Crud;

            // Default auto-refresh interval of 60 seconds, which is read back as text when the
            // timer starts.
            spinSeconds.Value = 60;
            ShortCutBind();

            RaiseCRUDEvents();

            // Today's short date string is parsed back as dd/MM/yyyy in en-GB, giving midnight of
            // the current day. The parse succeeds only when the current culture's short date has
            // that shape.
            dtpTransactionDate.EditValue = DateTime.ParseExact(DateTime.Now.ToShortDateString(), "dd/MM/yyyy", new CultureInfo("en-GB"));

            GenerateBrowseWindow();
            if (IsDashBoard)
            {
                lytGrpSelectionCriteriaa.Visibility = Visibility.Hidden;
                lyCrocine.View = LayoutGroupView.GroupBox;
                lyCrocine.IsCollapsible = true;
                lyCrocine.IsCollapsed = true;
            }
        }

        #endregion

        #region Private Methods
        /// <summary>
        /// Register the Crud events
        /// </summary>
        private void RaiseCRUDEvents()
        {

            // Refresh returns true as soon as the fetch has been started, before any reply
            // arrives.
            Crud.RefreshFunc = () =>
            {
                this.getData();
                return true;
            };

            Crud.ExportToExcelFunc = () =>
            {
                this.ExcelCommand();
                return true;
            };

            Crud.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
        }

        /// <summary>
        /// Show the short cut key info
        /// </summary>
        private void InfoClick()
        {
            // Sets the base flag that shows the shortcut grid filled by ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Short Cut Key Binding w.r.to Menu
        /// </summary>
        private void ShortCutBind()
        {
            // Each row gives the action, its key and a description, in that order, for the
            // shortcut info grid.
            List<tbllds> tmpList = new List<tbllds>();
            tmpList.Add(new AppControls.tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            tmpList.Add(new AppControls.tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(tmpList, true);
        }

        /// <summary>
        /// Calling the Method to fetch data to the grids
        /// </summary>
        public void getData()
        {
            // Clears every grid and the totals panel first, so figures from the previous client or
            // date are not shown while the new reply is pending.
            gridCashDetails.ItemsSource = gridFODetails.ItemsSource = gridStockDetails.ItemsSource = gridExchangeDetails.ItemsSource = gridExchangeSummary.ItemsSource = null;
            grpTotal.DataContext = new modGridDataSource();

            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.ClientSnapshot, PageStatus.Loading);
            if (string.IsNullOrEmpty(cboClientCode.Text)) MyMessageHelper.ShowMessage("Client Code Cannot be Empty", "Client Code Problem");
            IsLoading = true;
            // A new client is created for each fetch, and its completion handler is attached
            // before the async call is made.
            _Proxy = ServiceFactory.CreateRakshakClient();
            _Proxy.getClientSnapShotCompleted += new EventHandler<getClientSnapShotCompletedEventArgs>(_Proxy_getClientSnapShotCompleted);
            // Sends the picked date, the looked-up code and branch, and two fixed flags. The reply
            // is handled in _Proxy_getClientSnapShotCompleted.
            _Proxy.getClientSnapShotAsync(dtpTransactionDate.DateTime, tcClientCode, tcBranch, true, false);

        }

        private void ExcelCommand()
        {
            // Sends this menu name and the fixed arguments to OptionHistoryAsync. Its completion
            // handler only detaches itself, so the export below runs without waiting for that
            // reply.
            mClient = ServiceFactory.CreateAddonServiceClient();
            MenuName = "Client SnapShot - Excel Click";
            mClient.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted);
            mClient.OptionHistoryAsync("PersonalAddonII", MenuName, 2586, null);

            // Only grids whose lists hold rows become sheets, in the order cash, FO, stock,
            // exchange details, exchange summary. For example, with no FO rows the workbook gets
            // four sheets.
            ListGrid = new List<GridControl>();
            ListsheetNames = new List<string>();
            // Excel
            if (lstCashDetail != null && lstCashDetail.Count > 0) { ListGrid.Add(gridCashDetails); ListsheetNames.Add("Cash Details"); };
            if (lstFODetail != null && lstFODetail.Count > 0) { ListGrid.Add(gridFODetails); ListsheetNames.Add("FO Details"); };
            if (lstStock != null && lstStock.Count > 0) { ListGrid.Add(gridStockDetails); ListsheetNames.Add("Stock Details"); };
            if (lstExchange != null && lstExchange.Count > 0) { ListGrid.Add(gridExchangeDetails); ListsheetNames.Add("Exchange Details"); };
            if (lstExchangeSummary != null && lstExchangeSummary.Count > 0) { ListGrid.Add(gridExchangeSummary); ListsheetNames.Add("Exchange Summary"); };

            if (ListsheetNames != null && ListsheetNames.Count > 0)
            {
                this.Cursor = Cursors.Wait;
                // The title joins the date and the eight totals labels with "|" and wide spaces.
                // Commas are stripped from each figure, so "1,25,000.00" is written as
                // "125000.00".
                string GridTitle = "Statement for the date : " + dtpTransactionDate.DateTime.ToString("dd/MM/yyyy");
                GridTitle = GridTitle + "|Net Margin: " + Convert.ToString(txtNetMargin.Content).Replace(",", "");
                GridTitle = GridTitle + "          Financial: " + Convert.ToString(txtFinancial.Content).Replace(",", "");
                GridTitle = GridTitle + "          Demat Stocks: " + Convert.ToString(txtDematStock.Content).Replace(",", "");
                GridTitle = GridTitle + "          Collateral: " + Convert.ToString(txtCollateral.Content).Replace(",", "");
                GridTitle = GridTitle + "|POA: " + Convert.ToString(txtPOA.Content).Replace(",", "");
                GridTitle = GridTitle + "          Util % of mtm on Financial Balance: " + Convert.ToString(txtmtmfinbal.Content).Replace(",", "");
                GridTitle = GridTitle + "          Util % of mtm on Net Margin: " + Convert.ToString(txtmtmnetmargin.Content).Replace(",", "");
                GridTitle = GridTitle + "          Utilization %: " + Convert.ToString(txtutilization.Content).Replace(",", "");
                lcFieldname = string.Empty; lcColorStyle = string.Empty;
                // lcFieldname and lcColorStyle are emptied just above and passed empty. Any
                // non-blank string that comes back is shown as the export message.
                lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "ClientSnapShot", ListsheetNames, GridTitle, lcFieldname, lcColorStyle, lcColorStyle, AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr)) MyMessageHelper.ShowMessage(lcStr, "Excel");
                this.Cursor = Cursors.Arrow;
            }
            else
                MyMessageHelper.ShowMessage("No Record to Export", "No Record Found");
        }

        /// <summary>
        /// Fills the search window grid with ten client columns. Each pipe-separated string holds
        /// one entry per column in the same order, so entry one is header "Client Code", field
        /// OOWNCODE and width 90.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty; lcFieldName = string.Empty; lnColumnWidth = string.Empty; lcDataType = string.Empty; lcColumnVisible = string.Empty; lcColumnSummary = string.Empty;
                // A fresh SearchBox builds the columns into UdsSearch.GridControl. The window's
                // existing columns and filter string are cleared first, so columns are not added
                // twice.
                _SearchGrid = new SearchBox();
                UdsSearch.Columns.Clear();
                UdsSearch.GridControl.FilterString = string.Empty;
                UdsSearch.Title = "Client Uds Window";
                _SearchGrid.GridView.ShowGroupPanel = false;
                lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation"; //ColumnHeader
                lnColumnWidth = "90|300|100|100|100|100|100|90|100|100"; //ColumnWidth
                lcFieldName = "OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION"; //FieldName
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //column visiblity
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N"; //column Summarry
                lcDataType = "C|C|C|C|C|C|C|C|C|C"; //Data Type
                _SearchGrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, UdsSearch.GridControl, "");
            }
            catch (Exception ex)
            {
                // A failure is logged under this method's name and then swallowed, which leaves
                // the search grid without the new columns.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        private void PrintCommand()
        {
            switch (cboPrintSelection.SelectedIndex)
            {
                case 0:
                    break;
                case 1:
                    break;
                case 2:
                    break;
                case 3:
                    break;
                case 4:
                    break;
            }
        }

        // to Generate the columns for the detail grids
        private void GenerateBrowseWindow()
        {
            // Each pipe string lists one entry per column, in the same order. The field names
            // point at the generic CSTRING_n, NDOUBLE_n and DDATE_0 slots of modGridDataSource, so
            // a header shows whatever value sits in the slot named at its position.
            string lcFieldHeader = string.Empty; string lcFieldName = string.Empty; string lnColumnWidth = string.Empty; string lcDataType = string.Empty; string lcColumnVisible = string.Empty; string lcColumnSummary = string.Empty;

            // One SearchBox instance generates the columns for all five grids.
            SearchBox SearchCommon = new SearchBox();

            lcFieldHeader = "Exchange|Balance|Clear Balance";//ColumnHeader  
            lcFieldName = "CSTRING_0|NDOUBLE_0|NDOUBLE_1"; //FieldName 
            lcDataType = "C|NR|NR"; //Data Type 
            lnColumnWidth = "90|90|90"; //ColumnWidth
            lcColumnSummary = "N|N|N"; //ColumnSummary
            lcColumnVisible = "Y|Y|Y"; //ColumnVisible
            SearchCommon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridExchangeDetails, "");

            // Here the slot order differs from the column order: Var Margin reads NDOUBLE_0 while
            // MTM P/L reads NDOUBLE_1. Moving a header therefore means moving its field name,
            // type, width and flags with it.
            lcFieldHeader = "Exchange|MTM P/L|Span Margin|MVM Margin|Var Margin|Total Margin";//ColumnHeader  
            lcFieldName = "CSTRING_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_0|NDOUBLE_4"; //FieldName 
            lcDataType = "C|NR|NR|NR|NR|NR"; //Data Type 
            lnColumnWidth = "90|90|90|90|90|90"; //ColumnWidth
            lcColumnSummary = "N|N|N|N|N|N"; //ColumnSummary
            lcColumnVisible = "Y|Y|Y|Y|Y|Y"; //ColumnVisible
            SearchCommon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridExchangeSummary, "");

            // The cash grid has 24 entries in each of these six strings, one per column, and the
            // numeric slots NDOUBLE_0 to NDOUBLE_18 are split around the string slot CSTRING_5
            // (Mod Time).
            lcFieldHeader = "ISIN Code|BSE Code|NSE Code|Scrip Series|Logical Qty|Buy Qty|Buy Value|Buy Avg.|Sell Qty|Sell Value|Sell Avg.|Net Qty|Net Value|Avg.Rate|Market Rate|Mod Time|Var Percent|Var Margin|Market Value|Log Qty|Today Qty|Today MTM|Log MTM|Opening Credit";//ColumnHeader  
            lcFieldName = "CSTRING_1|CSTRING_2|CSTRING_3|CSTRING_4|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_4|NDOUBLE_5|NDOUBLE_6|NDOUBLE_7|NDOUBLE_8|NDOUBLE_9|NDOUBLE_10|CSTRING_5|NDOUBLE_11|NDOUBLE_12|NDOUBLE_13|NDOUBLE_14|NDOUBLE_15|NDOUBLE_16|NDOUBLE_17|NDOUBLE_18"; //FieldName 
            lcDataType = "C|C|C|C|NI|NI|NR|NR|NI|NR|NR|NI|NR|NR|NR|C|NR|NR|NR|NR|NR|NR|NR|NR"; //Data Type 
            lnColumnWidth = "85|70|70|70|50|50|70|70|50|70|70|50|50|60|50|65|60|60|75|70|70|70|75|75"; //ColumnWidth
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //ColumnSummary
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //ColumnVisible
            SearchCommon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridCashDetails, "");

            // The FO grid has 22 entries per string. Exp Date is the only column bound to the date
            // slot DDATE_0, and OT reads CSTRING_3.
            lcFieldHeader = "Exch|Scrip Code|Scrip Name|Exp Date|/Price|OT|BF Qty|BF Rate|Today + Qty|Today Buy Value|Today Buy Avg|Today - Qty|Today Sell Value|Today Sell Avg|Net Position|Net Value|Avg|Market Rate|Span Margin|MVM Margin|Market Value|MTMPL";//ColumnHeader  
            lcFieldName = "CSTRING_0|CSTRING_1|CSTRING_2|DDATE_0|NDOUBLE_0|CSTRING_3|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_4|NDOUBLE_5|NDOUBLE_6|NDOUBLE_7|NDOUBLE_8|NDOUBLE_9|NDOUBLE_10|NDOUBLE_11|NDOUBLE_12|NDOUBLE_13|NDOUBLE_14|NDOUBLE_15|NDOUBLE_16"; //FieldName 
            lcDataType = "C|C|C|D|NR|C|NI|NR|NI|NI|NR|NR|NI|NR|NR|NR|NR|NR|NR|NR|NR|NR"; //Data Type 
            lnColumnWidth = "50|73|95|65|60|35|65|65|65|75|75|75|75|75|60|60|90|30|50|70|70|70"; //ColumnWidth
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //ColumnSummary
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //ColumnVisible
            // Right after Generate creates it, the CSTRING_3 column (OT) is looked up by field
            // name and given the OpnTypColumnTemplate2 display template from this control's
            // resources.
            SearchCommon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridFODetails, "");
            ((GridColumn)(gridFODetails.Columns["CSTRING_3"])).DisplayTemplate = this.Resources["OpnTypColumnTemplate2"] as ControlTemplate;

            // The stock grid has 20 entries per string. Bse Mod Date and Nse Mod Date are read
            // from the string slots CSTRING_4 and CSTRING_5 with type DT, and CSTRING_2 is not
            // shown.
            lcFieldHeader = "ISIN Code|Scrip Name|Scrip Series|Hair Cut|Logical Stock|Logical Valuation|Poa Stock|Poa Valuation|Collateral|Collateral Valuation|Total Stock|Opening Value|Opening Value WH|Market Value|Market Value WH|Bse Rate|Bse Mod Date|Nse Rate|Nse Mod Date|Scrip Valuation";//ColumnHeader  
            lcFieldName = "CSTRING_0|CSTRING_1|CSTRING_3|NDOUBLE_0|NDOUBLE_1|NDOUBLE_2|NDOUBLE_3|NDOUBLE_4|NDOUBLE_5|NDOUBLE_6|NDOUBLE_7|NDOUBLE_8|NDOUBLE_9|NDOUBLE_10|NDOUBLE_11|NDOUBLE_12|CSTRING_4|NDOUBLE_13|CSTRING_5|NDOUBLE_14"; //FieldName 
            lcDataType = "C|C|C|N4|NI|NR|NI|NR|NR|NR|NR|NR|NR|NR|NR|NR|DT|NR|DT|NR"; //Data Type 
            lnColumnWidth = "80|120|60|50|50|70|40|40|60|75|40|75|75|75|75|50|90|50|90|70"; //ColumnWidth
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N"; //ColumnSummary
            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //ColumnVisible
            SearchCommon.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, gridStockDetails, "");
        }

        #endregion

        private void cboClientCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Empty text sends no lookup and leaves the previously resolved code and branch in
                // place.
                if (!string.IsNullOrEmpty(cboClientCode.Text))
                {
                    IsLoading = true;
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    tcMainstring = string.Empty;
                    // The typed code is appended as an extra condition, with each single quote
                    // doubled so that AB'C is sent as AB''C inside the literal.
                    tcMainstring = tcMainstring + " and Ldfibs.Oowncode ='" + cboClientCode.Text.Replace("'", "''") + "' ";
                    mClient.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    // The "LostFocus" tag makes the shared completion handler copy the first match
                    // into the code, name and branch instead of filling the search grid.
                    mClient.getClientlisttableAsync(58, 0, "Ldfibs", "Fibsacct1", tcMainstring, "", "Oracle", "LostFocus");
                }
            }
            catch (Exception ex)
            {
                // An exception thrown before the reply clears the loading state and is only
                // logged.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void btnRefresh_Click(object sender, RoutedEventArgs e)
        {
            getData();
        }

        private void btnExcel_Click(object sender, RoutedEventArgs e)
        {
        }

        private void btnPrint_Click(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// Reacts only to non-null values: unchecking before any timer exists does nothing,
        /// unchecking an existing timer detaches and stops it, and checking always builds a new
        /// timer.
        /// </summary>
        private void chkEditSeconds_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (e.NewValue != null)
            {
                if (timer == null && (bool)e.NewValue == false)
                    return;

                if ((bool)e.NewValue == false)
                {
                    timer.Tick -= timer_Tick;
                    timer.Stop();
                }
                else
                {
                    timer = new System.Windows.Forms.Timer();
                    // Reads the spin text as whole seconds, so "60" gives an interval of 60000 ms.
                    // Convert.ToInt16 throws for text that is not a whole number within the Int16
                    // range.
                    timer.Interval = (int)new TimeSpan(0, 0, Convert.ToInt16(spinSeconds.Text)).TotalMilliseconds;
                    timer.Tick += new EventHandler(timer_Tick);
                    timer.Start();
                }
            }
        }

        private void timer_Tick(object sender, EventArgs e)
        {
            // Detaching first makes each tick start exactly one fetch. The snapshot completion
            // handler stops the timer, then reattaches the handler before restarting it.
            timer.Tick -= timer_Tick;
            getData();
        }

        private void lblTimer_Loaded(object sender, RoutedEventArgs e)
        {
            // Keeps the layout item that hosts the timer label, so completions can write the last
            // refresh time into it.
            mLayoutItem = ((LayoutItem)sender);
        }

        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            // Each open builds a new window, hooks its filter, close and selection events, and
            // generates its columns before showing it modally.
            UdsSearch = new LDSearchWindow();
            UdsSearch.Title = "Client Search window";
            UdsSearch.molSelectedItems.Clear();
            UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UDSGridColumnGenerator();
            UdsSearch.ShowDialog();
        }

        private void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                // Hides the window and detaches the filter handler. The selected row is applied
                // only when the focused row handle is valid; otherwise the client fields stay
                // unchanged.
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                if (UdsSearch.GridControl.IsValidRowHandle(UdsSearch.TableView.FocusedRowHandle))
                {
                    // The selected item is read as a getClientlisttable row, which matches the
                    // list the lookup handler assigns as ItemsSource.
                    getClientlisttable myItemss = UdsSearch.GridControl.SelectedItem as getClientlisttable;
                    txtClientName.Text = myItemss.FIBSACCT;
                    cboClientCode.Text = myItemss.OOWNCODE;
                    tcClientCode = myItemss.OOWNCODE;
                    tcBranch = myItemss.BRCODE;
                }
                // Focus moves to the date box through the dispatcher, so it happens after the
                // current event finishes.
                this.Dispatcher.BeginInvoke(() => { dtpTransactionDate.Focus(); });
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void UdsSearch_Closed(object sender, EventArgs e)
        {
            UdsSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);
            UdsSearch.ItemsSource = string.Empty;
        }

        #region UDS Methods

        /// <summary>
        /// UDS Grid Column Alphabetical filter
        /// </summary>
        private void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mClient = ServiceFactory.CreateAddonServiceClient();
                tcSubString = string.Empty;
                lcFilter = string.Empty;
                // The clicked button's content chooses the query. "All" adds no condition, "0-9"
                // keeps names whose first character code lies outside 65 to 90, and a letter such
                // as "K" keeps names starting with K. Both of the last two also require
                // ldfibs.code to start with "In".
                lcFilter = ((ContentControl)sender).Content.ToString();
                tcMainstring = string.Empty;

                // "Confirm" sends no request, and "Refresh" takes the separate branch below.
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcFilter == "All")
                        tcMainstring = string.Empty;
                    else if (lcFilter == "0-9")
                        tcMainstring = tcMainstring + " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) and ldfibs.code like 'In%' ";
                    else
                        tcMainstring = tcMainstring + " And fibsacct like '" + lcFilter.Replace("'", "''") + "%' and ldfibs.code like 'In%' ";
                    mClient.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    // Tagged "Button", so the completion handler fills the search grid rather than
                    // the client fields. The loading panel is turned off there once a reply
                    // decodes.
                    mClient.getClientlisttableAsync(58, 0, "Ldfibs", "Fibsacct1", tcMainstring, "", "Oracle", "Button");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
                if (lcFilter == "Refresh")
                {
                    tcMainstring = string.Empty;
                    mClient.getClientlisttableCompleted += new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                    // Refresh calls with 17 as the first argument and the emptied tcSubString as
                    // the filter, where the other filters use 58 and tcMainstring.
                    mClient.getClientlisttableAsync(17, 0, "Ldfibs", "Fibsacct1", tcSubString, "", "Oracle", "Button");
                    UdsSearch.GridControl.ShowLoadingPanel = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            #endregion
        }

        #region Proxy Events

        private void mClient_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            // Only detaches itself; nothing in the export depends on this reply.
            mClient.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted);
        }
        /// <summary>
        /// Assign Data calle dfrom the Proxy to the list
        /// </summary>
        private void _Proxy_getClientSnapShotCompleted(object sender, getClientSnapShotCompletedEventArgs e)
        {

            // Reports Generated before the error check, so it is sent even when the reply carries
            // an error.
            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.ClientSnapshot, PageStatus.Generated);

            IsLoading = false;
            _Proxy.getClientSnapShotCompleted += new EventHandler<getClientSnapShotCompletedEventArgs>(_Proxy_getClientSnapShotCompleted);

            // The timer is stopped while the reply is applied, and it is restarted below only if
            // auto refresh is still checked.
            if (timer != null)
                timer.Stop();

            if (e.Error == null)
            {
                if (e.Result != null)
                {
                    mContainer = null;
                    // Unpacks the reply into containers. Positions 0 to 4 are the exchange,
                    // exchange summary, cash, FO and stock row lists, and position 5 is the single
                    // totals row.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                    {
                        lstExchange = DeCompressor.Execute<List<modGridDataSource>>(mContainer[0].ListItem);
                        lstExchangeSummary = DeCompressor.Execute<List<modGridDataSource>>(mContainer[1].ListItem);
                        lstCashDetail = DeCompressor.Execute<List<modGridDataSource>>(mContainer[2].ListItem);
                        lstFODetail = DeCompressor.Execute<List<modGridDataSource>>(mContainer[3].ListItem);
                        lstStock = DeCompressor.Execute<List<modGridDataSource>>(mContainer[4].ListItem);
                        lstClientDetails = DeCompressor.Execute<modGridDataSource>(mContainer[5].ListItem);

                        gridCashDetails.ItemsSource = lstCashDetail;
                        gridFODetails.ItemsSource = lstFODetail;
                        gridStockDetails.ItemsSource = lstStock;
                        gridExchangeDetails.ItemsSource = lstExchange;
                        gridExchangeSummary.ItemsSource = lstExchangeSummary;
                        grpTotal.DataContext = lstClientDetails;

                        // After a decoded reply the selection area collapses and the refresh label
                        // is stamped.
                        lytGrpSelectionCriteriaa.IsCollapsed = true;
                        if (mLayoutItem != null) mLayoutItem.Label = string.Format("Last Refresh on {0}", DateTime.Now.ToString("hh:mm:ss tt", DateTimeFormatInfo.InvariantInfo));
                    }
                }
            }
            else
                MyMessageHelperEx.ShowServiceError(this, e.Error);

            // With auto refresh checked, the label is stamped again and the tick handler is
            // removed before being added, so it is attached once. The interval then restarts from
            // now, and this also runs after error or empty replies.
            if (Convert.ToBoolean(chkEditSeconds.IsChecked))
            {
                if (mLayoutItem != null) mLayoutItem.Label = string.Format("Last Refresh on {0}", DateTime.Now.ToString("hh:mm:ss tt", DateTimeFormatInfo.InvariantInfo));

                if (timer != null)
                {
                    timer.Tick -= timer_Tick;
                    timer.Tick += new EventHandler(timer_Tick);
                    timer.Start();
                }
            }
        }

        private void mClient_getClientlisttableCompleted(object sender, FenraTo.AddonProxy.getClientlisttableCompletedEventArgs e)
        {
            try
            {
                // Detaches before processing, so the next lookup, which may use a new client,
                // attaches its own handler.
                mClient.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                IsLoading = false;
                mContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    ListOffset = DeCompressor.Execute<List<getClientlisttable>>(mContainer[0].ListItem);
                    if (ListOffset != null && ListOffset.Count > 0)
                    {
                        // A "LostFocus" reply copies the first row into the client fields and
                        // moves focus to the date box. Any other tag puts all the rows into the
                        // search grid.
                        if (e.UserState.Equals("LostFocus"))
                        {
                            txtClientName.Text = ListOffset[0].FIBSACCT;
                            cboClientCode.Text = ListOffset[0].OOWNCODE;
                            this.Dispatcher.BeginInvoke(() => { dtpTransactionDate.Focus(); });
                            tcClientCode = ListOffset[0].OOWNCODE;
                            tcBranch = ListOffset[0].BRCODE;
                        }
                        else
                        {
                            UdsSearch.ItemsSource = ListOffset;
                        }
                    }
                    else
                    {
                        // When no rows come back, the search grid gets the empty result and a "No
                        // data found" message is shown, whatever the tag.
                        UdsSearch.ItemsSource = ListOffset;
                        MessageHelper.Show("No data found", "Data");
                    }
                    UdsSearch.GridControl.ShowLoadingPanel = false;
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
        public string GetTitle()
        {
            // Also stores the returned title in _Title.
            _Title = "Client SnapShot";
            return _Title;
        }

        public Control DefaultFocusableControl
        {
            // The code box is the control offered to the host as the default focus target.
            get { return cboClientCode; }
        }

        public object GetExcelParameters()
        {
            return null;
        }

        /// <summary>
        /// Aborts both service clients before detaching their completion handlers. It then detaches
        /// the checkbox, label, code box and search window handlers, stops and drops the timer, and
        /// nulls the lists, scratch strings and named controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.getClientlisttableCompleted -= new EventHandler<FenraTo.AddonProxy.getClientlisttableCompletedEventArgs>(mClient_getClientlisttableCompleted);
                mClient.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mClient_OptionHistoryCompleted);
                mClient = null;
            }

            if (_Proxy != null)
            {
                _Proxy.Abort();
                _Proxy.getClientSnapShotCompleted -= new EventHandler<getClientSnapShotCompletedEventArgs>(_Proxy_getClientSnapShotCompleted);
                _Proxy = null;
            }

            chkEditSeconds.EditValueChanged -= chkEditSeconds_EditValueChanged;

            if (mLayoutItem != null) mLayoutItem.Loaded -= new RoutedEventHandler(lblTimer_Loaded);

            if (timer != null)
            {
                timer.Tick -= new EventHandler(timer_Tick);
                timer.Stop();
                timer = null;
            }
            cboClientCode.LostFocus -= cboClientCode_LostFocus;

            if (UdsSearch != null)
            {
                UdsSearch.Closed -= UdsSearch_Closed;
                UdsSearch.RadioButtonChecked -= UdsSearch_RadioButtonChecked;
                UdsSearch.SearchDone -= UdsSearch_SearchDone;

            }
            ListOffset = null;
            lstClientDetails = null;
            lstExchange = null;
            lstExchangeSummary = null;
            lstCashDetail = null;
            lstFODetail = null;
            lstStock = null;
            ListGrid = null;
            ListsheetNames = null;
            mContainer = null;

            cboPrintSelection.ItemsSource = null;

            _Title = null;
            tcClientCode = null;
            tcBranch = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            tcMainstring = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            tcSubString = null;
            lcFilter = null;
            MenuName = null;
            UdsSearch = null;
            _SearchGrid = null;
            chkEditSeconds = null;
            dgvCashDetails = null;
            dgvExchangeDetails = null;
            dgvExchangeSummary = null;
            dgvFoDetails = null;
            dgvStockDetails = null;
            dtpTransactionDate = null;
            gridCashDetails = null;
            gridExchangeDetails = null;
            gridExchangeSummary = null;
            gridFODetails = null;
            gridStockDetails = null;
            grpTotal = null;
            LayoutRoot = null;
            lstClientDetails = null;
            lytGrpSelectionCriteriaa = null;
            spinSeconds = null;
            cboPrintSelection = null;

            lytgAccountDtls = null;
            cboClientCode = null;
            btnUDS = null;
            lytClientName = null;
            txtClientName = null;

            Crud = null;
            _CurrActionControl = null;

            txtNetMargin = null;
            txtFinancial = null;
            txtDematStock = null;
            txtCollateral = null;
            txtPOA = null;
            txtmtmfinbal = null;
            txtmtmnetmargin = null;
            txtutilization = null;

            dxTabCashDtls = null;
            dxTabFODtls = null;
            dxTabStockDtls = null;
            dxTabExchDtls = null;

            dxTab = null;
        }
    }
}
