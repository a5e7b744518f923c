/*
 * Builds the column layout of the grConCrossMonth report grid from the current OptionType and, for
 * one option, the selected report level. GridColumnGenerator fills six pipe-delimited strings held
 * in class members: headers, bound field names, type codes, widths, visibility flags and summary
 * flags. Each string has one segment per column, in the same order in all six. A first if/else
 * chain sets each option's base columns, and later blocks either append shared column groups or
 * replace the strings outright for options with fixed layouts. The result goes to a newly created
 * SearchBox through one Generate call, and any exception is shown as a message.
 */
using System;
using System.Windows;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Grid;
using TalteTra;
using Microsoft.Win32;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.LayoutControl;
using System.Windows.Markup;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;

namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl, IBaseControl
    {
        /// <summary>
        /// Takes no arguments and returns nothing. It reads OptionType and cbcReportLevel, writes
        /// the lc* string members and grdColumnGenerate, and hands grConCrossMonth to Generate; the
        /// ClientBrok1274 branch also clears that grid directly. Every option name is tested with
        /// ==, which on C# strings is an exact, case-sensitive ordinal comparison, so a value such
        /// as clientbrok913 in lower case matches no branch. Calling the method again after
        /// OptionType changes rebuilds the strings from empty rather than extending the previous
        /// ones.
        /// </summary>
        private void GridColumnGenerator()
        {
            // One try covers the string building, the ShowColumnChooser calls and the final
            // Generate. An exception raised before Generate means Generate is skipped for that
            // call. The caller always sees a normal return, and the only trace of the failure is
            // the message box shown by the catch.
            try
            {
                // All six strings are cleared first because many blocks below extend them with +=
                // instead of assigning. Without this reset, an option that reaches an append block
                // without first passing through an assigning branch would extend whatever the
                // previous call left behind, and its column count would grow on every call.
                // Clearing all six together keeps their segment counts equal at the start, at
                // zero.
                lcFieldHeader       = string.Empty;
                lcFieldName         = string.Empty;
                lcDataType          = string.Empty;
                lcColumnWidth       = string.Empty;
                lcColumnVisible     = string.Empty;
                lcColumnSummary     = string.Empty;

                // A new SearchBox is created on every call and stored in grdColumnGenerate. The
                // ShowColumnChooser(false) calls made for RegionalBr1322 and FirmBroker555
                // therefore act on this instance only. An option that makes no such call gets a
                // generator that has had no ShowColumnChooser call from this method. The same
                // instance performs the Generate call at the end, so the setting and the
                // generation always meet on one object.
                grdColumnGenerate = new SearchBox();

                // Lists option names in a fixed order so the append logic can refer to them by
                // position in strSplitArr22. Indices 0–7, BranchHOBr1122 through Teambrok1992, are
                // the options that receive the month-by-month columns, and index 5 is
                // ClientBrok1120. Indices 9, 10, 12, 13, 14, 19, 20 and 21 receive the exchange
                // and currency split. Inserting or removing a name shifts every later index, so
                // the comparisons below would switch to different options without any error.
                string strType22 = "" + "BranchHOBr1122" + "|" + "DealerBrok1371" + "|" + "RegionalBr1326" + "|" + "zonebrok1346" + "|" + "famcomp1378" + "|" + "ClientBrok1120" + "|" + "Introducer1988" + "|" + "Teambrok1992" + "|" + "ClientBrok913" + "|" + "MISReports547" + "|" + "BranchHOBr927" + "|" + "famcomp991" + "|" + "RegionalBr1320" + "|" + "zonebrok1332" + "|" + "DealerBrok1369" + "|" + "Introducer1407" + "|" + "Teambrok1412" + "|" + "ClientBrok915" + "|" + "ClientBrok1646" + "|" + "MISReports1002" + "|" + "Teambrok1990" + "|" + "Introducer1986" + "|" + "zonebrok1342" + "|" + "RegionalBr1322" + "|" + "FirmBroker555" + "|" + "famcomp993" + "|" + "FirmBroker557" + "|" + "FirmBroker922" + "|" + "DealerBrok2845" + "|" + "RegionalBr2847" + "|" + "ClientBrok2924" + "|" + "ClientBrok2924Zoom" + "";
                // Split('|') yields 32 entries, from index 0, BranchHOBr1122, to index 31,
                // ClientBrok2924Zoom. The empty strings at each end of the concatenation add no
                // characters, so no empty entries appear at either end. Only indices up to 22 are
                // read below.
                string[] strSplitArr22 = strType22.Split('|');
                // The first chain assigns each option's base columns with =, so at most one branch
                // runs and anything in the strings is replaced. Options not named in this chain,
                // such as ClientBrok1706 or ClientTurn580, leave the strings empty here and get
                // their layouts from the standalone blocks further down.
                if (OptionType == "BranchHOBr1122")
                {
                    // Base lists for the month-comparison options end with a trailing pipe so that
                    // the appended month columns join cleanly. For example, "...|Branch Clients|"
                    // followed by "P.Y.|April Brok|..." gives "...|Branch Clients|P.Y.|April
                    // Brok|...". Without the trailing pipe the two would fuse into a single
                    // "Branch ClientsP.Y." segment, and every later header would shift one place
                    // against its field, width and flags.
                    lcFieldHeader       = "Branch Code|Branch Name|Exchange|Region Code|Region Name|Zone Code|Zone Name|Branch Clients|";
                    // Each field name sits in the same position as its header: the eighth header,
                    // Branch Clients, pairs with NBRANCHCLIENTS. A field added here needs a
                    // header, type, width, summary flag and visibility flag at the same position
                    // in the other five strings.
                    lcFieldName         = "CBRANCHCODE|CBRANCHNAME|CEXCHLEVEL|CROCODE|CRONAME|CZOCODE|CZONAME|NBRANCHCLIENTS|";
                    // Type codes run parallel to the columns: the seven code and name columns
                    // carry C and the client count carries N. Other layouts in this method also
                    // use D on date columns and N0, N2 and N4 on numeric ones. The code string
                    // goes to Generate as written.
                    lcDataType          = "C|C|C|C|C|C|C|N|";
                    // Width segments follow the same order. Name columns get 200 or 180, while
                    // codes, Exchange and the count get 80.
                    lcColumnWidth       = "80|200|80|80|180|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|";
                    // Of the eight columns, Exchange, Region Name and Zone Name start hidden. The
                    // branch, region and zone codes and the client count are visible.
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|N|Y|";
                }
                else if (OptionType == "FirmBroker557")
                {
                    // FirmBroker557 gets a complete daily client layout in one assignment, with 59
                    // headers and no trailing pipe. It is one of the names the exclusion test in
                    // the append section keeps out of the generic metric groups, and no later
                    // block assigns it. These strings are therefore its final layout.
                    lcFieldHeader       = "Date|Client Code|Client Name|Purchases|Sales|Gross Turn|Net Turnover|Gross Brok.|Brok%|Net Brok.|Brok%|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Term Code|Family Code|Sub Group Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales|Currency Total Value|Derivatives Total Value|Currency Net Value|Derivatives Net Value|Currency Brokerage|Derivatives Brokerage|Refund|Cash Refund|Der. Refund|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                    lcFieldName         = "DDATEOFTRAN|CLIENTCODE|CLIENTNAME|GROSSPURCH|GROSSSALES|TOTALVOL|NETPSVALUE|BROKERAGE|VOLPER|NETBROKERAGE|NETVOLPER|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CTERMINALCODE|CFAMILYCODE|CSUBGROUPCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES|NCURTOTALVOL|NDERTOTALVOL|NCURNETPSVALUE|NDERNETPSVALUE|NCURRBROKERAGE|NDERBROKERAGE|NREFUND|NCASHREFUND|NDERREFUND|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                    lcDataType          = "D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnWidth       = "90|90|200|95|95|95|95|95|95|95|95|80|80|180|80|180|80|180|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // Summary flags mark the amount columns Y and the two Brok% ratio columns N,
                    // so purchases, sales, turnover and brokerage are flagged for a summary while
                    // the percentages are not. The text columns after them are all N.
                    lcColumnSummary     = "N|N|N|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    // Apart from the first eleven columns, date through the second Brok%, and a
                    // single column further along, everything starts hidden, including the codes,
                    // names and hierarchy columns.
                    lcColumnVisible     = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "FirmBroker922")
                {
                    // FirmBroker922 is a date-wise layout that splits cash and derivative figures,
                    // each followed by gross and net Brok% columns, and then gives the combined
                    // totals. Visibility is assigned before summary here, unlike most branches.
                    // The order of these assignments does not matter, because only the final
                    // values reach Generate.
                    lcFieldHeader       = "Transaction Date|Exchange|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Brok%|Net(C) Brok|Brok%|Der Purchases|Der Sales|Der Turnover|Der Brokerage|Brok%|Net(D) Brok|Brok%|Total Turnover|Total Brokerage|Brok%|Net Brokerage|Brok%";
                    lcFieldName         = "DDATEOFTRAN|CEXCHLEVEL|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|DERVOLPER|DERNETBROKERAGE|DERNETVOLPER|TOTALVOL|BROKERAGE|VOLPER|NETBROKERAGE|NETVOLPER";
                    lcDataType          = "D|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcColumnWidth       = "90|80|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95|95";
                    // Only Exchange is hidden among the 21 columns.
                    lcColumnVisible     = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Every Brok% column is N for summary while each amount beside it is Y, the
                    // same split as the FirmBroker557 layout.
                    lcColumnSummary     = "N|N|Y|Y|Y|Y|N|Y|N|Y|Y|Y|Y|N|Y|N|Y|Y|N|Y|N";
                }
                else if (OptionType == "famcomp1378")
                {
                    // famcomp1378, Introducer1988, Teambrok1992 and DealerBrok1371 share one
                    // ten-column shape. Each has an entity code and name, Exchange, branch, region
                    // and zone code/name pairs, and a client count, and each ends with a pipe for
                    // the month block. Only the first two headers and fields and the count field
                    // differ, so a change to the shared columns has to be repeated in all four
                    // branches.
                    lcFieldHeader       = "Family Code|Family Name|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Family Clients|";
                    lcFieldName         = "CFAMILYCODE|CFAMILYNAME|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NFAMILYCLIENTS|";
                    lcDataType          = "C|C|C|C|C|C|C|C|C|N|";
                    lcColumnWidth       = "80|200|80|80|200|80|180|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|N|N|";
                    // Family code and name, the branch, region and zone codes, and the count are
                    // visible. Exchange and the three location names start hidden.
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|N|Y|N|Y|";
                }
                else if (OptionType == "ClientBrok1120")
                {
                    // ClientBrok1120 is index 5 of the option list. On top of these 24 columns it
                    // later receives the 14 management-hierarchy columns and then the month block.
                    // Because this list ends with a pipe, both appends join without an extra
                    // separator.
                    lcFieldHeader       = "Client Code|Client Name|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Clients No.|Term Code|Family Code|SubBrok Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Family Name|Subfamily Name|Teamleader Name|Dealer Name|Introducer Name|Relationship Name|";
                    lcFieldName         = "CCLIENTCODE|CCLIENTNAME|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NCLIENTS|CTERMCODE|CFAMILYCODE|CSUBBROKCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CDEALERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|";
                    lcDataType          = "C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|";
                    lcColumnWidth       = "80|200|80|80|180|80|180|80|180|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                    // Only Client Code, Client Name and Branch Code start visible. The client
                    // count, the other codes and all names are hidden.
                    lcColumnVisible     = "Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                }
                else if (OptionType == "Introducer1988")
                {
                    lcFieldHeader       = "Introducer Code|Introducer Name|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Intro Clients|";
                    lcFieldName         = "CINTRODUCERCODE|CINTRODUCERNAME|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NINTROCLIENTS|";
                    lcDataType          = "C|C|C|C|C|C|C|C|C|N|";
                    // The widths repeat the famcomp1378 pattern except for Branch Name, which is
                    // 180 here instead of 200.
                    lcColumnWidth       = "80|200|80|80|180|80|180|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|N|N|";
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|N|Y|N|Y|";
                }
                else if (OptionType == "Teambrok1992")
                {
                    lcFieldHeader       = "Teamleader Code|Teamleader Name|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Team Clients|";
                    lcFieldName         = "CTEAMLEADERCODE|CTEAMLEADERNAME|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NTEAMCLIENTS|";
                    lcDataType          = "C|C|C|C|C|C|C|C|C|N|";
                    lcColumnWidth       = "80|200|80|80|180|80|180|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|N|N|";
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|N|Y|N|Y|";
                }
                else if (OptionType == "DealerBrok1371")
                {
                    lcFieldHeader       = "Dealer Code|Dealer Name|Exchange|Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|Dealer Clients|";
                    lcFieldName         = "CDEALERCODE|CDEALERNAME|CEXCHLEVEL|CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NDEALERCLIENTS|";
                    lcDataType          = "C|C|C|C|C|C|C|C|C|N|";
                    lcColumnWidth       = "80|200|80|80|180|80|180|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|N|N|N|N|";
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|N|Y|N|Y|";
                }
                else if (OptionType == "RegionalBr1326")
                {
                    // RegionalBr1326 drops the branch columns and keeps six: region code and name,
                    // Exchange, zone code and name, and the region client count. Exchange and Zone
                    // Name start hidden, and the list ends with a pipe for the month block.
                    lcFieldHeader       = "Region Code|Region Name|Exchange|Zone Code|Zone Name|Region Clients|";
                    lcFieldName         = "CROCODE|CRONAME|CEXCHLEVEL|CZOCODE|CZONAME|NREGIONCLIENTS|";
                    lcDataType          = "C|C|C|C|C|N|";
                    lcColumnWidth       = "80|200|80|80|180|80|";
                    lcColumnSummary     = "N|N|N|N|N|N|";
                    lcColumnVisible     = "Y|Y|N|Y|N|Y|";
                }
                else if (OptionType == "zonebrok1346")
                {
                    // zonebrok1346 is the narrowest month-comparison base: zonal code and name, a
                    // hidden Exchange column and the zonal client count. Like the other seven
                    // bases that receive month columns, it ends with a pipe.
                    lcFieldHeader       = "Zonal Code|Zonal Name|Exchange|Zonal Clients|";
                    lcFieldName         = "CZOCODE|CZONAME|CEXCHLEVEL|NZONALCLIENTS|";
                    lcDataType          = "C|C|C|N|";
                    lcColumnWidth       = "80|200|80|80|";
                    lcColumnSummary     = "N|N|N|N|";
                    lcColumnVisible     = "Y|Y|N|Y|";
                }
                else if (OptionType == "ClientBrok913" || OptionType == "ClientBrok1274" || OptionType == "PersonalAd2565")
                {
                    // These three options share an outer branch, but each builds its own list.
                    // ClientBrok913 is only a base that the append section extends, ClientBrok1274
                    // is complete on its own, and PersonalAd2565 is extended by the charges block
                    // near the end of the method.
                    if (OptionType == "ClientBrok913")
                    {
                        // ClientBrok913 binds its code and name columns to the generic OOWNCODE
                        // and CLIENTNAME fields, as several other options below do. The trailing
                        // pipe lets the metric group appended later for this option join directly.
                        lcFieldHeader = "Client Code|Client Name|";
                        lcColumnWidth = "90|200|";
                        lcFieldName = "OOWNCODE|CLIENTNAME|";
                        lcDataType = "C|C|";
                        lcColumnSummary = "N|N|";
                        lcColumnVisible = "Y|Y|";
                    }
                    else if (OptionType == "ClientBrok1274")
                    {
                        // ClientBrok1274 is the only option in this method that empties
                        // grConCrossMonth's columns and total summaries before building. The
                        // clearing happens before the strings are assigned and before Generate, so
                        // an exception later in the method leaves the grid without the columns it
                        // had before.
                        grConCrossMonth.Columns.Clear();
                        grConCrossMonth.TotalSummary.Clear();
                        // The report level chooses between six layouts that share the same fields
                        // but differ in where Exchange sits and which leading columns are visible.
                        // SelectedIndex 1 to 5 each have a branch, and 0, -1 (nothing selected) or
                        // any other value falls to the final else. For example, SelectedIndex 3
                        // shows every leading column except Transaction Date, while the else
                        // layout shows only Client Code and Client Name among them.
                        if (cbcReportLevel.SelectedIndex == 1)
                        {
                            // Level 1 keeps Exchange in fourth place, ahead of Scrip Code and
                            // Scrip Name, and of those six leading columns shows only Client Code,
                            // Client Name and Exchange. The charge columns after them are the same
                            // in all six layouts. They are N2 and all visible; Service Tax and the
                            // four "on Taxes" columns are left out of the summary and the rest are
                            // flagged Y. The 35 hierarchy text columns are hidden and
                            // unsummarised, and the trading and clearing charges close the list.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Exchange|Scrip Code|Scrip Name|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl. KK Cess on S.Tax|Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|80|90|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CEXCHLEVEL|CSCRIPCODE|CSCRIPNAME|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "N|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                        else if (cbcReportLevel.SelectedIndex == 2)
                        {
                            // Level 2 moves Exchange after the scrip columns, so the first six
                            // fields become date, client code, client name, scrip code, scrip name
                            // and exchange. It shows the client and scrip columns while hiding the
                            // date and Exchange. The width list moves the 80 entry to sixth place
                            // so it stays with Exchange.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl. KK Cess on S.Tax|Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|90|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHLEVEL|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                        else if (cbcReportLevel.SelectedIndex == 3)
                        {
                            // Level 3 uses the Level 2 order and shows all leading columns except
                            // Transaction Date.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl.  KK Cess on S.Tax|Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|90|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHLEVEL|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                        else if (cbcReportLevel.SelectedIndex == 4)
                        {
                            // Level 4 also shows Transaction Date, and Exchange is the only
                            // leading column hidden.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl. KK Cess on S.Tax|Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|90|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHLEVEL|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                        else if (cbcReportLevel.SelectedIndex == 5)
                        {
                            // Level 5 leaves every leading and charge column visible. Only the
                            // hierarchy text columns stay hidden.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Scrip Code|Scrip Name|Exchange|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl. KK Cess on S.Tax |Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|90|150|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CSCRIPCODE|CSCRIPNAME|CEXCHLEVEL|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                        else
                        {
                            // Any other level, including 0 and no selection, uses the Level 1
                            // column order but shows only Client Code and Client Name among the
                            // leading six.
                            lcFieldHeader = "Transaction Date|Client Code|Client Name|Exchange|Scrip Code|Scrip Name|Service Tax|CGST|SGST|IGST|UGST|CGST on Taxes|SGST on Taxes|IGST on Taxes|UGST on Taxes|Turnover Tax|Stamp Chg.|Other Chg|Service Tax on T.T.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. CGST|Incl. SGST|Incl. IGST|Incl. UGST|Incl. Turnover|Incl. Stamp|Incl. STT|Incl. Others|Incl. KK Cess on S.Tax|Incl. Cess on S.Tax|RMS Charges|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Trading Charges|Clearing Charges"; lcColumnWidth = "100|90|200|80|90|150|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CEXCHLEVEL|CSCRIPCODE|CSCRIPNAME|NSTAX|NCGST|NSGST|NIGST|NUGST|NCGSTONTAX|NSGSTONTAX|NIGSTONTAX|NUGSTONTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NINCLTURN|NINCLSTAMP|NINCLSTT|NINCLOTHERS|NINCLKKCESS|NINCLCESS|NRMSCHARGES|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NTRDTURNCHG|NCLRTURNCHG"; lcDataType = "D|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2"; lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; lcColumnVisible = "N|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                        }
                    }
                    else if (OptionType == "PersonalAd2565")
                    {
                        // PersonalAd2565 starts with a date typed D, then the client, Exchange and
                        // 35 hierarchy columns typed C. None is summarised, and only the date and
                        // client columns are visible. The list ends with a pipe because the
                        // charges block appended for this option near the end of the method adds
                        // its columns with no leading separator.
                        lcFieldHeader = "Transaction Date|Client Code|Client Name|Exchange|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|"; lcColumnWidth = "100|90|200|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|"; lcFieldName = "DTRANSACTIONDATE|OOWNCODE|CLIENTNAME|CEXCHLEVEL|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|"; lcDataType = "D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|"; lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|"; lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                    }
                }
                else if (OptionType == "BranchHOBr927")
                {
                    // BranchHOBr927 reuses the generic OOWNCODE and CLIENTNAME fields for branch
                    // code and name. ClientBrok913, MISReports547, DealerBrok1369, Teambrok1990,
                    // Introducer1986, Introducer1407, Teambrok1412 and MISReports1002 use the same
                    // fields for their own entities. Region and zone columns follow, and only the
                    // two branch columns start visible.
                    lcFieldHeader = "Branch Code|Branch Name|Region Code|Region Name|Zone Code|Zone Name|";
                    lcColumnWidth = "90|200|80|180|80|180|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CROCODE|CRONAME|CZOCODE|CZONAME|";
                    lcDataType = "C|C|C|C|C|C|";
                    lcColumnSummary = "N|N|N|N|N|N|";
                    lcColumnVisible = "Y|Y|N|N|N|N|";
                }
                else if (OptionType == "MISReports547")
                {
                    // MISReports547 uses the same two generic fields for scrip code and name. As
                    // index 9 of the option list, it later receives the exchange and currency
                    // split, followed by the plain metric group.
                    lcFieldHeader = "Scrip Code|Scrip Name|";
                    lcColumnWidth = "90|200|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|";
                    lcDataType = "C|C|";
                    lcColumnSummary = "N|N|";
                    lcColumnVisible = "Y|Y|";
                }
                else if (OptionType == "famcomp991")
                {
                    // famcomp991 is built complete here with no trailing pipe. It has family code
                    // and name, Exchange, purchase to net-brokerage metrics with Pie % and Brok %
                    // columns, a branch code, the currency and derivative split, and three rank
                    // columns.
                    lcFieldHeader = "Family Code|Family Name|Exchange|Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Other Income|Net Brok.|Brok. %|Pie %|Branch Code|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales|Currency Total Value|Derivatives Total Value|Currency Net Value|Derivatives Net Value|Currency Brokerage|Derivatives Brokerage|Gross Brokerage Rank|Turnover Rank|Net Brokerage Rank";
                    lcColumnWidth = "90|200|90|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|120";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NOTHERINCOME|NETBROKERAGE|NETVOLPER|NNETBRKPIE|CBRANCHCODE|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES|NCURTOTALVOL|NDERTOTALVOL|NCURNETPSVALUE|NDERNETPSVALUE|NCURRBROKERAGE|NDERBROKERAGE|nGrossBrokrank|nTurnrank|nNetBrokrank";
                    // The ratio columns (Pie %, Brok %) carry N4 while amounts carry N2, and the
                    // three ranks carry a bare N. This N2/N4 split by column role recurs in most
                    // layouts below.
                    lcDataType = "C|C|C|N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N2|N2|N4|N4|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N|N";
                    // The amounts, the currency split and the ranks are flagged for summary; the
                    // ratio columns, the text columns and the branch code are not.
                    lcColumnSummary = "N|N|N|Y|Y|Y|N|Y|Y|Y|Y|N|N|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Family code and name and the metrics up to the last Pie % start visible.
                    // Exchange, branch code, the currency split and the ranks are hidden.
                    lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else if (OptionType == "RegionalBr1320")
                {
                    // RegionalBr1320 ends with a pipe so the exchange split and the metric groups
                    // appended for it join directly. Its zone columns start hidden.
                    lcFieldHeader = "Region Code|Region Name|Zone Code|Zone Name|";
                    lcColumnWidth = "90|200|80|100|";
                    lcFieldName = "CROCODE|CRONAME|CZOCODE|CZONAME|";
                    lcDataType = "C|C|C|C|";
                    lcColumnSummary = "N|N|N|N|";
                    lcColumnVisible = "Y|Y|N|N|";
                }
                else if (OptionType == "zonebrok1332")
                {
                    // zonebrok1332 keeps only the zonal code and name here; the rest of its layout
                    // comes from the append section.
                    lcFieldHeader = "Zonal Code|Zonal Name|";
                    lcColumnWidth = "90|200|";
                    lcFieldName = "CZOCODE|CZONAME|";
                    lcDataType = "C|C|";
                    lcColumnSummary = "N|N|";
                    lcColumnVisible = "Y|Y|";
                }
                else if (OptionType == "DealerBrok1369" || OptionType == "ClientBrok2924" || OptionType == "ClientBrok2924Zoom")
                {
                    // DealerBrok1369 and the two ClientBrok2924 variants share a dealer-first
                    // layout. The Zoom variant goes on to branch and client columns, while the
                    // other two stop at a hidden branch code.
                    if (OptionType == "ClientBrok2924Zoom")
                    {
                        // The Zoom layout ends with a pipe, so the exchange split and metric block
                        // appended for the 2924 variants follow without a separator. Here the
                        // branch column binds to CBRANCHCODE1 rather than CBRANCHCODE, and it is
                        // the only one of the five columns that starts hidden.
                        lcFieldHeader = "Dealer Code|Dealer Name|Branch Code|Client Code|Client Name|";
                        lcColumnWidth = "90|200|90|90|200|";
                        lcFieldName = "CDEALERCODE|CDEALERNAME|CBRANCHCODE1|CCLIENTCODE|CCLIENTNAME|";
                        lcDataType = "C|C|C|C|C|";
                        lcColumnSummary = "N|N|N|N|N|";
                        lcColumnVisible = "Y|Y|N|Y|Y|";
                    }
                    else
                    {
                        lcFieldHeader = "Dealer Code|Dealer Name|Branch Code|";
                        lcColumnWidth = "90|200|90|";
                        // Headers and widths are shared, but the fields differ. DealerBrok1369
                        // binds dealer code and name to the generic OOWNCODE and CLIENTNAME, while
                        // ClientBrok2924 binds them to CDEALERCODE and CDEALERNAME.
                        if (OptionType == "DealerBrok1369")
                            lcFieldName = "OOWNCODE|CLIENTNAME|CBRANCHCODE|";
                        else
                            lcFieldName = "CDEALERCODE|CDEALERNAME|CBRANCHCODE|";

                        // The branch code column is hidden in both. Each list has three segments
                        // and ends with a pipe.
                        lcDataType = "C|C|C|";
                        lcColumnSummary = "N|N|N|";
                        lcColumnVisible = "Y|Y|N|";
                    }
                }
                else if (OptionType == "Teambrok1990")
                {
                    // Teambrok1990 and Introducer1986 have the same three-column shape as the
                    // dealer layout above: generic fields for code and name and a hidden branch
                    // code. Both are in the index group that later adds the exchange split, the
                    // metric block and the rank columns.
                    lcFieldHeader = "Team Leader Code|Team Leader Name|Branch Code|";
                    lcColumnWidth = "90|200|90|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CBRANCHCODE|";
                    lcDataType = "C|C|C|";
                    lcColumnSummary = "N|N|N|";
                    lcColumnVisible = "Y|Y|N|";
                }
                else if (OptionType == "Introducer1986")
                {
                    lcFieldHeader = "Introducer Code|Introducer Name|Branch Code|";
                    lcColumnWidth = "90|200|90|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CBRANCHCODE|";
                    lcDataType = "C|C|C|";
                    lcColumnSummary = "N|N|N|";
                    lcColumnVisible = "Y|Y|N|";
                }
                else if (OptionType == "Introducer1407")
                {
                    // Introducer1407 and Teambrok1412 carry only code and name, both visible.
                    lcFieldHeader = "Introducer Code|Introducer Name|";
                    lcColumnWidth = "90|200|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|";
                    lcDataType = "C|C|";
                    lcColumnSummary = "N|N|";
                    lcColumnVisible = "Y|Y|";
                }
                else if (OptionType == "Teambrok1412")
                {
                    lcFieldHeader = "Team Leader Code|Team Leader Name|";
                    lcColumnWidth = "90|200|";
                    lcFieldName = "OOWNCODE|CLIENTNAME|";
                    lcDataType = "C|C|";
                    lcColumnSummary = "N|N|";
                    lcColumnVisible = "Y|Y|";
                }
                else if (OptionType == "MISReports1002")
                {
                    // MISReports1002 has one visible Terminal # column on OOWNCODE, 70 wide. The
                    // rest of its layout comes from the appends for index 19, the plain metric
                    // block and the rank columns.
                    lcFieldHeader = "Terminal #|";
                    lcColumnWidth = "70|";
                    lcFieldName = "OOWNCODE|";
                    lcDataType = "C|";
                    lcColumnSummary = "N|";
                    lcColumnVisible = "Y|";
                }
                else if (OptionType == "ClientBrok1646")
                {
                    // ClientBrok1646 is a client-and-scrip layout whose three rank columns close
                    // the list with no trailing pipe. Only client and scrip code and name start
                    // visible. The metric block added for it later therefore starts with a
                    // separator of its own.
                    lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Branch Code|Family Code|SubGroup Code|Terminal Code|Sub Family|Dealer Code|Teamleader Code|Introducer Code|RelationShip Code|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Agri Commodity|Family Name|Dealer Name|Subfamily Name|Teamleader Name|Introducer Name|Relationship Name|Exchange|State|Gross Brokerage Rank|Turnover Rank|Net Brokerage Rank";
                    lcColumnWidth = "90|200|90|200|90|90|90|90|150|90|90|90|90|80|80|80|80|80|60|100|100|100|100|100|100|100|120|120|120|120";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NAGRICOMMODITY|CFAMILYNAME|CDEALERNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CEXCHLEVEL|CSTATE|nGrossBrokrank|nTurnrank|nNetBrok";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // Options at indices 0–7 are the cross-month comparisons. After their base columns
                // they receive an optional hierarchy group and then the month-by-month block. For
                // example, zonebrok1346 (index 3) ends up with its four base columns followed by
                // the 320 month and total columns.
                if (OptionType == strSplitArr22[0]
                    || OptionType == strSplitArr22[1]
                    || OptionType == strSplitArr22[2]
                    || OptionType == strSplitArr22[3]
                    || OptionType == strSplitArr22[4]
                    || OptionType == strSplitArr22[5]
                    || OptionType == strSplitArr22[6]
                    || OptionType == strSplitArr22[7])
                {
                    // Only index 5, ClientBrok1120, gets the 14 management-hierarchy columns. They
                    // are inserted before the month block, so they sit between the client columns
                    // and P.Y. All 14 are text, hidden and unsummarised, and the group ends with a
                    // pipe so that P.Y. follows directly.
                    if (OptionType == strSplitArr22[5])
                    {
                        lcFieldHeader += "Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|";
                        lcFieldName += "Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|";
                        lcDataType += "C|C|C|C|C|C|C|C|C|C|C|C|C|C|";
                        lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|100|100|100|";
                        lcColumnSummary += "N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                        lcColumnVisible += "N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                    }

                    // The month block starts with P.Y., then has 26 columns for each month from
                    // April to March, then seven year totals: 1 + 12 × 26 + 7 = 320 segments. Each
                    // month repeats the same sequence: normal, delivery, futures, options,
                    // currency-futures and currency-options brokerage, turnover and refund, then
                    // gross, sub-brokerage, inclusion, net and two percentages. This text has no
                    // trailing pipe, so anything appended after it would need a leading separator.
                    lcFieldHeader += "P.Y.|April Brok|April Turnover|April Refund|April Client Trades|April Del. Brok|April Del. Turnover|April Del. Refund|April Fut. Brok|April Fut. Turnover|April Fut. Refund|April Opt. Brok|April Opt. Turnover|April Opt. Refund|April CurrFut. Brok|April CurrFut. Turnover|April CurrFut. Refund|April CurrOpt. Brok|April CurrOpt. Turnover|April CurrOpt. Refund|April Gross Brok|April Gross Turnover|April Sub Brok|April Incl Amt|April Net Brokerage|April Percentage|April Net Percentage|May Brok|May Turnover|May Refund|May Client Trades|May Del. Brok|May Del. Turnover|May Del. Refund|May Fut. Brok|May Fut. Turnover|May Fut. Refund|May Opt. Brok|May Opt. Turnover|May Opt. Refund|May CurrFut. Brok|May CurrFut. Turnover|May CurrFut. Refund|May CurrOpt. Brok|May CurrOpt. Turnover|May CurrOpt. Refund|May Gross Brok|May Gross Turnover|May Sub Brok|May Incl Amt|May Net Brokerage|May Percentage|May Net Percentage|Jun Brok|Jun Turnover|Jun Refund|Jun Client Trades|Jun Del. Brok|Jun Del. Turnover|Jun Del. Refund|Jun Fut. Brok|Jun Fut. Turnover|Jun Fut. Refund|Jun Opt. Brok|Jun Opt. Turnover|Jun Opt. Refund|Jun CurrFut. Brok|Jun CurrFut. Turnover|Jun CurrFut. Refund|Jun CurrOpt. Brok|Jun CurrOpt. Turnover|Jun CurrOpt. Refund|Jun Gross Brok|Jun Gross Turnover|Jun Sub Brok|Jun Incl Amt|Jun Net Brokerage|Jun Percentage|Jun Net Percentage|Jul Brok|Jul Turnover|Jul Refund|Jul Client Trades|Jul Del. Brok|Jul Del. Turnover|Jul Del. Refund|Jul Fut. Brok|Jul Fut. Turnover|Jul Fut. Refund|Jul Opt. Brok|Jul Opt. Turnover|Jul Opt. Refund|Jul CurrFut. Brok|Jul CurrFut. Turnover|Jul CurrFut. Refund|Jul CurrOpt. Brok|Jul CurrOpt. Turnover|Jul CurrOpt. Refund|Jul Gross Brok|Jul Gross Turnover|Jul Sub Brok|Jul Incl Amt|Jul Net Brokerage|Jul Percentage|Jul Net Percentage|Aug Brok|Aug Turnover|Aug Refund|Aug Client Trades|Aug Del. Brok|Aug Del. Turnover|Aug Del. Refund|Aug Fut. Brok|Aug Fut. Turnover|Aug Fut. Refund|Aug Opt. Brok|Aug Opt. Turnover|Aug Opt. Refund|Aug CurrFut. Brok|Aug CurrFut. Turnover|Aug CurrFut. Refund|Aug CurrOpt. Brok|Aug CurrOpt. Turnover|Aug CurrOpt. Refund|Aug Gross Brok|Aug Gross Turnover|Aug Sub Brok|Aug Incl Amt|Aug Net Brokerage|Aug Percentage|Aug Net Percentage|Sep Brok|Sep Turnover|Sep Refund|Sep Client Trades|Sep Del. Brok|Sep Del. Turnover|Sep Del. Refund|Sep Fut. Brok|Sep Fut. Turnover|Sep Fut. Refund|Sep Opt. Brok|Sep Opt. Turnover|Sep Opt. Refund|Sep CurrFut. Brok|Sep CurrFut. Turnover|Sep CurrFut. Refund|Sep CurrOpt. Brok|Sep CurrOpt. Turnover|Sep CurrOpt. Refund|Sep Gross Brok|Sep Gross Turnover|Sep Sub Brok|Sep Incl Amt|Sep Net Brokerage|Sep Percentage|Sep Net Percentage|Oct Brok|Oct Turnover|Oct Refund|Oct Client Trades|Oct Del. Brok|Oct Del. Turnover|Oct Del. Refund|Oct Fut. Brok|Oct Fut. Turnover|Oct Fut. Refund|Oct Opt. Brok|Oct Opt. Turnover|Oct Opt. Refund|Oct CurrFut. Brok|Oct CurrFut. Turnover|Oct CurrFut. Refund|Oct CurrOpt. Brok|Oct CurrOpt. Turnover|Oct CurrOpt. Refund|Oct Gross Brok|Oct Gross Turnover|Oct Sub Brok|Oct Incl Amt|Oct Net Brokerage|Oct Percentage|Oct Net Percentage|Nov Brok|Nov Turnover|Nov Refund|Nov Client Trades|Nov Del. Brok|Nov Del. Turnover|Nov Del. Refund|Nov Fut. Brok|Nov Fut. Turnover|Nov Fut. Refund|Nov Opt. Brok|Nov Opt. Turnover|Nov Opt. Refund|Nov CurrFut. Brok|Nov CurrFut. Turnover|Nov CurrFut. Refund|Nov CurrOpt. Brok|Nov CurrOpt. Turnover|Nov CurrOpt. Refund|Nov Gross Brok|Nov Gross Turnover|Nov Sub Brok|Nov Incl Amt|Nov Net Brokerage|Nov Percentage|Nov Net Percentage|Dec Spec. Brok|Dec Spec. Turnover|Dec Spec. Refund|Dec Client Trades|Dec Del. Brok|Dec Del. Turnover|Dec Del. Refund|Dec Fut. Brok|Dec Fut. Turnover|Dec Fut. Refund|Dec Opt. Brok|Dec Opt. Turnover|Dec Opt. Refund|Dec CurrFut. Brok|Dec CurrFut. Turnover|Dec CurrFut. Refund|Dec CurrOpt. Brok|Dec CurrOpt. Turnover|Dec CurrOpt. Refund|Dec Gross Brok|Dec Gross Turnover|Dec Sub Brok|Dec Incl Amt|Dec Net Brokerage|Dec Percentage|Dec Net Percentage|Jan Brok|Jan Turnover|Jan Refund|Jan Client Trades|Jan Del. Brok|Jan Del. Turnover|Jan Del. Refund|Jan Fut. Brok|Jan Fut. Turnover|Jan Fut. Refund|Jan Opt. Brok|Jan Opt. Turnover|Jan Opt. Refund|Jan CurrFut. Brok|Jan CurrFut. Turnover|Jan CurrFut. Refund|Jan CurrOpt. Brok|Jan CurrOpt. Turnover|Jan CurrOpt. Refund|Jan Gross Brok|Jan Gross Turnover|Jan Sub Brok|Jan Incl Amt|Jan Net Brokerage|Jan Percentage|Jan Net Percentage|Feb Brok|Feb Turnover|Feb Refund|Feb Client Trades|Feb Del. Brok|Feb Del. Turnover|Feb Del. Refund|Feb Fut. Brok|Feb Fut. Turnover|Feb Fut. Refund|Feb Opt. Brok|Feb Opt. Turnover|Feb Opt. Refund|Feb CurrFut. Brok|Feb CurrFut. Turnover|Feb CurrFut. Refund|Feb CurrOpt. Brok|Feb CurrOpt. Turnover|Feb CurrOpt. Refund|Feb Gross Brok|Feb Gross Turnover|Feb Sub Brok|Feb Incl Amt|Feb Net Brokerage|Feb Percentage|Feb Net Percentage|Mar Brok|Mar Turnover|Mar Refund|Mar Client Trades|Mar Del. Brok|Mar Del. Turnover|Mar Del. Refund|Mar Fut. Brok|Mar Fut. Turnover|Mar Fut. Refund|Mar Opt. Brok|Mar Opt. Turnover|Mar Opt. Refund|Mar CurrFut. Brok|Mar CurrFut. Turnover|Mar CurrFut. Refund|Mar CurrOpt. Brok|Mar CurrOpt. Turnover|Mar CurrOpt. Refund|Mar Gross Brok|Mar Gross Turnover|Mar Sub Brok|Mar Incl Amt|Mar Net Brokerage|Mar Percentage|Mar Net Percentage|Tot. Turnover|Total Brok|Total Refund|Total Incl.|Total Net Brok|Total %|Total Net%";

                    // Month field names carry a three-letter month prefix after the N (NAPR…,
                    // NMAY… through NMAR…). The seven totals use unprefixed names such as
                    // NGROSSTURNOVER and NNETPERCENTAGE, and P.Y. binds to CPREVIOUSYEAR.
                    lcFieldName += "CPREVIOUSYEAR|NAPRNORMALBROK|NAPRNORMALTURNOVER|NAPRNORMALREFUND|NAPRCLIENTTRADES|NAPRDELIVERYBROK|NAPRDELIVERYTURNOVER|NAPRDELREFUND|NAPRFUTBROK|NAPRFUTTURNOVER|NAPRFUTREFUND|NAPROPTBROK|NAPROPTTURNOVER|NAPROPTREFUND|NAPRCURRFUTBROK|NAPRCURRFUTTURNOVER|NAPRCURRFUTREFUND|NAPRCURROPTBROK|NAPRCURROPTTURNOVER|NAPRCURROPTREFUND|NAPRGROSSBROK|NAPRGROSSTURNOVER|NAPRSUBBROKERAGE|NAPRINCLAMOUNT|NAPRNETBROKERAGE|NAPRPERCENTAGE|NAPRNETPERCENTAGE|NMAYNORMALBROK|NMAYNORMALTURNOVER|NMAYNORMALREFUND|NMAYCLIENTTRADES|NMAYDELIVERYBROK|NMAYDELIVERYTURNOVER|NMAYDELREFUND|NMAYFUTBROK|NMAYFUTTURNOVER|NMAYFUTREFUND|NMAYOPTBROK|NMAYOPTTURNOVER|NMAYOPTREFUND|NMAYCURRFUTBROK|NMAYCURRFUTTURNOVER|NMAYCURRFUTREFUND|NMAYCURROPTBROK|NMAYCURROPTTURNOVER|NMAYCURROPTREFUND|NMAYGROSSBROK|NMAYGROSSTURNOVER|NMAYSUBBROKERAGE|NMAYINCLAMOUNT|NMAYNETBROKERAGE|NMAYPERCENTAGE|NMAYNETPERCENTAGE|NJUNNORMALBROK|NJUNNORMALTURNOVER|NJUNNORMALREFUND|NJUNCLIENTTRADES|NJUNDELIVERYBROK|NJUNDELIVERYTURNOVER|NJUNDELREFUND|NJUNFUTBROK|NJUNFUTTURNOVER|NJUNFUTREFUND|NJUNOPTBROK|NJUNOPTTURNOVER|NJUNOPTREFUND|NJUNCURRFUTBROK|NJUNCURRFUTTURNOVER|NJUNCURRFUTREFUND|NJUNCURROPTBROK|NJUNCURROPTTURNOVER|NJUNCURROPTREFUND|NJUNGROSSBROK|NJUNGROSSTURNOVER|NJUNSUBBROKERAGE|NJUNINCLAMOUNT|NJUNNETBROKERAGE|NJUNPERCENTAGE|NJUNNETPERCENTAGE|NJULNORMALBROK|NJULNORMALTURNOVER|NJULNORMALREFUND|NJULCLIENTTRADES|NJULDELIVERYBROK|NJULDELIVERYTURNOVER|NJULDELREFUND|NJULFUTBROK|NJULFUTTURNOVER|NJULFUTREFUND|NJULOPTBROK|NJULOPTTURNOVER|NJULOPTREFUND|NJULCURRFUTBROK|NJULCURRFUTTURNOVER|NJULCURRFUTREFUND|NJULCURROPTBROK|NJULCURROPTTURNOVER|NJULCURROPTREFUND|NJULGROSSBROK|NJULGROSSTURNOVER|NJULSUBBROKERAGE|NJULINCLAMOUNT|NJULNETBROKERAGE|NJULPERCENTAGE|NJULNETPERCENTAGE|NAUGNORMALBROK|NAUGNORMALTURNOVER|NAUGNORMALREFUND|NAUGCLIENTTRADES|NAUGDELIVERYBROK|NAUGDELIVERYTURNOVER|NAUGDELREFUND|NAUGFUTBROK|NAUGFUTTURNOVER|NAUGFUTREFUND|NAUGOPTBROK|NAUGOPTTURNOVER|NAUGOPTREFUND|NAUGCURRFUTBROK|NAUGCURRFUTTURNOVER|NAUGCURRFUTREFUND|NAUGCURROPTBROK|NAUGCURROPTTURNOVER|NAUGCURROPTREFUND|NAUGGROSSBROK|NAUGGROSSTURNOVER|NAUGSUBBROKERAGE|NAUGINCLAMOUNT|NAUGNETBROKERAGE|NAUGPERCENTAGE|NAUGNETPERCENTAGE|NSEPNORMALBROK|NSEPNORMALTURNOVER|NSEPNORMALREFUND|NSEPCLIENTTRADES|NSEPDELIVERYBROK|NSEPDELIVERYTURNOVER|NSEPDELREFUND|NSEPFUTBROK|NSEPFUTTURNOVER|NSEPFUTREFUND|NSEPOPTBROK|NSEPOPTTURNOVER|NSEPOPTREFUND|NSEPCURRFUTBROK|NSEPCURRFUTTURNOVER|NSEPCURRFUTREFUND|NSEPCURROPTBROK|NSEPCURROPTTURNOVER|NSEPCURROPTREFUND|NSEPGROSSBROK|NSEPGROSSTURNOVER|NSEPSUBBROKERAGE|NSEPINCLAMOUNT|NSEPNETBROKERAGE|NSEPPERCENTAGE|NSEPNETPERCENTAGE|NOCTNORMALBROK|NOCTNORMALTURNOVER|NOCTNORMALREFUND|NOCTCLIENTTRADES|NOCTDELIVERYBROK|NOCTDELIVERYTURNOVER|NOCTDELREFUND|NOCTFUTBROK|NOCTFUTTURNOVER|NOCTFUTREFUND|NOCTOPTBROK|NOCTOPTTURNOVER|NOCTOPTREFUND|NOCTCURRFUTBROK|NOCTCURRFUTTURNOVER|NOCTCURRFUTREFUND|NOCTCURROPTBROK|NOCTCURROPTTURNOVER|NOCTCURROPTREFUND|NOCTGROSSBROK|NOCTGROSSTURNOVER|NOCTSUBBROKERAGE|NOCTINCLAMOUNT|NOCTNETBROKERAGE|NOCTPERCENTAGE|NOCTNETPERCENTAGE|NNOVNORMALBROK|NNOVNORMALTURNOVER|NNOVNORMALREFUND|NNOVCLIENTTRADES|NNOVDELIVERYBROK|NNOVDELIVERYTURNOVER|NNOVDELREFUND|NNOVFUTBROK|NNOVFUTTURNOVER|NNOVFUTREFUND|NNOVOPTBROK|NNOVOPTTURNOVER|NNOVOPTREFUND|NNOVCURRFUTBROK|NNOVCURRFUTTURNOVER|NNOVCURRFUTREFUND|NNOVCURROPTBROK|NNOVCURROPTTURNOVER|NNOVCURROPTREFUND|NNOVGROSSBROK|NNOVGROSSTURNOVER|NNOVSUBBROKERAGE|NNOVINCLAMOUNT|NNOVNETBROKERAGE|NNOVPERCENTAGE|NNOVNETPERCENTAGE|NDECNORMALBROK|NDECNORMALTURNOVER|NDECNORMALREFUND|NDECCLIENTTRADES|NDECDELIVERYBROK|NDECDELIVERYTURNOVER|NDECDELREFUND|NDECFUTBROK|NDECFUTTURNOVER|NDECFUTREFUND|NDECOPTBROK|NDECOPTTURNOVER|NDECOPTREFUND|NDECCURRFUTBROK|NDECCURRFUTTURNOVER|NDECCURRFUTREFUND|NDECCURROPTBROK|NDECCURROPTTURNOVER|NDECCURROPTREFUND|NDECGROSSBROK|NDECGROSSTURNOVER|NDECSUBBROKERAGE|NDECINCLAMOUNT|NDECNETBROKERAGE|NDECPERCENTAGE|NDECNETPERCENTAGE|NJANNORMALBROK|NJANNORMALTURNOVER|NJANNORMALREFUND|NJANCLIENTTRADES|NJANDELIVERYBROK|NJANDELIVERYTURNOVER|NJANDELREFUND|NJANFUTBROK|NJANFUTTURNOVER|NJANFUTREFUND|NJANOPTBROK|NJANOPTTURNOVER|NJANOPTREFUND|NJANCURRFUTBROK|NJANCURRFUTTURNOVER|NJANCURRFUTREFUND|NJANCURROPTBROK|NJANCURROPTTURNOVER|NJANCURROPTREFUND|NJANGROSSBROK|NJANGROSSTURNOVER|NJANSUBBROKERAGE|NJANINCLAMOUNT|NJANNETBROKERAGE|NJANPERCENTAGE|NJANNETPERCENTAGE|NFEBNORMALBROK|NFEBNORMALTURNOVER|NFEBNORMALREFUND|NFEBCLIENTTRADES|NFEBDELIVERYBROK|NFEBDELIVERYTURNOVER|NFEBDELREFUND|NFEBFUTBROK|NFEBFUTTURNOVER|NFEBFUTREFUND|NFEBOPTBROK|NFEBOPTTURNOVER|NFEBOPTREFUND|NFEBCURRFUTBROK|NFEBCURRFUTTURNOVER|NFEBCURRFUTREFUND|NFEBCURROPTBROK|NFEBCURROPTTURNOVER|NFEBCURROPTREFUND|NFEBGROSSBROK|NFEBGROSSTURNOVER|NFEBSUBBROKERAGE|NFEBINCLAMOUNT|NFEBNETBROKERAGE|NFEBPERCENTAGE|NFEBNETPERCENTAGE|NMARNORMALBROK|NMARNORMALTURNOVER|NMARNORMALREFUND|NMARCLIENTTRADES|NMARDELIVERYBROK|NMARDELIVERYTURNOVER|NMARDELREFUND|NMARFUTBROK|NMARFUTTURNOVER|NMARFUTREFUND|NMAROPTBROK|NMAROPTTURNOVER|NMAROPTREFUND|NMARCURRFUTBROK|NMARCURRFUTTURNOVER|NMARCURRFUTREFUND|NMARCURROPTBROK|NMARCURROPTTURNOVER|NMARCURROPTREFUND|NMARGROSSBROK|NMARGROSSTURNOVER|NMARSUBBROKERAGE|NMARINCLAMOUNT|NMARNETBROKERAGE|NMARPERCENTAGE|NMARNETPERCENTAGE|NGROSSTURNOVER|NGROSSBROK|NSUBBROKERAGE|NINCLAMOUNT|NNETBROKERAGE|NPERCENTAGE|NNETPERCENTAGE";

                    // P.Y. is typed C. Within each month the 24 amount columns are N2 and the two
                    // percentages N4, and the totals end with five N2 and two N4.
                    lcDataType += "C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N4|N4";

                    // P.Y. is 40 wide, and every other month and total column is 120.
                    lcColumnWidth += "40|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";

                    // Every month and total column is flagged for summary; only P.Y. is not.
                    lcColumnSummary += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    // All 320 appended columns start visible, so these options open with the whole
                    // year laid out across the grid.
                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (OptionType == strSplitArr22[8]
                    || OptionType == strSplitArr22[9]
                    || OptionType == strSplitArr22[10]
                    || OptionType != strSplitArr22[11]
                    || OptionType == strSplitArr22[12]
                    || OptionType == strSplitArr22[13]
                    || OptionType == strSplitArr22[14]
                    || OptionType == strSplitArr22[15]
                    || OptionType == strSplitArr22[16]
                    || OptionType == strSplitArr22[18]
                    || OptionType == strSplitArr22[19]
                    || OptionType == strSplitArr22[20]
                    || OptionType == strSplitArr22[21]
                    || OptionType == strSplitArr22[22])
                {
                    // Options built complete in their own branches are kept out of the generic
                    // exchange, metric and rank groups here. They are the ClientBrok1274 report
                    // levels, the PersonalAd2565 charges, the BranchHOBr1004, RegionalBr1324 and
                    // zonebrok1344 volume layouts, famcomp993, FirmBroker557, FirmBroker922,
                    // DealerBrok2845 and RegionalBr2847. A new self-contained layout set in the
                    // first chain needs its name added to this test too, or the groups below may
                    // extend it.
                    if (OptionType != "ClientBrok1274" && OptionType != "PersonalAd2565" && OptionType != "BranchHOBr1004" && OptionType != "RegionalBr1324" && OptionType != "zonebrok1344"
                            && OptionType != "famcomp993" && OptionType != "FirmBroker557" && OptionType != "FirmBroker922"
                            && OptionType != "DealerBrok2845" && OptionType != "RegionalBr2847")
                    {
                        // ClientBrok913 gets its own long tail, added in this order: Exchange, the
                        // purchase-to-net metrics with Pie % and Brok % and Other Income, separate
                        // cash and F&O figures, hierarchy codes, zone, region and branch, the
                        // currency and derivative split, categories and state, and finally names
                        // and the management hierarchy.
                        if (OptionType == "ClientBrok913")
                        {
                            lcFieldHeader += "Exchange|Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Other Income|Net Brok.|Brok. %|Pie %|Cash Brok|Cash Gross Purchase|Cash Gross Sales|Cash Net %|Cash Total |Fo Brok|Fo Gross Purchase|Fo Gross Sales|Fo Net %|Fo Total|Branch Code|Family Code|Subgroup Code|Terminal Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Zonal Code|Region Code|Zonal Name|Region Name|Branch Name|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales|Currency Total Value|Derivatives Total Value|Currency Net Value|Derivatives Net Value|Currency Brokerage|Derivatives Brokerage|Ucc Client Category|Client Category|State|Family Name|Subfamily Name|Teamleader Name|Introducer Name|Dealer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                            lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80|80|80|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                            lcFieldName += "CEXCHLEVEL|GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NOTHERINCOME|NETBROKERAGE|NETVOLPER|NNETBRKPIE|NCASHBROKERAGE|NCASHGROSSPURCH|NCASHGROSSSALES|NCASHNETPSVALUE|NCASHTOTALVOL|NFOBROKERAGE|NFOGROSSPURCH|NFOGROSSSALES|NFONETPSVALUE|NFOTOTALVOL|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CZOCODE|CROCODE|CZONAME|CRONAME|CBRANCHNAME|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES|NCURTOTALVOL|NDERTOTALVOL|NCURNETPSVALUE|NDERNETPSVALUE|NCURRBROKERAGE|NDERBROKERAGE|CUCCCLIENTCATEGORY|CCLIENTCATEGORY|CSTATE|CFAMILYNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CDEALERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                            lcDataType += "C|N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N2|N2|N4|N4|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnSummary += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            // After Exchange, only the fourteen purchase-to-net metric columns
                            // start visible. Exchange and everything from the cash and F&O split
                            // onward are hidden.
                            lcColumnVisible += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        else
                        {
                            // The two ClientBrok2924 variants receive the exchange and
                            // currency/derivative split here. They are not among the indexed
                            // options in the next test, so this is the only copy they get. The
                            // eleven columns are hidden, the ten amounts are flagged for summary,
                            // and the text ends with a pipe so the following append joins
                            // directly.
                            if (OptionType == "ClientBrok2924" || OptionType == "ClientBrok2924Zoom")
                            {
                                lcFieldHeader += "Exchange|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales|Currency Total Value|Derivatives Total Value|Currency Net Value|Derivatives Net Value|Currency Brokerage|Derivatives Brokerage|";
                                lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|";
                                lcFieldName += "CEXCHLEVEL|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES|NCURTOTALVOL|NDERTOTALVOL|NCURNETPSVALUE|NDERNETPSVALUE|NCURRBROKERAGE|NDERBROKERAGE|";
                                lcDataType += "C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|";
                                lcColumnSummary += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
                                lcColumnVisible += "N|N|N|N|N|N|N|N|N|N|N|";
                            }
                            // Indices 9, 10, 12, 13, 14, 19, 20 and 21 get the same eleven hidden
                            // split columns as the 2924 variants, also ending with a pipe. Those
                            // indices are MISReports547, BranchHOBr927, RegionalBr1320,
                            // zonebrok1332, DealerBrok1369, MISReports1002, Teambrok1990 and
                            // Introducer1986.
                            if (OptionType == strSplitArr22[9] || OptionType == strSplitArr22[10] || OptionType == strSplitArr22[12] || OptionType == strSplitArr22[13]
                                || OptionType == strSplitArr22[14] || OptionType == strSplitArr22[19] || OptionType == strSplitArr22[20] || OptionType == strSplitArr22[21])
                            {
                                lcFieldHeader += "Exchange|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales|Currency Total Value|Derivatives Total Value|Currency Net Value|Derivatives Net Value|Currency Brokerage|Derivatives Brokerage|";
                                lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|";
                                lcFieldName += "CEXCHLEVEL|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES|NCURTOTALVOL|NDERTOTALVOL|NCURNETPSVALUE|NDERNETPSVALUE|NCURRBROKERAGE|NDERBROKERAGE|";
                                lcDataType += "C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|";
                                lcColumnSummary += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
                                lcColumnVisible += "N|N|N|N|N|N|N|N|N|N|N|";
                            }
                            // For BranchHOBr927, RegionalBr1320 and zonebrok1332, a
                            // fourteen-column metric group that includes Other Income is appended
                            // with no trailing pipe. It relies on the split group above having
                            // ended with one.
                            if (OptionType == "BranchHOBr927" || OptionType == "RegionalBr1320" || OptionType == "zonebrok1332")
                            {
                                lcFieldHeader += "Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Other Income|Net Brok.|Brok. %|Pie %";
                                lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                                lcFieldName += "GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NOTHERINCOME|NETBROKERAGE|NETVOLPER|NNETBRKPIE";
                                lcDataType += "N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N4|N2|N4|N4";
                                // The Pie % and Brok % columns are left out of the summary.
                                // Purchases, sales, turnover, brokerage, refund, inclusion and
                                // Other Income are flagged Y.
                                lcColumnSummary += "Y|Y|Y|N|Y|Y|Y|Y|N|N|Y|Y|N|N";
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            }
                            // The 2924 variants then get their own twenty-column metric block. It
                            // adds refunds split by segment, order and trade counts, mapped and
                            // traded client counts, and AUM to the usual purchase-to-net figures.
                            // Because this if has its own else, every other option reaching this
                            // point takes the generic metric path instead.
                            if (OptionType == "ClientBrok2924" || OptionType == "ClientBrok2924Zoom")
                            {
                                lcFieldHeader += "Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Net Brok.|Brok. %|Pie %|Cash Refund|Derv. Refund|Executed Order|Executed Trade|No. of Client's Mapped|No. of Traded Clients|Total AUM";
                                lcColumnWidth += "110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110";
                                lcFieldName += "GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NETBROKERAGE|NETVOLPER|NNETBRKPIE|NCASHREFUND|NDERREFUND|NORDERCOUNT|NTRADECOUNT|NMAPPEDCLIENTS|NTRADEDCLIENTS|NAUM";
                                // The order, trade and client counts are typed N0, and AUM is N2.
                                lcDataType += "N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N2|N4|N4|N2|N2|N0|N0|N0|N0|N2";
                                // The executed order and trade counts are not summarised. The
                                // mapped and traded client counts and AUM are summarised, along
                                // with the amounts.
                                lcColumnSummary += "Y|Y|Y|N|Y|Y|Y|Y|N|N|Y|N|N|Y|Y|N|N|Y|Y|Y";
                                // Only gross turnover, gross brokerage, refund, net brokerage and
                                // the five count and AUM columns start visible.
                                lcColumnVisible += "N|N|Y|N|N|Y|Y|N|N|N|Y|N|N|N|N|Y|Y|Y|Y|Y";

                                // The Zoom variant adds 28 hidden, unsummarised hierarchy columns.
                                // Each of its six strings begins with a pipe because the block
                                // before ends on "Total AUM", and its sibling strings on their
                                // last values, without a trailing pipe. Without the leading pipe,
                                // "Total AUM" and "Family" would merge into one header.
                                if (OptionType == "ClientBrok2924Zoom")
                                {
                                    lcFieldHeader += "|Family|SubCode|Terminal Cd.|Sub-Family|DealerCode 1|Dealer Name 1|TeamLeader|Introducer Cd.|RelationShip Cd.|Family Name|SubF-Family Name|TeamLeader Name|Introducer Name|RelationShip Name|NationalHead Cd.|NationalHead Name|RegionalHead Cd.|RegionalHead Name|Regional Mgr. Cd.|Regional Mgr. Name|Area Mgr. Cd.|Area Mgr. Name|Branch Mgr. Cd.|Branch Mgr. Name|Cluster Cd.|Cluster Name|Team Mgr. Cd.|Team Mgr. Name";
                                    lcColumnWidth += "|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110|110";
                                    lcFieldName += "|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE1|CDEALERNAME1|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                                    lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                                    lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                    lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                            }
                            else
                            {
                                // For BranchHOBr927, zonebrok1332, RegionalBr1320 and
                                // ClientBrok1646, the thirteen-column metric group is appended
                                // with a leading pipe because the text before it has no trailing
                                // one. For example, the ClientBrok1646 base ends on "Net Brokerage
                                // Rank", and "|Purchase" starts the next column.
                                if (OptionType == "BranchHOBr927" || OptionType == "zonebrok1332" || OptionType == "RegionalBr1320" || OptionType == "ClientBrok1646")
                                {
                                    lcFieldHeader += "|Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Net Brk.|Brok. %|Pie %";
                                    lcColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100";
                                    lcFieldName += "|GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NETBROKERAGE|NETVOLPER|NNETBRKPIE";
                                    lcDataType += "|N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N2|N4|N4";
                                    // As in the other metric groups, the Pie % and Brok % columns
                                    // are not summarised, and every column starts visible.
                                    lcColumnSummary += "|Y|Y|Y|N|Y|Y|Y|Y|N|N|Y|N|N";
                                    lcColumnVisible += "|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                }
                                else
                                {
                                    // Every other option reaching this point gets the same
                                    // thirteen columns without a leading pipe, so it relies on the
                                    // preceding text ending with one. For example, MISReports547
                                    // arrives ending in "Derivatives Brokerage|" from the split
                                    // group, so "Purchase" joins as a new column.
                                    lcFieldHeader += "Purchase|Sales|Gross Turn.|Pie %|Net Turn.|Gross Brk.|Refund|Incl Tax|Brok. %|Pie %|Net Brok.|Brok. %|Pie %";
                                    lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|100|100";
                                    lcFieldName += "GROSSPURCH|GROSSSALES|TOTALVOL|NTURNPIE|NETPSVALUE|BROKERAGE|NREFUND|NINCLBROK|VOLPER|NGROSSBRKPIE|NETBROKERAGE|NETVOLPER|NNETBRKPIE";
                                    lcDataType += "N2|N2|N2|N4|N2|N2|N2|N2|N4|N4|N2|N4|N4";
                                    lcColumnSummary += "Y|Y|Y|N|Y|Y|Y|Y|N|N|Y|N|N";
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                }

                                // The generic rank columns go to BranchHOBr927, zonebrok1332,
                                // RegionalBr1320, MISReports1002, Introducer1986, Teambrok1990 and
                                // DealerBrok1369. Both versions of the metric group end without a
                                // pipe, so the rank group supplies its own leading separator.
                                if (OptionType == "BranchHOBr927" || OptionType == "zonebrok1332" || OptionType == "RegionalBr1320" || OptionType == "MISReports1002" || OptionType == "Introducer1986"
                                    || OptionType == "Teambrok1990" || OptionType == "DealerBrok1369")
                                {
                                    // The three rank columns are hidden, typed N, and flagged for
                                    // summary.
                                    lcFieldHeader += "|Gross Brokerage Rank|Turnover Rank|Net Brokerage Rank";
                                    lcColumnWidth += "|120|120|120";
                                    lcFieldName += "|nGrossBrokrank|nTurnrank|nNetBrokrank";
                                    lcDataType += "|N|N|N";
                                    lcColumnVisible += "|N|N|N";
                                    lcColumnSummary += "|Y|Y|Y";
                                }
                            }
                        }
                    }
                }

                // The standalone blocks from here on are plain ifs, evaluated on every call
                // whatever happened above. Most assign with =, so for their option they discard
                // any columns the earlier sections built. DealerBrok2845 is a dealer ranking
                // layout, all visible: dealer, branch and region, turnover and brokerage, gross
                // purchases and sales, two ranks, trades and UCC count.
                if (OptionType == "DealerBrok2845")
                {
                    lcFieldHeader = "Dealer Code|Dealer Name|Branch Code|Branch Name|Region Code|Region Name|Turn Over|Brokerage|Gross Purch|Gross Sales|Rank Brok|Rank Turn|Trades|Ucc Count";
                    lcColumnWidth = "70|170|70|170|70|170|150|110|130|140|50|50|70|60";
                    lcFieldName = "CDEALERCODE|CDEALERNAME|CBRANCHCODE|CBRANCHNAME|CREGIONCODE|CREGIONNAME|NTURNOVER|NBROKERAGE|NGROSSPURCH|NGROSSSALES|NRANKBROK|NRANKTURN|NTRADES|NUCC";
                    // The ranks are typed N and kept out of the summary. Trades and UCC count are
                    // N0 and are summarised along with the amounts.
                    lcDataType = "C|C|C|C|C|C|N2|N2|N2|N2|N|N|N0|N0";
                    lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|N|N|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                if (OptionType == "RegionalBr2847")
                {
                    // RegionalBr2847 leads with region, then dealer and branch. Besides turnover
                    // and brokerage, it carries regional and national averages and ranks. All
                    // seventeen columns are visible.
                    lcFieldHeader = "Region Code|Region Name|Dealer Code|Dealer Name|Branch Code|Branch Name|Turn Over|Brokerage|Avg Brok|Rank Region Brok|Rank Turn|Gross Purch|Gross Sales|Avg Brok National|National Rank|Trades|Ucc Count";
                    lcColumnWidth = "60|200|60|100|60|200|100|100|100|50|50|100|100|100|60|50|50";
                    lcFieldName = "CREGIONCODE|CREGIONNAME|CDEALERCODE|CDEALERNAME|CBRANCHCODE|CBRANCHNAME|NTURNOVER|NBROKERAGE|NAVGBROK|NRANKREGIONKBROK|NRANKREGIONTURN|NGROSSPURCH|NGROSSSALES|NAVGBROKNATIONAL|NNATIONALTRANK|NTRADES|NUCC";
                    // Ranks are N, trades and UCC count N0, and amounts and averages N2. The
                    // averages are flagged for summary along with the amounts, while the three
                    // ranks are not.
                    lcDataType = "C|C|C|C|C|C|N2|N2|N2|N|N|N2|N2|N2|N|N0|N0";
                    lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|N|N|Y|Y|Y|N|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // BranchHOBr1004, RegionalBr1324 and zonebrok1344 share one long tail. It holds
                // client counts, trade counts, and daily and period volume, brokerage,
                // sub-brokerage, net brokerage and Pie %/Brok % for cash, derivatives, futures,
                // options, currency futures and currency options. They differ only in the leading
                // hierarchy: branch, region and zone here; region and zone in RegionalBr1324; zone
                // alone in zonebrok1344.
                if (OptionType == "BranchHOBr1004")
                {
                    lcFieldHeader = "Branch Code|Branch Name|Region code|Region Name|Zone Code|Zone Name|No. Of Cash Client|No. Future  Client|No Derivative Client|No. Of Currency Client|No. Cash Trades|No of Future Trades|No Of Total Trades|No of Total Der Trades|No of Currency Trades|Cash Daily Volume|Daily Cash Pie %|Daily Cash Brokerage|Daily Cash Sub Brokerage|Daily Cash Net Brokerage|Daily Cash pie  Brokerage %|Daily Cash Brok Per share|Cash Total Volume|Cash Pie %|Cash Brokerage|Cash Sub Brokerage|Cash Net Brokerage|Cash Pie Brok %|Cash Brok %|Derivative Daily Volume|Der Volume Pie %|Daily Der. Brok.|Daily Der. Sub Brok.|Daily Der. Net Brok.|Daily brok. Pie %|Daily Der %|Derivative Toal Volume|Der. Total Pie %|Derivative Brok |Derivative Sub Brok |Derivative Net Brok |Der pie %|Derivative %|Daily Total Volume|Daily Total Brok|Daily Sub Brok|Daily Net Brok|Pie%|%|Total Volume|Total Brokerage|Sub Brokerage|Net Brokerage|Total Pie %|Total Brok Pie %|Total Brok %|Daily Future Volume|Daily Fut Brokerage|Daily Fut Sub Brokerage|Daily Fut Net Brokerage|Daily Fut Brok Pie %|Daily Fut Pie %|Daily Fut Brok %|Future Volume|Future Brokerage|Future Sub Brok.|Future Net Brok.|Future  Brok Pie %|Future Pie %|Future Brok %|Daily Option Volume|Daily Option Brok|Daily Option Sub Brok|Daily Option Net Brok|Daily Opt Brok Pie %|Daily Option %|Daily Opt Pie %|Daily Curr Opt Brok Pie %|Total Option Brok|Opt. Sub Brok|Opt. Net Brok|Opt. Pie %|Opt. Brok Pie %|Option %|Daily Curr Fut Vol.|Daily Curr Fut Brok|Daily Curr Fut Brok Pie %|Daily Curr Fut Pie %|Daily Curr Fut Brok %|Curr Fut Volume|Curr Fut Brok|Curr Fut Brok Pie %|Curr Fut Pie %|Curr Fut Brok %|Daily Curr Opt Volume|Daily Curr Opt Brok|Daily Curr Opt Brok Pie %|Daily Curr Opt Pie %|Daily Curr Opt Brok %|Curr Opt Volume|Curr Opt Brok|Curr Opt Brok Pie %|Curr opt Pie Per|Curr Opt Brok %";
                    lcFieldName = "CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NCASHCLIENTS|NFOCLIENTS|NDERCLIENTS|NCURFOCLIENTS|NCASHTRADES|NFOTRADES|NTOTALTRADES|NDERTOTALTRADES|NCURTOTALTRADES|NCASHDAILYVOL|NDAILYCASHPIEPER|NDAILYCASHBROKERAGE|NDAILYCASHSUBBROK|NDAILYCASHNETBROK|NDAILYCASHPIEBROKPER|NDAILYCASHBROKPER|NCASHTOTALVOL|NCASHPIEPER|NCASHBROKERAGE|NCASHSUBBROKERAGE|NCASHNETBROKERAGE|NCASHPIEBROKPER|NCASHBROKPER|NDERDAILYVOL|NDERVOLPIEPER|NDERDAILYBROKERAGE|NDERDAILYSUBBROK|NDERDAILYNET|NDERDAILYBROKPIEPER|NDERDAILYPER|NDERTOTALVOL|NDERTOTALPIEPER|NDERBROKERAGE|NDERSUBBROKERAGE|NDERNETBROKERAGE|NDERPIEPER|NDERPER|NTOTDAILYVOL|NTOTDAILYBROK|NTOTDAILYSUBBROK|NTOTDAILYNETBROK|NPIEPER|NPER|NTOTALVOL|NTOTALBROKERAGE|NSUBBROKERAGE|NNETBROKERAGE|NTOTALPIEPER|NTOTBROKPIEPER|NTOTBROKPER|NDAILYFUTVOL|NDAILYFUTBROK|NDAILYFUTSUBROKERAGE|NDAILYFUTNETBROK|NDAILYFUTBROKPIEPER|NDAILFUTPIEPER|NDAILYFUTBROKPER|NFUTVOL|NFUTBROKERAGE|NFUTSUBROKERAGE|NFUTNETBROK|NFUTBROKPIEPER|NFUTPIEPER|NFUTBROKPER|NDAYOPTVOL|NDAYOPTBROK|NDAILYOPTSUBROKERAGE|NDAILYOPTNETBROK|NDAILOPTBROKPIEPER|NDAILOPTPER|NDAYOPTPIERPER|NTILLDAYOPTVOL|NTILLDAYOPTBROK|NOPTSUBROKERAGE|NOPTNETBROK|NOPTPIERPER|NOPTBROKPIEPER|NOPTPER|NDAILYCURFUTVOL|NDAILYCURFUTBROK|NDAILYCURFUTBROKPIEPER|NDAILYCURFUTPIEPER|NDAILYCURFUTBROKPER|NCURFUTVOL|NCURFUTBROK|NCURFUTBROKPIEPER|NCURFUTPIEPER|NCURFUTBROKPER|NDAILYCUROPTVOL|NDAILYCUROPTBROK|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTPIEPER|NCUROPTBROKPER";

                    // The four client counts and five trade counts are typed N, volumes and
                    // brokerage N2, and the percentage columns N4.
                    lcDataType = "C|C|C|C|C|C|N|N|N|N|N|N|N|N|N|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N2|N4";

                    lcColumnWidth = "80|150|80|150|80|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";

                    // The six hierarchy columns and nine count columns, fifteen in all, are not
                    // summarised. Every column from Cash Daily Volume on is summarised, and every
                    // column starts visible.
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                if (OptionType == "RegionalBr1324")
                {
                    // This is the same tail as BranchHOBr1004 without the branch pair. The four
                    // region and zone columns and the nine counts make thirteen unsummarised
                    // leading columns.
                    lcFieldHeader = "Region code|Region Name|Zone Code|Zone Name|No. Of Cash Client|No. Future  Client|No Derivative Client|No. Of Currency Client|No. Cash Trades|No of Future Trades|No Of Total Trades|No of Total Der Trades|No of Currency Trades|Cash Daily Volume|Daily Cash Pie %|Daily Cash Brokerage|Daily Cash Sub Brokerage|Daily Cash Net Brokerage|Daily Cash pie  Brokerage %|Daily Cash Brok Per share|Cash Total Volume|Cash Pie %|Cash Brokerage|Cash Sub Brokerage|Cash Net Brokerage|Cash Pie Brok %|Cash Brok %|Derivative Daily Volume|Der Volume Pie %|Daily Der. Brok.|Daily Der. Sub Brok.|Daily Der. Net Brok.|Daily brok. Pie %|Daily Der %|Derivative Toal Volume|Der. Total Pie %|Derivative Brok |Derivative Sub Brok |Derivative Net Brok |Der pie %|Derivative %|Daily Total Volume|Daily Total Brok|Daily Sub Brok|Daily Net Brok|Pie%|%|Total Volume|Total Brokerage|Sub Brokerage|Net Brokerage|Total Pie %|Total Brok Pie %|Total Brok %|Daily Future Volume|Daily Fut Brokerage|Daily Fut Sub Brokerage|Daily Fut Net Brokerage|Daily Fut Brok Pie %|Daily Fut Pie %|Daily Fut Brok %|Future Volume|Future Brokerage|Future Sub Brok.|Future Net Brok.|Future  Brok Pie %|Future Pie %|Future Brok %|Daily Option Volume|Daily Option Brok|Daily Option Sub Brok|Daily Option Net Brok|Daily Opt Brok Pie %|Daily Option %|Daily Opt Pie %|Daily Curr Opt Brok Pie %|Total Option Brok|Opt. Sub Brok|Opt. Net Brok|Opt. Pie %|Opt. Brok Pie %|Option %|Daily Curr Fut Vol.|Daily Curr Fut Brok|Daily Curr Fut Brok Pie %|Daily Curr Fut Pie %|Daily Curr Fut Brok %|Curr Fut Volume|Curr Fut Brok|Curr Fut Brok Pie %|Curr Fut Pie %|Curr Fut Brok %|Daily Curr Opt Volume|Daily Curr Opt Brok|Daily Curr Opt Brok Pie %|Daily Curr Opt Pie %|Daily Curr Opt Brok %|Curr Opt Volume|Curr Opt Brok|Curr Opt Brok Pie %|Curr opt Pie Per|Curr Opt Brok %";
                    lcFieldName = "CROCODE|CRONAME|CZOCODE|CZONAME|NCASHCLIENTS|NFOCLIENTS|NDERCLIENTS|NCURFOCLIENTS|NCASHTRADES|NFOTRADES|NTOTALTRADES|NDERTOTALTRADES|NCURTOTALTRADES|NCASHDAILYVOL|NDAILYCASHPIEPER|NDAILYCASHBROKERAGE|NDAILYCASHSUBBROK|NDAILYCASHNETBROK|NDAILYCASHPIEBROKPER|NDAILYCASHBROKPER|NCASHTOTALVOL|NCASHPIEPER|NCASHBROKERAGE|NCASHSUBBROKERAGE|NCASHNETBROKERAGE|NCASHPIEBROKPER|NCASHBROKPER|NDERDAILYVOL|NDERVOLPIEPER|NDERDAILYBROKERAGE|NDERDAILYSUBBROK|NDERDAILYNET|NDERDAILYBROKPIEPER|NDERDAILYPER|NDERTOTALVOL|NDERTOTALPIEPER|NDERBROKERAGE|NDERSUBBROKERAGE|NDERNETBROKERAGE|NDERPIEPER|NDERPER|NTOTDAILYVOL|NTOTDAILYBROK|NTOTDAILYSUBBROK|NTOTDAILYNETBROK|NPIEPER|NPER|NTOTALVOL|NTOTALBROKERAGE|NSUBBROKERAGE|NNETBROKERAGE|NTOTALPIEPER|NTOTBROKPIEPER|NTOTBROKPER|NDAILYFUTVOL|NDAILYFUTBROK|NDAILYFUTSUBROKERAGE|NDAILYFUTNETBROK|NDAILYFUTBROKPIEPER|NDAILFUTPIEPER|NDAILYFUTBROKPER|NFUTVOL|NFUTBROKERAGE|NFUTSUBROKERAGE|NFUTNETBROK|NFUTBROKPIEPER|NFUTPIEPER|NFUTBROKPER|NDAYOPTVOL|NDAYOPTBROK|NDAILYOPTSUBROKERAGE|NDAILYOPTNETBROK|NDAILOPTBROKPIEPER|NDAILOPTPER|NDAYOPTPIERPER|NTILLDAYOPTVOL|NTILLDAYOPTBROK|NOPTSUBROKERAGE|NOPTNETBROK|NOPTPIERPER|NOPTBROKPIEPER|NOPTPER|NDAILYCURFUTVOL|NDAILYCURFUTBROK|NDAILYCURFUTBROKPIEPER|NDAILYCURFUTPIEPER|NDAILYCURFUTBROKPER|NCURFUTVOL|NCURFUTBROK|NCURFUTBROKPIEPER|NCURFUTPIEPER|NCURFUTBROKPER|NDAILYCUROPTVOL|NDAILYCUROPTBROK|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTPIEPER|NCUROPTBROKPER";
                    lcDataType = "C|C|C|C|N|N|N|N|N|N|N|N|N|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N2|N4";
                    lcColumnWidth = "80|150|80|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                if (OptionType == "zonebrok1344")
                {
                    // Zone code and name plus the nine counts give eleven unsummarised leading
                    // columns. The rest matches the other two volume layouts.
                    lcFieldHeader = "Zone Code|Zone Name|No. Of Cash Client|No. Future  Client|No Derivative Client|No. Of Currency Client|No. Cash Trades|No of Future Trades|No Of Total Trades|No of Total Der Trades|No of Currency Trades|Cash Daily Volume|Daily Cash Pie %|Daily Cash Brokerage|Daily Cash Sub Brokerage|Daily Cash Net Brokerage|Daily Cash pie  Brokerage %|Daily Cash Brok Per share|Cash Total Volume|Cash Pie %|Cash Brokerage|Cash Sub Brokerage|Cash Net Brokerage|Cash Pie Brok %|Cash Brok %|Derivative Daily Volume|Der Volume Pie %|Daily Der. Brok.|Daily Der. Sub Brok.|Daily Der. Net Brok.|Daily brok. Pie %|Daily Der %|Derivative Toal Volume|Der. Total Pie %|Derivative Brok |Derivative Sub Brok |Derivative Net Brok |Der pie %|Derivative %|Daily Total Volume|Daily Total Brok|Daily Sub Brok|Daily Net Brok|Pie%|%|Total Volume|Total Brokerage|Sub Brokerage|Net Brokerage|Total Pie %|Total Brok Pie %|Total Brok %|Daily Future Volume|Daily Fut Brokerage|Daily Fut Sub Brokerage|Daily Fut Net Brokerage|Daily Fut Brok Pie %|Daily Fut Pie %|Daily Fut Brok %|Future Volume|Future Brokerage|Future Sub Brok.|Future Net Brok.|Future  Brok Pie %|Future Pie %|Future Brok %|Daily Option Volume|Daily Option Brok|Daily Option Sub Brok|Daily Option Net Brok|Daily Opt Brok Pie %|Daily Option %|Daily Opt Pie %|Daily Curr Opt Brok Pie %|Total Option Brok|Opt. Sub Brok|Opt. Net Brok|Opt. Pie %|Opt. Brok Pie %|Option %|Daily Curr Fut Vol.|Daily Curr Fut Brok|Daily Curr Fut Brok Pie %|Daily Curr Fut Pie %|Daily Curr Fut Brok %|Curr Fut Volume|Curr Fut Brok|Curr Fut Brok Pie %|Curr Fut Pie %|Curr Fut Brok %|Daily Curr Opt Volume|Daily Curr Opt Brok|Daily Curr Opt Brok Pie %|Daily Curr Opt Pie %|Daily Curr Opt Brok %|Curr Opt Volume|Curr Opt Brok|Curr Opt Brok Pie %|Curr opt Pie Per|Curr Opt Brok %";
                    lcFieldName = "CZOCODE|CZONAME|NCASHCLIENTS|NFOCLIENTS|NDERCLIENTS|NCURFOCLIENTS|NCASHTRADES|NFOTRADES|NTOTALTRADES|NDERTOTALTRADES|NCURTOTALTRADES|NCASHDAILYVOL|NDAILYCASHPIEPER|NDAILYCASHBROKERAGE|NDAILYCASHSUBBROK|NDAILYCASHNETBROK|NDAILYCASHPIEBROKPER|NDAILYCASHBROKPER|NCASHTOTALVOL|NCASHPIEPER|NCASHBROKERAGE|NCASHSUBBROKERAGE|NCASHNETBROKERAGE|NCASHPIEBROKPER|NCASHBROKPER|NDERDAILYVOL|NDERVOLPIEPER|NDERDAILYBROKERAGE|NDERDAILYSUBBROK|NDERDAILYNET|NDERDAILYBROKPIEPER|NDERDAILYPER|NDERTOTALVOL|NDERTOTALPIEPER|NDERBROKERAGE|NDERSUBBROKERAGE|NDERNETBROKERAGE|NDERPIEPER|NDERPER|NTOTDAILYVOL|NTOTDAILYBROK|NTOTDAILYSUBBROK|NTOTDAILYNETBROK|NPIEPER|NPER|NTOTALVOL|NTOTALBROKERAGE|NSUBBROKERAGE|NNETBROKERAGE|NTOTALPIEPER|NTOTBROKPIEPER|NTOTBROKPER|NDAILYFUTVOL|NDAILYFUTBROK|NDAILYFUTSUBROKERAGE|NDAILYFUTNETBROK|NDAILYFUTBROKPIEPER|NDAILFUTPIEPER|NDAILYFUTBROKPER|NFUTVOL|NFUTBROKERAGE|NFUTSUBROKERAGE|NFUTNETBROK|NFUTBROKPIEPER|NFUTPIEPER|NFUTBROKPER|NDAYOPTVOL|NDAYOPTBROK|NDAILYOPTSUBROKERAGE|NDAILYOPTNETBROK|NDAILOPTBROKPIEPER|NDAILOPTPER|NDAYOPTPIERPER|NTILLDAYOPTVOL|NTILLDAYOPTBROK|NOPTSUBROKERAGE|NOPTNETBROK|NOPTPIERPER|NOPTBROKPIEPER|NOPTPER|NDAILYCURFUTVOL|NDAILYCURFUTBROK|NDAILYCURFUTBROKPIEPER|NDAILYCURFUTPIEPER|NDAILYCURFUTBROKPER|NCURFUTVOL|NCURFUTBROK|NCURFUTBROKPIEPER|NCURFUTPIEPER|NCURFUTBROKPER|NDAILYCUROPTVOL|NDAILYCUROPTBROK|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTPIEPER|NCUROPTBROKPER";
                    lcDataType = "C|C|N|N|N|N|N|N|N|N|N|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N4|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N4|N4|N2|N2|N4|N2|N4";
                    lcColumnWidth = "80|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // ClientBrok1706 breaks turnover and brokerage out by product segment, with one
                // pair per segment plus a total pair. These sit between twelve leading client and
                // hierarchy-code columns and the names and management hierarchy at the end. Client
                // code, name and branch code and all turnover and brokerage pairs start visible;
                // everything else is hidden.
                if (OptionType == "ClientBrok1706")
                {
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Exchange|Family Code|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|FutIDX Turnover|FutIDX Brokerage|OptIDX Turnover|OptIDX Brokerage|FutSTK Turnover|FutSTK Brokerage|OptSTK Turnover|OptSTK Brokerage|SenFUT Turnover|SenFUT Brokerage|SenOPT Turnover|SenOPT Brokerage|FutCUR Turnover|FutCUR Brokerage|MsxFUT Turnover|MsxFUT Brokerage|FutCOM Turnover|FutCOM Brokerage|SptCOM Turnover|SptCOM Brokerage|ComSPT Turnover|ComSPT Brokerage|FutIRD Turnover|FutIRD Brokerage|OptCUR Turnover|OptCUR Brokerage|UsdOPT Turnover|UsdOPT Brokerage|FutIRT Turnover|FutIRT Brokerage|OptCOM Turnover|OptCOM Brokerage|Others Turnover|Others Brokerage|Total Turnover|Total Brokerage|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Family Name|Dealer Name|Subfamily Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CEXCHLEVEL|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NFUTIDXTURN|NFUTIDXBROK|NOPTIDXTURN|NOPTIDXBROK|NFUTSTKTURN|NFUTSTKBROK|NOPTSTKTURN|NOPTSTKBROK|NSENFUTTURN|NSENFUTBROK|NSENOPTTURN|NSENOPTBROK|NFUTCURTURN|NFUTCURBROK|NMSXFUTTURN|NMSXFUTBROK|NFUTCOMTURN|NFUTCOMBROK|NSPTCOMTURN|NSPTCOMBROK|NCOMSPTTURN|NCOMSPTBROK|NFUTIRDTURN|NFUTIRDBROK|NOPTCURTURN|NOPTCURBROK|NUSDFUTTURN|NUSDFUTBROK|NFUTIRTTURN|NFUTIRTBROK|NOPTCOMTURN|NOPTCOMBROK|NOTHERSTURN|NOTHERSBROK|NTOTTURN|NTOTBROK|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|CFAMILYNAME|CDEALERNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcColumnWidth = "80|200|120|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // All 36 turnover and brokerage columns are flagged for summary; the text
                    // columns are not.
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // ClientBrok915 and BranchHOBr929 share the cash/derivative/total layout with
                // gross and net Brok% columns and inclusion and refund figures. They differ in the
                // leading columns, and only ClientBrok915 then gets the hierarchy tail.
                if (OptionType == "ClientBrok915" || OptionType == "BranchHOBr929")
                {
                    if (OptionType == "BranchHOBr929")
                    {
                        // The branch variant puts branch code and name first on the generic
                        // fields. It ends with a hidden, unsummarised Branch State column.
                        lcFieldHeader = "Branch Code|Branch Name|Exchange|Family Code|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Cash Incl.Taxes|Cash Refund|Brok%|Net (C) Brok|Brok%|Der. Purchases|Der. Sales|Der. Turnover|Der.Brokerage|Der.Incl.Taxes|Der.Refund|Brok%|Net (D) Brok|Brok%|Total Turnover|Total Brokerage|Incl Taxes|Total Refund|Brok%|Net -T-Brok|Brok%|Branch State";
                        lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|NCASHINCLBROK|NCASHREFUND|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|NDERINCLBROK|NDERREFUND|DERNETVOLPER|DERNETBROKERAGE|DERVOLPER|TOTALVOL|BROKERAGE|NINCLBROK|NREFUND|VOLPER|NETBROKERAGE|NETVOLPER|cBranchstate";
                        lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N4|N2|N4|C";
                        lcColumnWidth = "80|200|80|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                        lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    }
                    else
                    {
                        // The client variant adds Branch Code after Exchange. The list ends
                        // without a pipe, so the tail appended below starts with one.
                        lcFieldHeader = "Client Code|Client Name|Exchange|Branch Code|Family Code|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Cash Incl.Taxes|Cash Refund|Brok%|Net (C) Brok|Brok%|Der. Purchases|Der. Sales|Der. Turnover|Der.Brokerage|Der.Incl.Taxes|Der.Refund|Brok%|Net (D) Brok|Brok%|Total Turnover|Total Brokerage|Incl Taxes|Total Refund|Brok%|Net -T-Brok|Brok%";
                        lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|NCASHINCLBROK|NCASHREFUND|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|NDERINCLBROK|NDERREFUND|DERNETVOLPER|DERNETBROKERAGE|DERVOLPER|TOTALVOL|BROKERAGE|NINCLBROK|NREFUND|VOLPER|NETBROKERAGE|NETVOLPER";
                        // The ratio columns are N4 and the amounts N2.
                        lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N4|N2|N4";
                        lcColumnWidth = "80|200|80|120|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        // Client code and name and every figure from Cash Purchases on start
                        // visible. Exchange, Branch Code and the eight hierarchy codes are hidden,
                        // and every figure column is flagged for summary.
                        lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                    if (OptionType == "ClientBrok915")
                    {
                        // The ClientBrok915 tail adds 28 hidden columns: zone, region and branch
                        // codes and names, client categories, state, the hierarchy names and the
                        // management hierarchy.
                        lcFieldHeader += "|Zonal Code|Region Code|Zonal Name|Region Name|Branch Name|Ucc Client Category|Client Category|Sate|Family Name|Subfamily Name|Teamleader Name|Introducer Name|Dealer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                        lcFieldName += "|CZOCODE|CROCODE|CZONAME|CRONAME|CBRANCHNAME|CUCCCLIENTCATEGORY|CCLIENTCATEGORY|CSTATE|CFAMILYNAME|CSUBFAMILYNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CDEALERNAME|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                        lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcColumnWidth += "|80|80|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcColumnSummary += "|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                }

                // zonebrok1342 is a zone-level version of the same cash/derivative/total layout.
                // It uses the generic code and name fields and closes with four hidden currency
                // and derivative purchase and sales columns.
                if (OptionType == "zonebrok1342")
                {
                    lcFieldHeader = "Zonal Code|Zonal Name|Exchange|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Cash Incl.Taxes|Cash Refund|Brok%|Net (C) Brok|Brok%|Der. Purchases|Der. Sales|Der. Turnover|Der.Brokerage|Der.Incl.Taxes|Der.Refund|Brok%|Net (D) Brok|Brok%|Total Turnover|Total Brokerage|Incl Taxes|Total Refund|Brok%|Net -T-Brok|Brok%|Currency Gross Purchase|Derivatives Gross Purchase|Currency Gross Sales|Derivatives Gross Sales";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|NCASHINCLBROK|NCASHREFUND|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|NDERINCLBROK|NDERREFUND|DERNETVOLPER|DERNETBROKERAGE|DERVOLPER|TOTALVOL|BROKERAGE|NINCLBROK|NREFUND|VOLPER|NETBROKERAGE|NETVOLPER|NCURGROSSPURCH|NDERGROSSPURCH|NCURGROSSSALES|NDERGROSSSALES";
                    lcDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2";
                    lcColumnWidth = "80|200|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                }

                // RegionalBr1322 is the region-level version, with region code and name visible
                // and Exchange and the eight hierarchy codes hidden.
                if (OptionType == "RegionalBr1322")
                {
                    lcFieldHeader = "Region Code|Region Name|Exchange|Family Code|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Cash Incl.Taxes|Cash Refund|Brok%|Net (C) Brok|Brok%|Der. Purchases|Der. Sales|Der. Turnover|Der.Brokerage|Der.Incl.Taxes|Der.Refund|Brok%|Net (D) Brok|Brok%|Total Turnover|Total Brokerage|Incl Taxes|Total Refund|Brok%|Net -T-Brok|Brok%";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|NCASHINCLBROK|NCASHREFUND|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|NDERINCLBROK|NDERREFUND|DERNETVOLPER|DERNETBROKERAGE|DERVOLPER|TOTALVOL|BROKERAGE|NINCLBROK|NREFUND|VOLPER|NETBROKERAGE|NETVOLPER";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N4|N2|N4";
                    lcColumnWidth = "80|200|80|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // This call goes to the generator created at the start of this call, before
                    // Generate runs. Only this option and FirmBroker555 make it.
                    grdColumnGenerate.ShowColumnChooser(false);
                }

                if (OptionType == "FirmBroker555")
                {
                    // FirmBroker555 is the date-wise version of the cash/derivative/total layout.
                    // The hierarchy codes, Exchange and a trailing Branch State column are hidden;
                    // the date and the figures start visible.
                    lcFieldHeader = "Transaction Date|Exchange|Family Code|Sub Code|Terminal Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Cash Purchases|Cash Sales|Gross Turnover|Cash Brokerage|Cash Incl.Taxes|Cash Refund|Brok%|Net (C) Brok|Brok%|Der. Purchases|Der. Sales|Der. Turnover|Der.Brokerage|Der.Incl.Taxes|Der.Refund|Brok%|Net (D) Brok|Brok%|Total Turnover|Total Brokerage|Incl Taxes|Total Refund|Brok%|Net -T-Brok|Brok%|Branch State";
                    lcFieldName = "DDATEOFTRAN|CEXCHLEVEL|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CASHGROSSPURCH|CASHGROSSSALES|CASHTOTALVOL|CASHBROKERAGE|NCASHINCLBROK|NCASHREFUND|CASHVOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERGROSSPURCH|DERGROSSSALES|DERTOTALVOL|DERBROKERAGE|NDERINCLBROK|NDERREFUND|DERNETVOLPER|DERNETBROKERAGE|DERVOLPER|TOTALVOL|BROKERAGE|NINCLBROK|NREFUND|VOLPER|NETBROKERAGE|NETVOLPER|cBranchstate";
                    lcDataType = "D|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N4|N2|N4|C";
                    lcColumnWidth = "74|80|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcColumnSummary = "Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    lcColumnVisible = "Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                    // This is the same generator setting as for RegionalBr1322, again applied
                    // before Generate.
                    grdColumnGenerate.ShowColumnChooser(false);
                }

                // famcomp993 groups family figures by measure rather than by segment. Purchases,
                // sales, turnover and brokerage appear for cash and derivatives side by side with
                // totals, followed by ratios, net brokerage, inclusion and refunds. Exchange and
                // the region, zone and branch columns start hidden.
                if (OptionType == "famcomp993")
                {
                    lcFieldHeader = "Family Code|Family Name|Exchange|Region Code|Region Name|Zonal Code|Zonal Name|Br Code|Branch Name|Cash Purchases|Der. Purchases|Cash Sales|Der. Sales|Gross Turnover|Der. Turnover|Total Turnover|Cash Brokerage|Der. Brokerage|Total Brokerage|Brok %|Brok %|Brok %|Net (C) Brok|Brok%|Net (D) Brok|Brok%|Net -T-Brok|Brok%|Incl Taxes|Cash Incl.Taxes|Der. Incl. Taxes|Total Refund|Cash Refund|Der. Refund";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHCODE|CBRANCHNAME|CASHGROSSPURCH|DERGROSSPURCH|CASHGROSSSALES|DERGROSSSALES|CASHTOTALVOL|DERTOTALVOL|TOTALVOL|CASHBROKERAGE|DERBROKERAGE|BROKERAGE|CASHVOLPER|DERVOLPER|VOLPER|CASHNETBROKERAGE|CASHNETVOLPER|DERNETBROKERAGE|DERNETVOLPER|NETBROKERAGE|NETVOLPER|NINCLBROK|NCASHINCLBROK|NDERINCLBROK|NREFUND|NCASHREFUND|NDERREFUND";
                    lcDataType = "C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N4|N4|N4|N2|N2|N2|N4|N2|N4|N2|N2|N2|N2|N2|N2";
                    lcColumnWidth = "80|200|80|80|120|80|120|80|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // PersonalAd2565 gets its charge columns appended to the base set in the first
                // chain, all N2, visible and flagged for summary. The base ended with a pipe, so
                // no leading separator is needed here.
                if (OptionType == "PersonalAd2565")
                {
                    lcFieldHeader += "Service Tax|Turnover Tax|Stamp Chg.|Other Chg|Extra on Brok.|Delivery Chg|Delivery Chg 1|Cash Turn Sell|Fut. Turn Chg.|Opt Turn Chg.|STT Futures|STT Extra Chg.|Cash Job Turn|Der. Turn Chg.|Fut. Turn Sell|Opt. Turn Sell|STT Trd Cash|STT Trd Cash Equi.|STT Trd Der.|Dem Chg. Pur.|Cash Turn Chg.|Cash Buy or Sell|Opt Stk Price|Cess on S.Tax|KK Cess on S.Tax|Cash Turn Buy Po|Sales Per Scrip|Der Turn Prem.|Opt Buy Strk|Opt Sell Strk|Opt Turn Prem.|STT Trd Opt.|Opt Buy Turn Price|Fut. Buy Pos|Opt Buy Turn|Opt Sell Turn|Del From Chg.|Del From Chg.1|STT Del Cash Chg.|Flat Chg.|SMS Charges|Cash Turn2|Demat Chg. Sales2|Futures Turn|Opt Turn|Opt Turn1|Der Turn2|Der Turn Stkplus|Cash Turn Active|Cash Turn Passive|Vat Charges|Cert Charges|CNF Charges|Ord. Charges|Cash Turn3|Cash Turn Chg1|Del From Chg2|Del From Chg3|Del To Chg2|Del To Chg3|Future Turn3|Opt Turn3|Opt Turn4|Opt Turn5|Agri Futures|Non-Agri Futures|Process Fees|Total Charges|Incl. Service|Incl. Turnover|Incl. Stamp|Incl. STT|RMS Charges|Brokerage|Pro/Loss|Trading Charges|Clearing Charges";
                    lcFieldName += "NSTAX|NTTAX|NSTAMP|NOTHER|NEXONBROK|NDELIVTOCHARGES|NDELIVTOCHARGES1|NCASHTURNSELL|NFUTURESTURNCHARGES|NOPTTURNCHG|NSTTFUTURES|NSTTEXCHARGES|NCASHJOBTURN|NDERTURNCHG|NFUTTURNSELL|NOPTTURNSELL|NSTTTRDCASH|NSTTTRDCASHEQORIENT|NSTTTRDDER|NDEMCHGPUR|NCASHTURNCHG|NCASHTURNBUYORSELL|NOPTTURNSTKPRICE|NCESSONSTAX|NKKCESSONSTAX|NCASHTURNBUYPOS|NDEMCHGSALESPERSCRIP|NDERTURNPREM|NOPTBUYSTRKPLUSPREM|NOPTSELLSTRKCHG|NOPTTURNPREMCHG|NSTTTRDOPT|NOPTBUYTURNSTRKPRICE|NFUTTURNBUYPOS|NOPTBUYTURNPREM|NOPTSELLTURNPREM|NDELFROMCHG|NDELFROMCHG1|NSTTDELCASHCHG|NFLATCHG|NSMSCHARGES|NCASHTURN2|NDEMATCHGSALES2|NFUTTURN2|NOPTTURNPREM2|NOPTTURNPREM21|NDERTURNPREM2|NDERTURNSTKPLUSPREM2|NCASHTURNACTIVE|NCASHTURNPASSIVE|NVATCHARGES|NCERTCHARGES|NCNFCHARGES|NORDERCHARGES|NCASHTURN3|NCASHTURNCHG1|NDELFROMCHG2|NDELFROMCHG3|NDELIVTOCHARGES2|NDELIVTOCHARGES3|NFUTTURN3|NOPTTURNPREM3|NOPTTURNPREM4|NOPTTURNPREM5|NAGRIFUTURESTURNCHARGES|NNONAGRIFUTURESTURNCHARGES|NPROCESSFEE|NTOTALCHARGES|NINCLSERV|NINCLTURN|NINCLSTAMP|NINCLSTT|NRMSCHARGES|NBROKERAGE|NPROLOSS|NTRDTURNCHG|NCLRTURNCHG";
                    lcDataType += "N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcColumnWidth += "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|100|100|100|100|120|120";
                    lcColumnSummary += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // ClientTurn1654 and ClientTurn582 each assign a short base ending with a pipe. A
                // second test then appends their segment-wise turnover and brokerage columns, so
                // the base assignment has to come first.
                if (OptionType == "ClientTurn582" || OptionType == "ClientTurn1654")
                {
                    if (OptionType == "ClientTurn1654")
                    {
                        // Client code and name are visible; the UCC category, client category and
                        // state start hidden.
                        lcFieldHeader = "Client Code|Client Name|Ucc Client Category|Client Category|State|";
                        lcFieldName = "OOWNCODE|CLIENTNAME|CUCCCLIENTCATEGORY|CCLIENTCATEGORY|CSTATE|";
                        lcDataType = "C|C|C|C|C|";
                        lcColumnWidth = "90|200|100|100|100|";
                        lcColumnSummary = "N|N|N|N|N|";
                        lcColumnVisible = "Y|Y|N|N|N|";
                    }
                    else if (OptionType == "ClientTurn582")
                    {
                        // ClientTurn582 is scrip-level, with scrip code and name on the generic
                        // fields.
                        lcFieldHeader = "Scrip Code|Scrip Name|";
                        lcFieldName = "OOWNCODE|CLIENTNAME|";
                        lcDataType = "C|C|";
                        lcColumnWidth = "90|200|";
                        lcColumnSummary = "N|N|";
                        lcColumnVisible = "Y|Y|";
                    }
                    if (OptionType == "ClientTurn582")
                    {
                        // Each of the six segments (jobbing, delivery, futures, options, currency
                        // futures, currency options) gets total, brokerage, refund, net brokerage
                        // and Brok %, followed by overall totals. Exchange starts hidden, and the
                        // Brok % columns are not summarised.
                        lcFieldHeader += "Exchange|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Cur. Fut. Total|Cur. Fut. Brok.|Cur. Fut. Refund|Cur. Fut. Net. Brok.|Cur. Fut. Brok %|Cur. Opt. Total|Cur. Opt. Brok|Cur. Opt. Refund|Cur. Opt. Net. Brok|Cur. Opt. Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %";
                        lcFieldName += "CEXCHLEVEL|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTREFUND|NCURFUTNETBROK|NCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTREFUND|NCUROPTNETBROK|NCUROPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER";
                        lcDataType += "C|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4";
                        lcColumnWidth += "80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcColumnSummary += "N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N";
                        lcColumnVisible += "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    }
                    if (OptionType == "ClientTurn1654")
                    {
                        // ClientTurn1654 inserts nine hidden hierarchy code columns between
                        // Exchange and the segment figures. Otherwise its segment and total
                        // columns are the same as for ClientTurn582.
                        lcFieldHeader += "Exchange|Branch Code|Family code|Sub Group Code|Terminal Code|Sub Family|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Cur. Fut. Total|Cur. Fut. Brok.|Cur. Fut. Refund|Cur. Fut. Net. Brok.|Cur. Fut. Brok %|Cur. Opt. Total|Cur. Opt. Brok|Cur. Opt. Refund|Cur. Opt. Net. Brok|Cur. Opt. Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %";
                        // In this list NBROKERAGE sits under the Total Brok. header and
                        // NNETBROKERAGE under Net Brokerage, as in the ClientTurn582 list.
                        // Headers and fields are matched only by position.
                        lcFieldName += "CEXCHLEVEL|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTREFUND|NCURFUTNETBROK|NCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTREFUND|NCUROPTNETBROK|NCUROPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER";
                        lcDataType += "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4";
                        lcColumnWidth += "80|120|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        lcColumnSummary += "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N";
                        // For the first four segments, total, brokerage and Brok % start visible
                        // while refund and net brokerage are hidden. Both currency groups are
                        // hidden entirely. Among the totals, turnover, inclusion, net brokerage
                        // and Brok % are visible.
                        lcColumnVisible += "N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|Y|Y|Y|N|N|Y|Y|Y|N|N|Y|Y|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|Y|Y";
                    }
                }

                // ClientTurn580 is a single complete client layout. It has the segment-wise
                // figures of ClientTurn582, then region and zone, net percentages per segment,
                // categories, the full hierarchy, exchange and assessed turnover columns, and a
                // GST state code. Only client code and name and the segment and total figures
                // start visible.
                if (OptionType == "ClientTurn580")
                {
                    lcFieldHeader = "Client Code|Client Name|Exchange|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Cur. Fut. Total|Cur. Fut. Brok.|Cur. Fut. Refund|Cur. Fut. Net. Brok.|Cur. Fut. Brok %|Cur. Opt. Total|Cur. Opt. Brok|Cur. Opt. Refund|Cur. Opt. Net. Brok|Cur. Opt. Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %|Region Code|Zone Code|Region Name|Zone Name|Branch Name|Net Job %|Net Del %|Net Fut %|Net Opt %|Net Tot %|Net Cur Fut %|Net Cur Opt %|Ucc Client Category|Client Category|State|Branch Code|Family code|Family Name|Sub Group Code|Terminal Code|Subfamily Code|Subfamily Name|Dealer Code|Dealer Name|Teamleader Code|Teamleader Name|Introducer Code|Introducer Name|Relationship Code|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Ex. Turnover|Cur. Ex. Turnover|As. Turnover|Cur. As. Turnover|GST State code";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTREFUND|NCURFUTNETBROK|NCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTREFUND|NCUROPTNETBROK|NCUROPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER|CROCODE|CZOCODE|CRONAME|CZONAME|CBRANCHNAME|NNETJOBPER|NNETDELPER|NNETFUTPER|NNETOPTPER|NNETTOTPER|NNETCURFUTPER|NNETCUROPTPER |CUCCCLIENTCATEGORY|CCLIENTCATEGORY|CSTATE|CBRANCHCODE|CFAMILYCODE|CFAMILYNAME|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CSUBFAMILYNAME|CDEALERCODE|CDEALERNAME|CTEAMLEADERCODE|CTEAMLEADERNAME|CINTRODUCERCODE|CINTRODUCERNAME|CRELATIONSHIPCODE|CRELATIONSHIPNAME|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|NEXOPTVOL|NCUREXOPTVOL|NASOPTVOL|NCURASOPTVOL|GSTSTATECODE";
                    // The seven net percentage columns are N4 and the GST state code a bare N; the
                    // four turnover columns near the end are N2.
                    lcDataType = "C|C|C|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4|C|C|C|C|C|N4|N4|N4|N4|N4|N4|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N";
                    lcColumnWidth = "90|200|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|100|100|100|80|80|80|80|80|80|80|100|100|100|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|60";
                    // Only the segment and total amounts are summarised. The Brok % columns and
                    // everything after the totals are not.
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // FamilyWise377 is the family-level counterpart of the ClientTurn1654 layout.
                // Family code and name use the generic fields, and Exchange and the hierarchy
                // codes are hidden.
                if (OptionType == "FamilyWise377")
                {
                    lcFieldHeader = "Family Code|Family Name|Exchange|Branch Code|Sub Group Code|Terminal Code|Sub Family|Dealer Code|Teamleader Code|Introducer Code|Relationship Code|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Cur. Fut. Total|Cur. Fut. Brok.|Cur. Fut. Refund|Cur. Fut. Net. Brok.|Cur. Fut. Brok %|Cur. Opt. Total|Cur. Opt. Brok|Cur. Opt. Refund|Cur. Opt. Net. Brok|Cur. Opt. Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CBRANCHCODE|CSUBGROUPCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTREFUND|NCURFUTNETBROK|NCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTREFUND|NCUROPTNETBROK|NCUROPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4";
                    lcColumnWidth = "90|200|80|120|120|120|120|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N";
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // SubGroupWi930 is the sub-group counterpart, keeping Exchange and Branch Code
                // visible. Its first figure column, Jobbing Total, starts hidden.
                if (OptionType == "SubGroupWi930")
                {
                    lcFieldHeader = "Sub-Group Code|Sub-Group Name|Exchange|Branch Code|Jobbing Total|Jobb. Brok.|Jobb. Brok. Refund|Jobb. Net Brok.|Brok %|Delivery Total|Del. Brok.|Del. Brok. Refund|Del. Net. Brok.|Brok %|Futures Total|Fut. Brok|Fut. Brok. Refund|Fut. Net Brok.|Brok%|Options Total|Opt. Brok|Opt. Brok. Refund|Opt. Net Brok|Brok %|Cur. Fut. Total|Cur. Fut. Brok.|Cur. Fut. Refund|Cur. Fut. Net. Brok.|Cur. Fut. Brok %|Cur. Opt. Total|Cur. Opt. Brok|Cur. Opt. Refund|Cur. Opt. Net. Brok|Cur. Opt. Brok %|Total Turnover|Total Brok.|Total Refund|Incl. Taxes.|Net Brokerage|Brok %";
                    lcFieldName = "OOWNCODE|CLIENTNAME|CEXCHLEVEL|CBRANCHCODE|NJOBVOL|NJOBBROK|NJOBREFUND|NJOBNETBROK|NJOBPER|NDELVOL|NDELBROK|NDELREFUND|NDELNETBROK|NDELPER|NFUTVOL|NFUTBROK|NFUTREFUND|NFUTNETBROK|NFUTPER|NOPTVOL|NOPTBROK|NOPTREFUND|NOPTNETBROK|NOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTREFUND|NCURFUTNETBROK|NCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTREFUND|NCUROPTNETBROK|NCUROPTPER|NTOTALVOL|NBROKERAGE|NREFUND|NINCLBROK|NNETBROKERAGE|NTOTPER";
                    lcDataType = "C|C|C|C|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N4|N2|N2|N2|N2|N2|N4";
                    lcColumnWidth = "90|200|80|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N";
                    lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // ClientBrok2688 lists monthly interest from April to March plus a total, after 39
                // client and hierarchy columns. Client code and name and the thirteen interest
                // columns start visible, and the interest columns are the only ones flagged for
                // summary.
                if (OptionType == "ClientBrok2688")
                {
                    lcFieldHeader = "Client Code|Exchange|P.Y.|Client Name|Br. Code|Br. Name|Family Name|Sub Family Name|Dealer Name|T.L.  Name|Intro. Name|Relat. Name|RO Code|RO Name|ZO Code|ZO Name|Clients|Term Code|Family Code|Sub Brok. Code|Sub Family|Dealer Code|T.L.|Intro. Code|Relat. Code|Nation. Code|Nation. Name|Reg. Code|Reg. Name|Reg. Mgr. Code|Reg. Mgr. Name|Area Mgr. Code|Area Mgr. Name|Br. Mgr. Code|Br. Mgr. Name|Clust. Head Code|Clust. Head Name|TM. Mgr. Code|TM. Mgr. Name|April interest|May interest|June interest|July interest|Aug interest|Sep. interest|Oct. interest|Nov. interest|Dec. interest|Jan. interest|Feb. interest|March interest|Interest";
                    lcFieldName = "CCLIENTCODE|CEXCHCODE|NPREVIOUSYEAR|CCLIENTNAME|CBRANCHCODE|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NCLIENTS|CTERMCODE|CFAMILYCODE|CSUBBROKCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NAPRINTBROK|NMAYINTERESTBROK|NJUNINTERESTBROK|NJULINTERESTBROK|NAUGINTERESTBROK|NSEPINTERESTBROK|NOCTINTERESTBROK|NNOVINTERESTBROK|NDECINTERESTBROK|NJANINTERESTBROK|NFEBINTERESTBROK|NMARINTERESTBROK|NINTEREST";
                    // P.Y. and the client count are typed N, and the interest figures N2.
                    lcDataType = "C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcColumnWidth = "90|90|90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnVisible = "Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }

                // All layouts end here: the six strings go to Generate together with the target
                // grid. The arguments run header, field name, visibility, width, type and summary,
                // which is not the order the strings are built in above. When adding a column,
                // give each of the six strings a segment at the same position, or the headers,
                // types and flags will fall out of line.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grConCrossMonth, "", false, "", "");
            }
            catch (Exception ex)
            {
                // Only the exception's message is shown; the type and stack trace are not. Nothing
                // is rethrown, so the caller carries on with whatever grid state the failure left.
                MessageHelper.Show(ex.Message);
            }
        }
    }
}
