/*
 * Sets up a cross-month turnover and brokerage comparison screen whose labels, visible groups and
 * defaults all depend on a string key, OptionType. GetTabHeder maps a key passed to it onto the
 * tab title in _Title and TabHeader. FillDetails reads the OptionType member, so that member must
 * be set before it runs. FillDetails resets the filter controls and builds the method list in
 * loMethod. It then shows, hides or moves layout groups for particular keys, sets the date range
 * from CurrentCompany, and finally starts an asynchronous getCrossMonthDetails request on a new
 * loWebSrv client, whose result arrives through loWebSrv_getCrossMonthDetailsCompleted.
 */
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.LayoutControl;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        #region GetTopHeader
        /// <summary>
        /// Keys are matched with exact, case-sensitive string equality. For example,
        /// "ClientTurn582" is found only in the second chain and gets "Scrip Wise Bifurcation
        /// Turnover Comparison", while "ClientBrok2924" is found in both chains and gets the same
        /// title each time.
        /// </summary>
        public void GetTabHeder(string OptionType)
        {
            // Clearing _Title first stops a title from an earlier call carrying over when the new
            // key matches nothing.
            _Title = string.Empty;
            // This default header lasts only until the final assignment below, which always runs.
            base.TabHeader = "Cross Month Comparision";
            if (OptionType == "BranchHOBr1122") _Title = "Branch Wise Cross Month Turnover Comparison";
            else if (OptionType == "MISReports547") _Title = "Scrip Wise Turnover + Brokerage Comparison";
            else if (OptionType == "famcomp1378") _Title = "Family Wise Cross Month Turnover Comparison";
            else if (OptionType == "ClientBrok1120") _Title = "Client Wise Cross Month Turnover Comparison";
            else if (OptionType == "DealerBrok1369") _Title = "Dealer Turnover + Brokerage Comparison";
            else if (OptionType == "DealerBrok1371") _Title = "Dealer Wise Cross Month Turnover Comparison";
            else if (OptionType == "Introducer1988") _Title = "Introducer Wise Cross Month Turnover Comparison";
            else if (OptionType == "RegionalBr1326") _Title = "Region Wise Cross Month Turnover Comparison";
            else if (OptionType == "zonebrok1346") _Title = "Zonal Wise Cross Month Turnover Comparison";
            else if (OptionType == "MISReports1002") _Title = "Terminal Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok1646") _Title = "Client's/Scrip Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok1706") _Title = "Instrument Wise Turnover";
            else if (OptionType == "ClientBrok913") _Title = "Client's Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok2924") _Title = "Dealer Performance (Mapped Basis)";
            else if (OptionType == "ClientBrok2924Zoom") _Title = "Dealer Performance (Mapped Basis) - Zoomed";
            else if (OptionType == "ClientBrok915") _Title = "Segment Wise Client's Turnover + Brokerage Comparison";
            else if (OptionType == "famcomp991") _Title = "Family Turnover + Brokerage Comparison";
            else if (OptionType == "BranchHOBr927") _Title = "Branch Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok1274") _Title = "Client's Extra Charges Bifurcation";
            else if (OptionType == "PersonalAd2565") _Title = "Client's Extra Charges - Brokerage";
            else if (OptionType == "RegionalBr1320") _Title = "Regional Turnover + Brokerage Comparison";
            else if (OptionType == "zonebrok1332") _Title = "Zonal Turnover + Brokerage Comparison";
            else if (OptionType == "BranchHOBr929") _Title = "Segment Wise Branch Turnover + Brokerage Comparison";
            else if (OptionType == "zonebrok1342") _Title = "Segment Wise Zonal Turnover +  Brokerage Comparison";
            else if (OptionType == "RegionalBr1322") _Title = "Segment Wise Region Turnover +  Brokerage Comparison";
            else if (OptionType == "ClientTurn1654") _Title = "Clearing Member Details";
            else if (OptionType == "ClientTurn580") _Title = "Client Wise Bifurcation Turnover Comparison";
            else if (OptionType == "Introducer1409") _Title = "Introducer Turnover + Brokerage Comparison";
            else if (OptionType == "Teambrok1992") _Title = "Team Leader Wise Cross Month Turnover Comparison";
            else if (OptionType == "Teambrok1990") _Title = "Team Leader Turnover + Brokerage Comparison";
            else if (OptionType == "Introducer1986") _Title = "Introducer Turnover + Brokerage Comparison";

            // This is a separate if chain, not part of the one above, so it is always evaluated.
            // When it matches, its title replaces whatever the first chain set.
            if (OptionType == "MISReports1002") _Title = "Terminal Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientTurn582") _Title = "Scrip Wise Bifurcation Turnover Comparison";
            else if (OptionType == "FamilyWise377") _Title = "Family's Turnover Bifurcation";
            else if (OptionType == "SubGroupWi930") _Title = "Sub-Group Turnover Bifurcation";
            else if (OptionType == "FirmBroker555") _Title = "Firm's Turnover + Brokerage Comparison";
            else if (OptionType == "BranchHOBr1004") _Title = "Branch Daily-Cumulative Comparision";
            else if (OptionType == "RegionalBr1324") _Title = "Regional Daily-Cumulative Comparision";
            else if (OptionType == "zonebrok1344") _Title = "Zonal Daily-Cumulative Comparision";
            else if (OptionType == "famcomp993") _Title = "Segment Wise Family Turnover + Brokerage Comparison";
            else if (OptionType == "FirmBroker557") _Title = "Datewise Client's Turnover + Brokerage Comparison";
            else if (OptionType == "FirmBroker922") _Title = "Date Wise Segment Wise Turnover + Brokerage Comparison";
            else if (OptionType == "ClientBrok2688") _Title = "Delayed Payment Charges";
            else if (OptionType == "DealerBrok2845") _Title = "National Ranking";
            else if (OptionType == "RegionalBr2847") _Title = "National Ranking";
            else if (OptionType == "ClientBrok2924") _Title = "Dealer Performance (Mapped Basis)";
            else if (OptionType == "ClientBrok2924Zoom") _Title = "Dealer Performance (Mapped Basis) - Zoomed";
            // An unmatched key leaves _Title empty, so the tab header ends up as an empty string
            // rather than the default set at the start.
            base.TabHeader = _Title;
        }
        #endregion
        /// <summary>
        /// Puts the form into its starting state for the current OptionType and then fires the
        /// initial data request. Steps run in order; a later step can overwrite a value an earlier
        /// one set, as happens with the to-date.
        /// </summary>
        public void FillDetails()
        {
            // The try block covers every step, so if one step throws, the steps after it are
            // skipped and the form is left partly set up.
            try
            {
                // The exchange, product category and book type pickers start disabled alongside
                // their checked boxes. The region, branch and zone pickers also start disabled.
                chkEntireExch.IsChecked = true;
                cbcProdCat.IsEnabled = false;
                cbcExchange.IsEnabled = false;
                cbcBookType.IsEnabled = false;
                leRegion.IsEnabled = false;
                leBranch.IsEnabled = false;
                cbcZone.IsEnabled = false;
                chkBookType.IsChecked = true;
                chkOption.IsChecked = true;

                // The settlement spinners are disabled here but still get text below, so they show
                // a value the user cannot edit.
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;

                // A new list is built on each call, so calling the method again does not duplicate
                // method entries.
                loMethod = new List<tbllds>();
                loMethod.Add(new tbllds { STr1 = "Normal Method" });
                loMethod.Add(new tbllds { STr1 = "Top Gross Brokerage" });
                loMethod.Add(new tbllds { STr1 = "Top Net Brokerage" });
                loMethod.Add(new tbllds { STr1 = "Top Refund" });
                loMethod.Add(new tbllds { STr1 = "Top Turnover" });
                loMethod.Add(new tbllds { STr1 = "Top Other Income" });
                // Nine keys get five segment-specific methods on top of the six base ones. For
                // example, "famcomp991" gets 11 entries while "ClientBrok913" gets 6.
                if (OptionType == "ClientBrok915" || OptionType == "BranchHOBr929" || OptionType == "FirmBroker555" || OptionType == "DealerBrok1371" || OptionType == "zonebrok1332" || OptionType == "ClientBrok1120" || OptionType == "RegionalBr1320" || OptionType == "famcomp993" || OptionType == "famcomp991")
                {
                    loMethod.Add(new tbllds { STr1 = "Cash Brokerage" });
                    loMethod.Add(new tbllds { STr1 = "Derivatives Brokerage" });
                    loMethod.Add(new tbllds { STr1 = "Currency Brokerage" });
                    loMethod.Add(new tbllds { STr1 = "Cash Net Brokerage" });
                    loMethod.Add(new tbllds { STr1 = "Derivatives Net Brokerage" });

                }
                // The item source is assigned before SelectedIndex so that index 0 refers to a
                // real item, "Normal Method". Because value and display both use STr1, the
                // selected value is the same text the user sees.
                cbcMethod.ItemsSource = loMethod;
                cbcMethod.ValueMember = "STr1";
                cbcMethod.DisplayMember = "STr1";
                cbcMethod.SelectedIndex = 0;

                // The keys listed here get an open settlement range from 1 to 9999999. Every other
                // key uses CurrentCompany.NVALLAN for both ends, which gives a single-settlement
                // range.
                if (OptionType == "ClientBrok1646" || OptionType == "ClientBrok913" || OptionType == "ClientBrok1706" || OptionType == "PersonalAd2565" || OptionType == "ClientBrok915" ||
                    OptionType == "ClientBrok1274" || OptionType == "RegionalBr1320" || OptionType == "BranchHOBr929" || OptionType == "DealerBrok1369" || OptionType == "famcomp1378" || OptionType == "famcomp991" || OptionType == "MISReports547" || OptionType == "ClientTurn580" || OptionType == "ClientBrok1120" || OptionType == "zonebrok1332" ||
                    OptionType == "MISReports1002" || OptionType == "ClientTurn582" || OptionType == "FamilyWise377" || OptionType == "SubGroupWi930" || OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847" || OptionType == "Teambrok1990" || OptionType == "Introducer1986" || OptionType == "zonebrok1342" || OptionType == "RegionalBr1322" || OptionType == "FirmBroker555" || OptionType == "ClientTurn1654" || OptionType == "Teambrok1992" || OptionType == "BranchHOBr927" || OptionType == "famcomp993")
                {
                    spnSettlement.Text = "1";
                    spnSettleTo.Text = "9999999";
                    // These visibility changes apply only to keys already in the list above. A key
                    // outside that list never reaches them, even if its name looks similar.
                    if (OptionType == "ClientBrok1646" || OptionType == "famcomp991")
                        lblpy.Visibility = Visibility.Collapsed;
                    if (OptionType == "ClientBrok1274" || OptionType == "PersonalAd2565")
                        lytGrpOption.Visibility = Visibility.Collapsed;
                    // The income section is shown for only five keys, and all five are inside the
                    // open-range list.
                    if (OptionType == "ClientBrok913" || OptionType == "BranchHOBr927" || OptionType == "famcomp991" || OptionType == "RegionalBr1320"
                        || OptionType == "zonebrok1332"
                        ) lyIncome.Visibility = Visibility.Visible;
                }
                else
                {
                    spnSettlement.Text = CurrentCompany.NVALLAN;
                    spnSettleTo.Text = CurrentCompany.NVALLAN;
                }

                if (OptionType == "ClientTurn580" && OptionType == "ClientTurn582" && OptionType == "FamilyWise377" && OptionType == "SubGroupWi930" && OptionType == "ClientTurn1654" &&
                    OptionType == "BranchHOBr1004" && OptionType == "RegionalBr1324" && OptionType == "zonebrok1344")
                    lblOptions.Label = "Opt. Turn. on /Price+Premium";

                // The daily-cumulative keys set the to-date to the current time. The to-date
                // assignment near the end skips these same three keys, so this value survives.
                if (OptionType.Equals("BranchHOBr1004") || OptionType.Equals("RegionalBr1324") || OptionType.Equals("zonebrok1344"))
                {
                    lytReport.Visibility = System.Windows.Visibility.Collapsed;
                    lblpy.Visibility = System.Windows.Visibility.Collapsed;
                    ddpToDate.DateTime = DateTime.Now;
                }
                // The ranking keys hide the method, option and settlement groups. The fixed
                // margins, including negative left offsets, then shift the remaining groups
                // leftwards to fill the space those groups left. Printing is turned off for these
                // keys.
                if (OptionType == "DealerBrok2845" || OptionType == "RegionalBr2847")
                {
                    lytReport.Visibility = Visibility.Collapsed;
                    lytGrpMethod.Visibility = lytGrpOption.Visibility = GrpSettl.Visibility = Visibility.Collapsed;
                    layExch.Margin = new Thickness(0, 33, 0, 0);
                    lytProduct.Margin = new Thickness(-311, 11, 0, 0);
                    layDate.Margin = new Thickness(-333, 78, 0, 0);
                    chkProduct.Margin = new Thickness(11, 0, 0, 0);
                    lblDateTo.Margin = new Thickness(5, 0, 0, 0);
                    layprod.Margin = new Thickness(5, 0, 0, 0);
                    cbcProdCat.Margin = new Thickness(13, 0, 0, 0);
                    layprod.Label = "Product";
                    cbcProdCat.Width = 138;
                    BtnBasic.ShowPrint = false;
                    
                }
                // All three keys end with the method, settlement and option groups hidden (see the
                // last line of this block). Between them they differ only in extra hiding and in
                // margins.
                if (OptionType.Equals("ClientBrok2688") || OptionType.Equals("ClientBrok1706") || OptionType.Equals("ClientBrok1274"))
                {
                    // "ClientBrok2688" also hides the book type group and turns printing off.
                    if (OptionType.Equals("ClientBrok2688"))
                    {
                        GrpBooktyp.Visibility = GrpSettl.Visibility = lblOptions.Visibility = Visibility.Collapsed;
                        ddpToDate.DateTime = DateTime.Now;
                        BtnBasic.ShowPrint = false;
                        layprod.Label = "Product";
                        lblpy.Label = "Previous Year";
                        cbcProdCat.Width = 147;
                        lytProduct.Margin = new Thickness(-313, 35, 0, 0);
                        layExch.Margin = new Thickness(0, 35, 0, 0);
                        layDate.Margin = new Thickness(-290, 45, 0, 0);
                        lblpy.Margin = new Thickness(-320, 0, 0, 0);
                    }
                    // These two keys share one layout. The large negative top margin on lblpy
                    // pulls it up beside the product group.
                    if (OptionType.Equals("ClientBrok1706") || OptionType.Equals("ClientBrok1274"))
                    {
                        layprod.Label = "Product";
                        lblpy.Label = "Previous Year";
                        cbcProdCat.Width = 147;
                        lytProduct.Margin = new Thickness(-313, 105, 0, 0);
                        layDate.Margin = new Thickness(-290, 5, 0, 0);
                        lblpy.Margin = new Thickness(-320, -315, 0, 0);
                    }
                    lytGrpMethod.Visibility = GrpSettl.Visibility = lblOptions.Visibility = Visibility.Collapsed;
                }  
                // Startdate must be exactly day/month/four-digit year with slashes, read under
                // en-GB. Any other format throws a FormatException, which the catch below reports.
                ddpFromDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy",
                                new CultureInfo("en-GB"));
                // Every key except the three daily-cumulative ones gets its to-date from
                // CurrentCompany.Enddate, parsed the same strict way.
                if (!OptionType.Equals("BranchHOBr1004") && !OptionType.Equals("RegionalBr1324") && !OptionType.Equals("zonebrok1344"))
                    ddpToDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy",
                                new CultureInfo("en-GB"));

                // IsLoading is set before the request starts, and nothing in this method clears
                // it.
                base.IsLoading = true;
                // A new client is created on each call, so handlers from earlier calls stay on
                // their old clients and are not added twice to the same client. The handler is
                // attached before the async call so the completion is not missed.
                loWebSrv = ServiceFactory.CreateMISReportsClient();
                loWebSrv.getCrossMonthDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getCrossMonthDetailsCompletedEventArgs>(loWebSrv_getCrossMonthDetailsCompleted);
                // The request is keyed by OptionType, and the user-state argument is null, so the
                // completion handler gets no state back from this call.
                loWebSrv.getCrossMonthDetailsAsync(OptionType, null);
            }
            catch (Exception ex)
            {
                // Only the exception message is shown to the user. Nothing is rethrown, so the
                // caller cannot tell that setup failed.
                MessageHelper.Show(ex.Message);
            }
        }
    }
}
