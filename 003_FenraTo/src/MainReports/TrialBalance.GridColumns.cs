/*
 * Builds the column layout of the trial balance grid for the current OptionType, then hands it to
 * grdColumnGenerate.Generate. Each report kind sets six pipe-delimited strings (headers, widths,
 * type codes, field names, Y/N visibility, Y/N summary), whose entries line up by position so that
 * the nth entry of each describes one column. Before choosing a layout, it works out three
 * weekdays after the end date, which two kinds use as headers for their day-wise debit and credit
 * columns. "TrialBalan1914" switches to grConGrpTrialBalance and rebuilds that grid; every other
 * kind is generated into grConTrialBalance. A custom summary handler keeps a running double total
 * for summary columns.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.Globalization;
using System.Reflection;
using System.Timers;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using DevExpress.Data;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Serialization;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using FenraTo.LDErrorWriter;
using AppControls;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for TrialBalance.xaml
    /// </summary>
    public partial class TrialBalance : BaseControl, IBaseControl
    {
        private void GridColumnGenerator()
        {
            try
            {
                // Formats the picked end date as day/month/year and parses it back with en-GB
                // rules, so day1 keeps only the calendar date and drops any time of day.
                DateTime day1 = DateTime.ParseExact(ddpdtEndTo.DateTime.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

                // Day-wise columns start from the day after the end date, never on the end date
                // itself.
                day1 = day1.AddDays(1);
                // ldEndDate is a field and is moved forward by one day on every call, so two calls
                // to this method move it forward by two days.
                ldEndDate = ldEndDate.AddDays(1);

                // The loop has an empty body and only advances day1 past Saturday and Sunday.
                // DayOfWeek.ToString gives the English enum name whatever the culture, so these
                // comparisons hold in any locale. For example, if the end date is a Friday, day1
                // goes Saturday, then Sunday, and stops on Monday.
                for (; day1.DayOfWeek.ToString().ToUpper() == "SATURDAY" || day1.DayOfWeek.ToString().ToUpper() == "SUNDAY"; day1 = day1.AddDays(1)) ;

                Day1DrCr = day1;
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }
                // Day2DrCr holds the first weekday after the end date. In the headers it labels
                // the DAY1TOTAL columns.
                Day2DrCr = Day1DrCr;

                // Moves one day on and skips the weekend again, so Day3DrCr is the second weekday.
                // For a Thursday end date, Day2DrCr is Friday and Day3DrCr is the following
                // Monday.
                Day1DrCr = Day1DrCr.AddDays(1);
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }
                Day3DrCr = Day1DrCr;

                // Same step once more, so Day1DrCr ends on the third weekday. For a Thursday end
                // date that is Tuesday.
                Day1DrCr = Day1DrCr.AddDays(1);
                while (Day1DrCr.DayOfWeek.ToString().ToUpper() == "SATURDAY" || Day1DrCr.DayOfWeek.ToString().ToUpper() == "SUNDAY")
                {
                    Day1DrCr = Day1DrCr.AddDays(1);
                }

                // For CashBankDe946 with group breakup ticked, the weekday results are replaced by
                // three consecutive calendar days after the end date, weekends included. For a
                // Friday end date these are Saturday, Sunday and Monday. This uses the picker
                // value directly, but ToShortDateString later shows only the date part.
                if (OptionType == "CashBankDe946" && chkGrpBreakup.IsChecked == true)
                {
                    Day2DrCr = ddpdtEndTo.DateTime.AddDays(1);
                    Day3DrCr = Day2DrCr.AddDays(1);
                    Day1DrCr = Day3DrCr.AddDays(1);
                }

                // Both kinds share the day-wise layout. The headers are built in the order
                // Day2DrCr, Day3DrCr, Day1DrCr, which pairs with the fields DAY1TOTAL, DAY2TOTAL
                // and DAY3TOTAL in that order. ToShortDateString formats the headers in the
                // current culture.
                if (OptionType == "FinancialS202" || OptionType == "CashBankDe946")
                {
                    if (OptionType == "FinancialS202")
                    {
                        // FinancialS202 extends the day-wise layout with hidden hierarchy code and
                        // name columns and a mobile column. Only the first twelve entries are
                        // visible, and the ten amount columns among them are summed.
                        lcFieldHeader = "A/C Code|Account Name|Debit Total|Credit Total|" + Day2DrCr.ToShortDateString() + "-DR|" + Day2DrCr.ToShortDateString() + "-CR|" + Day3DrCr.ToShortDateString() + "-DR|" + Day3DrCr.ToShortDateString() + "-CR|" + Day1DrCr.ToShortDateString() + "-DR|" + Day1DrCr.ToShortDateString() + "-CR|Final DR.|Final CR.|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Mobile";
                        lnColumnWidth = "100|220|120|120|120|120|120|120|120|120|100|100|150|150|100|100|100|100|100|100|100|70|100|70|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "CODE|ACCTNAME|DRAMOUNT|CRAMOUNT|DAY1TOTALDR|DAY1TOTALCR|DAY2TOTALDR|DAY2TOTALCR|DAY3TOTALDR|DAY3TOTALCR|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CMobileNo";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    else
                    {
                        // CashBankDe946 layout. It is the same as FinancialS202 up to the zonal
                        // name and stops there.
                        lcFieldHeader = "A/C Code|Account Name|Debit Total|Credit Total|" + Day2DrCr.ToShortDateString() + "-DR|" + Day2DrCr.ToShortDateString() + "-CR|" + Day3DrCr.ToShortDateString() + "-DR|" + Day3DrCr.ToShortDateString() + "-CR|" + Day1DrCr.ToShortDateString() + "-DR|" + Day1DrCr.ToShortDateString() + "-CR|Final DR.|Final CR.|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
                        lnColumnWidth = "100|220|120|120|120|120|120|120|120|120|100|100|150|150|100|100|100|100|100|100|100|70|100|70|100";
                        lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "CODE|ACCTNAME|DRAMOUNT|CRAMOUNT|DAY1TOTALDR|DAY1TOTALCR|DAY2TOTALDR|DAY2TOTALCR|DAY3TOTALDR|DAY3TOTALCR|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                }
                else if (OptionType == "FinancialS1203")
                {
                    // FinancialS1203 shows six debit/credit pairs labelled Ex1 to Ex6, then Others
                    // and Final pairs. The record key is OOWNCODE instead of CODE. The hidden tail
                    // includes SMS flag, indicator, value, mobile and message fields, and NVALUE
                    // uses type code N rather than N2.
                    lcFieldHeader = "A/C Code|Account Name|Ex1:Dr|Ex1:Cr|Ex2:Dr|Ex2:Cr|Ex3:Dr|Ex3:Cr|Ex4:Dr|Ex4:Cr|Ex5:Dr|Ex5:Cr|Ex6:Dr|Ex6:Cr|Others Dr|Others Cr|Final Dr|Final Cr|Branch Code|Family Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Send SMS|Indicator|Total Value|Mobile No|SMS Message|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                    lnColumnWidth = "100|220|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "OOWNCODE|ACCTNAME|NFIRDRTOTAL|NFIRCRTOTAL|NSECDRTOTAL|NSECCRTOTAL|NTHIRDRTOTAL|NTHIRCRTOTAL|NFOURTHDRTOTAL|NFOURTHCRTOTAL|NFIFTHDRTOTAL|NFIFTHCRTOTAL|NSIXTHDRTOTAL|NSIXTHCRTOTAL|NOTHERDRTOTAL|NOTHERCRTOTAL|NFINALDRTOTAL|NFINALCRTOTAL|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSENDSMS|CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "MultiFirmC1136")
                {
                    // MultiFirmC1136 has four firm debit/credit pairs, an Others pair and net
                    // totals. Every column is visible, and every column after the account name is
                    // summed.
                    lcFieldHeader = "A/C Code|Account Name|Firm1:DR|Firm1:CR|Firm2:DR|Firm2:CR|Firm3:DR|Firm3:CR|Firm4:DR|Firm4:CR|Others DR|Others CR|Net Debit|Net Credit";
                    lnColumnWidth = "100|220|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcFieldName = "OOWNCODE|ACCTNAME|NFIRM1DR|NFIRM1CR|NFIRM2DR|NFIRM2CR|NFIRM3DR|NFIRM3CR|NFIRM4DR|NFIRM4CR|NOTHERSDR|NOTHERSCR|NNETDRTOTAL|NNETCRTOTAL";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (OptionType == "MainReport1787")
                {
                    // MainReport1787 adds forthcoming bill debit and credit columns between the
                    // period totals and the net figures. The dealer hierarchy codes are kept
                    // hidden.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Forthcoming Bill Dr.|Forthcoming Bill Cr.|Net Debit|Net Credit|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|120|120|150|150|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|FORTHDR|FORTHCR|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                }
                else if (OptionType=="TrialBalan1914" || OptionType== "PeriodicBlZoom")
                {
                    if (OptionType == "TrialBalan1914")
                    {
                        // This kind is shown in the group grid. The standard grid is collapsed,
                        // and the group grid's columns are cleared so generation starts from an
                        // empty column set.
                        grConTrialBalance.Visibility = Visibility.Collapsed;
                        grConGrpTrialBalance.Visibility = Visibility.Visible;
                        grConGrpTrialBalance.Columns.Clear();
                        // The group layout adds group, gross opening, net final and sub-group
                        // totals, plus a narrow NBASE column. All of them are hidden.
                        lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Group Dr Total|Group Cr Total|Gross Open. Dr|Gross Open. Cr|Net Final Dr.|Net Final Cr.|Sub-Group Dr Total|Sub-Group Cr Total|Base";
                        lnColumnWidth = "100|200|120|120|120|120|120|120|120|120|120|120|120|120|120|120|20";
                        lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N";
                        lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|DAY1TOTALDR|DAY1TOTALCR|nGrossopendebit|nGrossopencredit|nNetfinaldebit|nNetFinalcredit|nSubgroupdrtotal|nSubgroupcrtotal|NBASE";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                        // No column in this layout asks for a summary.
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        // Generated at once into grConGrpTrialBalance. This is why the shared call
                        // at the end of the method skips this OptionType.
                        grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConGrpTrialBalance, "", false, "", "");
                    }
                    else
                    {
                        // PeriodicBlZoom uses the plain opening, period and net columns, plus
                        // group totals that are hidden but still summed.
                        lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Group Dr Total|Group Cr Total";
                        lnColumnWidth = "100|200|120|120|120|120|120|120|120|120";
                        lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                        lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|DAY1TOTALDR|DAY1TOTALCR";
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                        lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                }
                else if (OptionType == "TrialBalan1916")
                {
                    // TrialBalan1916 lays out April to March month by month, with a quarter column
                    // after every third month (Qtrly1 after June, and so on). All eighteen columns
                    // are visible.
                    lcFieldHeader = "A/C Code|Account Name|Apr Dr-Cr.|May Dr-Cr.|June Dr-Cr.|Qtrly1|July Dr-Cr.|Aug Dr-Cr.|Sep Dr-Cr.|Qtrly2|Oct Dr-Cr.|Nov Dr-Cr.|Dec Dr-Cr.|Qtrly3|Jan Dr-Cr.|Feb Dr-Cr.|Mar Dr-Cr.|Qtrly4";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|150|150|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcFieldName = "CODE|ACCTNAME|NAPRDRCR|NMAYDRCR|NJUNDRCR|NQTR1DRCR|NJULDRCR|NAUGDRCR|NSEPDRCR|NQTR2DRCR|NOCTDRCR|NNOVDRCR|NDECDRCR|NQTR3DRCR|NJANDRCR|NFEBDRCR|NMARDRCR|NQTR4DRCR";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (OptionType == "BranchWise391")
                {
                    // BranchWise391 reuses CODE and ACCTNAME but heads them as branch code and
                    // name. Region and zone columns are hidden.
                    lcFieldHeader = "Branch Code|Branch Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Region Code|Region Name|Zonal Code|Zonal Name";
                    lnColumnWidth = "100|200|120|120|120|120|120|150|100|150|100|150";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CROCODE|CRONAME|CZOCODE|CZONAME";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N";
                }
                else if (OptionType == "BranchWise395") //branchwisetrialbalance
                {
                    // BranchWise395 inserts a TransDate column, with type code D, after the branch
                    // name. Because it shifts every later entry by one, all six strings carry it
                    // at the same position, and it is not summed.
                    lcFieldHeader = "Branch Code|Branch Name|Transaction Dt.|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Region Code|Region Name|Zonal Code|Zonal Name";
                    lnColumnWidth = "100|200|100|120|120|120|120|120|150|100|150|100|150";
                    lcDataType = "C|C|D|N2|N2|N2|N2|N2|N2|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|TransDate|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CROCODE|CRONAME|CZOCODE|CZONAME";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N";
                }
                else if (OptionType == "FinancialS200" || OptionType== "SubBrokerW438")
                {
                    // FinancialS200 and SubBrokerW438 share this layout: the standard columns,
                    // then hidden mobile, hierarchy, branch, region and zone fields.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Mobile No|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|150|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CMobileNo|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    // Only FinancialS200 gets an extra hidden Status column. One entry is appended
                    // to each of the six strings so that the positions stay aligned.
                    if (OptionType=="FinancialS200")
                    {
                        lcFieldHeader = lcFieldHeader + "|Status";
                        lnColumnWidth = lnColumnWidth + "|100";
                        lcDataType = lcDataType + "|C";
                        lcFieldName = lcFieldName + "|cStatus";
                        lcColumnVisible = lcColumnVisible + "|N";
                        lcColumnSummary = lcColumnSummary + "|N";
                    }
                }
                else if (OptionType == "FamilyWise374") //familywisetrialbalance
                {
                    // FamilyWise374 replaces the dealer hierarchy codes with hidden branch, region
                    // and zone columns.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Branch Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                }
                else if (OptionType == "PersonalAd2670")
                {
                    // PersonalAd2670 adds a State column. It is visible, unlike the other
                    // descriptive columns, and it is not summed.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|State";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|150|150|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSTATE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "AccountGro441")
                {
                    // AccountGro441 appends gross opening and net final columns, typed N2 but
                    // hidden and not summed.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Gross Open. Dr|Gross Open. Cr|Net Final Dr.|Net Final Cr.";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|150|150|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|nGrossopendebit|nGrossopencredit|nNetfinaldebit|nNetFinalcredit";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    // Default layout for any OptionType not matched above, including null: eight
                    // visible columns with six summed amounts, and eight hidden dealer hierarchy
                    // codes.
                    lcFieldHeader = "A/C Code|Account Name|Opening DR.|Opening CR.|Debit Total|Credit Total|Net Debit|Net Credit|Branch Code|Family Code|Term Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code";
                    lnColumnWidth = "100|200|120|120|120|120|120|120|150|150|100|100|100|100|100|100";
                    lcDataType = "C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C";
                    lcFieldName = "CODE|ACCTNAME|OPENDR|OPENCR|DRAMOUNT|CRAMOUNT|DRNETFIG|CRNETFIG|CBRANCHCODE|CFAMILYCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                }
                // Every kind except TrialBalan1914 is rendered into grConTrialBalance from
                // whichever strings the branches above set. The strings are fields, so they still
                // hold this layout after the call.
                if(OptionType!= "TrialBalan1914") grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grConTrialBalance, "", false, "", "");
            }
            catch (Exception ex)
            {
                // Any exception is logged with the method name and then swallowed. If it happens
                // before Generate runs, the grids keep whatever columns they had.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grConTrialBalance_CustomSummary(object sender, CustomSummaryEventArgs e)
        {
            switch (e.SummaryProcess)
            {
                case CustomSummaryProcess.Start:
                    // Resetting here matters because the same event args object carries the total
                    // through every row of one summary pass.
                    e.TotalValue = 0;
                    break;
                case CustomSummaryProcess.Calculate:
                    if (chkGrpBreakup.IsChecked == true && grConGrpTrialBalance.GetCellDisplayText(e.RowHandle,"NBASE") == "0")
                        e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                    else e.TotalValue = Convert.ToDouble(e.TotalValue) + Convert.ToDouble(e.FieldValue);
                    break;
                case CustomSummaryProcess.Finalize:
                    // Marks the accumulated TotalValue as the finished summary value.
                    e.TotalValueReady = true;
                    break;
            }
        }
    }
}
