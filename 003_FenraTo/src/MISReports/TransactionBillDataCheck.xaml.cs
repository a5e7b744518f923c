/*
 * Compares transaction totals with bill data totals per exchange, book type and settlement, shows
 * them in two grids, and opens a client bill for a detail row. The constructor builds the grid
 * columns, wires the toolbar actions and starts an asynchronous load of the exchange list.
 * Refreshclick sends the parameters held in LayoutRoot's DataContext to the MIS service, and the
 * completion handler fills the summary and detail grids. Excelclick exports whichever grids hold
 * rows. Double-clicking a detail row opens a ClientBill in a new tab. Dispose aborts the service
 * clients and drops the control references.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Core;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReport;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using Model;

namespace FenraTo.MISReports
{
    public partial class TransactionBillDataCheck : BaseControl, IBaseControl
    {
        /// <summary>
        /// Service clients are created per request and kept here so their completion handlers can
        /// unsubscribe and Dispose can abort any that are still set.
        /// </summary>
        MISReportsServiceClient _proxymis = null;
        MainReportsServiceClient _proxyMainRpt = null;
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Rows for the shortcut help grid, filled once by ShortCutBind.
        /// </summary>
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        List<ListContainer> mListContainer = new List<ListContainer>();

        /// <summary>
        /// Grids to export and their sheet names, matched by index. Excelclick rebuilds both on
        /// each call.
        /// </summary>
        List<GridControl> ListGrid = new List<GridControl>();
        List<string> ListsheetNames = new List<string>();

        private NotionalPrfLossFilterCriteria oBillDataContext = null;
        List<getSettlementMaster> lstExchange = null;
        List<getClientlisttable> lstClient = null;

        /// <summary>
        /// Reused for each grid's column generation and disposed by the using blocks in
        /// GridColumnGenerator.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        DXTabItem ZoomBill = null;
        ClientBill oClientBill = null;

        /// <summary>
        /// Pipe-delimited column descriptors, refilled for each grid in GridColumnGenerator.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        private string strReoprtHeader = string.Empty;

        public TransactionBillDataCheck()
        {
            // InitializeComponent must run first, because the param setter writes to LayoutRoot
            // and the list setters write to the grids.
            InitializeComponent();
            // Both dates start at today, so a refresh without edits asks for one day.
            param = new modTrnasBillDataCheckparam()
            {
                FromDate = DateTime.Today,
                ToDate = DateTime.Today
            };
            _CurrActionControl = btnbasic;
            GridColumnGenerator();
            // Empty lists are set so the Count checks in Excelclick see zero rather than null
            // before the first refresh.
            listtransbilldata = new List<TransBill>();
            listtranssumdata = new List<TransSum>();
            CrudNavigation();
            ShortCutBind();
            FillExchange();
            // Double-click zoom is attached to the detail grid's view only, so summary rows do not
            // open a bill.
            grVwTransBill.RowDoubleClick += new RowDoubleClickEventHandler(grVwTransBill_RowDoubleClick);
        }
        /// <summary>
        /// The request parameters exist only as LayoutRoot's DataContext. Refreshclick sends this
        /// object, and Excelclick reads its dates for the sheet header.
        /// </summary>
        private modTrnasBillDataCheckparam param
        {
            get
            {
                return this.LayoutRoot.DataContext as modTrnasBillDataCheckparam;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }
        /// <summary>
        /// Backed by the grid's ItemsSource, so setting it rebinds the summary grid. The getter
        /// returns null if ItemsSource holds anything other than a List&lt;TransSum&gt;.
        /// </summary>
        private List<TransSum> listtranssumdata
        {
            get
            {
                return this.grdTransSum.ItemsSource as List<TransSum>;
            }
            set
            {
                this.grdTransSum.ItemsSource = value;
            }
        }
        /// <summary>
        /// Same pattern for the detail grid: the grid's ItemsSource is the only storage.
        /// </summary>
        private List<TransBill> listtransbilldata
        {
            get
            {
                return this.grdTransBill.ItemsSource as List<TransBill>;
            }
            set
            {
                this.grdTransBill.ItemsSource = value;
            }
        }
        private void FillExchange()
        {
            _proxyMainRpt = ServiceFactory.CreateMainReportsClient();
            _proxyMainRpt.GetExchangeCompleted += _proxyMainRpt_GetExchangeCompleted;
            // The call is asynchronous. IsLoading stays true until
            // _proxyMainRpt_GetExchangeCompleted clears it.
            _proxyMainRpt.GetExchangeAsync("");
            IsLoading = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }
        private void CrudNavigation()
        {
            // Each toolbar action returns true after running.
            btnbasic.RefreshFunc = () => { Refreshclick(); return true; };
            btnbasic.InfoFunc = () => { InfoClick(); return true; };
            btnbasic.ExportToExcelFunc = () => { Excelclick(); return true; };
        }
        private void GridColumnGenerator()
        {
            try
            {
                #region -- 1st Grid Summary --

                // The six strings are parallel: position n in each describes column n. For
                // example, the fourth entries give the header "Bill Date", width 80, type D and
                // field BillDate. All six must have the same count: 9 here, and 11 for the detail
                // grid.
                lcFieldHeader = "Exchange|Book Type|Settlement|Bill Date|Customer Dr|Customer Cr|Bill Data Dr|Bill Data Cr|Net Difference";
                lnColumnWidth = "70|90|80|80|90|90|100|100|100";
                lcDataType = "C|C|N|D|N2|N2|N2|N2|N2";
                lcFieldName = "EXCHCODE|GROUPNAME|VALLAN|BillDate|NCUSTDEBIT|NCUSTCREDIT|NCURBILLDR|NCURBILLCR|NOVERALLDIFF";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N";
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(
                        lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth,
                        lcDataType, lcColumnSummary,
                        grdTransSum, "", false, "", "");
                }

                #endregion -- 1st Grid Summary --

                #region -- 2nd Grid Summary --

                // The detail grid repeats the summary columns and adds Client Code and Client Name
                // after Settlement.
                lcFieldHeader = "Exchange|Book Type|Settlement|Client Code|Client Name|Bill Date|Customer Dr|Customer Cr|Bill Data Dr|Bill Data Cr|Net Difference";
                lnColumnWidth = "70|90|80|90|200|80|90|90|100|100|100";
                lcDataType = "C|C|N|C|C|D|N2|N2|N2|N2|N2";
                lcFieldName = "EXCHCODE|GROUPNAME|VALLAN|CCLIENTCODE|CCLIENTNAME|BillDate|NCUSTDEBIT|NCUSTCREDIT|NCURBILLDR|NCURBILLCR|NOVERALLDIFF";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                using (grdColumnGenerate = new SearchBox())
                {
                    grdColumnGenerate.Generate(
                        lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth,
                        lcDataType, lcColumnSummary,
                        grdTransBill, "", false, "", "");
                }

                #endregion -- 2nd Grid Summary --
            }
            catch (Exception e)
            {
                // A failure while building columns is logged, and construction continues.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void Refreshclick()
        {
            // The exchange comes from the combo box text, whose items are filled with CODE values
            // by _proxyMainRpt_GetExchangeCompleted.
            if (string.IsNullOrWhiteSpace(cbcExchange.Text))
            {
                MessageHelper.Show("Exchange cannot be left empty", "Exchange", cbcExchange);
            }
            else
            {
                // A comma is appended to the text, so "NSE" is sent as "NSE,".
                param.Exchange = cbcExchange.Text + ",";
                IsLoading = true;
                // A new client is created for each refresh. Its handler detaches itself after the
                // call completes.
                _proxymis = ServiceFactory.CreateMISReportsClient();
                _proxymis.getTransBillDataCheckDetailsCompleted += new EventHandler<getTransBillDataCheckDetailsCompletedEventArgs>(_proxymis_getTransBillDataCheckDetailsCompleted);
                _proxymis.getTransBillDataCheckDetailsAsync(param);
            }
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        private void Excelclick()
        {
            ListGrid = new List<GridControl>();
            ListsheetNames = new List<string>();
            // The option history call is made on every export attempt, including when there is
            // nothing to export.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("MISReports", "Transaction + Bill Data Check - Excel Click", 571);

            // Only grids that hold rows are exported. Each one is added with its sheet name at the
            // same index, so one empty grid gives a one-sheet workbook.
            if (grdTransSum.ItemsSource != null && listtranssumdata.Count > 0)
            {
                ListGrid.Add(grdTransSum);
                ListsheetNames.Add("Transaction Sum Details");
            }
            if (grdTransBill.ItemsSource != null && listtransbilldata.Count > 0)
            {
                ListGrid.Add(grdTransBill);
                ListsheetNames.Add("Transaction Bill Details");
            }
            if (ListGrid.Count == 0)
            {
                MessageHelper.Show("No Record to Export", "No Record Found");
            }
            else
            {
                // The header joins a financial-year title and the date range with '|'. For
                // example, dates of 1 and 31 March in the same year give "|From Date : 01/03/yyyy
                // To: 31/03/yyyy".
                strReoprtHeader = string.Format("Transaction + Bill Data Comparision for the Financial Year : {0} ", CurrentCompany.FinancialYear) + "|From Date : " + param.FromDate.ToString("dd/MM/yyyy") + " To: " + param.ToDate.ToString("dd/MM/yyyy");
                ExportToExcel.ExportDataGrids(ListGrid, "TransactionBillData", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
            }
        }

        void grVwTransBill_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Nothing happens without a selected row, or when the view reports no focused row.
            if (this.grdTransBill.SelectedItem == null) return;
            if (grdTransBill.GetFocusedRow() != null)
            {
                TransBill Row = this.grdTransBill.SelectedItem as TransBill;
                // The filter criteria are built from the clicked row: the client code and name,
                // the exchange code as book type, and the bill date as transaction date.
                oBillDataContext = new NotionalPrfLossFilterCriteria();
                oBillDataContext.OptionType = "AutditZoom";
                // BillDate.Value throws if the row has no bill date, so such a row is not zoomed.
                if (!Row.BillDate.HasValue)
                {
                    MessageHelper.Show("Bill Date is not available for this row", "Bill Date");
                    return;
                }
                oBillDataContext.TransactionDate = Row.BillDate.Value;
                oBillDataContext.SortingBy = "FIBSACCT";
                oBillDataContext.FileName = "GLDELDEM";
                oBillDataContext.ReportType = "File";
                oBillDataContext.PageSkipPerClient = 0;
                oBillDataContext.EntireAccounts = 1;
                oBillDataContext.OOWNCODE = Row.CCLIENTCODE;
                oBillDataContext.FIBSACCT = Row.CCLIENTNAME;
                oBillDataContext.StockExchange = false;
                oBillDataContext.ExchangeBookType = Row.EXCHCODE;


                lstExchange = new List<getSettlementMaster>();
                // A single-entry exchange list is built from the row. EXCHGRPVal joins the
                // exchange code, group name and group code, so "X", "G" and "C" give "X,G,C".
                lstExchange.Add(new getSettlementMaster() { EXCHCODE = Row.EXCHCODE, VALLAN = Row.VALLAN, EXCHGRPValSelectedDetails = "", GROUPCODE = Row.GROUPCODE,
                GROUPNAME = Row.GROUPNAME, EXCHGRPVal = Row.EXCHCODE + "," + Row.GROUPNAME + "," + Row.GROUPCODE, OPERATION = Row.OPERATION, NSelect = true });

                lstClient = new List<getClientlisttable>();
                // A single-entry client list, with branch, term and family left empty.
                lstClient.Add(new getClientlisttable() { OOWNCODE = Row.CCLIENTCODE, FIBSACCT = Row.CCLIENTNAME, BRCODE = "", CTERMCODE = "", FAMILY = "" });

                oClientBill = new ClientBill("MainReport513", oBillDataContext, lstExchange, lstClient, true);
                // The transaction date is copied again into the bill's own filter criteria and
                // date editor after construction.
                oClientBill.objClientBillFilterCriteria.TransactionDate = oBillDataContext.TransactionDate;
                oClientBill.objClientBillFilterCriteria.tnProductcode = 0;
                oClientBill.dtTransaction.EditValue = oBillDataContext.TransactionDate;

                // Each double-click adds a new tab, even for a row that is already open. The tab
                // header trims the code, so " A01 " with name N reads "Client Bill of (A01) N".
                ZoomBill = new DXTabItem();
                ZoomBill.Header = "Client Bill of (" + oBillDataContext.OOWNCODE.Trim() + ") " + oBillDataContext.FIBSACCT; ;
                ZoomBill.Content = oClientBill;
                dxInspTabControl.Items.Add(ZoomBill);
                // Selecting the last index brings the tab just added to the front.
                dxInspTabControl.SelectedIndex = dxInspTabControl.Items.Count - 1;
            }
        }
        /// <summary>
        /// Only detaches the handler. The result of the history call is not read.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        #region -- Service Events --
        void _proxyMainRpt_GetExchangeCompleted(object sender, GetExchangeCompletedEventArgs e)
        {
            // Loading is cleared before the error check, so a failed call does not leave the
            // indicator on.
            IsLoading = false;
            _proxyMainRpt.GetExchangeCompleted -= _proxyMainRpt_GetExchangeCompleted;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out  mListContainer, true))
                {
                    // Only the first container is used. Its getExchangemaster rows fill the combo
                    // box, showing the CODE member.
                    cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mListContainer[0].ListItem);
                    cbcExchange.DisplayMember = "CODE";
                }
            }
        }
        void _proxymis_getTransBillDataCheckDetailsCompleted(object sender, getTransBillDataCheckDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            _proxymis.getTransBillDataCheckDetailsCompleted -= _proxymis_getTransBillDataCheckDetailsCompleted;
            try
            {
                // Grids change only when ErrorHandle accepts the error and Execute succeeds.
                // Otherwise the previous rows stay.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mListContainer, true))
                    {
                        // The container order matters: index 0 holds the summary rows and index 1
                        // holds the detail rows. A result with fewer than two containers throws,
                        // and the exception is caught and logged below.
                        listtranssumdata = DeCompressor.Execute<List<TransSum>>(mListContainer[0].ListItem);
                        listtransbilldata = DeCompressor.Execute<List<TransBill>>(mListContainer[1].ListItem);
                    }
                }
            }
            catch (Exception exc)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion -- Service Events --
        public new string GetTitle()
        {
            return "Transaction + Bill Data Comparision";
        }
        /// <summary>
        /// Used to set Default Focus
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtfrom; }
        }
        /// <summary>
		/// Releases all Service connections that are related to the Particular User control
		/// </summary>
		public new void Dispose()
        {
            if (_proxyMainRpt != null)
            {
                _proxyMainRpt.Abort();
                _proxyMainRpt.GetExchangeCompleted -= _proxyMainRpt_GetExchangeCompleted;
                _proxyMainRpt = null;
            }
            if (_proxymis != null)
            {
                _proxymis.Abort();
                _proxymis.getTransBillDataCheckDetailsCompleted -= _proxymis_getTransBillDataCheckDetailsCompleted;
                _proxymis = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            // The double-click handler is removed before grVwTransBill is nulled, since the view
            // cannot be reached afterwards.
            grVwTransBill.RowDoubleClick -= new RowDoubleClickEventHandler(grVwTransBill_RowDoubleClick);
            lcFieldHeader = null; lnColumnWidth = null; lcDataType = null; lcFieldName = null; lcColumnVisible = null;
            lcColumnSummary = null; strReoprtHeader = null; lstShortcutInfo = null; mListContainer = null;
            ListGrid = null; ListsheetNames = null;
            oBillDataContext = null; lstExchange = null; lstClient = null;
            // ItemsSource is cleared on both grids before their fields are nulled, so the grids
            // release the row lists.
            grdTransBill.ItemsSource = null;
            grdTransSum.ItemsSource = null;
            grdColumnGenerate = null; ZoomBill = null; oClientBill = null;
            LayoutRoot = null;
            cbcExchange = null;
            dtfrom = null;
            dtto = null;
            btnbasic = null;
            dxInspTabControl = null;
            grdTransSum = null;
            grdTransBill = null;
            grVwTransBill = null;
        }
    }
}
