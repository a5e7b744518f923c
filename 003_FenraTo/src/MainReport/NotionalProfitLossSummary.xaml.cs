/*
 * Drives a notional profit and loss screen with two grids: a per-client summary loaded through the
 * main reports service, and a per-scrip detail grid loaded through the query data service for
 * whichever summary row has focus. Leaving the transaction date field can fetch settlement entries
 * into the exchange/book type/settlement combo. PrepareExchangeOption later splits that combo's
 * text into SQL filter fragments, which are sent with both report requests. Each asynchronous call
 * subscribes its completion handler just before calling, and the handler unsubscribes itself.
 * Dispose aborts the live clients and tears down the layout, grids and resources.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using DevExpress.Xpf.Grid;
using Model;
using DevExpress.Xpf.Printing;
using AppControls;
using FenraTo.MainReportProxy;
using DevExpress.Xpf.Controls;
using TalteTra;
using FenraTo.AddonProxy;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.DocumentViewer;
using DevExpress.Xpf.Core.ServerMode;
using DevExpress.Data;

namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for NotionalProfitLostSummary.xaml
    /// </summary>
    public partial class NotionalProfitLossSummary : BaseControl, IBaseControl
    {
        /// <summary>
        /// Holds the most recently created query data client; both the settlement call and the
        /// detail call replace it, so only the latest one is reachable here for Dispose to abort.
        /// </summary>
        QueryDataProxy.QuanevoDataServiceClient objQuanevo = null;
        /// <summary>
        /// Marks the client of the newest detail request; objQuanevo_getNotionalProfitLossCompleted
        /// compares the replying sender against it and drops replies from older requests.
        /// </summary>
        QueryDataProxy.QuanevoDataServiceClient objDetailClient = null;
        MainReportsServiceClient objMainReport = null;
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Only lives for the length of one Generate call; each grid generator sets it back to null
        /// right afterwards.
        /// </summary>
        SearchBox generateCol = null;

        /// <summary>
        /// Filled by the settlement reply with every entry's NSelect set to true; FormatComboString
        /// counts the entries still selected to decide whether the combo text is rebuilt or
        /// cleared.
        /// </summary>
        private List<getSettlementMaster> _listSettlementEntity = null;
        protected internal List<getClientlisttable> listClients = null;
        /// <summary>
        /// Replaced on every detail reply, and reset to an empty list when the summary reply fails.
        /// </summary>
        protected internal List<NotionalProfitLossDerEntity> _listNotionalProfitLossDerEntity = null;
        /// <summary>
        /// Replaced by each summary reply; its Count is checked before a focused summary row
        /// triggers a detail request.
        /// </summary>
        protected internal List<NotionalProfitLossSummaryEntity> _listNotionalProfitLossSummaryEntity = null;
        /// <summary>
        /// Receives the focused summary row's client name and code each time a detail request is
        /// sent.
        /// </summary>
        protected internal NotionalPrfLossFilterCriteria objNotPrfLossFilterCriteria = null;
        /// <summary>
        /// Set as the DataContext of layoutControl1; its OperatorCriteria string, compared to
        /// "Product Level", picks the ProductCode column visibility and the numeric mode sent with
        /// both report requests.
        /// </summary>
        protected internal NotionalPrfLossSummaryCriteria objNotionalPrfLossSummaryCriteria = null;
        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// These six strings are scratch buffers shared by both grid generators and are overwritten
        /// on every call.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;
        string _ClientFilter = string.Empty;
        string strInnerQuery = string.Empty;
        string strReoprtHeader = string.Empty;
        string _ExchangeDetails = string.Empty;
        string lcStr = string.Empty;

        /// <summary>
        /// The order of the steps matters: AddDefaultValues must set OperatorCriteria before the
        /// two grid generators read it to decide whether ProductCode is visible.
        /// </summary>
        public NotionalProfitLossSummary()
        {
            InitializeComponent();
            ShortCutBind();
            _CurrActionControl = navCrud;
            _listSettlementEntity = new List<getSettlementMaster>();
            _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
            _listNotionalProfitLossSummaryEntity = new List<NotionalProfitLossSummaryEntity>();
            objNotPrfLossFilterCriteria = new NotionalPrfLossFilterCriteria();
            objNotionalPrfLossSummaryCriteria = new NotionalPrfLossSummaryCriteria();
            cboOutputCriteria.ItemsSource = new OutputCriteriaList();
            ButtonFunk();
            AddDefaultValues();
            GridColumnGenerator();
            GridColumnGeneratorsummary();
            // The Report button stays disabled until a summary reply deserializes successfully.
            navCrud.EnableButton(ButtonType.Report, false);
        }

        #region ButtonFunctionality

        /// <summary>
        /// ButtonFunctionality
        /// </summary>
        private void ButtonFunk()
        {
            // Each navigator delegate runs its action and then returns true.
            navCrud.RefreshFunc = delegate()
            {
                RefreshClick();
                return true;
            };
            navCrud.ExportToExcelFunc = delegate()
            {
                ExcelClick();
                return true;
            };
            navCrud.InfoFunc = delegate()
            {
                InfoClick();
                return true;
            };
        }

        #endregion ButtonFunctionality

        #region KeyBoardShortCut

        /// <summary>
        /// InfoClick
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Shortcuts
        /// </summary>
        private void ShortCutBind()
        {
            // Each row pairs an action name, its key combination and a description, for display in
            // the shortcut info panel.
            lstShortcutInfo = new List<AppControls.tbllds>();
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion KeyBoardShortCut

        /// <summary>
        /// AddDefaultValuesToForms
        /// </summary>
        private void AddDefaultValues()
        {
            // The default date includes the current time; dtTransaction_LostFocus compares
            // settlement dates against the picked value's Date part only.
            objNotionalPrfLossSummaryCriteria.TransactionDate = DateTime.Now;
            // "Product Level" is the exact string that every branch in this class compares
            // against; any other value selects the alternative mode.
            objNotionalPrfLossSummaryCriteria.OperatorCriteria = "Product Level";
            layoutControl1.DataContext = objNotionalPrfLossSummaryCriteria;
        }

        #region Call Services

        /// <summary>
        /// Settlement Details
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                // This replaces objQuanevo but leaves objDetailClient alone, so a detail reply
                // that is still pending keeps passing its staleness check.
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                // The selected transaction date is the only value taken from the form; the other
                // arguments are fixed.
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "", false);

            }
            catch (Exception ex)
            {
                // Failures here are only logged; the combo keeps whatever list it had before.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Call Services

        #region GridProperties

        /// <summary>
        /// Notional Profit Loss - Grid Columns Generator
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first so that calling this again rebuilds the grid
                // instead of adding duplicate columns.
                gridNotionalPrftLoss.Columns.Clear();
                // The six pipe-separated strings are positional and each holds 44 entries in the
                // same order, so adding or removing a column means editing every string at the
                // same position; the "*" and "/ Price" headers label the Multiplier and
                // StrikePrice fields.
                FieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                FieldHeader += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                //Main
                FieldHeader += "Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Product Code|*|/ Price|";

                //Futures
                //Options
                FieldHeader += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                FieldHeader += "Tradeable Lot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|Operation|";

                //TranCharges
                FieldHeader += "Purchase Qty|Purchase Value|Purchase Average|Sales Qty|Sales Value|Sales Average|";
                FieldHeader += "Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit Loss";

                //ColumnName
                FieldName = "ClientCode|ClientName|TermCode|BrCode|Family|SubCode|SubFamily|";
                FieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                //Main
                FieldName += "TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ProductCode|Multiplier|StrikePrice|";
                //Futures
                //Options
                FieldName += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                FieldName += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|Operation|";
                //TranCharges
                FieldName += "PurchaseQty|PurchaseValue|PurchaseAverage|SalesQty|SalesValue|SalesAverage|";
                FieldName += "NetQty|NetValue|NetAverage|MarketRate|MarketValue|ProfitLoss";


                // Only one entry depends on the mode: the seventh flag of the Main group, which
                // belongs to ProductCode, is Y for "Product Level" and N otherwise; later mode
                // changes are handled by cboOutputCriteria_SelectedIndexChanged without
                // regenerating the columns.
                ColumnVisible = "N|N|N|N|N|N|N|";
                ColumnVisible += "N|N|N|N|";
                //Main
                if (objNotionalPrfLossSummaryCriteria.OperatorCriteria == "Product Level")
                    ColumnVisible += "N|Y|Y|Y|Y|Y|Y|Y|Y|";
                else
                    ColumnVisible += "N|Y|Y|Y|Y|Y|N|Y|Y|";
                //Futures
                //Options
                ColumnVisible += "Y|N|N|N|N|";
                ColumnVisible += "N|N|N|N|N|Y|N|";

                //TranCharges
                ColumnVisible += "Y|Y|Y|Y|Y|Y|";
                ColumnVisible += "Y|Y|Y|Y|Y|Y";

                //ColumnWidth
                ColumnWidth = "80|80|80|80|80|80|80|";
                ColumnWidth += "80|80|80|80|";
                ColumnWidth += "80|75|80|80|80|150|80|40|70|";
                ColumnWidth += "30|80|80|80|80|";
                ColumnWidth += "80|80|80|80|80|80|80|";
                ColumnWidth += "100|100|100|100|100|100|";
                ColumnWidth += "100|100|100|80|100|100";

                DataType = "C|C|C|C|C|C|C|";
                DataType += "C|C|C|C|";
                DataType += "D|C|C|C|C|C|N|N|N4|";
                DataType += "C|C|N|N|N|";
                DataType += "C|N|N|N|N|D|C|";
                DataType += "N2|N2|N4|N2|N2|N4|";
                DataType += "N2|N2|N4|N2|N2|N2";

                // Totals are flagged for the quantity, value, market value and profit loss
                // columns; averages and the market rate are flagged N, since a sum of per-row
                // averages or rates is not a meaningful figure.
                ColumnSummary = "N|N|N|N|N|N|N|";
                ColumnSummary += "N|N|N|N|";
                ColumnSummary += "N|N|N|N|N|N|N|N|N|";
                ColumnSummary += "N|N|N|N|N|";
                ColumnSummary += "N|N|N|N|N|N|N|";
                ColumnSummary += "Y|Y|N|Y|Y|N|";
                ColumnSummary += "Y|Y|N|N|Y|Y";

                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType,
                    ColumnSummary, gridNotionalPrftLoss, string.Empty, false, "", "");
                // After Generate has created the columns, Optiontype and StrikePrice are given the
                // OpnTypColumnTemplate1 display template; these lookups by name depend on both
                // fields being present in FieldName.
                generateCol = null;
                ((GridColumn)(gridNotionalPrftLoss.Columns["Optiontype"])).DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                ((GridColumn)(gridNotionalPrftLoss.Columns["StrikePrice"])).DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
            }
            catch (Exception ex)
            {
                // Any failure while building the columns is logged, and the grid is left with
                // whatever columns existed when the exception was thrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Notional Profit and Loss Summary - Grid Column Generator
        /// </summary>
        private void GridColumnGeneratorsummary()
        {
            try
            {
                // Same positional layout as the detail grid, but with 24 entries per string in
                // each of the six lists.
                gridNotionalPrftLossSummary.Columns.Clear();
                FieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                FieldHeader += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                FieldHeader += "Exchange|BookType|Settlement|Product Code|";
                FieldHeader += "Profit Loss|Cash Profit/Loss|Future Profit/Loss|Options Profit/Loss|Total Profit Loss|";
                FieldHeader += "Mobile No.|STD No.|Tel 1|Tel 2";

                //ColumnName
                FieldName = "ClientCode|ClientName|TermCode|BrCode|Family|SubCode|SubFamily|";
                FieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                FieldName += "ExchangeName|BookType|Settlement|ProductCode|";
                FieldName += "ProfitLoss|CashProLoss|FutureProLoss|OptionProLoss|TotalProLoss|";
                FieldName += "MobileNo|STDNo|Tel1|Tel2";


                // Client code and name are the only visible identity columns; the fourth flag of
                // the next group, which belongs to ProductCode, follows the mode in the same way
                // as in the detail grid.
                ColumnVisible = "Y|Y|N|N|N|N|N|";
                ColumnVisible += "N|N|N|N|";
                if (objNotionalPrfLossSummaryCriteria.OperatorCriteria == "Product Level")
                    ColumnVisible += "Y|Y|Y|Y|";
                else
                    ColumnVisible += "Y|Y|Y|N|";
                ColumnVisible += "Y|Y|Y|Y|Y|";
                ColumnVisible += "Y|Y|Y|Y";

                ColumnWidth = "90|200|80|80|80|80|80|";
                ColumnWidth += "80|80|80|80|";
                ColumnWidth += "80|100|80|90|";
                ColumnWidth += "100|100|100|100|120|";
                ColumnWidth += "100|100|100|100";

                DataType = "C|C|C|C|C|C|C|";
                DataType += "C|C|C|C|";
                DataType += "C|C|C|N|";
                DataType += "N2|N2|N2|N2|N2|";
                DataType += "C|C|C|C";

                ColumnSummary = "N|N|N|N|N|N|N|";
                ColumnSummary += "N|N|N|N|";
                ColumnSummary += "N|N|N|N|";
                // Every profit/loss column and the four phone columns are flagged Y in this list.
                ColumnSummary += "Y|Y|Y|Y|Y|";
                ColumnSummary += "Y|Y|Y|Y";

                // The summary grid gets no custom display templates after generation.
                generateCol = new SearchBox();
                generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType,
                    ColumnSummary, gridNotionalPrftLossSummary, string.Empty, false, "", "");
                generateCol = null;
            }
            catch (Exception ex)
            {
                // Failures are logged without being shown to the user.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion GridProperties

        #region GridDataBinding

        /// <summary>
        /// NotionalProfitLoss Summary Grid Loading Method
        /// </summary>
        private void CallNotaionalDetailsSummary()
        {
            try
            {
                // The summary request is always sent with an empty client filter; the per-client
                // filter only applies to detail requests.
                _ClientFilter = string.Empty;
                // A new client is created on every refresh, and only the latest one is kept in
                // objMainReport for the completion handler and Dispose.
                objMainReport = ServiceFactory.CreateMainReportsClient();
                // Cleared in objMainReport_getNotionalProfitLossSummaryCompleted whether the reply
                // succeeds or fails.
                IsLoading = true;
                // Mode 2 is sent for "Product Level" and 1 otherwise; both branches pass two
                // filter fragments built from the same combo text, one for the "Sauda" alias and
                // one for "FoSauda".
                if (objNotionalPrfLossSummaryCriteria.OperatorCriteria == "Product Level")
                {
                    // The handler is attached before the async call so the reply cannot arrive
                    // unobserved; the handler detaches itself when it runs.
                    objMainReport.getNotionalProfitLossSummaryCompleted += new EventHandler<getNotionalProfitLossSummaryCompletedEventArgs>(objMainReport_getNotionalProfitLossSummaryCompleted);
                    objMainReport.getNotionalProfitLossSummaryAsync(2, _ClientFilter, "", "", "", "", "",
                            PrepareExchangeOption("Sauda"), PrepareExchangeOption("FoSauda"), null);

                }
                else
                {
                    objMainReport.getNotionalProfitLossSummaryCompleted += new EventHandler<getNotionalProfitLossSummaryCompletedEventArgs>(objMainReport_getNotionalProfitLossSummaryCompleted);
                    objMainReport.getNotionalProfitLossSummaryAsync(1, _ClientFilter, "", "", "", "", "",
                            PrepareExchangeOption("Sauda"), PrepareExchangeOption("FoSauda"), null);

                }
            }
            catch (Exception ex)
            {
                // Exceptions here are logged, and IsLoading may already have been set to true at
                // that point.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// NotionalProfitLoss Temp Output
        /// </summary>
        /// <param name="_ClientFilter"></param>
        private void CallNotaionalDetails(string _ClientFilter)
        {
            // The parameter shadows the _ClientFilter field; the caller passes the focused summary
            // row's client code.
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                // Recording this client as the latest detail request means that when the user
                // moves quickly across rows, each row gets its own client, but only the last one's
                // reply is bound to the grid.
                objDetailClient = objQuanevo;
                Boolean blnSelectFields = false;
                // Stays true until the reply to the latest detail request arrives; replies to
                // older requests return early without clearing it.
                IsLoading = true;
                // Mode selection matches the summary request: 2 for "Product Level", 1 otherwise.
                if (objNotionalPrfLossSummaryCriteria.OperatorCriteria == "Product Level")
                {
                    objQuanevo.getNotionalProfitLossCompleted += new EventHandler<QueryDataProxy.getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                    objQuanevo.getNotionalProfitLossAsync(2, _ClientFilter, "", "", "", "", "",
                            PrepareExchangeOption("Sauda"), PrepareExchangeOption("FoSauda"), true, blnSelectFields, false, null);

                }
                else
                {
                    objQuanevo.getNotionalProfitLossCompleted += new EventHandler<QueryDataProxy.getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                    objQuanevo.getNotionalProfitLossAsync(1, _ClientFilter, "", "", "", "", "",
                            PrepareExchangeOption("Sauda"), PrepareExchangeOption("FoSauda"), true, blnSelectFields, false, null);

                }
            }
            catch (Exception ex)
            {
                // Only logged; no reply handler will run for a call that failed to start.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion GridDataBinding

        #region CRUD

        /// <summary>
        /// To Combine Exchange and BookType and Settlement in Query
        /// </summary>
        /// <param name="_Alias"></param>
        private string PrepareExchangeOption(string _Alias)
        {
            // strInnerQuery is a shared field, so it is reset on every call. Worked example: combo
            // text "E1-B1-5;E2-FU-7" with alias "Sauda" keeps only the first entry and returns "
            // and ( ( Sauda.Exchcode = 'E1' and Sauda.Egroup = 'B1' and Sauda.Vallan = 5 ) ) ";
            // with "FoSauda" it keeps only the second entry. When no entry matches, an empty
            // string is returned, so no clause is added.
            strInnerQuery = string.Empty;
            try
            {
                string Chr = cboExchangeBooktype.Text;
                string[] strArr = null;
                string SplitBy = ";";
                // Splitting an empty text yields one empty element, so Length is at least 1; that
                // element splits into a single part and is skipped by the Length > 1 check.
                strArr = Chr.Split(SplitBy.ToCharArray());
                if (strArr.Length > 0)
                {
                    foreach (string sVal in strArr)
                    {
                        string[] strcArr = null;
                        string SplitBys = null;
                        SplitBys = "-";
                        // Each entry is split on '-' into exchange, book type and settlement
                        // parts; entries with fewer than two parts add nothing.
                        strcArr = sVal.Split(SplitBys.ToCharArray());
                        if (strcArr.Length > 1)
                        {
                            // The alias comparison ignores case, and any alias other than SAUDA
                            // takes the else branch.
                            if (_Alias.ToUpperInvariant() == "SAUDA")
                            {
                                // The exchange and book type parts are quoted after SqlText
                                // doubles their quotes; the settlement part goes in unquoted
                                // through SqlNumber, so a non-numeric value becomes the literal
                                // NULL.
                                if (strcArr[1].Trim() != "FU" & strcArr[1].Trim() != "YF" & strcArr[2].Trim() != "YA")
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                        _Alias, SqlText(strcArr[0].Trim()), _Alias, SqlText(strcArr[1].Trim()), _Alias, SqlNumber(strcArr[2]));
                            }
                            else
                            {
                                // This condition is the exact logical negation of the Sauda test,
                                // so every well-formed entry goes into exactly one of the two
                                // fragments.
                                if (strcArr[1].Trim() == "FU" || strcArr[1].Trim() == "YF" || strcArr[2].Trim() == "YA")
                                    strInnerQuery = strInnerQuery + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or",
                                        _Alias, SqlText(strcArr[0].Trim()), _Alias, SqlText(strcArr[1].Trim()), _Alias, SqlNumber(strcArr[2]));
                            }
                        }
                    }
                    // Each clause ends in ") or"; dropping the last two characters removes the
                    // final "or" before the clauses are joined inside " and ( ... ) ".
                    if (strInnerQuery.Length > 0)
                        strInnerQuery = string.Format(" and ({0}) ", strInnerQuery.Substring(0, strInnerQuery.Length - 2));
                }
            }
            catch (Exception ex)
            {
                // On failure the exception is logged and whatever was in strInnerQuery at that
                // moment is returned.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return strInnerQuery;
        }

        /// <summary>
        /// Escapes a text value for a quoted SQL literal
        /// </summary>
        private static string SqlText(string value)
        {
            // Doubles every single quote so the value stays inside its quoted literal; for
            // example, "O'B" becomes "O''B".
            return value.Replace("'", "''");
        }

        /// <summary>
        /// Returns the value as a SQL number, or NULL when it is not numeric
        /// </summary>
        private static string SqlNumber(string value)
        {
            long number;
            // long.TryParse with its default style accepts surrounding spaces and a leading sign,
            // so " 5 " gives "5", "-3" gives "-3", and "5a" or an empty string gives "NULL".
            return long.TryParse(value, out number) ? number.ToString() : "NULL";
        }

        /// <summary>
        /// Format Exchange BookType Combo String
        /// </summary>
        private void FormatComboString()
        {
            // Only entries whose NSelect is true count; when none remain, the combo text is
            // cleared, and PrepareExchangeOption then returns empty fragments.
            List<getSettlementMaster> _list = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_list != null && _list.Count > 0)
            {
                string _exchange = string.Empty;
                int _rowid = 0;
                // The out values are not used afterwards; the call's effect on the combo is what
                // matters here.
                Helper.ExchBookSettle(cboExchangeBooktype,
                    out _exchange, out _exchange, out _rowid, string.Empty);
            }
            else
                cboExchangeBooktype.Text = string.Empty;

        }

        /// <summary>
        /// RefreshClick
        /// </summary>
        private void RefreshClick()
        {
            // The combo text is rebuilt before the summary request because the request's filter
            // fragments are read from that text.
            FormatComboString();
            CallNotaionalDetailsSummary();
        }

        /// <summary>
        /// ExcelClick
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                // Records the export action through the add-on service; no completion handler is
                // attached, so the result of that call is ignored.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                string strCompleteMsg = "Notional Profit/Loss Summary - Excel Click";
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", strCompleteMsg, 2184, null);

                // The header joins the financial year, the transaction date formatted as
                // dd/MM/yyyy, a "|" separator and the exchange list; for example, combo text
                // "A-B-1;C-D-2" becomes "A-B-1 ; C-D-2".
                strReoprtHeader = string.Format("Client Wise Notional Profit/Loss for the Financial Year : {0} ", CurrentCompany.FinancialYear);
                strReoprtHeader += string.Format(" Date : {0}|", objNotionalPrfLossSummaryCriteria.TransactionDate.ToString("dd/MM/yyyy"));
                _ExchangeDetails = "Exchange-BookType-Settlement : ";
                _ExchangeDetails += cboExchangeBooktype.Text.Replace(";", " ; ");
                strReoprtHeader += _ExchangeDetails;

                lcStr = string.Empty;
                // The detail grid is exported only when it holds focus itself; in every other case
                // the summary grid is exported.
                if (gridNotionalPrftLoss.IsFocused)
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridNotionalPrftLoss,
                             "NotionalProfitLossSummary",
                              "NotionalProfitLossSummary",
                              strReoprtHeader,
                              CurrentCompany.Telnofen,
                              "ScripName|StrikePrice",
                              "Cyan|Yellow", AppResources.XLVersion, 0, null);
                else
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(gridNotionalPrftLossSummary,
                             "NotionalProfitLossSummary",
                              "NotionalProfitLossSummary",
                              strReoprtHeader,
                              CurrentCompany.Telnofen,
                              "ScripName|StrikePrice",
                              "Cyan|Yellow", AppResources.XLVersion, 0, null);

                // The confirmation appears only when the export returns a non-blank string.
                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Export Done", "");
            }
            catch (Exception ex)
            {
                // Unlike the other methods, this one shows errors to the user rather than writing
                // them to the error log.
                MessageHelper.Show(ex.Message);
            }
        }

        #endregion CRUD

        #region EventHandlers

        /// <summary>
        /// dtTransactionLostFocus
        /// </summary>
        private void dtTransaction_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // Settlements are fetched again when the combo has no list, or has none dated the
                // picked day with group code NM, NN or RN; leaving the field on a date that is
                // already loaded does nothing. An ItemsSource of another type fails the cast and
                // is logged.
                List<getSettlementMaster> _list = (List<getSettlementMaster>)cboExchangeBooktype.ItemsSource;
                if (_list == null || _list.Count == 0 || _list.Where(p => p.OP_DATE.Equals(dtTransaction.DateTime.Date) &&
                    (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count() == 0)
                    CallSettlementDetails();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// cboExchangeBooktypePopupClosed
        /// </summary>
        private void cboExchangeBooktype_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            // Rebuilds the combo text after the popup closes so that it reflects the entries
            // selected or deselected there.
            FormatComboString();
        }

        /// <summary>
        /// dgvNotionalPrftLossSummaryFocusedRowChanged
        /// </summary>
        private void dgvNotionalPrftLossSummary_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            try
            {
                // A detail request needs a valid focused row handle and a non-empty summary list;
                // CurrentItem is then null-checked in case it is not a summary entity.
                if (gridNotionalPrftLossSummary.IsValidRowHandle(dgvNotionalPrftLossSummary.FocusedRowHandle)
                    && _listNotionalProfitLossSummaryEntity.Count > 0)
                {
                    NotionalProfitLossSummaryEntity _focusEntity = (NotionalProfitLossSummaryEntity)gridNotionalPrftLossSummary.CurrentItem;
                    if (_focusEntity != null)
                    {
                        // Every change of focus sends a new detail request for the focused client;
                        // the staleness check in the reply handler keeps only the newest one.
                        CallNotaionalDetails(_focusEntity.ClientCode);
                        objNotPrfLossFilterCriteria.FIBSACCT = _focusEntity.ClientName;
                        objNotPrfLossFilterCriteria.OOWNCODE = _focusEntity.ClientCode;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// cboOutputCriteriaSelectedIndexChanged
        /// </summary>
        private void cboOutputCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // Only toggles the ProductCode column in both grids without regenerating them; the
            // matching report mode is applied at the next refresh or detail request.
            if (objNotionalPrfLossSummaryCriteria.OperatorCriteria == "Product Level")
            {
                gridNotionalPrftLoss.Columns["ProductCode"].Visible = true;
                gridNotionalPrftLossSummary.Columns["ProductCode"].Visible = true;
            }
            else
            {
                gridNotionalPrftLoss.Columns["ProductCode"].Visible = false;
                gridNotionalPrftLossSummary.Columns["ProductCode"].Visible = false;
            }
        }

        #endregion EventHandlers

        #region QueryService TopUp
        private void objQuanevo_getSettlementDetailsCompleted(object sender, QueryDataProxy.getSettlementDetailsCompletedEventArgs e)
        {
            // Detaching first means each subscription handles at most one reply.
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
            try
            {
                // Both the error check and deserialization must succeed; Execute writes the
                // deserialized list straight into _listSettlementEntity.
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null)
                    && DeCompressor.Execute<List<getSettlementMaster>>
                        (e.Result, out _listSettlementEntity, false))
                {
                    // Every entry starts out selected, so the default filter covers all the
                    // returned settlements.
                    if (_listSettlementEntity.Count > 0)
                    {
                        foreach (var i in _listSettlementEntity)
                            i.NSelect = true;
                    }
                    // The list is bound before FormatComboString runs, because the formatting
                    // works on the combo's items.
                    cboExchangeBooktype.ItemsSource = _listSettlementEntity;
                    FormatComboString();
                }
                else
                {
                    // On failure the combo is emptied, which makes the next PrepareExchangeOption
                    // call return empty fragments.
                    cboExchangeBooktype.ItemsSource = null;
                    cboExchangeBooktype.Text = string.Empty;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion QueryService TopUp

        #region MainReportsService

        private void objMainReport_getNotionalProfitLossSummaryCompleted(object sender, getNotionalProfitLossSummaryCompletedEventArgs e)
        {
            // Detaches from the client currently held in objMainReport.
            objMainReport.getNotionalProfitLossSummaryCompleted -= new EventHandler<getNotionalProfitLossSummaryCompletedEventArgs>(objMainReport_getNotionalProfitLossSummaryCompleted);
            try
            {
                // Cleared before the result is checked, so the loading state ends on failure too.
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null)
                    && DeCompressor.Execute<List<NotionalProfitLossSummaryEntity>>
                        (e.Result, out _listNotionalProfitLossSummaryEntity, false))
                {
                    // The Report button is enabled only once a summary reply has deserialized
                    // successfully.
                    navCrud.EnableButton(ButtonType.Report, true);
                    gridNotionalPrftLossSummary.ItemsSource = _listNotionalProfitLossSummaryEntity;
                }
                else
                {
                    // On failure both grids are bound to fresh empty lists, so detail rows from an
                    // earlier client do not stay on screen beside an empty summary.
                    _listNotionalProfitLossSummaryEntity = new List<NotionalProfitLossSummaryEntity>();
                    gridNotionalPrftLossSummary.ItemsSource = _listNotionalProfitLossSummaryEntity;
                    _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
                    gridNotionalPrftLoss.ItemsSource = _listNotionalProfitLossDerEntity;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion MainReportsService


        #region QueryService BottomUp

        private void objQuanevo_getNotionalProfitLossCompleted(object sender, QueryDataProxy.getNotionalProfitLossCompletedEventArgs e)
        {
            // The reply's sender is used instead of objQuanevo, because objQuanevo may already
            // hold a newer settlement or detail client; this detaches the handler from the exact
            // client that replied.
            QueryDataProxy.QuanevoDataServiceClient client = sender as QueryDataProxy.QuanevoDataServiceClient;
            if (client != null)
                client.getNotionalProfitLossCompleted -= new EventHandler<QueryDataProxy.getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
            // Only the reply to the latest detail request is shown.
            if (!ReferenceEquals(client, objDetailClient))
                return;
            try
            {
                // Reached only for the latest detail request, so IsLoading stays set while a newer
                // request is still pending.
                IsLoading = false;
                // The list is reset before deserializing; the grid is rebound only when the error
                // check passes.
                _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
                if (DeCompressor.ErrorHandle(e.Error, string.Empty, null))
                {
                    DeCompressor.Execute<List<NotionalProfitLossDerEntity>>
                        (e.Result, out _listNotionalProfitLossDerEntity, false);
                    gridNotionalPrftLoss.ItemsSource = _listNotionalProfitLossDerEntity;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion QueryService

        #region Interfaces Implementation

        /// <summary>
        /// Main Title for this control
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            // Title text returned to the host.
            return "Notional Profit/Loss Summary";
        }

        /// <summary>
        /// Get an instance of default focusable control, which will be set to focus when the control gets loaded
        /// </summary>
        /// <returns></returns>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            // Focused when the control loads, so leaving the date field for the first time
            // triggers the settlement fetch.
            get { return dtTransaction; }
        }

        /// <summary>
        /// Dispose the resources used by the form
        /// Implement Logic for Disposing all Controls which is used in FORM.			
        /// </summary>

        public void Dispose()
        {
            // Each client is aborted before its handlers are removed, and only the latest client
            // of each kind is reachable through these fields.
            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.getSettlementDetailsCompleted -= new EventHandler<QueryDataProxy.getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getNotionalProfitLossCompleted -= new EventHandler<QueryDataProxy.getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                objQuanevo = null;
            }
            if (objMainReport != null)
            {
                objMainReport.Abort();
                objMainReport.getNotionalProfitLossSummaryCompleted -= new EventHandler<getNotionalProfitLossSummaryCompletedEventArgs>(objMainReport_getNotionalProfitLossSummaryCompleted);
                objMainReport = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            // Each list is emptied and then released; the null checks cover lists that were never
            // filled or were already released.
            if (_listSettlementEntity != null)
                _listSettlementEntity.Clear();
            _listSettlementEntity = null;
            if (listClients != null)
                listClients.Clear();
            listClients = null;
            if (_listNotionalProfitLossDerEntity != null)
                _listNotionalProfitLossDerEntity.Clear();
            _listNotionalProfitLossDerEntity = null;
            if (_listNotionalProfitLossSummaryEntity != null)
                _listNotionalProfitLossSummaryEntity.Clear();
            _listNotionalProfitLossSummaryEntity = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            objNotPrfLossFilterCriteria = null;
            objNotionalPrfLossSummaryCriteria = null;

            // The four UI handlers are detached before the controls are nulled, so late events
            // cannot run against fields that Dispose has cleared.
            dtTransaction.LostFocus -= new RoutedEventHandler(dtTransaction_LostFocus);
            cboExchangeBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchangeBooktype_PopupClosed);
            dgvNotionalPrftLossSummary.FocusedRowChanged -= new FocusedRowChangedEventHandler(dgvNotionalPrftLossSummary_FocusedRowChanged);
            cboOutputCriteria.SelectedIndexChanged -= new RoutedEventHandler(cboOutputCriteria_SelectedIndexChanged);

            // All scratch and header strings are released.
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            _ClientFilter = null;
            strInnerQuery = null;
            strReoprtHeader = null;
            _ExchangeDetails = null;
            lcStr = null;

            // Runs only if a column generation is still in progress; the generators normally reset
            // generateCol to null.
            if (generateCol != null)
            {
                generateCol.GridControl.Columns.Clear();
                generateCol.GridControl.ItemsSource = null;
                generateCol.DataContext = null;
            }
            generateCol = null;

            // The layout groups and items are emptied and unlinked from their labels and content
            // before their fields are nulled.
            layoutGroup1.Children.Clear();
            layoutGroup1.Header = null;
            layoutGroup1 = null;
            layoutGroup2.Children.Clear();
            layoutGroup2.Header = null;
            layoutGroup2 = null;
            layoutItem1.Label = null;
            layoutItem1.Content = null;
            layoutItem1 = null;
            layoutItem2.Label = null;
            layoutItem2.Content = null;
            layoutItem2 = null;
            layoutItem3.Label = null;
            layoutItem3.Content = null;
            layoutItem3 = null;
            // The combo's item list and inner grid columns are cleared only when the inner grid
            // control is available.
            if (cboExchangeBooktype != null && cboExchangeBooktype.GetGridControl() != null)
            {
                cboExchangeBooktype.ItemsSource = null;
                cboExchangeBooktype.GetGridControl().Columns.Clear();
            }
            cboExchangeBooktype = null;
            // Unbinds the output criteria combo from its data and member names.
            if (cboOutputCriteria != null)
            {
                cboOutputCriteria.DataContext = null;
                cboOutputCriteria.ItemsSource = null;
                cboOutputCriteria.DisplayMember = null;
                cboOutputCriteria.ValueMember = null;
            }
            cboOutputCriteria = null;

            // The grid layout group and its two items are emptied before the grids themselves are
            // released.
            lytGrpGrid.Children.Clear();
            lytGrpGrid.Header = null;
            lytGrpGrid = null;
            lytNtnlPrft.Label = null;
            lytNtnlPrft.Content = null;
            lytNtnlPrft = null;
            lytNtnlPrftSmry.Label = null;
            lytNtnlPrftSmry.Content = null;
            lytNtnlPrftSmry = null;
            // Summaries are cleared along with the data and columns so that nothing is left
            // referencing the bound list.
            if (gridNotionalPrftLossSummary != null)
            {
                gridNotionalPrftLossSummary.DataContext = null;
                gridNotionalPrftLossSummary.TotalSummary.Clear();
                gridNotionalPrftLossSummary.GroupSummary.Clear();
                gridNotionalPrftLossSummary.ItemsSource = null;
                gridNotionalPrftLossSummary.Columns.Clear();
            }
            dgvNotionalPrftLossSummary = null;
            gridNotionalPrftLossSummary = null;
            // Teardown for the detail grid mirrors the summary grid's.
            if (gridNotionalPrftLoss != null)
            {
                gridNotionalPrftLoss.DataContext = null;
                gridNotionalPrftLoss.TotalSummary.Clear();
                gridNotionalPrftLoss.GroupSummary.Clear();
                gridNotionalPrftLoss.ItemsSource = null;
                gridNotionalPrftLoss.Columns.Clear();
            }
            dgvNotionalPrftLoss = null;
            gridNotionalPrftLoss = null;

            // Releases the template and converter resources by key.
            Resources["ExchangeBooktypeTemplate"] = null;
            Resources["StringToColorConverNotional"] = null;
            Resources["OpnTypColumnTemplate1"] = null;

            // The root layout goes last, after everything it contained has been cleared.
            layoutControl1.DataContext = null;
            layoutControl1.Children.Clear();
            layoutControl1 = null;
        }

        #endregion Interfaces Implementation
    }
}
