/*
 * Shows a drill-down grid for one row picked on a parent report: that row's transactions, its net
 * positions, its delivery status, or a demat register. Each constructor takes a different kind of
 * source row and stores it in its own field. It then sets ClientCode and ScripCode, binds the row
 * to LayoutRoot, wires the toolbar, adjusts the header labels, builds the grid columns and starts
 * an async service query. Later, whichever entity field is non-null decides which query FillGrid
 * sends and what name and header ExcelClick uses. The completed handlers clear IsLoading and bind
 * the decoded list to gridNotionalTxns. Only the register constructor fills tcExchangeBookType,
 * and RefreshClick checks that string to rerun the register query instead of FillGrid.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using FenraTo.MainReportProxy;



namespace FenraTo.CustomControl
{
    public partial class NotionalTxnPopup : BaseControl, IBaseControl
    {
        /// <summary>
        /// Source row for the notional, demat and register constructors. When it is non-null,
        /// FillGrid takes its getTransactions branch and ExcelClick exports under the name
        /// "Transactions".
        /// </summary>
        NotionalProfitLossDerEntity objNotionalProfitLossDerEntity = null;
        /// <summary>
        /// Supplies CashString and FoString to the queries. For SettlementType, FillGrid rewrites
        /// those strings in place on this object. The demat and register constructors leave it
        /// null.
        /// </summary>
        NotionalPrfLossFilterCriteria objNotionalPrfLossFilterCriteria = null;
        /// <summary>
        /// Read only by the net final delivery query in FillGrid.
        /// </summary>
        UltimateStatusDeliveryCriteria objUltimatStatusFilterCriteria = null;
        /// <summary>
        /// Takes the place of objNotionalPrfLossFilterCriteria as the source of the cash and FO
        /// strings when lDematShares is true.
        /// </summary>
        DelSharesDematCriteria objDelSharesDematCriteria = null;
        /// <summary>
        /// When non-null and no notional row is set, FillGrid asks for notional profit/loss and
        /// ExcelClick exports under the name "NotionalProfit-Loss".
        /// </summary>
        TransactionEntity objTransactionEntity = null;
        /// <summary>
        /// Summary row with no scrip code. Its client, name, date and branch are written into the
        /// header boxes once transactions arrive.
        /// </summary>
        modTransactionSummary objTransactionSummary = null;
        /// <summary>
        /// Source row for the net final delivery drill-down. FillGrid reaches it only when neither
        /// the notional row nor the transaction row is set.
        /// </summary>
        UltimateStatusDeliveryEntity objUltimateStatusEntity = null;
        /// <summary>
        /// Each completed handler replaces its list with the freshly decoded result, so every
        /// refresh overwrites the previous rows.
        /// </summary>
        List<TransactionEntity> _listTransactionEntity = null;
        List<NotionalProfitLossDerEntity> _listNotionalProfitLossDerEntity = null;
        List<UltimateStatusDeliveryEntity> _listUltimateStatusEntity = null;

        /// <summary>
        /// Set only by the DelSharesDematCriteria constructor. FillGrid reads it to choose which
        /// criteria object supplies the cash and FO strings.
        /// </summary>
        bool lDematShares = false;
        /// <summary>
        /// Filled only by the register constructor, as ExchangeName;BookType;Settlement.
        /// PrepareExchangeOption splits it on ';', and RefreshClick treats a non-empty value as
        /// register mode.
        /// </summary>
        string tcExchangeBookType = string.Empty;
        /// <summary>
        /// Demat register rows. It starts empty and is replaced only when a result decodes.
        /// </summary>
        List<DematSharesSC> _DematRe = new List<DematSharesSC>();
        /// <summary>
        /// A new client is created on each FillNormalRegGrid call. The completed handler reaches it
        /// through this field.
        /// </summary>
        MainReportsServiceClient mClient = null;


        /// <summary>
        /// Chooses the report index, the header wording, the key-column flags and which header
        /// labels show.
        /// </summary>
        public FormTypeName FormType { get; set; }
        /// <summary>
        /// Sent to every query. In ScripWise mode it also picks the preselected row once notional
        /// results arrive.
        /// </summary>
        public string ClientCode { get; set; }
        public string ScripCode { get; set; }


        #region Constructor

        /// <summary>
        /// Drill-down from a notional profit/loss row: it shows the transaction layout and loads
        /// through the getTransactions branch of FillGrid.
        /// </summary>
        public NotionalTxnPopup(NotionalProfitLossDerEntity _objNotionalProfitLossDerEntity, NotionalPrfLossFilterCriteria _objNotionalPrfLossFilterCriteria, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            objNotionalProfitLossDerEntity = _objNotionalProfitLossDerEntity;
            objNotionalPrfLossFilterCriteria = _objNotionalPrfLossFilterCriteria;
            // FormType must be set before VisibilityOfControls and the grid builder, which both
            // read it to choose labels and key columns.
            FormType = _FormType;
            ClientCode = objNotionalProfitLossDerEntity.ClientCode;
            ScripCode = objNotionalProfitLossDerEntity.ScripCode;
            // Binding the source row lets the header fields show its client and scrip details.
            LayoutRoot.DataContext = objNotionalProfitLossDerEntity;
            CrudButtonFunk();
            VisibilityOfControls();
            // The columns are built before FillGrid starts the query, so the async result binds to
            // a grid that already has its layout.
            TransactionGridGenerate();
            FillGrid();
        }

        /// <summary>
        /// Drill-down from a transaction row: it shows the notional layout. The notional field
        /// stays null, so FillGrid takes the objTransactionEntity branch.
        /// </summary>
        public NotionalTxnPopup(TransactionEntity _objTransactionEntity, NotionalPrfLossFilterCriteria _objNotionalPrfLossFilterCriteria, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            objTransactionEntity = _objTransactionEntity;
            objNotionalPrfLossFilterCriteria = _objNotionalPrfLossFilterCriteria;
            FormType = _FormType;
            ClientCode = objTransactionEntity.ClientCode;
            ScripCode = objTransactionEntity.ScripCode;
            LayoutRoot.DataContext = objTransactionEntity;
            CrudButtonFunk();
            VisibilityOfControls();
            NotionalGridGenerate();
            FillGrid();
        }

        /// <summary>
        /// Drill-down from a delivery status row: it uses the notional layout and the net final
        /// delivery query.
        /// </summary>
        public NotionalTxnPopup(UltimateStatusDeliveryEntity _objUltimateStatusDerEntity, UltimateStatusDeliveryCriteria _objUltimateStatusDeliveryCriteria, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            objUltimateStatusEntity = _objUltimateStatusDerEntity;
            objUltimatStatusFilterCriteria = _objUltimateStatusDeliveryCriteria;
            FormType = _FormType;
            ClientCode = objUltimateStatusEntity.ClientCode;
            ScripCode = objUltimateStatusEntity.ScripCode;
            LayoutRoot.DataContext = objUltimateStatusEntity;
            CrudButtonFunk();
            VisibilityOfControls();
            NotionalGridGenerate();
            FillGrid();
        }

        /// <summary>
        /// Drill-down from a transaction summary: it uses the transaction layout and queries by
        /// client only.
        /// </summary>
        public NotionalTxnPopup(modTransactionSummary _objTransactionSummary, NotionalPrfLossFilterCriteria _objNotionalPrfLossFilterCriteria, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            objTransactionSummary = _objTransactionSummary;
            objNotionalPrfLossFilterCriteria = _objNotionalPrfLossFilterCriteria;
            FormType = _FormType;
            ClientCode = objTransactionSummary.CCLIENTCODE;
            // The summary carries no scrip, so the query goes out with an empty scrip code.
            ScripCode = string.Empty;
            LayoutRoot.DataContext = objTransactionSummary;
            CrudButtonFunk();
            VisibilityOfControls();
            TransactionGridGenerate();
            FillGrid();
        }

        /// <summary>
        /// Demat drill-down: it uses the notional row for codes and the exchange code, and the
        /// demat criteria for the cash and FO strings.
        /// </summary>
        public NotionalTxnPopup(NotionalProfitLossDerEntity _objNotionalProfitLossDerEntity, DelSharesDematCriteria _objDelSharesDematCriteria, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();

            // Must be set before FillGrid so that it reads objDelSharesDematCriteria.
            // objNotionalPrfLossFilterCriteria stays null in this path.
            lDematShares = true;
            objNotionalProfitLossDerEntity = _objNotionalProfitLossDerEntity;
            objDelSharesDematCriteria = _objDelSharesDematCriteria;
            FormType = _FormType;

            // For these three ExchangeName values, the row's client and scrip codes and names are
            // overwritten from OOWNCODE, COMPCODE, CLIENTNAME and SHORTSCRIP. This happens before
            // binding, so the header and the query both use the overwritten values.
            if ((objNotionalProfitLossDerEntity.ExchangeName.Equals("brClientWise210")) || (objNotionalProfitLossDerEntity.ExchangeName.Equals("brStockExcha176")) || (objNotionalProfitLossDerEntity.ExchangeName.Equals("brScripWiseD262")))
            {
                objNotionalProfitLossDerEntity.ClientCode = ClientCode = objNotionalProfitLossDerEntity.OOWNCODE;
                objNotionalProfitLossDerEntity.ScripCode = ScripCode = objNotionalProfitLossDerEntity.COMPCODE;
                objNotionalProfitLossDerEntity.ClientName = objNotionalProfitLossDerEntity.CLIENTNAME;
                objNotionalProfitLossDerEntity.ScripName = objNotionalProfitLossDerEntity.SHORTSCRIP;
            }
            else
            {
                ClientCode = objNotionalProfitLossDerEntity.ClientCode;
                ScripCode = objNotionalProfitLossDerEntity.ScripCode;
            }

            LayoutRoot.DataContext = objNotionalProfitLossDerEntity;
            CrudButtonFunk();
            VisibilityOfControls();
            TransactionGridGenerate();
            FillGrid();
        }
        /// <summary>
        /// Register drill-down: it builds the register columns and loads through FillNormalRegGrid,
        /// never calling FillGrid.
        /// </summary>
        public NotionalTxnPopup(NotionalProfitLossDerEntity _objNotionalProfitLossDerEntity, FormTypeName _FormType)
        {
            InitializeComponent();
            ShortCutBind();
            objNotionalProfitLossDerEntity = _objNotionalProfitLossDerEntity;
            // Joins three fields with ';'. For example, ExchangeName "X-N-12", BookType "B" and
            // Settlement "S" give "X-N-12;B;S", and only the first part contains '-'.
            tcExchangeBookType = _objNotionalProfitLossDerEntity.ExchangeName + ";" + _objNotionalProfitLossDerEntity.BookType + ";" + _objNotionalProfitLossDerEntity.Settlement;

            FormType = _FormType;
            ClientCode = objNotionalProfitLossDerEntity.ClientCode;
            ScripCode = objNotionalProfitLossDerEntity.ScripCode;

            LayoutRoot.DataContext = objNotionalProfitLossDerEntity;
            CrudButtonFunk();
            VisibilityOfControls();
            NormalRegisterGrid();
            FillNormalRegGrid();
        }
        #endregion Constructor

        #region NavButtonCllick
        /// <summary>
        /// The register constructor is the only one that leaves tcExchangeBookType non-empty, so
        /// every other popup refreshes through FillGrid.
        /// </summary>
        private void RefreshClick()
        {
            if (!string.IsNullOrEmpty(tcExchangeBookType))
                FillNormalRegGrid();
            else
                FillGrid();
        }

        /// <summary>
        /// Builds a header whose parts end in '|'. For example, ("Scrip", "Transactions") gives
        /// "Scrip Wise Transactions for the Financial Year : FY |Scrip Name : n |Scrip Code : c
        /// |Date : dd/MM/yyyy|". Any type other than "Scrip" reads txtName and txtCode, so
        /// SettlementType shows "Stock Exchange Name" with the client text box.
        /// </summary>
        private string GetExcelHeader(string _TypeName, string _FormName)
        {
            string ExcelHeader = string.Empty;
            ExcelHeader = string.Format("{0} Wise {1} for the Financial Year : {2} |", _TypeName, _FormName, CurrentCompany.FinancialYear);

            if (_TypeName == "Scrip")
            {
                ExcelHeader += string.Format("{0} Name : {1} |", _TypeName, txtSName.Text);
                ExcelHeader += string.Format("{0} Code : {1} |", _TypeName, txtSCode.Text);
            }
            else
            {
                ExcelHeader += string.Format("{0} Name : {1} |", _TypeName, txtName.Text);
                ExcelHeader += string.Format("{0} Code : {1} |", _TypeName, txtCode.Text);
            }

            ExcelHeader += string.Format("Date : {0}|", dttxn.DateTime.ToString("dd/MM/yyyy"));
            return ExcelHeader;

        }

        /// <summary>
        /// The entity fields are checked in order, and the first match picks the file name and the
        /// report word. If only the delivery status row is set, neither branch runs, and the header
        /// and file name stay empty strings. A FormType outside the three listed ones also leaves
        /// the header empty.
        /// </summary>
        private void ExcelClick()
        {
            string ExcelHeader = string.Empty;
            string fileName = string.Empty;
            if (objNotionalProfitLossDerEntity != null || objTransactionSummary != null)
            {

                if (FormType == FormTypeName.ClientWise)
                    ExcelHeader = GetExcelHeader("Client", "Transactions");
                else if (FormType == FormTypeName.SettlementType)
                    ExcelHeader = GetExcelHeader("Stock Exchange", "Transactions");
                else if (FormType == FormTypeName.ScripWise)
                    ExcelHeader = GetExcelHeader("Scrip", "Transactions");
                fileName = "Transactions";
            }
            else if (objTransactionEntity != null)
            {
                if (FormType == FormTypeName.ClientWise)
                    ExcelHeader = GetExcelHeader("Client", "Net Outstanding Position");
                else if (FormType == FormTypeName.SettlementType)
                    ExcelHeader = GetExcelHeader("Stock Exchange", "Net Outstanding Position");
                else if (FormType == FormTypeName.ScripWise)
                    ExcelHeader = GetExcelHeader("Scrip", "Net Outstanding Position");
                fileName = "NotionalProfit-Loss";

            }
            // Exports the current grid contents. A non-empty result string is shown to the user.
            string result = ExportToExcel.ExportDataGrid(gridNotionalTxns, fileName, fileName, ExcelHeader, CurrentCompany.Telnofen, "ScripName", "Cyan", AppResources.XLVersion);
            if (!string.IsNullOrWhiteSpace(result))
                MessageHelper.Show(result, "Export Done", string.Empty);

        }
        /// <summary>
        /// Hooks the toolbar actions to this popup's handlers. Each delegate returns true once its
        /// handler has run.
        /// </summary>
        private void CrudButtonFunk()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
        }
        /// <summary>
        /// Turns on the shortcut information panel filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Every constructor calls this right after InitializeComponent, because ShortcutKeyInfo is
        /// a XAML element. Each entry gives the action name, the key combination and a description.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> lstShortcutinfo = new List<tbllds>();

            lstShortcutinfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutinfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(lstShortcutinfo, true);
        }
        #endregion NavButtonCllick

        #region  Service events
        /// <summary>
        /// IsLoading is cleared before the result is checked, so the loading state ends on failure
        /// too. Rows are bound sorted by ClientName. The first row matching the drill-down code is
        /// then selected: ScripCode for ClientWise and SettlementType, ClientCode for ScripWise.
        /// </summary>
        void objService_getNotionalProfitLossCompleted(object sender, QueryDataProxy.getNotionalProfitLossCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(e.Result, out _listNotionalProfitLossDerEntity))
            {
                gridNotionalTxns.ItemsSource = _listNotionalProfitLossDerEntity.OrderBy(p => p.ClientName);

                #region SelectedItem
                if (FormType == FormTypeName.ClientWise || FormType == FormTypeName.SettlementType)
                {
                    // The query was sent without a scrip code, so this is where the row for the
                    // originating scrip gets picked out.
                    var SelectedItemList = _listNotionalProfitLossDerEntity.Where(p => p.ScripCode.Equals(ScripCode)).ToList();
                    gridNotionalTxns.SelectedItem = SelectedItemList[0];
                }
                else if (FormType == FormTypeName.ScripWise)
                {
                    var SelectedItemList = _listNotionalProfitLossDerEntity.Where(p => p.ClientCode.Equals(ClientCode)).ToList();
                    gridNotionalTxns.SelectedItem = SelectedItemList[0];
                }
                #endregion SelectedItem

            }
        }
        /// <summary>
        /// Shared by the notional, demat and summary paths. It binds the decoded transactions
        /// sorted by ClientName.
        /// </summary>
        void objService_getTransactionsCompleted(object sender, QueryDataProxy.getTransactionsCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<TransactionEntity>>(e.Result, out _listTransactionEntity))
            {
                gridNotionalTxns.ItemsSource = _listTransactionEntity.OrderBy(p => p.ClientName);

                #region Transaction Summary
                // Only the summary path fills the header boxes here. The other paths rely on the
                // LayoutRoot binding instead.
                if (objTransactionSummary != null)
                {
                    txtCode.Text = objTransactionSummary.CCLIENTCODE;
                    txtName.Text = objTransactionSummary.CCLIENTNAME;
                    dttxn.DateTime = objTransactionSummary.DTRANSACTIONDATE;
                    txtBrCode.Text = objTransactionSummary.CBRANCHCODE;
                }
                #endregion Transaction Summary

            }
        }
        /// <summary>
        /// Binds the delivery status rows sorted by ClientName, with no preselected row.
        /// </summary>
        void objService_getNetFinalDeliveryCompleted(object sender, QueryDataProxy.getNetFinalDeliveryCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<UltimateStatusDeliveryEntity>>(e.Result, out _listUltimateStatusEntity))
            {
                gridNotionalTxns.ItemsSource = _listUltimateStatusEntity.OrderBy(p => p.ClientName);
            }
        }

        /// <summary>
        /// A fresh client is created and subscribed on each call. The filter comes from
        /// PrepareExchangeOption with the alias "Demat", along with "All" and the current time as
        /// both dates.
        /// </summary>
        void FillNormalRegGrid()
        {
            mClient = ServiceFactory.CreateMainReportsClient();
            this.mClient.getDematregisterCompleted += new EventHandler<MainReportProxy.getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
            mClient.getDematregisterAsync(PrepareExchangeOption("Demat"), "All", DateTime.Now, DateTime.Now, "",string.Empty, false);
            this.IsLoading = true;
        }

        /// <summary>
        /// Turns tcExchangeBookType into an SQL-like filter clause. Each ';' segment that contains
        /// '-' is split into exchange, group and vallan parts, and a segment with a '-' must have
        /// at least three parts. Segments without '-' are skipped. For example, "X-N-12;B;S" with
        /// alias Demat gives " and ( ( Demat.Exchcode = 'X' and Demat.Egroup = 'N' and Demat.Vallan
        /// = 12 ) ) ". Exchange and group are quoted, while the vallan part is inserted unquoted.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            string exchangeOption = string.Empty;
            string bhartStr = string.Empty;
            string[] splited;
            string[] splitedOption;
            splited = tcExchangeBookType.Split(';');
            if (splited.Length > 0)
            {
                foreach (string split in splited)
                {
                    splitedOption = split.Split('-');
                    if (splitedOption.Length > 1)
                    {
                        if (splitedOption[1].Trim() != "FU" && splitedOption[1].Trim() != "YF" && splitedOption[1].Trim() != "YE" && splitedOption[1].Trim() != "FB")
                            exchangeOption += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, splitedOption[0].Trim(), _Alias, splitedOption[1].Trim(), _Alias, splitedOption[2]);
                        else if (splitedOption[1].Trim() == "FU" || splitedOption[1].Trim() == "YF" || splitedOption[1].Trim() == "YE" || splitedOption[1].Trim() == "FB")
                            exchangeOption += string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", _Alias, splitedOption[0].Trim(), _Alias, splitedOption[1].Trim(), _Alias, splitedOption[2]);
                    }
                }
                // Substring drops the final "or", leaving ") ", so the clauses join as "(...) or
                // (...)". If no segment matched, the result is an empty string.
                if (exchangeOption.Length > 0)
                    exchangeOption = string.Format(" and ({0}) ", exchangeOption.Substring(0, exchangeOption.Length - 2));
            }
            return exchangeOption;
        }

        /// <summary>
        /// Decodes a list of containers, then decodes the first container's ListItem into register
        /// rows. An empty or null row list leaves the grid's previous ItemsSource in place.
        /// Exceptions clear IsLoading and are logged with this method's name.
        /// </summary>
        void mClient_getDematregisterCompleted(object sender, MainReportProxy.getDematregisterCompletedEventArgs e)
        {
            mClient.getDematregisterCompleted += new EventHandler<MainReportProxy.getDematregisterCompletedEventArgs>(mClient_getDematregisterCompleted);
            try
            {
                IsLoading = false;
                List<ListContainer> ListContainer = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out ListContainer, true))
                {
                    _DematRe = DeCompressor.Execute<List<DematSharesSC>>(ListContainer[0].ListItem);

                    if (_DematRe != null)
                    {
                        if (_DematRe.Count > 0)
                        {

                            gridNotionalTxns.ItemsSource = _DematRe;
                            gridNotionalTxns.Focus();
                            // Moves focus to the grid and makes the first column current, so
                            // keyboard navigation starts at the left edge.
                            gridNotionalTxns.CurrentColumn = gridNotionalTxns.Columns[0];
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


        #endregion  Service events

        #region Fill/Generate Grid
        /// <summary>
        /// Fill  Grid
        /// </summary>
        private void FillGrid()
        {
            // Records the toolbar as the current action control of the base control before the
            // query starts.
            _CurrActionControl = this.navCrud;
            // A new service client is created per call, and the handler is attached to that
            // instance only.
            QueryDataProxy.QuanevoDataServiceClient objService = ServiceFactory.CreateQuanevoDataClient();
            int reportindex = 0;

            // The first non-null source row decides the branch. The notional, demat and register
            // constructors all set objNotionalProfitLossDerEntity, so they land here.
            if (objNotionalProfitLossDerEntity != null)
            {
                // Report index for this branch: ClientWise 1, SettlementType 2, ScripWise 3. Any
                // other FormType leaves it at 0.
                if (FormType == FormTypeName.ClientWise)
                    reportindex = 1;
                if (FormType == FormTypeName.SettlementType)
                {
                    reportindex = 2;
                    if (objNotionalPrfLossFilterCriteria != null)
                    {
                        // The Replace calls are case-sensitive. Once rewritten, the strings
                        // contain "Exsauda" and "Foexsauda", which no longer contain "Sauda" or
                        // "Fosauda", so a later refresh leaves them unchanged.
                        if (!string.IsNullOrWhiteSpace(objNotionalPrfLossFilterCriteria.CashString) && !objNotionalPrfLossFilterCriteria.CashString.Contains("exSauda"))
                        {
                            objNotionalPrfLossFilterCriteria.CashString = objNotionalPrfLossFilterCriteria.CashString.Replace("Sauda", "Exsauda");
                        }

                        if (!string.IsNullOrWhiteSpace(objNotionalPrfLossFilterCriteria.FoString))
                            objNotionalPrfLossFilterCriteria.FoString = objNotionalPrfLossFilterCriteria.FoString.Replace("Fosauda", "Foexsauda");
                    }
                }

                if (FormType == FormTypeName.ScripWise)
                    reportindex = 3;


                objService.getTransactionsCompleted += new EventHandler<QueryDataProxy.getTransactionsCompletedEventArgs>(objService_getTransactionsCompleted);
                // Both calls send the same codes and the notional row's StockExchangeCode. They
                // differ only in which criteria object supplies CashString and FoString.
                if (lDematShares)
                {
                    IsLoading = true;
                    objService.getTransactionsAsync(reportindex, ClientCode, ScripCode, string.Empty, string.Empty, string.Empty, string.Empty, objDelSharesDematCriteria.CashString, objDelSharesDematCriteria.FoString, objNotionalProfitLossDerEntity.StockExchangeCode, "", "", "", "");
                }
                else
                {
                    IsLoading = true;
                    objService.getTransactionsAsync(reportindex, ClientCode, ScripCode, string.Empty, string.Empty, string.Empty, string.Empty, objNotionalPrfLossFilterCriteria.CashString, objNotionalPrfLossFilterCriteria.FoString, objNotionalProfitLossDerEntity.StockExchangeCode, "", "", "", "");
                }
            }
            else if (objTransactionEntity != null)
            {
                // Report index for the transaction-row and delivery-row branches: ClientWise 2,
                // SettlementType 3, ScripWise 5.
                if (FormType == FormTypeName.ClientWise)
                    reportindex = 2;
                if (FormType == FormTypeName.SettlementType)
                    reportindex = 3;
                if (FormType == FormTypeName.ScripWise)
                    reportindex = 5;

                IsLoading = true;
                bool onlyOpenPos = false;
                objService.getNotionalProfitLossCompleted += new EventHandler<QueryDataProxy.getNotionalProfitLossCompletedEventArgs>(objService_getNotionalProfitLossCompleted);
                // Only ClientCode narrows this query. The completed handler then selects the
                // originating row by ScripCode or ClientCode.
                objService.getNotionalProfitLossAsync(reportindex, ClientCode, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, objNotionalPrfLossFilterCriteria.CashString, objNotionalPrfLossFilterCriteria.FoString, true, onlyOpenPos, false);

            }
            else if (objUltimateStatusEntity != null)
            {
                if (FormType == FormTypeName.ClientWise)
                    reportindex = 2;
                if (FormType == FormTypeName.SettlementType)
                    reportindex = 3;
                if (FormType == FormTypeName.ScripWise)
                    reportindex = 5;


                IsLoading = true;
                objService.getNetFinalDeliveryCompleted += new EventHandler<QueryDataProxy.getNetFinalDeliveryCompletedEventArgs>(objService_getNetFinalDeliveryCompleted);

                // All filter values except the two codes come from the delivery criteria passed to
                // the constructor.
                objService.getNetFinalDeliveryAsync(reportindex, objUltimatStatusFilterCriteria.FirmNumber, objUltimatStatusFilterCriteria.POADate, objUltimatStatusFilterCriteria.OpCriteria,
                    ClientCode, ScripCode, objUltimatStatusFilterCriteria.CurrentFirm, objUltimatStatusFilterCriteria.ProductCode, objUltimatStatusFilterCriteria.Onlymismatch
                    , false);
            }
            else if (objTransactionSummary != null)
            {
                // Same 1/2/3 mapping as the notional branch. The stock exchange code is sent as 0
                // because a summary row carries none.
                if (FormType == FormTypeName.ClientWise)
                    reportindex = 1;
                if (FormType == FormTypeName.SettlementType)
                    reportindex = 2;
                if (FormType == FormTypeName.ScripWise)
                    reportindex = 3;

                IsLoading = true;
                objService.getTransactionsCompleted += new EventHandler<QueryDataProxy.getTransactionsCompletedEventArgs>(objService_getTransactionsCompleted);
                objService.getTransactionsAsync(reportindex, ClientCode, ScripCode, string.Empty, string.Empty, string.Empty, string.Empty, objNotionalPrfLossFilterCriteria.CashString, objNotionalPrfLossFilterCriteria.FoString, 0, "", "", "", "");
            }

        }
        /// <summary>
        /// Generate Grid For Tranasaction Grid
        /// </summary>
        private void TransactionGridGenerate()
        {
            // Each pipe-separated string gives one value per column, in the same order. For
            // example, the eleventh entry of fieldName is TransactionDate, and its caption, flag,
            // width, type and edit flag are the eleventh entries of the other strings. There are
            // 48 columns here, and all six strings must keep the same count and order when a
            // column is added.
            try
            {
                gridNotionalTxns.Columns.Clear();

                string captionText = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                captionText += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                captionText += "Product Code|Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                captionText += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                captionText += "TradeablLot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|BS|";
                captionText += "TT|IE|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|CTCL Terminal|";
                captionText += "Quantity|Market Rate|Net Rate|Brok Contract|Value Brokerage|Amount|Trading Member Code|CTCL Order Number";

                string fieldName = "TermCode|BrCode|Family|SubCode|SubFamily|";
                fieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                fieldName += "ProductCode|TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                fieldName += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                fieldName += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|BuySell|";
                fieldName += "Saudatype|Specialind|OrderNumber|OrderTime|TradeNumber|TradeTime|STerminal|CtclTerminalID|";
                fieldName += "Quantity|MarketRate|NetRate|BrokPerContarct|ValueBrokerage|Amount|TradingMemberCode|CtclOrderNumber";

                string keyfield = "N|N|N|N|N|";
                keyfield += "N|N|N|N|";
                // ScripWise marks the client code and name columns Y and the scrip ones N. The
                // other form types do the reverse, matching the columns that vary in each
                // drill-down.
                if (FormType == FormTypeName.ScripWise)
                    keyfield += "N|N|Y|Y|Y|N|N|Y|Y|Y|Y|";
                else
                    keyfield += "N|N|Y|Y|Y|Y|Y|N|N|Y|Y|";

                keyfield += "Y|N|N|N|N|";
                keyfield += "N|N|N|N|N|Y|Y|";
                keyfield += "Y|Y|Y|Y|Y|Y|Y|Y|";
                keyfield += "Y|Y|Y|N|N|Y|N|N";

                string width = "80|80|80|80|80|";
                width += "80|80|80|80|";
                width += "80|80|90|80|87|80|150|80|150|40|70|";
                width += "30|80|80|80|80|";
                width += "80|80|80|80|80|80|40|";
                width += "40|40|120|100|120|100|80|100|";
                width += "100|100|100|100|100|100|100|100";

                string datatypes = "C|C|C|C|C|";
                datatypes += "C|C|C|C|";
                datatypes += "N|D|C|C|C|C|C|C|C|N|N4|";
                datatypes += "C|C|N|N|N|";
                datatypes += "C|N|N|N|N|DT|C|";
                datatypes += "C|C|C|C|C|C|C|C|";
                datatypes += "N3|N4|N4|N2|N2|N2|C|C";

                string allowedit = "N|N|N|N|N|";
                allowedit += "N|N|N|N|";
                allowedit += "N|N|N|N|N|N|N|N|N|N|N|";
                allowedit += "N|N|N|N|N|";
                allowedit += "N|N|N|N|N|N|N|";
                allowedit += "N|N|N|N|N|N|N|N|";
                allowedit += "Y|N|N|Y|Y|Y|N|N";


                // SearchBox builds the grid's columns from the six parallel strings.
                SearchBox sb = new SearchBox();
                sb.Generate(captionText, fieldName, keyfield, width, datatypes, allowedit, gridNotionalTxns);
                sb = null;

                //transtype
                ((ColumnBase)gridNotionalTxns.Columns["Optiontype"]).DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                ((ColumnBase)gridNotionalTxns.Columns["StrikePrice"]).DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                ((ColumnBase)gridNotionalTxns.Columns["Saudatype"]).DisplayTemplate = this.Resources["TransactionTypeColumn1"] as ControlTemplate;

                ((ColumnBase)gridNotionalTxns.Columns["ExpiryDate"]).EditSettings.NullValue = DateTime.MinValue;
                ((ColumnBase)gridNotionalTxns.Columns["ExpiryDate"]).EditSettings.NullText = string.Empty;

            }
            catch (Exception ex)
            {
                // An error while building columns is shown to the user, and the grid keeps
                // whatever columns were added before the failure.
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Generate Grid For Notional Grid
        /// </summary>
        private void NotionalGridGenerate()
        {
            // Uses the same six parallel strings as the transaction layout, for 47 columns. The
            // transaction detail columns are replaced by brought-forward, purchase, sales, net and
            // market value columns.
            try
            {
                gridNotionalTxns.Columns.Clear();

                string captionText = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                captionText += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                captionText += "Product Code|Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                captionText += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                captionText += "TradeablLot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|Operation|";
                captionText += "B/f Quantity|B/f Value|B/f Average|";
                captionText += "Purchase Qty|Purchase Value|Purchase Average|Sales Qty|Sales Value|Sales Average|";
                captionText += "Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit/Loss";

                string fieldName = "TermCode|BrCode|Family|SubCode|SubFamily|";
                fieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                fieldName += "ProductCode|TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                fieldName += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                fieldName += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|Operation|";
                fieldName += "NBFQTY|NBFVALUE|NBFAVERAGE|";
                fieldName += "PurchaseQty|PurchaseValue|PurchaseAverage|SalesQty|SalesValue|SalesAverage|";
                fieldName += "NetQty|NetValue|NetAverage|MarketRate|MarketValue|ProfitLoss";


                string keyfield = "N|N|N|N|N|";
                keyfield += "N|N|N|N|";
                // The same scrip/client flag swap as in the transaction layout, over the same
                // eleven columns.
                if (FormType == FormTypeName.ScripWise)
                    keyfield += "N|N|Y|Y|Y|N|N|Y|Y|Y|Y|";
                else
                    keyfield += "N|N|Y|Y|Y|Y|Y|N|N|Y|Y|";

                keyfield += "Y|N|N|N|N|";
                keyfield += "N|N|N|N|N|Y|N|";
                keyfield += "Y|Y|Y|";
                keyfield += "Y|Y|Y|Y|Y|Y|";
                keyfield += "Y|Y|Y|Y|Y|Y";

                string width = "80|80|80|80|80|";
                width += "80|80|80|80|";
                width += "80|80|80|80|87|90|150|80|150|40|70|";
                width += "30|80|80|80|80|";
                width += "80|80|80|80|80|80|80|";
                width += "90|90|90|";
                width += "100|100|100|100|100|100|";
                width += "100|100|100|80|100|100";

                string datatypes = "C|C|C|C|C|";
                datatypes += "C|C|C|C|";
                datatypes += "N|D|C|C|C|C|C|C|C|N|N4|";
                datatypes += "C|C|N|N|N|";
                datatypes += "C|N|N|N|N|DT|C|";
                datatypes += "N2|N2|N2|";
                datatypes += "N3|N2|N4|N3|N2|N4|";
                datatypes += "N3|N2|N4|N2|N2|N2";

                string allowedit = "N|N|N|N|N|";
                allowedit += "N|N|N|N|";
                allowedit += "N|N|N|N|N|N|N|N|N|N|N|";
                allowedit += "N|N|N|N|N|";
                allowedit += "N|N|N|N|N|N|N|";
                allowedit += "Y|Y|Y|";
                allowedit += "Y|Y|N|Y|Y|N|";
                allowedit += "Y|Y|N|N|Y|Y";


                SearchBox sb = new SearchBox();
                sb.Generate(captionText, fieldName, keyfield, width, datatypes, allowedit, gridNotionalTxns);
                sb = null;

                ((ColumnBase)gridNotionalTxns.Columns["Optiontype"]).DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                ((ColumnBase)gridNotionalTxns.Columns["StrikePrice"]).DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as ControlTemplate;

                ((ColumnBase)gridNotionalTxns.Columns["ExpiryDate"]).EditSettings.NullValue = DateTime.MinValue;
                ((ColumnBase)gridNotionalTxns.Columns["ExpiryDate"]).EditSettings.NullText = string.Empty;

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        private void NormalRegisterGrid()
        {
            try
            {
                // Register layout built from the same six parallel strings, with no column
                // templates or null-date settings applied afterwards.
                gridNotionalTxns.Columns.Clear();
                string captionText = "Exch|Book Type|Settlement|Date|Scrip Code|Scrip Name|ISIN Code|R. Depo.|R. Code|Received From|Quantity|Rec. BookType|Rec. Vallan|R. DP Code|R. DP ID|R. DP Name|Transaction|G. Code|Given To|G. Depo|Quantity|Trf. Booktype|Trf. Vallan|G. DP Code|G. DP ID|G. DP Name|Flag|Ex. Date|Serial|Transaction|R. Family|R. Branch Code|R. Sub Family|R. Dealer Code|R. Team Leader|R. Introducer Code|R.Relationship Code|R. Group|G. Family|G. Branch Code|G. Sub Family|G. Dealer Code|G. Team Leader|G. Introducer Code|G. Realationship Code|G. Group|R.Total|G.Total|Booktype Code";
                string fieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDEMATDATE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CRECDEPOSITORY|CRECCLIENTCODE|CRECCLIENTNAME|NRECQTY|CRECBOOKTYPE|RVALLAN|CRECDPCODE|CRECDPID|CRECDEPOSITORYNAME|NRECDEMATTRANSACT|CGIVCLIENTCODE|CGIVCLIENTNAME|CGIVDEPOSITORY|NGIVQTY|CTRFBOOKTYPE|NTRFVALLAN|CGIVDPCODE|CGIVDPID|CGIVDEPOSITORYNAME|CTRANSFERFLAG|DTRANSFERDATE|NCHEQUENO|NGIVDEMATTRANSACT|CRECFAMILY|CRECBRANCHCODE|CRECSUBFAMILY|CRECDEALERCODE|CRECTEAMLEADER|CRECINTRODUCERCODE|CRECRELATIONSHIPCODE|RGROUP|CGIVFAMILY|CGIVBRANCHCODE|CGIVSUBFAMILY|CGIVDEALERCODE|CGIVTEAMLEADER|CGIVINTRODUCERCODE|CGIVRELATIONSHIPCODE|GGROUP|NRECTOTAL|NGIVTOTAL|CBOOKTYPECODE";
                string keyfield = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                string width = "48|84|77|70|90|200|100|60|90|150|100|100|60|90|90|200|90|90|200|60|90|100|60|90|90|200|50|70|60|90|60|60|60|60|60|60|60|60|60|60|60|60|60|60|60|60|50|50|50";
                string datatypes = "C|C|N|DT|C|C|C|C|C|C|N|C|C|C|C|C|N|C|C|C|N|C|C|C|C|C|C|DT|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C";
                string allowedit = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                SearchBox sb = new SearchBox();
                sb.Generate(captionText, fieldName, keyfield, width, datatypes, allowedit, gridNotionalTxns);
                sb = null;

            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        #endregion Fill/Generate Grid

        #region Other functions

        /// <summary>
        /// ScripWise hides the client code and name fields and shows the scrip ones, matching the
        /// text boxes that GetExcelHeader reads for "Scrip". SettlementType only relabels the code
        /// field, and other form types keep the XAML defaults.
        /// </summary>
        private void VisibilityOfControls()
        {
            if (FormType == FormTypeName.ScripWise)
            {
                lcCcode.Visibility = System.Windows.Visibility.Collapsed;
                lcCName.Visibility = System.Windows.Visibility.Collapsed;

                lcScode.Visibility = System.Windows.Visibility.Visible;
                lcSName.Visibility = System.Windows.Visibility.Visible;
            }
            else if (FormType == FormTypeName.SettlementType)
                lcCcode.Label = "Stock Exchange Code";

        }
        #endregion Other functions

        #region IBaseControl Members

        /// <summary>
        /// Title that the hosting code can show for the popup.
        /// </summary>
        public string GetTitle()
        {
            return "Transaction Popup";
        }

        /// <summary>
        /// The transaction date editor is offered as the control to focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return dttxn; }
        }

        #endregion

        #region IDisposable Members

        /// <summary>
        /// Has no body, so disposing the popup releases nothing held in these fields.
        /// </summary>
        public void Dispose()
        {
        }

        #endregion

    }
}
