/*
 * Drives a client bill screen that runs in two modes chosen by the option string, "MainReport513"
 * and "Cglobal245", each with its own detail grid and summary grid whose columns are built at
 * construction. In the normal flow the user picks exchange, book type and settlement filters and
 * presses OK to load a client list into the pager. Each client chosen from it then fires two
 * parallel service calls, one for the bill summary and one for the zipped bill rows, whose
 * completion handlers fill the grids and the net debit-minus-credit label. The zoom constructors
 * skip the selection step and, in MainReport513 mode, load one client's bill when the control
 * first loads. Filter state lives in objClientBillFilterCriteria, which is the layout's data
 * context and is read by the load, print, Excel, e-mail and PDF paths. Dispose detaches handlers,
 * aborts the service proxies and clears references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Data;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using Model;
using FenraTo.Common;
using FenraTo.LDErrorWriter;
using AppControls;
using System.Xml.Linq;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Core;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using System.IO;
using System.IO.Compression;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.CustomControl;
using FenraTo.MainReportProxy;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrintingLinks;
using System.Timers;
using DevExpress.Xpf.Ribbon.Customization;
using DevExpress.XtraPrinting.Drawing;
using System.ComponentModel;
using System.Reflection;
using DevExpress.XtraPrinting.BarCode;
using FenraTo.QuanevoData.ClientwiseDetails.Transactions;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for ClientBill.xaml
    /// </summary>
    public partial class ClientBill : BaseControl
    { 
        /// <summary>
        /// Holds the financial year passed in by the finance-grid constructor. ExcelClick prefers
        /// it over the company's current year in the footer, and PrintClick hands it to the print
        /// window when the screen is zoomed.
        /// </summary>
        public string PreFinancialYear;

        /// <summary>
        /// Exposes the collapsed state of the selection-criteria group. The bill-detail completion
        /// also collapses this group directly after a successful MainReport513 zoom load.
        /// </summary>
        public bool CollapseSelecionCriteria
        {
            get { return layoutGroup1.IsCollapsed; }
            set { layoutGroup1.IsCollapsed = value; }
        }

        #region "Variable Declaration"
        /// <summary>
        /// Set by the zoom constructors. It makes ClearClient keep the criteria code and name,
        /// stops the bill-detail completion from re-enabling controls and buttons, and stops a
        /// transaction-date edit from reloading settlements.
        /// </summary>
        public bool _IsZoomed = false;
        /// <summary>
        /// Full book-type list from the cumulative-segment response. It is kept unfiltered so
        /// cbcExchange_SelectedIndexChanged can refilter book types each time the exchange
        /// selection changes.
        /// </summary>
        List<Booktype> _BookType;
        public EventHandler _GetReportStatus;
        public String OptionType = string.Empty;
        private String _Title = string.Empty;
        /// <summary>
        /// Settlement rows behind cboExchangeBooktype. The NSelect flag on each row marks it as
        /// ticked, and the zoom paths read row 0 for the exchange code, group code and VALLAN.
        /// </summary>
        List<getSettlementMaster> _listSettlementEntity = null;
        QuanevoDataServiceClient objQuery = null;
        MainReportsServiceClient loWebSrv = null;
        MyServiceClient objReport = null;
        AddonServiceClient mOptionhistory = null;
        Dictionary<GridControl, DXTabItem> tabDict = null;
        private List<FinancialSorting> _listFinancialSorting = null;
        protected internal List<NotionalProfitLossDerEntity> _listGetClientBillDerEntity = null;
        /// <summary>
        /// Shared filter object bound as LayoutRoot's data context. The filter strings, client
        /// code, name and dates written into it are read by the bill, print, e-mail and PDF
        /// requests, so the order in which they are filled matters.
        /// </summary>
        public NotionalPrfLossFilterCriteria objClientBillFilterCriteria = null;
        /// <summary>
        /// Set only by the finance-grid constructor. When it is non-null, loading, printing and the
        /// Excel footer take the client and dates from it instead of from
        /// objClientBillFilterCriteria.
        /// </summary>
        private FinancialGridFilter _objFilterOfGrid = null;
        private FinanceFilterCriteria _objFilterCriteria = null;
        private TransactionsScreen _objNormalRegister;

        /// <summary>
        /// Client list from the last client-list response. It feeds the txtAccCode drop-down, the
        /// pager total, the pager lookup in SetControlAccCounter and the mail-address lookup after
        /// an export.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Current bill rows. ClearClient replaces it with an empty list, and
        /// GetReportStatus_Raised hands it to the PDF generator.
        /// </summary>
        protected internal List<GetClientBill> _listGetClientBillEntity = null;

        /// <summary>
        /// Client code passed to the bill, e-mail and PDF requests. CallGetClientBill overwrites it
        /// from the criteria code on every non-browse load, and a browse load sets it to an empty
        /// string.
        /// </summary>
        public string _ClientFilter = string.Empty;
        private string _ScripFilter = string.Empty;
        bool tlStockexchange = false;
        private ClientBillFile objClientBillFile = null;
        private DevExpress.Xpf.Core.DXWindow objClientBillPrint = null;
        List<SettleDateSc> _listSettleDate = null;
        SearchBox mSearchBox = null;
        DateTime tdStartDate;
        DateTime tdEndDate;
        bool IsBrowseClick = false;
        private bool _txtClientFlag = false;
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Flipped on each sort click of the NSelect column in the exchange/book-type lookup, so
        /// successive clicks alternate between clearing and ticking every settlement row.
        /// </summary>
        private bool SortingFlag = false;
        private GridControl _GridControl = null;
        private List<GridControl> ListGrid = null;
        private List<string> ListsheetNames = null;
        List<getSettlementMaster> _GetBranchMaster = null;
        double _GetCrAmoutValue = 0.0;
        double _GetDrAmoutValue = 0.0;
        /// <summary>
        /// Bill-summary rows from the last summary response. lytgrpBillSum_SelectionChanged reports
        /// "No Data Found" when it is null or empty.
        /// </summary>
        List<CashTransactionSegSC> _listBillSum = null;
        string tcExchange = String.Empty;
        string tcBookType = String.Empty;
        string tcScripFilter = String.Empty;
        int tnSettlement = 0;
        string tcClientFilter = string.Empty;
        string tcStartclientname = string.Empty;
        string tcEndclientname = string.Empty;
        SearchBox grdColumnGenerate = new SearchBox();
        bool PageLoad = true;
        private BaseDXWindow _window = null;
        List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Duplex progress proxy, created fresh for each PDF run in GetReportStatus_Raised. Dispose
        /// aborts it and removes its completion handler.
        /// </summary>
        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        private QuanevoDataServiceClient objClient = null;
        /// <summary>
        /// Content of the Export Status tab. It is recreated only when no tab of that name exists
        /// and is reinitialised with the e-mail rows on every PDF run.
        /// </summary>
        public DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();
        /// <summary>
        /// These lo-prefixed strings are scratch buffers reused by GridColumnGenerator for each
        /// grid. Each holds pipe-separated values, and position n in every string describes column
        /// n of the same grid.
        /// </summary>
        private string loFieldHeader = String.Empty;
        private string loFieldName = String.Empty;
        private string loColumnVisible = String.Empty;
        private string loColumnWidth = String.Empty;
        private string loDataType = String.Empty;
        private string loColumnSummary = String.Empty;
        /// <summary>
        /// E-mail rows for the current PDF run. The progress handler writes status, error text,
        /// file name and location into the rows that match each reported client.
        /// </summary>
        List<EmailLogGrid> mlist { get; set; }
        List<getSettlementMaster> _ListFilled = null;
        /// <summary>
        /// Sent as the last argument of GetClientBillAsync by CallGetClientBill, while
        /// getClientBillforFinance always sends true in that position.
        /// </summary>
        public bool CclpostingCheck = false;
        List<EmailCount> listEmailCount { get; set; }
       
        #endregion

        #region "Constructor"
        /// <summary>
        /// Standalone constructor: it builds the screen with fresh default criteria and, for
        /// MainReport513, starts loading settlements for today's date straight away.
        /// </summary>
        public ClientBill(String pOptionType)
        {
            // GetTabHeading writes only _Title and the base TabHeader and touches no XAML control,
            // so it can run before InitializeComponent.
            GetTabHeading(pOptionType);
            InitializeComponent();
            OptionType = pOptionType;
             // Registers both navigation bars with the base control as its current action
             // controls.
             _CurrActionControl1 = navCrudOK;
            _CurrActionControl = navCrud;
            // The transaction date defaults to now. Settlement loading, the summary date range and
            // the child transaction screen all read this picker.
            dtTransaction.EditValue = DateTime.Now;
            // Passing false creates fresh default criteria, generates the grid columns for the
            // option type and sets the layout's visibility.
            AddDefaultValues(false);
            ShortCutBind();
            navCrud.ShowSendMail = true;


            // Attaches the toolbar callbacks. The zoom constructors do not call this;
            // ClientBill_Loaded calls it only when it has a client filter or criteria to show.
            ButtonFuncCall();

            // At this point cboExchangeBooktype has no items, so ExchangeBooktypeSettle goes
            // straight to CallSettlementDetails(false) and fetches settlements for the transaction
            // date.
            if (OptionType == "MainReport513")
                ExchangeBooktypeSettle();           
        }

        /// <summary>
        /// Zoom constructor that receives an existing criteria object, settlement rows and client
        /// list. With pCalledForZoom true in MainReport513 mode, AddDefaultValues keeps
        /// pDataContext as the data context instead of creating new criteria.
        /// </summary>
        public ClientBill(String pOptionType, NotionalPrfLossFilterCriteria pDataContext, List<getSettlementMaster> pExchangeBookType, List<getClientlisttable> pClientList,bool pCalledForZoom)
        {
            InitializeComponent();
            GetTabHeading(pOptionType);

            OptionType = pOptionType;
            _IsZoomed = pCalledForZoom;
            // Copies the stock-exchange flag from the criteria. It decides whether the load takes
            // the exchange, group and VALLAN from the first settlement row.
            tlStockexchange = pDataContext.StockExchange;

             _CurrActionControl1 = navCrudOK;
            _CurrActionControl = navCrud;
            objClientBillFilterCriteria = pDataContext;
            AddDefaultValues(pCalledForZoom);
            listClients = pClientList;
            _listSettlementEntity = pExchangeBookType;
            // Loading is deferred to ClientBill_Loaded so the XAML controls have been laid out
            // before values are pushed into them and the bill is requested.
            this.Loaded += new RoutedEventHandler(ClientBill_Loaded);

            // The toolbar stays disabled until ClientBill_Loaded decides which buttons apply.
            navCrud.IsEnabled = false;
        }

        /// <summary>
        /// Zoom constructor used from a finance grid. The grid filter supplies client code, name
        /// and date range, and the finance criteria supply the exchange options that
        /// getClientBillforFinance sends.
        /// </summary>
        public ClientBill(string pOptionType, List<getSettlementMaster> objExchangeBookType, FinancialGridFilter objFilterOfGrid, FinanceFilterCriteria objFilterCriteria, List<getClientlisttable> _listAccounts, bool pCalledForZoom, bool tlStockexchange = false, string tcprefinyear = "")
        {
            InitializeComponent();
            this.tlStockexchange = tlStockexchange;
             
            GetTabHeading(pOptionType);

            OptionType = pOptionType;
            // This fresh criteria object carries the previous financial year, but AddDefaultValues
            // replaces it with new defaults unless pCalledForZoom is true and the option is
            // MainReport513. PreFinancialYear below therefore keeps its own copy for the Excel and
            // print paths.
            objClientBillFilterCriteria = new NotionalPrfLossFilterCriteria();
            objClientBillFilterCriteria.preFinancialyear = tcprefinyear;
            _IsZoomed = pCalledForZoom;
           
            _objFilterOfGrid = objFilterOfGrid;
            _objFilterCriteria = objFilterCriteria;
            // These settlement rows become the lookup's items in ClientBill_Loaded.
            _listSettlementEntity = objExchangeBookType;

            AddDefaultValues(pCalledForZoom);
            listClients = _listAccounts;

             _CurrActionControl1 = navCrudOK;
            _CurrActionControl = navCrud;
            this.Loaded += new RoutedEventHandler(ClientBill_Loaded);

            navCrud.IsEnabled = false;

            PreFinancialYear = tcprefinyear;
        }
        #endregion
    

        #region "Event(s)"

        /// <summary>
        /// Runs when the user picks a client in the txtAccCode drop-down. Any error is logged and
        /// the busy flag cleared instead of reaching the UI.
        /// </summary>
        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                CheckEnteredCode();
            }
            catch (Exception tobjError)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Ticking the entire-date box locks both range pickers. With it ticked the bill request
        /// sends tnEntireAccounts 1, and in MainReport513 mode the transaction date becomes both
        /// ends of the range.
        /// </summary>
        private void chkEntireDate_Checked(object sender, RoutedEventArgs e)
        {
            ddpdtStart.IsReadOnly = true;
            ddpdtEndTo.IsReadOnly = true;
            ddpdtStart.IsEnabled = false;
            ddpdtEndTo.IsEnabled = false;
        }

        private void chkEntireDate_Unchecked(object sender, RoutedEventArgs e)
        {
            ddpdtStart.IsReadOnly = false;
            ddpdtEndTo.IsReadOnly = false;
            ddpdtStart.IsEnabled = true;
            ddpdtEndTo.IsEnabled = true;
        }

        /// <summary>
        /// Opens a transaction-book tab for the double-clicked bill row. The current exchange,
        /// date, client and account name are copied into the child screen, and its filters are then
        /// locked.
        /// </summary>
        private void dgvClientBillOption_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Guards against focused handles that are not valid data rows, such as group rows, for
            // which SelectedItem would not be a bill.
            if (grConClientBillOption.IsValidRowHandle(dgvClientBillOption.FocusedRowHandle))
            {
                GetClientBill tobjEntity = (GetClientBill)grConClientBillOption.SelectedItem;

                _objNormalRegister = new TransactionsScreen("ClientWise", "ClientBill", tlStockexchange);
                _objNormalRegister._ClientFilter = tobjEntity.CCLIENTCODE;
                _objNormalRegister._ScripFilter = tobjEntity.CSCRIPCODE.Trim();

                _objNormalRegister.cntrlSettlementWiseCodes.cboExchangeBooktype.Text = cboExchangeBooktype.Text;
                _objNormalRegister.cntrlSettlementWiseCodes.cboExchangeBooktypeText = cboExchangeBooktype.Text;
                // The displayed date passes through Helper.year4Dig and is then parsed as
                // dd/MM/yyyy under en-GB. A display text in any other shape makes ParseExact throw
                // FormatException.
                _objNormalRegister.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.TransactionDate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // When the drop-down is empty or collapsed, the row's own client code is used. The
                // code box is collapsed after OkClick and the drop-down is collapsed after
                // settlements load.
                _objNormalRegister.cntrlSettlementWiseCodes.txtAccCode.Text = ((string.IsNullOrWhiteSpace(txtAccCode.Text)) || (txtAccCode.Visibility == Visibility.Collapsed)) ? tobjEntity.CCLIENTCODE : txtAccCode.Text;
                _objNormalRegister.cntrlSettlementWiseCodes.ctxtAccCode.Text = ((string.IsNullOrWhiteSpace(ctxtAccCode.Text)) || (ctxtAccCode.Visibility == Visibility.Collapsed)) ? tobjEntity.CCLIENTCODE : ctxtAccCode.Text;
                _objNormalRegister.cntrlSettlementWiseCodes.txtAccName.Text = txtAccName.Text;
                // The account name comes from the criteria when it is set, and otherwise from the
                // name text box.
                if (objClientBillFilterCriteria != null && objClientBillFilterCriteria.FIBSACCT != null)
                {
                    _objNormalRegister.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FIBSACCT = objClientBillFilterCriteria.FIBSACCT;
                }
                else
                {
                    _objNormalRegister.cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FIBSACCT = txtAccName.Text;
                }

                _objNormalRegister.objNotPrfLossFilterCriteria.OOWNCODE = tobjEntity.CCLIENTCODE;
                _objNormalRegister.cntrlSettlementWiseCodes.dtTransaction.IsReadOnly = true;
                _objNormalRegister.cntrlSettlementWiseCodes.ctxtAccCode.IsReadOnly = true;
                _objNormalRegister.cntrlSettlementWiseCodes.cboExchangeBooktype.IsReadOnly = true;
                _objNormalRegister.cntrlSettlementWiseCodes.cboSorting.IsReadOnly = true;
                _objNormalRegister.cntrlSettlementWiseCodes.butDateSearchClick.Visibility = Visibility.Collapsed;

                // A non-blank CashString means the criteria already carry a prebuilt exchange
                // filter, and in that case the child screen gets nCclposting 1.
                if(!string.IsNullOrWhiteSpace(objClientBillFilterCriteria.CashString))
                _objNormalRegister.nCclposting = 1;

                // The child screen opens in view mode: OK is hidden and disabled, print is enabled
                // and the F toggle is disabled, before it loads the client's transactions.
                _objNormalRegister.cntrlSettlementWiseCodes.navCrudOK.EnableButton(ButtonType.Okay, false);
                _objNormalRegister.cntrlSettlementWiseCodes.navCrudOK.Visibility = Visibility.Collapsed;
                _objNormalRegister.cntrlSettlementWiseCodes.navCrud.EnableButton(ButtonType.Ptoggle, true);
                _objNormalRegister.cntrlSettlementWiseCodes.navCrud.EnableButton(ButtonType.Ftoggle, false);
                _objNormalRegister.CallTransactionForClient(false, true);
                AddTabItem(_objNormalRegister, string.Format("{0} - Transaction Book", TitleHint));

            }
        }

        /// <summary>
        /// Custom total for the bill grids. The total starts at zero and adds a row's amount only
        /// when the summary's field is NCRAMOUNT or NDRAMOUNT and that row's matching not-included
        /// cell shows "N".
        /// </summary>
        private void grConClientBillOption_CustomSummary(object sender, DevExpress.Data.CustomSummaryEventArgs e)
        {
            switch (e.SummaryProcess)
            {
                case DevExpress.Data.CustomSummaryProcess.Start:
                    // initialization
                    e.TotalValue = 0;
                    break;

                case DevExpress.Data.CustomSummaryProcess.Calculate:

                    // Cell text is read from the grid bound in the current mode, because each mode
                    // shows its rows in a different grid.
                    if (OptionType == "MainReport513")
                    {
                        // Example: rows with NCRAMOUNT 100 (flag N), 50 (flag Y) and 30 (flag N)
                        // give a credit total of 130.
                        if (grConClientBillOption.GetCellDisplayText(e.RowHandle, "NCRNOTINCL") == "N" && ((GridSummaryItem)e.Item).FieldName == "NCRAMOUNT" && !string.IsNullOrWhiteSpace(((GridSummaryItem)e.Item).FieldName))
                        {
                           e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                           _GetCrAmoutValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                        }
                        if (grConClientBillOption.GetCellDisplayText(e.RowHandle, "NDRNOTINCL") == "N" && ((GridSummaryItem)e.Item).FieldName == "NDRAMOUNT" && !string.IsNullOrWhiteSpace(((GridSummaryItem)e.Item).FieldName))
                        {
                            e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                            _GetDrAmoutValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                        }
                    }

                    else if (OptionType == "Cglobal245")
                    {
                        if (grConClientBillOption1.GetCellDisplayText(e.RowHandle, "NCRNOTINCL") == "N" && ((GridSummaryItem)e.Item).FieldName == "NCRAMOUNT" && !string.IsNullOrWhiteSpace(((GridSummaryItem)e.Item).FieldName))
                        {
                            e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                            _GetCrAmoutValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                        }
                        if (grConClientBillOption1.GetCellDisplayText(e.RowHandle, "NDRNOTINCL") == "N" && ((GridSummaryItem)e.Item).FieldName == "NDRAMOUNT" && !string.IsNullOrWhiteSpace(((GridSummaryItem)e.Item).FieldName))
                        {
                            e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                            _GetDrAmoutValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                        }
                    }
                    break;

                // TotalValueReady tells the grid that the accumulated TotalValue is final and can
                // be displayed.
                case DevExpress.Data.CustomSummaryProcess.Finalize:
                    e.TotalValueReady = true;
                    break;
            }             
        }

        /// <summary>
        /// PCSCRIPNAME is given custom sort mode in GridColumnGenerator. Comparing the list-source
        /// row indexes puts rows back in the order the service returned them, whatever the scrip
        /// names are.
        /// </summary>
        private void grConClientBillOption_CustomColumnSort(object sender, CustomColumnSortEventArgs e)
        {
            if (e.Column.FieldName == "PCSCRIPNAME")
            {
                e.Result = Comparer<int>.Default.Compare(e.ListSourceRowIndex1, e.ListSourceRowIndex2);
            }
            e.Handled = true;
        }

        /// <summary>
        /// Refilters the book types for the chosen exchanges. When every exchange is ticked it
        /// disables the book-type and settlement editors, because a load then sends tnTotalCount 1
        /// and an empty exchange text.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                // _BookType is set only by the cumulative-segment response, so selection changes
                // that happen before that response arrives do nothing here.
                if (_BookType != null)
                {
                    DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);

                    if (cbcExchange.ItemsSource != null && cbcExchange.IsEnabled)
                    {
                        // Example: three exchanges listed and three ticked disables the three
                        // editors, while two of three ticked enables them.
                        int tcTotalCount = ((ICollection<getExchangemaster>)cbcExchange.ItemsSource).Count();
                        if (tcTotalCount == cbcExchange.SelectedItems.Count)
                        {
                            cbcBookType.IsEnabled = false;
                            spnSettlement.IsEnabled = false;
                            spnSettleTo.IsEnabled = false;
                        }
                        else
                        {
                            cbcBookType.IsEnabled = true;
                            spnSettlement.IsEnabled = true;
                            spnSettleTo.IsEnabled = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Only warns the user; the whole-exchange selection is left as it is.
        /// </summary>
        private void cbcBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cbcExchange.ItemsSource != null)
            {                
                int tcTotalCount = ((ICollection<getExchangemaster>)cbcExchange.ItemsSource).Count();
                if (tcTotalCount == cbcExchange.SelectedItems.Count)
                {
                    MessageHelper.Show("You have selected Entire Exchange");
                }
            }
           
        }

        /// <summary>
        /// Space toggles the book-type popup. When the whole exchange list is ticked, Space only
        /// closes the popup and makes the text uneditable.
        /// </summary>
        private void cbcBookType_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                int tcTotalExchCount = ((ICollection<getExchangemaster>)cbcExchange.ItemsSource).Count();

                if ((cbcBookType.IsPopupOpen & cbcBookType.IsReadOnly) || (tcTotalExchCount == cbcExchange.SelectedItems.Count))
                {
                    cbcBookType.ClosePopup();
                    cbcBookType.IsTextEditable = false;
                }
                else
                    cbcBookType.ShowPopup();
            }
        }

        /// <summary>
        /// Closing the print window gives the selection controls back and disposes the window.
        /// </summary>
        private void objClientBillFile_Closed(object sender, EventArgs e)
        {
            EnableControls(true);
            objClientBillFile.Dispose();
        }

        /// <summary>
        /// Starts server-side PDF generation of client bills for the rows in sender, which must be
        /// a List&lt;EmailLogGrid&gt;, and routes progress updates into the Export Status tab.
        /// </summary>
        public void GetReportStatus_Raised(object sender, System.EventArgs e, string lcXmlFileName, string DownloadLoc, string tcFilterSTR)

        {
            // These selection arguments are fixed here instead of being read from the editors: the
            // all-exchange and all-book-type flags are 1 and the settlement range keeps its
            // defaults. The exchange choice travels in the filter strings.
            int tnTotalCount = 1;
            string lcDateRange = string.Empty;
            int tnCallFrom = 1;
            string lcCallFrom = string.Empty;
            int tnTreatasfamily = 1;
            int tnEndVallan = 9999999;
            int tnAngleSelection = 0;
            int tnProcessSet = 1;
            int tnProcessSetOnPage = 0;
            string ldStartdate = string.Empty;
            string ldEnddate = string.Empty;
            // Bill-summary exchange filter built from the current exchange/book-type text, or from
            // CashString when that is set.
            string tcExchgSeg = PrepareExchangeOption("Billsum");

            #region progress bar

            mlist = (List<EmailLogGrid>)sender;
            // The client filter for this run comes from the caller, and a blank value becomes an
            // empty string.
            objClientBillFilterCriteria.tcClientfilter = string.IsNullOrWhiteSpace(tcFilterSTR) ? "" : tcFilterSTR;
            // An existing Export Status tab is reused, so repeated runs update the same tab.
            if (!ContainsTab("Export Status"))
            {
                DuplexExpStatus = new DuplexExportStatus();
                this.AddTabItem(DuplexExpStatus, "Export Status");
            }
            DuplexExpStatus.IntializeValue();
            DuplexExpStatus.grSendStatus.ItemsSource = null;
            DuplexExpStatus.IntializeGrid(mlist);
            DuplexExpStatus.myFlipper.StartTimer();
            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            _ReportProgressDuplexProxy.GenerateClientBillPDFCompleted += new EventHandler<ReportProgressDuplexProxy.GenerateClientBillPDFCompletedEventArgs>(_ReportProgressDuplexProxy_GenerateClientBillPDFCompleted);
            // ServiceFactory's event is static, so the handler is removed again once the status
            // control raises PDFCompleted. A new delegate for the same method and target compares
            // equal, which is what lets the -= remove the earlier subscription.
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            DuplexExpStatus.PDFCompleted += new EventHandler((s1, e1) =>
            {
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            });

            #endregion
            


            // The transaction date is read from the picker right before the request, so the PDFs
            // use the date currently on screen.
            objClientBillFilterCriteria.TransactionDate = dtTransaction.DateTime;
            _ReportProgressDuplexProxy.GenerateClientBillPDFAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tnAngleSelection, tnProcessSet, tnProcessSetOnPage, objClientBillFilterCriteria.tcClientfilter,"", ldStartdate, ldEnddate, tlStockexchange, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, tcExchgSeg, objClientBillFilterCriteria.SortingBy, objClientBillFilterCriteria.EntireAccounts, objClientBillFilterCriteria, lcXmlFileName, _listGetClientBillEntity, DownloadLoc, "", "", "", "", "");
        }


        /// <summary>
        /// Clears the busy flag and passes any error to DeCompressor.ErrorHandle. Per-client
        /// progress is handled separately by the count handler.
        /// </summary>
        void _ReportProgressDuplexProxy_GenerateClientBillPDFCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error, "", null, "");
        }

        /// <summary>
        /// Hooked to the lookup's inner grid when its popup opens. A sort click on the NSelect
        /// column acts as a select-all or clear-all toggle over every settlement row. Example: the
        /// first click unticks all rows, blanks the text and sets SortingFlag to true; the next
        /// click ticks all rows and shows "(All Selected)".
        /// </summary>
        void PART_GridControl_StartSorting(object sender, RoutedEventArgs e)
        {
            _GridControl = (GridControl)sender;
            // No sort columns means the click did not sort anything, so nothing is toggled.
            if (_GridControl.SortInfo.Count == 0) return;
            if (_GridControl.Columns[_GridControl.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                _GetBranchMaster = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                if (_listSettlementEntity != null && _GetBranchMaster.Count > 0)
                {
                    _listSettlementEntity.ForEach(x => { x.NSelect = SortingFlag; });
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    if (SortingFlag)
                    {
                        cboExchangeBooktype.Text = "(All Selected)";
                    }
                    else
                    {
                        cboExchangeBooktype.Text = "";
                    }
                    SortingFlag = !SortingFlag;
                }
            }
        }

        /// <summary>
        /// Removes itself first, so the zoom setup runs only once even if Loaded fires again when
        /// the control is re-added to a visual tree.
        /// </summary>
        private void ClientBill_Loaded(object sender, RoutedEventArgs e)
        {
            this.Loaded -= new RoutedEventHandler(ClientBill_Loaded);

            // Only the MainReport513 zoom is set up here; every other case keeps the state set up
            // by the constructor.
            if (_IsZoomed && OptionType == "MainReport513")
            {
                EnableButtons(false);
                this.navCrud.IsEnabled = false;

                // The finance grid supplies a date range, while the criteria path below supplies
                // only a transaction date.
                if (_objFilterOfGrid != null)
                {
                    if(!string.IsNullOrWhiteSpace(_objFilterOfGrid.OOWNCODE))
                    ctxtAccCode.Text = _objFilterOfGrid.OOWNCODE;
                    ctxtAccCode.IsEnabled = false;
                    txtAccName.Text = _objFilterOfGrid.FIBSACCT;
                    ddpdtStart.EditValue = _objFilterOfGrid.StartDate;
                    ddpdtEndTo.EditValue = _objFilterOfGrid.EndDate;
                    this.navCrud.IsEnabled = true;
                    navCrud.EnableButton(ButtonType.Refresh,true);
                    navCrud.EnableButton(ButtonType.Ptoggle, true);
                    navCrud.EnableButton(ButtonType.Send, true);
                    ButtonFuncCall();
                }
                else if (objClientBillFilterCriteria != null)
                {
                    if(!string.IsNullOrWhiteSpace(objClientBillFilterCriteria.OOWNCODE))
                    ctxtAccCode.Text = objClientBillFilterCriteria.OOWNCODE;
                    ctxtAccCode.IsEnabled = false;
                    txtAccName.Text = objClientBillFilterCriteria.FIBSACCT;
                    dtTransaction.EditValue = objClientBillFilterCriteria.TransactionDate;
                    this.navCrud.IsEnabled = true;
                    navCrud.EnableButton(ButtonType.Refresh, true);
                    navCrud.EnableButton(ButtonType.Ptoggle, true);
                    navCrud.EnableButton(ButtonType.Send, true);
                    ButtonFuncCall();
                }
                else
                {
                    ctxtAccCode.Text = objClientBillFilterCriteria.OOWNCODE;
                    ddpdtStart.EditValue = DateTime.Now;
                    ddpdtEndTo.EditValue = DateTime.Now;
                }

                navCrudOK.EnableButton(ButtonType.Okay, false);
                // The client list and settlements come from the constructor, and the first
                // settlement row is selected when any exist.
                txtAccCode.ItemsSource = listClients;
                cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                if(_listSettlementEntity!= null && _listSettlementEntity.Count > 0)
                    cboExchangeBooktype.SelectedIndex = 0;
                FormatComboString();

                // Zooms from a finance grid load through the finance path, and other zooms use the
                // general loader.
                if (_objFilterOfGrid != null)
                    getClientBillforFinance();
                else
                    CallGetClientBill();

                // The filters are locked after loading because a zoom shows one fixed client and
                // settlement.
                dtTransaction.IsEnabled = false;
                cboExchangeBooktype.IsEnabled = false;
                cboSorting.IsEnabled = false;
                txtAccCode.IsEnabled = false;
                dtTransaction.Focus();
            }
        }

        /// <summary>
        /// The pager's new index is a client RECORDNUMBER, and SetControlAccCounter loads that
        /// client's bill.
        /// </summary>
        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }

        /// <summary>
        /// The lookup's inner grid is only available once the popup has opened, so the sort hook is
        /// attached at this point.
        /// </summary>
        private void cboExchangeBooktype_PopupOpened(object sender, RoutedEventArgs e)
        {
            ((LookUpEdit)cboExchangeBooktype).GetGridControl().StartSorting += new RoutedEventHandler(PART_GridControl_StartSorting);
        }

        /// <summary>
        /// Looks up the typed client code and, if it is found, loads that client's bill.
        /// _txtClientFlag keeps the later bill completion from enabling the whole toolbar.
        /// </summary>
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            _txtClientFlag = true;
            navCrud.EnableButton(ButtonType.Ptoggle, true);
            // MainReport513 needs a settlement selection before a client can be loaded; the other
            // mode does not use the lookup.
            if (!string.IsNullOrEmpty(cboExchangeBooktype.Text) || OptionType != "MainReport513")
            {
                if (!string.IsNullOrEmpty(ctxtAccCode.Text))
                {
                    IsLoading = true;
                    loWebSrv = ServiceFactory.CreateMainReportsClient();
                    // The local _ClientFilter hides the field of the same name, so this clause
                    // goes only to the client-list query. Single quotes are doubled so a code such
                    // as O'X stays inside the quoted literal.
                    string _ClientFilter = string.Format(" and Ldfibs.OOWNCODE ='{0}' ", ctxtAccCode.Text.Replace("'", "''"));

                    // A new proxy is created on every lost focus, so this handler only ever sees
                    // the response to its own request.
                    loWebSrv.getClientlisttableCompleted += (src, e1) =>
                    {
                        IsLoading = false;
                        // A failed call or a failed decode shows the "does not exist" message
                        // instead of loading a bill.
                        if (DeCompressor.ErrorHandle(e1.Error, "Service Message", dtTransaction, "") && DeCompressor.Execute<List<getClientlisttable>>(e1.Result, out listClients, false, "", ""))
                        {
                            if (listClients != null && listClients.Count > 0)
                            {
                                txtAccName.Text = listClients[0].FIBSACCT;
                                objClientBillFilterCriteria.OOWNCODE = listClients[0].OOWNCODE;
                                objClientBillFilterCriteria.FIBSACCT = listClients[0].FIBSACCT;
                                // The criteria are updated first because CallGetClientBill reads
                                // OOWNCODE from them as the client filter.
                                CallGetClientBill();
                            }
                        }
                        else
                        {
                            MessageHelper.Show("Data does not exist for the Client Selected", "Invalid Data", ctxtAccCode);
                        }
                    };
                    loWebSrv.getClientlisttableAsync(50, 0, string.Empty, "FIBSACCT", _ClientFilter, String.Empty, "Oracle");
                }
            }
            else
            {
                MessageHelper.Show("Exchange / Booktype can not be left Empty.", "Invalid Data", cboExchangeBooktype);
            }

        }

        /// <summary>
        /// Validate handler for the transaction date. Only an edit-value change reloads
        /// settlements, and zoomed screens never reload them.
        /// </summary>
        private void dtTransaction_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
            {
                if (cboExchangeBooktype != null && !_IsZoomed)
                    ExchangeBooktypeSettle();
            }
        }

        /// <summary>
        /// Reloads settlements when no list is loaded yet, or when the loaded list has no NM, NN or
        /// RN row for the current transaction date. Example: if the list holds only rows for the
        /// previous day and the date now reads today, the count is 0 and
        /// CallSettlementDetails(false) runs. A loaded but empty list causes no reload.
        /// </summary>
        private void ExchangeBooktypeSettle()
        {
            int loCount = 0;
            try
            {
                if ((cboExchangeBooktype.ItemsSource) != null)
                {
                    _ListFilled = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                    if (_ListFilled.Count > 0)
                    {
                        loCount = _ListFilled.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();
                        if (loCount == 0)
                            CallSettlementDetails(false);
                    }
                }
                else
                    CallSettlementDetails(false);
            }
            catch (Exception tobjError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reformats the lookup text from the rows ticked in the popup.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            FormatComboString();
        }

        #region browse click events

        void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
        }

        #endregion

        /// <summary>
        /// Space toggles the sorting popup open and closed.
        /// </summary>
        private void cboSorting_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                if (cboSorting.IsPopupOpen)
                    cboSorting.IsPopupOpen = false;
                else
                    cboSorting.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// Shared Space-key handler for combo editors. A ComboBoxEdit closes its popup when it is
        /// open and read-only, and opens it otherwise.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control mLDCombo = (Control)sender;

            if (e.Key == Key.Space)
            {
                if (mLDCombo is ComboBoxEdit)
                    {
                        ComboBoxEdit lsObj = (ComboBoxEdit)mLDCombo;
                        if (lsObj.IsPopupOpen && lsObj.IsReadOnly)
                            lsObj.ClosePopup();

                        else
                            lsObj.ShowPopup();
                    }

                else if (mLDCombo is LookUpEditBase)
                {
                    LookUpEditBase lsObj = (LookUpEditBase)mLDCombo;
                    if (lsObj.IsPopupOpen && lsObj.IsReadOnly)
                        lsObj.ShowPopup();

                    else
                        lsObj.ClosePopup();
                }
            }
        }

        #endregion

        #region "Method(s)"

        /// <summary>
        /// Sets both _Title and the tab header: "Client Bill" by default, "Bill for the Year" for
        /// Cglobal245, and, when zoomed, the trimmed client code and name taken from the criteria.
        /// </summary>
        private void GetTabHeading(string OptionType)
        {
            _Title = TabHeader = "Client Bill";
            if (OptionType == "Cglobal245")
            {
                _Title = TabHeader = "Bill for the Year";
            }
            if (_IsZoomed)
            {
                _Title = TabHeader = "Client Bill of (" + objClientBillFilterCriteria.OOWNCODE.Trim() + ") " + objClientBillFilterCriteria.FIBSACCT;
            }
        }

        /// <summary>
        /// Starts the cumulative-segment request that supplies exchanges and book types for
        /// Cglobal245. The response is handled in objClient_getCashSegmentCumulCompleted.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                objClient = ServiceFactory.CreateQuanevoDataClient();

                IsLoading = true;
                objClient.getCashSegmentCumulCompleted += new EventHandler<getCashSegmentCumulCompletedEventArgs>(objClient_getCashSegmentCumulCompleted);
                objClient.getCashSegmentCumulAsync(OptionType, null);

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Container 0 holds the exchanges and container 1 the book types. Every exchange is
        /// ticked, and the book types are limited to those of the ticked exchanges, one per
        /// BookType name, sorted by name.
        /// </summary>
        void objClient_getCashSegmentCumulCompleted(object sender, getCashSegmentCumulCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mListContainer))
            {

                cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mListContainer[0].ListItem, "");
                cbcExchange.DisplayMember = "CODE";
                cbcExchange.ValueMember = "CODE";
                cbcExchange.SelectAllItems();

                List<Booktype> tlBookType = new List<Booktype>();
                foreach (Object obj in cbcExchange.SelectedItems)
                {

                    getExchangemaster cbcExchSelectedItem = (getExchangemaster)obj;
                    tlBookType.AddRange(DeCompressor.Execute<List<Booktype>>(mListContainer[1].ListItem, "").Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList().Distinct());
                }

                // Example: book types "B", "A" and "B" collected from two exchanges become "A" and
                // "B", keeping the first row seen for each name.
                List<Booktype> lstDistinctBookType = tlBookType.GroupBy(p => p.BookType).Select(g => g.First()).OrderBy(s => s.BookType).ToList();
                cbcBookType.ItemsSource = lstDistinctBookType;
                cbcBookType.DisplayMember = "BookType";
                cbcBookType.ValueMember = "BookType";
                cbcBookType.SelectAllItems();

                // The unfiltered book-type list is kept for later refiltering in
                // cbcExchange_SelectedIndexChanged.
                _BookType = DeCompressor.Execute<List<Booktype>>(mListContainer[1].ListItem, "");
                // The date range defaults to the company's start and end dates, which are stored
                // as dd/MM/yyyy text.
                ddpdtStart.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                ddpdtEndTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // Switches the screen to the free-text client code box.
                txtAccCode.Visibility = Visibility.Collapsed;
                ctxtAccCode.Visibility = Visibility.Visible;
            }

            // Focus is queued through DelayedExecute instead of being set immediately, so it runs
            // after the current round of updates.
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, new Action(() =>
           {
               cbcExchange.Focus();
           }));
        }

        /// <summary>
        /// Resets the account-details totals to "0.00" strings with empty Dr/Cr type labels before
        /// new amounts are shown.
        /// </summary>
        private void ShowEmptyTotals()
        {
            laygrpAccDetails.DataContext = new FinancialStatementTotals() { DrAmtTotal = string.Format("{0:#,##0.00}", 0), CrAmtTotal = string.Format("{0:#,##0.00}", 0), AmtType = string.Empty, FinalCrDrAmtTotal = string.Format("{0:#,##0.00}", 0), OpeningCrDrAmtTotal = string.Format("{0:#,##0.00}", 0), OpeningAmtType = string.Empty };
        }

        /// <summary>
        /// Returns the selected sort field, or "OOWNCODE" when nothing is selected.
        /// </summary>
        private string PrepareSortingOption()
        {
            return Convert.ToString(cboSorting.EditValue) == string.Empty ? "OOWNCODE" : Convert.ToString(cboSorting.EditValue);
        }

        /// <summary>
        /// Loads one client's bill. It builds the exchange, book-type and settlement arguments from
        /// the selection editors, fires the bill-summary request for both modes and the zipped
        /// bill-detail request, and leaves the controls disabled until the completions give them
        /// back.
        /// </summary>
        private void CallGetClientBill(bool IsBrowseClick = false, bool pCalledForZoom = false)
        {
            EnableControls(false);
            // A zoom call starts with tnTotalCount 0, but the exchange block below overrides it
            // whenever cbcExchange has items.
            int tnTotalCount = 1; if (pCalledForZoom) tnTotalCount = 0;
            string lcDateRange = string.Empty;
            int tnCallFrom = 1;
            string lcCallFrom = string.Empty;
            int tnTreatasfamily = 1;
            int tnEndVallan = 9999999;
            int tnAngleSelection = 0;
            int tnProcessSet = 0;
            int tnProcessSetOnPage = 0;
            // The product code is sent only on zoom calls; every other call sends -1.
            int tnProductcode = objClientBillFilterCriteria.tnProductcode >= 0 ? objClientBillFilterCriteria.tnProductcode : -1;
            if (!pCalledForZoom)
                tnProductcode = -1;

            // A zoomed stock-exchange view sends the first settlement row's exchange code, group
            // code and VALLAN, so the request covers one exchange, one group and one settlement.
            if (_IsZoomed && objClientBillFilterCriteria.StockExchange)
            {
                tnTotalCount = 0;
                lcDateRange = _listSettlementEntity[0].EXCHCODE;
                tnCallFrom = 0;
                lcCallFrom = _listSettlementEntity[0].GROUPCODE;
                tnTreatasfamily = _listSettlementEntity[0].VALLAN;
                tnEndVallan = tnTreatasfamily;
            }

            string ldStartdate = string.Empty;
            string ldEnddate = string.Empty;

            // Browse loads leave the net labels as they are, because their result goes to the
            // search box.
            if (!IsBrowseClick)
            {
                txtNetDrCr.Content = string.Empty;
                txtNetDrCr1.Content = string.Empty;
            }
            IsLoading = true;
            int tnEntireAccounts = 0;

            if (chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked.HasValue)
            {
                tnEntireAccounts = 1;
            }
            // Both range pickers are parsed up front; the steps below may replace these values.
            DateTime lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // Process set 1 is used for MainReport513 and 2 for Cglobal245. An "AutditZoom"
            // criteria option then forces 1000.
            if (OptionType == "MainReport513")
            {
                tnProcessSet = 1;
                if (!IsBrowseClick)
                    grConClientBillOption.ItemsSource = null;

            }
            else if (OptionType == "Cglobal245")
            {
                tnProcessSet = 2;
                if (!IsBrowseClick)
                    grConClientBillOption1.ItemsSource = null;
            }

            if (objClientBillFilterCriteria.OptionType == "AutditZoom")
                tnProcessSet = 1000;

            // Four exchange filters are built. The debit and credit cash conditions exclude the
            // FU, YF, YE and FB groups, and the Fo conditions keep only those groups (see
            // PrepareExchangeOption).
            objClientBillFilterCriteria.DrCashString = PrepareExchangeOption("Dbill");
            objClientBillFilterCriteria.FoDString = PrepareExchangeOption("Fodbill");
            objClientBillFilterCriteria.CrCashString = PrepareExchangeOption("Cbill");
            objClientBillFilterCriteria.FoCString = PrepareExchangeOption("Focbill");

            // A browse fetches every client's bill, so the client filter is empty.
            if (IsBrowseClick)
            {
                _ClientFilter = string.Empty;
                mSearchBox.GridControl.ShowLoadingPanel = true;
            }
            else
            {
                // A normal load needs a client in the criteria. Without one the method stops here
                // and gives the controls back.
                if (objClientBillFilterCriteria.OOWNCODE != null)
                {                    
                    _ClientFilter = objClientBillFilterCriteria.OOWNCODE;
                }
                else
                {
                    IsLoading = false;
                    EnableControls(true);
                    MessageHelper.Show("No Client selected.");
                    return;
                }
            }

            if (OptionType == "Cglobal245" || OptionType == "MainReport513")
            {
                // The settlement range comes from the first settlement row when zoomed on a stock
                // exchange, and otherwise from the two spin editors, where Int32.Parse throws on
                // non-numeric text.
                if (_IsZoomed && objClientBillFilterCriteria.StockExchange && _listSettlementEntity != null && _listSettlementEntity.Count > 0)
                {
                    tnTreatasfamily = _listSettlementEntity[0].VALLAN;
                    tnEndVallan = tnTreatasfamily;
                }
                else
                {
                    tnTreatasfamily = Int32.Parse(spnSettlement.Text);
                    tnEndVallan = Int32.Parse(spnSettleTo.Text);
                }

                // Example: all four exchanges ticked gives tnTotalCount 1 and an empty exchange
                // text; two of four ticked gives 0 and the combo's display text.
                if (cbcExchange.ItemsSource != null)
                {
                    int lnCount = ((ICollection<getExchangemaster>)cbcExchange.ItemsSource).Count();
                    if (lnCount == cbcExchange.SelectedItems.Count)
                    {
                        tnTotalCount = 1;
                        lcDateRange = string.Empty;
                    }
                    else
                    {
                        tnTotalCount = 0;
                        lcDateRange = cbcExchange.Text;
                    }
                }

                // When only some book types are ticked, their group codes are joined with commas.
                // Example: group codes "G1" and "G2" give "G1,G2," and the trailing comma is cut
                // to leave "G1,G2".
                if (cbcBookType.ItemsSource != null)
                {
                    int lcCount = ((ICollection<Booktype>)cbcBookType.ItemsSource).Count();
                    if (lcCount == cbcBookType.SelectedItems.Count)
                    {
                        tnCallFrom = 1;
                        lcCallFrom = string.Empty;
                    }
                    else
                    {
                        tnCallFrom = 0;
                        String lcGroupCodesCsv = string.Empty;
                        String lcBookTypeCsv = string.Empty;
                        String lcBookTypeStr = string.Empty;

                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            String lcGroupcode = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                            String lcBooktype = ((Booktype)cbcBookType.SelectedItems[i]).BookType;
                            lcGroupCodesCsv = lcGroupCodesCsv + lcGroupcode + ",";
                            lcBookTypeCsv = lcBookTypeCsv + lcBooktype + ",";

                        }
                        if (lcGroupCodesCsv.Length > 0)
                        {
                            lcBookTypeStr = lcGroupCodesCsv.Substring(0, lcGroupCodesCsv.Length - 1);
                        }
                        lcCallFrom = lcBookTypeStr;
                    }
                }

                objClient = ServiceFactory.CreateQuanevoDataClient();

                //CLIENT WISE TOTAL
                string tcOOwncode = string.Empty;
                // The summary request takes an Oowncode clause built from the free-text code box,
                // falling back to the drop-down text. Single quotes are doubled inside the
                // literal.
                if (ctxtAccCode.Text != string.Empty) tcOOwncode = " and Ldfibs.Oowncode='" + (ctxtAccCode.Text ?? string.Empty).Replace("'", "''") + "'"; else tcOOwncode = " and Ldfibs.Oowncode='" + (txtAccCode.Text ?? string.Empty).Replace("'", "''") + "'";

                if (OptionType == "MainReport513")
                {
                    // With the entire-date box ticked, MainReport513 narrows the range to the
                    // transaction date alone. The detail request keeps that range too, because the
                    // step below reparses the pickers only when the box is unticked.
                    if (chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked.HasValue)
                    {
                        lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                        lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    }
                }

                // A new proxy is used for each call, and the summary handler removes itself from
                // this proxy when it runs.
                objClient.getBillsummaryInformationCompleted += new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objClient_getBillsummaryInformationCompleted);
                objClient.getBillsummaryInformationAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tcOOwncode, lddStarttransdate, lddEndtransdate, OptionType, "Grid");

                //END
            }

            // Without the entire-date box, the detail request uses the picker range and replaces
            // any transaction-date range set above.
            if (tnEntireAccounts == 0)
            {
                lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }

            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.GetClientBillCompleted += new EventHandler<GetClientBillCompletedEventArgs>(loWebSrv_GetClientBillCompleted);
            // The bill-detail request runs alongside the summary request. Its completion fills the
            // detail grid or the browse box and gives the controls back.
            loWebSrv.GetClientBillAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tnAngleSelection, tnProcessSet, tnProcessSetOnPage, _ClientFilter, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, tnEntireAccounts, lddStarttransdate, lddEndtransdate, 0, tnProductcode, CclpostingCheck);
            IsLoading = true;
        }

        /// <summary>
        /// Enables or disables the selection controls together. The second group is null-checked
        /// because Dispose sets those fields to null.
        /// </summary>
        private void EnableControls(bool IsTrue)
        {
            
            cboExchangeBooktype.IsEnabled = dtTransaction.IsEnabled = IsTrue;

            if (cboSorting != null && txtAccCode != null && txtAccName != null)
            {
                cboSorting.IsEnabled = txtAccCode.IsEnabled = txtAccName.IsEnabled = IsTrue;
            }

        }

        /// <summary>
        /// Set Default values and visibility
        /// </summary>
        private void AddDefaultValues(bool IsCalledFromZoom)
        {
            // Columns are generated first because later steps and the grid handlers look columns
            // up by field name.
            GridColumnGenerator(OptionType);
            // Three sorting choices are offered, and SelectedIndex 0 makes Alphabetical (FIBSACCT)
            // the default.
            _listFinancialSorting = new List<FinancialSorting>();
            _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
            _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Codewise", SortingField = "OOWNCODE" });
            _listFinancialSorting.Add(new FinancialSorting() { SortingBy = "Branchwise", SortingField = "BRCODE" });
            cboSorting.ItemsSource = _listFinancialSorting;
            cboSorting.SelectedIndex = 0;
            
            // Focus is queued through the dispatcher so it runs after the current construction
            // work has finished.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new System.Action(() =>
            {
                dtTransaction.Focus();
            }));
            // Only a MainReport513 zoom keeps the criteria it was given. Every other case replaces
            // objClientBillFilterCriteria with defaults: today's date, the whole-accounts flag set
            // and sorting by FIBSACCT.
            if (IsCalledFromZoom && OptionType == "MainReport513")
            {

                if (objClientBillFilterCriteria != null)
                {
                    LayoutRoot.DataContext = objClientBillFilterCriteria;
                }
            }
            else
            {
                LayoutRoot.DataContext = objClientBillFilterCriteria = new NotionalPrfLossFilterCriteria()
                {
                    TransactionDate = DateTime.Now,
                    SortingBy = "FIBSACCT",
                    FileName = "GLDELDEM",
                    ReportType = "File",
                    PageSkipPerClient = 0,
                    EntireAccounts = 1
                };
            }
            // All data buttons start disabled; the load completions enable them again.
            EnableButtons(false);

            // Cglobal245 shows the bill-summary tabs and the entire-date box, hides the
            // MainReport513 layout, browse and mail, and fetches exchanges and book types at once.
            if (OptionType == "Cglobal245")
            {
                lytGroupBillSum.Visibility = Visibility.Visible;
                lytgrpBillSum.Visibility = Visibility.Visible;
                lytEntireDate.Visibility = Visibility.Visible;
                lytClientBill.Visibility = Visibility.Collapsed;
                lytgrpClientBillSum.Visibility = Visibility.Collapsed;
                txtNetDrCr.Visibility = Visibility.Collapsed;
                txtNetDrCr1.Visibility = Visibility.Visible;
                navCrud.ShowBrowseData = false;
                navCrud.EnableButton(ButtonType.Ftoggle, false);
                navCrud.ShowSendMail = false;
                navCrud.EnableButton(ButtonType.Send, false);
                FillDetails();

                lytgrpBillSum.SelectionChanged += new DevExpress.Xpf.Core.TabControlSelectionChangedEventHandler(lytgrpBillSum_SelectionChanged);
            }
            else
            {
                // MainReport513 shows the client bill grid and its summary tabs, hides the
                // year-bill parts, and widens the account-details area.
                lytClientBill.Visibility = Visibility.Visible;
                grConClientBillOption.Visibility = Visibility.Visible;
                lytEntireDate.Visibility = Visibility.Collapsed;
                lytGroupBillSum.Visibility = Visibility.Collapsed;
                lytgrpBillSum.Visibility = Visibility.Collapsed;
                txtNetDrCr.Visibility = Visibility.Visible;
                txtNetDrCr1.Visibility = Visibility.Collapsed;
                lytgrpClientBillSum.Visibility = Visibility.Visible;
                lytAccountDetails.Width = 660;
                lcAcccode.Width = 210;
                txtActName.Width = 420;
            }
        }

        /// <summary>
        /// Switching to the second summary tab when there are no summary rows shows "No Data
        /// Found".
        /// </summary>
        void lytgrpBillSum_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
        {
            if (lytgrpBillSum != null && OptionType == "Cglobal245")
            {
                if (lytgrpBillSum.SelectedIndex == 1 && (_listBillSum == null || _listBillSum.Count == 0))
                    MessageHelper.Show("No Data Found", "No Data", cbcExchange);
            }
        }
        /// <summary>
        /// Rebuilds the columns of both bill grids and their summary grids from pipe-separated
        /// strings. Position n of the header, field, visibility, width, type and summary strings
        /// all describe column n, so adding a column means adding one entry to every string at the
        /// same position.
        /// </summary>
        private void GridColumnGenerator(string OptionType)
        {
            try
            {
                grConClientBillOption.Columns.Clear();
                grConClientBillOption1.Columns.Clear();
                #region Client Bill screen Grid

                if (OptionType == "MainReport513")
                {
                    loFieldHeader = "Sell Exchange|Sell Book Type|Sell Settlement|Date|Cr. Amount|(-) Quantity|Cr. Rate|TT (-)|S. Code|Scrip Name|Buy Exchange|Buy Book Type|Buy Settlement|*|OT|/Price|Expiry|TT (+)|Date|Dr. Amount|(+) Quantity|Dr. Rate|Cr. TranNo|Dr. TranNo|Book Type|Client Code|Incl. Cr|Incl. Dr|Cr. Brok|Dr. Brok|Buy Indicator|Sell Indicator|Product Code|Sell Market|Buy Market|Profit/Loss";
                    loFieldName = "CMAINSELLEXCHCODE|CMAINSELLBOOKTYPE|NMAINSELLVALLAN|DCREDITDATE|NCRAMOUNT|NCRQTY|NCRRATE|CCRMARKER|CSCRIPCODE|PCSCRIPNAME|CMAINBUYEXCHCODE|CMAINBUYBOOKTYPE|NMAINBUYVALLAN|NMULTIPLY|COPTIONTYPE|NSTRIKPRICE|DEXPIRYDATE|CDRMARKER|DDREDITDATE|NDRAMOUNT|NDRQTY|NDRRATE|NCRTRANSNO|NDRTRANSNO|CBOOKTYPECODE|CCLIENTCODE|NCRNOTINCL|NDRNOTINCL|NCRBROK|NDRBROK|CBUYINDICATOR|CSELLINDICATOR|NPRODUCTCODE|NSELLMARKET|NBUYMARKET|NSPECPROLOSS";
                    loDataType = "C|C|C|D|N2|N3|N4|C|C|C|C|C|C|N|C|N4|D|C|D|N2|N3|N4|N|C|C|N|C|C|N|C|C|C|N|N4|N4|N2";
                    loColumnWidth = "80|80|80|80|100|80|80|60|90|210|80|80|80|40|40|80|80|60|100|100|80|80|100|100|100|80|80|80|80|80|40|40|30|80|80|80";
                    loColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    loColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(loFieldHeader, loFieldName, loColumnVisible, loColumnWidth, loDataType, loColumnSummary, grConClientBillOption, "", false);

                    // These columns get display templates from the control's resources by key. An
                    // "as" cast of a missing key gives null, which leaves the default display.
                    grConClientBillOption.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                    grConClientBillOption.Columns["NSTRIKPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate3"] as ControlTemplate;
                    grConClientBillOption.Columns["CCRMARKER"].DisplayTemplate = this.Resources["TransactionTypeColumn1"] as ControlTemplate;
                    grConClientBillOption.Columns["CDRMARKER"].DisplayTemplate = this.Resources["TransactionTypeColumn2"] as ControlTemplate;
                    // Custom sort mode routes PCSCRIPNAME sorts to
                    // grConClientBillOption_CustomColumnSort.
                    grConClientBillOption.Columns["PCSCRIPNAME"].SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom;
                    grConClientBillOption.Columns["PCSCRIPNAME"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;

                    // Columns of the summary grid; the same definition is repeated below for the
                    // Cglobal245 summary grid.
                    loFieldHeader = "Exch|Book Type|Book Type Code|Settlement|Bill Number|Bill Date|Settlement Date|Client Code|Client Name|Branch Code|Bill Debit Amount|Bill Credit Amount|Debit Margin|Credit Margin|Term Code|Dealer Code|Family|Team Leader|Introducer Code|Relationship Code|Product Code|Product Description";
                    loFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CBILLNUMBER|DBILLDATE|DOPENINGDATE|CCLIENTCODE|CCLIENAME|CBRCODE|NBILLDAMOUNT|NBILLCAMOUNT|NDRMARGIN|NCRMARGIN|CTERMCODE|CDEALERCODE|CFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                    loDataType = "C|C|C|N|C|D|D|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|N|C";
                    loColumnWidth = "70|100|100|80|100|100|100|100|200|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    loColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    loColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(loFieldHeader, loFieldName, loColumnVisible, loColumnWidth, loDataType, loColumnSummary, grConClientBillSummary, "", false);

                }

                #endregion

                #region Global Report screen Grid

                if (OptionType == "Cglobal245")
                {
                    // The Cglobal245 detail grid uses single exchange, book type and settlement
                    // columns instead of separate sell and buy columns, and adds CSCRIPNAME with
                    // width 0.
                    loFieldHeader = "Exchange|Book Type|Settlement|Date|Cr. Amount|(-) Quantity|Cr. Rate|TT (-)|S. Code|Security|*|OT|/Price|Expiry|TT (+)|Date|Dr. Amount|(+) Quantity|Dr. Rate|Cr. TranNo|Dr. TranNo|Book Type|Client Code|Incl. Cr|Incl. Dr|Cr. Brok|Dr. Brok|Buy Indicator|Sell Indicator|Product Code|Sell Market|Buy Market|Profit/Loss|Scrip Name";
                    loFieldName = "CEXCH|CBOOKTYPE|NSETTLEMENT|DCREDITDATE|NCRAMOUNT|NCRQTY|NCRRATE|CCRMARKER|CSCRIPCODE|PCSCRIPNAME|NMULTIPLY|COPTIONTYPE|NSTRIKPRICE|DEXPIRYDATE|CDRMARKER|DDREDITDATE|NDRAMOUNT|NDRQTY|NDRRATE|NCRTRANSNO|NDRTRANSNO|CBOOKTYPECODE|CCLIENTCODE|NCRNOTINCL|NDRNOTINCL|NCRBROK|NDRBROK|CBUYINDICATOR|CSELLINDICATOR|NPRODUCTCODE|NSELLMARKET|NBUYMARKET|NSPECPROLOSS|CSCRIPNAME";
                    loDataType = "C|C|C|D|N2|N3|N4|C|C|C|N|C|N4|D|C|D|N2|N3|N4|N|C|C|N|C|C|N|C|C|C|N|N4|N4|N2|C";
                    loColumnWidth = "80|80|80|80|100|80|80|60|90|210|40|40|80|80|60|100|100|80|80|100|100|100|80|80|80|80|80|40|40|30|80|80|80|0";
                    loColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    loColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N";

                    grdColumnGenerate.Generate(loFieldHeader, loFieldName, loColumnVisible, loColumnWidth, loDataType, loColumnSummary, grConClientBillOption1, "", false);

                    grConClientBillOption1.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                    grConClientBillOption1.Columns["NSTRIKPRICE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate3"] as ControlTemplate;
                    grConClientBillOption1.Columns["CCRMARKER"].DisplayTemplate = this.Resources["TransactionTypeColumn1"] as ControlTemplate;
                    grConClientBillOption1.Columns["CDRMARKER"].DisplayTemplate = this.Resources["TransactionTypeColumn2"] as ControlTemplate;
                    grConClientBillOption1.Columns["PCSCRIPNAME"].SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom;
                    grConClientBillOption1.Columns["PCSCRIPNAME"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;

                    loFieldHeader = "Exch|Book Type|Book Type Code|Settlement|Bill Number|Bill Date|Settlement Date|Client Code|Client Name|Branch Code|Bill Debit Amount|Bill Credit Amount|Debit Margin|Credit Margin|Term Code|Dealer Code|Family|Team Leader|Introducer Code|Relationship Code|Product Code|Product Description";
                    loFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CBILLNUMBER|DBILLDATE|DOPENINGDATE|CCLIENTCODE|CCLIENAME|CBRCODE|NBILLDAMOUNT|NBILLCAMOUNT|NDRMARGIN|NCRMARGIN|CTERMCODE|CDEALERCODE|CFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                    loDataType = "C|C|C|N|C|D|D|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|N|C";
                    loColumnWidth = "70|100|100|80|100|100|100|100|200|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    loColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    loColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(loFieldHeader, loFieldName, loColumnVisible, loColumnWidth, loDataType, loColumnSummary, grConClientBillSum, "", false);
                }

                #endregion
            }
            catch (Exception ex)
            {
                // Any failure, such as a field name missing from a Columns lookup, is shown as a
                // message, and the grids keep whatever columns were already created.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// If any settlement row is ticked, Helper.ExchBookSettle formats the lookup and the
        /// client-list angle is set to 1. With none ticked the text is cleared, which makes
        /// ValidateControls fail when OK is pressed.
        /// </summary>
        private void FormatComboString()
        {
            List<getSettlementMaster> lstSettlementValues = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (lstSettlementValues != null && lstSettlementValues.Count > 0)
            {
                String lcRetText = string.Empty;
                int lnRetVal = 0;
     
                Helper.ExchBookSettle(cboExchangeBooktype, out lcRetText, out lcRetText, out lnRetVal);

                if (objClientBillFilterCriteria != null)
                    objClientBillFilterCriteria.ClientListAngleSelection = 1;
            }
            else
                cboExchangeBooktype.Text = string.Empty;
        }

        /// <summary>
        /// Finds the client whose RECORDNUMBER equals the pager index, stores its code and name in
        /// the criteria and reloads the bill. An index that matches no client does nothing.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            List<getClientlisttable> lstClient;
            try
            {
                if (listClients != null)
                    if (listClients.Count > 0)
                    {
                        lstClient = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (lstClient.Count > 0)
                        {
                            SetClientcode(lstClient[0]);
                            RefreshClick();
                        }
                    }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SetClientcode(getClientlisttable PerClientCode)
        {
            // Copies only the code and name; CallGetClientBill later reads the code as the client
            // filter.
            objClientBillFilterCriteria.OOWNCODE = PerClientCode.OOWNCODE;
            objClientBillFilterCriteria.FIBSACCT = PerClientCode.FIBSACCT;
        }

        /// <summary>
        /// Returns a condition string for one table alias, built from the exchange/book-type text.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            string GetStrFilter = string.Empty;

            #region DrCashString
            // A non-blank CashString is returned as it is, with "Billsum" swapped for the alias.
            // OkClick and PrintClick set it to a single space, which counts as blank, so those
            // flows rebuild the filter from the combo text.
            if (!string.IsNullOrWhiteSpace(objClientBillFilterCriteria.CashString))
            {
                GetStrFilter = objClientBillFilterCriteria.CashString.Replace("Billsum", _Alias);
                return GetStrFilter;
            }
            #endregion
            #region Normal way
            else
            {
                string ExchangeBookType = cboExchangeBooktype.Text;
                string[] string1 = null;

                string items;
                string[] string2 = null;

                #region Filter

                // The text is split on ';' into entries, and each entry on '-' into exchange,
                // group and VALLAN. Example: "E1-G1-12;E2-FU-3" with alias "Dbill" keeps only the
                // first entry and gives " and ( ( Dbill.Exchcode = 'E1' and Dbill.Egroup = 'G1'
                // and Dbill.Vallan = 12 ) ) ".
                string1 = ExchangeBookType.Split(';');

                //Preparing string array to split Exchange from Booktype  - first filter
                if ((string1.Length > 0))
                {
                    foreach (string items_loopVariable in string1)
                    {
                        items = items_loopVariable;

                        //Preparing string array to split Exchange from Booktype  - Second filter                        
                        string2 = items.Split('-');

                        // Entries without a '-' are skipped.
                        if (string2.Length > 1)
                        {
                            if (_Alias == "Dbill")
                            {
                                if (string2[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & string2[1].Trim().ToUpperInvariant() != "YF" & string2[1].Trim().ToUpperInvariant() != "YE" & string2[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    GetStrFilter = GetStrFilter + FormatExchangeCondition(_Alias, string2[0], string2[1], string2[2]);
                                }
                            }
                            if (_Alias == "Fodbill")
                            {
                                if (string2[1].Trim().ToUpperInvariant() == "FU" || string2[1].Trim().ToUpperInvariant() == "YF" || string2[1].Trim().ToUpperInvariant() == "YE" || string2[1].Trim().ToUpperInvariant() == "FB")
                                {
                                    GetStrFilter = GetStrFilter + FormatExchangeCondition(_Alias, string2[0], string2[1], string2[2]);
                                }
                            }
                            if (_Alias == "Cbill")
                            {
                                if (string2[1].Trim().ToUpperInvariant().ToUpperInvariant() != "FU" & string2[1].Trim().ToUpperInvariant() != "YF" & string2[1].Trim().ToUpperInvariant() != "YE" & string2[1].Trim().ToUpperInvariant() != "FB")
                                {
                                    GetStrFilter = GetStrFilter + FormatExchangeCondition(_Alias, string2[0], string2[1], string2[2]);
                                }
                            }
                            if (_Alias == "Focbill")
                            {
                                if (string2[1].Trim().ToUpperInvariant() == "FU" || string2[1].Trim().ToUpperInvariant() == "YF" || string2[1].Trim().ToUpperInvariant() == "YE" || string2[1].Trim().ToUpperInvariant() == "FB")
                                {
                                    GetStrFilter = GetStrFilter + FormatExchangeCondition(_Alias, string2[0], string2[1], string2[2]);
                                }
                            }

                            // Billsum drops the YF, YE, YC and YA groups, which is a different set
                            // from the Dbill and Cbill exclusions.
                            if (_Alias == "Billsum")
                            {
                                if ((string2[1].Trim().ToUpperInvariant()) != "YF" & (string2[1].Trim().ToUpperInvariant()) != "YE" & (string2[1].Trim().ToUpperInvariant()) != "YC" & (string2[1].Trim().ToUpperInvariant()) != "YA")
                                {
                                    GetStrFilter = GetStrFilter + FormatExchangeCondition(_Alias, string2[0], string2[1], string2[2]);
                                }
                            }
                        }
                    }
                    // Each condition ends in "or", so the last two characters are cut before
                    // wrapping. When no entry matches, the result stays an empty string.
                    if (GetStrFilter.Length > 0)
                        GetStrFilter = string.Format(" and ({0}) ", GetStrFilter.Substring(0, GetStrFilter.Length - 2));
                }

                #endregion

                return GetStrFilter;
            }
            #endregion
        }

        /// <summary>
        /// Builds one "( alias.Exchcode = … and alias.Egroup = … and alias.Vallan = n ) or" term.
        /// Exchange and group are trimmed, upper-cased and have their quotes doubled, and a VALLAN
        /// that is not an integer under the invariant culture yields an empty string, so that entry
        /// is dropped.
        /// </summary>
        private static string FormatExchangeCondition(string pAlias, string pExchange, string pGroup, string pVallan)
        {
            int lnVallan;
            if (!int.TryParse(pVallan.Trim(), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, out lnVallan))
                return string.Empty;
            return string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", pAlias, pExchange.Trim().ToUpperInvariant().Replace("'", "''"), pAlias, pGroup.Trim().ToUpperInvariant().Replace("'", "''"), pAlias, lnVallan.ToString(System.Globalization.CultureInfo.InvariantCulture));
        }

        private void EnableButtons(bool IsTrue)
        {
            // Ftoggle is left alone in Cglobal245, where AddDefaultValues keeps it disabled.
            if (OptionType != "Cglobal245")
                navCrud.EnableButton(ButtonType.Ftoggle, IsTrue);
            navCrud.EnableButton(ButtonType.Send, IsTrue);
            navCrud.EnableButton(ButtonType.Ptoggle, IsTrue);
            navCrud.EnableButton(ButtonType.Infoview, IsTrue);
            navCrud.EnableButton(ButtonType.Excel, IsTrue);
            navCrud.EnableButton(ButtonType.First, IsTrue);
            navCrud.EnableButton(ButtonType.Last, IsTrue);
            navCrud.EnableButton(ButtonType.Next, IsTrue);
            navCrud.EnableButton(ButtonType.Refresh, IsTrue);
        }

        /// <summary>
        /// Clear data to default values
        /// </summary>
        private void ClearClient()
        {
            // Resets to no client: an empty client list, the criteria code and name blanked unless
            // zoomed, and an empty bill list on the current mode's detail grid.
            txtAccCode.IsEnabled = false;
            txtAccCode.ItemsSource = listClients = new List<getClientlisttable>();
            if (_IsZoomed == false)
            {
                if (objClientBillFilterCriteria != null)
                    objClientBillFilterCriteria.OOWNCODE = objClientBillFilterCriteria.FIBSACCT = string.Empty;
            }

            if (OptionType == "MainReport513")
            {
                grConClientBillOption.ItemsSource = _listGetClientBillEntity = new List<GetClientBill>();
            }
            else if (OptionType == "Cglobal245")
            {
                grConClientBillOption1.ItemsSource = _listGetClientBillEntity = new List<GetClientBill>();
            }
        }

        private void CheckEnteredCode()
        {
            // Applies a drop-down pick only when there is more than one client. The pick is stored
            // in the criteria and the pager is moved to its RECORDNUMBER, skipping the assignment
            // when the pager is already there.
            if (!string.IsNullOrEmpty(txtAccCode.Text) && listClients != null && txtAccCode.Visibility == Visibility.Visible)
            {
                // Finding Cutsomer code in list row
                if (listClients.Count > 1)
                {
                    getClientlisttable _PerClientCode = (getClientlisttable)txtAccCode.SelectedItem;
                    SetClientcode(_PerClientCode);
                    if (_PerClientCode.RECORDNUMBER != navCrud.ActiveIndex)
                        navCrud.ActiveIndex = _PerClientCode.RECORDNUMBER;
                }
            }
        }

        private void ButtonFuncCall()
        {

            // Each toolbar callback runs its action and returns true.
            navCrud.BrowseFunc = () => { BrowseClick(); return true; };
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.SendMailFunc = () => { EmailClicked(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            navCrudOK.OkFunc = () => { OkClick(); return true; };

        }

        public void RefreshClick()
        {
            // Refresh reloads the current client's bill with the same filters.
            CallGetClientBill();
        }

        private void PrintClick()
        {
            // Creates the print window now and shows it later from the client-list completion with
            // user state "Print"; the click is also logged through the add-on service.
            IsLoading = true;
            navCrudOK.EnableButton(ButtonType.Okay, false);

            objClientBillFile = new ClientBillFile(this);
            objClientBillFile.Title = this.Title + " Print Window";
            mOptionhistory = ServiceFactory.CreateAddonServiceClient();

            // A zoomed screen locks the selected-client option and passes the previous financial
            // year to the print window.
            if (_IsZoomed)
            {
                objClientBillFile.chkSelectedClient.IsEnabled = false; objClientBillFile.preFinancialYear = this.PreFinancialYear;
            }


            if (OptionType == "MainReport513")
            {
                mOptionhistory.OptionHistoryAsync("Main Report", "Main Report-Client Bill-Print Click", 513, null);
                loWebSrv = ServiceFactory.CreateMainReportsClient();
                loWebSrv.getClientBillListCompleted += new EventHandler<getClientBillListCompletedEventArgs>(loWebSrv_getClientBillListCompleted);
                // From a finance grid the client comes from the grid filter, falling back to the
                // code box.
                if (_objFilterOfGrid != null)
                {
                    string ExcSeg = PrepareExchangeOption("Billsum");
                    _ClientFilter = string.IsNullOrWhiteSpace(_objFilterOfGrid.OOWNCODE)? ctxtAccCode.Text : _objFilterOfGrid.OOWNCODE ;
                    loWebSrv.getClientBillListAsync(1, "FIBSACCT", ExcSeg, string.Empty, string.Empty, string.Empty, string.Empty, _ClientFilter, "Print");
                }
                else
                {
                    // A single space counts as blank, so PrepareExchangeOption builds the filter
                    // from the combo text.
                    objClientBillFilterCriteria.CashString = " ";
                    objClientBillFilterCriteria.FoString = " ";
                    objClientBillFilterCriteria.BillFilterString = PrepareExchangeOption("Billsum");
                    objClientBillFilterCriteria.ClientListAngleSelection = 1;
                    loWebSrv.getClientBillListAsync(objClientBillFilterCriteria.ClientListAngleSelection, objClientBillFilterCriteria.SortingBy, objClientBillFilterCriteria.BillFilterString, objClientBillFilterCriteria.tcStartclientcode, objClientBillFilterCriteria.tcEndclientcode, objClientBillFilterCriteria.tcStartclientname, objClientBillFilterCriteria.tcEndclientname, objClientBillFilterCriteria.tcClientfilter, "Print");
                }
            }
            else
            {
                mOptionhistory.OptionHistoryAsync("Query Data", "Query Data-Client Wise Details-Global Report-Bill for the Entire Year-Print Click", 245, null);
                objClientBillFilterCriteria.BillFilterString = string.Empty;
                // Cglobal245 lists clients by firm number with angle 20 and no bill filter.
                objClientBillFilterCriteria.ClientListAngleSelection = 20;

                string lcFirmNumber = CurrentCompany.Firmnumber;
                objClient = ServiceFactory.CreateQuanevoDataClient();
                string lcOOwncode = string.Empty;

                objClient.getCashSegClientListCompleted += new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
                objClient.getCashSegClientListAsync(objClientBillFilterCriteria.ClientListAngleSelection, lcOOwncode, "", lcFirmNumber, "Print");
            }
        }

        /// <summary>
        /// Exports the current client's bill through the report service. On completion a Send Email
        /// window opens with the exported file attached.
        /// </summary>
        private void EmailClicked()
        {
            try
            {
                IsLoading = true;

                int tnTotalCount = 1;
                string lcDateRange = string.Empty;
                int tnCallFrom = 1;
                string lcCallFrom = string.Empty;
                int tnTreatasfamily = 1;
                int tnEndVallan = 9999999;
                int tnAngleSelection = 0;
                int tnProcessSet = 1;
                int tnProcessSetOnPage = 0;
                int tnIsComparisionReport = -1;

                IsLoading = true;
                int tnEntireAccounts = 0;

                if (chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked.HasValue)
                {
                    tnEntireAccounts = 1;
                }

                DateTime lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // The date text is parsed as elsewhere, and a badly shaped text throws and is
                // logged by the catch below.
                objClientBillFilterCriteria.TransactionDate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                objClientBillFilterCriteria.DrCashString = PrepareExchangeOption("Dbill");
                objClientBillFilterCriteria.FoDString = PrepareExchangeOption("Fodbill");
                objClientBillFilterCriteria.CrCashString = PrepareExchangeOption("Cbill");
                objClientBillFilterCriteria.FoCString = PrepareExchangeOption("Focbill");
                // All five filters are rebuilt so the export matches the selection on screen, and
                // OptionParam marks the request as e-mail.
                objClientBillFilterCriteria.BillFilterString = PrepareExchangeOption("Billsum");
                objClientBillFilterCriteria.OptionParam = "Email";

                if (OptionType.Equals("MainReport513"))
                {
                    mOptionhistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionhistory.OptionHistoryAsync("Main Report", "Main Report-Client Bill-Email", 513, null);
                }

                if (IsBrowseClick)
                {
                    _ClientFilter = string.Empty;
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                }
                else
                {
                    // An existing non-blank _ClientFilter wins; otherwise the criteria code is
                    // used. With neither, the method stops with a message.
                    if (objClientBillFilterCriteria.OOWNCODE != null && string.IsNullOrWhiteSpace(_ClientFilter))
                    {
                        _ClientFilter = objClientBillFilterCriteria.OOWNCODE;
                    }
                    else if (string.IsNullOrWhiteSpace(_ClientFilter))
                    {
                        MessageHelper.Show("No Client selected.");
                        return;
                    }
                }
                // Zoomed screens send only the date part of the picker value.
                if(_IsZoomed)
                {
                    objClientBillFilterCriteria.TransactionDate = dtTransaction.DateTime.Date;
                }

                objReport = ServiceFactory.CreateMyReportsClient();
                objReport.ExportClientBillRptCompleted += new EventHandler<ExportClientBillRptCompletedEventArgs>(objReport_ExportClientBillRptCompleted);
                objReport.ExportClientBillRptAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tnAngleSelection, tnProcessSet, tnProcessSetOnPage, _ClientFilter, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, objClientBillFilterCriteria.DrCashString, objClientBillFilterCriteria.FoDString, objClientBillFilterCriteria.CrCashString, objClientBillFilterCriteria.FoCString, objClientBillFilterCriteria.BillFilterString, objClientBillFilterCriteria.SortingBy, objClientBillFilterCriteria.EntireAccounts, objClientBillFilterCriteria, tnEntireAccounts,lddStarttransdate,lddEndtransdate,0, OptionType, objClientBillFilterCriteria,tnIsComparisionReport);
            }
            catch (Exception tobjError)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the lookup and requests settlements for the transaction date. pCalledForZoom
        /// travels as the user state and decides in the completion whether to load a bill straight
        /// away, or whether a failed response also clears the lookup.
        /// </summary>
        private void CallSettlementDetails(bool pCalledForZoom)
        {
            try
            {
                if (objClientBillFilterCriteria != null)
                {
                    cboExchangeBooktype.ItemsSource = null;
                    objQuery = ServiceFactory.CreateQuanevoDataClient();
                    objQuery.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuery_getSettlementDetailsCompleted);
                    objQuery.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "",pCalledForZoom);
                    IsLoading = true;
                }
            }
            catch (Exception tobjError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Browse Click events

        private void CreateBrowseWindow()
        {
            // Configures the browse search box with parallel column lists. The n-th value of each
            // of the six Set calls describes the same column, so all six lists must keep the same
            // length and order.
            mSearchBox.SearchTitle = "Browse Client Bill Data";

            mSearchBox.SetFieldHeader("Client Code"
                   , "Client Name"
                   , "Exchange"
                   , "BookType"
                   , "Settlement"
                   , "Date"
                   , "Cr.Amount"
                   , "(-)Quantity"
                   , "Cr.Rate"
                   , "TT(-)"
                   , "S.Code"
                   , "Scrip Name"
                   , "*"
                   , "OT"
                   , "/Price"
                   , "Expiry"
                   , "Date"
                   , "Dr.Amount"
                   , "(+)Quantity"
                   , "Dr.Rate"
                   , "Cr.TranNo"
                   , "Dr.TranNo"
                   , "BookType"
                   , "Incl.Cr"
                   , "Incl.Dr"
                   , "Cr. Brok"
                   , "Dr. Brok"
                   , "TT(+)"
                   , "Buy Indicator"
                   , "Sell Indicator"
                   , "Product Code"
                   , "Sell Market"
                   , "Buy Market"
                   , "Cr.Del.Qty"
                   , "Dr.Del.Qty"
                   , "Profit/Loss"
                   , "Family Name"
                   , "Subfamily Name"
                   , "Dealer Name"
                   , "Teamleader Name"
                   , "Introducer Name"
                   , "Relationship Name"
                   , "Nationalhead Code"
                   , "Nationalhead Name"
                   , "Regionalhead Code"
                   , "Regionalhead Name"
                   , "Regionalmanager Code"
                   , "Regionalmanager Name"
                   , "Areamanager Code"
                   , "Areamanager Name"
                   , "Branchmanager Code"
                   , "Branchmanager Name"
                   , "Clusterhead Code"
                   , "Clusterhead Name"
                   , "Teammanager Code"
                   , "Teammanager Name"
                   , "Region Code"
                   , "Region Name"
                   , "Zonal Code"
                   , "Zonal Name"
                   , "Branch Name"
                   , "Family Code"
                   , "Subfamily Code"
                   , "Introducer Code"
                   , "Relationship Code"
                   , "Dealer Code"
                   , "Terminal Code"
                   , "Teamleader Code"
                   , "Branch Code"
        );
            // These are the field names bound when the bill list is placed in the search box grid
            // by the bill-detail completion.
            mSearchBox.SetFieldName("CCLIENTCODE"
                   , "CCLIENTNAME"
                   , "CEXCH"
                   , "CBOOKTYPE"
                   , "NSETTLEMENT"
                   , "DCREDITDATE"
                   , "NCRAMOUNT"
                   , "NCRQTY"
                   , "NCRRATE"
                   , "CCRMARKER"
                   , "CSCRIPCODE"
                   , "CSCRIPNAME"
                   , "NMULTIPLY"
                   , "COPTIONTYPE"
                   , "NSTRIKPRICE"
                   , "DEXPIRYDATE"
                   , "DDREDITDATE"
                   , "NDRAMOUNT"
                   , "NDRQTY"
                   , "NDRRATE"
                   , "NCRTRANSNO"
                   , "NDRTRANSNO"
                   , "CBOOKTYPECODE"
                   , "NCRINCL"
                   , "NDRINCL"
                   , "NCRBROK"
                   , "NDRBROK"
                   , "CDRMARKER"
                   , "CBUYINDICATOR"
                   , "CSELLINDICATOR"
                   , "NPRODUCTCODE"
                   , "NSELLMARKET"
                   , "NBUYMARKET"
                   , "NSELLDELQTY"
                   , "NBUYDELQTY"
                   , "NSPECPROLOSS"
                   , "Cfamilyname"
                   , "Csubfamilyname"
                   , "Cdealername"
                   , "Cteamleadername"
                   , "Cintroducername"
                   , "Crelationshipname"
                   , "Cnationalheadcode"
                   , "Cnationalheadname"
                   , "Cregionalheadcode"
                   , "Cregionalheadname"
                   , "Cregionalmanagercode"
                   , "Cregionalmanagername"
                   , "Careamanagercode"
                   , "Careamanagername"
                   , "Cbranchmanagercode"
                   , "Cbranchmanagername"
                   , "Cclusterheadcode"
                   , "Cclusterheadname"
                   , "Cteammanagercode"
                   , "Cteammanagername"
                   , "Crocode"
                   , "Croname"
                   , "Czocode"
                   , "Czoname"
                   , "CBranchName"
                   , "Cfamilycode"
                   , "Csubfamily"
                   , "Cintroducercode"
                   , "Crelationshipcode"
                   , "Cdealercode"
                   , "Cterminalcode"
                   , "Cteamleadercode"
                   , "CBRANCHCODE"
        );
            // Type codes follow the same scheme as GridColumnGenerator: C for text, D for date,
            // and N with an optional digit for numbers.
            mSearchBox.SetDataType("C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "D"
                   , "N2"
                   , "N3"
                   , "N4"
                   , "C"
                   , "C"
                   , "C"
                   , "N"
                   , "C"
                   , "N4"
                   , "D"
                   , "D"
                   , "N2"
                   , "N3"
                   , "N4"
                   , "N"
                   , "C"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "N"
                   , "N4"
                   , "N4"
                   , "N"
                   , "N"
                   , "N2"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   , "C"
                   );

            // Widths in the same order as the headers above.
            mSearchBox.SetColumnWidth("100"
                   , "80"
                   , "100"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "30"
                   , "110"
                   , "210"
                   , "40"
                   , "40"
                   , "80"
                   , "80"
                   , "100"
                   , "100"
                   , "80"
                   , "80"
                   , "100"
                   , "100"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "30"
                   , "40"
                   , "40"
                   , "30"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "80"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   , "100"
                   );
            // Y shows a column and N hides it, in the same order as the headers above.
            mSearchBox.SetColumnVisible("Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "N"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "Y"
                   , "N"
                   , "N"
                   , "N"
                   , "Y"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   );

            // Y requests a summary on that column, in the same order as the headers above.
            mSearchBox.SetColumnSummary("N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "Y"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "Y"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "Y"
                   , "Y"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   , "N"
                   );


        }

        private void BrowseClick()
        {
            // IsBrowseClick routes the next bill-detail completion into the search box and is
            // reset when that completion arrives.
            IsBrowseClick = true;
            mSearchBox = new SearchBox();
            CreateBrowseWindow();
            mSearchBox.Open(true);
            mSearchBox.GridView.ReportCode = "820";
            mSearchBox.GridView.ShowGroupPanel = false;
            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = System.Windows.VerticalAlignment.Center;

            // The load with IsBrowseClick true sends an empty client filter, so the search box
            // receives every client's bill.
            CallGetClientBill(true);
        }

        #endregion

        private void OkClick()
        {
            try
            {
                // Prepares the client list for the chosen settlements. It switches to the client
                // drop-down, validates the settlement selection for MainReport513, and requests
                // the client list whose completion fills the drop-down and the pager.
                _txtClientFlag = false;
                EnableControls(false);
                this.txtAccCode.Visibility = Visibility.Visible;
                this.ctxtAccCode.Visibility = Visibility.Collapsed;

                string lcErrorMsg = string.Empty;
                if (OptionType == "MainReport513")
                {
                    // Reapplies the lookup formatting for the ticked rows before validation reads
                    // the text.
                    List<getSettlementMaster> lstSettlementValues = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
                    if (lstSettlementValues.Count > 0)
                    {
                        String lcRetText = string.Empty;
                        int lnRetVal = 0;
                        Helper.ExchBookSettle(cboExchangeBooktype, out lcRetText, out lcRetText, out lnRetVal);
                    }
                    lcErrorMsg = ValidateControls();
                }
                if (lcErrorMsg == string.Empty)
                {
                    IsLoading = true;
                    navCrudOK.EnableButton(ButtonType.Okay, false);
                    // Blank CashString and FoString make PrepareExchangeOption build its filters
                    // from the combo text.
                    objClientBillFilterCriteria.CashString = " ";
                    objClientBillFilterCriteria.FoString = " ";
                    if (OptionType == "MainReport513")
                    {
                        objClientBillFilterCriteria.BillFilterString = PrepareExchangeOption("Billsum");
                        objClientBillFilterCriteria.ClientListAngleSelection = 1;
                        loWebSrv = ServiceFactory.CreateMainReportsClient();
                        loWebSrv.getClientBillListCompleted += new EventHandler<getClientBillListCompletedEventArgs>(loWebSrv_getClientBillListCompleted);
                        // No user state is passed, so the completion treats the response as a
                        // screen load rather than a print.
                        loWebSrv.getClientBillListAsync(objClientBillFilterCriteria.ClientListAngleSelection, objClientBillFilterCriteria.SortingBy, objClientBillFilterCriteria.BillFilterString, objClientBillFilterCriteria.tcStartclientcode, objClientBillFilterCriteria.tcEndclientcode, objClientBillFilterCriteria.tcStartclientname, objClientBillFilterCriteria.tcEndclientname, objClientBillFilterCriteria.tcClientfilter);
                    }
                    else
                    {
                        objClientBillFilterCriteria.BillFilterString = string.Empty;
                        objClientBillFilterCriteria.ClientListAngleSelection = 20;

                        string lcFirmNumber = CurrentCompany.Firmnumber;
                        objClient = ServiceFactory.CreateQuanevoDataClient();
                        string lcOOwncode = string.Empty;

                        objClient.getCashSegClientListCompleted += new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
                        objClient.getCashSegClientListAsync(objClientBillFilterCriteria.ClientListAngleSelection, lcOOwncode, "", lcFirmNumber, "Ok");
                    }
                }
                else
                {
                    // Validation failed: the controls and OK are given back, and the date picker
                    // gets focus after the message is confirmed.
                    EnableControls(true);
                    navCrudOK.EnableButton(ButtonType.Okay, true);
                    ErrorWindow.Result oResult = MessageHelper.Show(lcErrorMsg, "Invalid Data");
                    if (oResult == ErrorWindow.Result.btnOK)
                    {
                        this.dtTransaction.Focus();
                    }
                }
            }
            catch (Exception tobjError)
            {
                IsLoading = false;                
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Exports the detail and summary grids to a two-sheet workbook. The footer is a
        /// pipe-separated list of lines: mode and financial year, client name, code, date or range,
        /// the selected settlements or exchanges and, for MainReport513, the debit, credit and net
        /// totals.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                string FoootText = string.Empty;
                string ModuleName = "Client";
                ListGrid = new List<GridControl>();
                ListsheetNames = new List<string>();

                // The previous financial year, when given, replaces the company's current year.
                FoootText = string.Format("{0} Wise Client Bill's for the Financial Year : {1} |", ModuleName, (!string.IsNullOrWhiteSpace(PreFinancialYear))? PreFinancialYear :CurrentCompany.FinancialYear);

                if (_objFilterOfGrid != null)
                {
                    FoootText = FoootText + string.Format("{0} Name : {1} |", ModuleName, _objFilterOfGrid.FIBSACCT);
                    FoootText = FoootText + string.Format("{0} Code : {1} |", ModuleName, _objFilterOfGrid.OOWNCODE);
                    FoootText += string.Format("Start date : {0}  End Date : {1}|", _objFilterOfGrid.StartDate.ToString("dd/MM/yyyy"), _objFilterOfGrid.EndDate.ToString("dd/MM/yyyy"));
                }
                else
                {
                    FoootText = FoootText + string.Format("{0} Name : {1} |", ModuleName, objClientBillFilterCriteria.FIBSACCT);
                    FoootText = FoootText + string.Format("{0} Code : {1} |", ModuleName, objClientBillFilterCriteria.OOWNCODE);
                    FoootText = FoootText + string.Format("Date : {0}|", objClientBillFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                }


                string tcTemplateName = string.Empty;
                mOptionhistory = ServiceFactory.CreateAddonServiceClient();

                if (OptionType == "MainReport513")
                {
                    mOptionhistory.OptionHistoryAsync("Main Report", "Main Report-Client Bill-Excel", 513, null);
                    List<getSettlementMaster> EXChBatches = cboExchangeBooktype.ItemsSource as List<getSettlementMaster>;

                    // Selected settlements are listed by EXCHGRPVal, with commas shown as " - ".
                    IEnumerable<getSettlementMaster> selectedExchangebooktype = from i in EXChBatches
                                                                                where i.NSelect == true
                                                                                select i;
                    string Exc = string.Empty;
                    foreach (getSettlementMaster items_loopVariable in selectedExchangebooktype)
                        Exc = Exc + items_loopVariable.EXCHGRPVal + " ; ";

                    FoootText = FoootText + "Exchange-BookType-Settlement : " + Exc.Replace(",", " - ");

                    if (grConClientBillOption.ItemsSource != null)
                    {
                        var CrOrDrGridValue = grConClientBillOption.ItemsSource as List<GetClientBill>;
                        // Totals use only rows whose NOTINCL flag is "N", and the debit total is
                        // shown as an absolute value. Example: included debits summing to -1,500
                        // and credits to 400 give "Dr. Total 1,500.00 - Cr Total 400.00 = Final Dr
                        // - Cr 1,100.00".
                        string _DrAmountTotal = Math.Abs(Convert.ToDouble(CrOrDrGridValue.Where(i => i.NDRNOTINCL == "N").Sum(i => i.NDRAMOUNT))).ToString("n2");
                        double _CrAmountTotal = Convert.ToDouble(CrOrDrGridValue.Where(i => i.NCRNOTINCL == "N").Sum(i => i.NCRAMOUNT));
                        double _DrCrAmountTotal = Convert.ToDouble(_DrAmountTotal) - _CrAmountTotal;

                        FoootText = FoootText + "|Dr. Total " + _DrAmountTotal + " - Cr Total " + _CrAmountTotal.ToString("n2") + " = Final Dr - Cr " + _DrCrAmountTotal.ToString("n2");

                        CrOrDrGridValue = null;
                        _DrAmountTotal = null;
                        // Sheets are added only when the detail grid has data; otherwise the
                        // export receives empty lists.
                        ListGrid.Add(grConClientBillOption);
                        ListGrid.Add(grConClientBillSummary);
                        ListsheetNames.Add("Client Bill");
                        ListsheetNames.Add("Client Bill Summary");
                    }
                    string FileName = bllBase.getFileName() + "ClientBill";
                    tcTemplateName = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, FileName, ListsheetNames, FoootText, CurrentCompany.Telnofen, "PCSCRIPNAME|NSTRIKPRICE", "Cyan|Yellow", AppResources.XLVersion);
                }

                else if (OptionType == "Cglobal245")
                {
                    mOptionhistory.OptionHistoryAsync("Query Data", "Query Data-Client wise Details-Global Reports-Bill for the Entire Year-Excel", 245, null);
                    FoootText = FoootText + "Exchange : " + cbcExchange.Text;

                    if (grConClientBillOption1.ItemsSource != null)
                    {
                        ListGrid.Add(grConClientBillOption1);
                        ListGrid.Add(grConClientBillSum);
                        ListsheetNames.Add("Bill Details");
                        ListsheetNames.Add("Client Bill Summary");
                    }
                    string FileName = bllBase.getFileName() + "Billfortheyear";
                    tcTemplateName = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, FileName, ListsheetNames, FoootText, CurrentCompany.Telnofen, string.Empty, string.Empty, string.Empty,0);
                }
            }
            catch (Exception e1)
            {
                MessageHelper.Show(e1.Message);
            }
        }

        /// <summary>
        /// Validate mandatory controls
        /// </summary>
        /// <returns>error message; empty when valid</returns>
        private string ValidateControls()
        {
            // Only the exchange/book-type text is required, and an empty return value means the
            // input is valid.
            string ErrorMsg = string.Empty;
            if (cboExchangeBooktype.Text == string.Empty) ErrorMsg = "Exchange BookType cannot be blank.";

            return ErrorMsg;
        }

        #region GetClientBill Functions

        private void getClientBillforFinance()
        {
            // Loads the bill for a zoom from a finance grid. Exchange options come from the
            // finance criteria, the client from the grid filter or the code box, and the detail
            // request always sends true as its last argument.
            EnableControls(false);
            int tnTotalCount = _objFilterCriteria.EntireExchange;
            string lcDateRange = _objFilterCriteria.ExchangeName;
            int tnCallFrom = 1;
            string lcCallFrom = string.Empty;
            int tnTreatasfamily = 1;
            int tnEndVallan = 9999999;
            int tnAngleSelection = _objFilterCriteria.IgnoreFirmNumber;
            int tnProcessSet = 0;
            int tnProcessSetOnPage = 0;
            int tnProductcode = objClientBillFilterCriteria.tnProductcode >= 0 ? objClientBillFilterCriteria.tnProductcode : -1;

            // Stock-exchange views and zoomed MainReport513 views use the first settlement row, as
            // in CallGetClientBill.
            if (tlStockexchange || (_IsZoomed && OptionType == "MainReport513"))
            {
                tnTotalCount = 0;
                lcDateRange = _listSettlementEntity[0].EXCHCODE;
                tnCallFrom = 0;
                lcCallFrom = _listSettlementEntity[0].GROUPCODE;
                tnTreatasfamily = _listSettlementEntity[0].VALLAN;
                tnEndVallan = _listSettlementEntity[0].VALLAN;
            }
            string ldStartdate = string.Empty;
            string ldEnddate = string.Empty;

            if (!IsBrowseClick)
            {
                txtNetDrCr.Content = string.Empty;
                txtNetDrCr1.Content = string.Empty;
            }
            IsLoading = true;
            int tnEntireAccounts = 0;

            if (chkEntireDate.IsChecked.GetValueOrDefault() && chkEntireDate.IsChecked.HasValue)
            {
                tnEntireAccounts = 1;
            }
            DateTime lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            // The process set is always 1 on this path.
            tnProcessSet = 1;

            string DrCashString = PrepareExchangeOption("Dbill");
            string FoDString = PrepareExchangeOption("Fodbill");
            string CrCashString = PrepareExchangeOption("Cbill");
            string FoCString = PrepareExchangeOption("Focbill");

            _ClientFilter = string.IsNullOrWhiteSpace(_objFilterOfGrid.OOWNCODE) ? ctxtAccCode.Text : _objFilterOfGrid.OOWNCODE;

            // In MainReport513 the spin editors and selection combos override the values above,
            // and the first settlement row then overrides the range again for stock-exchange or
            // zoomed views.
            if (OptionType == "MainReport513")
            {
                tnTreatasfamily = Int32.Parse(spnSettlement.Text);
                tnEndVallan = Int32.Parse(spnSettleTo.Text);

                if (cbcExchange.ItemsSource != null)
                {
                    int lnCount = ((ICollection<getExchangemaster>)cbcExchange.ItemsSource).Count();
                    if (lnCount == cbcExchange.SelectedItems.Count)
                    {
                        tnTotalCount = 1;
                        lcDateRange = string.Empty;
                    }
                    else
                    {
                        tnTotalCount = 0;
                        lcDateRange = cbcExchange.Text;
                    }
                }
                if (cbcBookType.ItemsSource != null)
                {
                    int lcCount = ((ICollection<Booktype>)cbcBookType.ItemsSource).Count();
                    if (lcCount == cbcBookType.SelectedItems.Count)
                    {
                        tnCallFrom = 1;
                        lcCallFrom = string.Empty;
                    }
                    else
                    {
                        tnCallFrom = 0;
                        String lcGroupCodesCsv = string.Empty;
                        String lcBookTypeCsv = string.Empty;
                        String lcBookTypeStr = string.Empty;

                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            String lcGroupcode = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                            String lcBooktype = ((Booktype)cbcBookType.SelectedItems[i]).BookType;
                            lcGroupCodesCsv = lcGroupCodesCsv + lcGroupcode + ",";
                            lcBookTypeCsv = lcBookTypeCsv + lcBooktype + ",";

                        }
                        if (lcGroupCodesCsv.Length > 0)
                        {
                            lcBookTypeStr = lcGroupCodesCsv.Substring(0, lcGroupCodesCsv.Length - 1);
                        }
                        lcCallFrom = lcBookTypeStr;
                    }
                }

                if (tlStockexchange || (_IsZoomed && OptionType == "MainReport513"))
                {
                    tnTreatasfamily = _listSettlementEntity[0].VALLAN;
                    tnEndVallan = _listSettlementEntity[0].VALLAN;
                }

                objClient = ServiceFactory.CreateQuanevoDataClient();

                //CLIENT WISE TOTAL
                string tcOOwncode = string.Empty;
                if (ctxtAccCode.Text != string.Empty) tcOOwncode = " and Ldfibs.Oowncode='" + (ctxtAccCode.Text ?? string.Empty).Replace("'", "''") + "'"; else tcOOwncode = " and Ldfibs.Oowncode='" + (txtAccCode.Text ?? string.Empty).Replace("'", "''") + "'";

                // On this path the summary request always covers the transaction date alone.
                lddStarttransdate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                lddEndtransdate = DateTime.ParseExact(Helper.year4Dig(dtTransaction.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

                objClient.getBillsummaryInformationCompleted += new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objClient_getBillsummaryInformationCompleted);
                objClient.getBillsummaryInformationAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tcOOwncode, lddStarttransdate, lddEndtransdate, OptionType, "Grid");

                //END
            }

            // The detail request uses the picker range parsed above.
            loWebSrv = ServiceFactory.CreateMainReportsClient();
            loWebSrv.GetClientBillCompleted += new EventHandler<GetClientBillCompletedEventArgs>(loWebSrv_GetClientBillCompleted);
            loWebSrv.GetClientBillAsync(tnTotalCount, lcDateRange, tnCallFrom, lcCallFrom, tnTreatasfamily, tnEndVallan, tnAngleSelection, tnProcessSet, tnProcessSetOnPage, _ClientFilter, tcClientFilter, tcStartclientname, tcEndclientname, tlStockexchange, DrCashString, FoDString, CrCashString, FoCString, tnEntireAccounts, lddStarttransdate, lddEndtransdate, 0, tnProductcode, true);
        }

        #endregion

        #region Server Events

        /// <summary>
        /// Keeps the first settlement row's start date; an empty list leaves tdStartDate unchanged.
        /// </summary>
        void objClient_getTransactionsCompleted(object sender, getTransactionsCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<SettleDateSc>>(e.Result, out _listSettleDate, false, "", ""))
            {
                if (_listSettleDate.Count > 0)
                {
                    tdStartDate = _listSettleDate[0].DSTARTDATE;
                }
            }
        }

        /// <summary>
        /// Fills the current mode's summary grid from a "Grid" response.
        /// </summary>
        void objClient_getBillsummaryInformationCompleted(object sender, FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs e)
        {
            try
            {
                txtAccCode.IsReadOnly = false;
                txtAccCode.IsEnabled = true; 

                // Removes this handler from the proxy; a new delegate for the same method and
                // target compares equal, so the earlier subscription is the one removed.
                objClient.getBillsummaryInformationCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objClient_getBillsummaryInformationCompleted);
                _listBillSum = new List<CashTransactionSegSC>();

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<CashTransactionSegSC>>(e.Result, out _listBillSum, true, "", ""))
                {
                    if (e.UserState.Equals("Grid"))
                    {
                        if (_listBillSum != null && _listBillSum.Count > 0)
                        {
                            if (OptionType == "Cglobal245")
                            {
                                grConClientBillSum.ItemsSource = _listBillSum;
                                EnableControls(true);
                                EnableButtons(true);
                            }
                            else
                            {
                                grConClientBillSummary.ItemsSource = _listBillSum;

                                // In MainReport513 this handler re-enables controls only when
                                // there are no criteria and no zoom; otherwise the detail
                                // completion does it.
                                if(objClientBillFilterCriteria == null && !_IsZoomed)
                                {
                                EnableControls(true);
                                EnableButtons(true);
                                }
                            }
                        }
                        else
                        {
                            // An empty result clears the current mode's summary grid.
                            if (OptionType == "Cglobal245")
                                grConClientBillSum.ItemsSource = null;
                            else
                                grConClientBillSummary.ItemsSource = null;

                            return;
                        }
                    }
                }
            }
            catch (Exception tobjError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the Cglobal245 client list for both OK and print. A "Print" user state sends the
        /// list to the print window; any other state fills the drop-down and the pager total.
        /// </summary>
        void objClient_getCashSegClientListCompleted(object sender, getCashSegClientListCompletedEventArgs e)
        {
            try
            {
                // isClosing, from the base control, skips all handling when the screen is closing.
                if (isClosing)
                    return;
                objClient.getCashSegClientListCompleted -= new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);

                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.Okay, true);
                // A screen load clears the detail grid before the new client list arrives, while a
                // print leaves the grid as it is.
                if (e.UserState != "Print")
                {
                    grConClientBillOption1.ItemsSource = _listGetClientBillDerEntity = new List<NotionalProfitLossDerEntity>();
                }
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, false, "", ""))
                {
                    if (listClients != null && listClients.Count > 0)
                    {
                        if (e.UserState == "Print")
                        {
                            objClientBillFile._listClientsAdd = listClients;
                            objClientBillFile.Title = "Client Bill Details";
                            objClientBillFile.ShowDialog();
                        }
                        else
                        {
                            txtAccCode.ItemsSource = listClients;
                            navCrud.TotalCount = listClients.Count;
                        }
                    }
                }
                else
                {
                    // A failed call or decode clears the client state and sends focus back to the
                    // settlement lookup.
                    EnableButtons(false);
                    ClearClient();
                    ErrorWindow.Result oResult = MessageHelper.Show("No record found for selected settlement.", "No Record", MsgBoxBtnType.btnOK);
                    if (oResult == ErrorWindow.Result.btnOK)
                    {
                        cboExchangeBooktype.Focus();
                    }
                }
            }
            catch (Exception tobjError)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void objQuery_getSettlementDetailsCompleted(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            try
            {
                // On a settlement response, every returned row is ticked, the lookup is filled and
                // formatted, the free-text code box is shown, and OK and Refresh are enabled. A
                // true user state in MainReport513 then loads the bill at once.
                IsLoading = false;
                if (PageLoad && DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out _listSettlementEntity, false, "", ""))
                {

                    if (_listSettlementEntity != null && _listSettlementEntity.Count > 0)
                    {
                        foreach (getSettlementMaster tobjEntity in _listSettlementEntity)
                            tobjEntity.NSelect = true;
                    }

                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    txtAccCode.Visibility = Visibility.Collapsed;
                    ctxtAccCode.Visibility = Visibility.Visible;
                    FormatComboString();
                    navCrudOK.EnableButton(ButtonType.Okay, true);
                    navCrud.EnableButton(ButtonType.Refresh, true);

                    if (System.Convert.ToBoolean(e.UserState) && OptionType == "MainReport513")
                        CallGetClientBill();
                }
                else
                {
                    // On failure, a non-zoom call also empties the lookup, and the data buttons
                    // and OK are disabled.
                    PageLoad = true;
                    if ((!System.Convert.ToBoolean(e.UserState)) && (cboExchangeBooktype != null))
                    {
                        cboExchangeBooktype.ItemsSource = null;
                        cboExchangeBooktype.Text = string.Empty;
                    }
                    EnableButtons(false);
                    navCrudOK.EnableButton(ButtonType.Okay, false);
                }
                // Either way the client drop-down is disabled and the client state is cleared,
                // since the clients belonged to the previous settlement selection.
                txtAccCode.IsEnabled = false;
                ClearClient();
                dtTransaction.Focus();
            }
            catch (Exception tobjError)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        void loWebSrv_GetClientBillCompleted(object sender, GetClientBillCompletedEventArgs e)
        {
            try
            {
                // Non-zoom screens get the controls and OK back. The toolbar is left as it is when
                // the load came from typing a code, which sets _txtClientFlag.
                if (!_IsZoomed)
                {
                    EnableControls(true);
                    if (!_txtClientFlag)
                        EnableButtons(true);
                    navCrudOK.EnableButton(ButtonType.Okay, true);
                }
                List<clsZipFile> _lstCompanyDB = null;
                IsLoading = false;
                List<GetClientBill> _listGetClientBill = new List<GetClientBill>();

                // A failed zoom load disables Refresh and print for that zoom view.
                if (e.Error != null && (_IsZoomed && OptionType == "MainReport513"))
                {
                    navCrud.EnableButton(ButtonType.Refresh, false);
                    navCrud.EnableButton(ButtonType.Ptoggle, false);
                }

                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<clsZipFile>>(e.Result, out _lstCompanyDB, false, "", ""))
                {
                    // The bill rows arrive as zipped chunks, which DeSerializeLarge turns back
                    // into a GetClientBill list.
                    _listGetClientBill = DeCompressor.DeSerializeLarge<GetClientBill>(_lstCompanyDB, true);

                    if (_IsZoomed && OptionType == "MainReport513")
                        layoutGroup1.IsCollapsed = true;
                    navCrud.EnableButton(ButtonType.Refresh, true);
                    navCrud.EnableButton(ButtonType.Ptoggle, true);

                    if (IsBrowseClick)
                    {
                        mSearchBox.GridControl.ItemsSource = _listGetClientBill;
                        mSearchBox.GridControl.ShowLoadingPanel = false;
                        IsBrowseClick = false;
                        AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                    }
                    else
                    {

                        if (OptionType == "MainReport513")
                            grConClientBillOption.ItemsSource = _listGetClientBill;

                        else if (OptionType == "Cglobal245")
                            grConClientBillOption1.ItemsSource = _listGetClientBill;

                        // The totals are reset first and the net label is then computed from the
                        // rows. Example: included debits of -2,000 and included credits of 750
                        // give 2,000.00 − 750 = 1,250.00.
                        ShowEmptyTotals();

                        string _DrAmountTotal = Math.Abs(Convert.ToDouble(_listGetClientBill.Where(i => i.NDRNOTINCL == "N").Sum(i => i.NDRAMOUNT))).ToString("n2");
                        double _CrAmountTotal = Convert.ToDouble(_listGetClientBill.Where(i => i.NCRNOTINCL == "N").Sum(i => i.NCRAMOUNT));
                        double _DrCrAmountTotal = Convert.ToDouble(_DrAmountTotal) - _CrAmountTotal;
                        txtNetDrCr.Content = _DrCrAmountTotal.ToString("n2");
                        txtNetDrCr1.Content = _DrCrAmountTotal.ToString("n2");

                        // The account name is taken from the first row when any rows arrived.
                        if (_listGetClientBill!= null && _listGetClientBill.Count > 0)
                        txtAccName.Text = _listGetClientBill[0].CCLIENTNAME;
                    }
                }
            }
            catch (Exception tobjError)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the MainReport513 client list. Unlike the Cglobal245 handler, an empty list also
        /// clears the client state and shows the "No record" message.
        /// </summary>
        void loWebSrv_getClientBillListCompleted(object sender, MainReportProxy.getClientBillListCompletedEventArgs e)
        {
            try
            {
                EnableControls(true);
                navCrudOK.EnableButton(ButtonType.Okay, true);
                if (e.UserState != "Print")
                {
                    grConClientBillOption.ItemsSource = _listGetClientBillDerEntity = new List<NotionalProfitLossDerEntity>();
                }
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, false, "", ""))
                {
                    if (listClients != null && listClients.Count > 0)
                    {
                        // The print window is shown only when it exists; otherwise a "Print"
                        // response fills the drop-down like a normal load.
                        if (e.UserState == "Print" && objClientBillFile != null)
                        {
                            objClientBillFile._listClientsAdd = listClients;
                            objClientBillFile.Title = "Client Bill Print";
                            objClientBillFile.ShowDialog();
                        }
                        else
                        {
                            txtAccCode.ItemsSource = listClients;
                            navCrud.TotalCount = listClients.Count;
                        }
                    }
                    else
                    {
                        EnableButtons(false);
                        ClearClient();
                        ErrorWindow.Result oResult = MessageHelper.Show("No record found for selected settlement.", "No Record", MsgBoxBtnType.btnOK);

                        if (oResult == ErrorWindow.Result.btnOK)
                        {
                            cboExchangeBooktype.Focus();
                        }

                    }
                }
                else
                {
                    EnableButtons(false);
                    ClearClient();
                    ErrorWindow.Result oResult = MessageHelper.Show("No record found for selected settlement.", "No Record", MsgBoxBtnType.btnOK);

                    if (oResult == ErrorWindow.Result.btnOK)
                    {
                        cboExchangeBooktype.Focus();
                    }

                }
            }
            catch (Exception tobjError)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(tobjError.Message, tobjError.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #region PDF Generation

        /// <summary>
        /// Progress push from the report service. The client details deserialize into ReportStatus
        /// entries, and each entry updates the e-mail rows whose trimmed client code matches
        /// ClientID, whose trimmed BOOKTYPE equals OperationType and whose trimmed EXCHCODE equals
        /// OptionName; the status tab is then refreshed.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            Model.ReportStatusByre rsb = e.ReportStatusn;
            List<ReportStatus> rs = (List<ReportStatus>)Serialization.Server.Deserialize(rsb.ClientDetails);

            foreach (ReportStatus item in rs)
            {
                mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim() && X.BOOKTYPE.Trim()== item.OperationType && X.EXCHCODE.Trim() == item.OptionName).Select(Y => Y).ToList().ForEach(Z => { Z.CSENDSTATUS = item.Status; Z.ErrorDescription = item.ErrorDescription; Z.FILENAME = item.FileName; Z.FILELOCATION = item.FileLocation; });
                DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
            }
        }

        #endregion

        void objReport_ExportClientBillRptCompleted(object sender, ExportClientBillRptCompletedEventArgs e)
        {
            // Opens a modal Send Email window with the exported file. An empty address string
            // becomes null for the To, Cc and Bcc fields.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                EmailParameter email = new EmailParameter();
                email.AttachmentPath = e.Result;
                email.Subject = string.Format("CLIENT BILL FOR : {0} ", this.objClientBillFilterCriteria.OOWNCODE);
                // The current client's mail addresses come from the last loaded client list,
                // matched on OOWNCODE.
                List<getClientlisttable> lstClientInfo = this.listClients.Where(i => i.OOWNCODE == this.objClientBillFilterCriteria.OOWNCODE).ToList();

                email.ToAddress = lstClientInfo[0].TOMailAddress != string.Empty ? lstClientInfo[0].TOMailAddress : null;

                email.CcAddress = lstClientInfo[0].CCMailAddress != string.Empty ? lstClientInfo[0].CCMailAddress : null;

                email.BccAddress = lstClientInfo[0].BCCMailAddress != string.Empty ? lstClientInfo[0].BCCMailAddress : null;
                _window = new BaseDXWindow();
                _window.IsSizable = false;
                _window.KeepPosition = false;
                _window.VerticalAlignment = System.Windows.VerticalAlignment.Center;
                _window.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                _window.Title = "Send Email";
                SendEmailOptions loEmailOption = new SendEmailOptions(email, _window);
                _window.Content = loEmailOption;
                _window.ShowDialog();

            }
        }
        #endregion

        #region Shortcut Keys
        private void InfoClick()
        {
            // Shows the shortcut list filled by ShortCutBind.
            base.ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            // Each entry holds an action, its key and a description for the shortcut grid.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "First", STr2 = "Alt + F", STr3 = "Show First Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Previous", STr2 = "Alt + V", STr3 = "Show Previous Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Next", STr2 = "Alt + N", STr3 = "Show Next Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Last", STr2 = "Alt + L", STr3 = "Show Last Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Send Mail", STr2 = "Alt + A", STr3 = "Send Mail" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo);

        }

        #endregion Shortcut Keys

        private void dgvClientBillOption_CustomFilterDisplayText(object sender, CustomFilterDisplayTextEventArgs e)
        {
            // When the CEXCH column has an auto-filter value, the net label is recomputed from
            // rows of that exchange only. Example: for filter "E1", included debits of -300 and
            // credits of 100 show 200.00.
            if (grConClientBillOption != null)
            {
                if (grConClientBillOption.ItemsSource != null)
                {
                    string _GetColumnFilterValue = string.Empty;
                    var Result = grConClientBillOption.ItemsSource as List<GetClientBill>;
                    if (grConClientBillOption.Columns["CEXCH"] != null && grConClientBillOption.Columns["CEXCH"].AutoFilterValue != null && Result.Count() > 0)
                    {
                        _GetColumnFilterValue = grConClientBillOption.Columns["CEXCH"].AutoFilterValue.ToString();
                        string _DrAmountTotal = Math.Abs(Convert.ToDouble(Result.Where(i => i.NDRNOTINCL == "N" && i.CEXCH == _GetColumnFilterValue).Sum(i => i.NDRAMOUNT))).ToString("n2");
                        double _CrAmountTotal = Convert.ToDouble(Result.Where(i => i.NCRNOTINCL == "N" && i.CEXCH == _GetColumnFilterValue).Sum(i => i.NCRAMOUNT));
                        double _DrCrAmountTotal = Convert.ToDouble(_DrAmountTotal) - _CrAmountTotal;
                        txtNetDrCr.Content = _DrCrAmountTotal.ToString("n2");
                        txtNetDrCr1.Content = _DrCrAmountTotal.ToString("n2");
                    }
                }
            }
        }

        private void grConClientBillOption_FilterChanged(object sender, RoutedEventArgs e)
        {
            // Any filter change on the MainReport513 grid recomputes the net label from that
            // grid's total summaries.
            if (grConClientBillOption.ItemsSource as List<GetClientBill> != null)
                GenerateTotals();
        }

        private void GenerateTotals()
        {
            // TotalSummary[0] is read as the credit total and TotalSummary[1] as the debit total,
            // and the net is debit minus credit. Example: a credit total of 400 and a debit total
            // of 1,000 give 600.00.
            double _TotalCrAMt = Convert.ToDouble(grConClientBillOption.GetTotalSummaryValue(grConClientBillOption.TotalSummary[0]));
            double _TotalDrAMt = Convert.ToDouble(grConClientBillOption.GetTotalSummaryValue(grConClientBillOption.TotalSummary[1]));
            double _NettAMt = _TotalDrAMt - _TotalCrAMt;
            txtNetDrCr.Content = _NettAMt.ToString("n2");
            txtNetDrCr1.Content = _NettAMt.ToString("n2");
        }

        public string GetTitle()
        {
            // Returns the title set by GetTabHeading.
            return _Title;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // The transaction date picker is the control that receives initial focus.
                return dtTransaction;
            }
        }

        public void Dispose()
        {
            // Teardown: completion handlers come off each service proxy before it is aborted and
            // released.
            if (loWebSrv != null)
            {
                loWebSrv.GetClientBillCompleted -= new EventHandler<GetClientBillCompletedEventArgs>(loWebSrv_GetClientBillCompleted);
                loWebSrv.getClientBillListCompleted -= new EventHandler<getClientBillListCompletedEventArgs>(loWebSrv_getClientBillListCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }

            if (objClient != null)
            {
                objClient.getCashSegmentCumulCompleted -= new EventHandler<getCashSegmentCumulCompletedEventArgs>(objClient_getCashSegmentCumulCompleted);
                objClient.getCashSegClientListCompleted -= new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
                objClient.getBillsummaryInformationCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objClient_getBillsummaryInformationCompleted);
                objClient.getTransactionsCompleted -= new EventHandler<getTransactionsCompletedEventArgs>(objClient_getTransactionsCompleted);
                objClient.Abort();
                objClient = null;
            }

            if (objQuery != null)
            {
                objQuery.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuery_getSettlementDetailsCompleted);
                objQuery.Abort();
                objQuery = null;
            }

            if (objClient != null)
            {
                objClient.getCashSegClientListCompleted -= new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
                objClient.getBillsummaryInformationCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBillsummaryInformationCompletedEventArgs>(objClient_getBillsummaryInformationCompleted);
                objClient.getCashSegClientListCompleted -= new EventHandler<getCashSegClientListCompletedEventArgs>(objClient_getCashSegClientListCompleted);
                objClient.getCashSegmentCumulCompleted -= new EventHandler<getCashSegmentCumulCompletedEventArgs>(objClient_getCashSegmentCumulCompleted);
                objClient.Abort();
                objClient = null;
            }

            if (objReport != null)
            {
                objReport.ExportClientBillRptCompleted -= new EventHandler<ExportClientBillRptCompletedEventArgs>(objReport_ExportClientBillRptCompleted);
                objReport.Abort();
                objReport = null;
            }
            if (mOptionhistory != null)
                mOptionhistory = null;

            this.Loaded -= new RoutedEventHandler(ClientBill_Loaded);

            // A static event holds a reference to its subscriber, so this removal lets the control
            // be collected.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);


            if (lytgrpBillSum != null)
            {
                lytgrpBillSum.SelectionChanged -= new DevExpress.Xpf.Core.TabControlSelectionChangedEventHandler(lytgrpBillSum_SelectionChanged);
                lytgrpBillSum.Items.Clear();
                lytgrpBillSum.DataContext = null;
                lytgrpBillSum = null;
            }

            // The lookup's inner grid exists only once its popup has been opened, so the sort hook
            // is removed only when the grid is there.
            if (((LookUpEdit)cboExchangeBooktype).GetGridControl() != null)
            {
                ((LookUpEdit)cboExchangeBooktype).GetGridControl().StartSorting -= new RoutedEventHandler(PART_GridControl_StartSorting);
            }

            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.GenerateClientBillPDFCompleted -= new EventHandler<ReportProgressDuplexProxy.GenerateClientBillPDFCompletedEventArgs>(_ReportProgressDuplexProxy_GenerateClientBillPDFCompleted);
                _ReportProgressDuplexProxy = null;
            }
            if (txtAccCode != null)
            {
                txtAccCode.DisplayMember = txtAccCode.ValueMember = null;
                txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
                txtAccCode.ItemsSource = null;
                txtAccCode = null;
            }
            txtAccName.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
            txtAccName = null;
            if (chkEntireDate != null)
            {
                chkEntireDate.Checked -= new RoutedEventHandler(chkEntireDate_Checked);
                chkEntireDate.Unchecked -= new RoutedEventHandler(chkEntireDate_Unchecked);
                chkEntireDate = null;
            }
            if (dgvClientBillOption != null)
            {
                dgvClientBillOption.RowDoubleClick -= new RowDoubleClickEventHandler(dgvClientBillOption_RowDoubleClick);
                dgvClientBillOption = null;
            }

            if (grConClientBillOption != null)
            {
                grConClientBillOption.CustomSummary -= new DevExpress.Data.CustomSummaryEventHandler(grConClientBillOption_CustomSummary);
                grConClientBillOption.CustomColumnSort -= new CustomColumnSortEventHandler(grConClientBillOption_CustomColumnSort);
                grConClientBillOption.Columns.Clear();
                grConClientBillOption.ItemsSource = null;
                grConClientBillOption = null;
            }
            if (grConClientBillOption1 != null)
            {
                grConClientBillOption1.CustomSummary -= new DevExpress.Data.CustomSummaryEventHandler(grConClientBillOption_CustomSummary);
                grConClientBillOption1.CustomColumnSort -= new CustomColumnSortEventHandler(grConClientBillOption_CustomColumnSort);
                grConClientBillOption1.Columns.Clear();
                grConClientBillOption1.ItemsSource = null;
                grConClientBillOption1 = null;
            }

            if (cbcExchange != null)
            {
                cbcExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
                cbcExchange = null;
            }
            if (cbcBookType != null)
            {
                cbcBookType.PopupClosed -= new ClosePopupEventHandler(cbcBookType_PopupClosed);
                cbcBookType.KeyDown -= new System.Windows.Input.KeyEventHandler(cbcBookType_KeyDown);
                cbcBookType = null;
            }

            if (objClientBillFile != null)
            {
                objClientBillFile.Closed -= new System.EventHandler(objClientBillFile_Closed);
                objClientBillFile.Dispose();
                objClientBillFile = null;
            }
            if (cboExchangeBooktype != null)
            {
                cboExchangeBooktype.PopupOpened -= new RoutedEventHandler(cboExchangeBooktype_PopupOpened);
                cboExchangeBooktype.PopupClosed -= new ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype = null;
            }
            if (ctxtAccCode != null)
            {
                ctxtAccCode.LostFocus -= new RoutedEventHandler(ctxtAccCode_LostFocus);
                ctxtAccCode = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (cboSorting != null)
            {
                cboSorting.KeyDown -= new KeyEventHandler(cboSorting_KeyDown);
                cboSorting = null;
            }
            lytClientBill = null;
            _window = null;
            lstShortcutInfo = null;
            mListContainer = null;
            _ListFilled = null;
            _GridControl = null;
            _GetBranchMaster = null;
            if (mlist != null)
            {
                mlist.Clear();
                mlist = null;
            }
            _BookType = null;
            objClientBillFilterCriteria = null;
            listClients = null;
            _listFinancialSorting = null;
            if (grConClientBillSum != null)
            {
                grConClientBillSum.Columns.Clear();
                grConClientBillSum.ItemsSource = null;
                grConClientBillSum = null;
            }
            if (grConClientBillSummary != null)
            {
                grConClientBillSummary.Columns.Clear();
                grConClientBillSummary.ItemsSource = null;
                grConClientBillSummary = null;
            }
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.DataContext = null;
                grdColumnGenerate = null;
            }

            tabDict = null;
            tbItmPage1 = tbItmPage2 = tbItmPage3 = tbIBillSum = tbItmPage1 = null;
            txtCrTotal = txtNetDrCr = txtNetDrCr1 = txtOpeningAmt = txtPrchs = null;
            _CurrActionControl1 = null;
            _CurrActionControl = null;
            lytAccountDetails = lytGroupBillSum = lytEntireDate = lytDate = lgroupCrocin = layoutgroup22 = layoutGroup22 = layoutGroup1 = laygrpAccDetails = null;
            lcSortingBy = lcAcccode = lbldtTo = lbldtfrom = layoutItem2 = layoutItem1 = txtActName = null;
            dgvClientBillOption1 = null;
            tcStartclientname = tcScripFilter = tcExchange = tcEndclientname = tcClientFilter = tcBookType = OptionType = loFieldName = loFieldHeader = loDataType = loColumnWidth = loColumnVisible = loColumnSummary = _ScripFilter = _ClientFilter = null;

            if (_listGetClientBillEntity != null)
            {
                _listGetClientBillEntity.Clear();
                _listGetClientBillEntity = null;
            }
            if (dgvClientBillSum != null)
            {
                dgvClientBillSum.DataContext = null;
                dgvClientBillSum = null;
            }
            if (_listBillSum != null)
            {
                _listBillSum.Clear();
                _listBillSum = null;
            }
            if (_listGetClientBillDerEntity != null)
            {
                _listGetClientBillDerEntity.Clear();
                _listGetClientBillDerEntity = null;
            }
            if (_listSettlementEntity != null)
            {
                _listSettlementEntity.Clear();
                _listSettlementEntity = null;
            }
            _Title = null;
            _GetCrAmoutValue = _GetDrAmoutValue = 0.0;

            // These steps run without null checks, so Dispose expects these XAML controls to still
            // exist.
            lytgrpClientBillSum.Items.Clear();
            lytgrpClientBillSum.DataContext = null;
            lytgrpClientBillSum = null;
            _txtClientFlag = false;
            ddpdtStart = ddpdtEndTo = null;
            dgvClientBillSummary.DataContext = null;
            dgvClientBillSummary = null;
            dtTransaction.Validate -= new ValidateEventHandler(dtTransaction_LostFocus);
            dtTransaction = null;
            DuplexExpStatus.DataContext = null;
            DuplexExpStatus = null;
            navCrud = null;
            navCrudOK = null;
            spnSettlement = spnSettleTo = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            _objNormalRegister = null;
            _objFilterCriteria = null;
            _objFilterOfGrid = null;
            this.DataContext = null;
            this.Content = null;


        }

        #endregion

    }

    #region "Class(s)"

    #endregion
}
