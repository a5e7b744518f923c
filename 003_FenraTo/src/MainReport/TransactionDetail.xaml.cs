/*
 * Shows the transaction rows behind one pipe-delimited zoom key in a grid, fetched from a data
 * service. The constructor builds the grid columns from six positional pipe-delimited strings and
 * routes the toolbar's export and print actions to message-only handlers. A caller fills
 * cTransactionZoom and then calls fnTransactionDetails. That method picks an exchange number and
 * two table aliases from field 0, builds two filter fragments with PrepareExchangeOption, and
 * starts an asynchronous service call. The completion handler loads the decoded list into the
 * grid, and Dispose aborts any pending client and releases the control's parts.
 */
#region

using System;
using System.Collections.Generic;
using System.ComponentModel.Design;
using System.Windows;
using AppControls;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using Model;
using System.Windows.Controls;

#endregion

namespace FenraTo.MainReport
{
    /// <summary>
    ///     Interaction logic for TransactionDetail.xaml
    /// </summary>
    public partial class TransactionDetail : BaseControl, IBaseControl
    {
        #region Constructor and GlobalDefination

        /// <summary>
        /// Pipe-delimited key read by fnTransactionDetails and PrepareExchangeOption. Field 0
        /// selects the exchange and field 1 is passed through to the service. Fields 2, 3 and 4
        /// fill Exchcode, Vallan and Egroup, and fields 5 and 6 are optional Transaction numbers.
        /// </summary>
        public string cTransactionZoom = string.Empty;

        /// <summary>
        /// A new client replaces this on every fnTransactionDetails call. The completion handler
        /// compares its sender with this field to drop results from older clients, and Dispose
        /// aborts whatever client is held here.
        /// </summary>
        private QuanevoDataServiceClient objService = null;   

        public TransactionDetail()
        {
            // Must run first, because btnBasic and grClTransZoom are created by the XAML and the
            // next lines use them.
            this.InitializeComponent();

            _CurrActionControl = this.btnBasic;
            this.GridColumnGenerator();
            this.CrudNavig();
        }

        private void CrudNavig()
        {
            // Both delegates show a message and then return true.
            btnBasic.ExportToExcelFunc = () => { this.btnExcel_Click(); return true; };
            btnBasic.PrintFunc = () => { this.btnPrint_Click(); return true; };
        }

