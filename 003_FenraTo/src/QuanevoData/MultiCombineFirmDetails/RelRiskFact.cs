/*
 * Handles a risk grid's row double-click by checking the entered dates, percentages and firm and
 * exchange picks, then asking a service for that client's breakup, which opens in a new "Client
 * Zoom" tab. While a request runs, the handler turns off the form and the Refresh, View and Print
 * buttons and starts myFlipper's timer. Each completion handler first unsubscribes itself, then
 * turns the UI back on, on both success and failure. The refresh completion handler unpacks the
 * result and binds it to grdRelRiskFact. The save completion handler reports the outcome of a
 * stock-limit file save. Other handlers keep checkbox defaults and combo enabled states in step,
 * and read the delayed-pay charge values from a dialog.
 */
using System;
using System.ServiceModel;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows;
using System.Windows.Markup;
using System.Windows.Interop;
using System.Windows.Threading;
using System.Windows.Controls;
using System.IO;
using System.IO.IsolatedStorage;
using System.Xml.Serialization;
using System.Security.Permissions;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Controls.Primitives;
using DevExpress.Printing;
using System.Windows.Documents;
using DevExpress.XtraPrinting;
using System.Globalization;
using System.Runtime.Remoting;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Layout.Core;
using System.Windows.Automation;
using AppControls;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.NavBar;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Ribbon;
using DevExpress.Export.Xl;
using System.Reflection.Emit;
using System.Linq;
using DevExpress.Data;

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    public partial class RelRiskFact
    {
        #region GridDoubleClick
        /// <summary>
        /// Reads every filter on the form into the class fields the breakup call sends. It returns
        /// early, after showing a message on the control at fault, at the first failed check. The
        /// async call at the end is the only way out that leaves the UI disabled, waiting for
        /// objService_RelRiskFactBreakupCompleted.
        /// </summary>
        private void grvwRelRiskFact_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // The exchange and firm strings are built by appending, so they must start empty on
            // every double-click or codes from an earlier click would carry over.
            lcExchangecode = tcExchangeFilter = string.Empty;

            lcFirmcode = string.Empty;

            // The breakup call always sends a data session id of 0.
            Int16 tndatasessionid = 0;
            // The six dates are parsed from the editors' display text as dd/MM/yyyy in en-GB
            // before any row check. DateTime.ParseExact throws a FormatException if the text does
            // not match that pattern.
            DateTime ltTransactiondate = System.DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ltCashPayin = System.DateTime.ParseExact(Helper.year4Dig(dtxtCashPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ltStartdate = System.DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ltEnddate = System.DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ltFOPayin = System.DateTime.ParseExact(Helper.year4Dig(dtxtFOPayindate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ltCommoditydate = System.DateTime.ParseExact(Helper.year4Dig(dtxtCommodityDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

            double lnOssalesper = 0;


            // Nothing happens unless the focused row has a client code. The client, name and
            // branch read next become the fields that the request and the zoom tab title use.
            if (grdRelRiskFact.GetCellValue(grdRelRiskFact.View.FocusedRowHandle, grdRelRiskFact.Columns["CCLIENTCODE"]) != null)
            {
                tcClientcode = grdRelRiskFact.GetCellValue(grdRelRiskFact.View.FocusedRowHandle, grdRelRiskFact.Columns["CCLIENTCODE"]).ToString();

                tcClientname = grdRelRiskFact.GetCellValue(grdRelRiskFact.View.FocusedRowHandle, grdRelRiskFact.Columns["CCLIENTNAME"]).ToString();
                tcBranchcode = grdRelRiskFact.GetCellValue(grdRelRiskFact.View.FocusedRowHandle, grdRelRiskFact.Columns["CBRANCHCODE"]).ToString();

                // The difference is in whole days, and the parsed dates carry no time of day. With
                // a transaction date of 10/01, a cash pay-in of 10/01 gives 0 and hits the first
                // message. A pay-in of 11/01 gives 1 and hits the T+2 message. Only 12/01 or later
                // passes.
                if ((ltCashPayin - ltTransactiondate).Days <= 0)
                {
                    AppControls.MessageHelper.Show("Transaction Date can not be greater than or equal to Cash Pay-in Date", "Date Problem", dtxtTransactiondate);
                    return;
                }
                else if ((ltCashPayin - ltTransactiondate).Days <= 1)
                {
                    AppControls.MessageHelper.Show("Cash Pay-in Date should be in T+2 Format", "Date Problem", dtxtCashPayindate);
                    return;
                }

                // F&O pay-in must fall strictly after the transaction date but may equal the cash
                // pay-in date. Transaction 10/01, F&O 11/01 and cash 12/01 passes, while F&O 13/01
                // fails the next check.
                if ((ltFOPayin - ltTransactiondate).Days <= 0)
                {
                    MessageHelper.Show("Transaction Date can not be greater than or equal to F & O Pay-in Date", "Date Problem", dtxtTransactiondate);
                    return;
                }
                if ((ltCashPayin - ltFOPayin).Days < 0)
                {
                    MessageHelper.Show("F & O Pay-in Date can not be greater than Cash Pay-in Date", "Date Problem", dtxtCashPayindate);
                    return;
                }
                // An empty box counts as 0. A negative value stops the request. The same pattern
                // is repeated for profit % and haircut %.
                if (ntxtlosspercentage.DisplayText != string.Empty)
                {
                    tnlosspercentage = Convert.ToDouble(ntxtlosspercentage.Text);
                    if (tnlosspercentage < 0)
                    {
                        MessageHelper.Show("Loss % should be greater than or equal to Zero", "Loss % Problem", ntxtlosspercentage);
                        return;
                    }
                }
                else tnlosspercentage = 0;

                if (ntxtProfitpercentage.DisplayText != string.Empty)
                {
                    tnProfitpercentage = Convert.ToDouble(ntxtProfitpercentage.Text);
                    if (tnProfitpercentage < 0)
                    {
                        MessageHelper.Show("Profit % should be greater than or equal to Zero", "Profit %", ntxtProfitpercentage);
                        return;
                    }
                }
                else tnProfitpercentage = 0;
                if (ntxtHaircut.DisplayText != string.Empty)
                {
                    tnHaircut = Convert.ToDouble(ntxtHaircut.Text);
                    if (tnHaircut < 0)
                    {
                        MessageHelper.Show("Hair Cut % should be greater than or equal to Zero", "Hair Cut %", ntxtHaircut);
                        return;
                    }
                }
                else tnHaircut = 0;

                // This only checks the range: -100 and 100 pass, while 100.5 or -101 stop the
                // request. The value actually sent is read again into tnOssalesper further down,
                // and an empty box sends 0.
                if (ntxtOssalesper.DisplayText != string.Empty)
                {
                    lnOssalesper = Convert.ToDouble(ntxtOssalesper.Text);
                    if (Math.Abs(lnOssalesper) > 100)
                    {
                        MessageHelper.Show("Range of Outstanding Sales varies from -100 to 100", "O/s Sales % Problem", ntxtOssalesper);
                        return;
                    }
                }


                lcIudsstring = string.Empty;    //CML150512
                lcFirmstring = string.Empty;    //CML150512

                // The two branches build the same strings. The only difference is that an
                // unchecked "entire firm" box needs at least one selected firm. When the box is
                // checked, the strings still list whatever is selected, which may be nothing.
                if (nchkEntireFirmnumber.IsChecked == false)
                {
                    if (ccboFirmnumber.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Firmnumber to Retrieve Data", "Firm Problem", nchkEntireFirmnumber);
                        return;
                    }
                    else
                    {
                        ObservableCollection<object> myFirmnumberselected = ccboFirmnumber.SelectedItems;
                        for (int i = 0; i <= myFirmnumberselected.Count - 1; i++)
                        {
                            Model.GetFirmMaster mymiCusers = new Model.GetFirmMaster();
                            mymiCusers = (Model.GetFirmMaster)myFirmnumberselected[i];
                            // lcFirmcode is overwritten on each pass, so after the loop it holds
                            // the last selected firm. The full list goes into both lcIudsstring
                            // and lcFirmstring.
                            lcFirmcode = mymiCusers.CUSERFIRMCODE.ToString().Trim();
                            lcIudsstring = lcIudsstring + lcFirmcode + ",";
                            lcFirmstring = lcFirmstring + lcFirmcode + ",";
                        }

                    }
                }
                else
                {
                    ObservableCollection<object> myFirmnumberselected = ccboFirmnumber.SelectedItems;
                    for (int i = 0; i <= myFirmnumberselected.Count - 1; i++)
                    {
                        Model.GetFirmMaster mymiCusers = new Model.GetFirmMaster();
                        mymiCusers = (Model.GetFirmMaster)myFirmnumberselected[i];
                        lcFirmcode = mymiCusers.CUSERFIRMCODE.ToString().Trim();
                        lcIudsstring = lcIudsstring + lcFirmcode + ",";
                        lcFirmstring = lcFirmstring + lcFirmcode + ",";
                    }

                }
                // This drops the trailing comma, so "F01,F02," becomes "F01,F02".
                if (lcFirmstring.Length > 2) lcFirmstring = lcFirmstring.Substring(0, lcFirmstring.Length - 1);
                if (lcIudsstring.Length > 2) lcIudsstring = lcIudsstring.Substring(0, lcIudsstring.Length - 1);

                // The exchange list follows the same rule as the firms: at least one pick is
                // needed only when "entire exchange" is unchecked. Each CODE is trimmed and
                // comma-joined into tcExchangeFilter.
                if (nchkEntireExchange.IsChecked == false)
                {
                    if (ccboExchange.SelectedItems.Count == 0)
                    {
                        MessageHelper.Show("Please Select Exchange to Retrieve Data", "Exchange Problem", ccboExchange);
                        return;
                    }
                    else
                    {
                        ObservableCollection<object> myExchangeselected = ccboExchange.SelectedItems;
                        for (int i = 0; i <= myExchangeselected.Count - 1; i++)
                        {
                            Model.ExchangeMaster myExchange = new Model.ExchangeMaster();
                            myExchange = (Model.ExchangeMaster)myExchangeselected[i];
                            lcExchangecode = myExchange.CODE.ToString().Trim();
                            tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                        }
                    }
                }
                else
                {
                    ObservableCollection<object> myExchangeselected = ccboExchange.SelectedItems;
                    for (int i = 0; i <= myExchangeselected.Count - 1; i++)
                    {
                        Model.ExchangeMaster myExchange = new Model.ExchangeMaster();
                        myExchange = (Model.ExchangeMaster)myExchangeselected[i];
                        lcExchangecode = myExchange.CODE.ToString().Trim();
                        tcExchangeFilter = tcExchangeFilter + lcExchangecode + ",";
                    }

                }
                // This drops the trailing comma from the exchange list, so "NSE,BSE," becomes
                // "NSE,BSE".
                if (tcExchangeFilter.Length > 2) tcExchangeFilter = tcExchangeFilter.Substring(0, tcExchangeFilter.Length - 1);

                // Each criterion is detected by a substring test on the combo text, so several
                // flags can be set at once. Each flag is also reset to its off value when its text
                // is missing, so nothing stays on from a previous double-click.
                if (cboSelectionCriteria.Text.Contains("Product Group"))
                {
                    // Product Group sends 2, one above the base value of 1 used without it, so
                    // repeated double-clicks send the same Angleselection.
                    tnAngleselection = 2;
                    tnProductgroup = 1;
                }

                else
                {
                    tnAngleselection = 1;
                    tnProductgroup = 0;
                }

                // Categorized Clients is sent as a bool, while the other criteria below become 1/0
                // integers.
                if (cboSelectionCriteria.Text.Contains("Categorized Clients"))
                {
                    tlCategoryclient = true;
                }
                else
                {
                    tlCategoryclient = false;
                }


                if (cboSelectionCriteria.Text.Contains("Balance Margin"))
                {
                    tnBalancemargin = 1;
                }
                else
                {
                    tnBalancemargin = 0;
                }

                if (cboSelectionCriteria.Text.Contains("Ignore Span"))
                {
                    tnIgnorespan = 1;
                }
                else
                {
                    tnIgnorespan = 0;
                }


                if (cboSelectionCriteria.Text.Contains("Clear Balance"))
                {
                    tnClearbalance = 1;
                }
                else
                {
                    tnClearbalance = 0;
                }

                if (ntxtOssalesper.DisplayText != string.Empty)
                {
                    tnOssalesper = Convert.ToDouble(ntxtOssalesper.Text);
                }
                else tnOssalesper = 0;


                if (cboSelectionCriteria.Text.Contains("Clear Stocks"))
                {
                    tnClearStocks = 1;
                }
                else
                {
                    tnClearStocks = 0;
                }

                // Checkbox flags compare against true, so an unchecked or indeterminate (null) box
                // sends 0.
                if (nchkAccruedInterest.IsChecked == true)
                {
                    tnChargeInterest = 1;
                }
                else
                {
                    tnChargeInterest = 0;
                }

                if (nchkCrBalInt.IsChecked == true)        //07APR2016
                {
                    tnCreditInterest = 1;
                }
                else
                {
                    tnCreditInterest = 0;
                }

                if (nchkExclFO.IsChecked == true)
                {
                    tnExcludefo = 1;
                }
                else
                {
                    tnExcludefo = 0;
                }
                if (nchkSetoffBal.IsChecked == true)
                {
                    tnSetoff = 1;
                }
                else
                {
                    tnSetoff = 0;
                }

                // An empty interest-above or scheme % box sends 0.
                if (ntxtIntAbove.DisplayText != string.Empty)
                {
                    tnChargeabove = Convert.ToDouble(ntxtIntAbove.Text);
                }
                else tnChargeabove = 0;


                if (ntxtSchemePer.DisplayText != string.Empty)
                {
                    tnSchemeper = Convert.ToDouble(ntxtSchemePer.Text);
                }
                else tnSchemeper = 0;
                // The spin-editor values are converted to int and stored in the ...usd fields.
                tnClitypeusd = Convert.ToInt32(nspnClTypeforComp.Value);
                tnProdtypeusd = Convert.ToInt32(nspnProdTypeforComp.Value);   //CML171214
                tnBdrcodeusd = Convert.ToInt32(nspnBDRCode.Value);
                tnClicatusd = Convert.ToInt32(nspnClientCategory.Value);

                // The timer started here is stopped in objService_RelRiskFactBreakupCompleted.
                myFlipper.StartTimer();

                // This flag is set to 1 when Ignore CUSA Account is chosen and cleared otherwise.
                if (cboSelectionCriteria.Text.Contains("Ignore CUSA Account"))
                {
                    tnIgnorecusaaccount = 1;
                }
                else
                {
                    tnIgnorecusaaccount = 0;
                }

                // Set-off cash goes out as 1/0 in the Includemargin position of the call.
                int includeMrg = 0;
                if (nchkSetOffCash.IsChecked == true)
                    includeMrg = 1;
                // Both strings stay empty and are sent as the ComFirmnumber and set-off firms
                // arguments.
                string lcComFirmnumber = string.Empty;
                string lcSetFirms = string.Empty;
                // The form and the Refresh, View and Print buttons stay disabled until the
                // completion handler turns them back on.
                this.IsLoading = true;
                EnableDisable(false);
                navCrud.EnableButton(ButtonType.Refresh, false);
                navCrud.EnableButton(ButtonType.View, false);
                navCrud.EnableButton(ButtonType.Print, false);

                // A new client is created for each double-click, and objService is replaced. The
                // completion handler unsubscribes from whichever client objService holds when it
                // runs.
                objService = ServiceFactory.CreateQuanevoDataClient();
                // These two flags are sent as positional arguments near the end of the call.
                int tnIgrnPosMf = cboSelectionCriteria.Text.Contains("Ignore POA Margin Benefit") ? 1 : 0;
                int tnIgnoreFundStock = cboSelectionCriteria.Text.Contains("Ignore Funded Stocks") ? 1 : 0;
                RelRiskFactParam myParam = new RelRiskFactParam
                {
                    Backend = tcBackend,
                    Datasessionid = tndatasessionid,
                    Dbfalias = tcDbfalias,
                    Haircut = tnHaircut,
                    Transactiondate = ltTransactiondate,
                    losspercentage = tnlosspercentage,
                    Profitpercentage = tnProfitpercentage,
                    Excludevb = tnExcludevb,
                    Angleselection = tnAngleselection,
                    Cashpayindate = ltCashPayin,
                    Fopayindate = ltFOPayin,
                    Iudsstring = lcIudsstring,
                    Cudsstring = lcCudsstring,
                    tlCategoryclient = tlCategoryclient,
                    Ignorespan = tnIgnorespan,
                    Clearbalance = tnClearbalance,
                    Ossalesper = tnOssalesper,
                    ClearStocks = tnClearStocks,
                    Firmstring = lcFirmstring,
                    ExchangeFilter = tcExchangeFilter,
                    Datacriteria = tcDatacriteria,
                    Firmnumber = CurrentCompany.Firmnumber,
                    Balancemargin = tnBalancemargin,
                    Productgroup = tnProductgroup,
                    Clientcode = tcClientcode,
                    Branchcode = tcBranchcode,
                    Commoditydate = ltCommoditydate,
                    ComFirmnumber = lcComFirmnumber,
                    ChargeInterest = tnChargeInterest,
                    CreditInterest = tnCreditInterest,
                    Startdate = ltStartdate,
                    Enddate = ltEnddate,
                    Excludefo = tnExcludefo,
                    Setoff = tnSetoff,
                    Exchangecode = lcSetFirms,
                    Chargeabove = tnChargeabove,
                    Includemargin = includeMrg,
                    Ignorecusaaccount = tnIgnorecusaaccount

                };
                #region POA Margin Benefit Till Date and Ignore POA Margin Benefit
                // spinage.Text must parse as an integer, or Convert.ToInt32 throws.
                int tnSapnPF = Convert.ToInt32(spinage.Text);


                // The handler is attached just before the call and removed inside itself, so it
                // runs once per request.
                objService.RelRiskFactBreakupCompleted += objService_RelRiskFactBreakupCompleted;
                // The arguments are positional and must match the proxy's parameter order exactly.
                // The Sapn and POA dates are taken straight from the editors' DateTime values, not
                // parsed from text. The final null is the async user state.
                objService.RelRiskFactBreakupAsync(
                                    tcBackend, //Backend
                                    tndatasessionid,
                                    tcDbfalias,
                                    tnHaircut,
                                    ltTransactiondate,
                                    tnlosspercentage,
                                    tnProfitpercentage,
                                    tnExcludevb,   //excludevb                         
                                    tnAngleselection,                     //angleselection
                                    ltCashPayin,
                                    ltFOPayin,
                                    lcIudsstring,
                                    lcCudsstring,
                                    tlCategoryclient,
                                    tnIgnorespan,
                                    tnClearbalance,
                                    tnOssalesper,
                                    tnClearStocks,
                                    lcFirmstring,
                                    tcExchangeFilter,
                                    tcDatacriteria,
                                    CurrentCompany.Firmnumber,         //'FIRMDATABASE'
                                    tnBalancemargin,
                                    tnProductgroup,
                                    tcClientcode,
                                    tcBranchcode,
                                    ltCommoditydate,
                                    lcComFirmnumber,
                                    tnChargeInterest, //Added for the flag of change for interest charged column 08APR2016
                                    tnCreditInterest, //Added for the flag of change for credit interest column 07APR2016                             
                                    ltStartdate,
                                    ltEnddate,
                                    tnExcludefo, //Added for the flag of change for Ignore F&O margin 30DEC2016		
                                    tnSetoff,   //setoff with cusa  (CML150107)
                                    lcSetFirms,   //setoff from firms
                                    tnChargeabove,   //charge above  (CML160505)
                                    includeMrg,    //CML161216
                                    dtxtSapn.DateTime,
                                    tnIgnorecusaaccount,
                                    tnSapnPF,
                                    tnIgrnPosMf,
                                    dtxtPOADt.DateTime,
                                    tnIgnoreFundStock,
                                    null);
                #endregion
            }
        }
        #endregion


        #region SillyClasses
        /// <summary>
        /// When the closed selection includes "Demat Charges", the charges editor is shown modally
        /// inside dxFinZoom. Its OK handler fills the demat charge fields.
        /// </summary>
        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (cboSelectionCriteria.Text.Contains("Demat Charges"))
            {
                dxFinZoom.Width = 550;
                dxFinZoom.Height = 320;
                dxFinZoom.VerticalAlignment = VerticalAlignment.Center;
                dxFinZoom.HorizontalAlignment = HorizontalAlignment.Center;
                dxFinZoom.Title = "Demat Charges";
                dxFinZoom.Content = sDelayedPayCharges;
                sDelayedPayCharges.OkClickRaised += new EventHandler(sDelayedPayCharges_OkClickRaised);
                dxFinZoom.ShowDialog();
            }
        }

        /// <summary>
        /// The sender's string is split on '|' and read by position: three dates, three doubles,
        /// four Int16 flags, then the demat filter as element 10. A string with fewer than eleven
        /// parts throws IndexOutOfRangeException, and any part that fails to convert throws too.
        /// </summary>
        private void sDelayedPayCharges_OkClickRaised(object sender, EventArgs e)
        {
            string lsdelayedcharges;

            lsdelayedcharges = sender.ToString();
            string[] lsgetdelayedcharges = lsdelayedcharges.Split('|');
            tdDpStartdate = Convert.ToDateTime(lsgetdelayedcharges[0]);
            tdDpenddate = Convert.ToDateTime(lsgetdelayedcharges[1]);
            tdMarketdate = Convert.ToDateTime(lsgetdelayedcharges[2]);
            tnBentopoolcharge = Convert.ToDouble(lsgetdelayedcharges[3]);
            tnIntercharge = Convert.ToDouble(lsgetdelayedcharges[4]);
            tnOffmarket = Convert.ToDouble(lsgetdelayedcharges[5]);
            tnInpercentage = Convert.ToInt16(lsgetdelayedcharges[6]);
            tnBothside = Convert.ToInt16(lsgetdelayedcharges[7]);
            tnPerscriponlyonce = Convert.ToInt16(lsgetdelayedcharges[8]);
            tnExcludePOA = Convert.ToInt16(lsgetdelayedcharges[9]);
            tcDematfilter = lsgetdelayedcharges[10];

            // The editor control is detached from the window's content before the window hides, so
            // it is free to be set as Content again on the next popup close.
            dxFinZoom.Content = null;
            dxFinZoom.Hide();
        }

        /// <summary>
        /// When "entire exchange" is checked, the exchange combo is turned off. Its selection still
        /// feeds tcExchangeFilter on a double-click.
        /// </summary>
        private void nchkEntireExch_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExchange.IsChecked == true)
            {
                ccboExchange.IsEnabled = false;
            }
        }

        private void nchkEntireExch_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireExchange.IsChecked == false)
            {
                ccboExchange.IsEnabled = true;

            }
        }

        /// <summary>
        /// When "entire firm" is checked, the firm combo is turned off. Its selection still feeds
        /// the firm strings on a double-click.
        /// </summary>
        private void nchkEntireFirmnumber_Checked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == true)
            {
                ccboFirmnumber.IsEnabled = false;
            }
        }

        /// <summary>
        /// Unchecking re-enables the firm list only when LDDalvezo is false.
        /// </summary>
        private void nchkEntireFirmnumber_Unchecked(object sender, RoutedEventArgs e)
        {
            if (nchkEntireFirmnumber.IsChecked == false)
            {
                ccboFirmnumber.IsEnabled = !AppResources.LDDalvezo;

            }
        }

        /// <summary>
        /// Each Loaded handler stores the sender in its field, sets the default check state and
        /// then unsubscribes. Loaded can fire again when a control is reloaded, and a second run
        /// would overwrite the user's choice.
        /// </summary>
        private void nchkDelayPayChrg_Loaded(object sender, RoutedEventArgs e)
        {
            nchkDelayPayChrg = (CheckEdit)sender;
            nchkDelayPayChrg.IsChecked = true;
            nchkDelayPayChrg.Loaded -= new RoutedEventHandler(nchkDelayPayChrg_Loaded);
        }

        private void nchkAccruedInterest_Loaded(object sender, RoutedEventArgs e)
        {
            nchkAccruedInterest = (CheckEdit)sender;
            nchkAccruedInterest.IsChecked = true;
            nchkAccruedInterest.Loaded -= new RoutedEventHandler(nchkAccruedInterest_Loaded);
        }

        private void nchkEntireExchange_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireExchange = (CheckEdit)sender;
            nchkEntireExchange.IsChecked = true;
            nchkEntireExchange.Loaded -= new RoutedEventHandler(nchkEntireExchange_Loaded);
        }

        private void nchkEntireFirmnumber_Loaded(object sender, RoutedEventArgs e)
        {
            nchkEntireFirmnumber = (CheckEdit)sender;
            // The entire-firm box starts checked only when LDDalvezo is false.
            nchkEntireFirmnumber.IsChecked = !AppResources.LDDalvezo;
            nchkEntireFirmnumber.Loaded -= new RoutedEventHandler(nchkEntireFirmnumber_Loaded);
        }
        #endregion
        /// <summary>
        /// Enabling follows the accrued-interest box. An indeterminate (null) state is treated like
        /// unchecked.
        /// </summary>
        private void nchkAccruedInterest_EditValueChanged(object sender, EditValueChangedEventArgs e)       //CML120611
        {
            if (nchkAccruedInterest.IsChecked == true)
            {
                EnableOnAccured(true);
            }
            else
            {
                EnableOnAccured(false);
            }
        }

        #region OBJserice Method & Save Method
        /// <summary>
        /// The handler detaches itself so a later save does not run it twice. The UI is turned back
        /// on before the outcome is shown: a success message if DeCompressor.ErrorHandle accepts
        /// e.Error, otherwise the error itself.
        /// </summary>
        private void objService_SaveStockLimitFileCompleted(object sender, FenraTo.QueryDataProxy.SaveStockLimitFileCompletedEventArgs e)
        {
            objService.SaveStockLimitFileCompleted -= new EventHandler<FenraTo.QueryDataProxy.SaveStockLimitFileCompletedEventArgs>(objService_SaveStockLimitFileCompleted);

            this.IsLoading = false;
            EnableDisable(true);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                AppControls.MessageHelper.Show("File Successfully Saved", "Done", dtxtTransactiondate);
            }
            else
                AppControls.MessageHelper.Show(e.Error);
        }
        /// <summary>
        /// Buttons are turned back on before the result is checked, so they are usable whether or
        /// not the breakup loads.
        /// </summary>
        private void objService_RelRiskFactBreakupCompleted(object sender, FenraTo.QueryDataProxy.RelRiskFactBreakupCompletedEventArgs e)
        {
            objService.RelRiskFactBreakupCompleted -= new EventHandler<FenraTo.QueryDataProxy.RelRiskFactBreakupCompletedEventArgs>(objService_RelRiskFactBreakupCompleted);
            myFlipper.StopTimer();

            navCrud.EnableButton(ButtonType.Print, true);
            navCrud.EnableButton(ButtonType.View, true);

            navCrud.EnableButton(ButtonType.Refresh, true);

            mList = new List<ListContainer>();
            // Both checks must pass. ErrorHandle screens e.Error, and Execute unpacks e.Result
            // into mList. On success a new RelMarZoom tab opens, titled with the client code taken
            // at double-click time, and mList becomes its grid source after the tab is added.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mList))            //Decompress string to List object
            {
                this.IsLoading = false;
                EnableDisable(true);

                loRelMarZoom = new RelMarZoom();

                AddTabItem(loRelMarZoom, string.Format("" + "Client Zoom - " + tcClientcode + "", TitleHint));
                loRelMarZoom.AssignGridSource = mList;

            }
            else
            {
                this.IsLoading = false;
                EnableDisable(true);
            }
        }
        /// <summary>
        /// This is the refresh completion. It first sends an OptionHistoryAsync entry to the addon
        /// service, then stops the timer and turns the UI back on.
        /// </summary>
        private void objService_RelRiskFactCompleted(object sender, FenraTo.QueryDataProxy.RelRiskFactCompletedEventArgs e)
        {
            loWeb = ServiceFactory.CreateAddonServiceClient();
            loWeb.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(_AddonProxy_OptionHistoryCompleted);
            loWeb.OptionHistoryAsync("QuanevoData", "Multi Firm Combined Details - Stock Limit Risk Monitoring - Refresh Click Completed", 2015);

            myFlipper.StopTimer();
            this.IsLoading = false;
            navCrud.EnableButton(ButtonType.Refresh, true);

            EnableDisable(true);
            objService.RelRiskFactCompleted -= new EventHandler<FenraTo.QueryDataProxy.RelRiskFactCompletedEventArgs>(objService_RelRiskFactCompleted);
            // FillRelRiskFact is cleared first, so a failed unpack leaves it null instead of
            // holding the previous result.
            FillRelRiskFact = null;
            List<clsZipFile> temp = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out temp, true))
            {
                // The CSV name comes from the event args, and the zip name from the result. Both
                // are kept in fields.
                CsvFileName = e.lcXmlFileName;
                lcXmlFileName = e.Result.ZipName;
                FillRelRiskFact = DeCompressor.DeSerializeLarge<ModelRelRiskFact>(temp, true);

                navCrud.EnableButton(ButtonType.Refresh, true);
                navCrud.EnableButton(ButtonType.Print, true);
                navCrud.EnableButton(ButtonType.View, true);

                // An empty result shows a message and returns before the column settings and grid
                // binding below.
                if (FillRelRiskFact.Count == 0)
                {
                    AppControls.MessageHelper.Show("Data does not exist for Criteria Specified", "No Data", dtxtTransactiondate);
                    return;
                }


                // The two date columns show dd/MM/yyyy. Because DateTime.MinValue is the NullValue
                // and NullText is empty, MinValue dates show as blank cells.
                Col67.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                Col67.EditSettings.DisplayFormat = "dd/MM/yyyy";
                ((TextEditSettings)Col67.EditSettings).MaskUseAsDisplayFormat = true;
                Col67.EditSettings.NullValue = DateTime.MinValue;
                Col67.EditSettings.NullText = string.Empty;
                Col68.EditSettings = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
                Col68.EditSettings.DisplayFormat = "dd/MM/yyyy";
                ((TextEditSettings)Col68.EditSettings).MaskUseAsDisplayFormat = true;
                Col68.EditSettings.NullValue = DateTime.MinValue;
                Col68.EditSettings.NullText = string.Empty;

                // After binding, the top filter layout is collapsed.
                grdRelRiskFact.ItemsSource = FillRelRiskFact;
                lyoutTop.IsCollapsed = true;
            }
            else
            {
                // On failure Refresh is turned back on, but Print and View stay off because no
                // data was loaded.
                this.IsLoading = false;
                EnableDisable(true);
                navCrud.EnableButton(ButtonType.Refresh, true);
                navCrud.EnableButton(ButtonType.Print, false);
                navCrud.EnableButton(ButtonType.View, false);
            }
        }
        #endregion
    }
}
