/*
 * Runs one tab control in one of two modes, picked by the option name given to the constructor.
 * Option "brGeneralDed1457" builds a multi-grid screen that computes position transfers, uploads
 * the rows chosen for square-off and saves them. Every other option shows a bill summary grid with
 * refresh, SMS, print, Excel and zoom actions. The constructor runs PageLoader for layout, columns
 * and default dates, then ButtonNavigation to wire the toolbar delegates, then the shortcut list.
 * Every server request goes through a service client from ServiceFactory; its Completed handler
 * unsubscribes itself, clears IsLoading and fills grids from DeCompressor-unpacked results. Fields
 * carry state between these asynchronous steps, such as the settlement filter from ExchDetail and
 * the uploaded file name; Dispose unhooks, aborts and nulls them.
 */
#region Using Directives

using System;
using System.IO;
using System.Windows;
using System.Linq;
using System.Reflection;
using System.Windows.Input;
using System.ComponentModel;
using System.Windows.Controls;
using AppControls;
using Model;
using System.Collections.Generic;
using FenraTo.MainReport;
using FenraTo.QueryDataProxy;
using DevExpress.Xpf.Editors;
using FenraTo.MainReports;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors.Settings;
using FenraTo.Import;

#endregion Using Directives

namespace FenraTo.QuanevoData.BillSummary
{
    public partial class BillSummaryComb : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Snapshot of leExchBookType's item list taken in dtTxnDt_Validate, used only to count
        /// rows whose OP_DATE matches a newly typed transaction date.
        /// </summary>
        List<getSettlementMaster> _ListFilled;
        private Uploader objUploader;
        /// <summary>
        /// Number of settlement rows matching the new date and one of the groups NM, NN or RN; zero
        /// forces a reload of the settlement list.
        /// </summary>
        int _TotalCount = 0;
        /// <summary>
        /// Settlement filter text produced by ExchDetail with its table prefix rewritten to
        /// "Billsum"; an empty value makes fnRefreshClick refuse to run and report that no exchange
        /// was selected.
        /// </summary>
        string tcTempSettlement = string.Empty;
        /// <summary>
        /// Result zip name of the last bill summary with ".txt" removed; joined with the chosen
        /// print file name when a Dos Preview file is requested.
        /// </summary>
        string vZipFileName = string.Empty;
        /// <summary>
        /// Pipe-joined print request: output type, copies, company text, transaction date and
        /// ledger date, in that order, built by getBillSummary and split again by position in
        /// _lowebServer_BillSummaryCompleted.
        /// </summary>
        string _lcDosCondition = string.Empty;
        /// <summary>
        /// Mode selector passed to the constructor; compared against "brGeneralDed1457" and
        /// "brQuanevoData160" throughout to choose layout, columns, handlers and titles.
        /// </summary>
        string OptionName = string.Empty;
        string lcFilter = string.Empty;
        /// <summary>
        /// Name under which Saveclick uploads the compressed square-off rows; the same name is sent
        /// to the save service after the upload finishes so the server can find the file.
        /// </summary>
        string lcSebimtfothtrffile = string.Empty;
        /// <summary>
        /// Document number shown in txtDoc, rebuilt by SeriesTagSetting from the series code and
        /// the next voucher number.
        /// </summary>
        string lcSeriesCode = string.Empty;
        string tcProducttype = string.Empty;
        string tcExchangecode = string.Empty;
        string tcBooktypecode = string.Empty;
        string tcSqExchangecode = string.Empty;
        string tcSqbooktypcode = string.Empty;
        /// <summary>
        /// Six parallel pipe-separated column specs (header, width, type, field, visibility,
        /// summary) reused for every grid; each Generate call reads them position by position, so
        /// all six must hold the same number of entries.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcExchange = string.Empty;
        /// <summary>
        /// Bill filter sent to the bill summary service; copied from tcTempSettlement at every
        /// refresh.
        /// </summary>
        string tcBillsumfilter = string.Empty;
        /// <summary>
        /// Ledger filter sent with the bill filter; filled only when the residual JV option is
        /// ticked, otherwise left empty.
        /// </summary>
        string tcLedgersumfilter = string.Empty;
        string tcBackend = string.Empty;
        string tcDbfalias = string.Empty;
        /// <summary>
        /// Report header text shared by Excel export and ReportHeaderGeneration; pipe characters
        /// split it into header lines.
        /// </summary>
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        /// <summary>
        /// Transaction and ledger dates as dd/MM/yyyy strings, captured only for the Dos Preview
        /// request string.
        /// </summary>
        string TranDate = string.Empty;
        string LedgerDate = string.Empty;
        string lcExchangevalue = string.Empty;
        string lcBranchValue = string.Empty;
        string lcFirmvalue = string.Empty;
        string _ProductValue = string.Empty;
        /// <summary>
        /// Zoom fields filled from the selected bill summary row by ZoomOption and then handed to
        /// the client bill or financial statement screens.
        /// </summary>
        string loFinancialZoom = string.Empty;
        string loDerCashSegment = string.Empty;
        string loExchangeCode = string.Empty;
        string loBookType = string.Empty;
        string loDateTrans = string.Empty;
        string loAccountCode = string.Empty;
        string loSpecial = string.Empty;
        string loAccountName = string.Empty;
        string loAccType = string.Empty;
        string tcMainString = string.Empty;
        string Fieldname = string.Empty;
        string FileName = string.Empty;
        /// <summary>
        /// Posting flag returned by the last bill summary; when it is 1 ZoomClientBill passes the
        /// settlement filter as the cash string, otherwise an empty string.
        /// </summary>
        int nCclposting = 1;
        /// <summary>
        /// Gate for the Ctrl+Enter zoom in vwBillSmry_KeyUp; the handler only zooms while this is
        /// true.
        /// </summary>
        bool _CtrlPressed = false;
        /// <summary>
        /// Base name (no extension) of the zip returned by the position computation; handed back to
        /// the save call so the server can pair the save with that computation.
        /// </summary>
        string tcSebimtfMainxmlfile = string.Empty;
        DateTime tdEnddate = DateTime.Today;
        DateTime tdStartDate = DateTime.Today;
        /// <summary>
        /// Payout date override for the ledger-upto date; the settlement handler replaces it only
        /// when it already holds a value.
        /// </summary>
        DateTime? mPayoutDate = default(DateTime?);
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Settlement rows from the latest settlement master result; in the transfer mode it is
        /// later narrowed to the NM, NW, NN and RN groups.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = null;
        /// <summary>
        /// Selection criteria offered in cboSelectionCriteria; every flag sent to the server is
        /// found by searching the combo's text for one of these exact strings, so renaming an item
        /// changes which flag is set.
        /// </summary>
        private List<GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// Shortcut rows shown in the shortcut help grid: action, key, description and, for SMS, a
        /// right tag.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Rows of grd6 captured at save time and serialized into the uploaded file.
        /// </summary>
        private List<SEBIMTFPosOthTrns> mTemp = new List<SEBIMTFPosOthTrns>();
        /// <summary>
        /// SMS rows handed to the SMS dialog; the field is cleared straight after the grid takes
        /// the list.
        /// </summary>
        private List<SMSSEND> _lcSortedList = null;
        FinancialGridFilter objFinGridFilterCriteria = new FinancialGridFilter();
        NotionalPrfLossFilterCriteria oBillDataContext = new NotionalPrfLossFilterCriteria();
        BillSummaryMod mSelectedRecord = new BillSummaryMod();
        List<getSettlementMaster> lstExchange = new List<getSettlementMaster>();
        List<getClientlisttable> lstClient = new List<getClientlisttable>();
        List<SEBIMTFPosTrns> _SEBIMTFPosTrns = new List<SEBIMTFPosTrns>();
        List<SEBIMTFExistingposn> _SebiMTFexistingPos = new List<SEBIMTFExistingposn>();
        List<SEBIMTFFundedStock> _SEBIMTFFundedStock = new List<SEBIMTFFundedStock>();
        List<SEBIMTFCollateral> _SEBIMTFCollateral = new List<SEBIMTFCollateral>();
        List<SEBIMTFNormalStock> _SEBIMTFNormalStock = new List<SEBIMTFNormalStock>();
        List<SEBIMTFSpanMargin> _SEBIMTFSpanMargin = new List<SEBIMTFSpanMargin>();
        List<SEBIMTFPOAStocks> _SEBIMTFPoaStock = new List<SEBIMTFPOAStocks>();
        /// <summary>
        /// Result containers from the transfer services; each index holds one fixed result set, so
        /// the order of reads in the completion handlers must match the server's order.
        /// </summary>
        List<ListContainer> mListContainer = null;
        List<SEBIMTFPosOthTrns> _SEBIMTFPosOthTrns = new List<SEBIMTFPosOthTrns>();
        /// <summary>
        /// Containers from the cash bank details call: series, products, narrations and, when
        /// present, saved screen settings at index 3.
        /// </summary>
        List<ListContainer> mCashBankDetails = null;
        List<GetProductMaster> listProduct = new List<GetProductMaster>();
        List<GetProductMaster> lstcboProduct = new List<GetProductMaster>();
        List<BillSummaryMod> _BillSmry = null;
        /// <summary>
        /// Grids and sheet names for the multi-sheet Excel export; the two lists are filled in step
        /// so each grid lines up with its sheet name.
        /// </summary>
        List<DevExpress.Xpf.Grid.GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        LDSendSMS gcSMS = null;
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        BillPrintOption usrBillPrintOption = null;
        /// <summary>
        /// Column builder that turns the six pipe-separated specs into grid columns; a fresh
        /// instance is made each time GridColumnGenerator runs.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        ClientBillZoom sClientBillZoom = new ClientBillZoom();
        FinanceScreen sRepWndFinScr = null;
        ClientBill oClientBill = null;
        GetSaveSEBI_MTFPosTransfer _lstSEBI_MTFPosTransfer = new GetSaveSEBI_MTFPosTransfer();
        /// <summary>
        /// Service client fields; _lowebServer is replaced by every call that needs the data
        /// service, so at any moment it refers only to the most recently created client.
        /// </summary>
        MainReportProxy.MainReportsServiceClient _loWebServer = null;
        QuanevoDataServiceClient _lowebServer = null;
        ReportDataProxy.MyServiceClient loWebSrv = null;
        DayToDayProxy.DayToDayServiceClient loDayToDayProxy = null;
        AddonProxy.AddonServiceClient mOptionHistory = null;
        #endregion

        #region Constructor

        /// <summary>
        /// Takes the option name that fixes the mode for the control's whole life; it must be
        /// stored before PageLoader and ButtonNavigation run, since both branch on it.
        /// </summary>
        public BillSummaryComb(string OptionName)
        {
            // Only the bill summary mode gets the "Bill Summary" tab header; the transfer mode
            // keeps whatever header the base class supplies.
            if (OptionName != "brGeneralDed1457")
            {
                ActAsTabControl = true;
                TabHeader = "Bill Summary";
            }
            ActAsTabControl = true;
            InitializeComponent();
            // Points the base control's action bar at navCrud so the toolbar delegates set in
            // ButtonNavigation are the ones used.
            _CurrActionControl = navCrud;
            this.OptionName = OptionName;
            // Layout and data loading come first, then toolbar wiring, then the shortcut list,
            // because the navigation setup reads the visibility choices made here.
            PageLoader();
            ButtonNavigation();
            RolesFlipInitalized();
        }

        #endregion Constructor

        #region Form Load

        /// <summary>
        /// Sets up the screen for the current mode: in the transfer mode it reveals the extra
        /// panels, fills the criteria list and starts loading series, products and narrations; in
        /// both modes it builds grid columns and sets default dates.
        /// </summary>
        private void PageLoader()
        {
            if (OptionName == "brGeneralDed1457")
            {
                // The JV and clear-balance items belong to the bill summary mode and are collapsed
                // here, while the date, criteria, grid and flip panels used by the transfer are
                // shown.
                lytJV.Visibility = lytClearBalance.Visibility = Visibility.Collapsed;
                lytExchBookType1.Visibility = lytLegDate.Visibility = lytT1SqDt.Visibility = lytFundStkDt.Visibility = lytVarMktDt.Visibility =
                lytVouchDt.Visibility = layDet1.Visibility = layCrud.Visibility = laySelecCri.Visibility = laySpanmargin.Visibility =
                layPOAStocks.Visibility = laySplitDet.Visibility = layOpenPosSq.Visibility = Visibility.Visible;
                lgsebimtfpos.Visibility = layoutFlip.Visibility = Visibility.Visible;
                // Stacks the date and exchange groups vertically to fit the extra editors of the
                // transfer mode.
                lyDateCrit.Orientation = layExch.Orientation = Orientation.Vertical;

                // The transfer mode offers settings and save but no print or SMS; save stays
                // disabled until a computation returns data.
                navCrud.ShowSettings = true;
                navCrud.ShowPrint = navCrud.ShowSMS = false;
                navCrud.ShowSave = true;

                layoutFlip.HorizontalAlignment = System.Windows.HorizontalAlignment.Right;
                // Moves the flip panel into place over the right-aligned layout group.
                lyFlipper.Margin = new Thickness(-288, 44, 0, 0);
                layExch.Header = "Sq Off Exch/JV Details";
                lytLegDate.Label = "Financial Upto";
                // Report codes for the six grid views are assigned here; they are passed as given
                // and not interpreted in this control.
                vwBillSmry.ReportCode = "739";
                vwgrd2.ReportCode = "783";
                vwgrd3.ReportCode = "784";
                vwgrd4.ReportCode = "785";
                vwgrd5.ReportCode = "786";
                vwgrd6.ReportCode = "787";
                // Shows the grids as tabs instead of stacking them.
                layGrid.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Tabs;

                // Criteria are plain text items; the server flags are later read with Contains on
                // the combo text, so the wording here must stay identical to the strings tested in
                // CommandRefresh and objUploader_FileUploadCompleted.
                SelCri = new List<GetMarRiskMonitor>();
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include F&O Balance" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Margin A/c CR" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Clear Balance" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Net Purchase Greater then Credit" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Normal Stock" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Square off Sebi MTF First" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Apply ELM Rate on Normal Stock" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore ELM" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Margin Beneficiary Stocks" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore Margin Check" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Stop Further Buy Transfer" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Include Non-Eligible" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Funded Stock at Cost" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "SEBI MTF in both exchange" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Ignore Intraday Trades" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Mark SEBI MTF First" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Exclude Repledge" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "CTCL Sqoff Position Transfer" });
                // Display and value both use the criteria text, which is what the later Contains
                // checks read back.
                cboSelectionCriteria.DisplayMember = "Criteria";
                cboSelectionCriteria.ValueMember = "Criteria";
                cboSelectionCriteria.ItemsSource = SelCri;
                layGrid.Header = layGridHead.Header = "SEBI MTF Position";
                layGridHead2.Visibility = layGridHead3.Visibility = layGridHead4.Visibility = layGridHead5.Visibility = layGridHead6.Visibility = Visibility.Visible;
                layGridHead2.Header = "Existing Positions";
                layGridHead3.Header = "Funded Stock";
                layGridHead4.Header = "Collateral";
                layGridHead5.Header = "Normal Stock";
                layGridHead6.Header = "Sq. Off Position";
                laySpanmargin.Header = "Span Margin";
                layPOAStocks.Header = "POA Stocks";
                laySplitDet.Header = "Split Details";
                layOpenPosSq.Header = "Open Pos Sq Off";
                // Changing the series rebuilds the voucher number and document number through
                // SeriesTagSetting.
                leSeries.SelectedIndexChanged += leSeries_SelectedIndexChanged;

