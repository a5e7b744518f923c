/*
 * Opens a drill-down view for the focused row of a trial balance grid. ZoomCalled reads the
 * report's date range and its exchange, branch and firm selection flags into local filter values
 * and into the shared fields lnEntireExchange, lnEntireBranch and tnIgnorefirmnumber. For some
 * option types it then narrows the exchange, firm or dates from the grid column the user is on.
 * Depending on OptionType it builds a new TrialBalance, an InCashBank_Op_Sel or a FinanceScreen,
 * copies the current selections into it as locked fields, loads it and adds it as a tab through
 * AddTabItem.
 */
using AppControls;
using DevExpress.XtraReports.UI;
using DevExpress.Xpf.PdfViewer;
using Model;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Reflection.Emit;
using System.Windows;
using LD;
using DevExpress.Xpf.Docking.Base;
using DevExpress.XtraPrinting.Native;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Word;
using DevExpress.Xpf.RichEdit;
using DevExpress.Xpf.Grid;
using DevExpress.Mvvm.ModuleInjection;
using System.IO.Packaging;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.PdfViewer.Native;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        /// <summary>
        /// Handles a zoom on the selected account. It writes to the shared fields lnEntireExchange,
        /// lnEntireBranch and tnIgnorefirmnumber, and in the cash/bank branch to PreFinancialYear,
        /// so later report runs see these values.
        /// </summary>
        private void ZoomCalled()
        {
            // Nothing happens unless one of the two grids has a focused row. If neither has one,
            // the method returns silently.
            if ((grConTrialBalance != null && grConTrialBalance.GetFocusedRow() != null)
                || (grConGrpTrialBalance != null && grConGrpTrialBalance.GetFocusedRow() != null))
            {
                string _ExchangeName = string.Empty;
                string _lcBranch = string.Empty;
                string _Firmname = string.Empty;
                string _AC_code = string.Empty;
                string _ACCTNAME = string.Empty;
                // The field name of the focused column in grConTrialBalance decides which
                // exchange, firm or day is drilled into. The switch blocks below and the
                // FinancialS202 date block both depend on it.
                string currColName = ((DataControlBase)grConTrialBalance).CurrentColumn.FieldName;
                int PerticularExchange = 0;
                // The display text goes through Helper.year4Dig and is then parsed exactly as
                // dd/MM/yyyy in en-GB, so "05/04/2023" becomes 5 April 2023. Text in any other
                // layout makes ParseExact throw a FormatException.
                var StartDate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                var EndDate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // With the exchange flag clear, the zoom covers all exchanges: lnEntireExchange is
                // 1 and the name is empty. With the flag set, only the exchange in cbcExchange is
                // used.
                if (!chkExchFlag)
                {
                    lnEntireExchange = 1;
                    PerticularExchange = 0;
                    _ExchangeName = string.Empty;
                }
                else if (chkExchFlag)
                {
                    lnEntireExchange = 0;
                    PerticularExchange = 1;
                    _ExchangeName = cbcExchange.Text;
                }
                // The polarity here is the reverse of the exchange flag: lnEntireBranch is 1 only
                // when the branch flag is set. It is passed on as PerticularBranch, together with
                // the branch text from leBranch.
                if (!chkBranchFlag)
                {
                    lnEntireBranch = 0;
                    _lcBranch = string.Empty;
                }
                else if (chkBranchFlag)
                {
                    lnEntireBranch = 1;
                    _lcBranch = leBranch.Text;
                }
                // tnIgnorefirmnumber is 0 only when the firm flag is set and the chosen firm
                // equals the current company's firm number. In every other case it is 1, and the
                // combo text is passed as the firm.
                if (chkFirmFlag)
                {
                    if (cbcFirm.Text == CurrentCompany.Firmnumber)
                    {
                        tnIgnorefirmnumber = 0;
                        _Firmname = CurrentCompany.Firmnumber;
                    }
                    else
                    {
                        tnIgnorefirmnumber = 1;
                        _Firmname = cbcFirm.Text;
                    }
                }
                else if (!chkFirmFlag)
                {
                    tnIgnorefirmnumber = 1;
                    _Firmname = cbcFirm.Text;
                }
                // For the exchange-wise report, the row is read as getexchangwisedrcr and its
                // OOWNCODE becomes the account code. The column then selects the exchange.
                if (OptionType == "FinancialS1203")
                {
                    if (((DataControlBase)grConTrialBalance).SelectedItem != null)
                    {
                        _ACCTNAME = ((getexchangwisedrcr)((DataControlBase)grConTrialBalance).SelectedItem).ACCTNAME;
                        _AC_code = ((getexchangwisedrcr)((DataControlBase)grConTrialBalance).SelectedItem).OOWNCODE;
                    }
                    // Each debit/credit column pair maps to one stored exchange name and sets
                    // PerticularExchange to 1; for example "NSECCRTOTAL" selects ln2stExch. The
                    // final-total columns clear PerticularExchange but keep the exchange name
                    // chosen from the flags. Any other column leaves the flag-derived values
                    // unchanged.
                    switch (currColName)
                    {
                        case "NFIRDRTOTAL":
                        case "NFIRCRTOTAL":
                            _ExchangeName = ln1stExch;
                            PerticularExchange = 1;
                            break;
                        case "NSECDRTOTAL":
                        case "NSECCRTOTAL":
                            _ExchangeName = ln2stExch;
                            PerticularExchange = 1;
                            break;
                        case "NTHIRDRTOTAL":
                        case "NTHIRCRTOTAL":
                            _ExchangeName = ln3stExch;
                            PerticularExchange = 1;
                            break;
                        case "NFOURTHDRTOTAL":
                        case "NFOURTHCRTOTAL":
                            _ExchangeName = ln4stExch;
                            PerticularExchange = 1;
                            break;
                        case "NFIFTHDRTOTAL":
                        case "NFIFTHCRTOTAL":
                            _ExchangeName = ln5stExch;
                            PerticularExchange = 1;
                            break;
                        case "NSIXTHDRTOTAL":
                        case "NSIXTHCRTOTAL":
                            _ExchangeName = ln6stExch;
                            PerticularExchange = 1;
                            break;
                        case "NOTHERDRTOTAL":
                        case "NOTHERCRTOTAL":
                            _ExchangeName = lnOthExch;
                            PerticularExchange = 1;
                            break;
                        case "NFINALDRTOTAL":
                        case "NFINALCRTOTAL":
                            PerticularExchange = 0;
                            break;
                        default:
                            break;
                    }
                }
                else if (OptionType == "MultiFirmC1136")
                {
                    if (((DataControlBase)grConTrialBalance).SelectedItem != null)
                    {
                        _ACCTNAME = ((getMultiFirmTrialBalance)((DataControlBase)grConTrialBalance).SelectedItem).ACCTNAME;
                        _AC_code = ((getMultiFirmTrialBalance)((DataControlBase)grConTrialBalance).SelectedItem).OOWNCODE;
                    }
                    switch (currColName)
                    {
                        case "NFIRM1DR":
                        case "NFIRM1CR":
                            _ExchangeName = ln1stFirmCd;
                            _Firmname = ln1stFirmCd;
                            PerticularExchange = 0;
                            break;
                        case "NFIRM2DR":
                        case "NFIRM2CR":
                            _ExchangeName = ln2stFirmCd;
                            // For firm columns 2 to 4, a blank stored firm code shows a message
                            // and ends the zoom before any view is created.
                            if (string.IsNullOrWhiteSpace(ln2stFirmCd))
                            {
                                MessageHelper.Show("No Data Exist for the Selected Firm");
                                return;
                            }
                            _Firmname = ln2stFirmCd;
                            PerticularExchange = 0;
                            break;
                        case "NFIRM3DR":
                        case "NFIRM3CR":
                            _ExchangeName = ln3stFirmCd;
                            _Firmname = ln3stFirmCd;
                            if (string.IsNullOrWhiteSpace(ln3stFirmCd))
                            {
                                MessageHelper.Show("No Data Exist for the Selected Firm");
                                return;
                            }
                            PerticularExchange = 0;
                            break;
                        case "NFIRM4DR":
                        case "NFIRM4CR":
                            _ExchangeName = ln4stFirmCd;
                            if (string.IsNullOrWhiteSpace(ln4stFirmCd))
                            {
                                MessageHelper.Show("No Data Exist for the Selected Firm");
                                return;
                            }
                            _Firmname = ln4stFirmCd;
                            PerticularExchange = 0;
                            break;
                        case "NOTHERSDR":
                        case "NOTHERSCR":
                            _ExchangeName = lnOthFirmCd;
                            _Firmname = lnOthFirmCd;
                            PerticularExchange = 0;
                            break;
                        // The net total columns keep the exchange and firm chosen from the flags.
                        case "NNETDRTOTAL":
                        case "NNETCRTOTAL":
                            PerticularExchange = 0;
                            break;
                        default:
                            break;
                    }
                }
                else
                {
                    // Other reports read the row as getFinancialSummary and use its CODE. If the
                    // main grid has no selected item, the group-breakup grid is used instead.
                    if (((DataControlBase)grConTrialBalance).SelectedItem != null)
                    {
                        _ACCTNAME = ((getFinancialSummary)((DataControlBase)grConTrialBalance).SelectedItem).ACCTNAME;
                        _AC_code = ((getFinancialSummary)((DataControlBase)grConTrialBalance).SelectedItem).CODE;
                    }
                    else if (((DataControlBase)grConGrpTrialBalance).SelectedItem != null)
                    {
                        _ACCTNAME = ((getFinancialSummary)((DataControlBase)grConGrpTrialBalance).SelectedItem).ACCTNAME;
                        _AC_code = ((getFinancialSummary)((DataControlBase)grConGrpTrialBalance).SelectedItem).CODE;
                    }
                }
                // The periodic trial balance opens another TrialBalance in zoom mode for the
                // chosen account code. Each filter keeps its own combo hidden and shows a
                // read-only copy of this screen's display text.
                if (OptionType == "TrialBalan1914")
                {
                    sRepWndTrialBlScr = new TrialBalance("TrialBalan1914", "PeriodicBlZoom", _AC_code, PreFinancialYear, null);
                    sRepWndTrialBlScr.chkBal.IsChecked = chkBal.IsChecked;
                    sRepWndTrialBlScr.lblBal.IsEnabled = false;
                    sRepWndTrialBlScr.cdZone.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdZone.Text = cbcZone.DisplayText;
                    sRepWndTrialBlScr.cbcZone.Visibility = Visibility.Hidden;
                    sRepWndTrialBlScr.cdRegion.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdRegion.Text = leRegion.DisplayText;
                    sRepWndTrialBlScr.leRegion.Visibility = Visibility.Hidden;
                    sRepWndTrialBlScr.cdBranch.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdBranch.Text = leBranch.DisplayText;
                    sRepWndTrialBlScr.leBranch.Visibility = Visibility.Hidden;
                    sRepWndTrialBlScr.cdExchange.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdExchange.Text = cbcExchange.DisplayText;
                    sRepWndTrialBlScr.cbcExchange.Visibility = Visibility.Hidden;
                    sRepWndTrialBlScr.cdProduct.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdProduct.Text = cbcProduct.DisplayText;
                    sRepWndTrialBlScr.cbcProduct.Visibility = Visibility.Hidden;
                    sRepWndTrialBlScr.cdFirm.Visibility = Visibility.Visible;
                    sRepWndTrialBlScr.cdFirm.Text = cbcFirm.DisplayText;
                    sRepWndTrialBlScr.cbcFirm.Visibility = Visibility.Hidden;

                    // Dates are copied from this screen and locked, and the selection check boxes
                    // are disabled, so the child shows exactly the parent's period and scope.
                    sRepWndTrialBlScr.ddpdtStart.IsEnabled = false;
                    sRepWndTrialBlScr.ddpdtEndTo.IsEnabled = false;
                    sRepWndTrialBlScr.ddpdtStart.DateTime = ddpdtStart.DateTime;
                    sRepWndTrialBlScr.ddpdtEndTo.DateTime = ddpdtEndTo.DateTime;
                    sRepWndTrialBlScr.chkZone.IsEnabled = false;
                    sRepWndTrialBlScr.chkRegion.IsEnabled = false;
                    sRepWndTrialBlScr.chkBranch.IsEnabled = false;
                    sRepWndTrialBlScr.chkExchange.IsEnabled = false;
                    sRepWndTrialBlScr.chkProduct.IsEnabled = false;
                    sRepWndTrialBlScr.chkFirm.IsEnabled = false;

                    sRepWndTrialBlScr.chkGrpBreakup.IsChecked = chkGrpBreakup.IsChecked;
                    sRepWndTrialBlScr.lblGrpBreakup.IsEnabled = false;
                    sRepWndTrialBlScr.chkZone.IsChecked = sRepWndTrialBlScr.chkZone.IsChecked == true ? true : false ;
                    sRepWndTrialBlScr.chkRegion.IsEnabled = sRepWndTrialBlScr.chkRegion.IsEnabled == true ? true : false;
                    sRepWndTrialBlScr.chkBranch.IsEnabled = sRepWndTrialBlScr.chkBranch.IsEnabled == true ? true : false;
                    sRepWndTrialBlScr.chkExchange.IsEnabled = sRepWndTrialBlScr.chkExchange.IsEnabled == true ? true : false;
                    sRepWndTrialBlScr.chkProduct.IsEnabled = sRepWndTrialBlScr.chkProduct.IsEnabled == true ? true : false;
                    sRepWndTrialBlScr.chkFirm.IsEnabled = sRepWndTrialBlScr.chkFirm.IsEnabled == true ? true : false;

                    // ZoomSelect("Screen", "") loads the child's data before AddTabItem shows it
                    // as a tab.
                    sRepWndTrialBlScr.ZoomSelect("Screen", "");
                    AddTabItem(sRepWndTrialBlScr, "Trial Balance Zoom");
                }
                else if (OptionType == "BranchWise391" || OptionType == "FamilyWise374")
                {
                    // The branch-wise report passes the full financial-year list. The family-wise
                    // report passes only the entries whose CFaYear matches the year chosen in
                    // cboFinyear, or an empty list when listFinyear is null.
                    if(OptionType == "BranchWise391")
                        sRepWndTrialBranchFinScr = new TrialBalance("BranchWise391", "FinancialS200Zoom", _AC_code, PreFinancialYear, listFinyear);
                    else if(OptionType == "FamilyWise374")
                    {
                        List<GetSetupParameters> filteredlist = new List<GetSetupParameters>();
                        if (listFinyear != null)
                        {
                            filteredlist = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();

                        }
                        sRepWndTrialBranchFinScr = new TrialBalance("FamilyWise374", "FinancialS200SumZoom", _AC_code, PreFinancialYear, filteredlist);
                    }

                    // The child always shows the group breakup. That check box is forced on and
                    // disabled, and its label is renamed to match.
                    sRepWndTrialBranchFinScr.chkBal.IsChecked = true;
                    sRepWndTrialBranchFinScr.chkBal.IsEnabled = false;
                    sRepWndTrialBranchFinScr.lblBal.Label = "Breakup Group Details";
                    
                    sRepWndTrialBranchFinScr.cdZone.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdZone.Text = cbcZone.DisplayText;
                    sRepWndTrialBranchFinScr.cbcZone.Visibility = Visibility.Hidden;
                    sRepWndTrialBranchFinScr.cdRegion.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdRegion.Text = leRegion.DisplayText;
                    sRepWndTrialBranchFinScr.leRegion.Visibility = Visibility.Hidden;
                    sRepWndTrialBranchFinScr.cdBranch.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdBranch.Text = leBranch.DisplayText;
                    sRepWndTrialBranchFinScr.leBranch.Visibility = Visibility.Hidden;
                    sRepWndTrialBranchFinScr.cdExchange.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdExchange.Text = cbcExchange.DisplayText;
                    sRepWndTrialBranchFinScr.cbcExchange.Visibility = Visibility.Hidden;
                    sRepWndTrialBranchFinScr.cdProduct.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdProduct.Text = cbcProduct.DisplayText;
                    sRepWndTrialBranchFinScr.cbcProduct.Visibility = Visibility.Hidden;
                    sRepWndTrialBranchFinScr.cdFirm.Visibility = Visibility.Visible;
                    sRepWndTrialBranchFinScr.cdFirm.Text = cbcFirm.DisplayText;
                    sRepWndTrialBranchFinScr.cbcFirm.Visibility = Visibility.Hidden;

                    sRepWndTrialBranchFinScr.ddpdtStart.IsEnabled = false;
                    sRepWndTrialBranchFinScr.ddpdtEndTo.IsEnabled = false;
                    sRepWndTrialBranchFinScr.ddpdtStart.DateTime = ddpdtStart.DateTime;
                    sRepWndTrialBranchFinScr.ddpdtEndTo.DateTime = ddpdtEndTo.DateTime;
                    // Unlike the periodic zoom, these check boxes are made read-only rather than
                    // disabled.
                    sRepWndTrialBranchFinScr.chkZone.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkRegion.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkBranch.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkExchange.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkProduct.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkFirm.IsReadOnly = true;
                    sRepWndTrialBranchFinScr.chkBreakup.IsReadOnly = true;

                    sRepWndTrialBranchFinScr.chkZone.IsChecked = sRepWndTrialBranchFinScr.chkZone.IsChecked == true ? true : false;
                    sRepWndTrialBranchFinScr.chkRegion.IsEnabled = sRepWndTrialBranchFinScr.chkRegion.IsEnabled == true ? true : false;
                    sRepWndTrialBranchFinScr.chkBranch.IsEnabled = sRepWndTrialBranchFinScr.chkBranch.IsEnabled == true ? true : false;
                    sRepWndTrialBranchFinScr.chkExchange.IsEnabled = sRepWndTrialBranchFinScr.chkExchange.IsEnabled == true ? true : false;
                    sRepWndTrialBranchFinScr.chkProduct.IsEnabled = sRepWndTrialBranchFinScr.chkProduct.IsEnabled == true ? true : false;
                    sRepWndTrialBranchFinScr.chkFirm.IsEnabled = sRepWndTrialBranchFinScr.chkFirm.IsEnabled == true ? true : false;

                    // Printing is hidden in the child, and it is loaded in screen mode before
                    // being tabbed.
                    sRepWndTrialBranchFinScr.BtnBasic.ShowPrint = false;
                    sRepWndTrialBranchFinScr.ZoomSelect("Screen", "");
                    // The tab title uses the company's current financial year, not the year picked
                    // in cboFinyear.
                    AddTabItem(sRepWndTrialBranchFinScr, "Group Account Classification for the F.Y. " + CurrentCompany.FinancialYear);
                }
                else if (OptionType == "CashBankDe946")
                {
                    // The cash/bank zoom first overwrites the shared PreFinancialYear with the
                    // year text in cboFinyear. That value is then passed to the register and to
                    // ZoomRefresh.
                    PreFinancialYear = cboFinyear.Text;
                    sRepCashbankReg = new InCashBank_Op_Sel("CashBankDe946", "");
                    // The register keeps only Excel export on its toolbar, and its code, dates and
                    // year inputs are locked to the values set below.
                    sRepCashbankReg.BtnBasic.ShowExportToExcel = true;
                    sRepCashbankReg.BtnBasic.ShowExport = false;
                    sRepCashbankReg.BtnBasic.ShowRefresh = false;
                    sRepCashbankReg.BtnBasic.ShowPrint = false;
                    sRepCashbankReg.ccboCbcode.IsEnabled = false;
                    sRepCashbankReg.dtxtStartdate.IsEnabled = false;
                    sRepCashbankReg.dtxtEnddate.IsEnabled = false;
                    sRepCashbankReg.cboFinyear.IsEnabled = false;

                    // The account is read again from grConTrialBalance, so this branch uses the
                    // main grid's selected item even when the earlier fallback used the group
                    // grid.
                    _ACCTNAME = ((getFinancialSummary)((DataControlBase)grConTrialBalance).SelectedItem).ACCTNAME;
                    _AC_code = ((getFinancialSummary)((DataControlBase)grConTrialBalance).SelectedItem).CODE;

                    sRepCashbankReg.dtxtStartdate.DateTime = ddpdtStart.DateTime;
                    sRepCashbankReg.dtxtEnddate.DateTime = ddpdtEndTo.DateTime;
                    sRepCashbankReg.ccboCbcode.Text = _AC_code;
                    sRepCashbankReg.ctxtCashbankname.EditValue = _ACCTNAME;
                    sRepCashbankReg._tcbankCode = _AC_code;
                    sRepCashbankReg.cboFinyear.EditValue = PreFinancialYear;
                    // tczoomprevfinyear takes the CFaYear of the item selected in cboFinyear. This
                    // requires an item to be selected there.
                    sRepCashbankReg.tczoomprevfinyear = ((GetSetupParameters)cboFinyear.SelectedItem).CFaYear;

                    sRepCashbankReg.EntireSelectionGroup.Visibility = Visibility.Hidden;

                    // A product code of -1 stands for all products when chkProduct is checked.
                    // Otherwise the selected product's NPRODUCTCODE is used.
                    int lnProductCode = chkProduct.IsChecked == true ? -1 : ((GetProductMaster)cbcProduct.SelectedItem).NPRODUCTCODE;
                    // The dates here come from Convert.ToDateTime on the display text, which
                    // follows the current culture. The branch flag is taken from the chkBranch
                    // check box rather than chkBranchFlag.
                    sRepCashbankReg.ZoomRefresh(_AC_code.ToString(), Convert.ToDateTime(ddpdtStart.DisplayText), Convert.ToDateTime(ddpdtEndTo.DisplayText), lnEntireExchange, _ExchangeName, chkBranch.IsChecked == true ? 1 : 0, _lcBranch, lnProductCode, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, PreFinancialYear);
                    AddTabItem(sRepCashbankReg, "Cash/ Bank Register");
                }
                else
                {
                    // All remaining option types open a FinanceScreen with the financial-year
                    // list, or an empty list when listFinyear is null.
                    List<GetSetupParameters> filteredlist = new List<GetSetupParameters>();
                    if (listFinyear != null)
                    {
                        filteredlist = listFinyear;
                    }
                    sRepWndFinScr = new FinanceScreen(true, filteredlist);
                    // For the daily report, a day column narrows the range to that single day; for
                    // example, DAY2TOTALCR sets both StartDate and EndDate to Day2DrCr. The
                    // net-figure columns widen the range to the financial year's start and end.
                    // Any other column keeps the parsed report dates.
                    if (OptionType == "FinancialS202")
                    {
                        if(currColName == "DAY1TOTALDR" || currColName == "DAY1TOTALCR")
                        {
                            StartDate = Convert.ToDateTime(Day1DrCr);
                            EndDate = Convert.ToDateTime(Day1DrCr);
                        }
                        else if (currColName == "DAY2TOTALDR" || currColName == "DAY2TOTALCR")
                        {
                            StartDate = Convert.ToDateTime(Day2DrCr);
                            EndDate = Convert.ToDateTime(Day2DrCr);
                        }
                        else if (currColName == "DAY3TOTALDR" || currColName == "DAY3TOTALCR")
                        {
                            StartDate = Convert.ToDateTime(Day3DrCr);
                            EndDate = Convert.ToDateTime(Day3DrCr);
                        }
                        else if (currColName == "DRNETFIG" || currColName == "CRNETFIG")
                        {
                            StartDate = Convert.ToDateTime(DfinancialStartdate);
                            EndDate = Convert.ToDateTime(DfinancialEnddate);
                        }
                    }
                    // The stock exchange report, and the SYS14 and SYS18 accounts in any report,
                    // force lnEntireExchange to 0. This overrides the value set from the exchange
                    // flag.
                    if ((!OptionType.Equals("StockExcha169")) && (_AC_code == "SYS14" || _AC_code == "SYS18"))
                        lnEntireExchange = 0;
                    else if (OptionType.Equals("StockExcha169"))
                        lnEntireExchange = 0;

                    // The filter carries everything the detail grid needs. A blank exchange,
                    // branch or firm falls back to the text in cdExchange, cdBranch or cdFirm. The
                    // CDSL and NSDL software flags are "N" when loSoftwareTyp is null; otherwise
                    // they come from its first element.
                    FinancialGridFilter objFilter = new FinancialGridFilter()
                    {
                        OOWNCODE = _AC_code,
                        FIBSACCT = _ACCTNAME,
                        StartDate = StartDate,
                        EndDate = EndDate,
                        IgnoreFirmNumber = tnIgnorefirmnumber,
                        AngleSelection = tnAngleselection,
                        DataSessionID = tnDatasessionid,
                        strBackEnd = CurrentCompany.BackEnd, 
                        strDbFalias = tcDbfalias,
                        strSub = string.Empty,
                        ExchangeName = string.IsNullOrWhiteSpace(_ExchangeName) ? cdExchange.Text : _ExchangeName,
                        BranchCode = string.IsNullOrWhiteSpace(_lcBranch) ? cdBranch.Text : _lcBranch,
                        FirmCodes = string.IsNullOrWhiteSpace(_Firmname) ? cdFirm.Text : _Firmname,
                        IgnoreStartDate = 0,
                        IgnoreExchange = 0,
                        PerticularExchange = PerticularExchange,
                        PerticularBranch = lnEntireBranch,
                        OnlyClient = 0,
                        SortingBy = "FIBSACCT",
                        OptionType = OptionType,
                        PreFinancialYear = PreFinancialYear,
                        tnIncldeDPBalance = chkIncldeDPBalance.IsChecked == true ? 1 : 0,
                        tcCDSL_Software = loSoftwareTyp == null ? "N" : loSoftwareTyp[0].Str1,
                        tcNSDL_Software = loSoftwareTyp == null ? "N" : loSoftwareTyp[0].Str2
                    };

                    FinancialGridFilter pobjFilter = objFilter;
                    // The profile check comes after the FinanceScreen and filter are built. When
                    // zooming is disabled, a message is shown and no tab is added.
                    if (!CurrentCompany.AllowZooming)
                    {
                        MessageHelper.Show("Zooming has been disabled in profile setting");
                        return;
                    }

                    // The same filter object serves as the grid filter and as the DataContext of
                    // the account details layout, so both show identical values.
                    sRepWndFinScr.objFilterOfGrid = pobjFilter;
                    sRepWndFinScr.cboCompanies.Text = _Firmname;
                    sRepWndFinScr.cboFinyear.Text = PreFinancialYear;
                    // The From and To dates are written as dd/MM/yyyy text from the possibly
                    // narrowed StartDate and EndDate.
                    sRepWndFinScr.dtFrom.Text = StartDate.ToString("dd/MM/yyyy");
                    sRepWndFinScr.laySelectCri.Visibility = Visibility.Hidden;
                    sRepWndFinScr.txtAccCode.IsReadOnly = true;
                    sRepWndFinScr.layoutItem10.Visibility = Visibility.Hidden;
                    sRepWndFinScr.dtTo.Text = EndDate.ToString("dd/MM/yyyy");
                    sRepWndFinScr.layAccDetails.DataContext = pobjFilter;
                    sRepWndFinScr.txtAccCode.Visibility = Visibility.Hidden;
                    // The editable account code box is hidden, and a read-only zoom box shows the
                    // drilled account code instead.
                    sRepWndFinScr.txtAccCodeZoom.Visibility = Visibility.Visible;
                    sRepWndFinScr.txtAccCodeZoom.Text = _AC_code;
                    sRepWndFinScr.txtAccCodeZoom.IsReadOnly = true;
                    // EntireExchange here follows the chkExchange check box directly, not the
                    // lnEntireExchange value computed above.
                    sRepWndFinScr.objFilterCriteria.EntireExchange = chkExchange.IsChecked == true ? 1 : 0;
                    sRepWndFinScr.objFilterCriteria.EntireOperation = 1;
                    sRepWndFinScr.listExchange = _ExchCode;
                    // FillGridData runs only after the filter, dates and exchange list are set.
                    // Only then is the screen added as a tab.
                    sRepWndFinScr.FillGridData();
                    sRepWndFinScr._CurrActionControl = sRepWndFinScr.navCrud;
                    AddTabItem(sRepWndFinScr, "Financial Statement Details");
                }
            }
        }

        /// <summary>
        /// The zoom view's print button reruns ZoomSelect in "Preview" mode instead of "Screen".
        /// </summary>
        private void btnBasic_ZoomPrintClick(object sender, BasicButtonArgs e)
        {
            ZoomSelect("Preview", "");
        }
    }
}
