/*
 * Handles the client and demat side of the notional profit and loss screen: resolving a typed
 * account or scrip into a code and name, loading either demat-plus-pledge holdings or notional
 * profit and loss rows, filling the grid and the totals panel, and starting the e-mail export. A
 * load method subscribes a completion handler and fires an async service call, and each handler
 * unsubscribes itself when it runs. Client-lookup handlers write the first match's OOWNCODE and
 * FIBSACCT into objNotPrfLossFilterCriteria, then call CallShareIODemat or
 * CallNotaionalDetailsForClient, which read that code back as their filter. tcOptionType decides
 * whether the holding path or the notional path is taken, and IsLoading, IsBrowseClick and
 * ISOkClick are shared flags that steer where results go.
 */
#region Directives

using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using FenraTo.LDErrorWriter;
using Model.Login;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Management;
using System.Reflection;
using System.Runtime.Serialization.Json;
using System.Security.Principal;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss {
    /// <summary>
    /// Interaction logic for NotionalProfitLossDerScreen.xaml    
    /// </summary>
    public partial class NotionalProfitLossDerScreen : BaseControl {

        #region clinet  //1

        /// <summary>
        /// Completion of the client-list lookup, with two modes chosen by UserState. The
        /// "LostFocus" mode resolves one account and goes on to load its data. The other mode fills
        /// the account picker, or opens the print dialog when ISOkClick is false.
        /// </summary>
        private void objQuanevo_getClientListCompleted(object sender, FenraTo.QueryDataProxy.getClientListCompletedEventArgs e) {
            // This null check appears only in this handler; the others dereference objQuanevo
            // straight away.
            if (objQuanevo == null) return;
            // Each load subscribes with +=, so detaching first keeps handlers from stacking on a
            // client that is reused and stops one result from being handled twice.
            objQuanevo.getClientListCompleted -= new EventHandler<FenraTo.QueryDataProxy.getClientListCompletedEventArgs>(objQuanevo_getClientListCompleted);
            try {
                if ((e.UserState as string) == "LostFocus") // part for calling when acc no lost focus to calculate acc name and setting obj and if acc nem None then blank grid
                {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, true)) {
                        if (listClients.Count > 0) {
                            // Only the first match is used. The account name box shows its
                            // FIBSACCT, and the same pair becomes the filter that the following
                            // load reads.
                            txtAccName.Text = listClients[0].FIBSACCT;

                            objNotPrfLossFilterCriteria.OOWNCODE = listClients[0].OOWNCODE;
                            objNotPrfLossFilterCriteria.FIBSACCT = listClients[0].FIBSACCT;
                            // These two option types load holdings through CallShareIODemat; every
                            // other option type loads notional profit and loss.
                            if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273") {
                                CallShareIODemat();
                            } else {
                                CallNotaionalDetailsForClient();
                            }
                        } else {
                            MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                        }

                    } else {
                        // A failed or rejected decode blanks the name and the grid without a
                        // message, so the user only sees the cleared fields.
                        txtAccName.Text = string.Empty;
                        gridNationalProfitLossDer.ItemsSource = null;
                    }
                } else {
                    EnableControls(true);
                    navCrudOK.EnableButton(ButtonType.Browse, true);
                    // Assigns the backing field and the grid source to one new empty list, so
                    // stale rows are gone before the picker is refilled.
                    gridNationalProfitLossDer.ItemsSource = _listNotionalProfitLossDerEntity = new List<NotionalProfitLossDerEntity>();
                    IsLoading = false;

                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, false)) {
                        if (listClients.Count > 0) {
                            // With ISOkClick set the result feeds the account-code dropdown and
                            // the navigator count, for example 12 clients gives TotalCount 12;
                            // otherwise the list stays unused here and the print dialog opens.
                            if (ISOkClick) {
                                txtAccCode.ItemsSource = listClients;
                                navCrud.TotalCount = listClients.Count;
                            } else
                                ShowPrintDialog();
                        } else {
                            // An empty decode and a failed decode end the same way: buttons off,
                            // client cleared, and a "No record" message focused on the exchange
                            // book type box.
                            EnableButtons(false);
                            ClearClient();
                            MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                        }
                    } else {
                        EnableButtons(false);
                        ClearClient();
                        MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                    }
                }
            } catch (Exception ex) {
                IsLoading = false;
                // The exception is only logged; IsLoading is cleared first so the busy state does
                // not stay on after a failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Demat version of the client lookup. The UserState test is reversed compared with the
        /// handler above, but the two modes are the same: fill the picker or print, or resolve one
        /// account and load its holdings.
        /// </summary>
        private void objQuanevo_getDematClientLstCompleted(object sender, getDematClientLstCompletedEventArgs e) {
            objQuanevo.getDematClientLstCompleted -= new EventHandler<getDematClientLstCompletedEventArgs>(objQuanevo_getDematClientLstCompleted);
            try {
                IsLoading = false;
                if ((e.UserState as string) != "LostFocus") {
                    EnableControls(true);
                    navCrudOK.EnableButton(ButtonType.Browse, true);

                    // The decode flag passed here is true for the list mode and false for the
                    // LostFocus mode, the opposite of the client-list handler. The extra null and
                    // Count checks fold the empty case into the error branch.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, true) && listClients != null && listClients.Count > 0) {
                        if (ISOkClick) {
                            txtAccCode.ItemsSource = listClients;
                            navCrud.TotalCount = listClients.Count;
                        } else
                            ShowPrintDialog();
                    } else {
                        EnableButtons(false);
                        ClearClient();
                        MessageHelper.Show("No record found for selected settlement.", "No Record", cboExchangeBooktype);
                    }
                } else {
                    IsLoading = false;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, false) && listClients != null && listClients.Count > 0) {
                        txtAccName.Text = listClients[0].FIBSACCT;

                        objNotPrfLossFilterCriteria.OOWNCODE = listClients[0].OOWNCODE;
                        objNotPrfLossFilterCriteria.FIBSACCT = listClients[0].FIBSACCT;

                        // The LostFocus path always goes to the holding load, whatever
                        // tcOptionType is.
                        CallShareIODemat();
                    } else {
                        // The message says "Client" only for brClientWise218; every other option
                        // type, including brScripWiseD273, says "Scrip".
                        string str = "Client";
                        if (tcOptionType != "brClientWise218")
                            str = "Scrip";
                        MessageHelper.Show("Data does not exist for the " + str + " Selected", "Invalid Data", ctxtAccCode);
                    }
                }
            } catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Scrip-master lookup result. It is handled like the LostFocus branch of the demat lookup:
        /// take the first row as the current selection and load holdings, or report invalid data.
        /// It does not check UserState.
        /// </summary>
        private void objQuanevo_getScripMasterCompleted(object sender, getScripMasterCompletedEventArgs e) {
            IsLoading = false;
            objQuanevo.getScripMasterCompleted -= new EventHandler<getScripMasterCompletedEventArgs>(objQuanevo_getScripMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, false) && listClients != null && listClients.Count > 0) {
                txtAccName.Text = listClients[0].FIBSACCT;
                objNotPrfLossFilterCriteria.OOWNCODE = listClients[0].OOWNCODE;
                objNotPrfLossFilterCriteria.FIBSACCT = listClients[0].FIBSACCT;
                CallShareIODemat();
            } else {
                string str = "Client";
                if (tcOptionType != "brClientWise218")
                    str = "Scrip";
                MessageHelper.Show("Data does not exist for the " + str + " Selected", "Invalid Data", ctxtAccCode);
            }
        }

        #region Original Data Servic Call for Demat

        /// <summary>
        /// Receives holding rows and routes them either to the browse search grid or to the main
        /// grid with totals and report header. EnableButtons(true) runs on every path, including an
        /// empty or failed result.
        /// </summary>
        private void objQuanevo_getDematpluspledgeholdingCompleted(object sender, getDematpluspledgeholdingCompletedEventArgs e) {
            objQuanevo.getDematpluspledgeholdingCompleted -= new EventHandler<getDematpluspledgeholdingCompletedEventArgs>(objQuanevo_getDematpluspledgeholdingCompleted);
            if (UpdateTabIndicator != null) UpdateTabIndicator(DashBoardForms.HoldingStatement, PageStatus.LoadingData);
            EnableControls(true);
            IsLoading = false;
            // The list is replaced before decoding, so a service error leaves an empty list rather
            // than the previous client's rows in whichever grid receives it.
            _listShareDematIO = new List<ShareDematIOEntity>();
            if (DeCompressor.ErrorHandle(e.Error)) {
                DeCompressor.Execute(e.Result, out _listShareDematIO, false, string.Empty, string.Empty);
            }
            // IsBrowseClick here is the class member. The optional parameter of the same name in
            // CallShareIODemat hides it only inside that method and does not set it.
            if (IsBrowseClick) {
                // Browse results open in a new tab titled from TitleHint, for example "<hint> -
                // Browse Window", and bypass the totals panel.
                AddTabItem(mSearchBox.GridControl, string.Format("{0} - Browse Window", TitleHint));
                mSearchBox.GridControl.ItemsSource = _listShareDematIO;
            } else {

                gridNationalProfitLossDer.ItemsSource = _listShareDematIO;
                // Totals are recomputed only for the two holding option types; for the rest the
                // panel keeps the zeros set by ShowEmptyTotals before the call.
                if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273")
                    CalculateTotal(_listShareDematIO);
                SetReportHeader();
            }

            // The browse flag is cleared after use, so the next load goes to the main grid unless
            // browse is set again.
            if (IsBrowseClick) {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                IsBrowseClick = false;
            }

            EnableButtons(true);
        }




        #endregion

        /// <summary>
        /// Totals panel for holding rows. Sums market value and factor value over all rows, takes
        /// their difference as the acquisition total, rounds each to 2 places and formats with
        /// grouping. Example: market 1234.567 and factor 200.1 give "1,234.57", "200.10" and
        /// acquisition 1034.467 shown as "1,034.47".
        /// </summary>
        private void CalculateTotal(List<ShareDematIOEntity> _listShareIODemat) {
            try {
                // A null or empty list leaves the panel untouched, so the zeros from
                // ShowEmptyTotals stay visible.
                if (_listShareIODemat == null || _listShareIODemat.Count == 0) return;
                double NNetMarketValueTotal = _listShareIODemat.Select(p => p.NNETMARKETVALUE).Sum();
                double NNetFactorValueTotal = _listShareIODemat.Select(p => p.NNETFACTORVALUE).Sum();
                // The difference is taken from the unrounded sums, so it can differ by a cent from
                // subtracting the two rounded figures shown beside it.
                double NAcquisitionTotal = (Convert.ToDouble(NNetMarketValueTotal) - Convert.ToDouble(NNetFactorValueTotal));
                double mapnnetmarketvalue = Math.Round(NNetMarketValueTotal, 2);
                double mapnNNetFactorValueTotal = Math.Round(NNetFactorValueTotal, 2);
                double mapnNAcquisitionTotal = Math.Round(NAcquisitionTotal, 2);

                // The Dr, Cr and final Dr/Cr fields of FinancialStatementTotals carry market,
                // factor and acquisition totals here; the panel binds to them through DataContext.
                laygrpAccDetails.DataContext = new FinancialStatementTotals() {
                    DrAmtTotal = string.Format("{0:#,##0.00}", mapnnetmarketvalue),
                    CrAmtTotal = string.Format("{0:#,##0.00}", mapnNNetFactorValueTotal),
                    FinalCrDrAmtTotal = string.Format("{0:#,##0.00}", mapnNAcquisitionTotal)
                };
            } catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Resets the totals panel to "0.00" in all three fields; CallShareIODemat calls this
        /// before each request so old totals are not shown while loading.
        /// </summary>
        private void ShowEmptyTotals() {
            laygrpAccDetails.DataContext = new FinancialStatementTotals() {
                DrAmtTotal = string.Format("{0:#,##0.00}", 0),
                CrAmtTotal = string.Format("{0:#,##0.00}", 0),
                FinalCrDrAmtTotal = string.Format("{0:#,##0.00}", 0)
            };
        }

        /// <summary>
        /// Client lookup through the main report proxy. On success it loads notional profit and
        /// loss for the first match. A successful decode with no rows does nothing and shows no
        /// message; only a failed decode reports invalid data.
        /// </summary>
        private void _MainReportProxy_getClientlisttableCompleted(object sender, FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs e) {
            IsLoading = false;
            _MainReportProxy.getClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(_MainReportProxy_getClientlisttableCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients, false)) {
                if (listClients.Count > 0) {
                    txtAccName.Text = listClients[0].FIBSACCT;

                    objNotPrfLossFilterCriteria.OOWNCODE = listClients[0].OOWNCODE;
                    objNotPrfLossFilterCriteria.FIBSACCT = listClients[0].FIBSACCT;
                    CallNotaionalDetailsForClient();
                }
            } else {
                MessageHelper.Show("Data does not exist for the Client Selected", "Invalid Data", ctxtAccCode);
            }
        }
        #endregion

        /// <summary>
        /// Sets the Edit button from the role check. The first result item is converted to a
        /// boolean, and an empty or null result leaves the button as it was.
        /// </summary>
        private void objQuanevo_GetRolesDetailsCompleted(object sender, FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs e) {
            objQuanevo.GetRolesDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetRolesDetailsCompletedEventArgs>(objQuanevo_GetRolesDetailsCompleted);

            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Edit, Convert.ToBoolean(e.Result[0]));
        }
        #region LOAD METHODS

        /// <summary>
        /// Starts the demat-plus-pledge holding load. The client filter comes from
        /// objNotPrfLossFilterCriteria.OOWNCODE unless browsing, which loads with an empty client
        /// filter. Only Type1 and Type2 forms send a request.
        /// </summary>
        private void CallShareIODemat(bool IsBrowseClick = false) {
            EnableControls(false);
            _ClientFilter = string.Empty;
            _ScripFilter = string.Empty;
            // A fresh client is created on every load. The completed handlers detach from
            // objQuanevo, so this field must still point at the same client when the callback
            // arrives.
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            if (IsBrowseClick) {
                this._ClientFilter = string.Empty;
                mSearchBox.GridControl.ShowLoadingPanel = true;
            } else {
                // A missing OOWNCODE stops the load with a message. Controls are already disabled
                // at this point and are not re-enabled on this return.
                if (objNotPrfLossFilterCriteria.OOWNCODE != null) {
                    _ClientFilter = objNotPrfLossFilterCriteria.OOWNCODE;
                    IsLoading = true;
                } else {
                    MessageHelper.Show("No Client selected.");
                    return;
                }
            }
            IsLoading = true;
            // Zeros are shown before the request so the panel does not display the previous totals
            // while waiting.
            ShowEmptyTotals();
            if (FormType == FormTypeName.Type1 || FormType == FormTypeName.Type2) {
                int tlFormNo = 0;
                // The form number sent to the service is 1 for Type1 and 4 for Type2.
                tlFormNo = FormType == FormTypeName.Type1 ? 1 : 4;
                // ParseExact throws a FormatException if the displayed text, after
                // Helper.year4Dig, is not in dd/MM/yyyy form; there is no try block here, so the
                // caller receives it.
                DateTime _startdt = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime _Endt = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime _markrtt = DateTime.ParseExact(Helper.year4Dig(dtxtMarketRate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Group, sector and scrip filters are always sent empty from this screen.
                string _tlSector = string.Empty;
                string _tlGroup = string.Empty;
                string _tlScripName = string.Empty;
                string _tlScripGroup = string.Empty;
                int _tcIncludePickup = 0; // For Pickup/Delivery
                int _tcProdLevelAgg = 0; //For Product Level


                if (chkpickup.IsChecked == true) {
                    _tcIncludePickup = 1;
                }
                _tcProdLevelAgg = chkProdBrk.IsChecked == true ? 1 : 0;
                // The handler is attached before the async call so the completion event cannot
                // arrive unhandled.
                objQuanevo.getDematpluspledgeholdingCompleted += new EventHandler<getDematpluspledgeholdingCompletedEventArgs>(objQuanevo_getDematpluspledgeholdingCompleted);
                objQuanevo.getDematpluspledgeholdingAsync(tlFormNo, _startdt, _Endt, this._ClientFilter, _tlGroup, _tlSector, _tlScripName, _tlScripGroup, _tcIncludePickup, _markrtt, _tcProdLevelAgg);
            }
        }
        /// <summary>
        /// Builds SQL HAVING clauses from the Buy/Sell combo. Buy keeps groups whose net quantity
        /// is above 0 and Sell keeps those below 0. Any other selection, or none, returns both
        /// strings empty, which means no filter.
        /// </summary>
        private void BuySellFilter(out string tccashhavingfilter, out string tcFohavingfilter) {
            tccashhavingfilter = tcFohavingfilter = string.Empty;
            // Both branches compare SortingBy exactly, so "Buy" and "Sell" must match the combo
            // items' text in case and spelling.
            if (cboBS.SelectedItem != null && (cboBS.SelectedItem as FinancialSorting).SortingBy == "Buy") {
                // Cash net quantity is signed by side: 'B' adds Quantity and any other Buysell
                // value subtracts it. For example, buys of 100 and 30 with a sale of 50 give 80,
                // which passes Buy and fails Sell.
                tccashhavingfilter += "     Having Sum((Case  ";
                tccashhavingfilter += "              When Sauda.Buysell='B' then ";
                tccashhavingfilter += "                   Sauda.Quantity ";
                tccashhavingfilter += "              else ";
                tccashhavingfilter += "                   Sauda.Quantity*-1 ";
                tccashhavingfilter += "           end)) > 0 ";

                // The F&O clause subtracts a sell-side CASE sum from a buy-side CASE sum. Which
                // rows count on each side depends on Saudatype, Optiontype and Parentbroker, and
                // rows that match no WHEN add 0.
                tcFohavingfilter += "     Having Sum((Case  ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype='EX' and Fosauda.Optiontype!='PO' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype not in ('EX','AS') then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='S' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='S' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='Y' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              else ";
                tcFohavingfilter += "                   0 ";
                tcFohavingfilter += "           end)-(Case  ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype='AS' and Fosauda.Optiontype!='PO' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype not in ('EX','AS') then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='B' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='B' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='Y' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    else ";
                tcFohavingfilter += "                         0 ";
                tcFohavingfilter += "                 end)) >0 ";
            } else if (cboBS.SelectedItem != null && (cboBS.SelectedItem as FinancialSorting).SortingBy == "Sell") {
                tccashhavingfilter += "     Having  Sum((Case  ";
                tccashhavingfilter += "              When Sauda.Buysell='B' then ";
                tccashhavingfilter += "                   Sauda.Quantity ";
                tccashhavingfilter += "              else ";
                tccashhavingfilter += "                   Sauda.Quantity*-1 ";
                tccashhavingfilter += "           end)) < 0 ";
                tcFohavingfilter += "     Having  Sum((Case  ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype='EX' and Fosauda.Optiontype!='PO' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='B' and Fosauda.Saudatype not in ('EX','AS') then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='S' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              When Fosauda.Buysell='S' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='Y' then ";
                tcFohavingfilter += "                   Fosauda.Quantity ";
                tcFohavingfilter += "              else ";
                tcFohavingfilter += "                   0 ";
                tcFohavingfilter += "           end)-(Case  ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype='AS' and Fosauda.Optiontype!='PO' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='S' and Fosauda.Saudatype not in ('EX','AS') then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='B' and Fosauda.Saudatype='EX' and Fosauda.Parentbroker='N' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    When Fosauda.Buysell='B' and Fosauda.Saudatype='AS' and Fosauda.Parentbroker='Y' then ";
                tcFohavingfilter += "                         Fosauda.Quantity ";
                tcFohavingfilter += "                    else ";
                tcFohavingfilter += "                         0 ";
                tcFohavingfilter += "                 end)) < 0 ";
            }
        }

        /// <summary>
        /// Starts the notional profit and loss load. It sets the client or scrip filter from the
        /// criteria, works out the form number from the form type and check boxes, adds the
        /// buy/sell HAVING clauses, and calls getNotionalProfitLossAsync.
        /// </summary>
        private void CallNotaionalDetailsForClient(bool IsBrowseClick = false) {
            EnableControls(false);
            _ClientFilter = string.Empty;
            _ScripFilter = string.Empty;
            objQuanevo = ServiceFactory.CreateQuanevoDataClient();
            if (IsBrowseClick) {
                this._ClientFilter = string.Empty;
                // When CallSMS is set, a browse load runs without showing the search grid's
                // loading panel.
                if (!CallSMS)
                    mSearchBox.GridControl.ShowLoadingPanel = true;
            } else {
                if (objNotPrfLossFilterCriteria.OOWNCODE != null) {
                    // The selected code is routed by form type: Type1 and Type3 filter by client,
                    // Type2 by scrip. Any other form type sets neither filter.
                    if (FormType == FormTypeName.Type1 || FormType == FormTypeName.Type3)
                        _ClientFilter = objNotPrfLossFilterCriteria.OOWNCODE;
                    else if (FormType == FormTypeName.Type2)
                        _ScripFilter = objNotPrfLossFilterCriteria.OOWNCODE;
                    IsLoading = true;
                } else {
                    MessageHelper.Show("No Client selected.");
                    return;
                }
            }
            IsLoading = true;

            // tlIncludebf is only ever set to true here, never cleared, so once set it stays true
            // on this criteria object for later loads.
            if (chkIncludebf.IsChecked == true || cboSele.Text.Contains("Include B/f"))
                objNotPrfLossFilterCriteria.tlIncludebf = true;
            if (FormType == FormTypeName.Type1 || FormType == FormTypeName.Type2) {
                int tlFormNo = 0;

                // The base form number is 2 for Type1 or 5 for Type2 when OperatorCriteria is
                // "Product Level", and 1 or 4 otherwise.
                if (objNotPrfLossFilterCriteria.OperatorCriteria == "Product Level")
                    tlFormNo = FormType == FormTypeName.Type1 ? 2 : 5;
                else
                    tlFormNo = FormType == FormTypeName.Type1 ? 1 : 4;

                // A Type1 browse adds 300 to the base, so 1 becomes 301 and 2 becomes 302; a Type2
                // browse keeps its base.
                if (IsBrowseClick && FormType == FormTypeName.Type1)
                    tlFormNo = 300 + tlFormNo;

                // The on-market-rate option overrides the whole calculation above with 222,
                // including browse and product-level numbers, and sets the matching flag on the
                // criteria.
                if (chkOnMktRt.IsChecked == true || cboSele.Text.Contains("OnMarket Rate")) {
                    tlFormNo = 222;
                    objNotPrfLossFilterCriteria.tlOnMarketRate = true;
                }
                string tccashhavingfilter;
                string tcFohavingfilter;
                BuySellFilter(out tccashhavingfilter, out tcFohavingfilter);
                objQuanevo.getNotionalProfitLossCompleted += new EventHandler<getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                objQuanevo.getNotionalProfitLossAsync(tlFormNo, _ClientFilter, _ScripFilter, tccashhavingfilter, tcFohavingfilter, string.Empty, string.Empty, objNotPrfLossFilterCriteria.CashString, objNotPrfLossFilterCriteria.FoString, objNotPrfLossFilterCriteria.tlIncludebf, objNotPrfLossFilterCriteria.tlOptionsatprevclose, false);
            } else if (FormType == FormTypeName.Type3) {
                // Type3 always sends form number 3 with empty HAVING clauses. The zoom path reuses
                // the criteria strings with table names rewritten; for example,
                // "Sauda.Buysell='B'" becomes "Exsauda.Buysell='B'".
                if (lZoomOp) {
                    _CashFilter = string.Empty;
                    _FOFilter = string.Empty;
                    if (!string.IsNullOrEmpty(objNotPrfLossFilterCriteria.CashString)) {
                        // String.Replace is case-sensitive, so "Fosauda" in the cash string is
                        // left alone because its "sauda" is lower case.
                        _CashFilter = objNotPrfLossFilterCriteria.CashString.Replace("Sauda", "Exsauda");
                    }
                    if (!string.IsNullOrEmpty(objNotPrfLossFilterCriteria.FoString)) {
                        _FOFilter = objNotPrfLossFilterCriteria.FoString.Replace("Fosauda", "Foexsauda");
                    }
                    objQuanevo.getNotionalProfitLossCompleted += new EventHandler<getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                    objQuanevo.getNotionalProfitLossAsync(3, _ClientFilter, _ScripFilter, string.Empty, string.Empty, string.Empty, string.Empty, _CashFilter, _FOFilter, objNotPrfLossFilterCriteria.tlIncludebf, objNotPrfLossFilterCriteria.tlOptionsatprevclose, false);
                } else {
                    objQuanevo.getNotionalProfitLossCompleted += new EventHandler<getNotionalProfitLossCompletedEventArgs>(objQuanevo_getNotionalProfitLossCompleted);
                    // Outside zoom, both option strings are rebuilt by PrepareExchangeOption for
                    // the Exsauda and Foexsauda tables instead of taken from the criteria.
                    objQuanevo.getNotionalProfitLossAsync(3, _ClientFilter, _ScripFilter, string.Empty, string.Empty, string.Empty, string.Empty, PrepareExchangeOption("Exsauda"), PrepareExchangeOption("Foexsauda"), objNotPrfLossFilterCriteria.tlIncludebf, objNotPrfLossFilterCriteria.tlOptionsatprevclose, false);
                }
            }
        }
        #endregion

        #region  SENDER METHODS
        /// <summary>
        /// Starts the e-mail export on a fresh report client, picking the holding export or the
        /// notional export by tcOptionType and sending the whole criteria object. IsLoading is
        /// cleared here only when setting up the call throws.
        /// </summary>
        private void EmailClick() {
            try {
                IsLoading = true;
                objReport = ServiceFactory.CreateMyReportsClient();
                if (tcOptionType == "brClientWise218" || tcOptionType == "brScripWiseD273") {
                    objReport.ExportShareIOReportNameCompleted += new EventHandler<ExportShareIOReportNameCompletedEventArgs>(objReport_ExportShareIOReportNameCompleted);
                    objReport.ExportShareIOReportNameAsync(objNotPrfLossFilterCriteria);
                } else {
                    objReport.ExportNotionalProfitLossRptCompleted += new EventHandler<ExportNotionalProfitLossRptCompletedEventArgs>(objReport_ExportNotionalProfitLossRptCompleted);
                    objReport.ExportNotionalProfitLossRptAsync(objNotPrfLossFilterCriteria);
                }
            } catch (Exception ex) {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

    }
}
