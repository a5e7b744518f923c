/*
 * Configures the debtors and creditors ageing grid for the active report option and sends the
 * ageing request to the service. GridColumnGenerator removes, relabels and reorders the fixed grid
 * columns by tcOption, and for one option builds the grdSEBI and grdSEBIT2 columns. RefreshClick
 * reads and checks the filter controls, builds SQL condition fragments in tcMainString, locks the
 * form and calls getDebtCredtAnalysisAsync, adding MalphodoAsync when SEBI ageing is ticked.
 * loSvc1_MalphodoCompleted unpacks that second reply into the SEBI grids. The methods share
 * loSvc1, tcMainString, lcBranchFilter, tcFirmFilter, tcColHeader and lRefreshedClicked as fields,
 * so ExcelClick must set tcColHeader before it calls RefreshClick("Excel").
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Windows;
using System.Windows.Controls;
using System.Collections.ObjectModel;
using FenraTo.ServiceReference1;
using System.Reflection;
using System.Dynamic;
using DevExpress.Xpf.Grid.HitInfo;
using System.Globalization;
using System.Linq.Expressions;
using System.Diagnostics;
using FenraTo.LDErrorWriter;
using Model;
using AppControls;
using DevExpress.XtraPrinting;
using DevExpress.XtraReports.UI.Native;
namespace FenraTo
{
    /// <summary>
    /// Interaction logic for AgeingAcrossYear.xaml
    /// </summary>
    public partial class Ageingacrossyear : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Grid Columns

        /// <summary>
        /// Changes the grid's column set in place, by removing columns or changing their header,
        /// visible index and bound field, according to tcOption; the option strings must match
        /// those tested in RefreshClick, GetTitle and ExcelClick.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // The minimum-balance option drops the Inactive column and the stock columns, and
                // hides the amount, market date, POA date, span margin, merge margin, offset and
                // active-clients inputs. RefreshClick still parses the hidden date boxes, so they
                // must keep valid text.
                if (tcOption == "brDebtorsCre1837")
                {
                    grdDebtCredtAnalysis.Columns.Remove(colInactive);
                    grdDebtCredtAnalysis.Columns.Remove(Col3);
                    grdDebtCredtAnalysis.Columns.Remove(Col19);
                    grdDebtCredtAnalysis.Columns.Remove(Col20);
                    grdDebtCredtAnalysis.Columns.Remove(Col21);
                    grdDebtCredtAnalysis.Columns.Remove(Col22);
                    grdDebtCredtAnalysis.Columns.Remove(Col23);
                    lblAmount.Visibility = Visibility.Collapsed;
                    ntxtAmount.Visibility = Visibility.Collapsed;
                    lblMarketDate.Visibility = Visibility.Collapsed;
                    dtxtMarketDate.Visibility = Visibility.Collapsed;
                    lblPOADate.Visibility = Visibility.Collapsed;
                    dtxtPOADate.Visibility = Visibility.Collapsed;
                    lblIgnoreSpanMargin.Visibility = Visibility.Collapsed;
                    nchkIgnoreSpanMargin.Visibility = Visibility.Collapsed;
                    lblMergeMarginAccount.Visibility = Visibility.Collapsed;
                    nchkMergeMarginAccount.Visibility = Visibility.Collapsed;
                    lblIgnoreOffsetEntries.Visibility = Visibility.Collapsed;
                    nchkIgnoreOffsetEntries.Visibility = Visibility.Collapsed;
                    lblActiveClients.Visibility = Visibility.Collapsed;
                    ntxtActiveClients.Visibility = Visibility.Collapsed;
                    // The 200 wide panel with a left margin of -200 is shifted left by its full
                    // width.
                    layoutFlip.Width = 200;
                    layoutFlip.Margin = new Thickness(-200, 85, 0, 0);
                    myFlipper.FlipperOrientation = System.Windows.Controls.Orientation.Horizontal;
                    lblRunningBalMethod.Visibility = Visibility.Visible;
                    // In this option the label beside nchkRunBalMethod reads "Ignore CTCL
                    // Provider", but RefreshClick still maps that checkbox to opening-balance mode
                    // 4.
                    lblRunningBalMethod.Label = "Ignore CTCL Provider";
                }
                else if (tcOption == "brNOWFrontEn2573")
                {
                    // The block template option keeps Col3, reuses Col22 as "Net Stock" after the
                    // buckets, and places buckets seven to twelve at visible indices 14 to 19.
                    grdDebtCredtAnalysis.Columns.Remove(colInactive);
                    grdDebtCredtAnalysis.Columns.Remove(Col19);
                    grdDebtCredtAnalysis.Columns.Remove(Col20);
                    grdDebtCredtAnalysis.Columns.Remove(Col21);
                    Col22.Header = "Net Stock";
                    grdDebtCredtAnalysis.Columns.Remove(Col23);
                    ColIDBI19.VisibleIndex = 14;
                    ColIDBI20.VisibleIndex = 15;
                    ColIDBI21.VisibleIndex = 16;
                    ColIDBI22.VisibleIndex = 17;
                    ColIDBI23.VisibleIndex = 18;
                    ColIDBI24.VisibleIndex = 19;
                    Col22.VisibleIndex = 20;
                    // Buckets seven to twelve are bound to Netfinaldrcr7 to Netfinaldrcr12 in this
                    // option and in the general one, so the returned rows must carry those
                    // properties.
                    ColIDBI19.FieldName = "Netfinaldrcr7";
                    ColIDBI20.FieldName = "Netfinaldrcr8";
                    ColIDBI21.FieldName = "Netfinaldrcr9";
                    ColIDBI22.FieldName = "Netfinaldrcr10";
                    ColIDBI23.FieldName = "Netfinaldrcr11";
                    ColIDBI24.FieldName = "Netfinaldrcr12";
                }
                else
                {
                    // The general option removes no columns, so the six later buckets sit one
                    // place further right, at indices 15 to 20.
                    ColIDBI19.VisibleIndex = 15;
                    ColIDBI20.VisibleIndex = 16;
                    ColIDBI21.VisibleIndex = 17;
                    ColIDBI22.VisibleIndex = 18;
                    ColIDBI23.VisibleIndex = 19;
                    ColIDBI24.VisibleIndex = 20;
                    ColIDBI19.FieldName = "Netfinaldrcr7";
                    ColIDBI20.FieldName = "Netfinaldrcr8";
                    ColIDBI21.FieldName = "Netfinaldrcr9";
                    ColIDBI22.FieldName = "Netfinaldrcr10";
                    ColIDBI23.FieldName = "Netfinaldrcr11";
                    ColIDBI24.FieldName = "Netfinaldrcr12";
                }

                // This option is tested separately from the minimum-balance one. It builds the
                // SEBI grids from parallel pipe lists of 26 entries each, where position i in
                // every list describes the same column. For example, the twentieth entries give
                // the heading "Net Qty", the field Netfinaldrcr1 and the code N, so adding a
                // column means adding an entry at the same place in all six lists.
                if (tcOption == "brDebtorsCre1834")
                {
                    SearchBox SearchObj = new SearchBox();
                    string tcGridSourceName = string.Empty;
                    string tcGridColumns = string.Empty;
                    string tcHideColumn = string.Empty;
                    string tcGridFormatRight = string.Empty;
                    string tcGridFormatLeft = string.Empty;
                    string tcGridFormatCenter = string.Empty;
                    string tcGridFormatColor = string.Empty;
                    string tcGridFormatConstant = string.Empty;
                    tcGridColumns = "Client Code|Client Name|Family|TermCode|BranchCode|SubCode|SubFamily|DealerCode|TeamLeader|IntroducerCode|RelationshipCode|Scrip Code|Scrip Name|Exchange|BookType|Settlement|Stk Code|Symbol|Series|Net Qty|Market Rate|Net Value|Sell Qty|Mobile No.|SMS Message|SMS Status";
                    tcGridFormatCenter = "100|230|80|80|80|80|80|80|80|80|80|100|200|80|80|80|100|100|90|100|100|110|100|100|100|100";
                    tcGridFormatRight = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N|N2|N2|N|C|C|C";
                    tcGridSourceName = "ClientCode|ClientName|Family|TermCode|BranchCode|SubCode|SubFamily|DealerCode|TeamLeader|IntroducerCode|RelationshipCode|CSCRIPCODE|CSCRIPNAME|EXCHCODE|CBOOKTYPE|NSETTLEMENT|CSTKCODE|CSYMBOL|CSERIES|Netfinaldrcr1|Netfinaldrcr2|Netfinaldrcr3|Netfinaldrcr4|Mobile|SMSMessage|SendSMS";
                    tcGridFormatLeft = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N";
                    tcGridFormatConstant = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y|N|N|N";

                    // Both grids get the same column layout, so rows of the same shape can be
                    // shown in either of them.
                    SearchObj.Generate(tcGridColumns, tcGridSourceName, tcGridFormatLeft, tcGridFormatCenter, tcGridFormatRight, tcGridFormatConstant, grdSEBI,
                                                     "", false, "", "");

                    SearchObj.Generate(tcGridColumns, tcGridSourceName, tcGridFormatLeft, tcGridFormatCenter, tcGridFormatRight, tcGridFormatConstant, grdSEBIT2,
                                                    "", false, "", "");
                }
            }
            catch (Exception ex)
            {
                // An exception here is only logged, so the steps already done stay applied and the
                // grid may be left half configured.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        /// <summary>
        /// p_Opt is "Screen" or "Excel". It is passed as the final argument to each service call,
        /// and for "Screen" it also clears the header and XML name and empties the grid first.
        /// </summary>
        private void RefreshClick(string p_Opt)
        {
            // Filter fields are cleared on every call so that values from an earlier refresh do
            // not carry into this request; the chained assignment also clears tcMalphodoExpFile.
            lcExchFilter = ""; lcBranchFilter = ""; lcExchangecode = ""; lcProdFilter = tcMalphodoExpFile = "";
            int tnProductcode = 0;
            DateTime ldXtr_Date = DateTime.Today; DateTime ldAsOn_Date = DateTime.Today; DateTime ldPoaDate = DateTime.Today;

            // The creditors fund release option skips all validation and sends mostly fixed
            // values. Only the date and four criteria flags come from the form, read as substring
            // matches on the checked combo's text. tcMainString, tcSubString, tcProductcode,
            // tcFirmFilter and the DP fields are sent as they stand from an earlier refresh,
            // because only the other branch rebuilds them.
            if (tcOption == "brclistats2968")
            {
                IsLoading = true;
                ldXtr_Date = dtxtFinDate.DateTime;
                int tlClearStk = nchkClrStk.IsChecked == true ? 1 : 0;
                int tlInclSet = ((ccboCriteria.Text.Contains("Consider as Settle"))) ? 1 : 0;
                int tlExInst = ((ccboCriteria.Text.Contains("Ignore Institution"))) ? 1 : 0;
                int tlExSBroker = ((ccboCriteria.Text.Contains("Ignore Sub-Broker"))) ? 1 : 0;
                loSvc1 = ServiceFactory.CreateService1Client();
                // The completion handler is attached to a newly created client on each call, so it
                // is tied to this request only.
                loSvc1.getDebtCredtAnalysisCompleted += new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);
                loSvc1.getDebtCredtAnalysisAsync(1, ldXtr_Date, "", 0, 0, 0, "", 1, 0, "", 0, tcMainString,
                                                                           tcSubString, 0, 0, 0, 0, 0, 0, 0, 0, 0,
                                                                          ldAsOn_Date, ldPoaDate, app.gcDataString,
                                                                          app.gcUserid, app.gcUserPass, CurrentCompany.Firmnumber,
                                                                          CurrentCompany.FinancialYear, 0, tcOption,
                                                                          lcBranchFilter, tcProductcode, "", "", tcFirmFilter, p_Error, 0, 0, 0, 0, 0, tlInclSet, tlExInst, tlExSBroker, tcBeneficiarydpid, tcBeneficiarydpcode, tcColHeader, "", 0, 0, tlClearStk, 0, p_Opt);
            }
            else
            {
                int ntlBouncedChq = nchkIgBouncedChq.IsChecked.Value ? 1 : 0;

                try
                {
                    // lRefreshedClicked is reset here and set true only after the requests are
                    // sent, so a validation return leaves it false and a later Excel click still
                    // runs.
                    lRefreshedClicked = false;
                    short tclOutTyp = 0; double tnAmount = 0;
                    // The parse format is chosen from the length of the displayed text: eight
                    // characters, for example "31/03/24", are parsed as dd/MM/yy, and any other
                    // length as dd/MM/yyyy. en-GB culture is used, so the day comes first. Text
                    // that does not parse throws into the catch below, which unlocks the form.
                    if (dtxtFinDate.DisplayText.Length == 8)
                    {
                        ldXtr_Date = DateTime.ParseExact(Helper.year4Dig(dtxtFinDate.DisplayText),
                                                           "dd/MM/yy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        ldXtr_Date = DateTime.ParseExact(Helper.year4Dig(dtxtFinDate.DisplayText),
                                                            "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    if (dtxtMarketDate.DisplayText.Length == 8)
                    {
                        ldAsOn_Date = DateTime.ParseExact(Helper.year4Dig(dtxtMarketDate.DisplayText),
                                                         "dd/MM/yy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        ldAsOn_Date = DateTime.ParseExact(Helper.year4Dig(dtxtMarketDate.DisplayText),
                                                          "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    if (dtxtPOADate.DisplayText.Length == 8)
                    {
                        ldPoaDate = DateTime.ParseExact(Helper.year4Dig(dtxtPOADate.DisplayText),
                                                       "dd/MM/yy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        ldPoaDate = DateTime.ParseExact(Helper.year4Dig(dtxtPOADate.DisplayText),
                                                       "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    tcDatacriteria = ccboDataCriteria.Text;
                    tcDbfalias = "";
                    short tlIncludeOpBalance = 0;
                    // A negative active-clients amount stops the refresh. Text that is not a
                    // number makes Convert throw, and the catch handles it.
                    if (ntxtActiveClients.DisplayText != "")
                    {
                        if (Convert.ToDecimal(ntxtActiveClients.DisplayText) < 0)
                        {
                            MessageHelper.Show("Marking of Clients for Inactive should be above Particular Amount");
                            return;
                        }
                    }

                    // Emptiness is checked on DisplayText, but the number is read from Text.
                    if (ntxtAmount.DisplayText != "")
                    {
                        tnAmount = Convert.ToDouble(ntxtAmount.Text);
                    }
                    else
                    {
                        tnAmount = 0;
                    }

                    tcBackend = "Oracleyn";
                    int tcServerType = 0;
                    tcMainString = ""; tcSubString = "";
                    // The amount's sign must suit the criterion: "Debtors" needs 0 or more and
                    // every other criterion needs 0 or less, so 0 passes both. For example, 500 is
                    // accepted for "Debtors" and rejected for any other choice.
                    if (ccboDataCriteria.Text == "Debtors")
                    {
                        if (tnAmount < 0)
                        {
                            MessageHelper.Show("Amount to be Specified should be greater than or Equal to Zero");
                            return;
                        }
                    }
                    else
                    {
                        if (tnAmount > 0)
                        {
                            MessageHelper.Show("Amount to be Specified should be Less than or Equal to Zero");
                            return;
                        }
                    }
                    // The checkboxes are tried in order: running balance gives 4, otherwise merge
                    // margin gives 3, otherwise 1. If both are ticked, 4 wins.
                    if (nchkRunBalMethod.IsChecked == true)
                    {
                        tlIncludeOpBalance = 4;
                    }
                    else if (nchkMergeMarginAccount.IsChecked == true)
                    {
                        tlIncludeOpBalance = 3;
                    }
                    else
                    {
                        tlIncludeOpBalance = 1;
                    }
                    // When the branch filter is on, _BranchName holds comma-separated codes.
                    // "B1,B2" becomes " and ( Ledger.Branchcode= 'B1' or Ledger.Branchcode= 'B2'
                    // )". Quotes are doubled before the commas are replaced, so a quote inside a
                    // code stays inside its literal.
                    if (nchkEntireBr.IsChecked == false)
                    {
                        if (string.IsNullOrEmpty(_BranchName))
                        {
                            MessageHelper.Show("Please Select Branch to Retrieve Data");
                            return;
                        }
                        else
                        {
                            _BranchCode = leBranch.ItemsSource as List<GetBranchMaster>;
                            tcMainString = " and ( Ledger.Branchcode= '";
                            tcMainString += _BranchName.Replace("'", "''").Replace(",", "' or Ledger.Branchcode= '");
                            tcMainString += "' )";

                            // lcBranchFilter is built separately from the branch list items whose
                            // NSelect is set, and it is sent as its own comma-joined argument.
                            lcBranchFilter = string.Join(",", _BranchCode.Where(x => x.NSelect).Select(y => y.BRANCHCODE).ToArray());
                        }
                    }
                    // Each selected exchange adds " Ledger.Exchange='X' or", and the last three
                    // characters, the trailing " or", are cut off. With codes A and B the result
                    // is " and (  Ledger.Exchange='A' or Ledger.Exchange='B')". At least one item
                    // is selected when this runs, so the cut never reaches the opening bracket.
                    if (nchkEntireExch.IsChecked == false)
                    {
                        if (ccboExchange.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Exchange to Retrieve Data");
                            return;
                        }
                        else
                        {
                            lcExchFilter = " and ( ";
                            var lcArr = ccboExchange.SelectedItems as ObservableCollection<object>;
                            for (int i = 0; i <= lcArr.Count - 1; i++)
                            {
                                getExchangemaster templet = (getExchangemaster)lcArr[i];
                                lcExchangecode = templet.CODE.ToString().Trim();
                                lcExchFilter = lcExchFilter + " Ledger.Exchange='" + lcExchangecode.Replace("'", "''") + "' or";
                            }
                            if (lcExchFilter.Length > 2)
                                lcExchFilter = lcExchFilter.Substring(0, lcExchFilter.Length - 3);
                            lcExchFilter += ")";
                            tcMainString += lcExchFilter;
                        }
                    }
                    if (nchkIgnoreSpanMargin.IsChecked == true)
                    {
                        // Ignoring span margin keeps only ledger rows with voucher numbers from 0
                        // to 999.
                        tcMainString += " and Ledger.Vcnumber>=0 and Ledger.Vcnumber<1000 ";
                    }
                    lcFuturesbooktype = "FU";
                    // "Both Segment" adds no condition and "Cash Segment" excludes booktype FU.
                    // Any other text keeps only FU rows.
                    if (ccboSegmentSelect.Text != "Both Segment")
                    {
                        if (ccboSegmentSelect.Text == "Cash Segment")
                        {
                            tcMainString = tcMainString + " and Ledger.Booktype!= '" + lcFuturesbooktype + "'";
                        }
                        else
                        {
                            tcMainString = tcMainString + " and Ledger.Booktype='" + lcFuturesbooktype + "'";
                        }
                    }
                    // Product codes are collected with a leading comma, for example ",5,7", and
                    // the first character is cut below to give "5,7". The codes go into the SQL
                    // condition as bare numbers, without quotes.
                    tcProductcode = "";
                    if (nchkProd.IsChecked == true)
                    {
                        if (ccboProdCat.SelectedItems.Count == 0)
                        {
                            MessageHelper.Show("Please Select Product to Retrieve Data");
                            return;
                        }
                        else
                        {
                            lcProdFilter = " and ( ";
                            var lcArr = ccboProdCat.SelectedItems as ObservableCollection<object>;
                            for (int i = 0; i <= lcArr.Count - 1; i++)
                            {
                                GetProductMaster templet = (GetProductMaster)lcArr[i];

                                tnProductcode = templet.NPRODUCTCODE;
                                tcProductcode = tcProductcode + "," + templet.NPRODUCTCODE.ToString();
                                lcProdFilter = lcProdFilter + " Ledger.nProductcode=" + tnProductcode + " or";
                            }
                            if (lcProdFilter.Length > 2)
                                lcProdFilter = lcProdFilter.Substring(0, lcProdFilter.Length - 3);
                            lcProdFilter += ")";
                            tcMainString += lcProdFilter;
                        }
                    }
                    // A length of one or less means no product was added, so an empty string is
                    // sent unchanged.
                    if (tcProductcode.Length > 1)
                        tcProductcode = tcProductcode.Substring(1);
                    if (nchkIgnoreOffsetEntries.IsChecked == true)
                    {
                        // Entry type 3 rows are excluded when offset entries are ignored.
                        short loEntryType = 3;
                        tcMainString += " and Ledger.nEntrytype!=" + loEntryType;
                    }
                    
                    int tnBusindex = 0;
                    cboFirmSc = ccboFirm.ItemsSource as List<GetFirmMaster>;
                    var cbofirm = ccboFirm.SelectedItems as ObservableCollection<object>;
                    tcFirmFilter = string.Empty;
                    // Selected firm codes are joined with commas and the trailing comma is
                    // removed, so A and B give "A,B". With no firm selected the string stays empty
                    // and the refresh stops.
                    foreach (GetFirmMaster item in cbofirm)
                        tcFirmFilter += item.CUSERFIRMCODE + ",";
                    if (tcFirmFilter != "")
                        tcFirmFilter = tcFirmFilter.Substring(0, tcFirmFilter.Length - 1);
                    if (string.IsNullOrWhiteSpace(tcFirmFilter))
                    {
                        MessageHelper.Show("Firm Filter cannot left empty");
                        return;
                    }

                    myFlipper.StartTimer();
                    // For a screen refresh the header list and XML name are cleared and the grid
                    // is emptied. For Excel, the tcColHeader that ExcelClick built is kept and
                    // sent to the service.
                    if (p_Opt == "Screen")
                    {
                        tcColHeader = "";
                        lcXmlFileName = "";
                        grdDebtCredtAnalysis.ItemsSource = null;
                    }
                    int pInclPrvYear = nchkInclPrvYear.IsChecked.Value ? 1 : 0;
                    int pSEBI = nchkSebiAge.IsChecked.Value ? 1 : 0;
                    int pExclInst = nchkExclInst.IsChecked.Value ? 1 : 0;
                    int pRecEntr = nchkRecEntr.IsChecked.Value ? 1 : 0;
                    int pTermCd = nchkTermCd.IsChecked.Value ? 1 : 0;
                    int pSetupAcc = nchkSetupAcc.IsChecked.Value ? 1 : 0;
                    int pTrnDt = nchkTrnDt.IsChecked.Value ? 1 : 0;
                    int pTPlus = nchkTplus.IsChecked.Value ? 1 : 0;
                    int pCreateDt = nchkCreateDt.IsChecked.Value ? 1 : 0;
                    int pDefaultSqOff = nchkDefaultSqOff.IsChecked.Value ? 1 : 0;
                    int pTranMode = nchkTranMode.IsChecked.Value ? 1 : 0;
                    int pAllBuket = nchkAllBuket.IsChecked.Value ? 1 : 0;
                    // A beneficiary DP must be selected; its id and code are sent with both
                    // requests.
                    if (leBenDp.SelectedItem != null)
                    {
                        tcBeneficiarydpid = (leBenDp.SelectedItem as GetBenMaster).CBENDPID;
                        tcBeneficiarydpcode = (leBenDp.SelectedItem as GetBenMaster).CBENDPCODE;
                    }
                    else
                    {
                        MessageHelper.Show("Invalid DP Code");
                        return;
                    }
                    // The form is locked before the requests are sent, and the catch below
                    // reverses IsLoading and EnableDisable if anything throws.
                    IsLoading = true;
                    EnableDisable(false);
                    BtnEnableDissable(false, false, false, false);
                    loSvc1 = ServiceFactory.CreateService1Client();
                    loSvc1.getDebtCredtAnalysisCompleted += new EventHandler<getDebtCredtAnalysisCompletedEventArgs>(loSvc1_getDebtCredtAnalysisCompleted);
                    // Both requests go through the same client. Their positional argument lists
                    // differ in order and content: Malphodo sends p_Error before tcFirmFilter and
                    // pDefaultSqOff in place of pTranMode and pAllBuket, so each call must follow
                    // its own service signature.
                    loSvc1.getDebtCredtAnalysisAsync(tclOutTyp, ldXtr_Date, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tlIncludeOpBalance, tnAmount, tcBackend, tcServerType, tcMainString,
                                                                           tcSubString, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12,
                                                                          ldAsOn_Date, ldPoaDate, app.gcDataString,
                                                                          app.gcUserid, app.gcUserPass, CurrentCompany.Firmnumber,
                                                                          CurrentCompany.FinancialYear, tnBusindex, tcOption,
                                                                          lcBranchFilter, tcProductcode, ccboSegmentSelect.Text, lcXmlFileName, tcFirmFilter, p_Error, pInclPrvYear, ntlBouncedChq, pSEBI, pExclInst, pRecEntr, pTermCd,
                                                                             pSetupAcc, pTrnDt, tcBeneficiarydpid, tcBeneficiarydpcode, tcColHeader, "", pTPlus, pCreateDt, pTranMode, pAllBuket, p_Opt);
                    // The second request is sent only when SEBI ageing is ticked. It clears the
                    // square-off dates grid and shows grdSEBI's loading panel, which its
                    // completion handler hides.
                    if (pSEBI == 1)
                    {
                        if (grdSqrDates != null) grdSqrDates.ItemsSource = null;
                        grdSEBI.ShowLoadingPanel = true;
                        loSvc1.MalphodoCompleted += new EventHandler<MalphodoCompletedEventArgs>(loSvc1_MalphodoCompleted);
                        loSvc1.MalphodoAsync(tclOutTyp, ldXtr_Date, tcDatacriteria, tnTotaldays1, tnTotaldays2, tnTotaldays3, tcDbfalias, tlIncludeOpBalance, tnAmount, tcBackend, tcServerType, tcMainString,
                                                                           tcSubString, tnTotaldays4, tnTotaldays5, tnTotaldays6, tnTotaldays7, tnTotaldays8, tnTotaldays9, tnTotaldays10, tnTotaldays11, tnTotaldays12,
                                                                          ldAsOn_Date, ldPoaDate, app.gcDataString,
                                                                          app.gcUserid, app.gcUserPass, CurrentCompany.Firmnumber,
                                                                          CurrentCompany.FinancialYear, tnBusindex, tcOption,
                                                                          lcBranchFilter, tcProductcode, ccboSegmentSelect.Text, lcXmlFileName, p_Error, tcFirmFilter, pInclPrvYear, ntlBouncedChq, pSEBI, pExclInst,
                                                                          pRecEntr, pTermCd, pSetupAcc, pTrnDt, tcBeneficiarydpid, tcBeneficiarydpcode, tcColHeader, "", pTPlus, pCreateDt, pDefaultSqOff, p_Opt);
                    }
                    lRefreshedClicked = true;
                }
                catch (Exception ex)
                {
                    IsLoading = false;
                    EnableDisable(true);
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                }
            }
        }

        /// <summary>
        /// Handles the Malphodo reply. The handler detaches itself first, then fills the SEBI grids
        /// from the decompressed containers.
        /// </summary>
        void loSvc1_MalphodoCompleted(object sender, MalphodoCompletedEventArgs e)
        {
            loSvc1.MalphodoCompleted -= new EventHandler<MalphodoCompletedEventArgs>(loSvc1_MalphodoCompleted);
            grdSEBI.ShowLoadingPanel = false;
            // The grids are filled only when ErrorHandle returns true for the reply's error;
            // otherwise they keep whatever they held before.
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                tcMalphodoExpFile = e.tcMalphodoExpFile;
                mContainer = new List<ListContainer>();
                // The reply is unpacked into a list of containers: the first holds the SEBI rows,
                // the second the settlement pick dates and the third the T2 rows, the last two
                // only for the one option.
                DeCompressor.Execute(e.GridData, e.Error, out mContainer);
                // The first container is deserialized twice, once into _lstSEBItAgeing and once
                // for the grid's ItemsSource.
                _lstSEBItAgeing = DeCompressor.Execute<List<AgeingAcrossYearSC>>(mContainer[0].ListItem, "");
                grdSEBI.ItemsSource = DeCompressor.Execute<List<AgeingAcrossYearSC>>(mContainer[0].ListItem, "");
                // The column keys are the source field names that GridColumnGenerator gave
                // grdSEBI. Exchange, book type and settlement are shown only when default
                // square-off is ticked.
                if (tcOption == "brDebtorsCre1834")
                {
                    if (nchkDefaultSqOff.IsChecked == false)
                    {
                        grdSEBI.Columns["EXCHCODE"].Visible = false;
                        grdSEBI.Columns["CBOOKTYPE"].Visible = false;
                        grdSEBI.Columns["NSETTLEMENT"].Visible = false;
                    }
                    else
                    {
                        grdSEBI.Columns["EXCHCODE"].Visible = true;
                        grdSEBI.Columns["CBOOKTYPE"].Visible = true;
                        grdSEBI.Columns["NSETTLEMENT"].Visible = true;
                    }
                }
                // The Count checks let the reply leave out the dates and T2 containers; when one
                // is missing, its grid is not touched.
                if (tcOption == "brDebtorsCre1834" && mContainer != null && mContainer.Count > 1)
                    grdSqrDates.ItemsSource = DeCompressor.Execute<List<modSettlementPick>>(mContainer[1].ListItem, "");

                if (tcOption == "brDebtorsCre1834" && mContainer != null && mContainer.Count > 2)
                {
                    // This handler only ever makes the T2 tab visible, so once shown it stays
                    // visible after later refreshes.
                    tbItmSebiT2.Visibility = Visibility.Visible;
                    grdSEBIT2.ItemsSource = DeCompressor.Execute<List<AgeingAcrossYearSC>>(mContainer[2].ListItem, "");
                }
            }

        }
    }
}