        public void GridColumnGenerator()
        {
            try
            {
                // Clearing first stops repeated calls from stacking duplicate columns.
                grClTransZoom.Columns.Clear();

                // The six strings are positional and each holds 49 entries, so the nth entry of
                // every string describes the same column. For example, the header "*" pairs with
                // the binding Multiplier, a width of 40 and the input type N. Adding or removing a
                // column means editing all six strings at the same position.
                string strDisplayHeader = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                strDisplayHeader += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                strDisplayHeader += "Product Code|Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                strDisplayHeader += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                strDisplayHeader += "Tradeable Lot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|BS|";
                strDisplayHeader += "TT|IE|Order Number|Order Time|Trade Number|Trade Time|Term. Code|Ctcl Terminal|";
                strDisplayHeader += "Quantity|Market Rate|Net Rate|Brokerage|Brok Contarct|Value Brokerage|Amount|Trading Member Code|Ctcl Order Number";

                string strBinding = "TermCode|BrCode|Family|SubCode|SubFamily|";
                strBinding += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                strBinding += "ProductCode|TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                strBinding += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                strBinding += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|BuySell|";
                strBinding += "Saudatype|Specialind|OrderNumber|OrderTime|TradeNumber|TradeTime|STerminal|CtclTerminalID|";
                strBinding += "Quantity|MarketRate|NetRate|TotalBrok|BrokPerContarct|ValueBrokerage|Amount|TradingMemberCode|CtclOrderNumber";

                string strReadOnly = "N|N|N|N|N|";
                strReadOnly += "N|N|N|N|";
                strReadOnly += "N|N|N|N|N|Y|Y|Y|Y|Y|Y|";
                strReadOnly += "Y|N|N|N|N|";
                strReadOnly += "N|N|N|N|N|Y|Y|";
                strReadOnly += "Y|Y|Y|Y|Y|Y|Y|Y|";
                strReadOnly += "Y|Y|Y|Y|N|N|Y|N|N";

                string strColWidth = "80|80|80|80|80|";
                strColWidth += "80|80|80|80|";
                strColWidth += "80|80|90|80|87|110|150|80|150|40|70|";
                strColWidth += "30|80|80|80|80|";
                strColWidth += "80|80|80|80|80|80|40|";
                strColWidth += "40|40|120|100|120|100|100|100|";
                strColWidth += "100|100|100|100|100|100|100|100|100";

                string strInputType = "C|C|C|C|C|";
                strInputType += "C|C|C|C|";
                strInputType += "N|D|C|C|C|C|C|C|C|N|N4|";
                strInputType += "C|C|N|N|N|";
                strInputType += "C|N|N|N|N|DT|C|";
                strInputType += "C|C|C|C|C|C|C|C|";
                strInputType += "N3|N4|N4|N2|N2|N2|N2|C|C";
                string strIsVisible = "N|N|N|N|N|";
                strIsVisible += "N|N|N|N|";
                strIsVisible += "N|N|N|N|N|N|N|N|N|N|N|";
                strIsVisible += "N|N|N|N|N|";
                strIsVisible += "N|N|N|N|N|N|N|";
                strIsVisible += "N|N|N|N|N|N|N|N|";
                strIsVisible += "Y|N|N|N|Y|Y|Y|N|N";

                SearchBox _SearchBoxX = new SearchBox();
                _SearchBoxX.Generate(strDisplayHeader, strBinding, strReadOnly, strColWidth, strInputType, strIsVisible, grClTransZoom, "", false, "", "");
                _SearchBoxX = null;

                // Columns are looked up by their binding names, so renaming an entry in strBinding
                // breaks these lookups.
                grClTransZoom.Columns["Optiontype"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                grClTransZoom.Columns["StrikePrice"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                grClTransZoom.Columns["Saudatype"].DisplayTemplate = Resources["TransactionTypeColumn1"] as ControlTemplate;
                // Treats DateTime.MinValue as null, so such an expiry date shows as empty text
                // instead of a date.
                grClTransZoom.Columns["ExpiryDate"].EditSettings.NullValue = DateTime.MinValue;
                grClTransZoom.Columns["ExpiryDate"].EditSettings.NullText = "";
            }
            catch (Exception ex)
            {
                // The error is logged and not rethrown, so the grid can be left with only some of
                // its columns.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region InBuild Triggers

        #endregion

        #region User Defined Function 

        #endregion


        #region Excel Funtion
        #endregion

        #region Print Function
        #endregion Print Function

        #region Events
        #endregion

        #region Other Functions

        private void btnExcel_Click()
        {
            MessageHelper.Show("This Option is under Process");
        }

        private void btnPrint_Click()
        {

            MessageHelper.Show("This Option is under Process");
        }

        public void fnTransactionDetails()
        {
            try
            {
                // With an empty key nothing is requested, and IsLoading stays unchanged.
                if (cTransactionZoom != string.Empty || cTransactionZoom != "")
                {
                    // A key with fewer than two fields throws here, and the catch below logs it,
                    // so no request is sent.
                    string[] arrInputData = cTransactionZoom.Split('|');

                    string strediTCd = arrInputData[0];
                    string strrTrCd = arrInputData[1];

                    // Only the completion handler clears this, and only for the current client.
                    IsLoading = true;

                    string expSauda = "Sauda";
                    string expSaudaFo = "Fosauda";
                    int nExch = 1;

                    // SYS14 and SYS18 switch to exchange 2 and the Ex-prefixed aliases; any other
                    // code uses exchange 1 with Sauda and Fosauda.
                    if (strediTCd.Equals("SYS14") | strediTCd.Equals("SYS18"))
                    {
                        nExch = 2;
                        expSauda = "ExSauda";
                        expSaudaFo = "FoExSauda";
                    }

                    // Each call creates its own client and handler, and any earlier client's
                    // result is then ignored by the handler.
                    objService = ServiceFactory.CreateQuanevoDataClient();
                    objService.getTransactionsCompleted += new EventHandler<getTransactionsCompletedEventArgs>(objService_getTransactionsCompleted);
                    // PrepareExchangeOption gives the first alias a filter only when field 4 is
                    // not FU, YF or YA, and gives the second alias one only when it is. So for a
                    // given key one of the two filter arguments is empty.
                    objService.getTransactionsAsync(nExch, strediTCd, strrTrCd, "", "", "", "", PrepareExchangeOption(expSauda), PrepareExchangeOption(expSaudaFo), 0, "", "", "", "", null);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        private static string ToSqlText(string value)
        {
            // Doubles single quotes so a value stays inside its quoted literal; for example, O'K
            // becomes O''K.
            return value.Replace("'", "''");
        }

        private static string ToSqlNumber(string value)
        {
            long number;
            // Anything that is not a whole long becomes 0. For example, " 42 " gives 42, while
            // "abc" and null give 0.
            return long.TryParse((value ?? string.Empty).Trim(), out number) ? number.ToString() : "0";
        }

        /// <summary>
        /// Builds " and ( ... ) " around a condition on Exchcode, Egroup and Vallan for _Alias, or
        /// returns an empty string when the alias does not match field 4's group.
        /// </summary>
        private string PrepareExchangeOption(string _Alias)
        {
            string _By_Vallan_Options = string.Empty;
            string _By_Vallan = string.Empty;

            string[] arrInputData = cTransactionZoom.Split('|');

            if (arrInputData.Length > 0)
            {
                // Sauda and ExSauda take this branch and every other alias takes the else branch;
                // the two branches test field 4 in opposite ways.
                if (_Alias.ToUpperInvariant() == "SAUDA" || _Alias.ToUpperInvariant() == "EXSAUDA")
                {
                    if (arrInputData[4].Trim() != "FU" & arrInputData[4].Trim() != "YF" & arrInputData[4].Trim() != "YA")
                    {
                        // A non-numeric field 5 or 6 throws in Convert.ToInt32, and the calling
                        // method's catch logs it.
                        if (arrInputData[5] != null && Convert.ToInt32(arrInputData[5]) > 0)
                        {
                            _By_Vallan = String.Format(" and ({0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[5]));
                        }
                        if (arrInputData[6] != null && Convert.ToInt32(arrInputData[6]) > 0)
                        {
                            if (arrInputData[5] != null && Convert.ToInt32(arrInputData[5]) > 0)
                            {
                                // With fields 5 and 6 set to 3 and 4, the first fragment " and
                                // (Sauda.Transaction = 3 ) " loses its ")" and gains " or
                                // Sauda.Transaction = 4 ) ". The result tests (Transaction = 3 or
                                // Transaction = 4).
                                _By_Vallan = _By_Vallan.Replace(")", "");
                                _By_Vallan += String.Format(" or  {0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[6]));
                            }
                            else
                                _By_Vallan = String.Format(" and ({0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[6]));
                        }
                        // Example: for the key "A|B|E1|12|EQ|3|0" and the alias Sauda, this gives
                        // " ( Sauda.Exchcode = 'E1' and Sauda.Egroup = 'EQ' and Sauda.Vallan = 12
                        // and (Sauda.Transaction = 3 )   ) or".
                        _By_Vallan_Options += String.Format(" ( {0}.Exchcode = '{1}' and {0}.Egroup = '{2}' and {0}.Vallan = {3} " + _By_Vallan + "  ) or", _Alias, ToSqlText(arrInputData[2].Trim()), ToSqlText(arrInputData[4].Trim()), ToSqlNumber(arrInputData[3]));
                    }
                }
                else
                {
                    if (arrInputData[4].Trim() == "FU" || arrInputData[4].Trim() == "YF" || arrInputData[4].Trim() == "YA")
                    {
                        if (arrInputData[5] != null && Convert.ToInt32(arrInputData[5]) > 0)
                        {
                            _By_Vallan = String.Format(" and ({0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[5]));
                        }
                        if (arrInputData[6] != null && Convert.ToInt32(arrInputData[6]) > 0)
                        {
                            if(arrInputData[5] != null && Convert.ToInt32(arrInputData[5]) > 0)
                            {
                                _By_Vallan = _By_Vallan.Replace(")", "");
                                _By_Vallan += String.Format(" or  {0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[6]));
                            }
                            else
                                _By_Vallan = String.Format(" and ({0}.Transaction = {1} ) ", _Alias, Convert.ToInt32(arrInputData[6]));
                        }
                        _By_Vallan_Options += String.Format(" ( {0}.Exchcode = '{1}' and {0}.Egroup = '{2}' and {0}.Vallan = {3} " + _By_Vallan + "  ) or", _Alias, ToSqlText(arrInputData[2].Trim()), ToSqlText(arrInputData[4].Trim()), ToSqlNumber(arrInputData[3]));
                    }

                }

                // Substring drops the trailing "or" before the wrap, leaving " and ( (
                // Sauda.Exchcode = ... )   ) ".
                if (_By_Vallan_Options.Length > 0)
                    _By_Vallan_Options = String.Format(" and ({0}) ", _By_Vallan_Options.Substring(0, _By_Vallan_Options.Length - 2));
            }
            return _By_Vallan_Options;
        }

        void objService_getTransactionsCompleted(object sender, getTransactionsCompletedEventArgs e)
        {
            // Detaches first from the client that raised this result, so a later
            // fnTransactionDetails call, which attaches to a new client, keeps its own handler.
            // A result from an older client is ignored.
            ((QuanevoDataServiceClient)sender).getTransactionsCompleted -= new EventHandler<getTransactionsCompletedEventArgs>(objService_getTransactionsCompleted);
            // IsLoading is left alone for a stale result, because a newer request is still
            // pending.
            if (!ReferenceEquals(sender, objService))
                return;
            IsLoading = false;

            List<TransactionEntity> entity = null;
            // The grid is replaced only when ErrorHandle and Execute both return true; otherwise
            // it keeps its previous rows.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute<List<TransactionEntity>>(e.Result, out entity))
                {
                    grClTransZoom.ItemsSource = entity;
                    grClTransZoom.Focus();
                }
            }
        }

        #endregion

        #region IBaseControl

        public string GetTitle()
        {
            return "Transaction Details";
        }
        public Control DefaultFocusableControl { get { return null; } }
        #endregion

        /// <summary>
        /// Aborting and detaching the client keeps a late result from reaching this control.
        /// Afterwards cTransactionZoom is null and the named parts are gone, so the control cannot
        /// be used again.
        /// </summary>
        public void Dispose()
        {
            if (objService != null)
            {
                this.objService.Abort();
                objService.getTransactionsCompleted -= new EventHandler<getTransactionsCompletedEventArgs>(objService_getTransactionsCompleted);
                this.objService = null;
            }
            cTransactionZoom = null;
            lyiTemSettle.Label = lyiTemBkTyp.Label = lyiTemExch.Label = null;
            lyiTemExch.Content = lyiTemBkTyp.Content = lyiTemSettle.Content = null;
            lyiTemExch = lyiTemBkTyp = lyiTemSettle = null;
            txtSettlement.Content = txtBkTyp.Content = txtExch.Content = null;

            this.txtExch = this.txtBkTyp = this.txtSettlement = null;
            dtpToDate = this.dtpStartDate = null;
            btnBasic = null;
            // Summaries, items and columns are cleared before the grid reference is dropped.
            if (grClTransZoom != null)
            {
                grClTransZoom.DataContext = null;
                grClTransZoom.TotalSummary.Clear();
                grClTransZoom.GroupSummary.Clear();
                grClTransZoom.ItemsSource = null;
                grClTransZoom.Columns.Clear();
            }
            grVwClTransZoom = null;
            grClTransZoom = null;

            lyOutGrpDateCriteria.Header = null;
            lyOutGrpDateCriteria.Children.Clear();
            lyOutGrpDateCriteria = null;
            lyoutCtrl.DataContext = null;
            lyoutCtrl.Children.Clear();
            lyoutCtrl = null;
            this.Content = null;
            this.Resources["StringToColorConverNotional"] = null;
            this.Resources["OpnTypColumnTemplate"] = null;
            this.Resources["StringToColorConvertTxn"] = null;
            this.Resources["TransactionTypeColumn"] = null;
        }       
    }
}
