/*
 * Handles two grid events of the transaction book: a row double-click that opens a drill-down
 * screen or zoom query for the selected row, and a current-row change that either loads
 * fund-release data or checks retention quantities. OptionType picks the branch in both handlers,
 * and the selected row is cast to the model type that option binds to the grid. Most drill-downs
 * copy the row's codes, names and the form's date and exchange book type into a new screen, lock
 * those inputs, load it and then hand it to AddTabItem. The margin-pledge zoom and the
 * fund-release load instead send asynchronous calls on the shared mClient proxy, and their results
 * arrive in completion handlers. ZoomFlag and this control's objNotPrfLossFilterCriteria are state
 * shared with the rest of the class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.CustomControl;
using FenraTo.QuanevoData.ClientwiseDetails;
using AppControls;
using FenraTo.Master.FirmIncorporation;
using FenraTo.MISReports;
using System.Data;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;

namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook : BaseControl
    {
        #region Event

        private void tblTrnBook_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // With no items bound to the grid, the handler stops here before any branch reads the
            // selected row.
            if ((OptionType != "brMainReport485" ||
                OptionType != "brMISReports583" ||
                OptionType != "brSpanMargin1154" ||
                OptionType != "brSpanMargin1156" ||
                OptionType != "brMISReports2648") &&
                grdTrnBook.ItemsSource == null)
                return;
            if (OptionType.Equals("brMarginPled2886") ||
                OptionType.Equals("brMarginPled2885"))
            {
                // The selected row must be a ModPledgeReplLdgebalanceSC for these two pledge
                // options, or the direct cast throws.
                ModPledgeReplLdgebalanceSC objModMoney = (ModPledgeReplLdgebalanceSC)(grdTrnBook.SelectedItem);
                // Builds a pipe-separated query key that starts with the option, e.g.
                // "brMarginPled2886Zoom|<ISIN>|<DP id>|<DP code>|<transaction no>".
                string Querytext = OptionType + "Zoom" + '|' + objModMoney.CISINCODE + '|' + objModMoney.CDPID + '|' + objModMoney.CDPCODE + '|' + objModMoney.NDPTRANSACITONNO;
                IsLoading = true;
                // Clears both zoom grids so rows from the previous selection are not shown while
                // the new results load.
                grdZoom.ItemsSource = null; grdZoom1.ItemsSource = null;
                // Detaching before attaching keeps exactly one subscription, so repeated
                // double-clicks do not run the completion handler more than once per result.
                mClient.SubscriptionchargesstatusCompleted -= new EventHandler<MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
                mClient.SubscriptionchargesstatusCompleted += new EventHandler<MainReportProxy.SubscriptionchargesstatusCompletedEventArgs>(mClient_Subscriptionchargesstatus2885Completed);
                // This request and the split-zoom request below both report through the handler
                // attached above; they differ in query text and in the final argument.
                mClient.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtToTransaction.DateTime, dtEntrydate.DateTime, Querytext, 0, 0, string.Empty, "2886Zoom");
                // The split-zoom key swaps the DP fields for the client code, giving
                // "<option>SplitZoom|<ISIN>|<client>|<transaction no>".
                Querytext = OptionType + "SplitZoom" + '|' + objModMoney.CISINCODE + "|" + objModMoney.CCLIENTCODE + "|" + objModMoney.NDPTRANSACITONNO;
                mClient.SubscriptionchargesstatusAsync(dtTransaction.DateTime, dtTransaction.DateTime, dtToTransaction.DateTime, dtEntrydate.DateTime, Querytext, 0, 0, string.Empty, "2886SplitZoom");
            }
            if (OptionType == "brSystemSupp2402" || OptionType == "brSystemSupp2427" || OptionType == "brSystemSupp2859")
            {
                var ObjPrototype = grdTrnBook.SelectedItem as ModMarginMoneySC;
                // Each option checks its own difference column (STT, stamp or total), and a zero
                // there means the double-click does nothing.
                if ((OptionType == "brSystemSupp2402" && ObjPrototype.NSTTDIFF == 0) ||
                    (OptionType == "brSystemSupp2859" && ObjPrototype.NSTAMPDIFF == 0) ||
                    (OptionType == "brSystemSupp2427" && ObjPrototype.NTOTDIFF == 0)) return;

                if (OptionType == "brSystemSupp2402")
                {
                    // Keeps rows with an STT difference where the client STT is zero but the
                    // exchange STT is not, and then keeps one row per exchange, book type and
                    // client combination. For example, three such rows for the same client on the
                    // same exchange and book type reduce to one.
                    List<ModMarginMoneySC> list2 = (grdTrnBook.ItemsSource as List<ModMarginMoneySC>).Where(z => z.NSTTDIFF != 0 && z.NCLISTT == 0 && z.NEXCHANGESTT != 0).GroupBy(x => new { x.CEXCHCODE, x.CBOOKTYPECODE, x.CCLIENTCODE }).Select(y => y.FirstOrDefault()).ToList();
                    // An empty result opens no tab.
                    if (list2 == null || list2.Count == 0)
                        return;
                    AddTabItem(new Delchk(null, list2, "ClExtraBrok"), "STT charges detail");                                         
                }
                else if (OptionType == "brSystemSupp2859")
                {
                    // The stamp-check view gets the whole grid list rather than a filtered one,
                    // and it is configured not to act as a tab control before it is added as a
                    // tab.
                    Delchk objdelchk = new Delchk(null, grdTrnBook.ItemsSource as List<ModMarginMoneySC>, "ClStampVer");
                    objdelchk.ActAsTabControl = false;
                    AddTabItem(objdelchk, "Stamp State Wise Details");
                    // A second tab shows state-wise stamp details for just the double-clicked row.
                    AddTabItem(new StateWiseStamp("brFirmIncorp1482", ObjPrototype), "State Wise Stamp");
                }
                else if (OptionType == "brSystemSupp2427")
                {
                    // The client margin zoom opens only while ZoomFlag is set.
                    if (ZoomFlag == true)
                    {
                        // Keeps one row per non-blank client code among rows whose total
                        // difference is non-zero; the first matching row of each client represents
                        // it.
                        List<ModMarginMoneySC> lstContChk = (grdTrnBook.ItemsSource as List<ModMarginMoneySC>).Where(z => Convert.ToDouble(z.NTOTDIFF) != 0 && !string.IsNullOrWhiteSpace(z.CCLIENTCODE)
                                                                                     && ((z.CChargecf == false) || (z.CChargecf == true))).GroupBy(x => x.CCLIENTCODE).Select(y => y.FirstOrDefault()).ToList();

                        if (lstContChk == null || lstContChk.Count == 0)
                            return;
                        AddTabItem(new Delchk(null, lstContChk, "ClMargZoom"), "Client Margin Zoom");
                    }
                }
                // Reached only when no earlier return fired in this block; clearing the flag means
                // a later double-click opens the client zoom only after ZoomFlag is set again.
                ZoomFlag = false;
            }

            if (OptionType.Equals("brMainReport485"))
            {
                // In the transaction book itself, only the seller, scrip and buyer columns respond
                // to a double-click.
                if (e.HitInfo.Column.FieldName != "CSELLERCODE" &&
                    e.HitInfo.Column.FieldName != "CSCRIPCODE" &&
                    e.HitInfo.Column.FieldName != "CBUYERCODE")
                    return;

                if (grdTrnBook.GetFocusedRow() != null)
                {
                    string formName = string.Empty;
                    // The direct cast requires the selected row to be a getTransactionBookSC.
                    getTransactionBookSC objModel = (getTransactionBookSC)(grdTrnBook.SelectedItem);
                    if (e.HitInfo.Column.FieldName == "CSELLERCODE")
                    {
                        if (String.IsNullOrWhiteSpace(objModel.CSELLERCODE))
                            return;
                        // A sell indicator of 1 opens the exchange-transaction variant of the
                        // screen; any other value opens the client-wise cumulative position.
                        NotionalProfitLossDerScreen objScreen = new NotionalProfitLossDerScreen(objModel.NSELLINDICATOR == 1 ? "brStockExcha165" : "brClientWise211", true);
                        if (objModel.NSELLINDICATOR == 1)
                        {
                            formName = "Exchange Transaction";
                            objScreen.FormType = FormTypeName.Exchange;
                            objScreen.cboExchangeBooktype.Text = cboExchangeBooktype.Text;
                        }
                        else
                        {
                            formName = "Client Cumulative Position";
                        }

                        // The code lookup's item source and display member are cleared before the
                        // seller code is written into it as text below.
                        objScreen.txtAccCode.ItemsSource = null;
                        objScreen.txtAccCode.DisplayMember = null;
                        objScreen.objNotPrfLossFilterCriteria.OOWNCODE = objModel.CSELLERCODE;
                        objScreen.objNotPrfLossFilterCriteria.FIBSACCT = objModel.CSELLERCLIENTNAME;

                        objScreen.ctxtAccCode.Text = objModel.CSELLERCODE;
                        objScreen.txtAccCode.Text = objModel.CSELLERCODE;
                        objScreen.lcClientCode = objModel.CSELLERCODE;
                        objScreen.lcClientName = objModel.CSELLERCLIENTNAME;
                        objScreen.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                        objScreen.objNotPrfLossFilterCriteria.ExchangeBookType = cboExchangeBooktype.Text;
                        // Date, book type and account are locked, and the exchange-detail layouts
                        // are hidden, so the drill-down stays fixed on this row's seller and the
                        // report date.
                        objScreen.dtTransaction.IsEnabled = objScreen.cboExchangeBooktype.IsEnabled = false;
                        objScreen.txtAccCode.IsReadOnly = true;
                        objScreen.lytExchangeDtls.Visibility = System.Windows.Visibility.Collapsed;
                        objScreen.layoutGroup22.Visibility = System.Windows.Visibility.Collapsed;
                        objScreen.objNotPrfLossFilterCriteria.CashString = this._CashString;
                        objScreen.objNotPrfLossFilterCriteria.FoString = this._FoString;
                        // Loads the screen from the criteria set above, so every criteria field
                        // has to be assigned before this call.
                        objScreen.RefreshClick();
                        AddTabItem(objScreen, formName);
                    }
                    else if (e.HitInfo.Column.FieldName == "CSCRIPCODE")
                    {
                        // The screen is built before the blank-scrip check, and it is dropped
                        // without a tab if the scrip code is empty.
                        NotionalProfitLossDerScreen objScreen = new NotionalProfitLossDerScreen("brScripWiseD264", true);
                        if (String.IsNullOrWhiteSpace(objModel.CSCRIPCODE))
                            return;
                        formName = "Company Wise Cumulative Position";
                        objScreen.txtAccCode.ItemsSource = null;
                        objScreen.txtAccCode.DisplayMember = null;
                        objScreen.objNotPrfLossFilterCriteria.OOWNCODE = objModel.CSCRIPCODE;
                        objScreen.objNotPrfLossFilterCriteria.FIBSACCT = objModel.CSCRIPNAME;
                        objScreen.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                        objScreen.objNotPrfLossFilterCriteria.ExchangeBookType = cboExchangeBooktype.Text;
                        objScreen.ctxtAccCode.Text = objModel.CSCRIPCODE;
                        objScreen.txtAccCode.Text = objModel.CSCRIPCODE;
                        objScreen.dtTransaction.IsEnabled = objScreen.cboExchangeBooktype.IsEnabled = false;
                        objScreen.txtAccCode.IsReadOnly = true;
                        objScreen.lytExchangeDtls.Visibility = System.Windows.Visibility.Collapsed;
                        objScreen.layoutGroup22.Visibility = System.Windows.Visibility.Collapsed;
                        objScreen.objNotPrfLossFilterCriteria.CashString = this._CashString;
                        objScreen.objNotPrfLossFilterCriteria.FoString = this._FoString;
                        // Only the scrip drill-down turns on brought-forward inclusion.
                        objScreen.objNotPrfLossFilterCriteria.tlIncludebf = true;
                        objScreen.RefreshClick();
                        AddTabItem(objScreen, formName);
                    }
                    else if (e.HitInfo.Column.FieldName == "CBUYERCODE")
                    {
                        NotionalProfitLossDerScreen objScreen = new NotionalProfitLossDerScreen(objModel.NBUYINDICATOR == 1 ? "brStockExcha165" : "brClientWise211", true);
                        if (String.IsNullOrWhiteSpace(objModel.CBUYERCODE))
                            return;
                        // For an exchange buyer, the filter strings are rewritten to name the
                        // exchange tables. For example, "Sauda.Exchcode" becomes
                        // "Exsauda.Exchcode", and "Fosauda" becomes "Foexsauda".
                        string crMode = "Sauda";
                        string frMode = "Fosauda";
                        if (objModel.NBUYINDICATOR == 1)
                        {
                            formName = "Exchange Transaction";
                            crMode = "Exsauda";
                            frMode = "Foexsauda";
                            objScreen.FormType = FormTypeName.Exchange;
                            objScreen.cboExchangeBooktype.Text = cboExchangeBooktype.Text;
                        }
                        else
                        {
                            formName = "Client Cumulative Position";
                        }
                        objScreen.txtAccCode.ItemsSource = null;
                        objScreen.txtAccCode.DisplayMember = null;
                        objScreen.objNotPrfLossFilterCriteria.OOWNCODE = objModel.CBUYERCODE;
                        objScreen.objNotPrfLossFilterCriteria.FIBSACCT = objModel.CBUYERCLIENTNAME;
                        objScreen.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                        objScreen.objNotPrfLossFilterCriteria.ExchangeBookType = cboExchangeBooktype.Text;
                        objScreen.ctxtAccCode.Text = objModel.CBUYERCODE;
                        objScreen.txtAccCode.Text = objModel.CBUYERCODE;
                        objScreen.lcClientCode = objModel.CBUYERCODE;
                        objScreen.lcClientName = objModel.CBUYERCLIENTNAME;
                        objScreen.dtTransaction.IsEnabled = objScreen.cboExchangeBooktype.IsEnabled = false;
                        objScreen.txtAccCode.IsReadOnly = true;
                        objScreen.lytExchangeDtls.Visibility = System.Windows.Visibility.Collapsed;
                        objScreen.layoutGroup22.Visibility = System.Windows.Visibility.Collapsed;
                        // Replace is case-sensitive, so "Sauda" here does not match inside
                        // "Fosauda", and the two strings are rewritten independently.
                        objScreen.objNotPrfLossFilterCriteria.CashString = this._CashString.Replace("Sauda", crMode);
                        objScreen.objNotPrfLossFilterCriteria.FoString = this._FoString.Replace("Fosauda", frMode);
                        objScreen.RefreshClick();
                        AddTabItem(objScreen, formName);
                    }
                }
            }
            else if (OptionType.Equals("brMISReports583") || OptionType.Equals("brMISReports2648"))
            {
                if (grdTrnBook.GetFocusedRow() != null)
                {
                    modTransactionSummary objTransactionSummary = (modTransactionSummary)(grdTrnBook.SelectedItem);
                    modTransactionSummary objTransactionSummary1 = (modTransactionSummary)(grdTrnBook.SelectedItem);
                    string crExSettNo = string.Empty;
                    int frExSettNo = 0;
                    string crCash = string.Empty;
                    string frCash = string.Empty;
                    string bothSauda = string.Empty;
                    if (OptionType.Equals("brMISReports583"))
                    {
                        // For option 583, the cash and F&O filter strings come from the exchange
                        // book type combo; bothSauda is passed empty.
                        Helper.ExchBookSettleSepCashFO(cboExchangeBooktype, out crExSettNo, out crExSettNo, out frExSettNo, out crCash, out frCash, bothSauda);
                    }
                    else if (OptionType.Equals("brMISReports2648"))
                    {
                        // Single quotes are doubled so the codes stay inside the quoted literals
                        // of the filter text; for example, "A'B" becomes "A''B".
                        string exchCode = (objTransactionSummary.CEXCHCODE ?? string.Empty).Replace("'", "''");
                        string bookTypeCode = (objTransactionSummary.CBOOKTYPECODE ?? string.Empty).Replace("'", "''");
                        // Book type "FU" builds only the F&O filter, and every other book type
                        // builds only the cash filter, so one of the two strings stays empty. For
                        // example, exchange E1, book FU and settlement 5 give "And
                        // FoSauda.Exchcode='E1'  And FoSauda.Egroup='FU' And FoSauda.Vallan=5 ".
                        if (objTransactionSummary.CBOOKTYPECODE == "FU")
                            frCash = String.Format("And FoSauda.Exchcode='{0}'  And FoSauda.Egroup='{1}' And FoSauda.Vallan={2} ", exchCode, bookTypeCode, objTransactionSummary.NSETTLEMENT);
                        else
                            crCash = String.Format("And Sauda.Exchcode='{0}'  And Sauda.Egroup='{1}' And Sauda.Vallan={2} ", exchCode, bookTypeCode, objTransactionSummary.NSETTLEMENT);
                    }
                    // These values are written onto this control's own criteria object, which the
                    // popup below receives along with the selected row.
                    this.objNotPrfLossFilterCriteria.CashString = crCash;
                    // Rewrites "FoSauda" to "Fosauda", the casing that case-sensitive replacements
                    // such as the buyer path's use.
                    this.objNotPrfLossFilterCriteria.FoString = frCash.Replace("FoSauda", "Fosauda");
                    this.objNotPrfLossFilterCriteria.FormType = FormTypeName.Contract;
                    this.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                    this.objNotPrfLossFilterCriteria.OOWNCODE = objTransactionSummary1.CCLIENTCODE;
                    this.objNotPrfLossFilterCriteria.FIBSACCT = objTransactionSummary1.CCLIENTNAME;
                    NotionalTxnPopup contract = new NotionalTxnPopup(objTransactionSummary, this.objNotPrfLossFilterCriteria, this.objNotPrfLossFilterCriteria.FormType);
                    AddTabItem(contract, String.Format("{0} - Client Transactions", TitleHint));
                }
            }
            else if (OptionType.Equals("brSpanMargin1154") || OptionType.Equals("brSpanMargin1156"))
            {
                if (grdTrnBook.GetFocusedRow() != null)
                {
                    ModMarginMoneySC objModMargin = (ModMarginMoneySC)(grdTrnBook.SelectedItem);
                    // Option 1154 opens the client form keyed on the row's client code and name;
                    // option 1156 opens the scrip-wise form keyed on the scrip code and name.
                    ClientSpanMargin objClientSpanMargin = new ClientSpanMargin(OptionType.Equals("brSpanMargin1154") ? FormTypeName.Client : FormTypeName.Scripwise, "SpanMarginZoom");
                    objClientSpanMargin.leAccCode.Visibility = System.Windows.Visibility.Collapsed;
                    objClientSpanMargin.dtTransaction.DateTime = Convert.ToDateTime(objModMargin.DTRANSACTIONDATE);
                    objClientSpanMargin.ctxtAccCode.Text = OptionType.Equals("brSpanMargin1154") ? objModMargin.CCLIENTCODE : objModMargin.CSCRIPCODE;
                    objClientSpanMargin.leAccCode.Text = OptionType.Equals("brSpanMargin1154") ? objModMargin.CCLIENTCODE : objModMargin.CSCRIPCODE;
                    objClientSpanMargin.txtAccName.Text = OptionType.Equals("brSpanMargin1154") ? objModMargin.CCLIENTNAME : objModMargin.CSCRIPNAME;
                    // All four inputs are locked, so the span-margin view stays fixed on the row's
                    // account and transaction date.
                    objClientSpanMargin.ctxtAccCode.IsEnabled = objClientSpanMargin.txtAccName.IsEnabled = objClientSpanMargin.leAccCode.IsEnabled = objClientSpanMargin.dtTransaction.IsEnabled = false;
                    objClientSpanMargin.objClientSpanMarginCriteria.OOWNCODE = objClientSpanMargin.ctxtAccCode.Text;
                    objClientSpanMargin.objClientSpanMarginCriteria.FIBSACCT = objClientSpanMargin.txtAccName.Text;
                    objClientSpanMargin.objClientSpanMarginCriteria.TransactionDate = objClientSpanMargin.dtTransaction.DateTime;
                    // A one-entry client list makes the account lookup offer only this row's code
                    // and name.
                    objClientSpanMargin.listClients = new List<getClientlisttable>();
                    objClientSpanMargin.listClients.Add(new getClientlisttable { OOWNCODE = objClientSpanMargin.leAccCode.Text, FIBSACCT = objClientSpanMargin.txtAccName.Text });
                    objClientSpanMargin.leAccCode.ItemsSource = objClientSpanMargin.listClients;
                    // Data is loaded before the view is added; the tab gets a null title.
                    objClientSpanMargin.CallClientSpanMargin();
                    AddTabItem(objClientSpanMargin, null);
                }
            }
        }

        #endregion Event

        #region function

        private void grdTrnBook_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // Nothing is done when the grid has no current row, for example while it is being
            // cleared.
            if (grdTrnBook.CurrentItem == null)
                return;

            if (OptionType == "brMainReport2317" && grdTrnBook.ItemsSource != null)
            {
                // For option 2317, the current row must be a ModSebiFlushOut; its transaction
                // date, voucher date and batch number drive the fund-release query, and today is
                // the end date.
                ModSebiFlushOut objModSebi = grdTrnBook.CurrentItem as ModSebiFlushOut;
                DateTime dtEnd = DateTime.Today;
                DateTime dtstart = objModSebi.dTransactiondate;
                DateTime dtDate = objModSebi.dVoucherDate;
                // With the incomplete box checked, the batch is set to -1 and all three dates come
                // from the form's date pickers. Because the row is a reference type, the -1 is
                // written into the grid row's own object.
                if (OptionType == "brMainReport2317" && chkIncomplete.IsChecked == true)
                {
                    objModSebi.nBatchnumber = -1;
                    dtstart = dtTransaction.DateTime;
                    dtDate = dtEndDate.DateTime;
                    dtEnd = dtEndDate.DateTime;
                }
                IsLoading = true;
                // A fresh proxy replaces the shared mClient field, so later calls elsewhere in
                // this class use this client; the handler is attached to the new instance only.
                mClient = ServiceFactory.CreateMainReportsClient();
                mClient.getFundReleaseClientCompleted += new EventHandler<MainReportProxy.getFundReleaseClientCompletedEventArgs>(mClient_getFundReleaseClientCompleted);
                mClient.getFundReleaseClientAsync(dtstart, dtDate, objModSebi.nBatchnumber, string.Empty, dtEnd, true, null);
            }
            else if (OptionType.Equals("brDematStock829") || OptionType.Equals("brVallanWise294"))
            {
                // Reads the newly focused row from the event arguments and ignores rows of any
                // other type.
                ModAutoholdsettlSC objModAuto = e.NewItem as ModAutoholdsettlSC;
                if (objModAuto == null) return;
                if (objModAuto.NSALEQTY1 != 0)
                {
                    // The three sale quantities together may not exceed the retained quantity. For
                    // example, 40 + 30 + 0 = 70 against 60 retained shows the message and opens
                    // the NSALEQTY1 editor.
                    double TotalRetentionQty = objModAuto.NSALEQTY1 + objModAuto.NSALEQTY2 + objModAuto.NSALEQTY3;
                    if (TotalRetentionQty > objModAuto.NRETAINQTY)
                    {
                        AppControls.MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY1"];
                        grdTrnBook.View.ShowEditor();
                        return;
                    }
                }

                // Each block computes the same total, so the first non-zero quantity column gets
                // the editor. For example, with 0, 30 and 40 against 60 retained, the first block
                // is skipped and this one focuses NSALEQTY2.
                if (objModAuto.NSALEQTY2 != 0)
                {
                    double TotalRetentionQty = objModAuto.NSALEQTY1 + objModAuto.NSALEQTY2 + objModAuto.NSALEQTY3;
                    if (TotalRetentionQty > objModAuto.NRETAINQTY)
                    {
                        AppControls.MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY2"];
                        grdTrnBook.View.ShowEditor();
                        return;
                    }
                }

                // Reached only when the two earlier checks did not return; this block puts the
                // cursor on NSALEQTY3 when the total is over the limit.
                if (objModAuto.NSALEQTY3 != 0)
                {
                    double TotalRetentionQty = objModAuto.NSALEQTY1 + objModAuto.NSALEQTY2 + objModAuto.NSALEQTY3;
                    if (TotalRetentionQty > objModAuto.NRETAINQTY)
                    {
                        AppControls.MessageHelper.Show("Total Retention Quantity exceeds Limit Permitted", "Retention Problem", grdTrnBook);
                        grdTrnBook.CurrentColumn = grdTrnBook.Columns["NSALEQTY3"];
                        grdTrnBook.View.ShowEditor();
                        return;
                    }
                }
            }
        }

        #endregion function
    }
}
