/*
 * Collects the trial-balance screen's selections, turns them into filter fields and a numeric
 * tnAngleselection code, and starts one asynchronous report-service request. OptionSelect first
 * checks that each enabled selector from zone down to product has text, then copies zone, region,
 * branch, exchange, firm and product choices into class fields shared with the rest of the partial
 * class. OptionType picks the angle code and heading, and UserState ("Print", "Screen" or
 * "Preview") picks which service method runs. Print and Screen go through the main reports client,
 * Preview through a reports client created for it, and results arrive later in the matching
 * completed handlers.
 */
using System;
using System.Collections.ObjectModel;
using System.Diagnostics;
using System.Linq;
using Xceed.Wpf;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Ribbon;
using System.Windows.Markup;

using System.Data.SqlClient;
using DevExpress.Xpf.Grid;
using FenraTo.ReportDataProxy;
using FenraTo.ServiceProxy;

using Model;

using System.Windows.Controls.Primitives;
using System.Globalization;
using System.Data.Common;
using System.Reflection;

using FenraTo.LDErrorWriter;
using System.Security;
using System.Security.Cryptography;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Printing;
using DevExpress.XtraReports.UI;
using DevExpress.XtraReports.Parameters;
using System.ServiceModel;
using FenraTo.MainReports;

namespace FenraTo.MainReports
{
    public partial class TrialBalance : AppControls.BaseControl
    {
        /// <summary>
        /// UserState picks the output: "Print" calls a DosFile method, "Screen" calls a data method
        /// on the main client, and "Preview" calls the reports client; any other value still builds
        /// the filters and locks the inputs but starts no request. lcReportType is sent only by the
        /// finance-bill print call.
        /// </summary>
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            // Every step, including the date parses and the service calls, runs inside this try,
            // so a format or conversion error ends the method through the catch below instead of
            // reaching the caller.
            try
            {
                // Appends a start line with the current time to the Trialballog log before any
                // validation runs.
                bllBase.FileWrite("Trialballog", "Start : " + DateTime.Now.ToLongTimeString() + Environment.NewLine);

                // Stays empty unless a check below finds a blank enabled selector; a non-empty
                // value is what stops the method before any request.
                string _ErrorSource = "";

                // The filename text is sent as the output name by the Print calls of the default,
                // FinancialS202/CashBankDe946, exchange-wise and multi-firm paths; the
                // finance-bill print call reads ctxtFilename.Text directly.
                string NameStyle = ctxtFilename.Text;
                int _ignoreexchangesegmentfilter = 0;
                // Convert.ToInt16 throws OverflowException above 32767 copies, which the catch
                // below absorbs; the short is then widened to int.
                int _Copies = Convert.ToInt16(spnCopies.Value);
                // Placeholder focus target; it is replaced by the first blank selector found and
                // is used only when the message is shown.
                Control Source = new ComboBoxEdit();

                // The else-if chain reports one selector per run, in the fixed order zone, region,
                // branch, firm, exchange, product, and a disabled selector is never reported even
                // when blank. Example: a blank enabled region and a blank enabled firm give
                // "Region cannot be left empty" with focus on leRegion.
                if (cbcZone.Text == "" && cbcZone.IsEnabled == true)
                {
                    _ErrorSource = "Zone";
                    Source = cbcZone;
                }

                else if (leRegion.Text == "" && leRegion.IsEnabled == true)
                {
                    _ErrorSource = "Region";
                    Source = leRegion;
                }

                else if (leBranch.Text == "" && leBranch.IsEnabled == true)
                {
                    _ErrorSource = "Branch";
                    Source = leBranch;
                }

                else if (cbcFirm.Text == "" && cbcFirm.IsEnabled == true)
                {
                    _ErrorSource = "Firm";
                    Source = cbcFirm;
                }

                else if (cbcExchange.Text == "" && cbcExchange.IsEnabled == true)
                {
                    _ErrorSource = "Exchange";
                    Source = cbcExchange;
                }

                else if (cbcProduct.Text == "" && cbcProduct.IsEnabled == true)
                {
                    _ErrorSource = "Product";
                    Source = cbcProduct;
                }

                string lcDrCr = string.Empty;
                // lnGrpBreakup and lnGrps both come from the group-breakup checkbox: 1 when
                // checked, 0 when unchecked or indeterminate, since a null IsChecked is not equal
                // to true.
                int lnGrpBreakup = (chkGrpBreakup.IsChecked == true ? 1 : 0);
                int lnClubMarg = (chkClubMarg.IsChecked == true ? 1 : 0);
                int lnGrps = (chkGrpBreakup.IsChecked == true ? 1 : 0);
                // lcDrCr is "Y" when the balance checkbox is ticked and "N" otherwise; the Screen
                // summary call for types other than TrialBalan1914 sends an empty string in its
                // place.
                lcDrCr = (chkBal.IsChecked == true ? "Y" : "N");
                // The selected financial-year text goes to every service call except the
                // finance-bill print and summary requests.
                PreFinancialYear = cboFinyear.Text;

                // These filters are class fields that persist between runs, so they are cleared on
                // each run before the selector checks rebuild them; the firm filter is instead
                // overwritten unconditionally further down.
                lcBranchFilter = string.Empty;
                lcExchangeFilter = string.Empty;
                lcProductFilter = string.Empty;

                lcZoneFilter = string.Empty;
                lcRegionFilter = string.Empty;



                // A validation failure clears the loading and busy state, empties the grid and
                // stops the flipper timer before returning, so nothing has been locked yet and no
                // request is sent.
                if (_ErrorSource != "")
                {
                    AppControls.MessageHelper.Show(_ErrorSource + " cannot be left empty", "Message Box", Source);
                    IsLoading = false;
                    bsyIndctrs.IsBusy = false;

                    grConTrialBalance.ItemsSource = null;
                    myFlipper.StopTimer();
                    return;
                }


                // Reached only once validation has passed, and called with false ahead of the
                // report-type branches.
                DosOptionEnable(false);

                // tnIgnorefirmnumber is 0 when the chosen firm equals the logged-in company's firm
                // number and 1 otherwise; most requests send it, and it chooses between angle
                // codes for FinancialS200 and SubBrokerW438.
                if (cbcFirm.Text == CurrentCompany.Firmnumber)
                {
                    tnIgnorefirmnumber = 0;
                }
                else
                {
                    tnIgnorefirmnumber = 1;
                }

                lcFirmFilter = cbcFirm.Text;

                // The OptionType blocks below are separate ifs, not an else-if chain; each assigns
                // tnAngleselection and often lcMainHeading, and for MainReport538 the
                // branch/exchange block and the club-margin check further down set the code.
                // Example: FinancialS200 with the company's own firm gives 134, with another firm
                // 136.
                if (OptionType == "FinancialS200")
                {
                    if (tnIgnorefirmnumber == 0)
                        tnAngleselection = 134;
                    else
                        tnAngleselection = 136;

                    // lcMainHeading is a shared field; MainReport538, FinancialS202,
                    // CashBankDe946, FinancialS1203 and PersonalAd2670 do not set it, so for them
                    // it keeps the value from an earlier run.
                    lcMainHeading = "CLIENT'S FINANCIAL STATUS";

                }
                if (OptionType == "SubBrokerW438")
                {
                    // SubBrokerW438 gives 110 for the company's own firm and 111 for any other
                    // firm.
                    if (tnIgnorefirmnumber == 0)
                        tnAngleselection = 110;
                    else
                        tnAngleselection = 111;
                    lcMainHeading = "SUB-BROKER FINANCIAL SUMMARY ";

                }
                if (OptionType == "FinancialS202" || OptionType == "CashBankDe946")
                {
                    // The financial end date is parsed strictly as dd/MM/yyyy with en-GB culture
                    // into ldEndDate, which the FinancialS202/CashBankDe946 requests send; a
                    // malformed DfinancialEnddate throws into the catch.
                    ldEndDate = DateTime.ParseExact(DfinancialEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (UserState == "Screen")
                    {
                        // On screen only CashBankDe946 rebuilds its grid: columns, data source and
                        // total summaries are cleared before GridColumnGenerator creates columns,
                        // so columns from an earlier report do not remain.
                        if (OptionType != "FinancialS202")
                        {
                            grConTrialBalance.Columns.Clear();
                            grConTrialBalance.ItemsSource = null;
                            grConTrialBalance.TotalSummary.Clear();

                            GridColumnGenerator();
                        }
                    }

                    // FinancialS202 uses angle 1 and CashBankDe946 angle 3, whatever the
                    // UserState.
                    if (OptionType == "FinancialS202")
                        tnAngleselection = 1;
                    else
                        tnAngleselection = 3;


                }

                if (OptionType == "FinancialS1203")
                {
                    // The six exchange name fields are read right after ExchSelection runs, and
                    // the exchange-wise requests later send them as six separate arguments.
                    ExchSelection();

                    // Angle 2 when the include checkbox is ticked, else 1; the ignore checkbox
                    // becomes the exchange-segment-filter flag sent by all three exchange-wise
                    // calls.
                    tnAngleselection = (chkInclude.IsChecked == true ? 2 : 1);
                    _ignoreexchangesegmentfilter = (chkIgnore.IsChecked == true ? 1 : 0);

                    // Each of the six column pairs gets the exchange name plus DR or CR when the
                    // name is not exactly two spaces; a value of exactly two spaces falls to the
                    // IsNullOrWhiteSpace branch and gets placeholder headers such as "Ex1:DR".
                    // Example: ln1stExch "XYZ" yields "XYZ DR" and "XYZ CR".
                    if (ln1stExch != "  ")
                    {
                        grConTrialBalance.Columns["NFIRDRTOTAL"].Header = ln1stExch + " DR";
                        grConTrialBalance.Columns["NFIRCRTOTAL"].Header = ln1stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln1stExch) == true)
                    {
                        grConTrialBalance.Columns["NFIRDRTOTAL"].Header = "Ex1:DR";
                        grConTrialBalance.Columns["NFIRCRTOTAL"].Header = "Ex1:CR";
                    }

                    if (ln2stExch != "  ")
                    {
                        grConTrialBalance.Columns["NSECDRTOTAL"].Header = ln2stExch + " DR";
                        grConTrialBalance.Columns["NSECCRTOTAL"].Header = ln2stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln2stExch) == true)
                    {
                        grConTrialBalance.Columns["NSECDRTOTAL"].Header = "Ex2:DR";
                        grConTrialBalance.Columns["NSECCRTOTAL"].Header = "Ex2:CR";
                    }
                    if (ln3stExch != "  ")
                    {
                        grConTrialBalance.Columns["NTHIRDRTOTAL"].Header = ln3stExch + " DR";
                        grConTrialBalance.Columns["NTHIRCRTOTAL"].Header = ln3stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln3stExch) == true)
                    {
                        grConTrialBalance.Columns["NTHIRDRTOTAL"].Header = "Ex3:DR";
                        grConTrialBalance.Columns["NTHIRCRTOTAL"].Header = "Ex3:CR";
                    }
                    if (ln4stExch != "  ")
                    {
                        grConTrialBalance.Columns["NFOURTHDRTOTAL"].Header = ln4stExch + " DR";
                        grConTrialBalance.Columns["NFOURTHCRTOTAL"].Header = ln4stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln4stExch) == true)
                    {
                        grConTrialBalance.Columns["NFOURTHDRTOTAL"].Header = "Ex4:DR";
                        grConTrialBalance.Columns["NFOURTHCRTOTAL"].Header = "Ex4:CR";
                    }
                    if (ln5stExch != "  ")
                    {
                        grConTrialBalance.Columns["NFIFTHDRTOTAL"].Header = ln5stExch + " DR";
                        grConTrialBalance.Columns["NFIFTHCRTOTAL"].Header = ln5stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln5stExch) == true)
                    {
                        grConTrialBalance.Columns["NFIFTHDRTOTAL"].Header = "Ex5:DR";
                        grConTrialBalance.Columns["NFIFTHCRTOTAL"].Header = "Ex5:CR";
                    }
                    if (ln6stExch != "  ")
                    {
                        grConTrialBalance.Columns["NSIXTHDRTOTAL"].Header = ln6stExch + " DR";
                        grConTrialBalance.Columns["NSIXTHCRTOTAL"].Header = ln6stExch + " CR";
                    }
                    else if (string.IsNullOrWhiteSpace(ln6stExch) == true)
                    {
                        grConTrialBalance.Columns["NSIXTHDRTOTAL"].Header = "Ex6:DR";
                        grConTrialBalance.Columns["NSIXTHCRTOTAL"].Header = "Ex6:CR";
                    }
                }
                // AccountGro441 uses angle 112 whatever the firm or UserState.
                if (OptionType == "AccountGro441")
                {
                    tnAngleselection = 112;
                    lcMainHeading = "ACCOUNT'S FINANCIAL STATUS";
                }


                if (OptionType == "TrialBalan1914")
                {
                    // For TrialBalan1914 the angle comes from chkBreakup when printing or
                    // previewing but from chkGrpBreakup on screen; 1 means no breakup and 2
                    // breakup. On screen an indeterminate group checkbox counts as breakup,
                    // because only false maps to 1.
                    if (UserState.Equals("Preview") || UserState.Equals("Print"))
                    {
                        tnAngleselection = (chkBreakup.IsChecked == true ? 2 : 1);
                    }
                    else
                    {
                        if (chkGrpBreakup.IsChecked == false)
                            tnAngleselection = 1;
                        else
                            tnAngleselection = 2;
                    }
                    lcMainHeading = "PERIODICAL FINANCIAL STATUS";
                }
                if (OptionType == "TrialBalan1916")
                {
                    // TrialBalan1916 maps an unchecked group breakup to 3 and a checked or
                    // indeterminate one to 4.
                    if (chkGrpBreakup.IsChecked == false)
                        tnAngleselection = 3;
                    else
                        tnAngleselection = 4;
                    lcMainHeading = "MONTHLY BREAKUP BALANCE";
                }

                if (OptionType == "StockExcha169")
                {
                    // StockExcha169 uses angle 108 and goes through the default service path.
                    tnAngleselection = 108;
                    lcMainHeading = "EXCHANGE FINANCIAL STATUS";
                }
                if (OptionType == "MainReport1787")
                {
                    // MainReport1787 uses angle 1 and is sent through the finance-bill service
                    // methods rather than the default path.
                    tnAngleselection = 1;
                    lcMainHeading = "FINANCE BILL STATUS";
                }
                if (OptionType == "BranchWise391" || OptionType == "BranchWise395")
                {

                    // Both branch-wise types use 137 when bank balances are included and 116
                    // otherwise.
                    if (chkIncBank.IsChecked == true)
                        tnAngleselection = 137;

                    else
                        tnAngleselection = 116;
                    lcMainHeading = "BRANCH FINANCIAL STATUS";
                }
                if (OptionType == "PersonalAd2670")
                {
                    // PersonalAd2670 uses angle 100.
                    tnAngleselection = 100;
                }
                if (OptionType == "MultiFirmC1136")
                {
                    // FirmHeading runs before the four firm fields are read; each firm column pair
                    // is relabelled only when its name is not exactly two spaces, otherwise its
                    // headers stay as they were.
                    FirmHeading();
                    tnAngleselection = 1;

                    if (ln1stFirm != "  ")
                    {
                        grConTrialBalance.Columns["NFIRM1DR"].Header = ln1stFirm + " DR"; ;
                        grConTrialBalance.Columns["NFIRM1CR"].Header = ln1stFirm + " CR";
                    }
                    if (ln2stFirm != "  ")
                    {
                        grConTrialBalance.Columns["NFIRM2DR"].Header = ln2stFirm + " DR";
                        grConTrialBalance.Columns["NFIRM2CR"].Header = ln2stFirm + " CR";
                    }
                    if (ln3stFirm != "  ")
                    {
                        grConTrialBalance.Columns["NFIRM3DR"].Header = ln3stFirm + " DR";
                        grConTrialBalance.Columns["NFIRM3CR"].Header = ln3stFirm + " CR";
                    }
                    if (ln4stFirm != "  ")
                    {
                        grConTrialBalance.Columns["NFIRM4DR"].Header = ln4stFirm + " DR";
                        grConTrialBalance.Columns["NFIRM4CR"].Header = ln4stFirm + " CR";
                    }
                    lcMainHeading = "MULTI FIRM TRIAL BALANCE";
                }
                if (OptionType == "FamilyWise374")
                {
                    // FamilyWise374 uses angle 109.
                    tnAngleselection = 109;
                    lcMainHeading = "FAMILY WISE FINANCIAL SUMMARY";
                }

                // Each lnEntire flag pairs with a text filter: a disabled selector means 1 (whole
                // range) with an empty filter, an enabled one means 0 with the selector text as
                // the filter. The two branches cover both boolean values, so the flag is always
                // assigned.
                if (cbcZone.IsEnabled == false)
                {
                    lnEntireZone = 1;
                    lcZoneFilter = string.Empty;
                }
                else if (cbcZone.IsEnabled == true)
                {
                    lnEntireZone = 0;
                    lcZoneFilter = cbcZone.Text;
                }


                if (leRegion.IsEnabled == false)
                {
                    lnEntireRegion = 1;
                    lcRegionFilter = string.Empty;
                }
                else if (leRegion.IsEnabled == true)
                {
                    lnEntireRegion = 0;
                    lcRegionFilter = leRegion.Text;
                }




                // Decides branch scope and, for MainReport538 only, its angle from which of branch
                // and exchange are enabled: both disabled gives 125, or 148/149/150 with DP
                // balance; branch off and exchange on gives 103; both on gives 105; branch on and
                // exchange off gives 104. lcBranchFilter keeps its reset empty value unless the
                // branch selector is enabled.
                if (leBranch.IsEnabled == false && cbcExchange.IsEnabled == false)
                {
                    if (OptionType == "MainReport538")
                    {
                        if (chkIncldeDPBalance.IsChecked == true)
                        {
                            // With DP balance included, loSoftwareTyp[0] flags Str1/Str2 choose
                            // the code: Y/N gives 148, N/Y 149, Y/Y 150; any other pair leaves
                            // tnAngleselection unchanged. An empty loSoftwareTyp makes the index
                            // throw into the catch.
                            if (loSoftwareTyp[0].Str1 == "Y" && loSoftwareTyp[0].Str2 == "N")
                                tnAngleselection = 148;
                            else if (loSoftwareTyp[0].Str1 == "N" && loSoftwareTyp[0].Str2 == "Y")
                                tnAngleselection = 149;

                            else if (loSoftwareTyp[0].Str1 == "Y" && loSoftwareTyp[0].Str2 == "Y")
                                tnAngleselection = 150;
                        }
                        else
                            tnAngleselection = 125;

                    }
                    lnEntireBranch = 1;
                    lnEntireExchange = 1;
                }
                else if (leBranch.IsEnabled == false && cbcExchange.IsEnabled == true)
                {
                    if (OptionType == "MainReport538")
                        tnAngleselection = 103;
                    lnEntireBranch = 1;
                }
                else if (leBranch.IsEnabled == true)
                {
                    if (cbcExchange.IsEnabled == true)
                    {
                        if (OptionType == "MainReport538")
                            tnAngleselection = 105;
                        lnEntireExchange = 0;
                        lnEntireBranch = 0;
                        lcBranchFilter = leBranch.Text;
                    }
                    else
                    {
                        if (OptionType == "MainReport538")
                            tnAngleselection = 104;
                        lnEntireBranch = 0;
                        lcBranchFilter = leBranch.Text;
                    }

                }

                // Exchange scope is set again from cbcExchange alone, so these values, not the
                // ones assigned in the branch block above, are what the requests send.
                if (cbcExchange.IsEnabled == true)
                {
                    lnEntireExchange = 0;
                    lcExchangeFilter = cbcExchange.Text;
                }
                else
                {
                    lnEntireExchange = 1;
                    lcExchangeFilter = string.Empty; ;
                }



                // With the product selector disabled, both the product code list and the clause
                // lcIudsstring are emptied.
                if (cbcProduct.IsEnabled == false)
                {
                    lnEntireProduct = 1;
                    lcProductFilter = string.Empty;
                    lcIudsstring = string.Empty;
                }

                else if (cbcProduct.IsEnabled == true)
                {
                    lnEntireProduct = 0;
                    // SelectedText is a shared field, reset here so the rebuilt list holds only
                    // the current selection.
                    SelectedText = "";

                    // Builds "code-description," for each selected product. Example: products 5
                    // "Equity" and 7 "Futures" give "5-Equity,7-Futures,", trimmed to
                    // "5-Equity,7-Futures", then split back into codes "5,7" and names
                    // "Equity,Futures".
                    for (int i = 0; i <= cbcProduct.SelectedItems.Count - 1; i++)
                    {
                        string _SelectedText = ((Model.GetProductMaster)cbcProduct.SelectedItems[i]).NPRODUCTCODE + "-" + ((Model.GetProductMaster)cbcProduct.SelectedItems[i]).CPRODUCTDESCRIPTION;


                        SelectedText = SelectedText + _SelectedText + ",";
                    }

                    // With no product selected the list is empty, this block is skipped, and
                    // _loProductCode and _loProductName keep the values they held before.
                    if (SelectedText.Length > 0)
                    {
                        lcProductSel = SelectedText.Substring(0, SelectedText.Length - 1);

                        string[] words = lcProductSel.Split(',');

                        _ProductCode = "";
                        _ProductName = "";

                        for (int i = 0; i <= words.Count() - 1; i++)
                        {
                            string _words = string.Empty;
                            _words += words[i];

                            // Each entry is split on '-', taking part 0 as the code and part 1 as
                            // the name.
                            _ProductCode = _ProductCode + _words.Split('-')[0] + ",";

                            _ProductName = _ProductName + _words.Split('-')[1] + ",";

                        }

                        // Trailing commas are removed only when at least one code was collected.
                        if (_ProductCode.Length > 0)
                        {
                            _loProductCode = _ProductCode.Substring(0, _ProductCode.Length - 1);
                            _loProductName = _ProductName.Substring(0, _ProductName.Length - 1);
                        }

                    }
                    lcProductFilter = _loProductCode;
                    // With codes 5 and 7 this gives "And nProductcode in (5,7)"; the clause goes
                    // to the finance-bill and default-path requests, while lcProductFilter carries
                    // the bare list to the other paths.
                    lcIudsstring = "And nProductcode in (" + _loProductCode + ")";
                }



                if (UserState == "Screen")
                {
                    // The flipper timer starts only for Screen, and only when it exists.
                    if (myFlipper != null) myFlipper.StartTimer();
                }

                // These report types check the chosen dates against DfinancialStartdate and
                // DfinancialEnddate; any other type, such as MainReport1787, checks against the
                // current company's financial-year dates. A failed check stops the flipper and
                // returns without a request.
                if (OptionType == "MainReport538" ||
                    OptionType == "AccountGro441" ||
                    OptionType == "TrialBalan1914" ||
                    OptionType == "TrialBalan1916" ||
                    OptionType == "MultiFirmC1136" ||
                    OptionType == "FinancialS200" || OptionType == "FinancialS202" ||
                    OptionType == "FinancialS1203" ||
                    OptionType == "CashBankDe946" || OptionType == "FamilyWise374" ||
                    OptionType == "SubBrokerW438" || OptionType == "BranchWise391" ||
                    OptionType == "BranchWise395" || OptionType == "PersonalAd2670" || OptionType == "StockExcha169"
                    )
                {
                    if (Helper.DateCheck(ddpdtStart, ddpdtEndTo, DfinancialStartdate, DfinancialEnddate) == false)
                    {
                        myFlipper.StopTimer();
                        return;
                    }
                }
                else
                {
                    if (Helper.DateCheck(ddpdtStart, ddpdtEndTo, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate) == false)
                    {
                        myFlipper.StopTimer();
                        return;
                    }
                }

                // MainReport538 with club margin ticked and angle 125 switches to 145, so this
                // applies only when branch and exchange are both disabled and DP balance is
                // excluded.
                if (OptionType == "MainReport538" && (chkClubMarg.IsChecked == true && tnAngleselection == 125) || OptionType == "MainReport538" && (chkClubMarg.IsChecked == true) && tnAngleselection == 125)
                    tnAngleselection = 145;


                string loBreakup = string.Empty;
                // loBreakup is "Y" or "N" from chkBreakup and is sent only by the exchange-wise,
                // multi-firm and default Print calls.
                loBreakup = (chkBreakup.IsChecked == true ? "Y" : "N");


                // Locks the text inputs and the four date pickers before the request is built.
                TextDisable();

                ddpdtStart.IsEnabled = false;
                ddpdtEndTo.IsEnabled = false;
                ddpdtCashBill.IsEnabled = false;
                ddpdtFoBill.IsEnabled = false;


                // Display text first goes through Helper.year4Dig and is then parsed strictly as
                // dd/MM/yyyy with en-GB culture; text that does not match throws into the catch.
                DateTime ldStart = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime ldTo = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));


                // A fresh main-reports client is created on every run and each path subscribes its
                // completed handler on that new instance, so handlers added on earlier runs stay
                // on earlier clients.
                loWebSrv = ServiceFactory.CreateMainReportsClient();


                // FinancialS202/CashBankDe946, FinancialS1203, MultiFirmC1136,
                // MainReport1787/TrialBalan1916 and all other types each use their own service
                // methods; within each, Print and Preview turn on the busy indicator, while Screen
                // sets only IsLoading.
                if (OptionType == "FinancialS202" || OptionType == "CashBankDe946")
                {
                    if (UserState == "Print")
                    {
                        bsyIndctrs.IsBusy = true;
                        IsLoading = true;
                        // Print parses the financial end date again right before the file request.
                        ldEndDate = DateTime.ParseExact(DfinancialEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

                        loWebSrv.getCurForthDosFileCompleted += loWebSrv_getCurForthDosFileCompleted;
                        // Besides the filters the Screen call sends, the Print request carries
                        // NameStyle, _Copies and the company's CRUNDATE and CRUNTIME values.
                        loWebSrv.getCurForthDosFileAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString,
                                                    ldEndDate, tnIgnoreExchange, cbcSegement.Text, lcFirmFilter,
                                                    lcProductFilter,
                                                    lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch,
                                                    lcBranchFilter,
                                                    lnEntireExchange, lcExchangeFilter, NameStyle, _Copies, CurrentCompany.Telnofen, tnReportOutput, lcDrCr, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME,
                                                    lcReportNo, lcReportSelect, cbcStatus.Text, lnGrps, PreFinancialYear, UserState);
                    }
                    else
                    {
                        if (UserState == "Screen")
                        {
                            IsLoading = true;
                            loWebSrv.getcurrentandfuturedrcrCompleted += loWebSrv_getcurrentandfuturedrcrCompleted;
                            loWebSrv.getcurrentandfuturedrcrAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString,
                                                    ldEndDate, tnIgnoreExchange, cbcSegement.Text, lcFirmFilter,
                                                    lcProductFilter,
                                                    lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch,
                                                    lcBranchFilter,
                                                    lnEntireExchange, lcExchangeFilter, tnReportOutput, lcDrCr, lnGrps, PreFinancialYear, UserState);
                        }

                        if (UserState == "Preview")
                        {
                            bsyIndctrs.IsBusy = true;
                            IsLoading = true;
                            // Preview creates a separate reports client each time and routes the
                            // result to the matching loRptSrv completed handler.
                            loRptSrv = ServiceFactory.CreateMyReportsClient();

                            loRptSrv.getcurrentandfuturedrcrCompleted += loRptSrv_getcurrentandfuturedrcrCompleted;

                            loRptSrv.getcurrentandfuturedrcrAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString,
                                                    ldEndDate, tnIgnoreExchange, cbcSegement.Text, lcFirmFilter,
                                                    lcProductFilter,
                                                    lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch,
                                                    lcBranchFilter,
                                                    lnEntireExchange, lcExchangeFilter, tnReportOutput, lcDrCr, lnGrps, PreFinancialYear, UserState);
                        }
                    }
                }
                else if (OptionType == "FinancialS1203")
                {
                    if (UserState == "Print")
                    {
                        bsyIndctrs.IsBusy = true;
                        IsLoading = true;
                        loWebSrv.getExchangewisedrcrDosFileCompleted += loWebSrv_getExchangewisedrcrDosFileCompleted;

                        // The exchange-wise requests pass the six exchange names individually and
                        // no lcIudsstring clause; lcProductFilter carries the product codes.
                        loWebSrv.getExchangewisedrcrDosFileAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                   tnDatasessionid, CurrentCompany.BackEnd, "", lcFirmFilter,
                                                   lcProductFilter, ln1stExch, ln2stExch, ln3stExch, ln4stExch,
                                                   ln5stExch, ln6stExch,
                                                   lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter,
                                                   lnEntireBranch, lcBranchFilter, NameStyle,
                                                   _Copies, CurrentCompany.Telnofen, tnReportOutput, lcDrCr, CurrentCompany.CRUNDATE,
                                                   CurrentCompany.CRUNTIME, lcReportNo, loBreakup, lcReportSelect, _ignoreexchangesegmentfilter, PreFinancialYear, UserState);

                    }
                    else
                    {
                        if (UserState == "Screen")
                        {
                            IsLoading = true;
                            loWebSrv.getExchangewisedrcrCompleted += loWebSrv_getExchangewisedrcrCompleted;
                            loWebSrv.getExchangewisedrcrAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                   tnDatasessionid, CurrentCompany.BackEnd, "", lcFirmFilter,
                                                   lcProductFilter, ln1stExch, ln2stExch, ln3stExch, ln4stExch,
                                                   ln5stExch, ln6stExch,
                                                   lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter,
                                                   lnEntireBranch, lcBranchFilter,
                                                   _ignoreexchangesegmentfilter, tnReportOutput, PreFinancialYear, UserState);
                        }

                        if (UserState == "Preview")
                        {
                            bsyIndctrs.IsBusy = true;
                            IsLoading = true;

                            loRptSrv = ServiceFactory.CreateMyReportsClient();
                            loRptSrv.getExchangewisedrcrCompleted += loRptSrv_getExchangewisedrcrCompleted;
                            loRptSrv.getExchangewisedrcrAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                   tnDatasessionid, CurrentCompany.BackEnd, "", lcFirmFilter,
                                                   lcProductFilter, ln1stExch, ln2stExch, ln3stExch, ln4stExch,
                                                   ln5stExch, ln6stExch,
                                                   lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter,
                                                   lnEntireBranch, lcBranchFilter,
                                                   _ignoreexchangesegmentfilter, tnReportOutput, PreFinancialYear, UserState);
                        }
                    }
                }
                else if (OptionType == "MultiFirmC1136")
                {
                    // The multi-firm requests take no firm-ignore flag, exchange filter or end
                    // date; they carry the product and firm filters with zone, region and branch
                    // scope.
                    if (UserState == "Print")
                    {
                        bsyIndctrs.IsBusy = true;
                        IsLoading = true;
                        loWebSrv.getMultiTrialDosFileCompleted += loWebSrv_getMultiTrialDosFileCompleted;
                        loWebSrv.getMultiTrialDosFileAsync(tnDatasessionid, ldStart, ldTo,
                                                     tnAngleselection, tcDbfalias, CurrentCompany.BackEnd,
                                                     "", 0, tcMainString, tcSubString,
                                                     lcProductFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                     lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter,
                                                      NameStyle, _Copies,
                                                     CurrentCompany.Telnofen, tnReportOutput, lcDrCr, CurrentCompany.CRUNDATE,
                                                     CurrentCompany.CRUNTIME, lcReportNo, loBreakup, lcReportSelect, PreFinancialYear, UserState);
                    }
                    else
                    {
                        if (UserState == "Screen")
                        {
                            IsLoading = true;
                            // Replace removes every occurrence of the preview marker, so one
                            // Screen run clears the suffixes added by any number of earlier
                            // Preview runs.
                            tcDbfalias = tcDbfalias.Replace("|Window Preview", "");
                            loWebSrv.getMultiFirmTrialCompleted += loWebSrv_getMultiFirmTrialCompleted;
                            loWebSrv.getMultiFirmTrialAsync(tnDatasessionid, ldStart, ldTo,
                                                 tnAngleselection, tcDbfalias, CurrentCompany.BackEnd,
                                                 "", 0, tcMainString, tcSubString,
                                                 lcProductFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                 lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter,

                                                 tnReportOutput, lcDrCr, PreFinancialYear, UserState);

                        }
                        if (UserState == "Preview")
                        {
                            bsyIndctrs.IsBusy = true;
                            IsLoading = true;

                            loRptSrv = ServiceFactory.CreateMyReportsClient();
                            // Preview appends the marker to the shared tcDbfalias field, where it
                            // stays for later runs until a path that strips it runs.
                            tcDbfalias = tcDbfalias + "|Window Preview";
                            loRptSrv.getMultiFirmTrialCompleted += loRptSrv_getMultiFirmTrialCompleted;
                            loRptSrv.getMultiFirmTrialAsync(tnDatasessionid, ldStart, ldTo,
                                                 tnAngleselection, tcDbfalias, CurrentCompany.BackEnd,
                                                 "", 0, tcMainString, tcSubString,
                                                 lcProductFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                 lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter,

                                                 tnReportOutput, lcDrCr, PreFinancialYear, UserState);
                        }
                    }
                }


                else if (OptionType == "MainReport1787" || OptionType == "TrialBalan1916")
                {
                    // Only the finance-bill and monthly-breakup types read the cash-bill and
                    // FoBill date pickers; they are parsed like the range dates and sent to all
                    // three finance-bill requests.
                    DateTime ldPcshbillDt = DateTime.ParseExact(Helper.year4Dig(ddpdtCashBill.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime ldFobillDt = DateTime.ParseExact(Helper.year4Dig(ddpdtFoBill.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));



                    if (UserState == "Print")
                    {
                        bsyIndctrs.IsBusy = true;
                        IsLoading = true;

                        // Print strips the preview marker before the file request.
                        tcDbfalias = tcDbfalias.Replace("|Window Preview", "");

                        loWebSrv.getFinanceBillDosFileCompleted += loWebSrv_getFinanceBillDosFileCompleted;

                        // Besides the filters, this print request sends OptionType, the filename
                        // text and lcReportType, and it is the only call that uses lcReportType.
                        loWebSrv.getFinanceBillDosFileAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias,
                                                    lcIudsstring, tcSubString, lnEntireExchange, lcExchangeFilter,
                                                    lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                     lnEntireRegion, lcRegionFilter, ldPcshbillDt, ldFobillDt, CurrentCompany.Telnofen, lcReportSelect,
                                                     lcDrCr, lcReportNo, lcReportType, ctxtFilename.Text, _Copies, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, OptionType, UserState);
                    }
                    else
                    {
                        if (UserState == "Screen")
                        {
                            IsLoading = true;
                            tcDbfalias = tcDbfalias.Replace("|Window Preview", "");
                            loWebSrv.getFinforSummaryCompleted += loWebSrv_getFinforSummaryCompleted;
                            loWebSrv.getFinforSummaryAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias,
                                                    lcIudsstring, tcSubString, lnEntireExchange, lcExchangeFilter,
                                                    lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                     lnEntireRegion, lcRegionFilter, ldPcshbillDt, ldFobillDt, "", tnReportOutput, lcDrCr, OptionType, UserState);

                        }

                        if (UserState == "Preview")
                        {
                            tcDbfalias = tcDbfalias + "|Window Preview";
                            bsyIndctrs.IsBusy = true;
                            IsLoading = true;
                            loRptSrv = ServiceFactory.CreateMyReportsClient();
                            loRptSrv.getFinforSummaryCompleted += loRptSrv_getFinforSummaryCompleted;

                            loRptSrv.getFinforSummaryAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                    tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias,
                                                    lcIudsstring, tcSubString,
                                                     tnIgnoreExchange, lcExchangeFilter,
                                                    lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                     lnEntireRegion, lcRegionFilter, ldPcshbillDt, ldFobillDt, "", lcReportSelect, lcDrCr, OptionType, UserState);
                        }

                    }
                }

                else
                {
                    // Every type not matched above, such as MainReport538, AccountGro441,
                    // TrialBalan1914 and the branch-wise types, uses getDosFile for Print and
                    // getFinancialsummary for Screen and Preview.
                    if (UserState == "Print")
                    {
                        bsyIndctrs.IsBusy = true;
                        IsLoading = true;

                        loWebSrv.getDosFileCompleted += loWebSrv_getDosFileCompleted;
                        loWebSrv.getDosFileAsync(ldStart, ldTo,
                                                 tnIgnorefirmnumber, tnAngleselection, tnDatasessionid,
                                                 CurrentCompany.BackEnd, tcDbfalias,
                                                 lcIudsstring, tcSubString, tnIgnorestartdate,
                                                 tnIgnoreExchange, lcExchangeFilter,
                                                 lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireZone, lcZoneFilter,
                                                 lnEntireRegion, lcRegionFilter, lcProductFilter, NameStyle, _Copies,
                                                 CurrentCompany.Telnofen, tnReportOutput, lcDrCr, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcReportNo, loBreakup, lcReportSelect, PreFinancialYear, UserState);
                    }
                    else
                    {
                        if (UserState == "Screen")
                        {
                            IsLoading = true;
                            tcDbfalias = tcDbfalias.Replace("|Window Preview", "");

                            // _SoftWareType is 1 when chkIgnore is ticked; only the Screen call
                            // for types other than TrialBalan1914 sends it, and the other summary
                            // calls send 0.
                            var _SoftWareType = (chkIgnore.IsChecked == true ? 1 : 0);

                            loWebSrv.getFinancialsummaryCompleted += loWebSrv_getFinancialsummaryCompleted;
                            // TrialBalan1914 passes tcMainString before lcIudsstring, then
                            // lnEntireExchange and its lcDrCr flag; other types pass lcIudsstring
                            // before tcSubString, then tnIgnoreExchange, an empty debit/credit
                            // flag and _SoftWareType.
                            if (OptionType == "TrialBalan1914")
                                loWebSrv.getFinancialsummaryAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                            tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias,
                                            tcMainString, lcIudsstring, tnIgnorestartdate, lnEntireExchange,
                                            lcExchangeFilter,
                                            lnEntireBranch, lcBranchFilter, lcFirmFilter,
                                            lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, "", tnReportOutput, lcDrCr, OptionType,
                                            lnGrpBreakup, lnClubMarg, PreFinancialYear, 0, UserState);
                            else
                                loWebSrv.getFinancialsummaryAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                   tnDatasessionid, CurrentCompany.BackEnd, tcDbfalias,
                                                   lcIudsstring, tcSubString, tnIgnorestartdate, tnIgnoreExchange,

                                                   lcExchangeFilter,
                                                   lnEntireBranch, lcBranchFilter, lcFirmFilter,
                                                   lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, "", tnReportOutput, "", OptionType,
                                                   lnGrpBreakup, lnClubMarg, PreFinancialYear, _SoftWareType, UserState);
                        }
                        else if (UserState == "Preview")
                        {
                            bsyIndctrs.IsBusy = true;
                            IsLoading = true;
                            tcDbfalias = tcDbfalias + "|Window Preview";
                            loRptSrv = ServiceFactory.CreateMyReportsClient();
                            loRptSrv.getFinancialsummaryCompleted += loRptSrv_getFinancialsummaryCompleted;
                            loRptSrv.getFinancialsummaryAsync(ldStart, ldTo, tnIgnorefirmnumber, tnAngleselection,
                                                   1, CurrentCompany.BackEnd, tcDbfalias,
                                                   lcIudsstring, tcSubString, tnIgnorestartdate, tnIgnoreExchange,

                                                   lcExchangeFilter,
                                                   lnEntireBranch, lcBranchFilter, lcFirmFilter,
                                                   lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, "", tnReportOutput, lcDrCr, OptionType,
                                                   lnGrpBreakup, lnClubMarg, PreFinancialYear, 0, UserState);
                        }
                    }
                }


                // The print file, if open, is closed right after the request is started; the
                // asynchronous call has not completed at this point.
                if (TrialBalancePrintFile != null)
                {
                    TrialBalancePrintFile.Close();
                }
            }

            catch (Exception _ErrorMessageBase)
            {
                // IsLoading is cleared and the message, stack trace and this method's name go to
                // the error log; the exception is not rethrown, so the caller sees a normal
                // return.
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(_ErrorMessageBase.Message, _ErrorMessageBase.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
