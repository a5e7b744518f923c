/*
 * Turns a key press on the transaction grid into a drill-down tab. F9 opens the seller side of the
 * focused row and F8 the buyer side. F2 opens a scrip-wise position, an MIS client-transaction
 * popup or a span-margin view, depending on OptionType. Each branch builds a new screen and copies
 * the row's code and name into that screen's criteria, along with this screen's date and book
 * type. It then disables the filter controls that would let those values change, loads the data
 * and adds the screen through AddTabItem. The branches share this control's _CashString,
 * _FoString, _listSettlementEntity and objNotPrfLossFilterCriteria.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using System.ServiceModel;
using System.ServiceModel.Description;
using Model;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.DXBinding;
using DevExpress.Xpf.PdfViewer;
using FenraTo.CustomControl;
using FenraTo.QuanevoData.ClientwiseDetails;
using FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss;

namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        #region Method -> grdTrnBook_KeyUp()

        /// <summary>
        /// Only F9, F2 and F8 are handled; any other key leaves the switch without effect. Each
        /// case reads SelectedItem only after GetFocusedRow returns non-null, and casts it to the
        /// row type that OptionType implies.
        /// </summary>
        private void grdTrnBook_KeyUp(object sender, KeyEventArgs e)
        {

            // These locals are declared once and reused across cases; lcExcludeExhBookType stays
            // empty and is passed to the helper only as an input.
            getTransactionBookSC objTransactionBook;
            FenraTo.QuanevoData.ClientwiseDetails.NotionalProfitLoss.NotionalProfitLossDerScreen objForm;
            string strTitle;

            modTransactionSummary objSummary;
            getSettlementMaster obgSettlement;
            string lcCashSettChk = string.Empty; string lcFOSettChk = string.Empty;
            int ExchangeBookTypeIndex = 0;
            string lcExhBookType = string.Empty;
            string lcAllFOExhBookType = string.Empty;
            string lcExcludeExhBookType = string.Empty;

            switch (e.Key)
            {
                case Key.F9:
                    if (grdTrnBook.GetFocusedRow() != null)
                    {
                        // Under this option each row is a getTransactionBookSC with seller and
                        // buyer legs; F9 works on the seller leg.
                        if (OptionType.Equals("brMainReport485"))
                        {
                            objTransactionBook = (getTransactionBookSC)grdTrnBook.SelectedItem;

                            // An empty seller code shows a message instead of opening a screen.
                            if (!objTransactionBook.CSELLERCODE.Equals(""))
                            {
                                // NSELLINDICATOR decides the target: 1 opens option
                                // "brStockExcha165" titled "Exchange Transaction", any other value
                                // opens "brClientWise211" titled "Client Cumulative Position". For
                                // example, indicator 0 gives the client view.
                                objForm = new NotionalProfitLossDerScreen(objTransactionBook.NSELLINDICATOR == 1 ? "brStockExcha165" : "brClientWise211", true);

                                strTitle = string.Empty;
                                if (objTransactionBook.NSELLINDICATOR == 1)
                                {
                                    strTitle = "Exchange Transaction";
                                    // Only the exchange variant gets FormType set and its book
                                    // type combo copied from this screen.
                                    objForm.FormType = FormTypeName.ExchangeScreen;
                                    objForm.cboExchangeBooktype.Text = this.cboExchangeBooktype.Text;
                                }
                                else
                                {
                                    strTitle = "Client Cumulative Position";
                                }
                                // The account box is detached from its list and display member
                                // before its Text is set to the raw seller code.
                                objForm.txtAccCode.ItemsSource = null;
                                objForm.txtAccCode.DisplayMember = null;
                                // The criteria carry the seller code, name, this screen's
                                // transaction date and book type, so the new screen queries the
                                // same day and book as this one.
                                objForm.objNotPrfLossFilterCriteria.OOWNCODE = objTransactionBook.CSELLERCODE;
                                objForm.objNotPrfLossFilterCriteria.FIBSACCT = objTransactionBook.CSELLERCLIENTNAME;
                                objForm.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                                objForm.objNotPrfLossFilterCriteria.ExchangeBookType = this.cboExchangeBooktype.Text;
                                objForm.txtAccCode.Text = objTransactionBook.CSELLERCODE;

                                objForm.lcClientCode = objTransactionBook.CSELLERCODE;
                                objForm.lcClientName = objTransactionBook.CSELLERCLIENTNAME;

                                // Date, book type and account are disabled or made read-only, and
                                // two layout groups are hidden, which keeps the tab tied to the
                                // chosen row.
                                objForm.cboExchangeBooktype.IsEnabled = objForm.dtTransaction.IsEnabled = false;
                                objForm.txtAccCode.IsReadOnly = true;
                                objForm.lytExchangeDtls.Visibility = objForm.layoutGroup22.Visibility = Visibility.Collapsed;

                                // Cash and F&O strings are copied from this screen's own fields
                                // rather than recomputed.
                                objForm.objNotPrfLossFilterCriteria.CashString = this._CashString;
                                objForm.objNotPrfLossFilterCriteria.FoString = this._FoString;

                                // RefreshClick comes after every criterion and control value is
                                // assigned, so the load sees them; only then is the filled screen
                                // added as a tab.
                                objForm.RefreshClick();
                                base.AddTabItem(objForm, strTitle);
                            }
                            else
                            {
                                MessageHelper.Show("Seller Code does Not Exist.");
                            }
                        }
                    }
                    break;
                // F2 has three branches keyed on OptionType: the main transaction book, the MIS
                // report and the two span-margin options.
                case Key.F2:
                    if (grdTrnBook.GetFocusedRow() != null)
                    {
                        if (OptionType.Equals("brMainReport485"))
                        {
                            objTransactionBook = (getTransactionBookSC)grdTrnBook.SelectedItem;

                            if (!objTransactionBook.CSCRIPCODE.Equals(""))
                            {
                                // The scrip-wise screen is filled like the F9 path but with scrip
                                // code and name. Unlike F9 and F8, lcClientCode and lcClientName
                                // are not set here.
                                objForm = new NotionalProfitLossDerScreen("brScripWiseD264", true);
                                strTitle = string.Empty;

                                strTitle = "Company Wise Cumulative Position";
                                objForm.txtAccCode.ItemsSource = null;
                                objForm.txtAccCode.DisplayMember = null;
                                objForm.objNotPrfLossFilterCriteria.OOWNCODE = objTransactionBook.CSCRIPCODE;
                                objForm.objNotPrfLossFilterCriteria.FIBSACCT = objTransactionBook.CSCRIPNAME;
                                objForm.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                                objForm.objNotPrfLossFilterCriteria.ExchangeBookType = this.cboExchangeBooktype.Text;
                                objForm.txtAccCode.Text = objTransactionBook.CSCRIPCODE;

                                objForm.cboExchangeBooktype.IsEnabled = objForm.dtTransaction.IsEnabled = false;
                                objForm.txtAccCode.IsReadOnly = true;
                                objForm.lytExchangeDtls.Visibility = objForm.layoutGroup22.Visibility = Visibility.Collapsed;

                                objForm.objNotPrfLossFilterCriteria.CashString = this._CashString;
                                objForm.objNotPrfLossFilterCriteria.FoString = this._FoString;

                                objForm.RefreshClick();
                                base.AddTabItem(objForm, strTitle);

                            }
                            else
                            {
                                MessageHelper.Show("Scrip Code does Not Exist.");
                            }
                        }
                        else if (OptionType.Equals("brMISReports583"))
                        {
                            if (grdTrnBook.GetFocusedRow() != null)
                            {
                                // Under the MIS option the grid rows are modTransactionSummary
                                // objects, not getTransactionBookSC.
                                objSummary = (modTransactionSummary)grdTrnBook.SelectedItem;
                                // A null CSETTACCT is matched as "NONE"; the comparison ignores
                                // case, and FirstOrDefault yields null when no settlement matches.
                                obgSettlement = this._listSettlementEntity.Where(x => x.cSEGSETTACCT.Equals(objSummary.CSETTACCT == null ? "NONE" : objSummary.CSETTACCT, StringComparison.OrdinalIgnoreCase)).FirstOrDefault();

                                // The helper derives values from this screen's book type combo
                                // through out parameters; the cash string comes from lcExhBookType
                                // and the F&O string from lcAllFOExhBookType.
                                Helper.ExchBookSettleSepCashFO(this.cboExchangeBooktype, out lcCashSettChk, out lcFOSettChk, out ExchangeBookTypeIndex, out lcExhBookType, out lcAllFOExhBookType, lcExcludeExhBookType);

                                this.objNotPrfLossFilterCriteria.CashString = lcExhBookType;
                                // Replace is case-sensitive and swaps only the exact text
                                // "FoSauda", so "FoSauda,X" becomes "Fosauda,X" and other
                                // spellings pass unchanged.
                                this.objNotPrfLossFilterCriteria.FoString = lcAllFOExhBookType.Replace("FoSauda", "Fosauda");
                                // Here this control's own criteria object is filled and passed to
                                // the popup, so the popup and this screen share the same instance.
                                this.objNotPrfLossFilterCriteria.FormType = FormTypeName.MISTransactionBookSC;

                                this.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                                this.objNotPrfLossFilterCriteria.OOWNCODE = objSummary.CCLIENTCODE;
                                this.objNotPrfLossFilterCriteria.FIBSACCT = objSummary.CCLIENTNAME;

                                // The popup gets the summary row, the shared criteria and its
                                // FormType; the tab title appends " - Client Transactions" to
                                // TitleHint.
                                CustomControl.NotionalTxnPopup objForm1 = new NotionalTxnPopup(objSummary, this.objNotPrfLossFilterCriteria, this.objNotPrfLossFilterCriteria.FormType);
                                AddTabItem(objForm1, string.Format("{0} - Client Transactions", TitleHint));
                            }
                        }
                        else if (OptionType.Equals("brSpanMargin1154") || OptionType.Equals("brSpanMargin1156"))
                        {
                            if (grdTrnBook.GetFocusedRow() != null)
                            {
                                // Under the span-margin options the rows are ModMarginMoneySC.
                                ModMarginMoneySC objselSpanMargin = (ModMarginMoneySC)grdTrnBook.SelectedItem;

                                // "brSpanMargin1154" opens the client variant, with code and name
                                // taken from CCLIENTCODE and CCLIENTNAME. The other option opens
                                // the company variant with CSCRIPCODE and CSCRIPNAME.
                                ClientSpanMargin obj = new ClientSpanMargin(OptionType.Equals("brSpanMargin1154") ? FormTypeName.NotionalProfitAndLossClient : FormTypeName.NotionalProfitAndLossCompany, "SpanMarginZoom");
                                obj.leAccCode.Visibility = Visibility.Collapsed;
                                // The row's DTRANSACTIONDATE is converted with Convert.ToDateTime
                                // and becomes the zoomed screen's date.
                                obj.dtTransaction.DateTime = Convert.ToDateTime(objselSpanMargin.DTRANSACTIONDATE);
                                obj.ctxtAccCode.Text = OptionType.Equals("brSpanMargin1154") ? objselSpanMargin.CCLIENTCODE : objselSpanMargin.CSCRIPCODE;
                                obj.leAccCode.Text = OptionType.Equals("brSpanMargin1154") ? objselSpanMargin.CCLIENTCODE : objselSpanMargin.CSCRIPCODE;
                                obj.txtAccName.Text = OptionType.Equals("brSpanMargin1154") ? objselSpanMargin.CCLIENTNAME : objselSpanMargin.CSCRIPNAME;

                                // All four inputs are disabled so the view stays fixed on the
                                // selected account and date.
                                obj.ctxtAccCode.IsEnabled = obj.txtAccName.IsEnabled = obj.leAccCode.IsEnabled = obj.dtTransaction.IsEnabled = false;

                                // The criteria are read back from the controls just filled, so
                                // they match the code, name and date shown on screen.
                                obj.objClientSpanMarginCriteria.OOWNCODE = obj.ctxtAccCode.Text; obj.objClientSpanMarginCriteria.FIBSACCT = obj.txtAccName.Text;
                                obj.objClientSpanMarginCriteria.TransactionDate = obj.dtTransaction.DateTime;

                                // A one-entry list becomes the lookup's source, so the lookup
                                // offers only the selected account.
                                obj.listClients = new List<getClientlisttable>();
                                obj.listClients.Add(new getClientlisttable { OOWNCODE = obj.leAccCode.Text, FIBSACCT = obj.txtAccName.Text });
                                obj.leAccCode.ItemsSource = obj.listClients;

                                // Data is loaded before the tab is added; the title argument is
                                // null here, unlike the other branches.
                                obj.CallClientSpanMargin();
                                AddTabItem(obj, null);
                            }
                        }
                    }
                    break;
                case Key.F8:
                    // F8 mirrors F9 for the buyer leg, using CBUYERCODE, CBUYERCLIENTNAME and
                    // NBUYINDICATOR.
                    if (grdTrnBook.GetFocusedRow() != null)
                    {
                        if (OptionType.Equals("brMainReport485"))
                        {
                            objTransactionBook = (getTransactionBookSC)grdTrnBook.SelectedItem;

                            if (!objTransactionBook.CBUYERCODE.Equals(""))
                            {
                                // NBUYINDICATOR 1 selects the exchange screen, and any other value
                                // selects the client-wise screen, as in the seller case.
                                objForm = new NotionalProfitLossDerScreen(objTransactionBook.NBUYINDICATOR == 1 ? "brStockExcha165" : "brClientWise211", true);

                                strTitle = string.Empty;

                                if (objTransactionBook.NBUYINDICATOR == 1)
                                {
                                    strTitle = "Exchange Transaction";
                                    objForm.FormType = FormTypeName.ExchangeScreen;
                                    objForm.cboExchangeBooktype.Text = this.cboExchangeBooktype.Text;
                                }
                                else
                                {
                                    strTitle = "Client Cumulative Position";
                                }

                                objForm.txtAccCode.ItemsSource = null;
                                objForm.txtAccCode.DisplayMember = null;
                                objForm.objNotPrfLossFilterCriteria.OOWNCODE = objTransactionBook.CBUYERCODE;
                                objForm.objNotPrfLossFilterCriteria.FIBSACCT = objTransactionBook.CBUYERCLIENTNAME;
                                objForm.objNotPrfLossFilterCriteria.TransactionDate = dtTransaction.DateTime;
                                objForm.objNotPrfLossFilterCriteria.ExchangeBookType = this.cboExchangeBooktype.Text;
                                objForm.txtAccCode.Text = objTransactionBook.CBUYERCODE;

                                objForm.lcClientCode = objTransactionBook.CBUYERCODE;
                                objForm.lcClientName = objTransactionBook.CBUYERCLIENTNAME;

                                objForm.cboExchangeBooktype.IsEnabled = objForm.dtTransaction.IsEnabled = false;
                                objForm.txtAccCode.IsReadOnly = true;
                                objForm.lytExchangeDtls.Visibility = objForm.layoutGroup22.Visibility = Visibility.Collapsed;

                                objForm.objNotPrfLossFilterCriteria.CashString = this._CashString;
                                objForm.objNotPrfLossFilterCriteria.FoString = this._FoString;

                                objForm.RefreshClick();
                                base.AddTabItem(objForm, strTitle);
                            }
                            else
                            {
                                // An empty buyer code shows this message and no tab is opened.
                                MessageHelper.Show("Buyer Code does Not Exist.");
                            }
                        }
                    }
                    break;
            }
        }        
        #endregion
    }
}
