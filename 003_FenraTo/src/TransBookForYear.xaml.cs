/*
 * Builds a criteria form that fetches yearly transaction rows, or branch-wise jobbing and delivery
 * turnover rows when OptionType is "BranchHOBr1164", and shows them in grConCashSegCul. The
 * constructor sets the heading, builds the grid columns for the option, and sends one async
 * request that fills the exchange, book type, product and firm pickers. OkClick validates the
 * pickers, settlement numbers and dates, then calls FinalCashSegmentCumul. That method runs
 * SelectionCriteria to turn the selections into the tn/tc filter fields it reads next, and calls
 * one of two services; the matching completion handler binds the rows and re-enables the editors.
 * ExcelClick exports the grid, and Dispose detaches handlers and releases references.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Globalization;
using AppControls;

using TalteTra;

using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;

using Model;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Printing;
using System.Windows.Documents;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.Parameters;
using DevExpress.XtraReports.UI;
using System.Reflection;
using FenraTo.LDErrorWriter;
using DevExpress.Data;
using DevExpress.Xpf.Editors;

namespace FenraTo
{
    /// <summary>
    /// Interaction logic for TransBookForYear.xaml
    /// </summary>
    public partial class TransBookForYear : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// Full, ungrouped book type list from the load result. cbcExchange_SelectedIndexChanged
        /// does nothing while this is null, so it has no effect until loading completes.
        /// </summary>
        private List<Booktype> _BookType;
        /// <summary>
        /// "BranchHOBr1164" selects the jobbing/delivery variant throughout: heading, columns,
        /// product layout, service call and export title. Any other value gives the transaction
        /// book.
        /// </summary>
        public string OptionType = string.Empty;

        private AddonServiceClient _proxyaddon = null;

        List<GetProductMaster> listProduct = null;
        List<GetFirmMaster> listFirmDetails = null;
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Rows bound to the grid by the transaction completion handler. The handler replaces this
        /// list on every response.
        /// </summary>
        protected internal List<CashTransactionSegSC> listTransFinalDel = null;
        /// <summary>
        /// Data context of LayoutRoot, so the date editors bind to its StartDate and EndDate. It
        /// also carries ProductCode, AngleSelection and the file name returned by the server.
        /// </summary>
        protected internal CashSegmentClientEntitySC objClientListCriteria = null;
        public string _ClientFilter = string.Empty;

        /// <summary>
        /// These start empty and are passed unchanged to getCashPlustTransactionAsync as its main
        /// and sub string arguments.
        /// </summary>
        private string tcMainstring = string.Empty;
        private string tcSubstring = string.Empty;
        /// <summary>
        /// tnEntireExchange and tnBookType are set to 1 by SelectionCriteria when every item of the
        /// matching picker is selected, together with an empty code filter. Otherwise they are 0
        /// with a code list.
        /// </summary>
        public int tnIgnoreexchange = 0;
        public int tnEntireExchange = 0;
        public int tnBookType = 0;
        public int tnDataSessionId = 0;
        /// <summary>
        /// Empty when all exchanges are selected. Otherwise it holds the exchange picker's text,
        /// which shows the CODE display member of the selection.
        /// </summary>
        private string tcExchangeCode = string.Empty;
        private string tchavingfilter = string.Empty;
        private string tcTransactiontype = string.Empty;
        /// <summary>
        /// Comma-joined GroupCode values of the selected book types, or empty when all are
        /// selected.
        /// </summary>
        private string tcBookType = string.Empty;
        private bool tlIgnorebroughtforward = false;
        private int tnIgnoreExtra = 0;
        private int tnMarkethistory = 0;
        /// <summary>
        /// 0 when the firm picker text equals the company firm number, 1 otherwise. It is sent to
        /// the transaction service only.
        /// </summary>
        private int tnIgnoreFirmnumber = 0;
        private string tcFirmFilter = string.Empty;
        /// <summary>
        /// Comma-joined NPRODUCTCODE values of the selected products, or empty when all are
        /// selected.
        /// </summary>
        private string tcProductfilter = string.Empty;
        private string tcFoTransactiontype = string.Empty;
        /// <summary>
        /// Parsed from the settlement spin editors in SelectionCriteria. OkClick has already
        /// confirmed that both parse and that from is not greater than to.
        /// </summary>
        private int lnSettlementfrom = 0;
        private int lnSettlementto = 0;
        /// <summary>
        /// Replaced with a new client in FillDetails and again on each fetch. Dispose detaches the
        /// completion handlers from whichever instance is current.
        /// </summary>
        QuanevoDataServiceClient objClient = null;

        // Report Variables
        private string lcReportNo = string.Empty;

        #endregion

        #region Constructor
        /// <summary>
        /// GetTabHeading receives the parameter because OptionType is not assigned yet at that
        /// point. OptionType must be set before GridColumGenerator, FillDetails and ReportAssign,
        /// since all three branch on it.
        /// </summary>
        public TransBookForYear(string pOptionType)
        {
            GetTabHeading(pOptionType);

            InitializeComponent();

            OptionType = pOptionType;
            _CurrActionControl = navCrudOK;
            GridColumGenerator();

            FillDetails();
            ReportAssign();
            // The navigation control calls these delegates for its OK, export and info actions.
            // Each runs the handler and reports true.
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            navCrudOK.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrudOK.InfoFunc = () => { InfoClick(); return true; };

            ShortCutBind();
        }

        /// <summary>
        /// Sets both criteria dates to the company system date, parsed as day/month/year with en-GB
        /// culture. It then issues a single getCashSegmentCumulAsync request whose result holds
        /// four containers in order: exchanges, book types, products, firms. The catch covers only
        /// the synchronous part; the completion lambda runs later, outside it.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                // The firm picker is locked when AppResources.LDDalvezo is true, so the default
                // firm chosen on load stays in effect.
                cbcFirm.IsEnabled = !AppResources.LDDalvezo;
                listFirmDetails = new List<GetFirmMaster>();
                List<ListContainer> mList = null;
                listProduct = new List<GetProductMaster>();

                // The branch variant hides the product layout and gets its own heading. Its
                // service call takes no product filter.
                if (OptionType == "BranchHOBr1164")
                {
                    lyoutPrd.Visibility = System.Windows.Visibility.Collapsed;
                    TabHeader = "Branch Wise Jobbing + Delivery Turnover Details";
                }
                else
                {
                    lyoutPrd.Visibility = System.Windows.Visibility.Visible;
                    TabHeader = "Transaction Book for the year";
                }
                LayoutRoot.DataContext = objClientListCriteria = new CashSegmentClientEntitySC
                {
                    StartDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                    EndDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                };

                objClient = ServiceFactory.CreateQuanevoDataClient();
                // Call Service getExchangemaster , getBookType

                grVwCashSegment.getDefaultStream();
                // Stays true until the completion lambda resets it, which happens whether or not
                // the result decodes.
                IsLoading = true;

                objClient.getCashSegmentCumulCompleted += (src, e) =>
                {
                    // Both the error check and the decompression must succeed before any container
                    // is indexed. On failure the pickers stay empty and only IsLoading is cleared.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))
                    {
                        cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem);
                        cbcExchange.DisplayMember = "CODE";
                        cbcExchange.ValueMember = "CODE";
                        // Selecting every exchange makes the first OK send tnEntireExchange = 1
                        // unless the user narrows the choice.
                        cbcExchange.SelectAllItems();

                        List<Booktype> lBooktype = new List<Booktype>();
                        // For each selected exchange, book types whose Code matches that exchange
                        // are collected. They are then grouped by BookType, keeping the first of
                        // each group, and sorted. Example: if exchanges A and B both list book
                        // type N, only A's N entry (and its GroupCode) remains.
                        foreach (getExchangemaster cbcExchSelectedItem in cbcExchange.SelectedItems)
                        {
                            lBooktype.AddRange(DeCompressor.Execute<List<Booktype>>(mList[1].ListItem).Where(BookType => BookType.Code == cbcExchSelectedItem.CODE).ToList().Distinct());
                        }
                        List<Booktype> tmpBooktype = lBooktype.GroupBy(p => p.BookType, (key, g) => g.First()).OrderBy(s => s.BookType).ToList();
                        cbcBookType.ItemsSource = tmpBooktype;

                        cbcBookType.DisplayMember = "BookType";
                        cbcBookType.ValueMember = "BookType";
                        cbcBookType.SelectAllItems();

                        // Assigned after the exchange picker is filled and fully selected. Any
                        // selection-change event raised above still sees _BookType as null and
                        // returns without rebuilding the book type list.
                        _BookType = DeCompressor.Execute<List<Booktype>>(mList[1].ListItem);

                        cboProduct.ItemsSource = listProduct = DeCompressor.Execute<List<GetProductMaster>>(mList[2].ListItem);
                        // The criteria product defaults to the first product's code. Every product
                        // is then selected, so the product filter starts empty.
                        objClientListCriteria.ProductCode = listProduct[0].NPRODUCTCODE;
                        cboProduct.DisplayMember = "CPRODUCTDESCRIPTION";
                        cboProduct.ValueMember = "NPRODUCTCODE";
                        cboProduct.SelectAllItems();
                        

                        cbcFirm.ItemsSource = listFirmDetails = DeCompressor.Execute<List<GetFirmMaster>>(mList[3].ListItem);
                        cbcFirm.DisplayMember = "CUSERFIRMCODE";
                        cbcFirm.ValueMember = "CFIRMNAME";
                        // The picker displays CUSERFIRMCODE, which is why SelectionCriteria can
                        // compare its Text with CurrentCompany.Firmnumber. First throws if no firm
                        // code matches the company firm number.
                        cbcFirm.SelectedItem = listFirmDetails.Where(p => p.CUSERFIRMCODE.Equals(CurrentCompany.Firmnumber)).First();

                        // The settlement range is editable only when a subset of exchanges is
                        // selected. On load every exchange is selected, so both spins start
                        // read-only.
                        spnSettlement.IsReadOnly = true; spnSettleTo.IsReadOnly = true;
                    }
                    IsLoading = false;
                };
                // The completion handler is attached before the request is sent. Focus is deferred
                // so the exchange picker receives it after the view is laid out.
                objClient.getCashSegmentCumulAsync(OptionType);
                this.DelayedExecute(() =>
                    cbcExchange.Focus()
                );
            }
            catch (Exception e)
            {
                MessageHelper.Show(e.Message);
            }
        }
        #endregion

        #region Methods
        /// <summary>
        /// Only the branch option assigns a report number. Other options leave lcReportNo empty.
        /// </summary>
        private void ReportAssign()
        {
            switch (OptionType)
            {
                case "BranchHOBr1164":
                    lcReportNo = "302";
                    break;
            }
        }
        /// <summary>
        /// Toggles the eight criteria editors together. They are disabled while a fetch runs and
        /// re-enabled by each failure path or completion handler.
        /// </summary>
        private void EnableControls(bool llStatus)
        {
            cbcExchange.IsEnabled = llStatus;
            cbcBookType.IsEnabled = llStatus;
            spnSettlement.IsEnabled = llStatus;
            spnSettleTo.IsEnabled = llStatus;
            cbcFirm.IsEnabled = llStatus;
            cboProduct.IsEnabled = llStatus;
            ddpFromDate.IsEnabled = llStatus;
            ddpToDate.IsEnabled = llStatus;
        }

        /// <summary>
        /// Editors are disabled first. The first empty picker, checked in the order firm, exchange,
        /// product, book type, is reported. Next come settlement parsing, range order and the date
        /// check. Only when every check passes does FinalCashSegmentCumul run, and the editors then
        /// stay disabled until a completion handler enables them.
        /// </summary>
        private void OkClick()
        {
            EnableControls(false);
            string lModuleName = string.Empty;
            Control lControl = null;

            //From Validation
            if (string.IsNullOrWhiteSpace(cbcFirm.Text))
            { lModuleName = "Firm"; lControl = cbcFirm; }
            else if (string.IsNullOrWhiteSpace(cbcExchange.Text))
            { lModuleName = "Exchange"; lControl = cbcExchange; }
            else if (string.IsNullOrWhiteSpace(cboProduct.Text))
            { lModuleName = "Product"; lControl = cboProduct; }
            else if (string.IsNullOrWhiteSpace(cbcBookType.Text))
            { lModuleName = "Booktype"; lControl = cbcBookType; }

            // Every failure path clears the grid and loading panel and re-enables the editors, so
            // the user can correct the input and press OK again.
            if (lModuleName != "")
            {
                MessageHelper.Show(lModuleName + " cannot be left empty", "Message", lControl);
                grConCashSegCul.ShowLoadingPanel = false;
                grConCashSegCul.ItemsSource = null;
                EnableControls(true);
            }
            else
            {
                // Empty or non-numeric spin text is reported, and the controls are enabled again.
                int lnSetlOk, lnSetlAk;
                if (!Int32.TryParse(spnSettlement.Text, out lnSetlOk) || !Int32.TryParse(spnSettleTo.Text, out lnSetlAk))
                {
                    MessageHelper.Show("Settlement No. is not valid", "Message", spnSettlement);
                    grConCashSegCul.ShowLoadingPanel = false;
                    grConCashSegCul.ItemsSource = null;
                    EnableControls(true);
                    return;
                }
                // Example: from 5 to 3 is rejected, while 5 to 5 passes.
                if (lnSetlOk > lnSetlAk)//Settlement Check
                {
                    MessageHelper.Show("Settlement From No. cannot be greater than End No.", "Message", cbcFirm);
                    EnableControls(true);
                    grConCashSegCul.ShowLoadingPanel = false;
                    grConCashSegCul.ItemsSource = null;
                }
                else if (!Helper.DateCheck(ddpFromDate, ddpToDate, CurrentCompany.Startdate, CurrentCompany.Enddate, ddpFromDate))
                {
                    grConCashSegCul.ItemsSource = null; EnableControls(true);
                    spnSettlement.IsReadOnly = true; spnSettleTo.IsReadOnly = true;
                    Dispatcher.BeginInvoke(() => { cbcFirm.Focus(); });
                }
                else
                {
                    FinalCashSegmentCumul();
                }
            }
        }
        /// <summary>
        /// The option-history call is sent asynchronously and its result is not awaited. The title
        /// combines the financial year with the displayed dates. The branch option replaces the
        /// title entirely, dropping the dates, and changes the file name; the sheet name is the
        /// same for both. A file name is shown only when the export returns a non-blank one.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Transaction Book for the Year - Excel Click", 2392, null);

                // Both pipe-separated lists hold five entries and are passed to ExportDataGrid
                // together with the grid.
                string lHiddenColumnNames = "CCLIENTNAME|NPURCHVALUE|NSALESVALUE|NNETVALUE|NMARKETVALUE";
                string lcolmncolor = "Cyan|Yellow|Pink|Peach|Cyan"; // Color
                string lcGridTitle = string.Empty;
                lcGridTitle = "Transaction Book For F.Y." + CurrentCompany.FinancialYear;

                string lcFileName = "TransactionBook";
                string lcSheetName = "TransBook";

                lcGridTitle += "Date From: " + ddpFromDate.DisplayText + " To: " + ddpToDate.DisplayText;

                string fileName = string.Empty;

                if (OptionType == "BranchHOBr1164")
                {
                    lcGridTitle = "Jobbing + Delivery Compare " + CurrentCompany.FinancialYear;
                    lcFileName = "JobbingDelivery";
                }

                fileName = ExportToExcel.ExportDataGrid(grConCashSegCul, lcSheetName, lcFileName, lcGridTitle, CurrentCompany.Telnofen, lHiddenColumnNames, lcolmncolor, AppResources.XLVersion, 0);

                if (!string.IsNullOrWhiteSpace(fileName)) MessageHelper.Show(fileName, "Export Done");

            }
            catch (Exception e)
            {
                MessageHelper.Show(e.Message);
            }
        }

        /// <summary>
        /// Returns a message when the book type text is empty, otherwise an empty string.
        /// </summary>
        private string ValidateControls()
        {
            string lcMsg = string.Empty;

            if (cbcBookType.Text == string.Empty)
                lcMsg = "Exchange BookType cannot be blank.";

            return lcMsg;
        }

        #region Events

        /// <summary>
        /// Only Space is handled. For a ComboBoxEdit it closes the popup when the popup is open and
        /// the editor is read-only, and opens it otherwise. For a LookUpEditBase the same condition
        /// opens the popup, and any other state closes it. Dispose detaches this handler from
        /// several pickers.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control checkToggler = (Control)sender;

            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (checkToggler is ComboBoxEdit)
                {
                    ComboBoxEdit item = (ComboBoxEdit)checkToggler;
                    if (item.IsPopupOpen && item.IsReadOnly)
                        item.ClosePopup();
                    else
                        item.ShowPopup();
                }
                else if (checkToggler is LookUpEditBase)
                {
                    LookUpEditBase lkupBook = (LookUpEditBase)checkToggler;

                    if (lkupBook.IsPopupOpen && lkupBook.IsReadOnly)
                        lkupBook.ShowPopup();
                    else
                        lkupBook.ClosePopup();

                }
            }
        }

        /// <summary>
        /// Passes the full book type list to DataSelection.cbcExchangeSelectedValue, which receives
        /// both pickers. It then makes book type text editable and selects all book types again.
        /// The settlement spins become editable only when fewer than all exchanges are selected.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_BookType != null)
                {
                    DataSelection.cbcExchangeSelectedValue(cbcExchange, cbcBookType, _BookType);
                    cbcBookType.IsTextEditable = true;
                    cbcBookType.SelectAllItems();


                    // The cast holds because FillDetails assigns a List of getExchangemaster as
                    // the items source.
                    int lnExchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
                    if (lnExchCount == cbcExchange.SelectedItems.Count)
                    {
                        spnSettlement.IsReadOnly = true; spnSettleTo.IsReadOnly = true;
                    }
                    else
                    { spnSettlement.IsReadOnly = false; spnSettleTo.IsReadOnly = false; }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Returns early before the exchange list has loaded. Otherwise it shows a notice when
        /// every exchange is selected.
        /// </summary>
        private void cbcBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cbcExchange.ItemsSource == null) return;
            int lnExchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
            if (lnExchCount == cbcExchange.SelectedItems.Count)
            {
                MessageHelper.Show("You have selected Entire Exchange");
            }
        }

        /// <summary>
        /// Space closes the book type popup and stops text editing when the popup is open and
        /// read-only, or when every exchange is selected. Otherwise it opens the popup.
        /// </summary>
        private void cbcBookType_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                int lnExchCount = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;
                if ((cbcBookType.IsPopupOpen && cbcBookType.IsReadOnly) || lnExchCount == cbcExchange.SelectedItems.Count)
                {
                    cbcBookType.ClosePopup();
                    cbcBookType.IsTextEditable = false;
                }
                else
                {
                    cbcBookType.ShowPopup();
                }
            }
        }
        private void cbcBookType_PopupOpened(object sender, RoutedEventArgs e)
        {
        }
        #endregion Events

        /// <summary>
        /// Converts picker and spin state into the filter fields read by FinalCashSegmentCumul.
        /// Int32.Parse runs first, so a parse failure skips every later assignment and leaves the
        /// earlier values in place. On the OkClick path TryParse has already passed. Any exception
        /// is only written to the error log.
        /// </summary>
        private void SelectionCriteria(string OptionType = "")
        {
            try
            {
                lnSettlementfrom = Int32.Parse(spnSettlement.Text);
                lnSettlementto = Int32.Parse(spnSettleTo.Text);

                int ex = 0;
                if (cbcExchange.ItemsSource != null)
                {
                    ex = ((IList<getExchangemaster>)cbcExchange.ItemsSource).Count;

                    if (ex == cbcExchange.SelectedItems.Count)
                    {
                        tnEntireExchange = 1; tcExchangeCode = string.Empty;
                        // If entire exchange is selected, then by default filter through the tcExchangeCode should be ""
                    }
                    else
                    {
                        // With a partial selection the exchange filter is the picker's displayed
                        // text, not a list built from the items.
                        tnEntireExchange = 0;
                        tcExchangeCode = cbcExchange.Text;
                    }
                }
                else
                {
                    tnEntireExchange = 1; tcExchangeCode = string.Empty;
                }


                if (cbcBookType.ItemsSource != null)
                {
                    Int32 lntemp = ((IList<Booktype>)cbcBookType.ItemsSource).Count;
                    // Comparing counts decides between all and some. Example: selected GroupCodes
                    // "A" and "B" build "A,B,", and the trailing comma is trimmed to "A,B". If
                    // nothing is selected while items exist, the counts differ, the loop adds
                    // nothing, and tcBookType is empty with tnBookType 0.
                    if (lntemp == cbcBookType.SelectedItems.Count)
                    {
                        tnBookType = 1; tcBookType = string.Empty;
                    }
                    else
                    {
                        tnBookType = 0;
                        String lcStr = string.Empty;
                        String lcCode = string.Empty;
                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            string code = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                            lcStr = lcStr + code + ",";
                        }
                        if (lcStr.Length > 0)
                        {
                            lcCode = lcStr.Substring(0, lcStr.Length - 1);
                        }
                        tcBookType = lcCode;
                    }
                }
                else
                {
                    tnBookType = 1; tcBookType = string.Empty;
                }
                if (cboProduct.ItemsSource != null)
                {
                    int j = ((IList<GetProductMaster>)cboProduct.ItemsSource).Count;
                    // Example: selected product codes 1 and 4 give "1,4". No flag accompanies this
                    // filter, so an empty selection would also give an empty filter; OkClick
                    // rejects an empty product picker first.
                    if (j == cboProduct.SelectedItems.Count)
                    {
                        tcProductfilter = string.Empty;
                    }
                    else
                    {
                        string lcStr = string.Empty;
                        string lcCode = string.Empty;
                        for (int i = 0; i <= cboProduct.SelectedItems.Count - 1; i++)
                        {
                            int a = ((GetProductMaster)cboProduct.SelectedItems[i]).NPRODUCTCODE;
                            lcStr = lcStr + a + ",";
                        }
                        if (lcStr.Length > 0) lcCode = lcStr.Substring(0, lcStr.Length - 1);

                        tcProductfilter = lcCode;
                    }
                }
                else
                {
                    tcProductfilter = string.Empty;
                }

                // cbcFirm displays CUSERFIRMCODE, so this compares the selected firm code with the
                // company's own.
                if (cbcFirm.Text == CurrentCompany.Firmnumber) tnIgnoreFirmnumber = 0;
                else tnIgnoreFirmnumber = 1;

                tcFirmFilter = cbcFirm.Text;

                _ClientFilter = string.Empty;
                
                // The parameter shadows the field. FinalCashSegmentCumul passes the field's value,
                // while the default empty value would yield AngleSelection 5.
                if (OptionType == "BranchHOBr1164") objClientListCriteria.AngleSelection = 3;
                else objClientListCriteria.AngleSelection = 5;

            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Assigns a fresh empty list to both listTransFinalDel and the grid.
        /// </summary>
        private void ClearClient()
        {
            grConCashSegCul.ItemsSource = listTransFinalDel = new List<CashTransactionSegSC>();
        }
        /// <summary>
        /// Each string is a pipe-separated list whose entries line up by position, one per grid
        /// column: caption, bound property, format, width, type and summary flag.
        /// SearchBox.Generate builds grConCashSegCul's columns from them. Failures are logged
        /// rather than shown.
        /// </summary>
        private void GridColumGenerator()
        {
            try
            {
                string lFieldNames = string.Empty;
                string lColumnName = string.Empty;
                string lFieldWidth = string.Empty;
                string lFieldType = string.Empty;
                string AllowSummary = string.Empty;
                string lValueFormat = string.Empty;

                SearchBox objSearchBox = new SearchBox();

                if (OptionType == "BranchHOBr1164")
                {
                    lFieldNames = "Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|D.Sales Qty|D.Sales Value|D. Buy Qty|D.Buy Value|D.Net Qty|D.Net Value|Average|Spec. Sales qty|Spec. Sales Value|Spec. Buy qty|Spec. Buy Value|Profit/Loss|BookedProLoss|UnBookedProLoss";
                    lColumnName = "CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDSalesQty|NDSalesValue|NDBuyQty|NDBuyValue|NDNetQty|NDNetValue|Naverage|NSpecSaleQty|NSpecSaleValue|NSpecBuyQty|NSpecBuyValue|NPROLOSS|NFOBOOKEDPROLOSS|NUNBOOKEDPROLOSS";
                    lFieldType = "C|C|C|C|C|C|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2|N2|N2";
                    lFieldWidth = "80|200|80|180|80|180|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    AllowSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lValueFormat = "Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else
                {
                    lFieldNames = "Exchange|Book Type|Book Type Code|Settlement|Date of Trans|Client Code|Client Name|Scrip Code|Scrip Name|*|/Price|OT|Expiry Date|BS|Sell Qty|TT|Multiplier|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|Ctcl Terminal|Quantity|Market Rate|Net Rate|Brokerage|Term code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship|Product Code|Instrument Type|Base of Unit|Unit of Trading|Tradable Total|Price Numerator|Price Denominator|General Numerator|General Denominator|Operation|Fo Position|Cash Turnover|Brok Per Contract|Value Brok|Trading Membercode|Ctcl Order Number|Amount|Sub Brok|Fut Turnover|Opt Turnover|Der Turnover|Buy Qty|Total Qty|Net Qty|Scrip Buy Vol|Scrip Sell Vol|Scrip Buy Avg|Scrip Sell Avg|Scrip Net Avg|Original Market Rate|ISIN Code";
                    lColumnName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CSPECIALIND|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|BUYSELL|NSELLQUANTITY|CSAUDATYPE|NMULTIPLIER|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|STERMINAL|CCTCLTERMINALID|NQUANTITY|NMARKETRATE|NFINALRATE|BROKERAGE|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|COPERATION|NFOPOSITION|NCASHTURNOVER|NBROKPERCONTRACT|NVALUEBROKERAGE|CTRADINGMEMBERCODE|CCTCLORDERNUMBER|NAMOUNT|NSUBBROK|NFUTTURNOVER|NOPTTURNOVER|NDERTURNOVER|NBUYQUANTITY|NTOTALQUANTITY|NNETQUANTITY|NSCRIPBUYVOLUME|NSCRIPSELLVOLUME|NSCRIPBUYAVERAGE|NSCRIPSELLAVERAGE|NSCRIPNETAVERAGE|NORIGNALMARKETRATE|CISINCODE";
                    lFieldType = "C|C|C|C|DT|C|C|C|C|C|N4|C|DT|C|N|C|C|C|C|C|C|C|C|N|N4|N4|N2|C|C|C|C|C|C|C|C|C|C|C|N2|C|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N6|N6|N6|N4|C";
                    lFieldWidth = "80|80|80|80|80|80|150|80|150|30|60|30|80|30|100|40|80|125|80|125|80|80|80|100|100|100|80|80|80|80|80|80|80|80|80|80|100|80|100|80|100|100|100|100|100|80|100|100|100|100|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    AllowSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N4|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lValueFormat = "Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                objSearchBox.Generate(lFieldNames, lColumnName, lValueFormat, lFieldWidth, lFieldType, AllowSummary, grConCashSegCul, "", false, "", "");
                // Only the transaction book grid has an EXPIRYDATE column. There,
                // DateTime.MinValue is treated as the null value and shown as blank.
                if (OptionType != "BranchHOBr1164")
                {
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullText = "";
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Runs SelectionCriteria before reading the filter fields. Displayed dates are expanded to
        /// a four-digit year by Helper.year4Dig and parsed as day/month/year. Each call creates a
        /// new client and attaches the completion handler for the chosen service to it. Both
        /// services' results end up in grConCashSegCul.
        /// </summary>
        private void FinalCashSegmentCumul()
        {
            try
            {
                if (!IsLoading) IsLoading = true;
                string lcRepseqno = string.Empty;

                SelectionCriteria(OptionType);
                EnableControls(false);
                DateTime ldtFrom = 
                    DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldtTo =
                    DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                objClient = ServiceFactory.CreateQuanevoDataClient();

                if (OptionType == "BranchHOBr1164")
                {
                    IsLoading = true;
                    grConCashSegCul.ItemsSource = null;
                    objClient.getJobbingDeliveryCompleted += new EventHandler<getJobbingDeliveryCompletedEventArgs>(objClient_getJobbingDeliveryCompleted);
                    // Besides the shared filters, the branch call sends the empty client filter, a
                    // literal 1, the firm code, the option and an empty sequence number.
                    objClient.getJobbingDeliveryAsync(objClientListCriteria.AngleSelection, tnEntireExchange, tcExchangeCode, tnBookType, tcBookType,
                        lnSettlementfrom, lnSettlementto, ldtFrom, ldtTo, _ClientFilter, 1, tcFirmFilter, OptionType, lcRepseqno);
                }
                else
                {
                    grConCashTrans.ItemsSource = null;
                    objClient.getCashPlustTransactionCompleted += new EventHandler<getCashPlustTransactionCompletedEventArgs>(objFinal_getCashPlustTransactionCompleted);
                    objClient.getCashPlustTransactionAsync(tnEntireExchange, tcExchangeCode, tnBookType, tcBookType, lnSettlementfrom, lnSettlementto,  ldtFrom, ldtTo, tnIgnoreFirmnumber, objClientListCriteria.AngleSelection, tnDataSessionId, CurrentCompany.BackEnd, tcMainstring, tcSubstring, tnIgnoreexchange, tchavingfilter, tcTransactiontype, tcFoTransactiontype, tlIgnorebroughtforward, _ClientFilter, tcFirmFilter, tcProductfilter, string.Empty, OptionType);
                }
            }
            catch (Exception e)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(e.Message, e.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loading is cleared and the editors re-enabled before the result is checked, so a failed
        /// call still unlocks the form. On success the server's file path is stored in the criteria
        /// and the rows are bound. On failure the grid keeps its previous rows.
        /// </summary>
        void objFinal_getCashPlustTransactionCompleted(object sender, getCashPlustTransactionCompletedEventArgs e)
        {
            listTransFinalDel = new List<CashTransactionSegSC>();
            IsLoading = false;
            EnableControls(true);
            if (DeCompressor.ErrorHandle(e.Error, string.Empty) && DeCompressor.Execute<List<CashTransactionSegSC>>(e.Result, out listTransFinalDel))
            {
                var lcFilePath = e.tcFullFilePath;
                objClientListCriteria.FileName = lcFilePath;
                grConCashSegCul.ItemsSource = listTransFinalDel;
            }
        }

        /// <summary>
        /// The grid is cleared before the result is checked, so a failed call leaves it empty. Rows
        /// come from the first container. An exception is shown with the code and method name, and
        /// focus returns to the exchange picker.
        /// </summary>
        void objClient_getJobbingDeliveryCompleted(object sender, getJobbingDeliveryCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                EnableControls(true);
                grConCashSegCul.ItemsSource = null;
                List<ListContainer> mList = null;
                if (DeCompressor.ErrorHandle(e.Error, "Message Box", cbcFirm) && DeCompressor.Execute(e.Result, e.Error, out mList))
                {
                    grConCashSegCul.ItemsSource = DeCompressor.Execute<List<getJobbingDeliverySC>>(mList[0].ListItem);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(string.Format("{0}~Error Description : {1}Method : {2}", "01", ex.Message, MethodBase.GetCurrentMethod().Name));
                Dispatcher.BeginInvoke(() => { cbcExchange.Focus(); });
            }
        }
        /// <summary>
        /// Works from the parameter because the constructor calls it before OptionType is assigned.
        /// </summary>
        private void GetTabHeading(string pOptionType)
        {
            string strHeading = string.Empty;
            strHeading = "Transaction Book for the Year";
            if (pOptionType == "BranchHOBr1164")
                strHeading = "Branch Wise Jobbing + Delivery Turnover Details";

            TabHeader = strHeading;
        }

        /// <summary>
        /// Applies the same heading rule to the stored OptionType.
        /// </summary>
        public string GetTitle()
        {
            string strHeading = "Transaction Book for the Year";
            if(OptionType == "BranchHOBr1164")
                    strHeading = "Branch Wise Jobbing + Delivery Turnover Details";
            return strHeading;
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the export proxy if one was created, detaches the completion handlers from the
        /// current client and aborts it, then detaches picker handlers and nulls controls, lists
        /// and strings. Afterwards every control reference is null, so this must be the last call
        /// made on the instance.
        /// </summary>
        public void Dispose()
        {
            if (_proxyaddon != null)
            {
                _proxyaddon.Abort();
                _proxyaddon = null;
            }
            if (objClient != null)
            {
                // Removing a delegate built from the same method and target drops one matching
                // subscription from the current client.
                objClient.getJobbingDeliveryCompleted -= new EventHandler<getJobbingDeliveryCompletedEventArgs>(objClient_getJobbingDeliveryCompleted);
                objClient.getCashPlustTransactionCompleted -= new EventHandler<getCashPlustTransactionCompletedEventArgs>(objFinal_getCashPlustTransactionCompleted);
                objClient.Abort();
                objClient = null;
            }

            cbcBookType.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcBookType.PopupClosed -= new ClosePopupEventHandler(cbcBookType_PopupOpened);
            cbcExchange.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            cbcFirm.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcCostCalc.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcMethod.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcSorting.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cboProduct.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);


            cbcBookType.ItemsSource = cbcExchange.ItemsSource = cbcCostCalc.ItemsSource = cbcMethod.ItemsSource = cbcSorting.ItemsSource = cboProduct.ItemsSource = cbcFirm.ItemsSource = null;
            cboProduct.DataContext = null;
            cbcBookType = cbcExchange = cbcCostCalc = cbcMethod = cbcSorting = null;
            cboProduct = cbcFirm = null;
            ctxtOpt = null;
            ddpFromDate.DataContext = ddpToDate.DataContext = null;
            ddpFromDate = ddpToDate = null;
            objClientListCriteria = null;
            if (listClients != null) { listClients.Clear(); listClients = null; }
            if (listFirmDetails != null) { listFirmDetails.Clear(); listFirmDetails = null; }
            if (listTransFinalDel != null) { listTransFinalDel.Clear(); listTransFinalDel = null; }

            lyoutgrp = lyoutGrp1 = null;
            lyoutPrd = lytCost = lytMethod = lytSorting = lblDateFrom = null;
            navCrudOK = null;

            // Columns and sources are cleared while the grid references are still valid; the
            // fields are nulled afterwards.
            grConCashSegCul.Columns.Clear();
            grConCashTrans.Columns.Clear();
            grConCashSegCul.ItemsSource = grConCashTrans.ItemsSource = null;
            grConCashSegCul = grConCashTrans = null;
            grVwCashSegment = grVwCashTrans = null;
            layoutGroup7 = null;

            _BookType = null;
            listProduct = null;

            OptionType = _ClientFilter = tcMainstring = tcSubstring = tcExchangeCode = tchavingfilter = tcTransactiontype = tcBookType
                = tcFirmFilter = tcProductfilter = tcFoTransactiontype = lcReportNo = null;

            tlIgnorebroughtforward = false;
            prgrBar1 = null;
            spnSettlement = spnSettleTo = null;
            lnSettlementto = lnSettlementfrom = tnIgnoreFirmnumber = tnMarkethistory = tnIgnoreExtra = 0;

            LayoutRoot.DataContext = this.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

        /// <summary>
        /// Setting this flag displays the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Each row gives an action name, its key text and a description. The rows are display text
        /// for the info grid and do not bind keys themselves.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> infoSource = new List<tbllds>();

            infoSource.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            infoSource.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(infoSource);
        }
    }
}
