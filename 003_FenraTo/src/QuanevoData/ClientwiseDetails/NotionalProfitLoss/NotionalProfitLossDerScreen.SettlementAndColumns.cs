/*
 * Loads settlement data, sets the toolbar buttons, builds the exchange filter strings and defines
 * the grid columns for the notional profit/loss screen. Both settlement loaders send the same
 * asynchronous service request for the transaction date but give the result to different
 * completion handlers. FormatComboString writes into the shared objNotPrfLossFilterCriteria
 * object, choosing values by FormType. GridColumnGenerator picks a column layout from tcOptionType
 * and FormType, builds it as parallel pipe-delimited strings in shared fields and hands them to
 * SearchBox.Generate to rebuild the grid's columns.
 */
#region  Namespaces.
using System;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.LDErrorWriter;
using Model;
using FenraTo.QueryDataProxy;
using System.ServiceModel;
#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss
{
    /// <summary>
    /// Interaction logic for NotionalProfitLossDerScreen.xaml
    /// </summary>
    public partial class NotionalProfitLossDerScreen : BaseControl, IBaseControl
    {
        /// <summary>
        /// Stores a new service client in objQuanevo and starts the settlement request, with the
        /// result going to the handler ending in 1. Unlike CallSettlementDetails it leaves
        /// IsLoading alone. Only errors thrown while creating the client or starting the call are
        /// caught here; the reply and any service fault arrive later through the completed event.
        /// </summary>
        private void CallSettlementDetailsLoad()
        {
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "", false);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sends the same request with the same arguments as CallSettlementDetailsLoad, but gives
        /// the result to a different handler and shows loading state while it waits.
        /// </summary>
        private void CallSettlementDetails()
        {
            try
            {
                // Set before the call so the screen shows it is busy until the completion handler
                // runs.
                IsLoading = true;
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted);
                objQuanevo.getSettlementDetailsAsync(0, 9, string.Empty, string.Empty, 0, dtTransaction.DateTime, "", false);
            }
            catch (Exception ex)
            {
                // If starting the call throws, no completion event will follow, so the busy state
                // is cleared here.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Only the Filter button follows the argument. The parameter is then reused as a scratch
        /// flag, so the other buttons ignore what the caller passed.
        /// </summary>
        private void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(ButtonType.Filter, IsTrue);
            // Save, Send, Format, Print, Preview, View and Search are enabled only after an OK
            // click, whatever the argument was.
            if (ISOkClick == true)
                IsTrue = true;
            else
                IsTrue = false;
            navCrud.EnableButton(ButtonType.Save, IsTrue);
            navCrud.EnableButton(ButtonType.Send, IsTrue);
            navCrud.EnableButton(ButtonType.Format, IsTrue);
            navCrud.EnableButton(ButtonType.Print, IsTrue);
            navCrud.EnableButton(ButtonType.Preview, IsTrue);
            navCrud.EnableButton(ButtonType.View, IsTrue);
            navCrud.EnableButton(ButtonType.Search, IsTrue);
            // Sort/filter makes sense only once the grid has data, so it follows whether
            // ItemsSource is set.
            if (gridNationalProfitLossDer.ItemsSource != null)
                IsTrue = true;
            else
                IsTrue = false;
            navCrud.EnableButton(ButtonType.SortFilter, IsTrue);
            if (FormType == FormTypeName.DayWise)
                IsTrue = false;
            else
                IsTrue = true;
        }
        /// <summary>
        /// Works only when at least one settlement row is ticked. If no row is ticked, the
        /// exchange/book-type combo text is cleared and the filter criteria are left as they were.
        /// </summary>
        private void FormatComboString()
        {
            _listselected = _listSettlementEntity.Where(p => p.NSelect.Equals(true)).ToList();
            if (_listselected != null && _listselected.Count > 0)
            {
                exch = string.Empty;
                _settlement = 0;
                // Resets exch and _settlement, then refills them from the exchange/book-type
                // combo. exch is passed for both out parameters, so it keeps whichever value the
                // helper writes last.
                Helper.ExchBookSettle(cboExchangeBooktype, out exch, out exch, out _settlement, "");
                // Each form type sets a different ClientListAngleSelection: 1 for
                // ClientWiseAuction, 2 for ClientWise, 3 for DayWise. Any other form type leaves
                // the cash and F&O strings unchanged.
                if (FormType == FormTypeName.ClientWiseAuction)
                {
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 1;
                }
                else if (FormType == FormTypeName.ClientWise)
                {
                    // ClientWise builds its strings from the "exSauda" and "Foexsauda" options.
                    // The other two form types use "Sauda" and "Fosauda".
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("exSauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Foexsauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 2;
                }
                else if (FormType == FormTypeName.DayWise)
                {
                    objNotPrfLossFilterCriteria.CashString = PrepareExchangeOption("Sauda");
                    objNotPrfLossFilterCriteria.FoString = PrepareExchangeOption("Fosauda");
                    objNotPrfLossFilterCriteria.ClientListAngleSelection = 3;
                }
            }
            else
                cboExchangeBooktype.Text = string.Empty;
        }
        /// <summary>
        /// Syncs the navigator with a client chosen in the account-code box. Nothing happens when
        /// the box is empty, when listClients is null, or when the list holds fewer than two
        /// clients.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (string.IsNullOrEmpty(txtAccCode.Text) == false && listClients != null)
            {
                // With a single client there is nothing to navigate between, so only lists of two
                // or more are handled.
                if (listClients.Count > 1)
                {
                    // The selected item is cast directly and used only when the code box holds a
                    // selected getClientlisttable; typed text matching no item is ignored here.
                    getClientlisttable lItem = (getClientlisttable)txtAccCode.SelectedItem;
                    if (lItem != null)
                    {
                        SetClientcode(lItem);
                        // The navigator index is set only when it differs from RECORDNUMBER, which
                        // avoids re-setting the current record.
                        if (lItem.RECORDNUMBER != navCrud.ActiveIndex)
                            navCrud.ActiveIndex = lItem.RECORDNUMBER;
                    }
                }
            }
        }
        /// <summary>
        /// Rebuilds the grid columns from six pipe-delimited strings. Position i in each string
        /// describes the same column: header, field name, visibility, width, data type and whether
        /// a summary is shown. Adding or removing a column means changing all six at the same
        /// position, or later columns get the wrong settings.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Clears the old columns first so that switching layouts does not leave earlier
                // columns in place.
                gridNationalProfitLossDer.Columns.Clear();
                // These two option types use the 32-column holding/pledge/repledge layout. Every
                // other value, including an empty one, gets the trade-wise profit/loss layout
                // below.
                if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273")
                {
                    //Column Header
                    FieldHeader = "Ben. Dp Code|Ben. Dp Id|Margin A/c|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Prod.|I*|A*|Market Rate|Val Factor|Ex Hair Cut|Ben. Quantity|Ben. Mkt Value|Ben. Factor Value|Ex Ben. Factor Value|Pledge Quantity|Pledge Mkt Value|Pledge Factor Value|Ex Pledge Factor Value|Repledge Quantity|Repledge Mkt Value|Repledge Factor Value|Ex Repledge Factor Value|Net Quantity|Net Market Value|Net Factor Value|Ex Net Factor Value|Ex SEBI Factor Value|ELM Rate";

                    //Column Field Name
                    FieldName = "CBENDPCODE|CBENDPID|CMARGINACCOUNT|CISINCODE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|NILLIQUID|NAPPROVED|NMARKETRATE|NVALFACTOR|NEXHAIRCUT|NBENQUANTITY|NBENMARKETVALUE|NBENFACTORVALUE|NEXBENFACTORVALUE|NPLEDGEQUANTITY|NPLEDGEMARKETVALUE|NPLEDGEFACTORVALUE|NEXPLEDFACTORVALUE|nRepledgeqty|nRepledgeMarketvalue|nRepledgeFactorvalue|nRepledgeExFactorvalue|NNETQUANTITY|NNETMARKETVALUE|NNETFACTORVALUE|NEXNETFACTORVALUE|NSEBIEXFACTORVALUE|NELMRATE";

                    //Column Visible
                    if (tcOptionType == "brScripWiseD273")
                    {
                        // Scrip-wise hides positions 5 and 6 (Scrip Code, Scrip Name). The
                        // client-wise string below hides positions 7 and 8 (Client Code, Client
                        // Name) instead.
                        ColumnVisible = "Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                    else
                    {
                        ColumnVisible = "Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }


                    //Column Width
                    ColumnWidth = "80|80|50|90|80|165|100|220|50|30|30|80|70|80|90|80|80|80|75|75|80|75|75|75|80|75|80|80|80|80|80|70";

                    //DataType
                    DataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N4|N2|N3|N2|N2|N2|N3|N2|N2|N2|N3|N2|N2|N2|N3|N2|N2|N2|N2|N2";

                    // Only value columns show a summary: Ben., Pledge, Repledge and Net
                    // market/factor values, plus Ex SEBI Factor Value. The quantity columns
                    // (positions 15, 19, 23 and 27) and ELM Rate do not.
                    ColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y|N|Y|Y|Y|N|Y|Y|Y|Y|N";

                    // Scrip-wise appends 33 hierarchy columns (terminal, branch, family, dealer,
                    // manager, region and zone codes and names). Each one is added hidden, with no
                    // summary.
                    if (tcOptionType == "brScripWiseD273")
                    {
                        FieldHeader = FieldHeader + "|Terminal Code|Branch Code|Family|Sub Family";
                        FieldHeader = FieldHeader + "|Dealer Code|Team Leader|Introducer Code|Relationship Code";
                        FieldHeader = FieldHeader + "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name";
                        FieldHeader = FieldHeader + "|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name";
                        FieldHeader = FieldHeader + "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";

                        FieldName = FieldName + "|Ctermcode|Cbranchcode|Cfamily|Csubfamily";
                        FieldName = FieldName + "|Cdealercode|Cteamleader|Cintroducercode|Crelationshipcode";
                        FieldName = FieldName + "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname";
                        FieldName = FieldName + "|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname";
                        FieldName = FieldName + "|Cteammanagercode|Cteammanagername|Cregioncode|Cregionname|Czonalcode|Czonalname|Cbranchname";

                        ColumnVisible = ColumnVisible + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        ColumnVisible = ColumnVisible + "|N|N|N|N|N|N|N|N|N";

                        ColumnWidth = ColumnWidth + "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";
                        ColumnWidth = ColumnWidth + "|80|80|80|80|80|80|80|80|80|";

                        DataType = DataType + "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        DataType = DataType + "|C|C|C|C|C|C|C|C|C";

                        ColumnSummary = ColumnSummary + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        ColumnSummary = ColumnSummary + "|N|N|N|N|N|N|N|N|N";
                    }
                    // Generate runs once inside the using block, and the SearchBox is disposed as
                    // soon as it returns.
                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridNationalProfitLossDer, string.Empty, false);
                    }
                }
                else
                {
                    // Each piece ends with a pipe so the next piece can be appended directly. The
                    // last piece has none, which is why any later extension starts with a pipe.
                    // This layout has 49 columns in all.
                    FieldHeader = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                    FieldHeader = FieldHeader + "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                    FieldHeader = FieldHeader + "Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                    FieldHeader = FieldHeader + "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                    FieldHeader = FieldHeader + "TradeablLot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|Product Code|Operation|";
                    FieldHeader = FieldHeader + "B/f Quantity|B/f Value|B/f Average|";
                    FieldHeader = FieldHeader + "Purchase Qty|Purchase Value|Purchase Average|Sales Qty|Sales Value|Sales Average|";
                    FieldHeader = FieldHeader + "Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit/Loss|BSE Code|NSE Symbol";

                    //Column Field Name
                    FieldName = "TermCode|BrCode|Family|SubCode|SubFamily|";
                    FieldName = FieldName + "DealerCode|TeamLeader|IntroCode|RelationCode|";
                    FieldName = FieldName + "TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                    FieldName = FieldName + "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                    FieldName = FieldName + "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|ProductCode|Operation|";
                    FieldName = FieldName + "NBFQTY|NBFVALUE|NBFAVERAGE|";
                    FieldName = FieldName + "PurchaseQty|PurchaseValue|PurchaseAverage|SalesQty|SalesValue|SalesAverage|";
                    FieldName = FieldName + "NetQty|NetValue|NetAverage|MarketRate|MarketValue|ProfitLoss|CBSESTKCODE|CNSESYMBOL";

                    //Column Visible
                    ColumnVisible = "N|N|N|N|N|";
                    ColumnVisible = ColumnVisible + "N|N|N|N|";
                    // Covers Transaction Date through "/ Price". DayWise shows Client Code and
                    // Client Name and hides Scrip Code and Scrip Name. Other form types do the
                    // opposite. Transaction Date is hidden in both.
                    if (FormType == FormTypeName.DayWise)
                        ColumnVisible = ColumnVisible + "N|Y|Y|Y|N|N|Y|Y|Y|Y|";
                    else
                        ColumnVisible = ColumnVisible + "N|Y|Y|Y|Y|Y|N|N|Y|Y|";
                    ColumnVisible = ColumnVisible + "Y|N|N|N|N|";
                    ColumnVisible = ColumnVisible + "N|N|N|N|N|Y|N|N|";
                    ColumnVisible = ColumnVisible + "Y|Y|Y|";
                    ColumnVisible = ColumnVisible + "Y|Y|Y|Y|Y|Y|";
                    ColumnVisible = ColumnVisible + "Y|Y|Y|Y|Y|Y|N|N";

                    //Column Width
                    ColumnWidth = "80|80|80|80|80|";//width
                    ColumnWidth = ColumnWidth + "80|80|80|80|";//width
                    ColumnWidth = ColumnWidth + "80|80|80|87|90|150|80|150|40|70|";//width
                    ColumnWidth = ColumnWidth + "30|80|80|80|80|";//width
                    ColumnWidth = ColumnWidth + "80|80|80|80|80|80|80|80|";//width
                    ColumnWidth = ColumnWidth + "90|90|90|"; //width
                    ColumnWidth = ColumnWidth + "100|100|100|100|100|100|"; //width
                    ColumnWidth = ColumnWidth + "100|100|100|80|100|100|80|80"; //width

                    //DataType
                    DataType = "C|C|C|C|C|";
                    DataType = DataType + "C|C|C|C|";
                    DataType = DataType + "D|C|C|C|C|C|C|C|N|N4|";
                    DataType = DataType + "C|C|N|N|N|";
                    DataType = DataType + "C|N|N|N|N|DT|C|N|";
                    DataType = DataType + "N2|N2|N2|"; //datatype
                    DataType = DataType + "N3|N2|N4|N3|N2|N4|"; //datatype
                    DataType = DataType + "N3|N2|N4|N2|N2|N2|C|C"; //datatype

                    //ColumnSummary
                    ColumnSummary = "N|N|N|N|N|";
                    ColumnSummary = ColumnSummary + "N|N|N|N|";
                    ColumnSummary = ColumnSummary + "N|N|N|N|N|N|N|N|N|N|N|";
                    ColumnSummary = ColumnSummary + "N|N|N|N|N|";
                    ColumnSummary = ColumnSummary + "N|N|N|N|N|N|N|";
                    // All three B/f columns show summaries. In the purchase, sales and net groups,
                    // quantity and value are summed but the average is not. Market Rate, BSE Code
                    // and NSE Symbol have none.
                    ColumnSummary = ColumnSummary + "Y|Y|Y|";
                    ColumnSummary = ColumnSummary + "Y|Y|N|Y|Y|N|";
                    ColumnSummary = ColumnSummary + "Y|Y|N|N|Y|Y|N|N";

                    // Appends 25 hidden, unsummarised name and hierarchy columns. Their field
                    // names for region, zone and branch name (CROCODE, CRONAME, CZOCODE, CZONAME,
                    // CBRANCHNAME) differ from the ones in the first layout.
                    if (tcOptionType == "brScripWiseD264")
                    {
                        FieldHeader = FieldHeader + "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name";
                        FieldHeader = FieldHeader + "|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name";
                        FieldHeader = FieldHeader + "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";

                        FieldName = FieldName + "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname";
                        FieldName = FieldName + "|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname";
                        FieldName = FieldName + "|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";

                        ColumnVisible = ColumnVisible + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                        ColumnWidth = ColumnWidth + "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";

                        DataType = DataType + "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

                        ColumnSummary = ColumnSummary + "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    using (generateCol = new SearchBox())
                    {
                        generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, gridNationalProfitLossDer, string.Empty, false);
                    }
                    // These lines look columns up by field name, so they depend on Optiontype,
                    // StrikePrice and ExpiryDate staying in FieldName. The templates come from the
                    // control's resources by key.
                    gridNationalProfitLossDer.Columns["Optiontype"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as ControlTemplate;
                    gridNationalProfitLossDer.Columns["StrikePrice"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                    // Together with the empty NullText, an expiry date of DateTime.MinValue is
                    // treated as null and shown as a blank cell.
                    gridNationalProfitLossDer.Columns["ExpiryDate"].EditSettings.NullValue = DateTime.MinValue;
                    gridNationalProfitLossDer.Columns["ExpiryDate"].EditSettings.NullText = string.Empty;
                }
            }
            catch (Exception ex)
            {
                // Unlike the settlement loaders, which log their errors, a failure while building
                // columns is shown to the user in a message.
                MessageHelper.Show(ex.Message);
            }
        }
    }
}