                // Requests series, products, narrations and saved settings for the transfer
                // screen; the reply arrives in loWebSrv_CashBankPayDetailsCompleted, which clears
                // IsLoading.
                loDayToDayProxy = ServiceFactory.CreateDayToDayClient();
                IsLoading = true;
                // Detaches the popup-closed handler from both exchange editors, so in this mode
                // closing a popup does not rebuild the settlement filter.
                leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
                leExchBookType1.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
                loDayToDayProxy.CashBankPayDetailsCompleted += loWebSrv_CashBankPayDetailsCompleted;
                loDayToDayProxy.CashBankPayDetailsAsync("SEBIJV", "ADD", null);
            }
            // Columns are built in both modes before any data arrives, so the grids are ready when
            // the completion handlers assign their item sources.
            GridColumnGenerator();

            // All date editors start from the company system date, parsed strictly as dd/MM/yyyy
            // with the en-GB culture; a differently formatted value throws FormatException and
            // aborts construction.
            dtTxnDt.EditValue = dtT1SqDate.EditValue = dtFundStk.EditValue = dtVarMkt.EditValue = dtVoucher.EditValue = dtSpanDate.EditValue = dtPoaDate.EditValue = System.DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // The default ledger-upto date is the transaction date plus two days, moved forward
            // past a Sunday; for example a Friday gives Sunday, which becomes Monday, while a
            // Thursday gives Saturday and stays there.
            tdEnddate = dtTxnDt.DateTime;
            tdEnddate = tdEnddate.AddDays(2);
            while (tdEnddate.DayOfWeek.ToString().ToUpper() == "SUNDAY") { tdEnddate = tdEnddate.AddDays(1); }
            dtLedgerupto.EditValue = tdEnddate;
            // The ledger-upto editor cannot go past the end of the financial year.
            dtLedgerupto.MaxValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }

        #endregion Form Load

        #region Navigation

        /// <summary>
        /// Connects toolbar buttons to this control's actions; every delegate returns true to the
        /// navigation bar after running its action.
        /// </summary>
        private void ButtonNavigation()
        {
            // In the transfer mode Refresh runs the date-checked computation; in the bill summary
            // mode it reloads the bill summary with the "Refresh" option.
            if (OptionName == "brGeneralDed1457")
                navCrud.RefreshFunc = CommandRefresh;
            else
            {
                navCrud.RefreshFunc = () => { fnRefreshClick("Refresh"); return true; };
            }
            navCrud.SMSFunc = () => { fnSmsClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelFunction(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrud.SaveFunc = () => { Saveclick(); return true; };

            // SMS, Save and Delete start disabled; the completion handlers enable them once there
            // is data to act on.
            navCrud.EnableButton(ButtonType.SMS, false);
            navCrud.EnableButton(ButtonType.Save, false);
            navCrud.EnableButton(ButtonType.Delete, false);
            // The settings button saves the current screen values as defaults through
            // CommandSaveSetting.
            navCrud.SettingsFunc = () => { CommandSaveSetting(); return true; };
        }

        #endregion Navigation

        #region RolesFlip

        /// <summary>
        /// Runs after the toolbar is wired; its only step is filling the shortcut help list.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }

        #endregion RolesFlip

        #region ShortcutKeyInfo

        /// <summary>
        /// Shortcut key binding.
        /// </summary>
        private void ShortCutBind()
        {
            // Each row lists the action name, its key combination and a description; the SMS row
            // also carries a fourth value.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS", STr4 = "SENDSMS" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Zoom", STr2 = "Alt + Enter", STr3 = "Zoom Option" });

            // Sends the rows to the shared shortcut help grid.
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion ShortcutKeyInfo

        #region Event Handler

        /// <summary>
        /// Rebuilds the voucher and document numbers whenever the series changes, including when
        /// the series list first loads and its index is set to 0.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SeriesTagSetting();
        }

        /// <summary>
        /// Shows the upload error message to the user; IsLoading is not cleared here.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }

        /// <summary>
        /// Reloads the settlement list when the transaction date changes and the loaded list has no
        /// matching rows, so the exchange choices always belong to the typed date.
        /// </summary>
        private void dtTxnDt_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {

            // Only reacts while the value is being changed, not on other validation passes.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.ValueChanging)
            {
                try
                {
                    if (leExchBookType != null)
                    {
                        // With no list loaded yet, the first date change triggers the first
                        // settlement load and clears any stale selection.
                        if (leExchBookType.ItemsSource == null)
                        {
                            leExchBookTypeLoad();
                            leExchBookType.EditValue = null;
                        }
                        else
                        {
                            _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;
                            // Counts loaded rows opening on the new date in groups NM, NN or RN;
                            // for example, if every row opens on the old date the count is 0 and
                            // the list is fetched again for the new date.
                            _TotalCount = _ListFilled.Where(p => p.OP_DATE.Equals(dtTxnDt.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                            if (_TotalCount == 0)
                            {
                                leExchBookTypeLoad();
                                leExchBookType.EditValue = null;
                            }
                        }
                    }
                }
                catch (Exception f)
                {
                    // A failure here is written to the error log and only the loading flag is
                    // reset; the user sees no message.
                    IsLoading = false;
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(f.Message, f.StackTrace, MethodInfo.GetCurrentMethod().Name);
                }
            }
        }

        /// <summary>
        /// Rebuilds the settlement filter from the ticked rows when the exchange popup closes, or
        /// warns when no list has been loaded.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (leExchBookType.ItemsSource != null)
            {
                ExchDetail();
            }
            else
            {
                MessageHelper.Show("Exchange & Settlement Details not Selected");
            }
        }

        /// <summary>
        /// Double-click zoom is offered only in the bill summary mode, where rows are bill summary
        /// records.
        /// </summary>
        private void vwBillSmry_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (OptionName == "brQuanevoData160")
            {
                ZoomClientBill();
            }
        }

        private void vwBillSmry_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
        }

        /// <summary>
        /// Ctrl+Enter opens the client bill zoom for the selected row in the bill summary mode,
        /// using the _CtrlPressed flag as the Ctrl test.
        /// </summary>
        private void vwBillSmry_KeyUp(object sender, System.Windows.Input.KeyEventArgs e)
        {

            if (e.Key == Key.Return && _CtrlPressed)
            {
                if (OptionName == "brQuanevoData160")
                {
                    ZoomClientBill();
                }
            }

        }

        /// <summary>
        /// Receives the chosen print options from the print dialog, closes the dialog and starts
        /// the matching bill summary output.
        /// </summary>
        private void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // The content is detached before closing so the option control is not left parented to
            // the closed window.
            dxWindow.Content = null;
            dxWindow.Close();
            // Maps the output index to its label: 0 Printer, 1 File, 2 Window Preview, 3 Dos
            // Preview; any other index gives an empty string, which getBillSummary ignores.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer"
                                       : _PrintOptionsSC.OutputIndex == 1 ? "File"
                                       : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview"
                                       : _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";
            // The label is passed both as the action and as the user state; getBillSummary
            // dispatches on the last argument.
            if (_PrintOptionsSC.PrintOption != null)
                getBillSummary(_PrintOptionsSC.cFileName, Convert.ToInt32(_PrintOptionsSC.NoofCopies), CurrentCompany.Telnofen.ToString(), _PrintOptionsSC.PrintOption, _PrintOptionsSC.PrintOption);
            else MessageHelper.Show("Output Type not Selected");
        }

        /// <summary>
        /// Disposes the print option control when its window closes and drops the window reference
        /// so a new one is made next time.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {
            usrBillPrintOption.Dispose();
            dxWindow = null;
        }

        #endregion Event Handler

        #region Button Click Event

        /// <summary>
        /// Shows the shortcut key help panel through the base control.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Uploads the square-off rows of grd6 as a compressed file after a confirmation; the
        /// actual save runs in objUploader_FileUploadCompleted once the upload ends.
        /// </summary>
        private void Saveclick()
        {
            // Saving needs either square-off rows or CTCL rows; with neither loaded the button
            // does nothing.
            if (grd6.ItemsSource != null || grdCtcl.ItemsSource != null)
            {
                // A debit account is required in the transfer mode unless the CTCL square-off
                // criterion is ticked.
                if (OptionName == "brGeneralDed1457" && !cboSelectionCriteria.Text.Contains("CTCL Sqoff Position Transfer"))
                {
                    if (string.IsNullOrEmpty(leClAccount.Text))
                    {
                        MessageHelper.Show("Debit a/c is not selected", "Validation", leClAccount);
                        return;
                    }
                }
                ErrorWindow.Result loResult = MessageHelper.Show("Do you want to save?", "Save", MsgBoxBtnType.YesNo);
                if (loResult == ErrorWindow.Result.Yes)
                {
                    IsLoading = true;
                    // Takes the grid's own list instance; a grid holding another list type yields
                    // null here.
                    mTemp = grd6.ItemsSource as List<SEBIMTFPosOthTrns>;
                    lcSebimtfothtrffile = "SebiMtfOthtrf.zip";
                    // Rows are serialized and compressed before upload, giving the byte array that
                    // becomes the file lcSebimtfothtrffile.
                    byte[] btSerialized = ServerSerialization.Client.Serialize(mTemp);
                    var cmpFile = DeCompressor.GetCompressedByteArray(btSerialized);
                    objUploader = new Uploader(lcSebimtfothtrffile, cmpFile);
                    objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                    // Removing the handler before adding it keeps exactly one completion
                    // subscription on the uploader.
                    objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    // IsLoading stays true from here until the save completes or the
                    // upload-completion handler catches an exception.
                    objUploader.StartUpload();
                }
            }
        }

        #endregion Button Click Event

        #region Custom Methods

        /// <summary>
        /// Proposes the next voucher from the chosen series and builds the document number from it;
        /// for LASTSERIESNO 41 and SERIESCODE "AB" the voucher is "42" and the document is "JV" +
        /// "AB   " + "0000042" = "JVAB   0000042".
        /// </summary>
        private void SeriesTagSetting()
        {
            int lnLastSeriesNo = 0;
            // Throws if no series is selected, since the selected item is cast and read without a
            // check.
            lnLastSeriesNo = Convert.ToInt32((leSeries.SelectedItem as getSeriesmaster).LASTSERIESNO);
            lnLastSeriesNo = lnLastSeriesNo + 1;
            txtvoucher.Text = lnLastSeriesNo.ToString();
            lcSeriesCode = "JV";
            // The series code is trimmed and padded to five characters, so longer codes are kept
            // whole and shorter ones get trailing spaces.
            lcSeriesCode += (leSeries.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
            // The voucher number is left-padded with zeros to seven digits.
            lcSeriesCode += txtvoucher.Text.Trim().PadLeft(7, '0');
            txtDoc.Text = lcSeriesCode;
        }

        /// <summary>
        /// Checks the transaction and voucher dates against the company periods, collects every
        /// criterion and date, then starts two independent server computations whose results fill
        /// the transfer grids.
        /// </summary>
        private bool CommandRefresh()
        {
            // Company period bounds are parsed strictly as dd/MM/yyyy; the global start/end bound
            // the transaction date and the financial start/end bound the voucher date.
            DateTime ldGlobalstdate = System.DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
            DateTime ldGlobalenddate = System.DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
            DateTime lddFinStdate = System.DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;
            DateTime lddFinEdate = System.DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")).Date;

            // The first failing check shows its message, moves focus to the offending editor and
            // returns false without calling the server.
            if (DateTime.Compare(ldGlobalstdate, dtTxnDt.DateTime) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTxnDt);
                return false;
            }
            else if (DateTime.Compare(dtTxnDt.DateTime, ldGlobalenddate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", dtTxnDt);
                return false;
            }
            else if (DateTime.Compare(lddFinStdate, dtVoucher.DateTime) > 0)
            {
                MessageHelper.Show("Voucher date does not fall within the Financial dates specified in Setup Parameters", "Transaction Date problem", dtVoucher);
                return false;
            }
            else if (DateTime.Compare(dtVoucher.DateTime, lddFinEdate) > 0)
            {
                MessageHelper.Show("Voucher date does not fall within the Financial dates specified in Setup Parameters", "Transaction Date problem", dtVoucher);
                return false;
            }

            else
            {
                // Throws if no product is selected; the product code and description are sent to
                // the computation.
                int tnproductcode = (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE;
                tcProducttype = (cboProduct.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION;
                DateTime tcTrandate = dtTxnDt.DateTime;
                // The previous trade and bank dates come from text boxes filled by the settlement
                // master result; if that result never arrived, parsing the empty text throws.
                DateTime lcPreTradeDate = System.DateTime.ParseExact(txtPreDate.Text, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lcPrebankDate = System.DateTime.ParseExact(txtBankPre.Text, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Each criterion becomes 1 or 0 by searching the combo text for its wording.
                int pnClBalIgn = cboSelectionCriteria.Text.Contains("Clear Balance") ? 1 : 0;
                DateTime ldLedgerupto = dtLedgerupto.DateTime;
                int pnCheckFutSauda = cboSelectionCriteria.Text.Contains("Include F&O Balance") ? 1 : 0;
                int tnLNormalValUse = cboSelectionCriteria.Text.Contains("Apply ELM Rate on Normal Stock") ? 1 : 0;
                DateTime ldVarMarginDate = dtVarMkt.DateTime;
                int pnLnIncNStk = cboSelectionCriteria.Text.Contains("Include Normal Stock") ? 1 : 0;
                int pnLnIgnCrCheck = cboSelectionCriteria.Text.Contains("Include Margin A/c CR") ? 1 : 0;
                DateTime ldT1SqDate = dtT1SqDate.DateTime;
                DateTime ldFundStkDate = dtFundStk.DateTime;
                // Defaults for the optional second settlement: empty book type and settlement -1
                // mean "none".
                int tcVallan = 0;
                string tcBooktype2 = "";
                int vallanrio = -1;

                // Without a loaded settlement list the computation cannot run.
                var getSettlementMaster = leExchBookType.ItemsSource as List<getSettlementMaster>;
                if (getSettlementMaster == null)
                {
                    MessageHelper.Show("Exchange & Settlement Details not Selected");
                    return false;
                }
                // Only rows ticked through NSelect count, in list order.
                getSettlementMaster = getSettlementMaster.Where(item => item.NSelect == true).ToList();
                // The first ticked row gives the primary exchange, book type and settlement; a
                // second ticked row supplies the second book type and settlement. For ticked rows
                // (A, NN, 10) and (A, NW, 10) the call gets book type NN and settlement 10 plus
                // second book type NW and settlement 10; a second row on another exchange stops
                // the run.
                if (getSettlementMaster != null && getSettlementMaster.Count > 0)
                {
                    tcExchangecode = getSettlementMaster[0].EXCHCODE;
                    tcBooktypecode = getSettlementMaster[0].GROUPCODE;
                    tcVallan = getSettlementMaster[0].VALLAN;
                    if (getSettlementMaster.Count > 1)
                    {
                        tcBooktype2 = getSettlementMaster[1].GROUPCODE;
                        vallanrio = getSettlementMaster[1].VALLAN;
                        if (tcExchangecode != getSettlementMaster[1].EXCHCODE)
                        {
                            MessageHelper.Show("Exchange selection both exchanges should be same", "Exchange Selection", leExchBookType);
                            return false;
                        }
                    }
                }

                // Square-off values start from the selected item of the second editor and are
                // overwritten below by its ticked rows when any are ticked.
                tcSqExchangecode = (leExchBookType1.SelectedItem as getSettlementMaster).EXCHCODE;
                tcSqbooktypcode = (leExchBookType1.SelectedItem as getSettlementMaster).GROUPCODE;
                int vallanRio = (leExchBookType1.SelectedItem as getSettlementMaster).VALLAN;

                DateTime tddRejDate = dtSpanDate.DateTime;
                int tnSqOffMtfFirst = cboSelectionCriteria.Text.Contains("Square off Sebi MTF First") ? 1 : 0;
                int lsp_included = cboSelectionCriteria.Text.Contains("Include Margin Beneficiary Stocks") ? 1 : 0;
                DateTime dPoaDate = dtPoaDate.DateTime;
                int Incl_None = cboSelectionCriteria.Text.Contains("Include Non-Eligible") ? 1 : 0;
                int pnFundStockCost = cboSelectionCriteria.Text.Contains("Funded Stock at Cost") ? 1 : 0;
                int pnbBothExc = cboSelectionCriteria.Text.Contains("SEBI MTF in both exchange") ? 1 : 0;
                int tnExcRepledge = cboSelectionCriteria.Text.Contains("Exclude Repledge") ? 1 : 0;
                int ctcl_sqoff = cboSelectionCriteria.Text.Contains("CTCL Sqoff Position Transfer") ? 1 : 0;
                DateTime ldGlobalstartdate = System.DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                // The buy and utilisation panels are hidden for a new computation; they reappear
                // only after a successful save.
                laySebiMtfBuy.Visibility = laySebiMtfUtl.Visibility = Visibility.Collapsed;
                // The CTCL panel is shown only when that criterion is ticked.
                if (ctcl_sqoff == 1)
                    layCtCl.Visibility = Visibility.Visible;

                string tcSqBooktype2 = "";
                int sqVallanrio = -1;
                // Same selection rule for the square-off editor: first ticked row is primary, an
                // optional second ticked row must share its exchange.
                getSettlementMaster = leExchBookType1.ItemsSource as List<getSettlementMaster>;
                getSettlementMaster = getSettlementMaster.Where(item => item.NSelect == true).ToList();
                if (getSettlementMaster != null && getSettlementMaster.Count > 0)
                {
                    tcSqExchangecode = getSettlementMaster[0].EXCHCODE;
                    tcSqbooktypcode = getSettlementMaster[0].GROUPCODE;
                    vallanRio = getSettlementMaster[0].VALLAN;
                    if (getSettlementMaster.Count > 1)
                    {
                        tcSqBooktype2 = getSettlementMaster[1].GROUPCODE;
                        sqVallanrio = getSettlementMaster[1].VALLAN;
                        if (tcSqExchangecode != getSettlementMaster[1].EXCHCODE)
                        {
                            MessageHelper.Show("SQ off Exchange selection both exchanges should be same", "SQ off Exchange Selection", leExchBookType1);
                            return false;
                        }
                    }
                }

                // Loading flag and flip timer stay on until
                // _lowebServer_SebimtfSaudatransferCompleted clears them.
                base.IsLoading = true;
                myFlipper.StartTimer();
                // The first call computes the position transfer and its seven-plus result sets;
                // its handler fills the main grids and enables Save.
                _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                _lowebServer.SebimtfSaudatransferCompleted += _lowebServer_SebimtfSaudatransferCompleted;
                _lowebServer.SebimtfSaudatransferAsync(tnproductcode, tcProducttype, tcTrandate, lcPreTradeDate, lcPrebankDate, pnClBalIgn,
                    ldLedgerupto, pnCheckFutSauda, tnLNormalValUse, ldVarMarginDate, pnLnIncNStk, pnLnIgnCrCheck, ldT1SqDate, tcExchangecode,
                    tcBooktypecode, tcVallan, tcSqExchangecode, tcSqbooktypcode, vallanRio, ldGlobalstartdate, ldFundStkDate, tddRejDate,
                    lsp_included, dPoaDate, Incl_None, pnFundStockCost, tnSqOffMtfFirst, pnbBothExc, tnExcRepledge, ctcl_sqoff,
                    tcBooktype2, vallanrio, tcSqBooktype2, sqVallanrio, null);

                // The second call runs on a fresh client, so _lowebServer now refers to this
                // client while the first call is still pending; its handler fills grd6 only when
                // rows come back.
                int pnignoreMarginchk = cboSelectionCriteria.Text.Contains("Ignore Margin Check") ? 1 : 0;
                _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                _lowebServer.SebimtfSaudaothtransferCompleted += _lowebServer_SebimtfSaudaothtransferCompleted;
                // Passes product code 0 and the fixed padded product text "NORMAL    " together
                // with the same exchange selections and the margin-check and both-exchange flags.
                _lowebServer.SebimtfSaudaOthtransferAsync(0, "NORMAL    ", tcExchangecode, tcBooktypecode,
                    tcVallan, tcSqExchangecode, tcSqbooktypcode, vallanRio, pnignoreMarginchk, pnbBothExc, tcBooktype2, vallanrio, tcSqBooktype2, sqVallanrio, null);
                // True tells the navigation bar the refresh was started, not that it succeeded.
                return true;
            }
        }

        #region Column Generator

        /// <summary>
        /// Builds the grid columns for the current mode; each Generate call reads the six
        /// pipe-separated specs entry by entry and applies them to one grid.
        /// </summary>
        private void GridColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            // The transfer mode builds columns for all of its grids; the bill summary mode builds
            // only grdBillSmry.
            if (OptionName == "brGeneralDed1457")
            {
                // Main position grid: 36 text columns of client hierarchy followed by 23
                // two-decimal numeric columns, with only the numeric columns summed.
                lcFieldHeader = "Client Code|Client Name|Br Code|Family|Termcode|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Br Name|Family Name|Sub Family Name|Dealer Name|Team Leader Name|Introducer Name|Relationship Name|Natinal Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|Br Code 1|Finance DrCr|SEBI MTF Dr-Cr|Cash Margin|F&O Margin|Position Trf|MTM Loss|Non-Eligible Cr|Gross Exposure|Gross exposure W/O Normal Stock|Sq off Credit|T-1 DrCr|Collateral|Normal Collateral|Stk Collateral|Normal Stk|Non-Normal Stk|SEBI Fin DrCr|Funded Stock|Var Margin|Ledger DR/Cr|Utilization|JV Transfer|Stock Transfer";
                lnColumnWidth = "100|220|70|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CBRANCHCODE1|NFINDRCR|NSEBIMTFFINAMT|NCASHMARGIN|NFOMARGIN|NPOSITIONS|NMTMLOSS|nFindifferencetoadd|NNETAVAILABLE|nNetstkavailable|NSQOFFVALUE|NTLESS1DRCR|NFDCOLLATERAL|NNORMALCOLLATERAL|NSTOCKCOLLATERAL|NNORMALSTOCK|NNONNORMALSTOCK|NSEBICREDIT|NFUNDEDSTOCK|NVARMARGIN|NPRODFINAMT|nNettransfer|nJvTransfer|nNetStktransfer";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                // The same grdBillSmry is reused in both modes, so its columns depend entirely on
                // the mode chosen at construction.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBillSmry, "", false, "", "");


                // Existing positions grid: client hierarchy, scrip code and name, then quantities,
                // rates and values.
                lcFieldHeader = "Client code|Client name|Branch code|Family|Termcode|Subfamily|Dealercode|Teamleader|Introducercode|Relationshipcode|Regioncode|Regionname|Zonalcode|Zonalname|Branchname|Familyname|SubFamilyname|Dealername|Teamleadername|Introducername|Relationshipname|Nationalheadcode|Nationalheadname|Regionalheadcode|Regionalheadname|Regionalmanagercode|cRegionalmanagername|cAreamanagercode|cAreamanagername|cBranchmanagercode|Branchmanagername|Clusterheadcode|Clusterheadname|Teammanagercode|Teammanagername|Scrip Code|Scrip Name|Orignal Sebi MTF Qty.|Market Rate|Sold Qty.|ELM Percentage|Square-off Qty|Square-Off Value|Net Quantity|Net Value|MTM Loss";
                lnColumnWidth = "80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|80|80|80|80|80|80|80|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CSCRIPCODE|CSCRIPNAME|NORIGNALSEBIMTFQTY|NMARKETRATE|NSOLDQTY|NELMPERCENTAGE|NSQOFFQTY|NSQOFFVALUE|NNETQUANTITY|NNETVALUE|NMTMLOSS";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grd2, "", false, "", "");

                // Funded stock grid.
                lcFieldHeader = "Client code|Client name|Branch code|Family|Termcode|Subfamily|Dealercode|Teamleader|Introducercode|Relationshipcode|Regioncode|Regionname|Zonalcode|Zonalname|Branchname|Familyname|SubFamilyname|Dealername|Teamleadername|Introducername|Relationshipname|Nationalheadcode|Nationalheadname|Regionalheadcode|Regionalheadname|Regionalmanagercode|cRegionalmanagername|cAreamanagercode|cAreamanagername|cBranchmanagercode|Branchmanagername|Clusterheadcode|Clusterheadname|Teammanagercode|Teammanagername|Scrip Code|Scrip Name|OS Stock|OS Stock Avg|Funded Stock|Var Margin";
                lnColumnWidth = "80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|80|80|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CSCRIPCODE|CSCRIPNAME|NOSSTOCK|NOSSTOCKAVG|NFUNDEDSTOCK|NVARMARGIN";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grd3, "", false, "", "");

                // Collateral grid.
                lcFieldHeader = "Client code|Client name|Branch code|Family|Termcode|Subfamily|Dealercode|Teamleader|Introducercode|Relationshipcode|Regioncode|Regionname|Zonalcode|Zonalname|Branchname|Familyname|SubFamilyname|Dealername|Teamleadername|Introducername|Relationshipname|Nationalheadcode|Nationalheadname|Regionalheadcode|Regionalheadname|Regionalmanagercode|cRegionalmanagername|cAreamanagercode|cAreamanagername|cBranchmanagercode|Branchmanagername|Clusterheadcode|Clusterheadname|Teammanagercode|Teammanagername|Scrip Code|Scrip Name|Market Rate|Quantity|Val Factor|Collateral|Stock Collateral|ELM Rate|T Times|FD Collateral";
                lnColumnWidth = "80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|80|80|80|80|80|80|80|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NQUANTITY|NVALFACTOR|NCOLLATERAL|NSTOCKCOLLATERAL|NELMRATE|NTTIMES|NFDCOLLATERAL";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grd4, "", false, "", "");

                // Normal stock grid.
                lcFieldHeader = "Client code|Client name|Branch code|Family|Termcode|Subfamily|Dealercode|Teamleader|Introducercode|Relationshipcode|Regioncode|Regionname|Zonalcode|Zonalname|Branchname|Familyname|SubFamilyname|Dealername|Teamleadername|Introducername|Relationshipname|Nationalheadcode|Nationalheadname|Regionalheadcode|Regionalheadname|Regionalmanagercode|cRegionalmanagername|cAreamanagercode|cAreamanagername|cBranchmanagercode|Branchmanagername|Clusterheadcode|Clusterheadname|Teammanagercode|Teammanagername|Scrip Code|Scrip Name|Market Rate|Quantity|ELM Rate|Val Factor|T Times|Collateral|Non Collateral";
                lnColumnWidth = "80|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|80|80|80|80|80|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NQUANTITY|NELMRATE|NVALFACTOR|NTTIMES|NCOLLATERAL|NNONCOLLATERAL";
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grd5, "", false, "", "");

                // Square-off grid; these field names use mixed case, so they must match the
                // property names of the square-off rows uploaded by Saveclick.
                lcFieldHeader = "Client code|Client name|Branch code|Scrip code|Scrip name|Exchcode|Booktype|Settlement|Buy Quantity|Sell Quantity|Buy Transfer|Sell Transfer|BSE Sq. off|NSE Sq. off";
                lnColumnWidth = "80|150|80|80|150|80|80|80|100|100|100|100|100|100";
                lcDataType = "C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2";
                lcFieldName = "cClientcode|cClientname|cBranchcode|cScripcode|cScripname|cExchcode|cBooktype|nSettlement|nBuyquantity|nSellquantity|nBuyTransfer|nSellTransfer|nBseSqoffexchange|nNseSqoffexchange";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grd6, "", false, "", "");

                // Split details and open position square-off share one column layout, filled from
                // the first two save result sets.
                lcFieldHeader = "Tran. Date|Exchange|Booktype|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Transaction #|Sub-Transaction #|Clear Exch|Clear Booktype Code|Clear Settlement|Booktype Code|Terminal|Parent Brok|Branch Code|Brok Per Cont|Inst Mark|Quantity|Runing Qty|Tot Qty|Net Qty|Ist Net Qty|IInd Net Qty|Ist Sq Qty|IInd Sq Qty|Market|Final Rate";
                lnColumnWidth = "100|70|110|80|100|150|90|150|80|80|70|120|80|100|100|60|70|80|80|90|90|90|90|90|90|90|90|90|100";
                lcDataType = "D|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|N|N|N2|N2";
                lcFieldName = "DTOFTRAN|CEXCHCODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NTRANSACTION|NSUBTRANS|CCLEAREXCHCODE|CCLEARBOOKTYPECODE|NCLEARVALLAN|CBOOKTYPECODE|STERMINAL|CPARENTBROKER|CBRANCHCODE|NBROKPERCONTRACT|NINSTMARK|NQUANTITY|NRUNQUANTITY|NTOTQUANTITY|NNETQUANTITY|NFIRNETQUANTITY|NSECNETQUANTITY|NFIRSQQTY|NSECSQQTY|NMARKET|FINAL_RAT1";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSplitDet, "", false, "", "");

                lcFieldHeader = "Tran. Date|Exchange|Booktype|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Transaction #|Sub-Transaction #|Clear Exch|Clear Booktype Code|Clear Settlement|Booktype Code|Terminal|Parent Brok|Branch Code|Brok Per Cont|Inst Mark|Quantity|Runing Qty|Tot Qty|Net Qty|Ist Net Qty|IInd Net Qty|Ist Sq Qty|IInd Sq Qty|Market|Final Rate";
                lnColumnWidth = "100|70|110|80|100|150|90|150|80|80|70|120|80|100|100|60|70|80|80|90|90|90|90|90|90|90|90|90|100";
                lcDataType = "D|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|N|N|N2|N2";
                lcFieldName = "DTOFTRAN|CEXCHCODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NTRANSACTION|NSUBTRANS|CCLEAREXCHCODE|CCLEARBOOKTYPECODE|NCLEARVALLAN|CBOOKTYPECODE|STERMINAL|CPARENTBROKER|CBRANCHCODE|NBROKPERCONTRACT|NINSTMARK|NQUANTITY|NRUNQUANTITY|NTOTQUANTITY|NNETQUANTITY|NFIRNETQUANTITY|NSECNETQUANTITY|NFIRSQQTY|NSECSQQTY|NMARKET|FINAL_RAT1";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdOpenPosSq, "", false, "", "");

                // Span margin grid: hierarchy columns plus one summed margin column.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Family|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Span Margin";
                lnColumnWidth = "100|150|80|80|80|80|80|80|80|80|80|150|80|150|150|150|150|150|150|150|150|80|150|80|150|80|150|80|150|80|150|80|150|80|150|120";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NSPANMARGIN";
                lcColumnVisible = "Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSpanmargin, "", false, "", "");

                // Pledged stock grid with rate, quantity and collateral values.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Family|Term Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Came|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Scrip Code|Scrip Name|Market Rate|Quantity|Elm Rate|Val Factor|T Times|Collateral|Non-Collateral";
                lnColumnWidth = "80|150|80|80|80|80|80|80|80|80|80|150|80|150|150|150|150|150|150|150|150|80|150|80|150|80|150|80|150|80|150|80|150|80|150|100|150|120|120|120|120|120|120|120";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NQUANTITY|NELMRATE|NVALFACTOR|NTTIMES|NCOLLATERAL|NNONCOLLATERAL";
                lcColumnVisible = "Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdPOAStocks, "", false, "", "");

                // Buy grid shown after save; "D" marks date columns, "N" whole numbers and "N2"
                // two-decimal numbers.
                lcFieldHeader = "Transaction|Sub Trans|Exch Code|Settlement|Booktype|Date Of Trans|Scrip Code|Scrip Name|Client Code|Client Name|Quantity|Buy Sell|Market|Final Rate|Del Qty|Special IND|Sauda Type|S Terminal|Original No|Decrement|Parent Broker|Havala Rate|Old Rate|Branch Code|Strike Price|Option Type|Brok Per Cont|Inst Mark|Product|Sub Brok1|Sub Brok2|Sub Brok3|Sub Brok4|Sq Of Exch|MTF Open|Clear Exch|Clear Booktype|Clear Vallan|SLBM Roll Over|Run Qty|Quantity|Amount|Net Availabe|MTF Qty|Utilization Amt";
                lnColumnWidth = "80|80|80|80|80|80|80|150|80|200|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100";
                lcDataType = "N|N|C|N|C|D|C|C|C|C|C|C|N2|N2|N2|C|C|C|N|C|C|N2|N2|C|N2|C|N2|N|N|N2|N2|N2|N2|C|N2|C|C|N|N|N2|N2|N2|N2|N|N2";
                lcFieldName = "TRANSACTION|SUBTRANS|EXCHCODE|VALLAN|EGROUP|DTOFTRAN|COMPCODE|CSCRIPNAME|OOWNCODE|CCLIENTNAME|QUANTITY|BUYSELL|MARKET|FINAL_RAT1|DELQTY|SPECIALIND|SAUDATYPE|STERMINAL|ORIGNALNO|DECREMENT|PARENTBROKER|HAVALA_RATE|OLDRATE|BRCODE|STRIKEPRICE|OPTIONTYPE|BROKPERCONTRACT|NINSTITUTIONALMARKER|NPRODUCTCODE|NSUBBROKRATE|NSUBBROKRATE1|NSUBBROKRATE2|NSUBBROKRATE3|CSQOFFEXCHANGE|NSEBIMTFOPENAMT|CCLEAREXCHCODE|CCLEARBOOKTYPECODE|NCLEARVALLAN|NSLBMROLLOVER|NRUNQTY|NQUANTITY|NAMOUNT|NNETAVAILABLE|NMTFQTY|nUtilizationamt";
                lcColumnVisible = "N|N|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|Y|Y|Y|N|N|Y|N|N|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSebiMtfBuy, "", false, "", "");

                // Utilisation grid; its headers name scrip and exchange columns while the fields
                // bound are the branch, family and term code fields of the position rows, so the
                // headers show those values.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Utilized Value";
                lnColumnWidth = "100|250|100|200|70|100";
                lcDataType = "C|C|C|C|C|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CTERMCODE|nNetStktransfer";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSebiMtfUtl, "", false, "", "");


                // CTCL grid; the "Default", "SEBI MTF" and "Jobbing" quantity headers are bound to
                // the rate, quantity and ELM rate fields of the rows it receives.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Default Qty|SEBI MTF Qty|Jobbing Qty";
                lnColumnWidth = "100|250|100|200|100|100|100";
                lcDataType = "C|C|C|C|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NQUANTITY|NELMRATE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdCtcl, "", false, "", "");

                // Product movement grid, shown after a save made with the CTCL criterion.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|B/S|Quantity|Market|Final_rat1";
                lnColumnWidth = "100|250|100|200|50|100|100|100";
                lcDataType = "C|C|C|C|C|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHCODE|NQUANTITY|NMARKET|FINAL_RAT1";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y|Y|Y";

                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdProdMove, "", false, "", "");
            }
            else
            {
                // Bill summary columns: client, bill, settlement and amount columns are visible
                // and the amount columns summed, while hierarchy, contact and SMS fields stay
                // hidden but exportable.
                lcFieldHeader = "Client Code|Client Name|Bill Number|Bill Date|Payin Date |Exch. Code|Book Type|Sett. No.|Prod.Code|Net Debit|Net Credit|Margin Dr.|Margin Cr.|Final Amount|Ledger Balance|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Send SMS|SMS Message|Mobile No|ISD No.|STD No|Tele No.1|Tele No.2|Tele No.3|Fax No.|Indicator|Total Value|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Manager Code|Regional Manager Name|Area Manager Code|Area Manager Name|Branch Manager Code|Branch Manager Name|Cluster Head Code|Cluster Head Name|Team Manager Code|Team Manager Name|Age|FII|Institute|Warehousing|NRI Client|UCC Client Category";
                lnColumnWidth = "100|210|100|100|75|100|100|70|70|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|150|100|150|150|150|150|150|150|150|150|100|150|100|150|100|150|100|150|100|150|100|150|100|150|70|80|80|80|80|120";
                lcDataType = "C|C|C|D|D|C|C|N|N|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|BILLNUMBER|BILLDATE|DSETTLEPAYDATE|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|NPRODUCTCODE|BILLDAMOUNT|BILLCAMOUNT|DRMARGIN|CRMARGIN|NFINVALUE|NLEDBALANCE|BRCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSENDSM|CSMSMESSAGE|CMOBILE|NISDNO|CSTDNO|CTELEPHONE1|CTELEPHONE2|CTELEPHONE3|CFAX|CINDICATOR|NVALUE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NAGE|FII|INSTITUTE|WAREHOUSING|NNRICLIENT|CUCCCLIENTCATEGORY";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdBillSmry, "", false, "", "");
            }
        }

        /// <summary>
        /// Sets up the account search window's columns; the specs are locals that shadow the fields
        /// of the same name, so the shared spec fields are left untouched.
        /// </summary>
        private void SearchColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                string lcFieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                string lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALID|CCOMMONBRANCHCODE";
                string lcColumnVisible = "Y|Y|Y|Y";
                string lnColumnWidth = "100|250|120|100";
                string lcDataType = "C|C|C|C";
                string lcColumnSummary = "N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception Ex)
            {
                MessageHelper.Show(Ex.Message);
            }
        }

        #endregion Column Generator

        #region Legder Bank Exchange Detailfill

        /// <summary>
        /// Fetches the exchange and settlement list for the typed transaction date after checking
        /// that date lies within the company's global period; the reply arrives in
        /// _loWebServer_getSettlementmasterCompleted.
        /// </summary>
        private void leExchBookTypeLoad()
        {

            _loWebServer = ServiceFactory.CreateMainReportsClient();
            DateTime loGlobalstartdate = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime loGlobalenddate = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // The displayed date is normalised to a four-digit year before strict dd/MM/yyyy
            // parsing.
            DateTime ldTranDate = DateTime.ParseExact(Helper.year4Dig((dtTxnDt).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // An out-of-range date only shows a message; no request is made and IsLoading stays as
            // it was.
            if (DateTime.Compare(ldTranDate, loGlobalstartdate) < 0)
            {
                MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem");
            }
            else if (DateTime.Compare(ldTranDate, loGlobalenddate) > 0)
            {
                MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem");
            }
            else
            {
                IsLoading = true;
                lcExchange = string.Empty;
                // The transfer mode asks for settlements with the "HOLIDAY" exchange argument; the
                // bill summary mode sends an empty one.
                if (OptionName == "brGeneralDed1457")
                    lcExchange = "HOLIDAY";
                _loWebServer.getSettlementmasterCompleted += _loWebServer_getSettlementmasterCompleted;
                _loWebServer.getSettlementmasterAsync(9, lcExchange, "", 0, ldTranDate, null);
            }
        }

        /// <summary>
        /// Builds the settlement filter text from the ticked exchange rows and renames its table
        /// prefix for the bill summary tables.
        /// </summary>
        private void ExchDetail()
        {
            tcExchangecode = string.Empty;
            tcBooktypecode = string.Empty;
            int lcValLan = 0;
            // Helper.ExchBookSettle also returns the first exchange, book type and settlement
            // through the out parameters.
            tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out lcValLan, "");
            if (tcTempSettlement != "")
            {
                // "FoSauda" must be replaced before "Sauda"; in the other order "FoSauda" would
                // become "FoBillsum" and the first replacement would never match.
                tcTempSettlement = tcTempSettlement.Replace("FoSauda", "Billsum");
                tcTempSettlement = tcTempSettlement.Replace("Sauda", "Billsum");
            }
        }

        #endregion Legder Bank Exchange Detailfill

        #region IsReadonly

        /// <summary>
        /// Locks or unlocks the criteria editors while a bill summary request is running, so the
        /// inputs cannot change before the result arrives.
        /// </summary>
        private void isReadonly(bool isReadOnly)
        {
            dtTxnDt.IsReadOnly = isReadOnly;
            dtLedgerupto.IsReadOnly = isReadOnly;
            leExchBookType.IsReadOnly = isReadOnly;
            chkResidualJV.IsReadOnly = isReadOnly;

        }

        #endregion IsReadonly

        #region fnRefreshClick

        /// <summary>
        /// Starts a bill summary load or print run; Option selects the service and is echoed back
        /// as the user state that the completion handler reads.
        /// </summary>
        private void fnRefreshClick(string Option)
        {
            // With residual JV ticked the adjustment option is 1 and the process code 3; unticked
            // both are 1 and the process code is 1.
            int tnRJVAdjOpt = chkResidualJV.IsChecked == true ? 1 : 0;
            int pnProcess = chkResidualJV.IsChecked == true ? 3 : 1;
            int tnClBalIgn = chkClearBalance.IsChecked == true ? 1 : 0;
            int fetch_client_file = 0;

            // The bill filter always uses the last settlement filter built by ExchDetail.
            tcBillsumfilter = tcTempSettlement;
            tcLedgersumfilter = string.Empty;
            tcBackend = "ORACLE";
            tcDbfalias = "BILLSUM";
            // With residual JV, the ledger filter is the bill filter with table and column names
            // renamed; for example "Billsum.Exchcode='A' and Billsum.Egroup='NN'" becomes
            // "ledger.exchange='A' and ledger.Booktype='NN'".
            if (tnRJVAdjOpt == 1)
            {
                tcLedgersumfilter = tcTempSettlement;
                tcLedgersumfilter = tcLedgersumfilter.Replace("Billsum", "ledger");
                tcLedgersumfilter = tcLedgersumfilter.Replace("Exchcode", "exchange");
                tcLedgersumfilter = tcLedgersumfilter.Replace("Egroup", "Booktype");
            }
            else
            {
                // Without residual JV the settlement filter is rebuilt from the current ticks
                // first.
                if (leExchBookType.ItemsSource != null)
                    ExchDetail();
                else
                    MessageHelper.Show("Exchange & Settlement Details not Selected");
                tcLedgersumfilter = string.Empty;
            }
            // An empty filter means no exchange rows are ticked, so nothing is requested.
            if (!string.IsNullOrEmpty(tcTempSettlement))
            {
                myFlipper.StartTimer();
                // Refresh and Dos Preview go to the data service; only Refresh empties the grid,
                // so a Dos Preview run leaves the shown data in place.
                if (Option == "Refresh" || Option == "Dos Preview")
                {
                    base.IsLoading = true;
                    isReadonly(true);
                    if (Option == "Refresh")
                        grdBillSmry.ItemsSource = null;
                    _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                    _lowebServer.BillSummaryCompleted += _lowebServer_BillSummaryCompleted;
                    _lowebServer.BillSummaryAsync(tcBackend, fetch_client_file, tcDbfalias, tnRJVAdjOpt, pnProcess,
                                            tcBillsumfilter, tcLedgersumfilter, dtLedgerupto.DateTime, tnClBalIgn,
                                            dtTxnDt.DateTime, Option);
                }
                else if (Option == "Window Preview")
                {
                    base.IsLoading = true;
                    isReadonly(true);
                    loWebSrv = ServiceFactory.CreateMyReportsClient();
                    loWebSrv.BillSummaryCompleted += loWebSrv_BillSummaryCompleted;
                    loWebSrv.BillSummaryAsync(tcBackend, fetch_client_file, tcDbfalias, tnRJVAdjOpt, pnProcess, tcBillsumfilter, tcLedgersumfilter, dtLedgerupto.DateTime, tnClBalIgn,
                   dtTxnDt.DateTime, null);
                }
            }
            else
            {
                MessageHelper.Show("Exchange & Settlement Details not Selected");
            }
        }

        #endregion fnRefreshClick

        #region fnSmsClick

        /// <summary>
        /// Opens the SMS dialog with one row per loaded bill summary client that has a mobile
        /// number, the send flag "Y" and a message, sorted by client name.
        /// </summary>
        private void fnSmsClick()
        {
            if (grdBillSmry.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Records the SMS action and its criteria in the option history service.
                mOptionHistory.OptionHistoryAsync("QuanevoData", "Bill Summary Details - SMS Click - Transaction Date : " + dtTxnDt.DisplayText + " Financial Upto: " + dtLedgerupto.DisplayText + " - Clear Balance : " + (chkClearBalance.IsChecked == false ? "No" : "Yes"), 160);
                gcSMS = new LDSendSMS();
                gcSMS.Width = 1060;
                gcSMS.Height = 600;
                gcSMS.nReportCode = 1;


                gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                _lcSortedList = null;
                // Each qualifying row becomes an SMS row pre-selected for sending with an empty
                // status.
                _lcSortedList = (((grdBillSmry.ItemsSource) as List<BillSummaryMod>).Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CSMSMESSAGE != "")).Select(a => new SMSSEND { CCLIENTCODE = a.CCLIENTCODE, CCLIENTNAME = a.CCLIENTNAME, CMOBILE = a.CMOBILE, CMESSAGE = a.CSMSMESSAGE, CSTATUS = "", NSelect = true }).OrderBy(a => a.CCLIENTNAME).ToList();
                gcSMS.GridControl.ItemsSource = _lcSortedList;
                // The dialog's grid keeps the list, so clearing the field only drops this
                // control's reference.
                _lcSortedList = null;
                gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();

            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data");
            }
        }

        #endregion fnSmsClick

        #region ExcelFunction

        /// <summary>
        /// Exports the loaded grids to Excel: in the transfer mode one workbook with a sheet for
        /// each grid that has data, otherwise a single bill summary sheet.
        /// </summary>
        private void ExcelFunction()
        {
            // The wait cursor is restored at the end of the branch that has data.
            this.Cursor = System.Windows.Input.Cursors.Wait;
            if (grdBillSmry.ItemsSource != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (OptionName == "brGeneralDed1457")
                {
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("DayToDay", "SEBI MTF Positions Transfer - Excel Click - Transaction Date : " + dtTxnDt.DisplayText + " Financial Upto: " + dtLedgerupto.DisplayText + " - Clear Balance : " + (chkClearBalance.IsChecked == false ? "No" : "Yes"), 1457);

                    // grdBillSmry is always the first sheet; every other grid is added only when
                    // it has an item source, with its sheet name added at the same position.
                    ListGrid = new List<DevExpress.Xpf.Grid.GridControl>();
                    ListsheetNames = new List<string>();
                    ListGrid.Add(grdBillSmry);
                    ListsheetNames.Add("SEBIMTFPosition");
                    if (grd2.ItemsSource != null)
                    {
                        ListGrid.Add(grd2);
                        ListsheetNames.Add("ExistingPositions");
                    }
                    if (grd3.ItemsSource != null)
                    {
                        ListGrid.Add(grd3);
                        ListsheetNames.Add("FundedStock");
                    }
                    if (grd4.ItemsSource != null)
                    {
                        ListGrid.Add(grd4);
                        ListsheetNames.Add("Collateral");
                    }
                    if (grd5.ItemsSource != null)
                    {
                        ListGrid.Add(grd5);
                        ListsheetNames.Add("NormalStock");
                    }
                    if (grd6.ItemsSource != null)
                    {
                        ListGrid.Add(grd6);
                        ListsheetNames.Add("SqOffPosition");
                    }
                    if (grdSplitDet.ItemsSource != null)
                    {
                        ListGrid.Add(grdSplitDet);
                        ListsheetNames.Add("SplitDet");
                    }
                    if (grdOpenPosSq.ItemsSource != null)
                    {
                        ListGrid.Add(grdOpenPosSq);
                        ListsheetNames.Add("OpenPosSq");
                    }
                    if (grdSpanmargin.ItemsSource != null)
                    {
                        ListGrid.Add(grdSpanmargin);
                        ListsheetNames.Add("Spanmargin");
                    }
                    if (grdPOAStocks.ItemsSource != null)
                    {
                        ListGrid.Add(grdPOAStocks);
                        ListsheetNames.Add("POAStocks");
                    }
                    if (grdSebiMtfBuy.ItemsSource != null)
                    {
                        ListGrid.Add(grdSebiMtfBuy);
                        ListsheetNames.Add("SebiMtfBuy");
                    }
                    if (grdSebiMtfUtl.ItemsSource != null)
                    {
                        ListGrid.Add(grdSebiMtfUtl);
                        ListsheetNames.Add("SebiMtfUtl");
                    }
                    if (grdCtcl.ItemsSource != null)
                    {
                        ListGrid.Add(grdCtcl);
                        ListsheetNames.Add("CtclSqoff");
                    }
                    // The pipe splits the header into lines in the exported sheet.
                    sRepHdr = "SEBI MTF POSITIONS TRANSFER FOR THE FINANCIAL YEAR  : " + CurrentCompany.FinancialYear + "|" + lcFilter + " Transaction Date : " + dtTxnDt.DisplayText + " Financial Upto: " + dtLedgerupto.DisplayText;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "SEBIMTFTrans", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                }
                else
                {
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Bill Summary Details - Excel Click - Transaction Date : " + dtTxnDt.DisplayText + " Financial Upto: " + dtLedgerupto.DisplayText + " - Clear Balance : " + (chkClearBalance.IsChecked == false ? "No" : "Yes"), 160);
                    // Columns are rebuilt before export so the sheet uses the full bill summary
                    // column set.
                    GridColumnGenerator();
                    sRepHdr = "BILL SUMMARY CALCULATION DETAILS FOR THE FINANCIAL YEAR: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|Transaction Date :" + dtTxnDt.DateTime.ToString("dd/MM/yyyy") + " Ledger Upto :" + dtLedgerupto.DateTime.ToString("dd/MM/yyyy") + "|";
                    // The export uses the client name column and the "Cyan" style for its
                    // highlighting.
                    lcFieldname = "CCLIENTNAME";

                    lcColorStyle = "Cyan";

                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdBillSmry, "Bill Summary Calculation Details.xml", "FONOPL", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                }
                // A non-empty return text from the export is shown to the user.
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Excel");
                }
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
            }
        }

        #endregion ExcelFunction

        #region PrintClick

        /// <summary>
        /// Opens the modal print option window for the bill summary; the chosen options come back
        /// through usrBillPrintOption_OkClickEvent.
        /// </summary>
        private void PrintClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
            mOptionHistory.OptionHistoryAsync("QuanevoData", "Bill Summary Details - Print Click - Transaction Date : " + dtTxnDt.DisplayText + " Financial Upto: " + dtLedgerupto.DisplayText + " - Clear Balance : " + (chkClearBalance.IsChecked == false ? "No" : "Yes"), 160);
            usrBillPrintOption = new BillPrintOption(" ");
            // Once loaded, the output list is trimmed to drop the PDF and e-mail outputs, leaving
            // the choices mapped in the OK handler.
            usrBillPrintOption.Loaded += (Src, ex) =>
            {
                usrBillPrintOption.ccboOutput.ItemsSource = (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                    .Select(Y => Y)
                    .Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString())
                    .ToList();
            };
            // Client, company, brokerage and report output groups of the shared print dialog are
            // hidden because the bill summary does not use them.
            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrBillPrintOption.ctxtFilename.Text = "BILLSUM";
            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            // The dialog's own OK bar becomes the window's action control.
            dxWindow = new BaseDXWindow { _CurrActionControl = usrBillPrintOption.navPrintOk, Title = "Bill Summary Printing", Content = usrBillPrintOption };
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.ShowShortCuts = false;
            dxWindow.ShowDialog();
        }

        #endregion PrintClick

        #region BillSummary Print

        /// <summary>
        /// Routes a print request: Window Preview reloads through the report service; Dos Preview,
        /// File and Printer store the request details and reload with the "Dos Preview" option so
        /// the data service returns a file to print.
        /// </summary>
        private void getBillSummary(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            if (vUserState == "Window Preview")
            {
                fnRefreshClick(vUserState);
            }
            else if (vUserState == "Dos Preview" || vUserState == "File" || vUserState == "Printer")
            {
                TranDate = dtTxnDt.DateTime.ToString("dd/MM/yyyy");
                LedgerDate = dtLedgerupto.DateTime.ToString("dd/MM/yyyy");
                // For example, Printer with 2 copies gives "Printer|2|<company>|<transaction
                // date>|<ledger date>", split back into five parts when the bill summary returns.
                _lcDosCondition = vUserState + "|" + tnNoOfCopies + "|" + tcCompnayName + "|" + TranDate + "|" + LedgerDate;
                fnRefreshClick("Dos Preview");
            }
        }

        #endregion BillSummary Print

        #region ZoomOption

        /// <summary>
        /// Opens a detail tab for the focused bill summary row: a client bill view for most
        /// columns, or the financial statement when the ledger balance column is current.
        /// </summary>
        private void ZoomOption()
        {
            if (grdBillSmry.SelectedItem == null) return;
            if (grdBillSmry.GetFocusedRow() != null)
            {
                int lnIgnorestartdate = 0;
                int lnIgnoreexchange = 0;
                int lnPerticularexchange = 0;
                int lnParam = 3;
                int pnSessionid = 0;
                int lnIgnorefirm = 0;
                int lnPerticularbranch = 0;
                lcExchangevalue = string.Empty;
                lcBranchValue = string.Empty;
                tcDbfalias = string.Empty;
                lcFirmvalue = CurrentCompany.Firmnumber;
                _ProductValue = string.Empty;
                BillSummaryMod lMem = (BillSummaryMod)grdBillSmry.SelectedItem;
                loFinancialZoom = lMem.BILLNUMBER;
                // The first three characters of the bill number mark the segment; "OPN" rows are
                // not zoomed.
                loDerCashSegment = loFinancialZoom.Substring(0, 3);
                loExchangeCode = lMem.CEXCHCODE;
                loBookType = lMem.CBOOKTYPE;
                loDateTrans = dtTxnDt.DateTime.ToString("dd/MM/yyyy");
                loAccountCode = lMem.CCLIENTCODE;
                loSpecial = string.Empty;
                loAccountName = lMem.CCLIENTNAME;
                loAccType = string.Empty;
                tcMainString = string.Empty;
                double ln_Settlem = lMem.NSETTLEMENT;
                DateTime ld_Docdate = lMem.BILLDATE;
                double llVAlue = Convert.ToDouble(grdBillSmry.GetCellValue(grdBillSmry.View.FocusedRowHandle, grdBillSmry.Columns["NLEDBALANCE"]));

                // The listed SYS account codes are skipped, so zooming on them does nothing.
                if ((loAccountCode != "SYS4" && loAccountCode != "SYS46" && loAccountCode != "SYS47" && loAccountCode != "SYS12" &&
                    loAccountCode != "SYS26" && loAccountCode != "SYS24" && loAccountCode != "SYS25" && loAccountCode != "SYS1" &&
                    loAccountCode != "SYS3") && loDerCashSegment != "OPN")
                {


                    Fieldname = grdBillSmry.CurrentColumn.FieldName;
                    if (Fieldname != "NLEDBALANCE")
                    {
                        sClientBillZoom = new ClientBillZoom();
                        sClientBillZoom.txtExch.Text = loExchangeCode;
                        sClientBillZoom.txtBkTyp.Text = loBookType;
                        sClientBillZoom.txtSettlement.Text = ln_Settlem.ToString();
                        sClientBillZoom.dtpStartDate.Text = loDateTrans;
                        sClientBillZoom.dtpToDate.Text = loDateTrans;
                        sClientBillZoom.ctxtAccountCode.Content = loAccountCode;
                        sClientBillZoom.ctxtAccountName.Content = loAccountName;
                        sClientBillZoom.ctxtBillNumber.Content = loFinancialZoom;
                        AddTabItem(sClientBillZoom, "Client Bill Details");


                        // FUTURES and OPTIONS book types open as derivatives with parameter 7; any
                        // other book type opens as cash with parameter 1.
                        if (loBookType == "FUTURES" || loBookType == "OPTIONS")
                        {
                            loAccType = "Derivate";
                            lnParam = 7;
                        }
                        else
                        {
                            loAccType = "Cash";
                            lnParam = 1;
                        }

                        // Pipe-joined zoom key in the order exchange, book type, settlement, bill
                        // date, account code, account name, bill number, parameter, firm.
                        sClientBillZoom.cClientBillZoom = loExchangeCode + "|" + loBookType + "|" + ln_Settlem.ToString() + "|" + ld_Docdate + "|" + loAccountCode + "|" + loAccountName + "|" + loFinancialZoom + "|" + lnParam + "|" + lcFirmvalue;

                        sClientBillZoom.GridColumnGenerator(loAccType);
                    }
                    else
                    {
                        // The financial statement branch leaves the parameter at its initial 3,
                        // which becomes AngleSelection below.
                        sRepWndFinScr = new FinanceScreen(true, null);
                        // The statement covers the selected client from the financial year start
                        // to the ledger-upto date, limited to that client.
                        objFinGridFilterCriteria = new FinancialGridFilter()
                        {
                            OOWNCODE = loAccountCode,
                            FIBSACCT = loAccountName,
                            StartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")),
                            EndDate = DateTime.ParseExact(Helper.year4Dig(dtLedgerupto.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")),
                            IgnoreFirmNumber = lnIgnorefirm,
                            AngleSelection = lnParam,
                            DataSessionID = pnSessionid,
                            strBackEnd = CurrentCompany.BackEnd,
                            strDbFalias = tcDbfalias,
                            strMain = tcMainString,
                            strSub = string.Empty,
                            ExchangeName = loExchangeCode,
                            BranchCode = lcBranchValue,
                            FirmCodes = lcFirmvalue,
                            IgnoreStartDate = lnIgnorestartdate,
                            IgnoreExchange = lnIgnoreexchange,
                            PerticularExchange = lnPerticularexchange,
                            PerticularBranch = lnPerticularbranch,
                            OnlyClient = 1,
                            SortingBy = "FIBSACCT"
                        };
                        sRepWndFinScr.objFilterOfGrid = objFinGridFilterCriteria;
                        sRepWndFinScr.dtFrom.Text = CurrentCompany.FinStartdate;
                        sRepWndFinScr.laySelectCri.Visibility = Visibility.Collapsed;
                        sRepWndFinScr.txtAccCode.IsReadOnly = true;
                        sRepWndFinScr.layoutItem10.Visibility = Visibility.Collapsed;
                        sRepWndFinScr.dtTo.Text = dtLedgerupto.DateTime.ToString("dd/MM/yyyy");
                        sRepWndFinScr.layAccDetails.DataContext = objFinGridFilterCriteria;
                        sRepWndFinScr.txtAccCode.Visibility = Visibility.Collapsed;
                        sRepWndFinScr.txtAccCodeZoom.Visibility = Visibility.Visible;
                        sRepWndFinScr.txtAccCodeZoom.Text = loAccountCode;
                        sRepWndFinScr.txtAccCodeZoom.IsReadOnly = true;
                        // Data is fetched before the tab is added.
                        sRepWndFinScr.FillGridData();
                        AddTabItem(sRepWndFinScr, "Financial Statement Details");
                    }
                }
            }
        }

        #endregion ZoomOption

        #region ZoomClientBill

        /// <summary>
        /// Opens a client bill tab for the selected bill summary row, pre-filled with that client,
        /// its exchange and the transaction date.
        /// </summary>
        private void ZoomClientBill()
        {
            if (grdBillSmry.SelectedItem == null) return;
            if (grdBillSmry.GetFocusedRow() != null)
            {
                mSelectedRecord = (BillSummaryMod)grdBillSmry.SelectedItem;
                oBillDataContext = new NotionalPrfLossFilterCriteria();
                oBillDataContext.TransactionDate = DateTime.ParseExact(Helper.year4Dig((dtTxnDt).DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                oBillDataContext.SortingBy = "FIBSACCT";
                oBillDataContext.FileName = "GLDELDEM";
                oBillDataContext.ReportType = "File";

                oBillDataContext.PageSkipPerClient = 0;
                oBillDataContext.EntireAccounts = 1;
                oBillDataContext.OOWNCODE = mSelectedRecord.CCLIENTCODE;
                oBillDataContext.FIBSACCT = mSelectedRecord.CCLIENTNAME;
                oBillDataContext.StockExchange = mSelectedRecord.StockExchange;
                // The settlement filter is passed as the cash string only when the last bill
                // summary returned posting flag 1.
                oBillDataContext.CashString = nCclposting == 1 ? tcTempSettlement : "";
                oBillDataContext.ExchangeBookType = mSelectedRecord.CEXCHCODE;
                lstExchange = new List<getSettlementMaster>();
                // A single exchange row is built from the selected bill, ticked, with the first
                // character of the bill number as its operation.
                lstExchange.Add(new getSettlementMaster() { EXCHCODE = mSelectedRecord.CEXCHCODE, VALLAN = mSelectedRecord.NSETTLEMENT, EXCHGRPValSelectedDetails = "", GROUPCODE = mSelectedRecord.CBOOKTYPECODE, GROUPNAME = mSelectedRecord.CBOOKTYPE, EXCHGRPVal = mSelectedRecord.CEXCHCODE + "," + mSelectedRecord.CBOOKTYPE + "," + mSelectedRecord.CBOOKTYPECODE, OPERATION = mSelectedRecord.BILLNUMBER.Substring(0, 1), NSelect = true });

                lstClient = new List<getClientlisttable>();
                lstClient.Add(new getClientlisttable() { OOWNCODE = mSelectedRecord.CCLIENTCODE, FIBSACCT = mSelectedRecord.CCLIENTNAME, BRCODE = mSelectedRecord.BRCODE, CTERMCODE = mSelectedRecord.CTERMCODE, FAMILY = mSelectedRecord.CFAMILYCODE });

                // The client bill opens with a filter context, the one-row exchange list and the
                // one-client list built here.
                oClientBill = new ClientBill("MainReport513", oBillDataContext, lstExchange, lstClient, true);
                oClientBill.CclpostingCheck = true;
                oClientBill.objClientBillFilterCriteria.TransactionDate = oBillDataContext.TransactionDate;
                oClientBill.objClientBillFilterCriteria.tnProductcode = mSelectedRecord.NPRODUCTCODE;
                oClientBill.dtTransaction.EditValue = oBillDataContext.TransactionDate;
                AddTabItem(oClientBill, "Client Bill of (" + oBillDataContext.OOWNCODE.Trim() + ") " + oBillDataContext.FIBSACCT);
            }
        }

        #endregion ZoomClientBill

        #region ReportHeaderGeneration

        /// <summary>
        /// Sets the grid view's custom report header and e-mail subject; only the bill summary mode
        /// builds a new header, so the transfer mode reuses whatever header was set last.
        /// </summary>
        private string ReportHeaderGeneration()
        {
            string reportHeader = string.Empty;
            vwBillSmry._EmailParameter = new EmailParameter();
            if (OptionName == "brQuanevoData160")
            {
                sRepHdr = "Bill Summary Calculation Details for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy") + "|Transaction Date :" + dtTxnDt.DateTime.ToString("dd/MM/yyyy") + " Ledger Upto :" + dtLedgerupto.DateTime.ToString("dd/MM/yyyy") + "|";

                vwBillSmry._EmailParameter.Subject = "Bill Summary Calculation Details for the Financial Year: " + CurrentCompany.FinancialYear;
            }

            // Assigns the header to the view and returns the same text.
            return vwBillSmry.CustomReportHeader = sRepHdr;
        }

        #endregion ReportHeaderGeneration

        #region mOptionHistory_OptionHistoryCompleted

        /// <summary>
        /// Only detaches itself, so repeated actions do not stack handlers on a reused history
        /// client.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }
        #endregion mOptionHistory_OptionHistoryCompleted

        #region SebimtfSaudatransferCompletedEventArgs

        /// <summary>
        /// Fills the transfer grids from the computation result; the containers are read by fixed
        /// index 0 to 7.
        /// </summary>
        void _lowebServer_SebimtfSaudatransferCompleted(object sender, SebimtfSaudatransferCompletedEventArgs e)
        {
            _lowebServer.SebimtfSaudatransferCompleted -= _lowebServer_SebimtfSaudatransferCompleted;
            base.IsLoading = false;
            myFlipper.StopTimer();
            // Previous results are replaced by empty lists before unpacking, so a failed call
            // leaves empty lists in the fields while the grids keep their old sources.
            _SEBIMTFPosTrns = new List<SEBIMTFPosTrns>();
            _SebiMTFexistingPos = new List<SEBIMTFExistingposn>();
            _SEBIMTFFundedStock = new List<SEBIMTFFundedStock>();
            _SEBIMTFCollateral = new List<SEBIMTFCollateral>();
            _SEBIMTFNormalStock = new List<SEBIMTFNormalStock>();
            _SEBIMTFSpanMargin = new List<SEBIMTFSpanMargin>();
            _SEBIMTFPoaStock = new List<SEBIMTFPOAStocks>();
            mListContainer = null;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
            {
                // The result's zip name without extension is kept for the later save call.
                tcSebimtfMainxmlfile = Path.GetFileNameWithoutExtension(e.Result.ZipName);
                _SEBIMTFPosTrns = DeCompressor.Execute<List<SEBIMTFPosTrns>>(mListContainer[0].ListItem);
                _SebiMTFexistingPos = DeCompressor.Execute<List<SEBIMTFExistingposn>>(mListContainer[1].ListItem);
                _SEBIMTFFundedStock = DeCompressor.Execute<List<SEBIMTFFundedStock>>(mListContainer[2].ListItem);
                _SEBIMTFCollateral = DeCompressor.Execute<List<SEBIMTFCollateral>>(mListContainer[3].ListItem);
                _SEBIMTFNormalStock = DeCompressor.Execute<List<SEBIMTFNormalStock>>(mListContainer[4].ListItem);
                _SEBIMTFSpanMargin = DeCompressor.Execute<List<SEBIMTFSpanMargin>>(mListContainer[5].ListItem);
                _SEBIMTFPoaStock = DeCompressor.Execute<List<SEBIMTFPOAStocks>>(mListContainer[6].ListItem);
                // Container 7 holds the CTCL rows; Delete is enabled only when that list has rows.
                grdCtcl.ItemsSource = DeCompressor.Execute<List<SEBIMTFPOAStocks>>(mListContainer[7].ListItem);
                if (grdCtcl.ItemsSource != null &&
                    (grdCtcl.ItemsSource as List<SEBIMTFPOAStocks>).Count > 0)
                {
                    navCrud.EnableButton(ButtonType.Delete, true);
                }
                grdBillSmry.ItemsSource = _SEBIMTFPosTrns;
                grd2.ItemsSource = _SebiMTFexistingPos;
                grd3.ItemsSource = _SEBIMTFFundedStock;
                grd4.ItemsSource = _SEBIMTFCollateral;
                grd5.ItemsSource = _SEBIMTFNormalStock;
                grdSpanmargin.ItemsSource = _SEBIMTFSpanMargin;
                grdPOAStocks.ItemsSource = _SEBIMTFPoaStock;
                // Save is enabled once results are shown, even when the lists are empty.
                navCrud.EnableButton(ButtonType.Save, true);
            }
        }

        #endregion SebimtfSaudatransferCompletedEventArgs

        #region SebimtfSaudaothtransferCompleted

        /// <summary>
        /// Fills the square-off grid from the second computation; grd6 is replaced only when at
        /// least one row returns, otherwise its earlier rows stay.
        /// </summary>
        void _lowebServer_SebimtfSaudaothtransferCompleted(object sender, SebimtfSaudaothtransferCompletedEventArgs e)
        {
            _lowebServer.SebimtfSaudaothtransferCompleted -= _lowebServer_SebimtfSaudaothtransferCompleted;
            _SEBIMTFPosOthTrns = new List<SEBIMTFPosOthTrns>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                if (DeCompressor.Execute<List<SEBIMTFPosOthTrns>>(e.Result, out _SEBIMTFPosOthTrns, true))
                {
                    if (_SEBIMTFPosOthTrns.Count > 0)
                    {
                        grd6.ItemsSource = _SEBIMTFPosOthTrns;
                        navCrud.EnableButton(ButtonType.Delete, true);
                    }
                }
            }
        }

        #endregion SebimtfSaudaothtransferCompleted

        #region CashBankPayDetailsCompleted

        /// <summary>
        /// Fills series, products and narrations for the transfer screen and applies saved screen
        /// settings when the server sends them.
        /// </summary>
        void loWebSrv_CashBankPayDetailsCompleted(object sender, DayToDayProxy.CashBankPayDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            // If the control is already closing, nothing else is done.
            if (isClosing)
                return;
            loDayToDayProxy.CashBankPayDetailsCompleted -= loWebSrv_CashBankPayDetailsCompleted;
            mCashBankDetails = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mCashBankDetails, true))
            {
                listProduct = new List<GetProductMaster>();
                // Containers 0, 1 and 2 hold series, products and narrations in that order.
                leSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(mCashBankDetails[0].ListItem);
                cboProduct.ItemsSource = listProduct = DeCompressor.Execute<List<GetProductMaster>>(mCashBankDetails[1].ListItem);
                leNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(mCashBankDetails[2].ListItem);
                // Setting the series index to 0 fires leSeries_SelectedIndexChanged, which
                // proposes the first voucher number.
                leNarration.SelectedIndex = 0;
                leSeries.SelectedIndex = 0;
                lstcboProduct = (List<GetProductMaster>)cboProduct.ItemsSource;
                // The product whose trimmed description is "SEBI MTF" becomes selected; if several
                // match, the last one wins.
                for (int i = 0; i <= listProduct.Count - 1; i++)
                {
                    if (lstcboProduct[i].CPRODUCTDESCRIPTION.Trim() == "SEBI MTF") cboProduct.SelectedIndex = i;
                }
                // Saved settings are optional and sit at index 3 when present.
                if (mCashBankDetails.Count > 3 && mCashBankDetails[3] != null && mCashBankDetails[3].ListItem != null)
                {
                    AssignSetting(ServerSerialization.Client.Deserialize(mCashBankDetails[3].ListItem) as GetSaveSEBI_MTFPosTransfer);
                }
            }
        }

        #endregion CashBankPayDetailsCompleted

        #region objUploader_FileUploadCompleted

        /// <summary>
        /// Runs once the square-off file is on the server: reads every criterion, series and
        /// narration again, builds the combined exchange filter and calls the save service.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                // Product, exchange and series editors must all have selections; a missing one
                // throws, which the catch below logs and answers by clearing IsLoading.
                int tnproductcode = (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE;
                tcProducttype = (cboProduct.SelectedItem as GetProductMaster).CPRODUCTDESCRIPTION;
                tcExchangecode = (leExchBookType.SelectedItem as getSettlementMaster).EXCHCODE;
                tcBooktypecode = (leExchBookType.SelectedItem as getSettlementMaster).GROUPCODE;
                int tcVallan = (leExchBookType.SelectedItem as getSettlementMaster).VALLAN;
                tcSqExchangecode = (leExchBookType1.SelectedItem as getSettlementMaster).EXCHCODE;
                tcSqbooktypcode = (leExchBookType1.SelectedItem as getSettlementMaster).GROUPCODE;
                int tcsqVallan = (leExchBookType1.SelectedItem as getSettlementMaster).VALLAN;

                DateTime lctranDate = dtTxnDt.DateTime; int lnIgnoreMarginChk = cboSelectionCriteria.Text.Contains("Ignore Margin Check") ? 1 : 0;
                bool lbSaveNormalTrade = cboSelectionCriteria.Text.Contains("Save Normal Trade") ? true : false;
                DateTime lcPreTradeDate = System.DateTime.ParseExact(txtPreDate.Text, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lcPrebankDate = System.DateTime.ParseExact(txtBankPre.Text, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                int lncleardebitbal = cboSelectionCriteria.Text.Contains("Clear Balance") ? 1 : 0;
                DateTime ldLedgerupto = dtLedgerupto.DateTime;
                int lncheckfutsauda = cboSelectionCriteria.Text.Contains("Include F&O Balance") ? 1 : 0;
                int tnSqOffMtfFirst = cboSelectionCriteria.Text.Contains("Square off Sebi MTF First") ? 1 : 0;
                int tnlNormalValUse = cboSelectionCriteria.Text.Contains("Apply ELM Rate on Normal Stock") ? 1 : 0;
                DateTime ldVarMargindate = dtVarMkt.DateTime;
                int lnlncIncNstk = cboSelectionCriteria.Text.Contains("Include Normal Stock") ? 1 : 0;
                int lnlnigncrcheck = cboSelectionCriteria.Text.Contains("Include Margin A/c CR") ? 1 : 0;
                DateTime ld_sqQuantity = dtT1SqDate.DateTime;
                DateTime ldFundStkdate = dtFundStk.DateTime;
                DateTime tddRejDate = dtSpanDate.DateTime;
                int tnIaglsp_included = cboSelectionCriteria.Text.Contains("Include Margin Beneficiary Stocks") ? 1 : 0;
                DateTime dPoaDate = dtPoaDate.DateTime;
                DateTime ldGlobalstartdate = System.DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                int pnStopFurtherBuyTrans = cboSelectionCriteria.Text.Contains("Stop Further Buy Transfer") ? 1 : 0;
                int incl_none = cboSelectionCriteria.Text.Contains("Include Non-Eligible") ? 1 : 0;
                int pnFundStockCost_temp = cboSelectionCriteria.Text.Contains("Funded Stock at Cost") ? 1 : 0;

                // Series code and tag and the four narration lines go into the journal voucher the
                // save creates.
                string pcSeriesCode = (leSeries.SelectedItem as getSeriesmaster).SERIESCODE;
                string pcSeriesTag = (leSeries.SelectedItem as getSeriesmaster).SERIESTAG;
                string pcExcCheckAccount = leClAccount.Text;
                DateTime ldVoucherDate = dtVoucher.DateTime;
                string pcNarration1 = (leNarration.SelectedItem as getNarrationmaster).NARRATION1;
                string pcNarration2 = (leNarration.SelectedItem as getNarrationmaster).NARRATION2;
                string pcNarration3 = (leNarration.SelectedItem as getNarrationmaster).NARRATION3;
                string pcNarration4 = (leNarration.SelectedItem as getNarrationmaster).NARRATION4;
                int pnbBothExc_temp = cboSelectionCriteria.Text.Contains("SEBI MTF in both exchange") ? 1 : 0;
                int tnIgnIntradayTrans_temp = cboSelectionCriteria.Text.Contains("Ignore Intraday Trades") ? 1 : 0;
                int tnMarkMtfFirst_temp = cboSelectionCriteria.Text.Contains("Mark SEBI MTF First") ? 1 : 0;
                int tnExcRepledge_temp = cboSelectionCriteria.Text.Contains("Exclude Repledge") ? 1 : 0;
                int ctcl_sqoff_temp = cboSelectionCriteria.Text.Contains("CTCL Sqoff Position Transfer") ? 1 : 0;

                // Second-settlement defaults: empty book type and settlement -1 mean no second
                // ticked row.
                string tcBooktype2_temp = "", tcBooktype2_temp1 = "";
                int vallanrio = -1, vallanrio1 = -1;
                // Same ticked-row rule as CommandRefresh: the first ticked row is primary and a
                // second ticked row on another exchange cancels the save.
                var getSettlementMaster = leExchBookType.ItemsSource as List<getSettlementMaster>;
                getSettlementMaster = getSettlementMaster.Where(item => item.NSelect == true).ToList();
                if (getSettlementMaster != null && getSettlementMaster.Count > 0)
                {
                    tcExchangecode = getSettlementMaster[0].EXCHCODE;
                    tcBooktypecode = getSettlementMaster[0].GROUPCODE;
                    tcVallan = getSettlementMaster[0].VALLAN;
                    if (getSettlementMaster.Count > 1)
                    {
                        tcBooktype2_temp = getSettlementMaster[1].GROUPCODE;
                        vallanrio = getSettlementMaster[1].VALLAN;
                        if (tcExchangecode != getSettlementMaster[1].EXCHCODE)
                        {
                            IsLoading = false;
                            MessageHelper.Show("Exchange selection both exchanges should be same", "Exchange Selection", leExchBookType);
                            return;
                        }
                    }
                }

                getSettlementMaster = leExchBookType1.ItemsSource as List<getSettlementMaster>;
                getSettlementMaster = getSettlementMaster.Where(item => item.NSelect == true).ToList();
                if (getSettlementMaster != null && getSettlementMaster.Count > 0)
                {
                    tcSqExchangecode = getSettlementMaster[0].EXCHCODE;
                    tcSqbooktypcode = getSettlementMaster[0].GROUPCODE;
                    tcsqVallan = getSettlementMaster[0].VALLAN;
                    if (getSettlementMaster.Count > 1)
                    {
                        tcBooktype2_temp1 = getSettlementMaster[1].GROUPCODE;
                        vallanrio1 = getSettlementMaster[1].VALLAN;
                        if (tcSqExchangecode != getSettlementMaster[1].EXCHCODE)
                        {
                            IsLoading = false;
                            MessageHelper.Show("SQ off Exchange selection both exchanges should be same", "SQ Off Exchange Selection", leExchBookType1);
                            return;
                        }
                    }
                }
                // Filter over the Sauda table covering the primary and square-off settlements. For
                // exchange A, NN/12 and square-off A, NM/12 it gives " and ((Sauda.Exchcode='A'
                // and Sauda.Egroup='NN' and Sauda.Vallan=12) Or (Sauda.Exchcode='A' and
                // Sauda.Egroup='NM' and Sauda.Vallan=12) ".
                string cfilter_arbi = " and ((Sauda.Exchcode='" + tcExchangecode + "' and Sauda.Egroup='" + tcBooktypecode + "' and Sauda.Vallan=" + tcVallan + ") Or (Sauda.Exchcode='" + tcSqExchangecode + "' and Sauda.Egroup='" + tcSqbooktypcode + "' and Sauda.Vallan=" + tcsqVallan + ") ";
                // Each second ticked row adds one more Or term before the closing parenthesis.
                if (!string.IsNullOrWhiteSpace(tcBooktype2_temp1))
                    cfilter_arbi += " Or (Sauda.Exchcode='" + tcSqExchangecode + "' and Sauda.Egroup='" + tcBooktype2_temp1 + "' and Sauda.Vallan=" + vallanrio1 + ")";
                if (!string.IsNullOrWhiteSpace(tcBooktype2_temp))
                    cfilter_arbi += " Or (Sauda.Exchcode='" + tcExchangecode + "' and Sauda.Egroup='" + tcBooktype2_temp + "' and Sauda.Vallan=" + vallanrio + ")";
                // Closes the outer parenthesis opened at the start of the filter.
                cfilter_arbi += " )";

                // The save runs on a new data client; its reply comes to
                // _lowebServer_SaveSebimtfSaudaothertransferCompleted.
                _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                _lowebServer.SaveSebimtfSaudaothertransferCompleted += _lowebServer_SaveSebimtfSaudaothertransferCompleted;
                _lowebServer.SaveSebimtfSaudaothertransferAsync(tnproductcode
                    , lcSebimtfothtrffile
                    , tcExchangecode
                    , tcBooktypecode
                    , tcVallan
                    , tcSqExchangecode
                    , tcSqbooktypcode
                    , tcsqVallan
                    , lctranDate
                    , lnIgnoreMarginChk
                    , tcProducttype
                    , cfilter_arbi
                    , lbSaveNormalTrade
                    , lcPreTradeDate
                    , lcPrebankDate
                    , lncleardebitbal
                    , ldLedgerupto
                    , lncheckfutsauda
                    , tnlNormalValUse
                    , ldVarMargindate
                    , lnlncIncNstk
                    , lnlnigncrcheck
                    , ld_sqQuantity
                    , ldGlobalstartdate
                    , ldFundStkdate
                    , tddRejDate
                    , tnIaglsp_included
                    , dPoaDate
                    , tcSebimtfMainxmlfile
                    , pnStopFurtherBuyTrans
                    , incl_none
                    , pcSeriesCode
                    , ldVoucherDate
                    , pcNarration1
                    , pcNarration2
                    , pcNarration3
                    , pcNarration4
                    , pcSeriesTag
                    , pcExcCheckAccount
                    , tnSqOffMtfFirst
                    , pnFundStockCost_temp
                    , pnbBothExc_temp
                    , tnIgnIntradayTrans_temp
                    , tnMarkMtfFirst_temp
                    , tnExcRepledge_temp
                    , ctcl_sqoff_temp
                    , tcBooktype2_temp
                    , vallanrio
                    , tcBooktype2_temp1
                    , vallanrio1
                    , null
                    );
            }
            catch (Exception Ex)
            {
                // Logs the exception with this method's name and releases the loading state; no
                // message is shown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Shows the saved split, buy and utilisation results, then opens a JV import tab with the
        /// journal rows the server prepared.
        /// </summary>
        void _lowebServer_SaveSebimtfSaudaothertransferCompleted(object sender, SaveSebimtfSaudaothertransferCompletedEventArgs e)
        {
            IsLoading = false;
            _lowebServer.SebimtfSaudaothtransferCompleted -= _lowebServer_SebimtfSaudaothtransferCompleted;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null
                && DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, true))
            {
                navCrud.EnableButton(ButtonType.Delete, false);
                laySebiMtfBuy.Visibility = laySebiMtfUtl.Visibility = Visibility.Visible;
                // Containers 0 to 4 hold split details, open position square-off, buy split,
                // updated positions and utilisation, in that order.
                grdSplitDet.ItemsSource = DeCompressor.Execute<List<SEBIMTFSqPosUpd>>(mListContainer[0].ListItem);
                grdOpenPosSq.ItemsSource = DeCompressor.Execute<List<SEBIMTFSqPosUpd>>(mListContainer[1].ListItem);
                grdSebiMtfBuy.ItemsSource = DeCompressor.Execute<List<SEBIMTFSqPosSplit>>(mListContainer[2].ListItem);
                grdBillSmry.ItemsSource = DeCompressor.Execute<List<SEBIMTFPosTrns>>(mListContainer[3].ListItem);
                grdSebiMtfUtl.ItemsSource = DeCompressor.Execute<List<SEBIMTFPosTrns>>(mListContainer[4].ListItem);
                if (cboSelectionCriteria.Text.Contains("CTCL Sqoff Position Transfer"))
                {
                    layProdMove.Visibility = Visibility.Visible;
                    // Container 6 is read only when the CTCL criterion is ticked.
                    grdProdMove.ItemsSource = DeCompressor.Execute<List<SEBIMTFSqPosUpd>>(mListContainer[6].ListItem);
                }
                MessageHelper.Show("Sebi MTF Position updated successfully");
                // Container 5 holds the JV rows placed into a new import tab.
                var itms = DeCompressor.Execute<List<ScJvImport>>(mListContainer[5].ListItem);
                PaymentImport objImp = new PaymentImport(null, "ImportUtil742", "", null, false);
                AddTabItem(objImp, "Jv Import");
                objImp.grdPaymentImport.ItemsSource = itms;
            }
            else
            {
                MessageHelper.Show(e.Error.Message);
            }
        }

        #endregion objUploader_FileUploadCompleted

        #region _loWebServer_getSettlementmasterCompleted

        /// <summary>
        /// Fills the exchange editors from the settlement master reply and, in the transfer mode,
        /// also the dependent trade and fund dates and any stored date settings.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, MainReportProxy.getSettlementmasterCompletedEventArgs Se)
        {

            _loWebServer.getSettlementmasterCompleted -= _loWebServer_getSettlementmasterCompleted;

            base.IsLoading = false;
            lstStlemntMstr = new List<getSettlementMaster>();
            // The error handler shows failures under "Transaction Date problem" and focuses the
            // date editor.
            if (DeCompressor.ErrorHandle(Se.Error, "Transaction Date problem", dtTxnDt, "") && DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out lstStlemntMstr, true))
            {

                if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                {
                    leExchBookType.IsEnabled = true;
                    if (OptionName == "brGeneralDed1457")
                    {
                        #region brGeneralDed1457

                        leExchBookType.ItemsSource = lstStlemntMstr;
                        // The reply is unpacked a second time to give the square-off editor its
                        // own list.
                        List<getSettlementMaster> lstStlemntMstr1 = new List<getSettlementMaster>(); DeCompressor.Execute<List<getSettlementMaster>>(Se.Result, out lstStlemntMstr1, true);
                        leExchBookType1.ItemsSource = lstStlemntMstr1;
                        // The primary editor defaults to the first NN row and the square-off
                        // editor to the first NM row; with no such row each falls back to index 0.
                        getSettlementMaster objFindNN1 = lstStlemntMstr.Where(p => p.GROUPCODE.Equals("NN")).FirstOrDefault();
                        getSettlementMaster objFindNN2 = lstStlemntMstr1.Where(p => p.GROUPCODE.Equals("NM")).FirstOrDefault();
                        leExchBookType.SelectedIndex = objFindNN1 != null ? lstStlemntMstr.IndexOf(objFindNN1) : 0;
                        leExchBookType1.SelectedIndex = objFindNN2 != null ? lstStlemntMstr1.IndexOf(objFindNN2) : 0;
                        leExchBookType.ValueMember = "EXCHGRPVal"; leExchBookType.DisplayMember = "EXCHGRPVal";
                        leExchBookType1.ValueMember = "EXCHGRPVal"; leExchBookType1.DisplayMember = "EXCHGRPVal";
                        // Narrows the field to the NM, NW, NN and RN groups; the editors keep the
                        // full lists assigned above.
                        lstStlemntMstr = lstStlemntMstr.Where(x => x.GROUPCODE == "NM" || x.GROUPCODE == "NW" || x.GROUPCODE == "NN" || x.GROUPCODE == "RN").ToList();
                        txtPreDate.Text = Se.PreTrdDate; txtBankPre.Text = Se.PreBankDate;
                        // T-1 square-off and variable margin dates default to the previous trade
                        // date, funded stock to the trade date before that.
                        dtT1SqDate.EditValue = dtVarMkt.EditValue = System.DateTime.ParseExact(Se.PreTrdDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        dtFundStk.EditValue = System.DateTime.ParseExact(Se.PreTrd2Date, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        DateSetting(Se.DateSetting);

                        #endregion brGeneralDed1457
                    }
                    else
                    {
                        #region brQuanevoData160
                        // In the bill summary mode every settlement row is ticked, so the filter
                        // built by ExchDetail covers them all.
                        foreach (getSettlementMaster lm in lstStlemntMstr) lm.NSelect = true;

                        leExchBookType.ItemsSource = lstStlemntMstr;
                        if (mPayoutDate.HasValue)
                        {
                            // Takes the payout date of the first cash row in the listed groups as
                            // the new ledger-upto date.
                            mPayoutDate = lstStlemntMstr.Where(x => x.SEGMENTPERMITTED == "C" && (x.GROUPCODE == "NM" || x.GROUPCODE == "NW" || x.GROUPCODE == "NN" || x.GROUPCODE == "RN" || x.GROUPCODE == "TM" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN")).FirstOrDefault().PAYOUT_DATE_S;
                            dtLedgerupto.DateTime = Convert.ToDateTime(mPayoutDate);
                        }
                        ExchDetail();
                        leExchBookType.CaretIndex = 0;
                        #endregion brQuanevoData160
                    }
                }
                else
                {
                    // With no settlements for the date, the editor is emptied and disabled and
                    // focus goes back to the date after the current layout pass.
                    leExchBookType.IsEnabled = false;
                    leExchBookType.ItemsSource = null; leExchBookType.Text = string.Empty;
                    Dispatcher.BeginInvoke(() =>
                    {
                        dtTxnDt.Focus();
                    });
                }
            }
            else
            {
                leExchBookType.IsEnabled = false;
                leExchBookType.ItemsSource = null; leExchBookType.Text = string.Empty;
            }
        }

        #endregion _loWebServer_getSettlementmasterCompleted

        #region loWebSrv_BillSummaryCompleted

        /// <summary>
        /// Builds a preview report from the report service file, passing company, financial year
        /// and date parameters and the file name without ".txt".
        /// </summary>
        void loWebSrv_BillSummaryCompleted(object sender, FenraTo.ReportDataProxy.BillSummaryCompletedEventArgs e)
        {
            loWebSrv.BillSummaryCompleted -= loWebSrv_BillSummaryCompleted;
            base.IsLoading = false;
            isReadonly(false);
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                string lcZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                // Unpacks the returned ".txt" file so the report can read it by the zip name.
                DeCompressor.UnZipFile(e.Result, ".txt", false);
                FenraTo.Web.Reports.BillSummary oBillSummaryReport = new FenraTo.Web.Reports.BillSummary();
                oBillSummaryReport.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                oBillSummaryReport.Parameters["pcAdd"].Value = CurrentCompany.address1;
                oBillSummaryReport.Parameters["pcAdd1"].Value = CurrentCompany.address2;
                oBillSummaryReport.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                oBillSummaryReport.Parameters["pcTransactionDate"].Value = dtTxnDt.DateTime.ToString("dd/MM/yyyy");
                oBillSummaryReport.Parameters["pcLedgerDate"].Value = dtLedgerupto.DateTime.ToString("dd/MM/yyyy");
                oBillSummaryReport.Parameters["pcZipFileName"].Value = lcZipFileName;
                new ReportModel(oBillSummaryReport, this, null, true);
            }
        }

        #endregion loWebSrv_BillSummaryCompleted

        #region _lowebServer_BillSummaryCompleted

        /// <summary>
        /// Shows the bill summary result, or for a Dos Preview run asks the server to build the
        /// print file from the returned data and the stored request.
        /// </summary>
        void _lowebServer_BillSummaryCompleted(object sender, BillSummaryCompletedEventArgs e)
        {

            _lowebServer.BillSummaryCompleted -= _lowebServer_BillSummaryCompleted;
            base.IsLoading = false;
            isReadonly(false);
            myFlipper.StopTimer();
            _BillSmry = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null && DeCompressor.Execute<List<BillSummaryMod>>(e.Result, out _BillSmry, true))
            {
                // The posting flag is kept for later client bill zooms.
                nCclposting = e.nCclposting;
                vZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                // The user state is the Option passed by fnRefreshClick.
                if (e.UserState.Equals("Dos Preview"))
                {
                    FileName = vZipFileName + "|" + _PrintOptionsSC.cFileName;
                    // Parts are read by position: 0 output type, 1 copies, 2 company text, 3
                    // transaction date, 4 ledger date; the output type also travels as the user
                    // state.
                    string[] lcConditions = _lcDosCondition.Split(new string[] { "|" }, StringSplitOptions.None);
                    _lowebServer = ServiceFactory.CreateQuanevoDataClient();
                    _lowebServer.DosBillSumFileCreationCompleted += _lowebServer_DosBillSumFileCreationCompleted;
                    _lowebServer.DosBillSumFileCreationAsync(FileName, lcConditions[0], Convert.ToInt32(lcConditions[1]), lcConditions[2], lcConditions[3], lcConditions[4], lcConditions[0]);
                }
                else
                {
                    // The source is detached while the date columns get their editors and then
                    // reattached.
                    grdBillSmry.ItemsSource = null;
                    grdBillSmry.Columns["BILLDATE"].EditSettings = new TextEditSettings();
                    grdBillSmry.Columns["BILLDATE"].EditSettings.DisplayFormat = "dd/MM/yyyy";
                    ((TextEditSettings)grdBillSmry.Columns["BILLDATE"].EditSettings).MaskUseAsDisplayFormat = true;
                    // A minimum date value is shown as blank text in both date columns.
                    grdBillSmry.Columns["BILLDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grdBillSmry.Columns["BILLDATE"].EditSettings.NullText = "";
                    grdBillSmry.Columns["DSETTLEPAYDATE"].EditSettings = new TextEditSettings();
                    grdBillSmry.Columns["DSETTLEPAYDATE"].EditSettings.DisplayFormat = "dd/MM/yyyy";
                    ((TextEditSettings)grdBillSmry.Columns["DSETTLEPAYDATE"].EditSettings).MaskUseAsDisplayFormat = true;
                    grdBillSmry.Columns["DSETTLEPAYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grdBillSmry.Columns["DSETTLEPAYDATE"].EditSettings.NullText = "";
                    grdBillSmry.ItemsSource = _BillSmry;
                    navCrud.EnableButton(ButtonType.SMS, true);
                    navCrud.EnableButton(ButtonType.Save, true);
                    // Collapses the criteria group to give the grid room and moves focus to it.
                    GrpSelectCriteria.IsCollapsed = true;
                    _BillSmry = null;
                    grdBillSmry.Focus();
                }
                ReportHeaderGeneration();
            }
        }

        #endregion _lowebServer_BillSummaryCompleted

        #region _lowebServer_DosBillSumFileCreationCompleted

        /// <summary>
        /// Hands the created print file to the print factory with the output mode taken from the
        /// user state: File, Printer, or the Dos Preview mode for anything else.
        /// </summary>
        void _lowebServer_DosBillSumFileCreationCompleted(object sender, DosBillSumFileCreationCompletedEventArgs s)
        {
            _lowebServer.DosBillSumFileCreationCompleted -= _lowebServer_DosBillSumFileCreationCompleted;
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(s.Error, "", null, ""))
            {
                int _outputIndex = s.UserState.Equals("File") ? 2 : s.UserState.Equals("Printer") ? 1 : 4;
                PrintFactory.PrintData(s.Result.ZipName, s.Result.ZipStream, _outputIndex, null, true);
            }
        }

        #endregion _lowebServer_DosBillSumFileCreationCompleted

        #region CommandSaveSetting

        /// <summary>
        /// Saves the transfer screen's current values as this option's defaults after a Yes answer;
        /// No or Cancel saves nothing and returns false.
        /// </summary>
        private bool CommandSaveSetting()
        {
            ErrorWindow.Result loResult = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel, "");
            if (loResult == ErrorWindow.Result.Yes)
            {
                _lstSEBI_MTFPosTransfer = new GetSaveSEBI_MTFPosTransfer();
                // Only non-blank texts are stored, so blank editors keep the stored field at its
                // default.
                if (!string.IsNullOrWhiteSpace(leExchBookType.Text)) _lstSEBI_MTFPosTransfer.cleExchBookType = leExchBookType.Text;
                if (!string.IsNullOrWhiteSpace(leSeries.Text)) _lstSEBI_MTFPosTransfer.cleSeries = leSeries.Text;
                // Voucher, buffer and ignore amount are stored as numbers; non-numeric text throws
                // here.
                if (!string.IsNullOrWhiteSpace(txtvoucher.Text)) _lstSEBI_MTFPosTransfer.ntxtvoucher = Convert.ToDouble(txtvoucher.Text);
                if (!string.IsNullOrWhiteSpace(cboSelectionCriteria.Text)) _lstSEBI_MTFPosTransfer.ccboSelectionCriteria = cboSelectionCriteria.Text;
                if (!string.IsNullOrWhiteSpace(leExchBookType1.Text)) _lstSEBI_MTFPosTransfer.cleExchBookType1 = leExchBookType1.Text;
                if (!string.IsNullOrWhiteSpace(cboProduct.Text)) _lstSEBI_MTFPosTransfer.ccboProduct = cboProduct.Text;
                if (!string.IsNullOrWhiteSpace(txtDoc.Text)) _lstSEBI_MTFPosTransfer.ctxtDoc = txtDoc.Text;
                if (!string.IsNullOrWhiteSpace(leNarration.Text)) _lstSEBI_MTFPosTransfer.cleNarration = leNarration.Text;
                if (!string.IsNullOrWhiteSpace(leClAccount.Text)) _lstSEBI_MTFPosTransfer.cleClAccount = leClAccount.Text;
                if (!string.IsNullOrWhiteSpace(ntxtBuffPer.Text)) _lstSEBI_MTFPosTransfer.nntxtBuffPer = Convert.ToDouble(ntxtBuffPer.Text);
                if (!string.IsNullOrWhiteSpace(ntxtIgAmt.Text)) _lstSEBI_MTFPosTransfer.nntxtIgAmt = Convert.ToDouble(ntxtIgAmt.Text);
                if (!string.IsNullOrWhiteSpace(txtPreDate.Text)) _lstSEBI_MTFPosTransfer.ctxtPreDate = txtPreDate.Text;
                if (!string.IsNullOrWhiteSpace(txtBankPre.Text)) _lstSEBI_MTFPosTransfer.ctxtBankPre = txtBankPre.Text;
                // Eight dates in fixed order: transaction, ledger, T-1, funded stock, variable
                // margin, voucher, span and pledge; DateSetting reads them back by these
                // positions.
                _lstSEBI_MTFPosTransfer.DateSetting = String.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}|{7}", Helper.DateFormat(dtTxnDt), Helper.DateFormat(dtLedgerupto), Helper.DateFormat(dtT1SqDate), Helper.DateFormat(dtFundStk), Helper.DateFormat(dtVarMkt), Helper.DateFormat(dtVoucher), Helper.DateFormat(dtSpanDate), Helper.DateFormat(dtPoaDate));
                byte[] btSettingVal = ServerSerialization.Client.Serialize(_lstSEBI_MTFPosTransfer);

                // Settings are stored under the option key and come back at index 3 of the cash
                // bank details on the next load.
                new CommonAsyncMethods().SaveDefSetting("brGeneralDed1457", btSettingVal);
                _lstSEBI_MTFPosTransfer = null;
                return true;
            }
            else return false;
        }

        /// <summary>
        /// Restores the stored dates by position from the pipe-joined setting; position 0, the
        /// transaction date, is not restored.
        /// </summary>
        private void DateSetting(string DateSetting)
        {
            string[] lcResult = DateSetting.Split('|');
            if (lcResult.Count() >= 6)
            {
                Helper.DateAssign(dtLedgerupto, lcResult[1]);
                Helper.DateAssign(dtT1SqDate, lcResult[2]);
                Helper.DateAssign(dtFundStk, lcResult[3]);
                Helper.DateAssign(dtVarMkt, lcResult[4]);
                Helper.DateAssign(dtVoucher, lcResult[5]);
                Helper.DateAssign(dtSpanDate, lcResult[6]);
                Helper.DateAssign(dtPoaDate, lcResult[7]);
            }
        }

        /// <summary>
        /// Puts saved defaults back into the editors; text values are restored only when stored,
        /// while voucher, buffer and ignore amount are always written, as "0" when zero.
        /// </summary>
        private void AssignSetting(GetSaveSEBI_MTFPosTransfer _lstSEBI_MTFPosTransfer)
        {
            if (_lstSEBI_MTFPosTransfer == null)
                return;

            if (_lstSEBI_MTFPosTransfer != null)
            {
                if (_lstSEBI_MTFPosTransfer.cleExchBookType != null) leExchBookType.Text = _lstSEBI_MTFPosTransfer.cleExchBookType;
                if (_lstSEBI_MTFPosTransfer.cleSeries != null) leSeries.Text = _lstSEBI_MTFPosTransfer.cleSeries;
                txtvoucher.Text = Convert.ToString(_lstSEBI_MTFPosTransfer.ntxtvoucher);
                if (_lstSEBI_MTFPosTransfer.ccboSelectionCriteria != null) cboSelectionCriteria.Text = _lstSEBI_MTFPosTransfer.ccboSelectionCriteria;
                if (_lstSEBI_MTFPosTransfer.cleExchBookType1 != null) leExchBookType1.Text = _lstSEBI_MTFPosTransfer.cleExchBookType1;
                if (_lstSEBI_MTFPosTransfer.ccboProduct != null) cboProduct.Text = _lstSEBI_MTFPosTransfer.ccboProduct;
                if (_lstSEBI_MTFPosTransfer.ctxtDoc != null) txtDoc.Text = _lstSEBI_MTFPosTransfer.ctxtDoc;
                if (_lstSEBI_MTFPosTransfer.cleNarration != null) leNarration.Text = _lstSEBI_MTFPosTransfer.cleNarration;
                if (_lstSEBI_MTFPosTransfer.cleClAccount != null) leClAccount.Text = _lstSEBI_MTFPosTransfer.cleClAccount;
                ntxtBuffPer.Text = Convert.ToString(_lstSEBI_MTFPosTransfer.nntxtBuffPer);
                ntxtIgAmt.Text = Convert.ToString(_lstSEBI_MTFPosTransfer.nntxtIgAmt);
                if (_lstSEBI_MTFPosTransfer.ctxtPreDate != null) txtPreDate.Text = _lstSEBI_MTFPosTransfer.ctxtPreDate;
                if (_lstSEBI_MTFPosTransfer.ctxtBankPre != null) txtBankPre.Text = _lstSEBI_MTFPosTransfer.ctxtBankPre;
                DateSetting(_lstSEBI_MTFPosTransfer.DateSetting);
            }
        }

        #endregion CommandSaveSetting
        #endregion Custom Methods

        /// <summary>
        /// Title used by the host: "Bill Summary" for option brQuanevoData160, the transfer title
        /// for any other option.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName == "brQuanevoData160")
                return "Bill Summary";
            else
                return "SEBI MTF Positions Transfer";
        }

        /// <summary>
        /// The transaction date receives focus when the control opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtTxnDt; }
        }

        #region Dispose

        /// <summary>
        /// Dispose all Object created in this class
        /// </summary>
        public void Dispose()
        {

            // Each client is detached from its completion handlers and aborted so late replies do
            // not reach a disposed control.
            if (_loWebServer != null)
            {
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<MainReportProxy.getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer.Abort();
                _loWebServer = null;

            }
            if (_lowebServer != null)
            {

                _lowebServer.BillSummaryCompleted -= _lowebServer_BillSummaryCompleted;
                _lowebServer.SebimtfSaudatransferCompleted -= _lowebServer_SebimtfSaudatransferCompleted;
                _lowebServer.DosBillSumFileCreationCompleted -= _lowebServer_DosBillSumFileCreationCompleted;
                _lowebServer.SebimtfSaudaothtransferCompleted -= _lowebServer_SebimtfSaudaothtransferCompleted;
                _lowebServer.SaveSebimtfSaudaothertransferCompleted -= _lowebServer_SaveSebimtfSaudaothertransferCompleted;
                _lowebServer.Abort();
                _lowebServer = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.BillSummaryCompleted -= loWebSrv_BillSummaryCompleted;
                loWebSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                mOptionHistory = null;
            }

            if (loDayToDayProxy != null)
            {
                loDayToDayProxy.CashBankPayDetailsCompleted -= loWebSrv_CashBankPayDetailsCompleted;
                loDayToDayProxy.Abort();
                loDayToDayProxy = null;
            }
            // Event handlers wired in markup are removed before the editors and views are dropped.
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            leExchBookType.ItemsSource = null;
            leExchBookType = null;
            dtTxnDt.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTxnDt_Validate);

            vwBillSmry.RowDoubleClick -= new RowDoubleClickEventHandler(vwBillSmry_RowDoubleClick);
            vwBillSmry.KeyDown -= new System.Windows.Input.KeyEventHandler(vwBillSmry_KeyDown);
            vwBillSmry.KeyUp -= new System.Windows.Input.KeyEventHandler(vwBillSmry_KeyUp);

            leSeries.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(leSeries_SelectedIndexChanged);
            leSeries.ItemsSource = null;
            leSeries = null;

            // Lists are cleared before being released, which also empties any grid still holding
            // the same list instance.
            if (_ListFilled != null)
            {
                _ListFilled.Clear();
                _ListFilled = null;
            }
            if (lstStlemntMstr != null)
            {
                lstStlemntMstr.Clear();
                lstStlemntMstr = null;
            }
            if (SelCri != null)
            {
                SelCri.Clear();
                SelCri = null;
            }
            if (lstShortcutInfo != null)
            {
                lstShortcutInfo.Clear();
                lstShortcutInfo = null;
            }
            if (mTemp != null)
            {
                mTemp.Clear();
                mTemp = null;
            }
            if (_lcSortedList != null)
            {
                _lcSortedList.Clear();
                _lcSortedList = null;
            }
            if (lstExchange != null)
            {
                lstExchange.Clear();
                lstExchange = null;
            }
            if (lstClient != null)
            {
                lstClient.Clear();
                lstClient = null;
            }
            if (_SEBIMTFPosTrns != null)
            {
                _SEBIMTFPosTrns.Clear();
                _SEBIMTFPosTrns = null;
            }
            if (_SebiMTFexistingPos != null)
            {
                _SebiMTFexistingPos.Clear();
                _SebiMTFexistingPos = null;
            }
            if (_SEBIMTFFundedStock != null)
            {
                _SEBIMTFFundedStock.Clear();
                _SEBIMTFFundedStock = null;
            }
            if (_SEBIMTFCollateral != null)
            {
                _SEBIMTFCollateral.Clear();
                _SEBIMTFCollateral = null;
            }
            if (_SEBIMTFNormalStock != null)
            {
                _SEBIMTFNormalStock.Clear();
                _SEBIMTFNormalStock = null;
            }
            if (mListContainer != null)
            {
                mListContainer.Clear();
                mListContainer = null;
            }
            if (_SEBIMTFPosOthTrns != null)
            {
                _SEBIMTFPosOthTrns.Clear();
                _SEBIMTFPosOthTrns = null;
            }
            if (mCashBankDetails != null)
            {
                mCashBankDetails.Clear();
                mCashBankDetails = null;
            }
            if (listProduct != null)
            {
                listProduct.Clear();
                listProduct = null;
            }
            if (lstcboProduct != null)
            {
                lstcboProduct.Clear();
                lstcboProduct = null;
            }
            if (_BillSmry != null)
            {
                _BillSmry.Clear();
                _BillSmry = null;
            }
            if (ListGrid != null)
            {
                ListGrid.Clear();
                ListGrid = null;
            }
            if (ListsheetNames != null)
            {
                ListsheetNames.Clear();
                ListsheetNames = null;
            }

            // All string state is set to null; nothing in this control may run after Dispose.
            _TotalCount = 0;
            tcTempSettlement = null;
            vZipFileName = null;
            _lcDosCondition = null;
            OptionName = null;
            lcFilter = null;
            lcSebimtfothtrffile = null;
            lcSeriesCode = null;
            tcProducttype = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcSqExchangecode = null;
            tcSqbooktypcode = null;
            lcFieldHeader = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcFieldName = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcExchange = null;
            tcBillsumfilter = null;
            tcLedgersumfilter = null;
            tcBackend = null;
            tcDbfalias = null;
            sRepHdr = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            TranDate = null;
            LedgerDate = null;
            lcExchangevalue = null;
            lcBranchValue = null;
            lcFirmvalue = null;
            _ProductValue = null;
            loFinancialZoom = null;
            loDerCashSegment = null;
            loExchangeCode = null;
            loBookType = null;
            loDateTrans = null;
            loAccountCode = null;
            loSpecial = null;
            loAccountName = null;
            loAccType = null;
            tcMainString = null;
            Fieldname = null;
            FileName = null;
            gcSMS = null;

            myFlipper = null;
            navCrud = null;

            GrpSelectCriteria = null;
            _PrintOptionsSC = null;
            // The main grid's source and columns are removed before the reference is dropped.
            grdBillSmry.ItemsSource = null;
            grdBillSmry.Columns.Clear();
            grdBillSmry = null;
            vwBillSmry = null;

            // The print dialog, its window and the uploader are detached from this control's
            // handlers.
            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
                usrBillPrintOption = null;
            }
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader = null;
            }
            if (objFinGridFilterCriteria != null)
                objFinGridFilterCriteria = null;
            if (oBillDataContext != null)
                oBillDataContext = null;
            if (mSelectedRecord != null)
                mSelectedRecord = null;
            if (grdColumnGenerate != null)
                grdColumnGenerate = null;
            if (sClientBillZoom != null)
                sClientBillZoom = null;
            if (sRepWndFinScr != null)
                sRepWndFinScr = null;
            if (oClientBill != null)
                oClientBill = null;

            lytClearBalance = null;
            lytExchBookType = null;
            lytJV = null;
            lytLegDate = null;
            lytTxnDate = null;
            dtTxnDt = null;
            dtLedgerupto = null;
            chkClearBalance = null;
            chkResidualJV = null;
            layoutFlip = null;
            layoutRoot = null;
            cboProduct = null;
            cboSelectionCriteria = null;
            dtFundStk = null;
            dtT1SqDate = null;
            dtVarMkt = null;
            dtVoucher = null;
            grd2 = null;
            grd3 = null;
            grd4 = null;
            grd5 = null;
            grd6 = null;
            layCrud = null;
            layDet1 = null;
            layExch = null;
            layGrid = null;
            layGridHead = null;
            layGridHead2 = null;
            layGridHead3 = null;
            layGridHead4 = null;
            layGridHead5 = null;
            layGridHead6 = null;
            laySelecCri = null;
            leClAccount = null;
            leExchBookType1 = null;
            leNarration = null;
            lyDateCrit = null;
            lytExchBookType1 = null;
            lytFundStkDt = null;
            lytT1SqDt = null;
            lytVarMktDt = null;
            lytVouchDt = null;
            ntxtBuffPer = null;
            ntxtIgAmt = null;
            txtBankPre = null;
            txtDoc = null;
            txtPreDate = null;
            txtvoucher = null;
            vwgrd2 = null;
            vwgrd3 = null;
            vwgrd4 = null;
            vwgrd5 = null;
            vwgrd6 = null;
            // Clearing content and data context releases the visual tree and its bindings.
            this.Content = null;
            this.DataContext = null;
        }

        #endregion Dispose

    }
}
