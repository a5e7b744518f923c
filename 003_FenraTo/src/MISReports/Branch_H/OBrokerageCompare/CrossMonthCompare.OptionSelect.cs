/*
 * Turns the filter controls of a cross-month comparison screen into one asynchronous report
 * request. OptionSelect reads settlement numbers, dates and flags, and stops early when an enabled
 * filter is empty, the date range fails the company check or the settlement range is reversed. A
 * switch on OptionType fills the mode, layout code, report number, heading and column-name fields.
 * A shared step then folds in the option checkbox and report level, and the inputs are locked.
 * OptionType picks one of four request families and UserState picks print file, grid or preview,
 * each sent through a newly created client. Errors are logged and disable the filter controls.
 */
using AppControls;
using Model;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using FenraTo.MISReports;
using FenraTo.MISReports.Branch_H.OBrokerageCompare;
using FenraTo.ReportDataProxy;
using Microsoft.CSharp.RuntimeBinder;
using System;
using System.Dynamic;
using System.Globalization;
using System.Linq.Expressions;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Markup;
using System.Windows.Threading;


namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    /// <summary>
    /// Interaction logic for CrossMonthCompare.xaml
    /// </summary>
    /// 
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        /// <summary>
        /// Validates the filter inputs, maps OptionType to a service mode and layout, and starts
        /// one asynchronous request chosen by UserState. "Printer" writes a print file, "Screen"
        /// fills grConCrossMonth and "Preview" fetches report data. Only these three values send
        /// anything. lcReportType reaches only the print-file calls.
        /// </summary>
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            // Everything from parsing the controls to starting a request runs inside this try. A
            // malformed number or date, an out-of-range copy count or an exception thrown while
            // starting a request therefore ends in the catch at the bottom instead of escaping to
            // the caller.
            try
            {
                // Both strings are reset on each call. tcMainString goes to every cross-month,
                // turnover and levies request. tcSubString reaches only the turnover and levies
                // requests, while both cross-month requests pass an empty literal in that
                // position.
                tcMainString = string.Empty;
                tcSubString = string.Empty;
                // num is the mode argument of the cross-month, turnover and levies requests. It
                // stays 0 for an OptionType with no case, or for a level-dependent case whose
                // report-level index is neither 0 nor 1. That 0 still goes through the adjustment,
                // so with no level selected ClientTurn580 sends 0 when checked and 200 when
                // unchecked.
                int num = 0;
                // num2 stays 0 unless the option adjustment after the settlement check runs, where
                // it becomes 1. The cross-month and turnover requests send it. The levies requests
                // take no such argument, so for ClientBrok1274 and PersonalAd2565 it is never
                // sent.
                int num2 = 0;
                // int.Parse throws on empty or non-numeric spinner text. The exception is caught
                // below, which also disables the filter controls.
                tnStartsettlement = int.Parse(spnSettlement.Text);
                // The end number is parsed the same way as the start. The two are compared only
                // after the switch, where a start above the end stops the run. Equal numbers pass,
                // so a single settlement such as 5 to 5 is allowed.
                tnEndSettlement = int.Parse(spnSettleTo.Text);
                // tcDbfalias is not assigned again in this method and is sent to the cross-month,
                // turnover and levies requests.
                tcDbfalias = string.Empty;
                // num3, num4 and num6 never change in this method; they are passed unchanged to
                // every service call.
                int num3 = 1;
                int num4 = 0;
                // num5 is the layout code chosen by the switch. It reaches only the three
                // print-file requests (cross-month, turnover and levies); the screen and preview
                // requests do not carry it.
                int num5 = 0;
                int num6 = 0;
                // Convert.ToInt16 throws when the value falls outside -32768 to 32767.
                int num7 = Convert.ToInt16(spnCopies.Value);
                // An empty top-X box means 0; non-numeric text throws FormatException.
                int num8 = (!string.IsNullOrWhiteSpace(spnTopXNo.Text)) ? Convert.ToInt16(spnTopXNo.Text) : 0;
                // SelectedIndex is -1 when nothing is selected. Only the turnover calls receive
                // this value.
                int num9 = cbcMethod.SelectedIndex;
                // Captured for the print-file calls.
                ctxtDosFile = ctxtFilename.Text;
                // The display text is first normalised to a four-digit year, then parsed strictly
                // as day/month/year. A mismatch throws into the catch block.
                DateTime tdStartdt = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The end date uses the same format and culture as the start, so both values fall
                // at midnight. These are the tdStartdt and tdEnddt sent to every request and
                // copied into vpram for the dealer-rank call.
                DateTime tdEnddt = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // IsChecked.Value throws if the checkbox reports null.
                int num10 = (chkInclIncome.IsChecked.Value ? 1 : 0);
                // lcMsg is a field that will hold the name of the first empty filter. If it is
                // still empty after the chain below, every enabled filter has text.
                lcMsg = string.Empty;
                // Placeholder so control is never null; every branch that sets lcMsg also replaces
                // it with the failing control.
                Control control = new DevExpress.Xpf.Editors.ComboBoxEdit();
                // Only the first empty, enabled control is reported, in the order Zone, Region,
                // Branch, Exchange, Product, Booktype, Firm. Disabled controls are skipped, so a
                // filter that is switched off never blocks the run.
                if (string.IsNullOrWhiteSpace(cbcZone.Text) && cbcZone.IsEnabled)
                {
                    lcMsg = "Zone";
                    control = cbcZone;
                }
                else if (string.IsNullOrWhiteSpace(leRegion.Text) && leRegion.IsEnabled)
                {
                    lcMsg = "Region";
                    control = leRegion;
                }
                else if (string.IsNullOrWhiteSpace(leBranch.Text) && leBranch.IsEnabled)
                {
                    lcMsg = "Branch";
                    control = leBranch;
                }
                else if (string.IsNullOrWhiteSpace(cbcExchange.Text) && cbcExchange.IsEnabled)
                {
                    lcMsg = "Exchange";
                    control = cbcExchange;
                }
                else if (string.IsNullOrWhiteSpace(cbcProdCat.Text) && cbcProdCat.IsEnabled)
                {
                    lcMsg = "Product";
                    control = cbcProdCat;
                }
                else if (string.IsNullOrWhiteSpace(cbcBookType.Text) && cbcBookType.IsEnabled)
                {
                    lcMsg = "Booktype";
                    control = cbcBookType;
                }
                else if (string.IsNullOrWhiteSpace(cbcFirm.Text) && cbcFirm.IsEnabled)
                {
                    // cbcFirm is the last filter checked. Its text is also sent directly as the
                    // firm argument of the cross-month requests, while the turnover and levies
                    // requests use lcFirmFilter instead.
                    lcMsg = "Firm";
                    control = cbcFirm;
                }
                // Cleared on every call, before the early returns, so a rejected run leaves no
                // filter from the previous selection. lcFirmFilter is not cleared here.
                lcBranchFilter = string.Empty;
                lcZoneFilter = string.Empty;
                lcRegionFilter = string.Empty;
                lcProductFilter = string.Empty;
                lcExchangeFilter = string.Empty;
                // lcMsg was emptied before the chain, so a non-empty value here means exactly one
                // branch matched. That branch names the first empty, enabled filter.
                if (lcMsg != "")
                {
                    // The failing control goes in as the third argument. For an empty region box,
                    // the text reads "Region Cannot be left empty" and leRegion is passed
                    // alongside it.
                    MessageHelper.Show(lcMsg + " Cannot be left empty", "Message", control);
                    // The loading panel is switched off and the grid emptied, so the rejected run
                    // leaves no earlier result or spinner on screen.
                    grConCrossMonth.ShowLoadingPanel = false;
                    grConCrossMonth.ItemsSource = null;
                    // Queued on the dispatcher so the focus change runs after this handler
                    // returns.
                    MyExtendedMethods.BeginInvoke(base.Dispatcher, (Action)delegate
                    {
                        // Focus goes to cbcZone whichever filter was reported in the message.
                        cbcZone.Focus();
                    });
                    // Returning here skips DateCheck, the switch and every request.
                    // TextEnableDisable(false) has not run yet, so the inputs stay editable for
                    // the user to fill in the named field.
                    return;
                }
                // When DateCheck rejects the range against the company's global start and end
                // dates, the grid is cleared and nothing is sent.
                if (!Helper.DateCheck(ddpFromDate, ddpToDate, CurrentCompany.GlobalStartdate, CurrentCompany.GlobalEnddate, ddpFromDate, true))
                {
                    // Only the grid is cleared on this path; the loading panel setting is left as
                    // it was.
                    grConCrossMonth.ItemsSource = null;
                    // This return comes before CheckBoxSelection, so that call is reached only
                    // when the input has passed both the empty-field check and the date check.
                    return;
                }
                // Runs once both checks pass, and before the switch, the settlement check,
                // SelectSorting and the requests.
                CheckBoxSelection();
                // lcOption is emptied on each call, and this method assigns it nothing else.
                lcOption = string.Empty;
                // Stays 0 for every type except ClientBrok1706.
                int num11 = 0;
                // Maps OptionType to the service mode (num), the layout code passed to print-file
                // calls (num5), the report number, the heading and the code/name column names.
                // These are fields and are not cleared beforehand, so a case that skips one keeps
                // the value from the previous run; for example, MISReports547 sets no
                // lcClientCode. An OptionType with no case here, such as DealerBrok2845, leaves
                // num and num5 at 0.
                switch (OptionType)
                {
                    // Fixed mode per grouping. It is still adjusted below; for example, 30 becomes
                    // 230 when the option is unchecked.
                    case "BranchHOBr1122":
                        // At report level 1 this fixed mode is also reduced by one, so the request
                        // carries 29 when the option is checked and 229 when it is not.
                        num = 30;
                        num5 = 14;
                        // lcReportNo and lcHeading are fields, so they stay set after this method
                        // returns, even when a later check stops the run.
                        lcReportNo = "246";
                        // Each heading ends with CurrentCompany.FinancialYear appended as text.
                        lcHeading = "BRANCH WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Br.Code";
                        lcNameHeading = "Branch Name";
                        // lcClientCode and lcClientName are sent as the code and name column
                        // arguments of the cross-month and levies print-file requests. The screen
                        // and preview requests do not include them.
                        lcClientCode = "CBRANCHCODE";
                        lcClientName = "CBRANCHNAME";
                        break;
                    case "DealerBrok1371":
                        // Mode 34 and layout code 79 are separate numbers here. The mode goes to
                        // every cross-month request, while 79 reaches only the print file.
                        num = 34;
                        num5 = 79;
                        lcReportNo = "255";
                        lcHeading = "DEALER WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Dr.Code";
                        lcNameHeading = "Dealer Name";
                        lcClientCode = "CDEALERCODE";
                        lcClientName = "CDEALERNAME";
                        break;
                    case "RegionalBr1326":
                        // Mode 32 becomes 232 when the option is unchecked; at report level 1 the
                        // values are 31 and 231.
                        num = 32;
                        num5 = 20;
                        lcReportNo = "250";
                        lcHeading = "Region WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Re.Code";
                        lcNameHeading = "Region Name";
                        lcClientCode = "CROCODE";
                        lcClientName = "CRONAME";
                        break;
                    // String case labels use ordinal, case-sensitive equality, so this lower-case
                    // label matches only this exact spelling of OptionType.
                    case "zonebrok1346":
                        num = 33;
                        num5 = 29;
                        lcReportNo = "252";
                        lcHeading = "Zonal WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Zo.Code";
                        lcNameHeading = "Zonal Name";
                        lcClientCode = "CZOCODE";
                        lcClientName = "CZONAME";
                        break;
                    case "famcomp1378":
                        // Mode 35 with layout 24. This type is not in the excluded list, so the
                        // option and level still adjust it below.
                        num = 35;
                        num5 = 24;
                        lcReportNo = "248";
                        lcHeading = "Family WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Fl.Code";
                        lcNameHeading = "Family Name";
                        lcClientCode = "CFAMILYCODE";
                        lcClientName = "CFAMILYNAME";
                        break;
                    case "ClientBrok1120":
                        // Mode 31 with layout 4, the same layout code that ClientBrok1274 and
                        // PersonalAd2565 use.
                        num = 31;
                        num5 = 4;
                        lcReportNo = "239";
                        lcHeading = "CLIENT WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Cl.Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "Introducer1988":
                        // Mode and layout code are both 36. Checked sends 36 and unchecked sends
                        // 236, and level 1 lowers either by one.
                        num = 36;
                        num5 = 36;
                        lcReportNo = "256";
                        lcHeading = "Introducer WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "In.Code";
                        lcNameHeading = "Introducer Name";
                        lcClientCode = "CINTRODUCERCODE";
                        lcClientName = "CINTRODUCERNAME";
                        break;
                    case "Teambrok1992":
                        // Mode and layout code are both 37, adjusted below like the other fixed
                        // cross-month modes.
                        num = 37;
                        num5 = 37;
                        lcReportNo = "257";
                        lcHeading = "Team Leader WISE CROSS MONTH COMPARISON TURNOVER FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Tl.Code";
                        lcNameHeading = "Teamleader Name";
                        lcClientCode = "CTEAMLEADERCODE";
                        lcClientName = "CTEAMLEADERNAME";
                        break;
                    case "ClientBrok1274":
                        // Report levels 0 to 5 map to modes 1 to 6, and no selection leaves num at
                        // 0. This type skips the +200/-1 adjustment below.
                        if (cbcReportLevel.SelectedIndex == 0)
                        {
                            num = 1;
                        }
                        else
                        {
                            if (cbcReportLevel.SelectedIndex == 1)
                            {
                                num = 2;
                            }
                            else if (cbcReportLevel.SelectedIndex == 2)
                            {
                                num = 3;
                            }
                            else if (cbcReportLevel.SelectedIndex == 3)
                            {
                                num = 4;
                            }
                            else if (cbcReportLevel.SelectedIndex == 4)
                            {
                                num = 5;
                            }
                            else if (cbcReportLevel.SelectedIndex == 5)
                            {
                                num = 6;
                            }
                        }
                        // Layout code 4 is set whatever report level was chosen, even when num
                        // stayed 0.
                        num5 = 4;
                        lcReportNo = "240";
                        lcHeading = "CLIENT'S EXTRA CHARGES BIFURCATION FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Cl.Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    // Only levels 0 and 1 set num and tnAngleSelect; otherwise tnAngleSelect keeps
                    // its previous value.
                    case "PersonalAd2565":
                        if (cbcReportLevel.SelectedIndex == 0)
                        {
                            num = 7;
                            // tnAngleSelect is a field. This method sets it only in this case and
                            // sends it to no request.
                            tnAngleSelect = 7;
                        }
                        else if (cbcReportLevel.SelectedIndex == 1)
                        {
                            num = 8;
                            tnAngleSelect = 8;
                        }
                        // PersonalAd2565 shares layout 4 and the client column names with
                        // ClientBrok1274 and goes through the same levies requests.
                        num5 = 4;
                        lcReportNo = "440";
                        lcHeading = "CLIENT'S EXTRA CHARGES : BROKERAGE FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Cl.Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    // This type sets num11 and sets no num5, code heading or column names. num
                    // stays 0 for report levels other than 0 and 1. num11 becomes 1 only when the
                    // chosen range is exactly the company's Startdate to Enddate; all parsed dates
                    // fall at midnight, so a Days value of 0 means the same day.
                    case "ClientBrok1706":
                        // num5 is a local and this case never sets it, so the cross-month print
                        // file for this type is sent with layout 0.
                        lcReportNo = "242";
                        if (cbcReportLevel.SelectedIndex == 0)
                        {
                            num = 1;
                        }
                        else if (cbcReportLevel.SelectedIndex == 1)
                        {
                            num = 2;
                        }
                        // Reparses the same display text with the same format and culture as at
                        // the top of the method, giving the same start and end values.
                        tdStartdt = DateTime.ParseExact(Helper.year4Dig(ddpFromDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        tdEnddt = DateTime.ParseExact(Helper.year4Dig(ddpToDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // Company dates must be in dd/MM/yyyy form; any other format throws and
                        // lands in the catch block.
                        DateTime d = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // The company end date is parsed the same way; both company dates are read
                        // as strings from CurrentCompany.
                        DateTime d2 = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
                        // TimeSpan.Days counts whole days. With midnight values, a range starting
                        // one day after the company start gives 1, so num11 stays 0 unless both
                        // ends match exactly.
                        if ((tdStartdt - d).Days == 0 && (tdEnddt - d2).Days == 0)
                        {
                            // num11 is sent as the first argument of both cross-month requests;
                            // the turnover and levies requests do not take it.
                            num11 = 1;
                        }
                        lcHeading = "Instrument Wise Turnover Details For The Financial Year " + CurrentCompany.FinancialYear;
                        break;
                    // Level 0 sends the base mode and level 1 sends the base plus 1001 (12 becomes
                    // 1013). Any other index leaves num at 0 before the adjustment below. Most of
                    // the following cases use the same pattern.
                    case "ClientTurn580":
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 12;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1013;
                        // Layout code 12 stays fixed while the mode varies with the level and the
                        // option.
                        num5 = 12;
                        lcReportNo = "258";
                        lcHeading = "CLIENT TURNOVER BIFURCATION FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "FamilyWise377":
                        // Same pattern with base 112. Level 0 gives 112 checked or 312 unchecked;
                        // level 1 starts at 1113 and ends at 1112 or 1312.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 112;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1113;
                        num5 = 112;
                        lcReportNo = "235";
                        lcHeading = "FAMILY TURNOVER BIFURCATION FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Family Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "SubGroupWi930":
                        // Base 113. Level 1 starts at 1114 and becomes 1113 when checked or 1313
                        // when unchecked.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 113;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1114;
                        num5 = 113;
                        lcReportNo = "236";
                        lcHeading = "SUB-BROKER TURNOVER BIFURCATION FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Subgroup Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "ClientTurn582":
                        // Base 13 with scrip columns. Level 0 sends 13 or 213, and level 1 sends
                        // 1013 or 1213.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 13;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1014;
                        num5 = 13;
                        lcReportNo = "259";
                        lcHeading = "Scrip TURNOVER BIFURCATION FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Scrip Name";
                        lcClientCode = "CSCRIPCODE";
                        lcClientName = "CSCRIPNAME";
                        break;
                    case "ClientBrok913":
                        // Base 7. Level 0 sends 7 or 207, and level 1 sends 1007 or 1207.
                        // PersonalAd2565 also uses mode 7 at level 0, but it goes to the levies
                        // requests instead.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 7;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1008;
                        num5 = 7;
                        lcReportNo = "237";
                        lcHeading = "CLIENT TURNOVER + BROKERAGE DETAILS  FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "ClientBrok2924":
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 1;
                        // Only level 0 sets num here. The Printer, Screen and Preview branches
                        // below overwrite num for this type in any case.
                        num5 = 355;
                        // The report number is set again to this same value in each dispatch
                        // branch below.
                        lcReportNo = "1065";
                        lcHeading = "DEALER PERFORMANCE (MAPPED BASIS) FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "ClientBrok2924Zoom":
                        // The Zoom variant mirrors ClientBrok2924 with layout 356 and report 1066;
                        // its mode is likewise replaced in the dispatch branches.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 1;
                        num5 = 356;
                        lcReportNo = "1066";
                        lcHeading = "DEALER PERFORMANCE (MAPPED BASIS) ZOOM FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "BranchHOBr927":
                        // Base 17. Level 1 starts at 1018 and becomes 1017 when checked or 1217
                        // when unchecked.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 17;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1018;
                        num5 = 17;
                        lcReportNo = "244";
                        lcHeading = "BRANCH TURNOVER + BROKERAGE DETAILS  FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Br.Code";
                        lcNameHeading = "Branch Name";
                        lcClientCode = "BRANCHCODE";
                        lcClientName = "BRANCHNAME";
                        break;
                    case "famcomp991":
                        // Base 25 with family columns and report 247. famcomp993 uses base 26 and
                        // report 303 under the same heading.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 25;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1026;
                        num5 = 25;
                        lcReportNo = "247";
                        lcHeading = "FAMILY TURNOVER + BROKERAGE DETAILS  FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Fl.Code";
                        lcNameHeading = "Family Name";
                        lcClientCode = "FAMILYCODE";
                        lcClientName = "FAMILYNAME";
                        break;
                    case "MISReports547":
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 8;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1009;
                        // Base 8. Level 0 sends 8 or 208; level 1 starts at 1009 and sends 1008 or
                        // 1208.
                        num5 = 8;
                        lcReportNo = "243";
                        lcHeading = "COMPANY TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Security Name";
                        break;
                    case "MISReports1002":
                        // Base 28. Level 1 starts at 1029 and ends at 1028 or 1228. Like
                        // MISReports547, this case sets no column-name fields.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 28;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1029;
                        num5 = 28;
                        lcReportNo = "253";
                        lcHeading = "TERMINAL WISE TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Terminal Name";
                        break;
                    case "RegionalBr1320":
                        // Base 30 is the same number as the fixed BranchHOBr1122 mode, but this
                        // type is dispatched to the turnover requests with report 249, not to the
                        // cross-month ones.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 30;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1031;
                        num5 = 30;
                        lcReportNo = "249";
                        lcHeading = "REGION TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Ro.Code";
                        lcNameHeading = "Region Name";
                        lcClientCode = "CROCODE";
                        lcClientName = "CRONAME";
                        break;
                    case "zonebrok1332":
                        // Base 33 equals zonebrok1346's fixed mode, but this type goes to the
                        // turnover requests. Level 1 gives 1033 or 1233.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 33;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1034;
                        num5 = 33;
                        lcReportNo = "251";
                        lcHeading = "ZONAL TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Zo.Code";
                        lcNameHeading = "Zonal Name";
                        lcClientCode = "CZOCODE";
                        lcClientName = "CZONAME";
                        break;
                    case "DealerBrok1369":
                        // Base 35. Level 1 starts at 1036 and ends at 1035 or 1235.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 35;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1036;
                        num5 = 35;
                        lcReportNo = "254";
                        lcHeading = "DEALER TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Dl.Code";
                        lcNameHeading = "Dealer Name";
                        lcClientCode = "DEALERCODE";
                        lcClientName = "DEALERNAME";
                        break;
                    case "Teambrok1990":
                        // Base 56. Level 1 starts at 1057 and ends at 1056 or 1256.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 56;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1057;
                        num5 = 56;
                        lcReportNo = "260";
                        lcHeading = "TEAM LEADER TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Tl.Code";
                        lcNameHeading = "Team Leader Name";
                        lcClientCode = "CTEAMLEADERCODE";
                        lcClientName = "CTEAMLEADERNAME";
                        break;
                    case "Introducer1986":
                        // Base 55. Level 1 starts at 1056 and ends at 1055 or 1255.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 55;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1056;
                        num5 = 55;
                        lcReportNo = "261";
                        lcHeading = "INTRODUCER TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "In.Code";
                        lcNameHeading = "Introducer Name";
                        lcClientCode = "CINTRODUCERCODE";
                        lcClientName = "CINTRODUCERNAME";
                        break;
                    case "Introducer1407":
                        // A fixed 55 with report 452. This type is not excluded from the
                        // adjustment, so it sends 55 or 255, and level 1 lowers these to 54 or
                        // 254.
                        num = 55;
                        num5 = 55;
                        lcReportNo = "452";
                        lcHeading = "Introducer TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "In.Code";
                        lcNameHeading = "Introducer Name";
                        break;
                    case "Teambrok1412":
                        // A fixed 56 with report 155. The adjustment gives 56 or 256 at level 0
                        // and 55 or 255 at level 1.
                        num = 56;
                        num5 = 56;
                        lcReportNo = "155";
                        lcHeading = "Team Leader TURNOVER BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Tl.Code";
                        lcNameHeading = "Teamleader Name";
                        break;
                    case "ClientBrok915":
                        // Base 20. Level 1 starts at 1021 and ends at 1020 or 1220.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 20;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1021;
                        num5 = 20;
                        lcReportNo = "238";
                        lcHeading = "CLIENT SEGMENTWISE TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "SCRIPCODE";
                        lcClientName = "SCRIPNAME";
                        break;
                    case "BranchHOBr929":
                        // Base 22. Level 1 starts at 1023 and ends at 1022 or 1222.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 22;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1023;
                        num5 = 22;
                        lcReportNo = "245";
                        lcHeading = "BRANCH SEGMENTWISE TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Branch";
                        lcNameHeading = "Branch Name";
                        lcClientCode = "CBRCODE";
                        lcClientName = "CBRANCHNAME";
                        break;
                    case "zonebrok1342":
                        // Base 34. Level 1 starts at 1035 and ends at 1034 or 1234.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 34;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1035;
                        num5 = 34;
                        lcReportNo = "262";
                        lcHeading = "ZONAL SEGMENTWISE TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Zonal";
                        lcNameHeading = "Zonal Name";
                        lcClientCode = "CZOCODE";
                        lcClientName = "CZONAME";
                        break;
                    case "RegionalBr1322":
                        // Base 31. Level 1 starts at 1032 and ends at 1031 or 1231.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 31;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1032;
                        num5 = 31;
                        lcReportNo = "263";
                        lcHeading = "REGION SEGMENTWISE TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Region";
                        lcNameHeading = "Region Name";
                        lcClientCode = "CROCODE";
                        lcClientName = "CRONAME";
                        break;
                    case "FirmBroker555":
                        // Base 21 is shared with FirmBroker922, which differs only in its layout
                        // code, report number and heading.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 21;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1022;
                        num5 = 21;
                        lcReportNo = "264";
                        lcHeading = "FIRM TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        // Date-grouped report: the code column is the transaction date. No name
                        // heading or name column is set, so those keep earlier values.
                        lcCodeHeading = "Date";
                        lcClientCode = "DTOFTRAN";
                        break;
                    case "ClientTurn1654":
                        // Base 32. Level 1 starts at 1033 and ends at 1032 or 1232. The heading
                        // begins with a space because the literal does.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 32;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1033;
                        num5 = 32;
                        lcReportNo = "265";
                        lcHeading = " CLEARING MEMBER CLIENT TURNOVER BIFURCATION  DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Code";
                        lcNameHeading = "Client Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    case "ClientBrok1646":
                        // A null IsChecked counts as unchecked. Checked gives 1 (level 1: 3) and
                        // unchecked gives 2 (level 1: 4). This type is excluded from the
                        // adjustment below.
                        switch (((chkOption.IsChecked == true) ? true : false) ? 1 : 0)
                        {
                            case 1:
                                if (cbcReportLevel.SelectedIndex == 1)
                                    num = 3;
                                else
                                    num = 1;
                                break;
                            default:
                                if (cbcReportLevel.SelectedIndex == 1)
                                    num = 4;
                                else
                                    num = 2;
                                break;
                        }
                        // Layout code 397 is sent only by the turnover print-file request.
                        num5 = 397;
                        lcReportNo = "241";
                        lcHeading = "CLIENT /SCRIP WISE TURNOVER + BROKERAGE COMPARISON FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "S.Code";
                        lcNameHeading = "Scrip Name";
                        lcClientCode = "CCLIENTCODE";
                        lcClientName = "CCLIENTNAME";
                        break;
                    // Daily-cumulative types use a fixed mode and are excluded from the adjustment
                    // below.
                    case "BranchHOBr1004":
                        // Mode and layout code are both 1 and are sent without adjustment. These
                        // daily-cumulative types set no code or name headings.
                        num = 1;
                        num5 = 1;
                        lcReportNo = "299";
                        lcHeading = "Branch Daily-Cumulative Comparision FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                    case "RegionalBr1324":
                        // Mode and layout 2, report 300, with no adjustment.
                        num = 2;
                        num5 = 2;
                        lcReportNo = "300";
                        lcHeading = "Regional Daily-Cumulative Comparision FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                    case "zonebrok1344":
                        // Mode and layout 3, report 301, with no adjustment.
                        num = 3;
                        num5 = 3;
                        lcReportNo = "301";
                        lcHeading = "Zonal Daily-Cumulative Comparision FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                    case "famcomp993":
                        // Base 26. Level 1 starts at 1027 and ends at 1026 or 1226.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 26;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1027;
                        num5 = 26;
                        lcReportNo = "303";
                        lcHeading = "FAMILY TURNOVER + BROKERAGE DETAILS  FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        lcCodeHeading = "Fl.Code";
                        lcNameHeading = "Family Name";
                        lcClientCode = "FAMILYCODE";
                        lcClientName = "FAMILYNAME";
                        break;
                    case "FirmBroker557":
                        // Base 6. Level 1 starts at 1007 and ends at 1006 or 1206. This case sets
                        // no headings or column names.
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 6;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1007;
                        num5 = 6;
                        lcReportNo = "306";
                        lcHeading = "DATEWISE CLIENT'S TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                    case "FirmBroker922":
                        if (cbcReportLevel.SelectedIndex == 0)
                            num = 21;
                        else if (cbcReportLevel.SelectedIndex == 1)
                            num = 1022;
                        // The layout code here is 1021 while the mode base is 21.
                        num5 = 1021;
                        lcReportNo = "307";
                        lcHeading = "DATE WISE SEGMENT WISE TURNOVER + BROKERAGE DETAILS FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                    // No num5 or column names are set, so num5 stays 0. This type is not excluded
                    // from the adjustment below, so num becomes 1 (level 1: 0) with the option
                    // checked and 201 (level 1: 200) unchecked.
                    case "ClientBrok2688":
                        num = 1;
                        lcReportNo = "610";
                        lcHeading = "Cross Month Comparison - Delayed Payment charges FOR THE FINANCIAL YEAR " + CurrentCompany.FinancialYear;
                        break;
                }
                // This check runs after the switch, so the fields set there (report number,
                // heading, tnAngleSelect) already hold the new option's values when the range is
                // rejected.
                if (tnStartsettlement > tnEndSettlement)
                {
                    // The message is tied to the From spinner. Only a start strictly above the end
                    // is rejected, for example 7 to 3.
                    MessageHelper.Show("Settlement From No. cannot be greater than End No.", "Message", spnSettlement);
                    grConCrossMonth.ShowLoadingPanel = false;
                    // This path assigns an empty string to ItemsSource, where the empty-field and
                    // date paths assign null.
                    grConCrossMonth.ItemsSource = "";
                    // CheckBoxSelection has already run by now, but SelectSorting, the input lock
                    // and every request are skipped.
                    return;
                }
                // SelectSorting runs only once every check has passed, just before the inputs are
                // locked.
                SelectSorting();
                // The inputs are locked before the request is sent; nothing in this method enables
                // them again.
                TextEnableDisable(false);
                // The settlement spinners are disabled separately from TextEnableDisable; the
                // catch block disables them as well.
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
                // Only types whose mode depends on the generic option checkbox are adjusted here.
                // The excluded types already chose num from chkOption, the date range or a fixed
                // value. For the rest, num2 becomes 1, an unchecked option adds 200 and report
                // level 1 subtracts 1. Example: ClientTurn580 at level 1 starts at 1013, giving
                // 1012 when checked and 1212 when unchecked; at level 0 unchecked it gives 212. A
                // null IsChecked matches neither branch and leaves num as the switch set it.
                if (OptionType != "ClientBrok1706" && OptionType != "ClientBrok1646" && OptionType != "ClientBrok1274" && OptionType != "PersonalAd2565" && OptionType != "BranchHOBr1004" && OptionType != "RegionalBr1324" && OptionType != "zonebrok1344")
                {
                    // num2 is 1 for every type that reaches this block, whether or not the
                    // checkbox changes num.
                    num2 = 1;
                    // A checked option keeps the base mode; only level 1 subtracts one from the
                    // 1000-range value the switch chose. For BranchHOBr927, 1018 becomes 1017.
                    if (chkOption.IsChecked == true)
                    {
                        if (cbcReportLevel.SelectedIndex == 1)
                            num--;
                    }
                    else if (chkOption.IsChecked == false)
                    {
                        // An unchecked option adds 200 before the level-1 decrement. For
                        // BranchHOBr927 at level 1, 1018 becomes 1218 and then 1217.
                        num += 200;
                        if (cbcReportLevel.SelectedIndex == 1)
                            num--;
                    }
                }
                // A new client is created on every call and the completion handler is attached to
                // that client, so each client carries one subscription. The client is created even
                // for the dealer-rank branch, which sends through a separate addon client.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                // These thirteen types send cross-month requests. An OptionType found in none of
                // the four lists reaches no request at all, with the inputs already locked.
                if (OptionType == "BranchHOBr1122" || OptionType == "famcomp1378" || OptionType == "ClientBrok1120" || OptionType == "Introducer1988" || OptionType == "Teambrok1992" || OptionType == "DealerBrok1371" || OptionType == "RegionalBr1326" || OptionType == "zonebrok1346" || OptionType == "ClientBrok1706" || OptionType == "BranchHOBr1004" || OptionType == "RegionalBr1324" || OptionType == "zonebrok1344" || OptionType == "ClientBrok2688")
                {
                    // UserState is compared case-sensitively; any value other than Printer, Screen
                    // or Preview starts no request in this family.
                    if (UserState == "Printer")
                    {
                        // The flipper timer starts in each dispatching branch before its request
                        // goes out.
                        myFlipper.StartTimer();
                        // Printer and Preview show bsyIndctr, while Screen sets base.IsLoading
                        // instead.
                        bsyIndctr.IsBusy = true;
                        // Print and SaveDos are disabled while a file or preview is being
                        // produced; this method does not enable them again.
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // The print-file completion handler is attached to the new client before
                        // the call starts.
                        loWebSrv.getCrossMonthDosFileCompleted += new EventHandler<FenraTo.MISReportProxy.getCrossMonthDosFileCompletedEventArgs>(loWebSrv_getDosFileCompleted);
                        // num11 goes first. The file name, copy count num7 and layout code num5
                        // are passed only on print-file calls.
                        loWebSrv.getCrossMonthDosFileAsync(num11, tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcDbfalias, tcMainString, "", num3, num6, num2, lnpreviousyear, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, cbcFirm.Text, lcProductFilter, lnstkprice, lcReportType, ctxtDosFile, num7, num5, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcClientCode, lcClientName, OptionType, tnReportOutput, UserState);
                    }
                    else if (UserState == "Screen")
                    {
                        myFlipper.StartTimer();
                        base.IsLoading = true;
                        // The grid is emptied before the request, so the old rows are not shown
                        // while the new ones load.
                        grConCrossMonth.ItemsSource = null;
                        loWebSrv.getCrossmonthCompleted += new EventHandler<FenraTo.MISReportProxy.getCrossmonthCompletedEventArgs>(loWebSrv_getCrossmonthCompleted);
                        // Unlike the print-file request, this call passes no file name, copy
                        // count, layout code, report type or column names. It ends with
                        // tnReportOutput, OptionType and UserState.
                        loWebSrv.getCrossmonthAsync(num11, tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcDbfalias, tcMainString, "", num3, num6, num2, lnpreviousyear, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, cbcFirm.Text, lcProductFilter, lnstkprice, tnReportOutput, OptionType, UserState);
                    }
                    else if (UserState == "Preview")
                    {
                        myFlipper.StartTimer();
                        bsyIndctr.IsBusy = true;
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // detectReportType starts as the back end and may be replaced below; it
                        // fills the back-end position in the preview request.
                        string detectReportType = CurrentCompany.BackEnd;
                        // Types in this list send "Window Preview" in place of the back end.
                        // ClientBrok2688 is not listed and sends CurrentCompany.BackEnd.
                        if (OptionType == "ClientBrok1120" || OptionType == "BranchHOBr1122" || OptionType == "RegionalBr1324" || OptionType == "famcomp1378" || OptionType == "RegionalBr1326" || OptionType == "zonebrok1346" || OptionType == "DealerBrok1371" || OptionType == "Introducer1988" || OptionType == "Teambrok1992" || OptionType == "ClientBrok1706" || OptionType == "zonebrok1344" || OptionType == "BranchHOBr1004")
                            detectReportType = "Window Preview";
                        // Preview goes to the report-data client, a service client separate from
                        // loWebSrv, created anew for this call.
                        loRptCmnthSrv = ServiceFactory.CreateMyReportsClient();
                        loRptCmnthSrv.getCrossmonthCompleted += new EventHandler<FenraTo.ReportDataProxy.getCrossmonthCompletedEventArgs>(loRptCmnthSrv_getCrossmonthCompleted);
                        // Apart from the back-end argument, this call sends the same arguments in
                        // the same order as the Screen request.
                        loRptCmnthSrv.getCrossmonthAsync(num11, tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, detectReportType, tcDbfalias, tcMainString, "", num3, num6, num2, lnpreviousyear, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, cbcFirm.Text, lcProductFilter, lnstkprice, tnReportOutput, OptionType, UserState);
                    }
                }
                else if (OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847")
                {
                    // Only Screen sends anything for these two types; Printer and Preview start no
                    // request.
                    if (UserState == "Screen")
                    {
                        myFlipper.StartTimer();
                        // The dealer-rank request takes one vpram object, so the filter fields are
                        // copied onto it instead of being passed one by one. The mode and layout
                        // numbers are not part of this request.
                        vpram.tnEntirebranch = lnEntireBranch;
                        vpram.tcBranchfilter = lcBranchFilter;
                        vpram.tdStartdt = tdStartdt;
                        vpram.tdEnddt = tdEnddt;
                        vpram.tnEntireZone = lnEntireZone;
                        vpram.tcZonefilter = lcZoneFilter;
                        vpram.tnEntireregion = lnEntireRegion;
                        vpram.tcRegionfilter = lcRegionFilter;
                        vpram.tcFirmFilter = lcFirmFilter;
                        // chkFirmFlag compared with true gives 1; anything else, including null,
                        // gives 0.
                        vpram.tnEntirefirm = ((chkFirmFlag == true) ? 1 : 0);
                        // tcoptname carries OptionType, and it is the only field set here that
                        // differs between DealerBrok2845 and RegionalBr2847.
                        vpram.tcoptname = OptionType;
                        vpram.tnEntireExchange = tnEntireexchange;
                        vpram.tcExchangefilter = tcExchangeCode;
                        vpram.tnEntireBooktype = tnEntirebooktype;
                        vpram.tcBooktypefilter = tcBooktypecode;
                        vpram.tcProductfilter = lcProductFilter;
                        // This branch shows the grid's loading panel instead of setting
                        // base.IsLoading, and it leaves ItemsSource as it was.
                        grConCrossMonth.ShowLoadingPanel = true;
                        // A new addon client is created per call, with its handler attached to
                        // that client.
                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        mOptionHistory.getdealerrankCompleted += new EventHandler<FenraTo.AddonProxy.getdealerrankCompletedEventArgs>(mOptionHistory_getdealerrankCompleted);
                        // The user-state argument is null, so UserState does not travel with this
                        // request as it does with the others.
                        mOptionHistory.getdealerrankAsync(vpram, null);
                    }
                }
                else if (OptionType == "ClientBrok913" || OptionType == "ClientBrok2924" || OptionType == "ClientBrok2924Zoom" || OptionType == "MISReports547" || OptionType == "BranchHOBr927" || OptionType == "famcomp991" || OptionType == "RegionalBr1320" || OptionType == "zonebrok1332" || OptionType == "DealerBrok1369" || OptionType == "Introducer1407" || OptionType == "Teambrok1412" || OptionType == "ClientBrok915" || OptionType == "ClientBrok1646" || OptionType == "BranchHOBr929" || OptionType == "ClientTurn580" || OptionType == "MISReports1002" || OptionType == "ClientTurn582" || OptionType == "FamilyWise377" || OptionType == "SubGroupWi930" || OptionType == "Teambrok1990" || OptionType == "Introducer1986" || OptionType == "zonebrok1342" || OptionType == "RegionalBr1322" || OptionType == "FirmBroker555" || OptionType == "ClientTurn1654" || OptionType == "famcomp993" || OptionType == "FirmBroker557" || OptionType == "FirmBroker922")
                {
                    // One of the twenty-eight turnover types; Printer writes the turnover print
                    // file.
                    if (UserState == "Printer")
                    {
                        myFlipper.StartTimer();
                        bsyIndctr.IsBusy = true;
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // For both dealer-performance types, num and num9 are reassigned here from
                        // chkOption and the licence value, so the level mapping and the +200/-1
                        // adjustment made earlier are discarded. Checked gives 2 (4 for the
                        // matching licence) and unchecked gives 1 (3). The Zoom variant uses ten
                        // times these numbers. The same block is repeated in the Screen and
                        // Preview branches.
                        if (OptionType == "ClientBrok2924")
                        {
                            // The report number is set again to the value the switch already gave
                            // it.
                            lcReportNo = "1065";
                            // num9 normally carries the cbcMethod index; for this type it carries
                            // the option checkbox instead.
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            // Checked with the matching licence value gives 4, and checked
                            // otherwise gives 2. Unchecked gives 3 with that licence and 1
                            // otherwise. num9 goes out as the last number before UserState.
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 4 : 2) : ((app.lcLicVal == "NBS-000001") ? 3 : 1));
                        }
                        if (OptionType == "ClientBrok2924Zoom")
                        {
                            lcReportNo = "1066";
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            // The same choice scaled by ten: 40 or 20 when checked, 30 or 10 when
                            // unchecked.
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 40 : 20) : ((app.lcLicVal == "NBS-000001") ? 30 : 10));
                        }
                        // The turnover print-file completion handler is attached before the call.
                        loWebSrv.getTurnOverDosFileCompleted += new EventHandler<FenraTo.MISReportProxy.getTurnOverDosFileCompletedEventArgs>(loWebSrv_getTurnOverDosFileCompleted);
                        // Besides the shared filters, this call carries the report type, file
                        // name, copies, layout code and company print details. It then passes the
                        // income flag num10, the top-X count num8 and the method index num9.
                        loWebSrv.getTurnOverDosFileAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcMainString, tcSubString, num3, num6, num2, lcReportType, ctxtDosFile, num7, num5, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, OptionType, tnReportOutput, lcProductFilter, lnEntireProduct, num10, num8, num9, UserState);
                    }
                    else if (UserState == "Screen")
                    {
                        // Screen uses base.IsLoading instead of the busy indicator and leaves the
                        // Print and SaveDos buttons as they are.
                        myFlipper.StartTimer();
                        base.IsLoading = true;
                        // Only the Screen turnover request clears tnReportOutput; Printer and
                        // Preview pass its current value.
                        tnReportOutput = string.Empty;
                        // The grid is emptied before the request goes out.
                        grConCrossMonth.ItemsSource = null;
                        if (OptionType == "ClientBrok2924")
                        {
                            lcReportNo = "1065";
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 4 : 2) : ((app.lcLicVal == "NBS-000001") ? 3 : 1));
                        }
                        if (OptionType == "ClientBrok2924Zoom")
                        {
                            lcReportNo = "1066";
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 40 : 20) : ((app.lcLicVal == "NBS-000001") ? 30 : 10));
                        }
                        loWebSrv.GetTurnoverCompleted += new EventHandler<FenraTo.MISReportProxy.GetTurnoverCompletedEventArgs>(loWebSrv_GetTurnoverCompleted);
                        // After tcDbfalias, this passes an empty literal, OptionType and the
                        // just-cleared tnReportOutput. It then sends the same income, top-X and
                        // method values as the print file, with another empty literal before
                        // UserState.
                        loWebSrv.GetTurnoverAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcMainString, tcSubString, num3, num6, num2, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, tcDbfalias, "", OptionType, tnReportOutput, lcProductFilter, lnEntireProduct, num10, num8, num9, "", UserState);
                    }
                    else if (UserState == "Preview")
                    {
                        myFlipper.StartTimer();
                        bsyIndctr.IsBusy = true;
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // A new report-data client is created before the dealer-performance remap,
                        // which changes only locals and lcReportNo.
                        loRptCmnthSrv = ServiceFactory.CreateMyReportsClient();
                        if (OptionType == "ClientBrok2924")
                        {
                            lcReportNo = "1065";
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 4 : 2) : ((app.lcLicVal == "NBS-000001") ? 3 : 1));
                        }
                        if (OptionType == "ClientBrok2924Zoom")
                        {
                            lcReportNo = "1066";
                            num9 = ((chkOption.IsChecked == true) ? 1 : 0);
                            num = ((chkOption.IsChecked == true) ? ((app.lcLicVal == "NBS-000001") ? 40 : 20) : ((app.lcLicVal == "NBS-000001") ? 30 : 10));
                        }
                        // detectReportType2 starts as the back end and fills the back-end position
                        // of the preview request.
                        string detectReportType2 = CurrentCompany.BackEnd;
                        // Types in this list send "Window Preview" in place of the back end.
                        // Introducer1407, Teambrok1412, FamilyWise377, SubGroupWi930 and
                        // ClientBrok2924Zoom are not listed and send CurrentCompany.BackEnd.
                        if (OptionType == "ClientBrok913" || OptionType == "ClientBrok915" || OptionType == "BranchHOBr927" || OptionType == "famcomp991" || OptionType == "FirmBroker555" || OptionType == "RegionalBr1320" || OptionType == "zonebrok1332" || OptionType == "FirmBroker557" || OptionType == "DealerBrok1369" || OptionType == "zonebrok1342" || OptionType == "FirmBroker922" || OptionType == "Introducer1986" || OptionType == "MISReports547" || OptionType == "MISReports1002" || OptionType == "Teambrok1990" || OptionType == "ClientBrok1646" || OptionType == "ClientBrok2924" || OptionType == "BranchHOBr929" || OptionType == "famcomp993" || OptionType == "RegionalBr1322" || OptionType == "ClientTurn580" || OptionType == "ClientTurn582" || OptionType == "ClientTurn1654")
                            detectReportType2 = "Window Preview";
                        loRptCmnthSrv.GetTurnoverCompleted += new EventHandler<FenraTo.ReportDataProxy.GetTurnoverCompletedEventArgs>(loRptSrv_GetTurnoverCompleted);
                        // Same argument order as the Screen turnover request, with
                        // detectReportType2 in place of the back end and tnReportOutput not
                        // cleared.
                        loRptCmnthSrv.GetTurnoverAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, detectReportType2, tcMainString, tcSubString, num3, num6, num2, lcFirmFilter, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, tcDbfalias, "", OptionType, tnReportOutput, lcProductFilter, lnEntireProduct, num10, num8, num9, "", UserState);
                    }
                }
                else if (OptionType == "ClientBrok1274" || OptionType == "PersonalAd2565")
                {
                    // The levies family covers ClientBrok1274 and PersonalAd2565. Both were
                    // excluded from the option adjustment, so num keeps the level mapping from the
                    // switch.
                    if (UserState == "Printer")
                    {
                        myFlipper.StartTimer();
                        bsyIndctr.IsBusy = true;
                        // The print header shows "All BookType" when every book type is selected.
                        tcBooktypeName = ((chkBookType.IsChecked == true) ? "All BookType" : cbcBookType.Text);
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // The levies print-file completion handler is attached before the call.
                        loWebSrv.getExtraLeviesDosFileCompleted += new EventHandler<FenraTo.MISReportProxy.getExtraLeviesDosFileCompletedEventArgs>(loWebSrv_getExtraLeviesDosFileCompleted);
                        // Unlike the other print-file requests, this one carries tcBooktypeName
                        // and the column names, but none of num2, num3, num6, num8, num9 or num10.
                        // lcReportType comes near the end.
                        loWebSrv.getExtraLeviesDosFileAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, ctxtDosFile, num7, num5, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcClientCode, lcClientName, OptionType, tnReportOutput, lnEntireProduct, lcProductFilter, tcBooktypeName, lcReportType, UserState);
                    }
                    else if (UserState == "Screen")
                    {
                        myFlipper.StartTimer();
                        base.IsLoading = true;
                        // The grid is emptied before the request starts.
                        grConCrossMonth.ItemsSource = null;
                        // The handler is attached after the call here, unlike in the other
                        // branches. This still works because event-based WCF proxies post
                        // completion through the UI synchronization context, so it cannot run
                        // before this method returns.
                        loWebSrv.getExtraLeviesAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireProduct, lcProductFilter, UserState);
                        loWebSrv.getExtraLeviesCompleted += new EventHandler<FenraTo.MISReportProxy.getExtraLeviesCompletedEventArgs>(loWebSrv_getExtraLeviesCompleted);
                    }
                    else if (UserState == "Preview")
                    {
                        myFlipper.StartTimer();
                        bsyIndctr.IsBusy = true;
                        BtnBasic.EnableButton(ButtonType.PrintBtn, IsEnabled: false);
                        BtnBasic.EnableButton(ButtonType.SaveDos, IsEnabled: false);
                        // The levies preview signals window preview by appending a pipe-separated
                        // marker to the branch filter, not by replacing the back-end argument.
                        // This changes the field itself, which is one reason lcBranchFilter is
                        // reset to empty at the start of every call.
                        lcBranchFilter += "|Window Preview";
                        // A new report-data client is created for the levies preview.
                        loRptCmnthSrv = ServiceFactory.CreateMyReportsClient();
                        // The preview completion goes to loRptLevies_getExtraLeviesCompleted, a
                        // different handler from the screen one.
                        loRptCmnthSrv.getExtraLeviesCompleted += new EventHandler<FenraTo.ReportDataProxy.getExtraLeviesCompletedEventArgs>(loRptLevies_getExtraLeviesCompleted);
                        // Arguments match the Screen levies request, including the unchanged back
                        // end; only lcBranchFilter differs, because it carries the appended
                        // marker.
                        loRptCmnthSrv.getExtraLeviesAsync(tnEntireexchange, tcExchangeCode, tnEntirebooktype, tcBooktypecode, tnStartsettlement, tnEndSettlement, tdStartdt, tdEnddt, tnIgnorefirmnumber, num, num4, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString, lnEntireZone, lcZoneFilter, lnEntireRegion, lcRegionFilter, lnEntireBranch, lcBranchFilter, lcFirmFilter, lnEntireProduct, lcProductFilter, UserState);
                    }
                }
            }
            catch (Exception ex)
            {
                // On any exception, the entire-exchange and book-type boxes are checked, while the
                // filter pickers and settlement spinners are disabled.
                chkEntireExch.IsChecked = true;
                cbcProdCat.IsEnabled = false;
                cbcExchange.IsEnabled = false;
                cbcProdCat.IsEnabled = false;
                cbcBookType.IsEnabled = false;
                leRegion.IsEnabled = false;
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                chkBookType.IsChecked = true;
                // chkOption is checked again, so the next run's adjustment treats the option as
                // checked until the user changes it.
                chkOption.IsChecked = true;
                // The spinners are disabled here as well, matching the lock before dispatch;
                // nothing in this method enables them again.
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
                // Logged under the name of this method.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
