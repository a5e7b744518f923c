/*
 * Runs the refresh action for a report screen that serves several report options, picked by the
 * value of OptionTyp. For each option it checks the screen's inputs, subscribes a completion
 * handler on a freshly created service client and starts the matching asynchronous service call;
 * results arrive later through the Completed handlers. ContraParam packs control values into one
 * parameter object, PrepareExchangeOption turns a semicolon-separated exchange selection into a
 * SQL filter fragment, and ValidationError checks dates and required selections for two of the
 * options. When no branch returns early, the method ends by setting IsLoading and clearing the
 * contract grid.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using FenraTo.MainReportProxy;
using Model;
using System.ServiceModel;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.PdfViewer;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using System.Collections;
using System.Globalization;
using DevExpress.Xpf.Bars;

namespace FenraTo.MainReport.ContractNote
{
    /// <summary>
    /// Interaction logic for ContractRegister.xaml
    /// </summary>
    public partial class ContractRegister : BaseControl, IBaseControl         {
        private void BtnBasic_RefreshClick()
        {
            // A new client is created on every refresh, so the Completed handler attached in the
            // chosen branch is the only one on this instance.
            mClient = ServiceFactory.CreateMainReportsClient();
            // The two contract-register options share one validation and one service call;
            // OptionTyp is passed through so the service can tell them apart.
            if (OptionTyp.Equals("brContractNo1708") || OptionTyp.Equals("brContractNo1732"))
            {
                // ValidationError shows its own message and returns false on the first failed
                // check, so this branch only needs to return.
                if (ValidationError().Equals(true))
                {
                   // The grid is emptied before the request starts, so rows from the previous
                   // refresh are not shown alongside the new request.
                   grdContractReg.ItemsSource = null;                    
                    mClient.ContractregisterCompleted += new EventHandler<ContractregisterCompletedEventArgs>(mClient_ContractregisterCompleted);
                    mClient.ContractregisterAsync(Convert.ToDateTime(dtFrm.EditValue), Convert.ToDateTime(dtTo.EditValue), OptionTyp);
                    // Summary labels are reset before the results arrive; the market value label
                    // uses four decimals, the rest two.
                    croQty.Content = "0.00";
                    croAvgMkt.Content = "0.00";
                    croMarkVal.Content = "0.0000";
                    CrocAvgNet.Content = "0.00";
                    CroNetVal.Content = "0.00";
                    CroBrok.Content = "0.00";
                    CroTot.Content = "0.00";
                    // View and Export are switched off for this refresh; Mark is switched off only
                    // for the brContractNo1732 option.
                    BtnBasic.EnableButton(ButtonType.View, false);
                    BtnBasic.EnableButton(ButtonType.Export, false);
                    if (OptionTyp.Equals("brContractNo1732")) BtnBasic.EnableButton(ButtonType.Mark, false);
                }
                else
                    return;
            }else if (OptionTyp.Equals("brzonebrok1931"))
            {
                if (ValidationError().Equals(true))
                {
                    string ExchBookType = string.Empty;
                    // A ticked book-type checkbox sends an empty book-type list, and the checkbox
                    // state itself goes to the service as 1.
                    if (chkBookType.IsChecked == true)
                    {
                        ExchBookType = string.Empty;
                    }
                    else
                    {
                        string Exchandbook = string.Empty;
                        string ExchBookTypes = string.Empty;
                        // Selected book types are joined by commas and the trailing comma is cut
                        // off, so GroupCodes A and B give "A,B,", then "A,B"; with nothing
                        // selected the result stays empty.
                        for (int i = 0; i <= cbcBookType.SelectedItems.Count - 1; i++)
                        {
                            string bk = ((Booktype)cbcBookType.SelectedItems[i]).GroupCode;
                            Exchandbook = Exchandbook + bk + ",";
                        }
                        if (Exchandbook.Length > 0)
                        {
                            ExchBookTypes = Exchandbook.Substring(0, Exchandbook.Length - 1);
                        }
                        ExchBookType = ExchBookTypes;
                    }
                    IList lListSelected = cbcFirm.SelectedItems as IList;
                    for (int i = 0; i <= lListSelected.Count - 1; i++)
                    {
                        var Firm = ((GetFirmMaster)lListSelected[i]);
                    }

                    // Firmnum is 1 only when the number of selected firms equals the count of
                    // _Firm; for example 3 selected of 3 gives 1, and 2 of 3 gives 0. The firm
                    // text is sent either way.
                    int Firmnum = 0;
                    if (lListSelected.Count == _Firm.Count)
                    {
                        Firmnum = 1;
                    }
                    else
                    {                        
                        Firmnum = 0;
                    }
                    mClient.getbrokdatecompareCompleted += new EventHandler<getbrokdatecompareCompletedEventArgs>(mClient_getbrokdatecompareCompleted);
                    // Each nullable checkbox is boxed and converted, so true gives 1 and false or
                    // null gives 0; the exchange text is replaced by an empty string when the
                    // entire-exchange box is ticked.
                    mClient.getbrokdatecompareAsync(System.Convert.ToInt32(chkEntireExch.IsChecked),(chkEntireExch.IsChecked==true ? string.Empty :cbcExchange.Text), System.Convert.ToInt32(chkBookType.IsChecked), ExchBookType, System.Convert.ToInt32(spnSettlement.Value), System.Convert.ToInt32(spnSettleTo.Value), dtCurrFrm.DateTime, dtCurrTo.DateTime, dtPrvFrm.DateTime, dtPrvTo.DateTime, System.Convert.ToInt32(Firmnum), 1, 0, "", "", "", cboTranTyp.Text, cboMethod.Text, System.Convert.ToInt32(chkSubBrok.IsChecked), System.Convert.ToInt32(chkPY.IsChecked), cbcFirm.Text);
                }
                else
                    return;
            }
            else if (OptionTyp.Equals("brVallanWise1780"))
            {
                // This option does not use ValidationError; it checks inline that the financial
                // date lies inside the setup range and that a firm is given.
                if (dtCurrFrm.DateTime < ldStartsysdate)
                {
                    MessageHelper.Show("Financial Date does not fall within the dates specified in the Setup Parameters", "Financial Date Problem", dtCurrFrm);
                    return;
                }
                if (dtCurrFrm.DateTime > ldEndsysdate)
                {
                    MessageHelper.Show("Financial Date does not fall within the dates specified in the Setup Parameters", "Financial Date Problem", dtCurrFrm);
                    return;
                }
                 if (string.IsNullOrEmpty(cbcFirm.Text))
                {
                    MessageHelper.Show("Firm Cannot be left Empty", "Firm Problem", cbcFirm);
                    return;
                }
                // Flags come from substring tests on the stock-balance combo's text, so several
                // options can be on at once, each read independently.
                int TrMode = cboStockBal.Text.Contains("Transfer Mode Clearance") ? 1 : 0;
                
                mClient.NbfcctrlCompleted += new EventHandler<NbfcctrlCompletedEventArgs>(mClient_NbfcctrlCompleted);

                // The service receives dtCurrTo ahead of dtCurrFrm in this call's argument order.
                mClient.NbfcctrlAsync(cboStockBal.Text.Contains("Clear Fin. Balance") ? 1 : 0, cboStockBal.Text.Contains("Clear Stocks") ? 1 : 0, cbcFirm.Text, cboTranTyp.Text, dtCurrTo.DateTime, dtCurrFrm.DateTime, dtPrvFrm.DateTime, TrMode);
            }
            else if (OptionTyp.Equals("brInternalMa1272"))
            {

                // The purchase settlement date must be strictly later than the transaction date;
                // an equal date is rejected as well.
                if (dtPurTransaction.DateTime <= dtTransaction.DateTime)
                {
                    MessageHelper.Show("Purchase settlement date cannot be less than or Equal to Transaction Date", "Purchase Settlement", dtPurTransaction);
                    return;
                }

                if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype);
                    return;
                }

                if (string.IsNullOrEmpty(cboPurExchangeBooktype.Text))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboPurExchangeBooktype);
                    return;
                }

                if (string.IsNullOrEmpty(ctxtBuyin.Text))
                {
                    MessageHelper.Show("Internal Code cannot be left empty", "Internal Code", ctxtBuyin);
                    return;
                }

                mClient.DematreversalCompleted += new EventHandler<DematreversalCompletedEventArgs>(mClient_DematreversalCompleted);
                // Two filter fragments are built from two different combos, one under the alias
                // Intmkshort and one under Demat.
                mClient.DematreversalAsync(PrepareExchangeOption("Intmkshort", cboExchangeBooktype.Text), PrepareExchangeOption("Demat", cboPurExchangeBooktype.Text), (ctxtBuyin.Text), dtTransaction.DateTime, dtDematTransaction.DateTime, dtPurTransaction.DateTime);
           }
            else if (OptionTyp.Equals("brInternalMa1148"))
            {
                if (string.IsNullOrEmpty(cboExchangeBooktype.Text))
                {
                    MessageHelper.Show("Exchange/ Book Type cannot be left Empty", "Exchange/ Book Type Problem", cboExchangeBooktype);
                    return;
                }
                // Mark-up must lie between 0 and 50 inclusive.
                if (Convert.ToDecimal(ntxtMarkup.EditValue) < 0)
                {
                    MessageHelper.Show("Mark Up Value Cannot be Less than Zero", "Mark Up Problem", cboExchangeBooktype);
                    return;
                }
                if (Convert.ToDecimal(ntxtMarkup.EditValue) > 50)
                {
                    MessageHelper.Show("Mark Up Value Cannot be More than Fifty", "Mark Up Problem", cboExchangeBooktype);
                    return;
                }
                // The provisional book type comes from cboBuyin; a selection is required here,
                // since the cast result is read directly. The codes NA, NX and OA are refused as
                // auction book types.
                string BookCode = ((Booktype)(cboBuyin.SelectedItem)).GroupCode;

                if (BookCode == "NA" || BookCode == "NX" || BookCode == "OA")
                {
                    MessageHelper.Show("Auction Booktype cannot be Selected as Provisional Booktype");
                    return;
                }
                // The filter is built under alias Sauda and its column names are then swapped for
                // the clearing columns, so "Sauda.Exchcode = 'E1'" becomes "Sauda.cClearexchcode =
                // 'E1'", and likewise for Egroup and Vallan.
                string strcboBuyin = PrepareExchangeOption("Sauda", cboExchangeBooktype.Text);
                strcboBuyin = strcboBuyin.Replace("Sauda.Exchcode", "Sauda.cClearexchcode");
                strcboBuyin = strcboBuyin.Replace("Sauda.Egroup", "Sauda.Cclearbooktypecode");
                strcboBuyin = strcboBuyin.Replace("Sauda.Vallan", "Sauda.nClearvallan");
                mClient.ProvisionalauctiondrCompleted += new EventHandler<ProvisionalauctiondrCompletedEventArgs>(mClient_ProvisionalauctiondrCompleted);
                // The decimal mark-up is converted to int with Convert.ToInt32, which rounds
                // halves to even: 12.5 becomes 12 and 13.5 becomes 14.
                mClient.ProvisionalauctiondrAsync(System.Convert.ToInt32(chkAtleastAvg.IsChecked), PrepareExchangeOption("Intmkshort", cboExchangeBooktype.Text), strcboBuyin, Convert.ToInt32(Convert.ToDecimal(ntxtMarkup.EditValue)), dtTransaction.DateTime, System.Convert.ToInt32(chkAppltStand.IsChecked),  System.Convert.ToInt32(chkInclShort.IsChecked));
            }
            else if (OptionTyp.Equals("brVallanWise2656"))
            {
                // Both grids show their loading panels until their handlers fill them.
                grdSebimtfctrl.ShowLoadingPanel = true;
                grdSebimtfBreak.ShowLoadingPanel = true;
                Helper.DateCheck(dtCurrFrm, CurrentCompany.Startdate, CurrentCompany.Enddate, dtCurrFrm);
                Helper.DateCheck(dtCurrTo, CurrentCompany.Startdate, CurrentCompany.Enddate, dtCurrTo);
                Helper.DateCheck(dtPrvFrm, CurrentCompany.Startdate, CurrentCompany.Enddate, dtPrvFrm);
               
                mClient.SebimtfctrlCompleted += new EventHandler<SebimtfctrlCompletedEventArgs>(mClient_SebimtfctrlCompleted);
                // The control request starts on the current client, then a second client is
                // created for the breakup request, so the two run on separate instances and
                // mClient ends up referring to the second.
                mClient.SebimtfctrlAsync(ContraParam());

                mClient = ServiceFactory.CreateMainReportsClient();

                mClient.SebimtfctrlbreakupCompleted += new EventHandler<SebimtfctrlbreakupCompletedEventArgs>(mClient_SebimtfctrlbreakupCompleted);
                // ContraParam is called again, building a second parameter object from the same
                // control values.
                mClient.SebimtfctrlbreakupAsync(ContraParam());
                // The chained assignment clears both grids after both requests have started.
                grdSebimtfBreak.ItemsSource = grdSebimtfctrl.ItemsSource = null;
            }
            // Also reached when OptionTyp matches none of the branches, in which case no request
            // is sent.
            IsLoading = true;
            grdContractReg.ItemsSource = null;
        }
     

        private Model.ModContractParam ContraParam()
        {
            // Checkbox fields become 1 only when IsChecked is true, so null counts as 0; most
            // option flags are substring tests on cboStockBal.Text, and tnAngleSelection is fixed
            // at 1.
            Model.ModContractParam NParam = new Model.ModContractParam();

            NParam.tnAngleSelection = 1;
            NParam.tdFinancedate = dtCurrFrm.DateTime;
            NParam.tdVardate = dtCurrTo.DateTime;
            NParam.tdMarketdate = dtPrvFrm.DateTime;
            NParam.tnClearbalance = cboStockBal.Text.Contains("Clear Fin. Balance") ? 1 : 0;
            NParam.tnClearstocks = cboStockBal.Text.Contains("Clear Stocks") ? 1 : 0;
            NParam.tnTransfermodeclearance = cboStockBal.Text.Contains("Transfer Mode Clearance") ? 1 : 0;
            // A product must be selected in cboProduct, since its SelectedItem is cast and read
            // directly.
            NParam.tnSebimtfProductcode = ((GetProductMaster)(cboProduct.SelectedItem)).NPRODUCTCODE;
            NParam.tnManualvalfactor = Convert.ToDouble(spnValFact.EditValue);
            NParam.tnRiskpercentage = Convert.ToDouble(spnRiskPer.EditValue);
            NParam.tnRetaintionpercentage = Convert.ToDouble(spnRetainPer.EditValue);
            NParam.tnRetaintiononvar = (chkretaintiononvar.IsChecked == true ? 1 : 0);
            NParam.tnExcludestockforshortage = (chkExclStk.IsChecked == true ? 1 : 0);
            NParam.tnFundedstockatcost = cboStockBal.Text.Contains("Funded Stock at Cost") ? 1 : 0;
            NParam.tnIncludePoastock = cboStockBal.Text.Contains("Include POA Stock") ? 1 : 0;
            NParam.tnIgnoreELM = cboStockBal.Text.Contains("Ignore ELM") ? 1 : 0;
            NParam.tdTodaydate = dtTodayDate.DateTime;
            NParam.tnPledgeenabled = (chkPledEna.IsChecked == true ? 1 : 0);
            NParam.tnMtfvalfactor = (chkMTFVarFac.IsChecked == true ? 1 : 0);
            NParam.tnCollatscripvalfactor = cboStockBal.Text.Contains("Collateral Scrip Valfactor") ? 1 : 0;
            NParam.tnUseAgreementnumber = cboStockBal.Text.Contains("Use Agreement Number") ? 1 : 0;
            // tnDeductMargin is driven by the text "Add Total Margin to Finance" in the
            // stock-balance combo.
            NParam.tnDeductMargin = cboStockBal.Text.Contains("Add Total Margin to Finance") ? 1 : 0;
            NParam.tnAdditionalpercentage = Convert.ToDouble(spnAddPer.EditValue);

            return NParam;
        }

        private string PrepareExchangeOption(string _Alias, string ExchSettCombo)
        {
            string sPrintOption = string.Empty;
            // FormatComboString is called before the input is split.
            FormatComboString();
            string strinput = ExchSettCombo;
            string[] strCollLst;
            string Exch;
            string[] strCollLst1;
            // Input is expected as entries separated by ';', each made of exchange, group and
            // number joined by '-', for example "E1-G1-12;E2-G2-7".
            strCollLst = strinput.Split(';');
            if (strCollLst.Length > 0)
            {
                foreach (string cArgument in strCollLst)
                {
                    Exch = cArgument;
                    strCollLst1 = Exch.Split('-');
                    long vallan;
                    // An entry is used only when it has at least three parts and the third parses
                    // as an integer; NumberStyles.Integer accepts surrounding spaces and a sign.
                    // Other entries are skipped, and parts after the third are ignored.
                    if (strCollLst1.Length > 2 && long.TryParse(strCollLst1[2], NumberStyles.Integer, CultureInfo.InvariantCulture, out vallan))
                    {
                        // Exchange and group are trimmed with single quotes doubled, and the
                        // number is written back in invariant form, so "E1-G1-12" adds " (
                        // A.Exchcode = 'E1' and A.Egroup = 'G1' and A.Vallan = 12 ) or" for alias
                        // A.
                        sPrintOption = sPrintOption + string.Format(" ( {0}.Exchcode = '{1}' and {2}.Egroup = '{3}' and {4}.Vallan = {5} ) or", 
                                                _Alias, strCollLst1[0].Trim().Replace("'", "''"), _Alias, strCollLst1[1].Trim().Replace("'", "''"), _Alias, vallan.ToString(CultureInfo.InvariantCulture));
                    }
                }
                // Cutting two characters removes the final "or", and the clauses are wrapped as "
                // and ( ... ) "; when no entry is valid the method returns an empty string.
                if (sPrintOption.Length > 0)
                    sPrintOption = string.Format(" and ({0}) ", sPrintOption.Substring(0, sPrintOption.Length - 2));
            }
            return sPrintOption;
        }
        // Validate errors in start date and end date
        private bool ValidationError()
        {
            // Each failed check shows a message focused on the offending control and returns false
            // at once, so only the first problem is reported.
            if (OptionTyp.Equals("brContractNo1708") || OptionTyp.Equals("brContractNo1732"))
            {
                if (dtFrm.DateTime < ldStartsysdate)
                {
                    MessageHelper.Show("Start Date does not fall within the dates specified in the Setup Parameters", "Start Date Problem", dtFrm);
                    return false;
                }
                if (dtTo.DateTime > ldEndsysdate)
                {
                    MessageHelper.Show("End Date does not fall within the dates specified in the Setup Parameters", "Start Date Problem", dtTo);
                    return false;
                }
                if (dtTo.DateTime < dtFrm.DateTime)
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtTo);
                    return false;
                }
            }
            else if (OptionTyp.Equals("brzonebrok1931"))
            {
                // The new ComboBoxEdit only fills the variable until one of the required
                // selections is found empty; otherwise it is not shown.
                Control srcCtl = new ComboBoxEdit();
                string caption = string.Empty;
                // Only enabled controls are checked, in the order exchange, book type, firm, and
                // only the first empty one is reported.
                if(string.IsNullOrWhiteSpace(cbcExchange.Text) && cbcExchange.IsEnabled)
                { caption = "Exchange"; srcCtl = cbcExchange; }
                else if (string.IsNullOrWhiteSpace(cbcBookType.Text) && cbcBookType.IsEnabled)
                { caption = "Booktype"; srcCtl = cbcBookType; }
                else if (string.IsNullOrWhiteSpace(cbcFirm.Text) && cbcFirm.IsEnabled)
                { caption = "Firm"; srcCtl = cbcFirm; }

                if(caption != "")
                {
                    MessageHelper.Show(caption + " Cannot be left empty", "Message", srcCtl);
                    return false;
                }

                // The current and previous ranges get the same three checks: start not before the
                // setup start date, end not after the setup end date, and end not before start.
                if (dtCurrFrm.DateTime < ldStartsysdate)
                {
                    MessageHelper.Show("Start Date does not fall within the dates specified in the Setup Parameters", "Start Date Problem", dtCurrFrm);
                    return false;
                }
                if (dtCurrTo.DateTime > ldEndsysdate)
                {
                    MessageHelper.Show("End Date does not fall within the dates specified in the Setup Parameters", "End Date Problem", dtCurrTo);
                    return false;
                }
                if (dtCurrTo.DateTime < dtCurrFrm.DateTime)
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtCurrTo);
                    return false;
                }

                if (dtPrvFrm.DateTime < ldStartsysdate)
                {
                    MessageHelper.Show("Start Date does not fall within the dates specified in the Setup Parameters", "Start Date Problem", dtPrvFrm);
                    return false;
                }
                if (dtPrvTo.DateTime > ldEndsysdate)
                {
                    MessageHelper.Show("End Date does not fall within the dates specified in the Setup Parameters", "End Date Problem", dtPrvTo);
                    return false;
                }
                if (dtPrvTo.DateTime < dtPrvFrm.DateTime)
                {
                    MessageHelper.Show("End Date cannot be Less than Start Date", "End Date Problem", dtPrvTo);
                    return false;
                }
                // Settlement numbers may be equal; only a start number above the end number is
                // refused.
                if (spnSettlement.Value > spnSettleTo.Value)
                {
                    MessageHelper.Show("Settlement From No. cannot be greater than End No.", "Message", spnSettlement);
                    return false;
                }
            }
            // Options other than these two families pass with no checks.
            return true;
        }
    }
}
