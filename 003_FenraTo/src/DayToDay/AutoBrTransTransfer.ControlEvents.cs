/*
 * Part of a WPF screen class. It sets up the grid columns and filter combos and checks hand-edited
 * net rates. It applies a percentage brokerage reduction to rows, starts the settlement-master
 * load after validating the transaction date, and converts quantities between units of trading.
 * The string OptionName chooses the layout: "brInstutionZoom" gets a different column set and
 * hides most filters, while only "brDailyPurch830" has its net-rate edit and brokerage-reduction
 * handlers attached by fnFillAllCombo. Edits mark rows through RowState and the replace codes,
 * then call BtnEnableDissable(false, true), so Save is on and Refresh is off until the changes are
 * saved.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using AppControls;
using System.Reflection;
using TalteTra;
using FenraTo.DayToDayProxy;
using System.Data.SqlClient;
using FenraTo.MainReportProxy;
using System.Xml.Serialization;
using System.Globalization;
using Model;

namespace FenraTo.DayToDay
{
    /// <summary>
    /// Interaction logic for AutoBrTransTransfer.xaml
    /// </summary>
    public partial class AutoBrTransTransfer : BaseControl
    {
        /// <summary>
        /// Converts tnQuantity using an outer switch on the trimmed trading unit and an inner
        /// switch on the trimmed measurement unit. A pair that matches no inner case returns 0. An
        /// unknown trading unit falls to the default branch. Any exception, such as a null unit
        /// string hitting Trim, is logged and the method also returns 0.
        /// </summary>
        public double Qtytounitconversion(double tnQuantity, string tcUnitofTrading, string tcUnitofmeasurement, double tnBaseunit)
        {
            try
            {
                double tnQtytounit = 0;
                tnQtytounit = 0;

                switch (tcUnitofTrading.Trim())
                {

                    // Example: quantity 5000 with base unit 1 and measurement "Kgs." gives 5000 *
                    // 1 / 1000 = 5.
                    case "MT":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Kgs.":
                                tnQtytounit = tnQuantity * tnBaseunit / 1000;
                                break;
                            case "Qntl":
                                tnQtytounit = tnQuantity * tnBaseunit / 10;
                                break;
                        }
                        break;
                    case "Bales":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Qntl":
                                tnQtytounit = tnQuantity * tnBaseunit / 1.7;
                                break;
                            case "Bags":
                                tnQtytounit = tnQuantity * tnBaseunit / 500;
                                break;
                            case "Maund":
                                // The Maund and Candy cases ignore tnBaseunit and round to a whole
                                // number, unlike the other Bales cases.
                                tnQtytounit = Math.Round(((tnQuantity) * 37.3242) / 170, 0);
                                break;
                            case "Candy":
                                tnQtytounit = Math.Round(((tnQuantity) * 355.62) / 170, 0);
                                break;
                            case "Bales":
                                tnQtytounit = tnQuantity / tnBaseunit;
                                break;
                        }
                        break;
                    case "Kgs.":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Gms.":
                                tnQtytounit = tnQuantity * tnBaseunit / 1000;
                                break;
                            case "Kgs.":
                                tnQtytounit = tnQuantity / tnBaseunit;
                                break;

                        }
                        break;
                    case "Gallons":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Gallons":
                                tnQtytounit = tnQuantity * tnBaseunit / 4200;
                                break;
                        }
                        break;
                    // The trading-unit label is matched exactly as written, hyphen included, while
                    // its inner case expects "Currency".
                    case "Curr-ency":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Currency":
                                tnQtytounit = tnQuantity / tnBaseunit;
                                break;
                        }
                        break;
                    case "Cents":
                        switch (tcUnitofmeasurement.Trim())
                        {
                            case "Cents":
                                tnQtytounit = tnQuantity / tnBaseunit;
                                break;
                        }
                        break;
                    // Base units of 1 or less count as 1, so the quantity passes through
                    // unchanged. Example: 7 with base 0 gives 7, and 7 with base 3 gives 21.
                    default:
                        double unit = tnQuantity;
                        tnQtytounit = unit * ((tnBaseunit <= 1) ? 1 : tnBaseunit);
                        break;

                }
                return tnQtytounit;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return 0;
            }
        }

        #region Function Definition
        /// <summary>
        /// Builds the column layout from six pipe-separated strings. Each string holds one entry
        /// per column in the same order as fieldName, so adding, removing or moving a column means
        /// editing all six strings at the same position.
        /// </summary>
        private void Gridcolumngenerator()
        {
            string fieldHeader = string.Empty;
            string fieldName = string.Empty;
            string fieldWidth = string.Empty;
            string fieldDataType = string.Empty;
            string fieldIsColumnFilterEnabled = string.Empty;
            string fieldDefaultGroupBy = string.Empty;

            SearchBox SearchControl = new SearchBox();
            // The zoom layout has 25 columns and groups by default on quantity and both brokerage
            // totals.
            if (OptionName == "brInstutionZoom")
            {
                fieldName = "CCLIENTCODE|CSCRIPCODE|CCLIENTNAME|CSCRIPNAME|CORDERNUMBER|CTRADENUMBER|CTRADTIME|CCTCLORDERNUMBER|CCTCLTERMINALID|CTERMINALID|NINSTITUTIONALMARKER|NSTRIKEPRICE|NPRODUCTCODE|DTRANSACTIONDATE|COPTIONTYPE|TERMMINALNUMBER|BROKPERCONTRACT|NQUANTITY|NMARKETRATE|NNETRATE|NTRANSACTION|NSUBTRANSACTION|NBROKERAGE|NROUNDBROKERAGE|NRANK";
                fieldHeader = "Client Code|Scrip Code|Client Name|Scrip Name|Order No.|Trade No.|Trade Time|CTCL Order No.|CTCL Terminal Id.|Terminal Id.|Institutional Marker|/ Price|Product Code|Trans. Date|Option Type|Terminal No.|Brok. Per Contract|Quantity|Market Rate|Net Rate|Transaction |Sub Transactio|Total Brokerage|Total Brokerage (R/Off)|Rank";
                fieldWidth = "80|80|100|200|90|90|90|140|140|90|90|90|80|80|50|90|90|110|110|110|90|90|110|110|10";
                fieldDataType = "C|C|C|C|C|C|C|C|C|C|N|N4|N|D|C|N|N4|N4|N4|N4|N|N|N4|N4|N";
                fieldIsColumnFilterEnabled = "N|N|N|N|N|N|N|Y|Y|N|Y|N|Y|Y|N|Y|Y|Y|Y|Y|N|N|Y|Y|N";
                fieldDefaultGroupBy = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|Y|Y|N";                
                SearchControl.Generate(fieldHeader, fieldName, fieldIsColumnFilterEnabled, fieldWidth, fieldDataType, fieldDefaultGroupBy, grdOFSTransTrf, "", false, "", "");
            }
            else
            {
                // The other layout has 27 columns and groups by default on Quantity and Accepted
                // Qty. Both layouts are written into grdOFSTransTrf.
                fieldHeader = "Exchange|Booktype|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Sauda Date|Tran. Date|Dp Code|Dp Id|Market Rate|Net Rate|Transfer Client|Quantity|Accepted Qty|Run Qty|Sum Qty|Familycode|Branchcode|Termcode|Dealercode|Teamleader|Introducercode|Relationshipcode|Subfamily|Parent";
                fieldName = "CEXCHCODE|CGROUPCODE|NVALLAN|CKEYCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|DSAUDADATE|DDTOFTRAN|CDPCODE|CDPID|NMARKET|NNETRATE|CCLIENTCODE|NQUANTITY|NACCEPTEDQTY|NRUNQTY|NSUMQTY|CFAMILYCODE|cTrfBranchcode|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|cParent";
                fieldWidth = "100|80|80|100|150|80|150|80|80|90|80|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|60";
                fieldDataType = "C|C|C|C|C|C|C|D|D|C|C|N2|N2|C|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C";
                fieldIsColumnFilterEnabled = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                fieldDefaultGroupBy = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                SearchControl.Generate(fieldHeader, fieldName, fieldIsColumnFilterEnabled, fieldWidth, fieldDataType, fieldDefaultGroupBy, grdOFSTransTrf, "", false, "", "");
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the four selection combos, each with a list of tblld pairs where Str1 is the value
        /// and Str2 the display text. It then adjusts the layout and event wiring for the current
        /// OptionName.
        /// </summary>
        void fnFillAllCombo()
        {
            //Combo For SelectionAll//
            _lotblld.Add(new tblld()
            {
                Str1 = "M",
                Str2 = "Mark All"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "U",
                Str2 = "Unmark All"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "B",
                Str2 = "Mark Only Buy"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "S",
                Str2 = "Mark Only Sell"
            });
            // The first block appends to whatever list _lotblld already references. Each later
            // block allocates a new list, so the combos never share item lists.
            cboSelStatus.ItemsSource = _lotblld;
            // Index 1 preselects "Unmark All".
            cboSelStatus.SelectedIndex = 1;
            cboSelStatus.ValueMember = "Str1";
            cboSelStatus.DisplayMember = "Str2";
            //Combo For Transaction Type//
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld()
            {
                Str1 = "Normal",
                Str2 = "Normal"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "Custodian",
                Str2 = "Custodian"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "Excercised",
                Str2 = "Excercised"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "Assigned",
                Str2 = "Assigned"
            });
            cboTransType.ItemsSource = _lotblld;
            cboTransType.SelectedIndex = 0;
            cboTransType.ValueMember = "Str1";
            cboTransType.DisplayMember = "Str2";
            //Combo For OT //
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld()
            {
                Str1 = "All",
                Str2 = "All"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "CO",
                Str2 = "CO"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "PO",
                Str2 = "PO"
            });
            cboOT.ItemsSource = _lotblld;
            cboOT.SelectedIndex = 0;
            cboOT.ValueMember = "Str1";
            cboOT.DisplayMember = "Str2";
            //Combo for Basis of Allocationof Qty//
            _lotblld = new List<tblld>();
            _lotblld.Add(new tblld()
            {
                Str1 = "FIFO Basis",
                Str2 = "FIFO Basis"
            });
            _lotblld.Add(new tblld()
            {
                Str1 = "PRORATA Basis",
                Str2 = "PRORATA Basis"
            });
            cboQtyAllocbase.ItemsSource = _lotblld;
            cboQtyAllocbase.SelectedIndex = 0;
            cboQtyAllocbase.ValueMember = "Str1";
            cboQtyAllocbase.DisplayMember = "Str2";

            // Only this option gets the net-rate edit check, the brokerage-reduction box and the
            // re-calculate checkbox. Their handlers are attached here, so for any other option
            // these controls raise no events from this code.
            if (OptionName == "brDailyPurch830")
            {
                nchkReCal.IsChecked = false;
                vwAutoBrTransTrf.CellValueChanged += new CellValueChangedEventHandler(vwAutoBrTransTrf_CellValueChanged);
                layReCalBrok.Visibility = layBrokRed.Visibility = System.Windows.Visibility.Visible;
                ntxtBrokRed.LostFocus += new RoutedEventHandler(ntxtBrokRed_LostFocus);
                nchkReCal.HorizontalAlignment = ntxtBrokRed.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
                nchkReCal.Checked += new RoutedEventHandler(nchkReCal_Checked);
                nchkReCal.Unchecked += new RoutedEventHandler(nchkReCal_Unchecked);

            }
            // The zoom layout swaps the lookup controls for plain code and name fields, hides the
            // selection, transfer and account groups, and makes the transaction date read-only.
            if (OptionName == "brInstutionZoom")
            {
                lyClientLkp.Visibility = lyScripLkp.Visibility = System.Windows.Visibility.Collapsed;
                lyScripCd.Visibility = lyClientCd.Visibility = lyClientNm.Visibility = lyScripNm.Visibility = System.Windows.Visibility.Visible;
                layReCalBrok.Visibility = layBrokRed.Visibility = lyitmSelstatus.Visibility = lyitmTrantype.Visibility = System.Windows.Visibility.Collapsed;
                lyitmTerminal.Visibility = lyitmTermcode.Visibility = lyitmTrorder.Visibility = lytTradeSrc.Visibility = lgcpcode.Visibility = lyitmTrantype.Visibility = System.Windows.Visibility.Collapsed;
                lygrptrfcrit.Visibility = laygrpAccDetails.Visibility = System.Windows.Visibility.Collapsed;
                dtTransDt.IsReadOnly = true;
            }
        }

        void nchkReCal_Unchecked(object sender, RoutedEventArgs e)
        {
            ntxtBrokRed.IsEnabled = true;
        }

        /// <summary>
        /// Runs when the reduction box loses focus. It leaves the rows alone when the text is
        /// exactly "0.00", when re-calculate is checked, when the value is above 100, or when the
        /// user answers No.
        /// </summary>
        void ntxtBrokRed_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ntxtBrokRed.Text == "0.00")
            {
                // Re-calculate and reduction exclude each other: the checkbox is enabled only
                // while no reduction is entered.
                nchkReCal.IsEnabled = true;
            }
            else
            {
                AppControls.ErrorWindow.Result msgResult;
                if (nchkReCal.IsChecked == true)
                {
                    MessageHelper.Show("You cannot enter the Brokerage Reduction while Re-Calculate brokerage clicked");
                    return;
                }
                nchkReCal.IsEnabled = false;
                if (Convert.ToDouble(ntxtBrokRed.Text) > 100)
                {
                    // The box is clamped to 100.00, but nothing is applied on this pass.
                    ntxtBrokRed.Text = "100.00";
                    MessageHelper.Show("You cannot enter the Brokerage more then 100 %");
                    return;
                }
                msgResult = MessageHelper.Show("Would you like to Run Brokerage Reduction", "Net Rate Confirm", MsgBoxBtnType.Yes_No);
                if (msgResult == AppControls.ErrorWindow.Result.Yes)
                {
                    // Only visible rows whose RowState is "U" are changed. The part of the net
                    // rate beyond the market rate is cut by the entered percent. Buy example:
                    // market 100, final 102 and 25% give a gap of 2, reduced to 1.5, so the final
                    // rate becomes 101.5. Sell example: market 100, final 98 gives 98.5.
                    for (int i = 0; i < grdAutoBrTransTrf.VisibleRowCount; i++)
                    {
                        ModAutoBrTransTransfer row = grdAutoBrTransTrf.GetRow(i) as ModAutoBrTransTransfer;
                        if (row.RowState == "U")
                        {
                            double tncalNFinalRate = 0;
                            if (row.CBUYSELL == "B")
                                tncalNFinalRate = row.NFINAL_RAT1 - row.NMARKETRATE;
                            else
                                tncalNFinalRate = row.NMARKETRATE - row.NFINAL_RAT1;
                            tncalNFinalRate = tncalNFinalRate - (tncalNFinalRate * (Convert.ToDouble(ntxtBrokRed.Text) / 100));
                            // The decimal count follows CNET4: four places when it is "Y" and two
                            // otherwise. The same rule is applied again to the final rate below.
                            if (row.CNET4 == "Y")
                                double.TryParse(String.Format("{0:n4}", Convert.ToString(tncalNFinalRate)), out tncalNFinalRate);
                            else
                                double.TryParse(String.Format("{0:n2}", Convert.ToString(tncalNFinalRate)), out tncalNFinalRate);
                            if (row.CBUYSELL == "B")
                                row.NFINAL_RAT1 = row.NMARKETRATE + tncalNFinalRate;
                            else
                                row.NFINAL_RAT1 = row.NMARKETRATE - tncalNFinalRate;
                            if (row.CNET4 == "Y")
                                row.NFINAL_RAT1 = Convert.ToDouble(String.Format("{0:n4}", row.NFINAL_RAT1));
                            else
                                row.NFINAL_RAT1 = Convert.ToDouble(String.Format("{0:n2}", row.NFINAL_RAT1));
                            // Copying the client and branch codes into the replace fields marks
                            // the row for transfer, as the manual net-rate edit does.
                            row.CREPLACECODE = row.CCLIENTCODE;
                            row.CREPLACEBRCODE = row.CBRANCHCODE;
                            BtnEnableDissable(false, true);
                        }
                    }
                    // Refreshes once after the loop, so the grid shows all the changed rates
                    // together.
                    grdAutoBrTransTrf.RefreshData();
                }
            }
        }

        /// <summary>
        /// Opens the client search only when grdCliTrnEdit has a focused data row (handle 0 or
        /// above). lbcalledfromgrid records that the search came from the grid, and the previous
        /// results are cleared before the modal dialog opens.
        /// </summary>
        void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (!(grdCliTrnEdit.View.FocusedRowHandle < 0))
            {
                lbcalledfromgrid = true;
                frmSearch.ItemsSource = null;
                frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Title = "Client Search";
                GridSearchColumnGenerator();
                frmSearch.ShowDialog();
            }
        }

        /// <summary>
        /// Re-calculating disables the manual reduction box, and unchecking enables it again, so
        /// the two ways of changing the net rate cannot be used together.
        /// </summary>
        void nchkReCal_Checked(object sender, RoutedEventArgs e)
        {
            ntxtBrokRed.IsEnabled = false;
            getNetRateCalc();// Calling Function Here..
        }

        /// <summary>
        /// Checks a hand-edited net rate against the market rate and against a 2.5% band around the
        /// original rate. A rejected or refused value is set back to the original. The row is
        /// chosen from SelectedItem, not from the event arguments.
        /// </summary>
        void vwAutoBrTransTrf_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "NFINAL_RAT1" && e.Value != e.OldValue)
            {
                ModAutoBrTransTransfer row = grdAutoBrTransTrf.SelectedItem as ModAutoBrTransTransfer;
                // Example: an original rate of 100 gives a band of 2.5.
                double limitValue = row.ORIGNALNFINAL_RAT1 * 2.5 / 100;
                double valueOnTheCell = Convert.ToDouble(String.Format("{0:n4}", e.Value));
                AppControls.ErrorWindow.Result msgResult;
                // With a negative quantity the net rate may not exceed the market rate. Going
                // below original minus the band (97.5 in the example) asks for confirmation, and
                // No restores the original.
                if (row.NQUANTITY < 0)
                {
                    limitValue = Convert.ToDouble(String.Format("{0:n4}", (row.ORIGNALNFINAL_RAT1 - limitValue)));
                    if (valueOnTheCell > Convert.ToDouble(String.Format("{0:n4}", row.NMARKETRATE)))
                    {
                        MessageHelper.Show("Net Rate cannot be greater then Market Rate");
                        row.NFINAL_RAT1 = row.ORIGNALNFINAL_RAT1;
                    }
                    if (valueOnTheCell < limitValue)
                    {
                        msgResult = MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Net Rate Confirm", MsgBoxBtnType.Yes_No);
                        if (msgResult == AppControls.ErrorWindow.Result.No)
                        {
                            row.NFINAL_RAT1 = row.ORIGNALNFINAL_RAT1;
                        }
                    }
                }
                else if (row.NQUANTITY > 0)
                {
                    // With a positive quantity the limits mirror this: the rate may not fall below
                    // the market rate, and going above original plus the band (102.5) asks for
                    // confirmation. A zero quantity skips both checks.
                    limitValue = Convert.ToDouble(String.Format("{0:n4}", (row.ORIGNALNFINAL_RAT1 + limitValue)));
                    if (valueOnTheCell < Convert.ToDouble(String.Format("{0:n4}", row.NMARKETRATE)))
                    {
                        MessageHelper.Show("Net Rate cannot be less then Market Rate");
                        row.NFINAL_RAT1 = row.ORIGNALNFINAL_RAT1;
                    }
                    if (valueOnTheCell > limitValue)
                    {
                        msgResult = MessageHelper.Show("Brokerage Exceeds 2.5 %. Accept the Rate", "Net Rate Confirm", MsgBoxBtnType.Yes_No);
                        if (msgResult == AppControls.ErrorWindow.Result.No)
                        {
                            row.NFINAL_RAT1 = row.ORIGNALNFINAL_RAT1;
                        }
                    }
                }
                // The comparison is made at four decimals. A rate that differs from the original
                // marks the row "R", fills the replace codes and enables Save. A rate that matches
                // again clears RowState.
                if ((Convert.ToDouble(String.Format("{0:n4}", row.ORIGNALNFINAL_RAT1)) != Convert.ToDouble(String.Format("{0:n4}", row.NFINAL_RAT1))))
                {
                    row.RowState = "R";
                    row.CREPLACECODE = row.CCLIENTCODE;
                    row.CREPLACEBRCODE = row.CBRANCHCODE;
                    BtnEnableDissable(false, true);
                }
                else if ((Convert.ToDouble(String.Format("{0:n4}", row.ORIGNALNFINAL_RAT1)) == Convert.ToDouble(String.Format("{0:n4}", row.NFINAL_RAT1))))
                    row.RowState = "";
            }
        }

        /// <summary>
        /// Validates the transaction date and then starts an asynchronous settlement-master
        /// request. The results arrive in _loWebServer_getSettlementmasterCompleted, and IsLoading
        /// is set here before the call.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            // The company opening and closing dates are parsed strictly as dd/MM/yyyy with en-GB
            // rules, so text in any other layout throws.
            DateTime userDateStart = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime userDateEnd = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            tnAnglSelectionExch = 9;
            // Both Refresh and Save stay disabled while the exchange list is being loaded.
            BtnEnableDissable(false, false);
            leExchBookType.IsReadOnly = true;
            // The request runs only while the exchange combo has no ItemsSource yet, so the list
            // is fetched once.
            if (!(dtTransDt.DisplayText == null) & (leExchBookType.ItemsSource == null))
            {
                DateTime dtTemp = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The date must lie between the company opening and closing dates and must not be
                // after today. Each failure shows a message tied to dtTransDt and makes no
                // request.
                if (dtTemp < userDateStart)
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem", dtTransDt);
                else if (dtTemp > userDateEnd)
                    MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem", dtTransDt);
                else if (dtTemp > System.DateTime.Today)
                    MessageHelper.Show("Transaction Date cannot be greater then Today", "Transaction Date Problem", dtTransDt);
                else
                {
                    base.IsLoading = true;
                    _loWebServer = ServiceFactory.CreateMainReportsClient();
                    _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                    _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, string.Empty, string.Empty, 0, dtTemp, null);
                }
            }
        }

        /// <summary>
        /// Clears the exchange combo text and then has Helper split its selection into the exchange
        /// code, book type code, vallan number and cash/F&amp;O strings. It stores the settlement
        /// text and creates the DayToDay client that later calls use.
        /// </summary>
        void ExchDetail()
        {
            leExchBookType.Text = string.Empty;
            tcTempSettlement = Helper.ExchBookSettleSepCashFO(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, out CashString, out FoString, "");
            loWebSrv = ServiceFactory.CreateDayToDayClient();
        }

        /// <summary>
        /// The first argument sets the Refresh button and the second the Save button. After an
        /// edit, callers pass (false, true), so saving is the only way on.
        /// </summary>
        private void BtnEnableDissable(bool Refresh, bool Save)
        {
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Save, Save);
        }

       #endregion Function Definition
    }
}
