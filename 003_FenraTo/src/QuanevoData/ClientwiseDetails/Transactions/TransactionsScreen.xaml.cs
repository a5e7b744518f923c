/*
 * Serves six report modes from one screen: client-wise, exchange-wise and scrip-wise transaction
 * lists, ageing running balance, and family-wise and branch-wise interest calculation. The
 * constructor maps its form-type string to FormType, relabels the embedded filter control, builds
 * the grid columns and seeds default dates, and most later methods branch on FormType. Browse and
 * Refresh build exchange query conditions or running-balance criteria, start an asynchronous
 * service call and bind the unpacked rows in a completion handler that detaches itself. The
 * IsBrowseClick field sends results to a search-box grid instead of the main grid. Print, Excel,
 * Email and GenIndividualPDF reuse the same criteria, and Dispose aborts the clients and drops all
 * references.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.Common;
using FenraTo.CustomControl;
using FenraTo.LDErrorWriter;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using tblld = Model.tblld;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using DevExpress.Xpf.Grid;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.QuanevoData.ClientwiseDetails.Transactions
{
    /// <summary>
    /// Client Wise Details - Transactions
    /// </summary>
    public partial class TransactionsScreen : BaseControl, IBaseControl
    {
        #region " - Variables - "

        /// <summary>
        /// Data-service client. CallTransactionForClient replaces it with a new instance on every
        /// run, so the completion handlers attached there belong to that run's instance and detach
        /// themselves when they fire.
        /// </summary>
        private QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Report client used only for email exports. EmailClicked creates it, and each of the two
        /// export completion handlers detaches from it.
        /// </summary>
        private MyServiceClient objReport = null;
        /// <summary>
        /// Duplex progress client. GenIndividualPDF creates it for the per-client PDF job, and
        /// Dispose aborts it and removes its completion handler.
        /// </summary>
        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        /// <summary>
        /// Client for recording which menu action ran. Several click handlers create a new one
        /// before logging, so this field holds the most recently created instance.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Static hook shared by every instance. The transaction completion handler invokes it with
        /// Completed so a dashboard can update its tab, and it is skipped while null.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator = null;

        /// <summary>
        /// Rows from the last transaction query. It is replaced with a new list rather than
        /// cleared, on each completion and on account change, so a grid bound to the old list keeps
        /// those rows until it is rebound.
        /// </summary>
        protected internal List<TransactionEntity> _listTransactionEntity;
        /// <summary>
        /// Rows from the last interest or running-balance query, used only by the ageing, family
        /// and branch forms.
        /// </summary>
        protected internal List<tblInterestCalculation> _listInterestCalculation;

        /// <summary>
        /// When set from outside, a transaction query whose error mentions that no transactions
        /// exist for the date ends quietly, without binding any grid.
        /// </summary>
        public bool IsDashBoard = false;

        /// <summary>
        /// Browse window, rebuilt on every Browse click. The completion handlers write into its
        /// grid only while IsBrowseClick is true.
        /// </summary>
        private SearchBox mSearchBox = null;

        NotionalProfitLossClientFile objNotionalProfitLossClientFile = null;
        public BaseDXWindow dxTransPrint = null;

        SearchBox generateCol = null;

        /// <summary>
        /// Market choices for the ageing form's combo. CallTransactionForClient turns the selected
        /// text into a market number from 1 to 4, in the order of this list.
        /// </summary>
        List<tblld> _Selectioncrit = new List<tblld>();
        /// <summary>
        /// Filter criteria for the transaction forms. It starts as LayoutRoot's DataContext, and
        /// Browse and Refresh replace this field with the filter control's own criteria object.
        /// </summary>
        protected internal NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria;
        /// <summary>
        /// Criteria for the interest forms. They are refilled from the filter control before each
        /// query and print, and are sent as they stand with an email export.
        /// </summary>
        protected internal RunningBalanceCriteria objRunningBalanceCriteria;
        /// <summary>
        /// Export status view, created once per screen and added as a tab each time
        /// GenIndividualPDF runs.
        /// </summary>
        DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();
        NotionalTxnPopup objTransactionPopup = null;

        EmailParameter _emailParam = null;
        BaseDXWindow _window = null;
        Common.SendEmailOptions objSendMailForm = null;
        /// <summary>
        /// Parts of the exchange-booktype text after splitting on semicolons. Each
        /// PrepareExchangeOption call overwrites it.
        /// </summary>
        private string[] _Exchanges;
        /// <summary>
        /// Sorting choices for the interest forms only. It stays null for transaction forms. Each
        /// entry pairs a label shown in the combo with the column name to sort on.
        /// </summary>
        public List<FinancialSorting> _listFinancialSorting = null;
        /// <summary>
        /// The client list passed to GenIndividualPDF. Progress events update its rows in place,
        /// matched by client code.
        /// </summary>
        private List<EmailLogGrid> _EmailLogStatus = null;
        private List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// When this is 1 and IsBillZoom is true, PrepareExchangeOption renames its filter columns
        /// to the clear-exchange set. It starts at 1 and is public.
        /// </summary>
        public int nCclposting = 1;
        /// <summary>
        /// Set by BrowseClicked and read by both query completion handlers to route rows to the
        /// browse grid, and reset there after use. Inside CallTransactionForClient, the parameter
        /// of the same name hides this field.
        /// </summary>
        bool IsBrowseClick = false;
        /// <summary>
        /// Copied from CallTransactionForClient's second argument. It switches the exchange filter
        /// columns and, on completion, keeps the account inputs locked instead of re-enabling the
        /// controls.
        /// </summary>
        private bool IsBillZoom = false;
        /// <summary>
        /// Set only by the three-argument constructor. For client-wise queries it switches the
        /// transaction type to 2 and renames the Sauda aliases to their ExSauda forms.
        /// </summary>
        private bool tlStockexchange = false;

        private string lcSelectedText = string.Empty;
        /// <summary>
        /// Code used as the main query filter for client, exchange, family, branch and ageing
        /// forms. Browse clears it and Refresh takes it from OOWNCODE. _ScripFilter plays the same
        /// role for scrip-wise.
        /// </summary>
        public string _ClientFilter = string.Empty;
        public string _ScripFilter = string.Empty;
        private string OptionType = string.Empty;
        /// <summary>
        /// Working buffer for PrepareExchangeOption. It holds the last built condition until the
        /// next call.
        /// </summary>
        string strInnerQuery = string.Empty;
        /// <summary>
        /// Pipe-separated column definitions built by GridColumnGenerator. The six strings are read
        /// as parallel lists and must stay aligned by position.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;

        /// <summary>
        /// Shared by PrintClicked and GetTitle, each of which resets it before choosing a title.
        /// The two pick different wording for some forms, for example Running Balance against
        /// Client Interest for ageing.
        /// </summary>
        private string _Title = string.Empty;

        public FormTypeName FormType { get; set; }

        /// <summary>
        /// The constructor's form-type string, kept for print, where it becomes OptionType, and for
        /// the exchange-wise check in GenIndividualPDF. Only the one-argument constructor sets it.
        /// </summary>
        private string lcOptionType = string.Empty;
        /// <summary>
        /// lcMainMenu, lcMenuName and lnMenuUniqueID are filled before each OptionHistoryAsync call
        /// and sent together as one history entry. A branch that skips one of them resends its
        /// previous value.
        /// </summary>
        private string lcMainMenu = string.Empty;
        private string lcMenuName = string.Empty;
        private int lnMenuUniqueID = 0;

        string strReoprtHeader = string.Empty;
        string lcStr = string.Empty;
        string _ExchangeDetails = string.Empty;
        /// <summary>
        /// Last filter conditions built by a client-wise query, one for the Sauda alias and one for
        /// Fosauda, or for their ExSauda forms when the stock-exchange flag is set.
        /// </summary>
        string PrepareExchangeSauda = string.Empty;
        public string PrepareExchangFoSauda = string.Empty;


        #endregion

        #region " - Constructor - "

        /// <summary>
        /// Order matters here. LableChange sets FormType from the string, and GridColumnGenerator,
        /// AddDefaultValues and every FormType check below read it. If the string matches none of
        /// LableChange's cases, FormType keeps its existing value and GridColumnGenerator falls
        /// through to the transaction layout.
        /// </summary>
        public TransactionsScreen(string _FormType)
        {
            InitializeComponent();
            // ShortCutBind runs while OptionType is still empty, so this constructor always shows
            // the full nine-entry shortcut list.
            ShortCutBind();

            objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            objRunningBalanceCriteria = new RunningBalanceCriteria();

            _listTransactionEntity = new List<TransactionEntity>();
            // Only this constructor records the form-type string on the criteria and in
            // lcOptionType. Print and PDF generation read them later.
            objNotPrfLossFilterCriteria.OptionType = _FormType;
            lcOptionType = _FormType;
            LableChange(_FormType);
            // Column Generation...
            GridColumnGenerator();
            ButtonFuncCall();
            AddDefaultValues();

            // The filter control's two toolbars are handed to the base class as the current action
            // controls.
            _CurrActionControl = cntrlSettlementWiseCodes.navCrud;
            _CurrActionControl1 = cntrlSettlementWiseCodes.navCrudOK;
            cntrlSettlementWiseCodes.ButtonOkClick += new SettlementWiseCodes.OkClick(cntrlSettlementWiseCodes_ButtonOkClick);
            // The focus call is queued on the dispatcher instead of run now, so it happens after
            // the constructor has returned.
            Dispatcher.BeginInvoke((Action)(() => cntrlSettlementWiseCodes.dtTransaction.Focus()));

            // All six form types set by LableChange show the alternate lookup ctxtAccCode in place
            // of txtAccCode.
            if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise || FormType == FormTypeName.BrExchWise || FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
            {
                cntrlSettlementWiseCodes.ctxtAccCode.Visibility = Visibility.Visible;
                cntrlSettlementWiseCodes.txtAccCode.Visibility = Visibility.Collapsed;
            }

            // Each form type gets its own fixed grid report code. The values are identifiers and
            // are not derived here.
            if (FormType == FormTypeName.BrClientWise)
            {
                dgvTransactions.ReportCode = "159";
            }
            else if (FormType == FormTypeName.BrScripWise)
            {
                dgvTransactions.ReportCode = "343";
            }
            else if (FormType == FormTypeName.BrExchWise)
            {
                dgvTransactions.ReportCode = "344";
            }
            else if (FormType == FormTypeName.BrAgeing)
            {
                dgvTransactions.ReportCode = "342";
            }
            else if (FormType == FormTypeName.BrIntFamily)
            {
                dgvTransactions.ReportCode = "751";
            }
            else if (FormType == FormTypeName.BrIntBranch)
            {
                dgvTransactions.ReportCode = "468";
            }
        }

        /// <summary>
        /// Constructor that takes an option type and the stock-exchange flag. OptionType is stored
        /// before ShortCutBind, so ClientBill trims the shortcut list. Unlike the one-argument
        /// constructor, it leaves lcOptionType empty and does not copy the form string onto the
        /// criteria.
        /// </summary>
        public TransactionsScreen(string _FormType, string OptType, bool tlStockexchange)
        {
            InitializeComponent();
            this.tlStockexchange = tlStockexchange;
            OptionType = OptType;
            ShortCutBind();

            objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            objRunningBalanceCriteria = new RunningBalanceCriteria();

            _listTransactionEntity = new List<TransactionEntity>();
            LableChange(_FormType);
            // Column Generation...
            GridColumnGenerator();
            ButtonFuncCall();
            AddDefaultValues();

            _CurrActionControl = cntrlSettlementWiseCodes.navCrud;
            _CurrActionControl1 = cntrlSettlementWiseCodes.navCrudOK;
            cntrlSettlementWiseCodes.ButtonOkClick += new SettlementWiseCodes.OkClick(cntrlSettlementWiseCodes_ButtonOkClick);
            Dispatcher.BeginInvoke((Action)(() => cntrlSettlementWiseCodes.dtTransaction.Focus()));

            // In this constructor only the client-wise form swaps in the alternate lookup and gets
            // a report code. Other forms keep txtAccCode and no report code.
            if (FormType == FormTypeName.BrClientWise)
            {
                cntrlSettlementWiseCodes.ctxtAccCode.Visibility = Visibility.Visible;
                cntrlSettlementWiseCodes.txtAccCode.Visibility = Visibility.Collapsed;
            }

            if (FormType == FormTypeName.BrClientWise)
            {
                dgvTransactions.ReportCode = "159";
            }
        }

        #endregion

        #region " - Property - "

        /// <summary>
        /// Exposes the start-date editor as the control to focus first, the same one both
        /// constructors focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return cntrlSettlementWiseCodes.dtTransaction;
            }
        }

        #endregion

        #region " - Methods - "

        /// <summary>
        /// Maps the form-type string to FormTypeName and writes the same value to FormType, to the
        /// filter control's criteria and to the control itself. It then relabels and reshapes the
        /// filter control for that form. Example: brScripWiseD266 gives BrScripWise, so the code
        /// label reads Scrip Code and the lookup popup is capped at 350. An unmatched string
        /// assigns nothing, and the relabelling then follows whatever FormType already holds.
        /// </summary>
        private void LableChange(string _FormType)
        {
            switch (_FormType)
            {
                case "brClientWise203":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrClientWise;
                    break;
                case "brStockExcha170":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrExchWise;
                    break;
                case "brScripWiseD266":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrScripWise;
                    break;
                case "brAgeingAnal224":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrAgeing;
                    break;
                case "brPersonalAd2643":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrIntFamily;
                    break;
                case "brPersonalAd2644":
                    FormType = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.FormType = cntrlSettlementWiseCodes.FormType = FormTypeName.BrIntBranch;
                    break;
            }

            if (FormType == FormTypeName.BrExchWise)
            {
                cntrlSettlementWiseCodes.lcAcccode.Label = "Exchange Code";
                cntrlSettlementWiseCodes.txtAccName.NullText = "Exchange Name";
                cntrlSettlementWiseCodes.txtAccCode.ShowTemplate = MyLookUp.TemplateList.ScripsCodes;
                cntrlSettlementWiseCodes.txtAccCode.PopupMaxWidth = 450;
            }
            else if (FormType == FormTypeName.BrScripWise)
            {
                cntrlSettlementWiseCodes.lcAcccode.Label = "Scrip Code";
                cntrlSettlementWiseCodes.txtAccName.NullText = "Scrip Name";
                cntrlSettlementWiseCodes.txtAccCode.ShowTemplate = MyLookUp.TemplateList.ScripsName;
                cntrlSettlementWiseCodes.txtAccCode.PopupMaxWidth = 350;
            }
            else if (FormType == FormTypeName.BrClientWise)
            {
                cntrlSettlementWiseCodes.txtAccCode.PopupMaxWidth = 750;
            }
            else if (FormType == FormTypeName.BrAgeing)
            {
                // Ageing hides the exchange picker, shows the end date and selection list, renames
                // the first date to Start Date, stacks the layout vertically and shows the market
                // combo.
                cntrlSettlementWiseCodes.IsShowExchangeBooktype = false;
                cntrlSettlementWiseCodes.IsShowEndDate = true;
                cntrlSettlementWiseCodes.IsShowSelection = true;
                cntrlSettlementWiseCodes.layoutItem1.Label = "Start Date";
                cntrlSettlementWiseCodes.lytDown.Orientation = Orientation.Vertical;
                cntrlSettlementWiseCodes.lygAcctDetails.VerticalAlignment = VerticalAlignment.Bottom;
                cntrlSettlementWiseCodes.lygButtons.HorizontalAlignment = HorizontalAlignment.Left;
                cntrlSettlementWiseCodes.lcallmarkets.Visibility = Visibility.Visible;
                // The list is rebuilt on every call. With SelectedIndex 0, All Market is
                // preselected, so an untouched combo gives market type 1.
                _Selectioncrit = new List<tblld>();
                _Selectioncrit.Add(new tblld { Str1 = "All Market" });
                _Selectioncrit.Add(new tblld { Str1 = "Cash Market" });
                _Selectioncrit.Add(new tblld { Str1 = "Derivatives Market" });
                _Selectioncrit.Add(new tblld { Str1 = "Currency Market" });
                cntrlSettlementWiseCodes.cboallmarkets.DisplayMember = "Str1";
                cntrlSettlementWiseCodes.cboallmarkets.ValueMember = "Str1";
                cntrlSettlementWiseCodes.cboallmarkets.ItemsSource = _Selectioncrit;
                cntrlSettlementWiseCodes.cboallmarkets.SelectedIndex = 0;
            }
            else if (FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
            {
                // Family and branch forms differ only in labels. Apart from that, they take the
                // ageing layout without making the market combo visible, and they left-align the
                // grid.
                if (FormType == FormTypeName.BrIntFamily)
                {
                    cntrlSettlementWiseCodes.lcAcccode.Label = "Family Code";
                    cntrlSettlementWiseCodes.ctxtAccCode.NullText = "Family Code";
                    cntrlSettlementWiseCodes.txtAccName.NullText = "Family Name";
                }
                else
                {
                    cntrlSettlementWiseCodes.lcAcccode.Label = "Branch Code";
                    cntrlSettlementWiseCodes.ctxtAccCode.NullText = "Branch Code";
                    cntrlSettlementWiseCodes.txtAccName.NullText = "Branch Name";
                }
                cntrlSettlementWiseCodes.IsShowExchangeBooktype = false;
                cntrlSettlementWiseCodes.IsShowEndDate = true;
                cntrlSettlementWiseCodes.IsShowSelection = true;
                cntrlSettlementWiseCodes.layoutItem1.Label = "Start Date";
                cntrlSettlementWiseCodes.lytDown.Orientation = Orientation.Vertical;
                cntrlSettlementWiseCodes.lygAcctDetails.VerticalAlignment = VerticalAlignment.Bottom;
                cntrlSettlementWiseCodes.lygButtons.HorizontalAlignment = HorizontalAlignment.Left;
                gridTransactions.HorizontalAlignment = HorizontalAlignment.Left;
            }
        }

        /// <summary>
        /// Seeds the criteria before the screen is used. Interest forms start from the company's
        /// financial-year start and get the sorting list, while transaction forms start from the
        /// system date. Both date strings must be in dd/MM/yyyy form, because ParseExact throws
        /// otherwise and neither constructor catches it.
        /// </summary>
        private void AddDefaultValues()
        {
            objNotPrfLossFilterCriteria.FormType = this.FormType;
            if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
            {
                _listFinancialSorting = new List<FinancialSorting>();
                // SortingField is the column name the sort uses, and SortingBy is the label the
                // combo shows.
                _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
                _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Codewise", SortingField = "CCLIENTCODE" });
                _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Branch-Alphabetical", SortingField = "BRCODE" });
                cntrlSettlementWiseCodes.cboSorting.ItemsSource = _listFinancialSorting;
                objNotPrfLossFilterCriteria.TransactionDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                if (FormType == FormTypeName.BrAgeing)
                {
                    // Ageing also writes the start date into the filter control's criteria,
                    // because Browse and Refresh later replace objNotPrfLossFilterCriteria with
                    // that object.
                    cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.TransactionDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                }
                cntrlSettlementWiseCodes.butDateSearchClick.Visibility = Visibility.Collapsed;
                cntrlSettlementWiseCodes.navCrud.EnableButton(ButtonType.CreateSingleExcelFile, true);
                // SortingBy is read from the combo text here and again before each query, so the
                // later read wins.
                objRunningBalanceCriteria.ReportType = "File";
                objRunningBalanceCriteria.SortingBy = cntrlSettlementWiseCodes.cboSorting.Text;
            }
            else
            {
                objNotPrfLossFilterCriteria.TransactionDate = DateTime.ParseExact(CurrentCompany.sysDate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }

            // LayoutRoot keeps this object as its DataContext. Browse and Refresh later reassign
            // the field but do not rebind LayoutRoot.
            LayoutRoot.DataContext = this.objNotPrfLossFilterCriteria;
        }

        /// <summary>
        /// Rebuilds gridTransactions' columns for the current FormType from six pipe-separated
        /// strings: header, field name, Y/N visibility, width, data type and Y/N summary, matched
        /// by position. Adding a column means inserting one entry at the same place in every
        /// string. Errors are shown to the user rather than thrown.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Clearing first means a repeated call replaces the columns instead of adding to
                // them.
                gridTransactions.Columns.Clear();

                if (FormType == FormTypeName.BrAgeing)
                {
                    FieldHeader = "Date|Product Code|Debit|Credit|Balance|No. of Days|Debit Interest %|Credit Interest %|Interest Amount|Actual Ledger Debit|Actual Ledger Credit|Payment Stop Dr|Payment Stop Cr|EPI Credit|Collateral Credit|Margin Debit|Pledge Stock Credit|EPI Debit|Actual Ledger Balance|Total Pledge Stock|Ledger Running Bal.";
                    FieldName = "DTRANDATE|NPRODUCTCODE|NDRLEDBALANCE|NCRLEDBALANCE|NLEDBALANCE|NNOOFDAYS|NCHARGEINTEREST|NCREDITINTEREST|NINTEREST|NACTUALLEDGERDEBIT|NACTUALLEDGERCREDIT|NPAYSTOPDEBIT|NPAYSTOPCREDIT|NEPICREDIT|NCOLLATERALCREDIT|NMARGINDEBIT|NPLEDGESTOCKCREDIT|NEPIDEBIT|NACTUALLEDBALANCE|NPLEDGETSTOCK|nLedrunningbalance";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                    ColumnWidth = "80|80|110|110|100|100|100|110|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    DataType = "DT|N|N2|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    ColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // A temporary SearchBox generates the columns and is disposed when the using
                    // block ends. generateCol still holds the reference afterwards.
                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridTransactions);
                    }
                }
                else if (FormType == FormTypeName.BrIntFamily)
                {
                    FieldHeader = "Date|Product Code|Debit|Credit|Balance|No. of Days|Debit Interest %|Credit Interest %|Interest Amount|Branch Code|Branch Name|Family Code|Family Name";
                    FieldName = "DTRANDATE|NPRODUCTCODE|NDRLEDBALANCE|NCRLEDBALANCE|NLEDBALANCE|NNOOFDAYS|NCHARGEINTEREST|NCREDITINTEREST|NINTEREST|CBRCODE|CBRANCHNAME|CFAMILYCODE|CFAMILYNAME";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                    ColumnWidth = "80|80|110|110|100|100|100|110|100|100|100|100|100";
                    DataType = "DT|N|N2|N2|N2|N|N2|N2|N2|C|C|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N|N|N";
                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridTransactions);
                    }
                }
                else if (FormType == FormTypeName.BrIntBranch)
                {
                    FieldHeader = "Date|Product Code|Debit|Credit|Balance|No. of Days|Debit Interest %|Credit Interest %|Interest Amount|Branch Code|Branch Name";
                    FieldName = "DTRANDATE|NPRODUCTCODE|NDRLEDBALANCE|NCRLEDBALANCE|NLEDBALANCE|NNOOFDAYS|NCHARGEINTEREST|NCREDITINTEREST|NINTEREST|CBRCODE|CBRANCHNAME";
                    ColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                    ColumnWidth = "80|80|110|110|100|100|100|110|100|100|100";
                    DataType = "DT|N|N2|N2|N2|N|N2|N2|N2|C|C";
                    ColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N";
                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridTransactions);
                    }
                }
                else
                {
                    // Transaction forms share a layout that totals 51 entries per string, built up
                    // in blocks. The block boundaries differ between strings, so alignment has to
                    // be checked on the totals.
                    FieldHeader = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                    FieldHeader += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                    FieldHeader += "Product Code|Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|Multiplier|/ Price|";
                    FieldHeader += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                    FieldHeader += "Tradeable Lot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|BS|";
                    FieldHeader += "TT|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|CTCL Terminal|";
                    FieldHeader += "Quantity|Market Rate|Net Rate|Brokerage|Brok Contract|Value Brokerage|Amount|Trading Member Code|Ctcl Order Number|Lot Qty|Internal Bookcode";
                    FieldName = "TermCode|BrCode|Family|SubCode|SubFamily|";
                    FieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                    FieldName += "ProductCode|TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Specialind|Multiplier|StrikePrice|";
                    FieldName += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                    FieldName += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|BuySell|";
                    FieldName += "Saudatype|OrderNumber|OrderTime|TradeNumber|TradeTime|STerminal|CtclTerminalID|";
                    FieldName += "Quantity|MarketRate|NetRate|TotalBrok|BrokPerContarct|ValueBrokerage|Amount|TradingMemberCode|CtclOrderNumber|nlot|CINTERNALBOOKCODE";

                    ColumnVisible = "N|N|N|N|N|";
                    ColumnVisible += "N|N|N|N|";
                    // Scrip-wise hides Scrip Code and Scrip Name and shows Client Code and Client
                    // Name, and the other forms do the reverse. Both variants cover the twelve
                    // columns from Product Code to / Price.
                    if (FormType == FormTypeName.BrScripWise)
                        ColumnVisible += "N|N|Y|Y|Y|N|N|Y|Y|Y|Y|Y|";
                    else
                        ColumnVisible += "N|N|Y|Y|Y|Y|Y|N|N|Y|Y|Y|";
                    ColumnVisible += "Y|N|N|N|N|";
                    ColumnVisible += "N|N|N|N|N|Y|Y|";
                    ColumnVisible += "Y|Y|Y|Y|Y|Y|Y|";
                    ColumnVisible += "Y|Y|Y|N|N|N|Y|N|N|N|N";

                    ColumnWidth = "80|80|80|80|80|";
                    ColumnWidth += "80|80|80|80|";
                    ColumnWidth += "80|80|90|80|87|80|150|80|150|40|70|70|";
                    ColumnWidth += "30|80|80|80|80|";
                    ColumnWidth += "80|80|80|80|80|80|40|";
                    ColumnWidth += "40|120|100|120|100|80|100|";
                    ColumnWidth += "100|100|100|100|100|100|100|100|100|80|80";

                    DataType = "C|C|C|C|C|";
                    DataType += "C|C|C|C|";
                    DataType += "N|D|C|C|C|C|C|C|C|N|C|N4|";
                    DataType += "C|C|N|N|N|";
                    DataType += "C|N|N|N|N|DT|C|";
                    DataType += "C|C|C|C|C|C|C|";
                    DataType += "N|N4|N4|N2|N2|N2|N2|C|C|N|C";

                    ColumnSummary = "N|N|N|N|N|";
                    ColumnSummary += "N|N|N|N|";
                    ColumnSummary += "N|N|N|N|N|N|N|N|N|N|N|";
                    ColumnSummary += "N|N|N|N|N|";
                    ColumnSummary += "N|N|N|N|N|N|N|";
                    ColumnSummary += "N|N|N|N|N|N|N|N|";
                    ColumnSummary += "Y|N|N|N|Y|Y|Y|N|N|Y|N";

                    // Scrip-wise adds 25 hierarchy name and code columns. The base strings end
                    // without a separator, so each addition begins with a pipe.
                    if (FormType == FormTypeName.BrScripWise)
                    {
                        FieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name";
                        FieldHeader += "|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name";
                        FieldHeader += "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                        FieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname";
                        FieldName += "|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname";
                        FieldName += "|Cteammanagercode|Cteammanagername|Cregioncode|Cregionname|Czonalcode|Czonalname|Cbranchname";
                        ColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        ColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";
                        DataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        ColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }

                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridTransactions);
                    }
                    // Columns are looked up by field name, so these three names must exist in
                    // FieldName. Optiontype and StrikePrice share one template.
                    gridTransactions.Columns["Optiontype"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                    gridTransactions.Columns["StrikePrice"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                    gridTransactions.Columns["Saudatype"].DisplayTemplate = this.Resources["TransactionTypeColumn1"] as ControlTemplate;
                    // An expiry date equal to DateTime.MinValue is treated as null and shown as
                    // empty text.
                    gridTransactions.Columns["ExpiryDate"].EditSettings.NullValue = DateTime.MinValue;
                    gridTransactions.Columns["ExpiryDate"].EditSettings.NullText = "";
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Turns the filter control's exchange selection into a query condition on table alias
        /// _Alias. Each kept Exchange-BookType-Settlement entry adds an Exchcode, Egroup and Vallan
        /// clause ending in or. The last or is trimmed and the whole is wrapped as ' and ( ... ) '.
        /// Values pass through Helper.SqlText and Helper.SqlNumber. The result is empty when no
        /// entry qualifies or FormType is an interest form, and it is also left in strInnerQuery.
        /// </summary>
        public string PrepareExchangeOption(string _Alias)
        {
            strInnerQuery = string.Empty;
            // An empty selection text splits into one empty entry, which has no dash and adds
            // nothing.
            _Exchanges = cntrlSettlementWiseCodes.cboExchangeBooktypeText.Split(';');
            if (_Exchanges.Length > 0)
            {
                foreach (string _parts in _Exchanges)
                {
                    // Entries with fewer than two dash parts are skipped. Part 0 is the exchange
                    // code, part 1 the book type and part 2 the settlement number.
                    String[] spearator = _parts.Split('-');
                    if (spearator.Length > 1)
                    {
                        // For client and scrip forms, the alias picks the side. Sauda keeps every
                        // entry whose book type is not FU, YF, YA or FB, and any other alias keeps
                        // only those four. Example: X-A-5;X-FU-7 gives the A clause for Sauda and
                        // the FU clause for Fosauda.
                        if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                        {
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                if (spearator[1].Trim() != "FU" && spearator[1].Trim() != "YF" 
                                    && spearator[1].Trim() != "YA" && spearator[1].Trim() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, Helper.SqlText(spearator[0]), _Alias, Helper.SqlText(spearator[1]), _Alias, Helper.SqlNumber(spearator[2]));
                            }
                            else
                            {
                                if (spearator[1].Trim() == "FU" || spearator[1].Trim() == "YF" ||
                                    spearator[1].Trim() == "YA" || spearator[1].Trim() == "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, Helper.SqlText(spearator[0]), _Alias, Helper.SqlText(spearator[1]), _Alias, Helper.SqlNumber(spearator[2]));
                            }
                        }
                        else if (FormType == FormTypeName.BrExchWise)
                        {
                            // Exchange-wise applies the same split but compares the alias against
                            // EXSAUDA, the upper-case form of the exSauda alias
                            // CallTransactionForClient passes.
                            if (_Alias.ToUpperInvariant() == "EXSAUDA")
                            {
                                if (spearator[1].Trim() != "FU" && spearator[1].Trim() != "YF" && spearator[1].Trim() != "YA" && spearator[1].Trim() != "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, Helper.SqlText(spearator[0]), _Alias, Helper.SqlText(spearator[1]), _Alias, Helper.SqlNumber(spearator[2]));
                            }
                            else
                            {
                                if (spearator[1].Trim() == "FU" || spearator[1].Trim() == "YF" || spearator[1].Trim() == "YA" || spearator[1].Trim() == "FB")
                                    strInnerQuery += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                    _Alias, Helper.SqlText(spearator[0]), _Alias, Helper.SqlText(spearator[1]), _Alias, Helper.SqlNumber(spearator[2]));
                            }
                        }
                    }
                }
                // Substring drops the trailing or (two characters). The leading ' and ' lets the
                // caller append the result directly to an existing condition.
                if (strInnerQuery.Length > 0) strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
            }

            // In bill-zoom mode with nCclposting at 1, the same clauses point at the
            // clear-exchange columns. Replace works on the text and keeps the alias prefix, so
            // Sauda.Exchcode becomes Sauda.cClearexchcode.
            if (nCclposting == 1 && IsBillZoom && !string.IsNullOrWhiteSpace(strInnerQuery))
                strInnerQuery = strInnerQuery.Replace(".Exchcode", ".cClearexchcode").Replace(".Egroup", ".Cclearbooktypecode").Replace(".Vallan", ".nClearvallan");
            return strInnerQuery;
        }

        /// <summary>
        /// Configures the browse window's columns for the current FormType through six parallel
        /// arrays. Each array's declared size must equal its initializer count, so the compiler
        /// checks the length but not the alignment. Entries still pair by position across the six
        /// calls.
        /// </summary>
        private void CreateBrowseWindow()
        {
            mSearchBox.SearchTitle = "Browse Transactions Data";

            // Ageing browse lists 57 columns: the client and hierarchy fields, the interest
            // results and the ledger detail columns. Only the first three and the nine columns
            // from Date to Interest Amount are visible.
            if (FormType == FormTypeName.BrAgeing)
            {
                mSearchBox.SetFieldHeader(new String[57]{"Client Code","Client Name","Branch Code","Family","Sub Family","Sub Code","Terminal Code","Dealer Code","Introducer Code","Team Leader","Relationship Code","Date","Product Code","Debit","Credit","Balance","No. of Days","Debit Interest %","Credit Interest %","Interest Amount","Family Name","Subfamily Name","Dealer Name","Teamleader Name","Introducer Name","Relationship Name","Nationalhead Code","Nationalhead Name","Regionalhead Code","Regionalhead Name","Regionalmanager Code","Regionalmanager Name","Areamanager Code","Areamanager Name","Branchmanager Code","Branchmanager Name","Clusterhead Code","Clusterhead Name","Teammanager Code","Teammanager Name","Region Code","Region Name","Zonal Code","Zonal Name","Branch Name", "Actual Ledger Debit", "Actual Ledger Credit", "Payment Stop Dr", 
            "Payment Stop Cr", "EPI Credit", "Collateral Credit", "Margin Debit", "Pledge Stock Credit", "EPI Debit", "Actual Ledger Balance", "Total Pledge Stock", "Ledger Running Bal."});

                mSearchBox.SetFieldName(new String[57]{"CCLIENTCODE","FIBSACCT","BRCODE","FAMILY","SUBFAMILY","SUBCODE","CTERMCODE","DEALERCODE","CINTRODUCERCODE","CTEAMLEADER","CRELATIONSHIPCODE","DTRANDATE","NPRODUCTCODE","NDRLEDBALANCE","NCRLEDBALANCE","NLEDBALANCE","NNOOFDAYS","NCHARGEINTEREST","NCREDITINTEREST","NINTEREST","Cfamilyname","Csubfamilyname","Cdealername","Cteamleadername","Cintroducername","Crelationshipname","Cnationalheadcode","Cnationalheadname","Cregionalheadcode","Cregionalheadname","Cregionalmanagercode","Cregionalmanagername","Careamanagercode","Careamanagername","Cbranchmanagercode","Cbranchmanagername","Cclusterheadcode","Cclusterheadname","Cteammanagercode","Cteammanagername","Crocode","Croname","Czocode","Czoname","Cbranchname",
            "NACTUALLEDGERDEBIT", "NACTUALLEDGERCREDIT", "NPAYSTOPDEBIT", "NPAYSTOPCREDIT", "NEPICREDIT", "NCOLLATERALCREDIT", "NMARGINDEBIT", "NPLEDGESTOCKCREDIT", "NEPIDEBIT", "NACTUALLEDBALANCE", "NPLEDGETSTOCK", "nLedrunningbalance"});

                mSearchBox.SetDataType(new String[57]{"C","C","C","C","C","C","C","C","C","C","C","D","N","N2","N2","N2","N","N2","N2","N2",
                    "C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C","C",
                    "N2","N2","N2","N2","N2","N2","N2","N2","N2","N2","N2","N2"});

                mSearchBox.SetColumnVisible(new String[57]{"Y","Y","Y","N","N","N","N","N","N","N","N","Y","Y","Y","Y","Y","Y","Y","Y","Y",
                    "N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N",
                    "N","N","N","N","N","N","N","N","N","N","N","N"});

                mSearchBox.SetColumnSummary(new String[57]{"N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","Y",
                    "N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N","N",
                    "Y","Y","Y","Y","Y","Y","Y","Y","Y","Y","Y","N"});

                mSearchBox.SetColumnWidth(new String[57]{"90","220","80","80","80","80","80","80","80","80","80","80","80","80","80","80","80","80","80","80",
                    "100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100","100",
                    "100","100","100","100","100","100","100","100","100","100","100","100"});
            }
            else if (FormType == FormTypeName.BrIntFamily)
            {
                // Family browse shows all 13 columns, and only Balance carries a summary. Branch
                // browse below is the same without the two family columns.
                mSearchBox.SetFieldHeader(new String[13] { "Date", "Family Code", "Family Name", "Branch Code", "Branch Name", "Product Code", "Debit", "Credit", "Balance", "No. of Days", "Debit Interest %", "Credit Interest %", "Interest Amount" });
                mSearchBox.SetFieldName(new String[13] { "DTRANDATE", "FAMILY", "Cfamilyname", "BRCODE", "Cbranchname", "NPRODUCTCODE", "NDRLEDBALANCE", "NCRLEDBALANCE", "NLEDBALANCE", "NNOOFDAYS", "NCHARGEINTEREST", "NCREDITINTEREST", "NINTEREST" });
                mSearchBox.SetDataType(new String[13] { "DT", "C", "C", "C", "C", "N", "N2", "N2", "N2", "N", "N2", "N2", "N2" });
                mSearchBox.SetColumnVisible(new String[13] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new String[13] { "N", "N", "N", "N", "N", "N", "N", "N", "Y", "N", "N", "N", "N" });
                mSearchBox.SetColumnWidth(new String[13] { "80", "100", "180", "100", "180", "80", "110", "110", "100", "100", "100", "110", "100" });
            }
            else if (FormType == FormTypeName.BrIntBranch)
            {
                mSearchBox.SetFieldHeader(new String[11] { "Date", "Branch Code", "Branch Name", "Product Code", "Debit", "Credit", "Balance", "No. of Days", "Debit Interest %", "Credit Interest %", "Interest Amount" });
                mSearchBox.SetFieldName(new String[11] { "DTRANDATE", "BRCODE", "Cbranchname", "NPRODUCTCODE", "NDRLEDBALANCE", "NCRLEDBALANCE", "NLEDBALANCE", "NNOOFDAYS", "NCHARGEINTEREST", "NCREDITINTEREST", "NINTEREST" });
                mSearchBox.SetDataType(new String[11] { "DT", "C", "C", "N", "N2", "N2", "N2", "N", "N2", "N2", "N2" });
                mSearchBox.SetColumnVisible(new String[11] { "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y" });
                mSearchBox.SetColumnSummary(new String[11] { "N", "N", "N", "N", "N", "N", "N", "N", "Y", "N", "N" });
                mSearchBox.SetColumnWidth(new String[11] { "80", "100", "180", "80", "110", "110", "100", "100", "100", "110", "100" });
            }
            else
            {
                // Transaction forms split here. Exchange-wise uses 51 columns, while client-wise
                // and scrip-wise use 76, the extra 25 being the hierarchy name and code columns
                // before Lot Qty.
                if (FormType == FormTypeName.BrExchWise)
                {
                    // Headers pair with field names by position. In exchange-wise mode, Exchange
                    // Code and Stock Exchange Name therefore label the ClientCode and ClientName
                    // fields.
                    mSearchBox.SetFieldHeader(new String[51]{"Terminal Code","Branch Code","Family","Sub Code","Sub Family","Dealer Code","Team Leader","Introducer Code","Relationship Code","Product Code",
                    "Transaction Date","Exchange Code","Stock Exchange Name","Scrip code","Scrip Name","Exchange","BookType","Settlement","*","/ Price",
                    "OT","Instruction Type","Base Unit","Unit Of Measurement","Unit Of Trading","Tradeable Lot","Price Numerator","Price Denominator","General Numerator","General DeNominator",
                    "Expiry Date","BS","Operation","TT","IE","Order Number","Order Time","Trade Number","Trade Time","Terminal Code",
                    "CTCL Terminal","Quantity","Market Rate","Net Rate","Brok Contract","Value Brokerage","Amount","Trading Member Code","Ctcl Order Number","Lot Qty",
                    "Internal Bookcode"});
                }
                else
                {
                    if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                    {
                        mSearchBox.SetFieldHeader(new String[76]{"Terminal Code","Branch Code","Family","Sub Code","Sub Family","Dealer Code","Team Leader","Introducer Code","Relationship Code","Product Code",
                            "Transaction Date","Client Code","Client Name","Scrip code","Scrip Name","Exchange","BookType","Settlement","*","/ Price",
                            "OT","Instruction Type","Base Unit","Unit Of Measurement","Unit Of Trading","TradeablLot","Price Numerator","Price Denominator","General Numerator","General DeNominator",
                            "Expiry Date","BS","Operation","TT","IE","Order Number","Order Time","Trade Number","Trade Time","Terminal Code",
                            "CTCL Terminal","Quantity","Market Rate","Net Rate","Brok Contract","Value Brokerage","Amount","Trading Member Code","Ctcl Order Number","Family Name",
                            "Subfamily Name","Dealer Name","Teamleader Name","Introducer Name","Relationship Name","Nationalhead Code","Nationalhead Name","Regionalhead Code","Regionalhead Name","Regionalmanager Code",
                            "Regionalmanager Name","Areamanager Code","Areamanager Name","Branchmanager Code","Branchmanager Name","Clusterhead Code","Clusterhead Name","Teammanager Code","Teammanager Name","Region Code",
                            "Region Name","Zonal Code","Zonal Name","Branch Name","Lot Qty","Internal Bookcode"});
                    }
                }

                if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                {
                    mSearchBox.SetFieldName(new String[76]{"TermCode","BrCode","Family","SubCode","SubFamily","DealerCode","TeamLeader","IntroCode","RelationCode","ProductCode",
                        "TransactionDate","ClientCode","ClientName","ScripCode","ScripName","ExchangeName","BookType","Settlement","Multiplier","StrikePrice",
                        "Optiontype","InstructionType","BaseUnit","UnitOfMeasurement","UnitOfTrading","TradeablLot","PriceNumerator","PriceDenominator","GeneralNumerator","GeneralDeNominator",
                        "ExpiryDate","BuySell","Operation","Saudatype","Specialind","OrderNumber","OrderTime","TradeNumber","TradeTime","STerminal",
                        "CtclTerminalID","Quantity","MarketRate","NetRate","BrokPerContarct","ValueBrokerage","Amount","TradingMemberCode","CtclOrderNumber",
                        "Cfamilyname","Csubfamilyname","Cdealername","Cteamleadername","Cintroducername","Crelationshipname","Cnationalheadcode","Cnationalheadname","Cregionalheadcode","Cregionalheadname",
                        "Cregionalmanagercode","Cregionalmanagername","Careamanagercode","Careamanagername","Cbranchmanagercode","Cbranchmanagername","Cclusterheadcode","Cclusterheadname",
                        "Cteammanagercode","Cteammanagername","Cregioncode","Cregionname","Czonalcode","Czonalname","Cbranchname",
                        "nlot","CINTERNALBOOKCODE"});
                }
                else
                {
                    mSearchBox.SetFieldName(new String[51]{"TermCode","BrCode","Family","SubCode","SubFamily","DealerCode","TeamLeader","IntroCode","RelationCode","ProductCode",
                        "TransactionDate","ClientCode","ClientName","ScripCode","ScripName","ExchangeName","BookType","Settlement","Multiplier","StrikePrice",
                        "Optiontype","InstructionType","BaseUnit","UnitOfMeasurement","UnitOfTrading","TradeablLot","PriceNumerator","PriceDenominator","GeneralNumerator","GeneralDeNominator",
                        "ExpiryDate","BuySell","Operation","Saudatype","Specialind","OrderNumber","OrderTime","TradeNumber","TradeTime","STerminal",
                        "CtclTerminalID","Quantity","MarketRate","NetRate","BrokPerContarct","ValueBrokerage","Amount","TradingMemberCode","CtclOrderNumber",
                        "nlot","CINTERNALBOOKCODE"});
                }

                if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                {
                    mSearchBox.SetDataType(new String[76]{"C","C","C","C","C","C","C","C","C","N",
                        "D","C","C","C","C","C","C","C","N","N4",
                        "C","C","N","N","N","C","N","N","N","N",
                        "D","C","C","C","C","C","C","C","C","C",
                        "C","N","N4","N4","N2","N2","N2","C","C","C",
                        "C","C","C","C","C","C","C","C","C","C",
                        "C","C","C","C","C","C","C","C","C","C",
                        "C","C","C","C","N","C"});
                }
                else
                {
                    mSearchBox.SetDataType(new String[51]{"C","C","C","C","C","C","C","C","C","N",
                        "D","C","C","C","C","C","C","C","N","N4",
                        "C","C","N","N","N","C","N","N","N","N",
                        "D","C","C","C","C","C","C","C","C","C",
                        "C","N","N4","N4","N2","N2","N2","C","C","N",
                        "C"});
                }

                // Both visibility arrays show the same columns in their shared first 51 positions.
                // The 76-column array hides all the added hierarchy columns.
                if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrExchWise || FormType == FormTypeName.BrScripWise)
                {
                    if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                    {
                        mSearchBox.SetColumnVisible(new String[76]{"N","N","N","N","N","N","N","N","N","N",
                            "N","Y","Y","Y","Y","Y","Y","Y","Y","Y",
                            "Y","N","N","N","N","N","N","N","N","N",
                            "Y","Y","N","Y","Y","Y","Y","Y","Y","Y",
                            "Y","Y","Y","Y","Y","Y","Y","N","N","N",
                            "N","N","N","N","N","N","N","N","N","N",
                            "N","N","N","N","N","N","N","N","N","N",
                            "N","N","N","N","N","N"});
                    }
                    else
                    {
                        mSearchBox.SetColumnVisible(new String[51]{"N","N","N","N","N","N","N","N","N","N",
                            "N","Y","Y","Y","Y","Y","Y","Y","Y","Y",
                            "Y","N","N","N","N","N","N","N","N","N",
                            "Y","Y","N","Y","Y","Y","Y","Y","Y","Y",
                            "Y","Y","Y","Y","Y","Y","Y","N","N","N",
                            "N"});
                    }
                }

                if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                {
                    mSearchBox.SetColumnSummary(new String[76]{"N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","Y","Y","Y","Y","Y","Y","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N"});
                }
                else
                {
                    mSearchBox.SetColumnSummary(new String[51]{"N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","N","N","N","N","N","N","N","N","N",
                        "N","Y","Y","Y","Y","Y","Y","N","N","N",
                        "N"});
                }

                if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrScripWise)
                {
                    mSearchBox.SetColumnWidth(new String[76]{"80","80","80","80","80","80","80","80","80","80",
                        "80","80","150","80","150","80","80","87","40","70",
                        "25","80","80","80","80","80","80","80","80","80",
                        "80","40","80","40","40","120","100","120","100","80",
                        "100","100","100","100","100","100","100","100","100","100",
                        "100","100","100","100","100","100","100","100","100","100",
                        "100","100","100","100","100","100","100","100","100","80",
                        "100","80","100","100","100","100"});
                }
                else
                {
                    mSearchBox.SetColumnWidth(new String[51]{"80","80","80","80","80","80","80","80","80","80",
                        "80","80","150","80","150","80","80","87","40","70",
                        "25","80","80","80","80","80","80","80","80","80",
                        "80","40","80","40","40","120","100","120","100","80",
                        "100","100","100","100","100","100","100","100","100","100",
                        "100"});
                }
            }
        }

        /// <summary>
        /// Runs the query for the current FormType. The IsBrowseClick parameter, which hides the
        /// field, decides the filter. Browse clears the code filter and shows the browse grid's
        /// loading panel, while Refresh takes the code from the criteria. Each run creates new
        /// service clients, attaches a completion handler, starts the asynchronous call and then
        /// records the action through OptionHistoryAsync.
        /// </summary>
        public void CallTransactionForClient(bool IsBrowseClick = false, bool _IsBillZoom = false)
        {
            try
            {
                // Inputs stay locked for the whole query. The early return, the catch and the
                // completion handlers restore them, except the transaction handler in bill-zoom
                // mode, which keeps the account inputs locked.
                cntrlSettlementWiseCodes.EnableControls(false);
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                // Kept in a field because PrepareExchangeOption, called below, and the completion
                // handler both read it.
                IsBillZoom = _IsBillZoom;

                // Reset to the default menu on every run. Only the family and branch forms
                // overwrite it below.
                lcMainMenu = "QuanevoData";
                if (IsBrowseClick)
                {
                    if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrExchWise)
                    {
                        _ClientFilter = string.Empty;
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                    }
                    else if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                    {
                        _ClientFilter = string.Empty;
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                    }
                    else if (FormType == FormTypeName.BrScripWise)
                    {
                        _ScripFilter = string.Empty;
                        mSearchBox.GridControl.ShowLoadingPanel = true;
                    }
                }
                else
                {
                    gridTransactions.ItemsSource = null;
                    // A refresh needs a chosen code. It becomes the client filter for most forms
                    // and the scrip filter for scrip-wise. A null code ends the run with the
                    // controls re-enabled and no service call made.
                    if (objNotPrfLossFilterCriteria.OOWNCODE != null)
                    {
                        if (FormType == FormTypeName.BrClientWise || FormType == FormTypeName.BrExchWise || FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                            _ClientFilter = objNotPrfLossFilterCriteria.OOWNCODE;
                        else if (FormType == FormTypeName.BrScripWise)
                            _ScripFilter = objNotPrfLossFilterCriteria.OOWNCODE;
                    }
                    else
                    {
                        MessageHelper.Show("No Client selected.");
                        IsLoading = false;
                        cntrlSettlementWiseCodes.EnableControls(true);
                        return;
                    }
                }

                // Set before the service call. Each completion handler and the catch clear it
                // again.
                IsLoading = true;
                if (FormType == FormTypeName.BrClientWise)
                {
                    lcMenuName = "Client Wise Details - Transaction Screen - " + (IsBrowseClick == false ? "Client Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                    lnMenuUniqueID = 203;
                    // The transaction type is 1 by default, and the stock-exchange flag switches
                    // it to 2. PrepareExchangeOption still runs with Sauda and Fosauda, so the
                    // book-type split follows those rules, and only the alias text is then
                    // rewritten. Sauda. becomes ExSauda. and Fosauda. becomes FoExSauda.
                    int lnTransactionType = 1;
                    PrepareExchangeSauda = PrepareExchangeOption("Sauda");
                    PrepareExchangFoSauda = PrepareExchangeOption("Fosauda");
                    if (tlStockexchange)
                    {
                        lnTransactionType = 2;
                        PrepareExchangeSauda = PrepareExchangeOption("Sauda").Replace("Sauda", "ExSauda");
                        PrepareExchangFoSauda = PrepareExchangeOption("Fosauda").Replace("Fosauda", "FoExSauda");
                    }
                    // The handler is attached to this run's new client and removes itself when
                    // called, so repeated runs do not stack handlers.
                    objQuanevo.getTransactionsCompleted += new EventHandler<getTransactionsCompletedEventArgs>(objQuanevo_getTransactionsCompleted);
                    objQuanevo.getTransactionsAsync(lnTransactionType, _ClientFilter, _ScripFilter, "", "", "", "", PrepareExchangeSauda, PrepareExchangFoSauda, objNotPrfLossFilterCriteria.StockExchangeCode, objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname, objNotPrfLossFilterCriteria.tcEndclientname, null);
                }
                else if (FormType == FormTypeName.BrExchWise)
                {
                    // Exchange-wise sets the history name only on refresh. On browse, the previous
                    // lcMenuName and lnMenuUniqueID are sent again.
                    if (IsBrowseClick == false)
                    {
                        lcMenuName = "Stock Exchange Wise Details - Transaction Screen - " + (IsBrowseClick == false ? "Exchange Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                        lnMenuUniqueID = 170;
                    }
                    objQuanevo.getTransactionsCompleted += new EventHandler<getTransactionsCompletedEventArgs>(objQuanevo_getTransactionsCompleted);
                    // Exchange-wise always uses transaction type 2, with the exSauda and Foexsauda
                    // aliases.
                    objQuanevo.getTransactionsAsync(2, _ClientFilter, _ScripFilter, "", "", "", "", PrepareExchangeOption("exSauda"), PrepareExchangeOption("Foexsauda"), objNotPrfLossFilterCriteria.StockExchangeCode, objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname, objNotPrfLossFilterCriteria.tcEndclientname, null);
                }
                else if (FormType == FormTypeName.BrScripWise)
                {
                    lcMenuName = "Scrip Wise Details - Transaction Screen - " + (IsBrowseClick == false ? "Scrip Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                    lnMenuUniqueID = 266;
                    objQuanevo.getTransactionsCompleted += new EventHandler<getTransactionsCompletedEventArgs>(objQuanevo_getTransactionsCompleted);
                    // Scrip-wise uses transaction type 3 with the plain Sauda and Fosauda aliases.
                    objQuanevo.getTransactionsAsync(3, _ClientFilter, _ScripFilter, "", "", "", "", PrepareExchangeOption("Sauda"), PrepareExchangeOption("Fosauda"), objNotPrfLossFilterCriteria.StockExchangeCode, objNotPrfLossFilterCriteria.tcStartclientcode, objNotPrfLossFilterCriteria.tcEndclientcode, objNotPrfLossFilterCriteria.tcStartclientname, objNotPrfLossFilterCriteria.tcEndclientname, null);
                }
                else if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                {
                    if (FormType == FormTypeName.BrAgeing)
                    {
                        lcMenuName = "Ageing Analysis - Running Balance - " + (IsBrowseClick == false ? "Client Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                        lnMenuUniqueID = 224;

                        // The market type comes from the combo text, checked in list order: All
                        // Market 1, Cash Market 2, Derivatives Market 3, Currency Market 4. Blank
                        // text leaves the previous value on the criteria.
                        if (!string.IsNullOrWhiteSpace(cntrlSettlementWiseCodes.cboallmarkets.Text))
                        {
                            if (cntrlSettlementWiseCodes.cboallmarkets.Text.Contains("All Market"))
                                objRunningBalanceCriteria.tnMarkettype = 1;
                            else if (cntrlSettlementWiseCodes.cboallmarkets.Text.Contains("Cash Market"))
                                objRunningBalanceCriteria.tnMarkettype = 2;
                            else if (cntrlSettlementWiseCodes.cboallmarkets.Text.Contains("Derivatives Market"))
                                objRunningBalanceCriteria.tnMarkettype = 3;
                            else if (cntrlSettlementWiseCodes.cboallmarkets.Text.Contains("Currency Market"))
                                objRunningBalanceCriteria.tnMarkettype = 4;
                        }
                    }

                    if (FormType == FormTypeName.BrIntFamily)
                    {
                        lcMenuName = "Family Wise Interest Calculation - " + (IsBrowseClick == false ? "Family Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                        lcMainMenu = "PersonalAddonII";
                        lnMenuUniqueID = 2643;
                    }
                    if(FormType == FormTypeName.BrIntBranch)
                    {
                        lcMenuName = "Branch Wise Interest Calculation - " + (IsBrowseClick == false ? "Branch Code : " + _ClientFilter + " - Refresh Click" : " - Browse Click");
                        lcMainMenu = "PersonalAddonII";
                        lnMenuUniqueID = 2644;
                    }
                    // Includemargin, Excludefo, CreditInterest, Chargeabove and Productwise are
                    // set back to 0 and Setoff to 1 on each run. The selection text below can then
                    // turn flags on.
                    objRunningBalanceCriteria.Exchange = string.Empty;
                    // The dates come straight from the filter control's date editors, not from the
                    // criteria object.
                    objRunningBalanceCriteria.Intstartdate = cntrlSettlementWiseCodes.dtTransaction.DateTime;
                    objRunningBalanceCriteria.Intenddate = cntrlSettlementWiseCodes.dtEndDate.DateTime;
                    objRunningBalanceCriteria.Includemargin = 0;
                    objRunningBalanceCriteria.Excludefo = 0;
                    objRunningBalanceCriteria.Setoff = 1;
                    objRunningBalanceCriteria.CreditInterest = 0;
                    objRunningBalanceCriteria.Chargeabove = 0;
                    objRunningBalanceCriteria.Productwise = 0;
                    objRunningBalanceCriteria.OOWNCODE = _ClientFilter;
                    objRunningBalanceCriteria.SortingBy = cntrlSettlementWiseCodes.cboSorting.Text;

                    // Selection text is matched by substring, so one text can carry several
                    // options, each setting its own flag. Example: a text containing Include
                    // Margin A/C and Product Wise sets Includemargin and Productwise to 1.
                    if (!string.IsNullOrEmpty(cntrlSettlementWiseCodes.cboSelectionCriteria.Text))
                    {
                        lcSelectedText = cntrlSettlementWiseCodes.cboSelectionCriteria.Text;
                        objRunningBalanceCriteria.SelectionCriteria = lcSelectedText;
                        if (lcSelectedText.Contains("Include Margin A/C"))
                        {
                            objRunningBalanceCriteria.Includemargin = 1;
                        }
                        if (lcSelectedText.Contains("Credit Balance Interest"))
                        {
                            objRunningBalanceCriteria.CreditInterest = 1;
                        }
                        if (lcSelectedText.Contains("Exclude Derivatives"))
                        {
                            objRunningBalanceCriteria.Excludefo = 1;
                        }
                        if (lcSelectedText.Contains("Product Wise"))
                        {
                            objRunningBalanceCriteria.Productwise = 1;
                        }
                        if (lcSelectedText.Contains("Clear Balance"))
                        {
                            objRunningBalanceCriteria.ClearBalance = 1;
                        }
                        if (lcSelectedText.Contains("Ignore Mutual Fund"))
                        {
                            objRunningBalanceCriteria.Ignoremutualfund = 1;
                        }
                        if (lcSelectedText.Contains("Receipt on Realized"))
                        {
                            objRunningBalanceCriteria.Receiptonrealized = 1;
                        }
                        if (lcSelectedText.Contains("Use Payment Stop"))
                        {
                            objRunningBalanceCriteria.tnUsePaymentStop = 1;
                        }
                    }

                    // AngleSelection is 3 for family and 4 for branch in both modes. Ageing uses 2
                    // for browse and 1 for refresh.
                    if (IsBrowseClick == true)
                    {
                        if (FormType == FormTypeName.BrIntFamily)
                            objRunningBalanceCriteria.AngleSelection = 3;
                        else if (FormType == FormTypeName.BrIntBranch)
                            objRunningBalanceCriteria.AngleSelection = 4;
                        else
                            objRunningBalanceCriteria.AngleSelection = 2;
                    }
                    else
                    {
                        if (FormType == FormTypeName.BrIntFamily)
                            objRunningBalanceCriteria.AngleSelection = 3;
                        else if (FormType == FormTypeName.BrIntBranch)
                            objRunningBalanceCriteria.AngleSelection = 4;
                        else
                            objRunningBalanceCriteria.AngleSelection = 1;
                    }

                    // Interest forms call getInterestCalculationAsync with the criteria and the
                    // code filter, and its completion handler binds the rows.
                    objQuanevo.getInterestCalculationCompleted += new EventHandler<getInterestCalculationCompletedEventArgs>(objQuanevo_getInterestCalculationCompleted);
                    objQuanevo.getInterestCalculationAsync(objRunningBalanceCriteria, _ClientFilter, null);
                }

                // The history call starts after the query has been sent, independent of the
                // query's outcome, and its handler detaches itself.
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID, null);
            }
            catch (Exception ex)
            {
                // A failure while setting up the query restores the controls and the loading flag,
                // and writes the error to the log instead of showing it.
                IsLoading = false;
                cntrlSettlementWiseCodes.EnableControls(true);
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds the filter control's toolbar buttons to this screen's handlers. Each delegate runs
        /// its handler and returns true.
        /// </summary>
        private void ButtonFuncCall()
        {
            cntrlSettlementWiseCodes.navCrud.BrowseFunc = () => { BrowseClicked(); return true; };
            cntrlSettlementWiseCodes.navCrud.RefreshFunc = () => { RefreshClicked(); return true; };
            cntrlSettlementWiseCodes.navCrud.PrintFunc = () => { PrintClicked(); return true; };
            cntrlSettlementWiseCodes.navCrud.ExportToExcelFunc = () => { ExcelClicked(); return true; };
            cntrlSettlementWiseCodes.navCrud.SendMailFunc = () => { EmailClicked(); return true; };
            cntrlSettlementWiseCodes.navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        /// <summary>
        /// Opens a new browse window. Family and branch forms first log an extra history entry. A
        /// fresh SearchBox is configured, its double-click handler attached and the IsBrowseClick
        /// field set before Open. The column templates and report codes are applied after Open, and
        /// the query then runs in browse mode.
        /// </summary>
        private void BrowseClicked()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.BrIntFamily)
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Family Wise Interest Calculation - Browse Click", 2643, null);
            if (FormType == FormTypeName.BrIntBranch)
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Branch Wise Interest Calculation - Browse Click", 2644, null);

            mSearchBox = new SearchBox();
            CreateBrowseWindow();
            mSearchBox.GridDoubleClickHandler += new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
            IsBrowseClick = true;
            mSearchBox.Open(true);

            // Only transaction forms have the Optiontype, StrikePrice and Saudatype columns, so
            // interest forms skip the template lookup.
            if (FormType != FormTypeName.BrAgeing && FormType != FormTypeName.BrIntFamily && FormType != FormTypeName.BrIntBranch)
            {
                mSearchBox.GridControl.Columns["Optiontype"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                mSearchBox.GridControl.Columns["StrikePrice"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                mSearchBox.GridControl.Columns["Saudatype"].DisplayTemplate = this.Resources["TransactionTypeColumn1"] as ControlTemplate;
            }

            // Family and branch browse grids get no report code here.
            if (FormType == FormTypeName.BrClientWise)
            {
                mSearchBox.GridView.ReportCode = "435";
            }
            if (FormType == FormTypeName.BrScripWise)
            {
                mSearchBox.GridView.ReportCode = "436";
            }
            if (FormType == FormTypeName.BrExchWise)
            {
                mSearchBox.GridView.ReportCode = "437";
            }
            if (FormType == FormTypeName.BrAgeing)
            {
                mSearchBox.GridView.ReportCode = "438";
            }

            mSearchBox.GridView.ShowGroupPanel = false;

            mSearchBox.KeepPosition = false;
            mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
            mSearchBox.VerticalAlignment = VerticalAlignment.Center;
            // The criteria are taken from the filter control so the query uses what the user
            // entered, and FormType is written back onto them.
            objNotPrfLossFilterCriteria = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria;
            objNotPrfLossFilterCriteria.FormType = FormType;
            CallTransactionForClient(true);
        }

        /// <summary>
        /// Clears the main grid unless a load is already running, takes the filter control's
        /// criteria and runs a refresh query. CallTransactionForClient sets IsLoading again either
        /// way.
        /// </summary>
        private void RefreshClicked()
        {
            if (IsLoading == false)
            {
                gridTransactions.ItemsSource = null;
                IsLoading = true;
            }
            objNotPrfLossFilterCriteria = cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria;
            objNotPrfLossFilterCriteria.FormType = FormType;
            CallTransactionForClient();
        }

        /// <summary>
        /// Opens the print dialog. Interest forms first refill objRunningBalanceCriteria as a query
        /// would, but read only four selection flags and set no market type. Transaction forms set
        /// one copy and, in ClientBill mode, lock the selected-client option and pass the cash and
        /// derivative filters.
        /// </summary>
        private void PrintClicked()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.BrIntFamily)
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Family Wise Interest Calculation - Print Click", 2643, null);
            if (FormType == FormTypeName.BrIntBranch)
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Branch Wise Interest Calculation - Print Click", 2644, null);

            if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
            {
                objRunningBalanceCriteria.Exchange = string.Empty;
                objRunningBalanceCriteria.Intstartdate = cntrlSettlementWiseCodes.dtTransaction.DateTime;
                objRunningBalanceCriteria.Intenddate = cntrlSettlementWiseCodes.dtEndDate.DateTime;
                objRunningBalanceCriteria.Includemargin = 0;
                objRunningBalanceCriteria.Excludefo = 0;
                objRunningBalanceCriteria.Setoff = 1;
                objRunningBalanceCriteria.CreditInterest = 0;
                objRunningBalanceCriteria.Chargeabove = 0;
                objRunningBalanceCriteria.Productwise = 0;
                objRunningBalanceCriteria.OOWNCODE = _ClientFilter;
                objRunningBalanceCriteria.SortingBy = cntrlSettlementWiseCodes.cboSorting.Text;

                if (!string.IsNullOrEmpty(cntrlSettlementWiseCodes.cboSelectionCriteria.Text))
                {
                    lcSelectedText = cntrlSettlementWiseCodes.cboSelectionCriteria.Text;
                    objRunningBalanceCriteria.SelectionCriteria = lcSelectedText;
                    if (lcSelectedText.Contains("Include Margin A/C"))
                    {
                        objRunningBalanceCriteria.Includemargin = 1;
                    }
                    if (lcSelectedText.Contains("Credit Balance Interest"))
                    {
                        objRunningBalanceCriteria.CreditInterest = 1;
                    }
                    if (lcSelectedText.Contains("Exclude Derivatives"))
                    {
                        objRunningBalanceCriteria.Excludefo = 1;
                    }
                    if (lcSelectedText.Contains("Product Wise"))
                    {
                        objRunningBalanceCriteria.Productwise = 1;
                    }
                }

                if (IsBrowseClick == true)
                {
                    if (FormType == FormTypeName.BrIntFamily)
                        objRunningBalanceCriteria.AngleSelection = 3;
                    else if (FormType == FormTypeName.BrIntBranch)
                        objRunningBalanceCriteria.AngleSelection = 4;
                    else
                        objRunningBalanceCriteria.AngleSelection = 2;
                }
                else
                {
                    if (FormType == FormTypeName.BrIntFamily)
                        objRunningBalanceCriteria.AngleSelection = 3;
                    else if (FormType == FormTypeName.BrIntBranch)
                        objRunningBalanceCriteria.AngleSelection = 4;
                    else
                        objRunningBalanceCriteria.AngleSelection = 1;
                }
            }

            // The code and option type are copied onto the filter control's criteria before the
            // print form is created from this screen.
            cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.OOWNCODE = objNotPrfLossFilterCriteria.OOWNCODE;
            cntrlSettlementWiseCodes.objNotPrfLossFilterCriteria.OptionType = lcOptionType;
            objNotionalProfitLossClientFile = new NotionalProfitLossClientFile(this);

            // _Title is rebuilt here for the print window only. GetTitle uses its own wording for
            // the tab.
            _Title = string.Empty;
            if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
            {
                if (FormType == FormTypeName.BrAgeing)
                    _Title = "Running Balance";
                if (FormType == FormTypeName.BrIntFamily)
                    _Title = "Family Wise Interest Calcualtion";
                if (FormType == FormTypeName.BrIntBranch)
                    _Title = "Branch Wise Interest Calcualtion";
                // Print defaults are one copy and no page skip per client.
                objNotionalProfitLossClientFile._objRunningBalanceCriteria.NoOfCopies = 1;
                objRunningBalanceCriteria.PageSkipPerClient = 0;
            }
            else
            {
                _Title = "Transaction Details";
                if (OptionType == "ClientBill")
                {
                    objNotionalProfitLossClientFile.chkSelectedClient.IsChecked = true;
                    objNotionalProfitLossClientFile.chkSelectedClient.IsEnabled = true;
                    objNotionalProfitLossClientFile.chkSelectedClient.IsReadOnly = true;
                    objNotionalProfitLossClientFile.layoutGroup11.IsLocked = true;
                    objNotionalProfitLossClientFile._objNotionalPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                    objNotionalProfitLossClientFile._objNotionalPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                }
                objNotionalProfitLossClientFile._objNotionalPrfLossFilterCriteria.NoOfCopies = 1;
                objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;
                objNotPrfLossFilterCriteria.PageSkipPerClient = 0;
            }

            // The print window uses the print form's toolbar as its action control.
            dxTransPrint = new BaseDXWindow
            {
                _CurrActionControl = objNotionalProfitLossClientFile.navCrud,
                Title = _Title,
                Content = objNotionalProfitLossClientFile
            };
            dxTransPrint.ShowDialog();
            dxTransPrint.Closed += new EventHandler(dxTransPrint_Closed);
        }

        /// <summary>
        /// Logs the Excel action and exports gridTransactions with a header from getReportHeader. A
        /// non-empty string returned by the exporter is shown as Export Done. Interest forms use
        /// the sheet names Familywise, Branchwise or RuningBal with the CCLIENTCODE|NLEDBALANCE
        /// list, and transaction forms use Transactions with ScripName|StrikePrice. Each list pairs
        /// by position with Cyan|Yellow.
        /// </summary>
        private void ExcelClicked()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (FormType == FormTypeName.BrIntFamily)
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "Family Wise Interest Calculation - Excel Click", 2643, null);
                if (FormType == FormTypeName.BrIntBranch)
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "Branch Wise Interest Calculation - Excel Click", 2644, null);

                // Runs first because every export call below embeds strReoprtHeader.
                getReportHeader();
                lcStr = string.Empty;
                lcMainMenu = "QuanevoData";
                if (FormType == FormTypeName.BrClientWise)
                {
                    lcMenuName = "Client Wise Details - Transaction Screen - Excel Click";
                    lnMenuUniqueID = 203;
                }
                else if (FormType == FormTypeName.BrExchWise)
                {
                    lcMenuName = "Stock Exchange Wise Details - Transaction Screen - Excel Click";
                    lnMenuUniqueID = 170;
                }
                else if (FormType == FormTypeName.BrScripWise)
                {
                    lcMenuName = "Scrip Wise Details - Transaction Screen - Excel Click";
                    lnMenuUniqueID = 266;
                }
                else if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                {
                    if (FormType == FormTypeName.BrIntFamily)
                    {
                        // Interest forms record the Excel action under their Browse Click labels.
                        lcMenuName = "Family Wise Interest Calculation - Browse Click";
                        lcMainMenu = "PersonalAddonII";
                        lnMenuUniqueID = 2643;
                    }
                    else if (FormType == FormTypeName.BrIntBranch)
                    {
                        lcMenuName = "Branch Wise Interest Calculation - Browse Click";
                        lcMainMenu = "PersonalAddonII";
                        lnMenuUniqueID = 2644;
                    }
                    else
                    {
                        lcMenuName = "Ageing Analysis - Running Balance - Browse Click";
                        lnMenuUniqueID = 224;
                    }
                }
                mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID, null);

                if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                {
                    if (FormType == FormTypeName.BrIntFamily)
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridTransactions, "Familywise", "Familywise", strReoprtHeader, CurrentCompany.Telnofen, "CCLIENTCODE|NLEDBALANCE", "Cyan|Yellow", AppResources.XLVersion);
                    else if (FormType == FormTypeName.BrIntBranch)
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridTransactions, "Branchwise", "Branchwise", strReoprtHeader, CurrentCompany.Telnofen, "CCLIENTCODE|NLEDBALANCE", "Cyan|Yellow", AppResources.XLVersion);
                    else
                        lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridTransactions, "RuningBal", "RuningBal", strReoprtHeader, CurrentCompany.Telnofen, "CCLIENTCODE|NLEDBALANCE", "Cyan|Yellow", AppResources.XLVersion);
                }
                else
                {
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridTransactions, "Transactions", "Transactions", strReoprtHeader, CurrentCompany.Telnofen, "ScripName|StrikePrice", "Cyan|Yellow", AppResources.XLVersion);
                }

                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    MessageHelper.Show(lcStr, "Export Done");
                }

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Requests a server-side export to attach to an email. AngleSelection has no browse
        /// variant here, so ageing always gets 1. Interest forms export the running balance with
        /// the current code filter, and transaction forms export the transaction report with
        /// objNotPrfLossFilterCriteria.
        /// </summary>
        private void EmailClicked()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (FormType == FormTypeName.BrIntFamily)
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "Family Wise Interest Calculation - Email Click", 2643, null);
                if (FormType == FormTypeName.BrIntBranch)
                    mOptionHistory.OptionHistoryAsync("Personal Addon II", "Branch Wise Interest Calculation - Email Click", 2644, null);

                // Set before the request, and cleared by the completion handlers or the catch.
                IsLoading = true;
                objReport = ServiceFactory.CreateMyReportsClient();

                if (FormType == FormTypeName.BrIntFamily)
                    objRunningBalanceCriteria.AngleSelection = 3;
                else if (FormType == FormTypeName.BrIntBranch)
                    objRunningBalanceCriteria.AngleSelection = 4;
                else
                    objRunningBalanceCriteria.AngleSelection = 1;

                if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntBranch || FormType == FormTypeName.BrIntFamily)
                {
                    objReport.ExportRunningBalanceCompleted += new EventHandler<ExportRunningBalanceCompletedEventArgs>(objReport_ExportRunningBalanceCompleted);
                    objReport.ExportRunningBalanceAsync(objRunningBalanceCriteria, _ClientFilter);
                }
                else
                {
                    objReport.ExporttransactionRptCompleted += new EventHandler<ExporttransactionRptCompletedEventArgs>(objReport_ExporttransactionRptCompleted);
                    objReport.ExporttransactionRptAsync(objNotPrfLossFilterCriteria, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Builds the pipe-separated header used by the Excel export. Example for client-wise:
        /// Client Wise Transactions for the Financial Year : FY |Account Name : N |Account Code : C
        /// |Date : dd/MM/yyyy|, followed by the exchange list. Interest forms end with Start Date
        /// and End Date instead. Errors are shown rather than thrown.
        /// </summary>
        private void getReportHeader()
        {
            try
            {
                strReoprtHeader = string.Empty;
                lcStr = string.Empty;
                if (FormType == FormTypeName.BrClientWise)
                {
                    strReoprtHeader = string.Format("Client Wise Transactions for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("Account Name : {0} |", objNotPrfLossFilterCriteria.FIBSACCT);
                    strReoprtHeader += string.Format("Account Code : {0} |", objNotPrfLossFilterCriteria.OOWNCODE);
                }
                else if (FormType == FormTypeName.BrExchWise)
                {
                    strReoprtHeader = string.Format("Stock Exchange Wise Transactions for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("Stock Exchange Name : {0} |", objNotPrfLossFilterCriteria.FIBSACCT);
                    strReoprtHeader += string.Format("Stock Exchange Code : {0} |", objNotPrfLossFilterCriteria.OOWNCODE);
                }
                else if (FormType == FormTypeName.BrScripWise)
                {
                    strReoprtHeader = string.Format("Scrip Wise Transactions for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("Scrip Name : {0} |", objNotPrfLossFilterCriteria.FIBSACCT);
                    strReoprtHeader += string.Format("Scrip Code : {0} |", objNotPrfLossFilterCriteria.OOWNCODE);
                }
                else if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                {
                    if (FormType == FormTypeName.BrIntFamily)
                    {
                        strReoprtHeader = string.Format("Family Wise Interest Calculation for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    }
                    else if (FormType == FormTypeName.BrIntBranch)
                    {
                        strReoprtHeader = string.Format("Branch Wise Interest Calculation for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    }
                    else
                    {
                        strReoprtHeader = string.Format("Client Wise Interest Calculation for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    }

                    strReoprtHeader += string.Format("Account Name : {0} |", objNotPrfLossFilterCriteria.FIBSACCT);
                    strReoprtHeader += string.Format("Account Code : {0} |", objNotPrfLossFilterCriteria.OOWNCODE);
                }

                if (FormType == FormTypeName.BrAgeing || FormType == FormTypeName.BrIntFamily || FormType == FormTypeName.BrIntBranch)
                {
                    strReoprtHeader += string.Format("Start Date : {0}|", objNotPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                    strReoprtHeader += string.Format("End Date : {0}|", objNotPrfLossFilterCriteria.EndDate.ToString("dd/MM/yyyy"));
                }
                else
                {
                    strReoprtHeader += string.Format("Date : {0}|", objNotPrfLossFilterCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                    // The exchange selection text is added with its semicolons spaced out. It
                    // forms the last segment and has no trailing pipe.
                    _ExchangeDetails = "Exchange-BookType-Settlement : ";
                    _ExchangeDetails += cntrlSettlementWiseCodes.cboExchangeBooktypeText.Replace(";", " ; ");
                    strReoprtHeader += _ExchangeDetails;
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Turns on the base class's shortcut-key panel, which ShortCutBind fills.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut panel with nine entries normally, or only Print and Excel when
        /// OptionType is ClientBill. The result depends on OptionType at call time, and the two
        /// constructors set it at different points.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            if (OptionType != "ClientBill")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            }
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            if (OptionType != "ClientBill")
            {
                lstShortcutInfo.Add(new tbllds { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
                lstShortcutInfo.Add(new tbllds { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
                lstShortcutInfo.Add(new tbllds { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Returns the tab title for the current FormType and renames the first tab to match. A
        /// FormType outside the six handled here leaves the title empty and the tab unchanged.
        /// </summary>
        public string GetTitle()
        {
            _Title = string.Empty;
            if (FormType == FormTypeName.BrClientWise)
            {
                _Title = "Transaction Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Wise";
            }
            if (FormType == FormTypeName.BrScripWise)
            {
                _Title = "Transaction Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Scrip Wise";
            }
            if (FormType == FormTypeName.BrExchWise)
            {
                _Title = "Transaction Details";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Stock Exchange Wise";
            }
            if (FormType == FormTypeName.BrAgeing)
            {
                _Title = "Client Interest";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Client Interest";
            }
            if (FormType == FormTypeName.BrIntFamily)
            {
                _Title = "Family Wise Interest Calculation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Family Wise Interest Calculation";
            }
            if (FormType == FormTypeName.BrIntBranch)
            {
                _Title = "Branch Wise Interest Calculation";
                ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = "Branch Wise Interest Calculation";
            }
            return _Title;
        }

        /// <summary>
        /// Releases the screen. Each service client is aborted and its completion handlers removed,
        /// the lists are cleared and dropped, the grids are unbound, and the filter control is
        /// disposed. Handlers are removed with new delegate instances, which works because delegate
        /// equality compares target and method. The screen cannot be used afterwards.
        /// </summary>
        public void Dispose()
        {
            // Each client is aborted before its handlers are removed, and a client that was never
            // created is skipped.
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getTransactionsCompleted -= new EventHandler<getTransactionsCompletedEventArgs>(objQuanevo_getTransactionsCompleted);
                objQuanevo.getInterestCalculationCompleted -= new EventHandler<getInterestCalculationCompletedEventArgs>(objQuanevo_getInterestCalculationCompleted);
                objQuanevo = null;
            }
            if (objReport != null)
            {
                objReport.Abort();
                objReport.ExporttransactionRptCompleted -= new EventHandler<ExporttransactionRptCompletedEventArgs>(objReport_ExporttransactionRptCompleted);
                objReport.ExportRunningBalanceCompleted -= new EventHandler<ExportRunningBalanceCompletedEventArgs>(objReport_ExportRunningBalanceCompleted);
                objReport = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.getClientTransDtlsPDFCompleted -= new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getClientTransDtlsPDFCompleted);
                _ReportProgressDuplexProxy = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            if (_listTransactionEntity != null)
            {
                _listTransactionEntity.Clear();
                _listTransactionEntity = null;
            }
            if (_listInterestCalculation != null)
            {
                _listInterestCalculation.Clear();
                _listInterestCalculation = null;
            }
            if (_listFinancialSorting != null)
            {
                _listFinancialSorting.Clear();
                _listFinancialSorting = null;
            }
            if (lstShortcutInfo != null)
            {
                lstShortcutInfo.Clear();
                lstShortcutInfo = null;
            }
            if (_EmailLogStatus != null)
            {
                _EmailLogStatus.Clear();
                _EmailLogStatus = null;
            }
            gridTransactions.ItemsSource = null;
            if (mSearchBox != null)
            {
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.GridDoubleClickHandler -= new SearchBox.GridRowSelected(mSearchBox_GridDoubleClickHandler);
                mSearchBox = null;
            }
            if (dxTransPrint != null)
            {
                dxTransPrint.Opened -= new EventHandler(dxTransPrint_Opened);
                dxTransPrint.Closed -= new EventHandler(dxTransPrint_Closed);
                dxTransPrint = null;
            }
            cntrlSettlementWiseCodes.ButtonOkClick -= new SettlementWiseCodes.OkClick(cntrlSettlementWiseCodes_ButtonOkClick);
            dgvTransactions.RowDoubleClick -= new RowDoubleClickEventHandler(dgvTransactions_RowDoubleClick);
            cntrlSettlementWiseCodes.cboSorting.ItemsSource = null;
            cntrlSettlementWiseCodes.AccChangedEvent -= new SettlementWiseCodes.LookUpEditHandler(cntrlSettlementWiseCodes_AccChangedEvent);
            cntrlSettlementWiseCodes.ButtonOkClick -= new SettlementWiseCodes.OkClick(cntrlSettlementWiseCodes_ButtonOkClick);
            cntrlSettlementWiseCodes.Dispose();
            cntrlSettlementWiseCodes = null;
            lcSelectedText = null;
            _ClientFilter = null;
            _ScripFilter = null;
            OptionType = null;
            strInnerQuery = null;
            _Exchanges = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            _Title = null;
            lcOptionType = null;
            strReoprtHeader = null;
            lcStr = null;
            _ExchangeDetails = null;
            PrepareExchangeSauda = null;
            PrepareExchangFoSauda = null;
            lcMainMenu = null;
            lcMenuName = null;
            objNotPrfLossFilterCriteria = null;
            objRunningBalanceCriteria = null;
            mSearchBox = null;
            objNotionalProfitLossClientFile = null;
            dxTransPrint = null;
            generateCol = null;
            DuplexExpStatus = null;
            objTransactionPopup = null;
            _emailParam = null;
            _window = null;
            objSendMailForm = null;
            LayoutRoot = null;
            layoutGroup1 = null;
            gridTransactions = null;
            dgvTransactions = null;
            cntrlSettlementWiseCodes = null;
            this.DataContext = null;
            this.Content = null;
        }

        #region " - Events - "

        /// <summary>
        /// Opens a transaction detail tab for the double-clicked browse row. Interest forms are
        /// skipped because their browse grid holds tblInterestCalculation rows, which the
        /// TransactionEntity cast would reject.
        /// </summary>
        private void mSearchBox_GridDoubleClickHandler(int SelectedRecordNo)
        {
            if (FormType != FormTypeName.BrAgeing && FormType != FormTypeName.BrIntFamily && FormType != FormTypeName.BrIntBranch)
            {
                TransactionEntity objTransaction = (TransactionEntity)mSearchBox.GridControl.SelectedItem;
                NotionalTxnPopup objPopup = new NotionalTxnPopup(objTransaction, objNotPrfLossFilterCriteria, objNotPrfLossFilterCriteria.FormType);
                AddTabItem(objPopup, string.Format("{0} - Client Transactions", TitleHint));
            }
        }

        /// <summary>
        /// The filter control reports whether a load is under way, and the screen mirrors that
        /// flag.
        /// </summary>
        private void cntrlSettlementWiseCodes_ButtonOkClick(bool IsTrue)
        {
            IsLoading = IsTrue;
        }

        /// <summary>
        /// Only unsubscribes. The history result itself is not used.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Handles transaction results for both browse and refresh. After signalling the dashboard
        /// hook, detaching itself and clearing the loading flag, it rebuilds the report header. It
        /// then either locks the account inputs (bill zoom) or re-enables the controls. Rows are
        /// unpacked only when DeCompressor.ErrorHandle returns true, and otherwise the fresh empty
        /// list is bound.
        /// </summary>
        private void objQuanevo_getTransactionsCompleted(object sender, getTransactionsCompletedEventArgs e)
        {
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(DashBoardForms.Transactions, PageStatus.Completed);
            objQuanevo.getTransactionsCompleted -= new EventHandler<getTransactionsCompletedEventArgs>(objQuanevo_getTransactionsCompleted);
            IsLoading = false;
            getReportHeader();
            // Bill zoom puts the selection text back in the exchange combo and leaves the account
            // inputs read-only and disabled.
            if (IsBillZoom)
            {
                cntrlSettlementWiseCodes.cboExchangeBooktype.Text = cntrlSettlementWiseCodes.cboExchangeBooktypeText;
                cntrlSettlementWiseCodes.txtAccCode.IsReadOnly = true;
                cntrlSettlementWiseCodes.txtAccName.IsReadOnly = true;
                cntrlSettlementWiseCodes.ctxtAccCode.IsEnabled = false;
                cntrlSettlementWiseCodes.txtAccCode.IsEnabled = false;
            }
            else
            {
                cntrlSettlementWiseCodes.EnableControls(true);
            }

            // A fresh list is created each time, so a failed call binds an empty grid instead of
            // the previous rows.
            _listTransactionEntity = new List<TransactionEntity>();
            // On the dashboard, a no-transactions error ends the handler before any binding, so
            // both grids keep what they showed.
            if (IsDashBoard && e.Error != null && e.Error.Message.Contains("Transactions do not exist for date entered"))
                return;

            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                DeCompressor.Execute(e.Result, out _listTransactionEntity, false, "", "");

            // Rows go to a new browse tab while the IsBrowseClick field is set. It is reset here
            // so the next refresh binds the main grid.
            if (IsBrowseClick)
            {
                AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridView.getDefaultStream();
                mSearchBox.GridControl.ItemsSource = _listTransactionEntity;
                IsBrowseClick = false;
            }
            else
            {
                gridTransactions.ItemsSource = _listTransactionEntity;
            }
        }

        /// <summary>
        /// Interest counterpart of the transaction handler. It always re-enables the controls and
        /// binds browse rows unsorted. For refresh it sorts by CCLIENTCODE, and it shows a no-data
        /// message when the list is null or empty.
        /// </summary>
        private void objQuanevo_getInterestCalculationCompleted(object sender, getInterestCalculationCompletedEventArgs e)
        {
            objQuanevo.getInterestCalculationCompleted -= new EventHandler<getInterestCalculationCompletedEventArgs>(objQuanevo_getInterestCalculationCompleted);
            cntrlSettlementWiseCodes.EnableControls(true);
            IsLoading = false;
            getReportHeader();

            _listInterestCalculation = new List<tblInterestCalculation>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                DeCompressor.Execute(e.Result, out _listInterestCalculation, false, "", "");

            if (IsBrowseClick)
            {
                AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                mSearchBox.GridControl.ShowLoadingPanel = false;
                mSearchBox.GridControl.ItemsSource = _listInterestCalculation;
                IsBrowseClick = false;
            }
            else
            {
                if (_listInterestCalculation != null)
                {
                    // OrderBy is deferred, so the grid is bound to a sorted query over
                    // _listInterestCalculation, not to a sorted copy.
                    if (_listInterestCalculation.Count != 0)
                        gridTransactions.ItemsSource = _listInterestCalculation.OrderBy(p => p.CCLIENTCODE);
                    else
                        MessageHelper.Show("Data does not exist for criteria specified", "No Data", cntrlSettlementWiseCodes.ctxtAccCode);
                }
                else
                {
                    MessageHelper.Show("Data does not exist for criteria specified", "No Data", cntrlSettlementWiseCodes.ctxtAccCode);
                }
            }
        }

        /// <summary>
        /// Opens the email dialog for a transaction export. The result becomes the attachment path,
        /// and the subject names the form and code. The addresses come from the entry in the filter
        /// control's client list whose OOWNCODE equals the criteria code. First throws when no
        /// entry matches, and the catch logs that.
        /// </summary>
        private void objReport_ExporttransactionRptCompleted(object sender, ExporttransactionRptCompletedEventArgs e)
        {
            objReport.ExporttransactionRptCompleted -= new EventHandler<ExporttransactionRptCompletedEventArgs>(objReport_ExporttransactionRptCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    _emailParam = new EmailParameter();
                    _emailParam.AttachmentPath = e.Result;
                    if (FormType == FormTypeName.BrClientWise)
                        _emailParam.Subject = string.Format("TRANSACTIONS FOR CLIENT : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.BrExchWise)
                        _emailParam.Subject = string.Format("TRANSACTIONS FOR STOCK EXCHANGE : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.BrScripWise)
                        _emailParam.Subject = string.Format("TRANSACTIONS FOR SCRIP : {0} ", objNotPrfLossFilterCriteria.OOWNCODE);

                    getClientlisttable objClient = cntrlSettlementWiseCodes.listClients.Where(p => p.OOWNCODE.Equals(objNotPrfLossFilterCriteria.OOWNCODE)).First();
                    // Here only an exactly empty address becomes null. The running-balance handler
                    // below also treats whitespace as blank.
                    _emailParam.ToAddress = objClient.TOMailAddress != "" ? objClient.TOMailAddress : null;
                    _emailParam.CcAddress = objClient.CCMailAddress != "" ? objClient.CCMailAddress : null;
                    _emailParam.BccAddress = objClient.BCCMailAddress != "" ? objClient.BCCMailAddress : null;

                    _window = new BaseDXWindow
                    {
                        SizeToContent = SizeToContent.WidthAndHeight,
                        VerticalAlignment = VerticalAlignment.Center,
                        HorizontalAlignment = HorizontalAlignment.Center,
                        Title = "Send Email"
                    };
                    objSendMailForm = new Common.SendEmailOptions(_emailParam, _window);
                    _window.Content = objSendMailForm;
                    _window._CurrActionControl = objSendMailForm.navCrud;
                    _window.ShowDialog();
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same flow for the running-balance export, keyed on objRunningBalanceCriteria.OOWNCODE,
        /// which the last interest query or print set from _ClientFilter. The window here uses no
        /// action control.
        /// </summary>
        private void objReport_ExportRunningBalanceCompleted(object sender, ExportRunningBalanceCompletedEventArgs e)
        {
            objReport.ExportRunningBalanceCompleted -= new EventHandler<ExportRunningBalanceCompletedEventArgs>(objReport_ExportRunningBalanceCompleted);
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    _emailParam = new EmailParameter();
                    _emailParam.AttachmentPath = e.Result;
                    _emailParam.Subject = string.Format("CLIENT AGEING ANALYSIS ON RUNNING BALANCES FOR CLIENT : {0} ", objRunningBalanceCriteria.OOWNCODE);

                    getClientlisttable objClient = cntrlSettlementWiseCodes.listClients.Where(p => p.OOWNCODE.Equals(objRunningBalanceCriteria.OOWNCODE)).First();
                    _emailParam.ToAddress = !string.IsNullOrWhiteSpace(objClient.TOMailAddress) ? objClient.TOMailAddress : null;
                    _emailParam.CcAddress = !string.IsNullOrWhiteSpace(objClient.CCMailAddress) ? objClient.CCMailAddress : null;
                    _emailParam.BccAddress = !string.IsNullOrWhiteSpace(objClient.BCCMailAddress) ? objClient.BCCMailAddress : null;

                    _window = new BaseDXWindow
                    {
                        KeepPosition = false,
                        SizeToContent = SizeToContent.WidthAndHeight,
                        VerticalAlignment = VerticalAlignment.Center,
                        HorizontalAlignment = HorizontalAlignment.Center,
                        Title = "Send Email"
                    };
                    objSendMailForm = new Common.SendEmailOptions(_emailParam, _window);
                    _window.Content = objSendMailForm;
                    _window.ShowDialog();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the print window reference when it closes.
        /// </summary>
        private void dxTransPrint_Closed(object sender, EventArgs e)
        {
            dxTransPrint = null;
        }

        /// <summary>
        /// Moves focus to the output selector through DelayedExecute instead of straight away.
        /// </summary>
        private void dxTransPrint_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () => objNotionalProfitLossClientFile.cboSendOutputto.Focus());
        }

        /// <summary>
        /// Confirms the email and returns focus to the account code when the user presses OK.
        /// </summary>
        private void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            ErrorWindow.Result result = MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", MsgBoxBtnType.OK);
            if (result == ErrorWindow.Result.OK)
                cntrlSettlementWiseCodes.txtAccCode.Focus();
        }

        private void dgvTransactions_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Transaction detail is not offered in client-bill mode, for ageing or for the interest forms.
            if (OptionType != "ClientBill" && FormType != FormTypeName.BrAgeing && FormType != FormTypeName.BrIntFamily && FormType != FormTypeName.BrIntBranch)
            {
                // A valid focused row is required, and without one the double-click does nothing.
                if (gridTransactions.IsValidRowHandle(dgvTransactions.FocusedRowHandle))
                {
                    TransactionEntity objTransaction = (TransactionEntity)gridTransactions.SelectedItem;
                    objTransactionPopup = new NotionalTxnPopup(objTransaction, objNotPrfLossFilterCriteria, objNotPrfLossFilterCriteria.FormType);
                    AddTabItem(objTransactionPopup, "Client Transactions");
                }
            }
        }

        /// <summary>
        /// A new empty list is bound rather than the old one cleared, so rows for the previous
        /// account disappear as soon as the account changes.
        /// </summary>
        private void cntrlSettlementWiseCodes_AccChangedEvent(object sender, RoutedEventArgs e)
        {
            _listTransactionEntity = new List<TransactionEntity>();
            gridTransactions.ItemsSource = _listTransactionEntity;
        }

        /// <summary>
        /// Marks the screen busy when the filter's OK is clicked.
        /// </summary>
        private void cntrlSettlementWiseCodes_OkClick(object sender, BasicButtonArgs e)
        {
            IsLoading = true;
        }

        #endregion

        #region " - Individual PDF Generation - "

        // Client Transactions
        public void GenIndividualPDF(ModTurnoverSC _objSpecParam, List<EmailLogGrid> _objPDFClient, clsZipFile _ClientDet, string tcClFileName, NotionalPrfLossFilterCriteria _objNotPrfLoss)
        {
            // Starts a PDF job for the given clients. It shows the status tab with a running
            // timer, keeps the client list for progress updates and fills the status grid from it.
            AddTabItem(DuplexExpStatus, "Export Status");
            DuplexExpStatus.myFlipper.StartTimer();
            _EmailLogStatus = _objPDFClient;

            DuplexExpStatus.IntializeGrid(_objPDFClient);
            // For exchange-wise, a blank cash or derivative filter makes the screen create a new
            // criteria object and pass it to ListHelper.copyObject together with the supplied
            // criteria before sending the request.
            if (lcOptionType == "brStockExcha170" && (string.IsNullOrWhiteSpace(objNotPrfLossFilterCriteria.CashString) || string.IsNullOrWhiteSpace(objNotPrfLossFilterCriteria.FoString)))
            {
                objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
                ListHelper.copyObject(objNotPrfLossFilterCriteria, _objNotPrfLoss);
            }

            // The duplex call's completion clears IsLoading and stops the timer. Per-client
            // progress arrives separately through ServiceFactory's static event.
            _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
            _ReportProgressDuplexProxy.getClientTransDtlsPDFCompleted += new EventHandler<AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_getClientTransDtlsPDFCompleted);
            _ReportProgressDuplexProxy.getClientTransDtlsPDFAsync(tcClFileName, objNotPrfLossFilterCriteria);

            // This static event keeps a reference to the screen until DuplexExpStatus raises
            // PDFCompleted, whose handler, added on every call, removes it.
            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            DuplexExpStatus.PDFCompleted += (s1, e1) => 
            {
                ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(_ReportProgressDuplexProxy_PdfGeneratedCountReceived);
            };
        }

        void _ReportProgressDuplexProxy_getClientTransDtlsPDFCompleted(object sender, AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DuplexExpStatus.myFlipper.StopTimer();
        }

        /// <summary>
        /// Applies one progress batch. The payload is deserialized into ReportStatus items, and
        /// each item updates every log row whose trimmed CCLIENTCODE equals its trimmed ClientID,
        /// then refreshes the status grid with the whole list. Example: ClientID ' C1' updates the
        /// row coded 'C1 ', and a batch of three items refreshes the grid three times.
        /// </summary>
        void _ReportProgressDuplexProxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            ReportStatusByre _ReportStatus = e.ReportStatusn;
            var _ReportSt = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);

            foreach (ReportStatus item in _ReportSt)
            {
                _EmailLogStatus.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                {
                    Z.CSENDSTATUS = item.Status;
                    Z.ErrorDescription = item.ErrorDescription;
                    Z.FILENAME = item.FileName;
                    Z.FILELOCATION = item.FileLocation;
                });
                DuplexExpStatus.StatusUpdate(_EmailLogStatus, item.Status, "PDF File Generation Completed");
            }
        }

        #endregion

        #endregion
    }
}
