/*
 * Builds the column layout of the grConCashSegCul grid from the report variant named by OptionType
 * and, for some variants, from the state of the chkinclude checkbox. The single method fills six
 * pipe-delimited strings held in class fields. Each is set either in one assignment or as a prefix
 * of key columns followed by an appended suffix of trading and market columns, and all six then go
 * with the grid to a SearchBox's Generate call. Once the columns exist, some of them are looked up
 * by bound field name. Those lookups freeze key columns to the left, blank placeholder expiry
 * dates and attach option-type and strike templates from the control's resources, and two variants
 * also get a row template from application resources. OptionType and the checkbox must be set
 * before the call, and every field name looked up afterwards must occur in the chosen variant's
 * field string.
 */
using AppControls;
using DevExpress.Mvvm.UI;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.QuanevoData;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using System;
using System.Reflection;
using System.Windows;
/// <summary> 
/// (+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|Market|Mark.Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh
/// </summary> 

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// This View is used for showing the CashSegCumulative Report
    /// </summary>
    public partial class CashSegCumulative : BaseControl
    {
        /// <summary>
        /// Builds the grid columns for the current OptionType. Six pipe-delimited strings are
        /// filled in parallel: header, field name, data type, width, summary flag and visibility.
        /// Position n in each string describes the same column, so every string must keep the same
        /// number of entries. Adding or removing a column in one string without the others shifts
        /// every later column's settings. After the columns are generated, per-variant tweaks run:
        /// frozen key columns, blank minimum expiry dates, option-type display templates and an
        /// error-row template.
        /// </summary>
        public void GridColumGenerator()
        {
            // Any exception here, such as a column name that was not generated, is only logged.
            // Every step after the failing line is then skipped for that call, with no other
            // signal.
            try
            {
                // The strings are reset on every call because many branches below append with
                // "+=". Without the reset, a second call would add a variant's columns onto those
                // left by the previous one.
                lcFieldHeader = string.Empty;
                // These are fields, not locals, so their contents outlive the call and keep the
                // last variant's layout until the method runs again.
                lcFieldName = string.Empty;
                lcDataType = string.Empty;
                lcColumnWidth = string.Empty;
                lcColumnVisible = string.Empty;
                lcColumnSummary = string.Empty;
                // A fresh generator is created on each call, so nothing from an earlier layout is
                // carried through it.
                grdColumnGenerate = new SearchBox();
                // Matching is an exact, case-sensitive string comparison on OptionType. An
                // unlisted value reaches the default case and leaves all six strings empty.
                switch (OptionType)
                {

                    // These two variants share one identical layout. The first 21 columns are
                    // visible and the rest are hidden, and no column has a summary.
                    case "PersonalAd2764":
                    // Both labels share one block, so any edit to this layout changes both
                    // variants together; nothing after the switch targets either of them.
                    case "PersonalAd2770":
                        {
                            // The 58 headers bind the field string in order. For example, header 3
                            // "Scrip Code" binds CBSESCRIPCODE, header 23 "Scripcode" binds
                            // CSCRIPCODE, header 7 "Settlement" binds CSETTLEMENT and header 26
                            // "Vallan" binds NSETTLEMENT.
                            lcFieldHeader = "Client Code|Client Name|Scrip Code|Scripname|Nse Symbol|Series|Settlement|Tran Date|Purch Qty|Sales Qty|Pur. Average|Sale Average|Pur Mkt Average|Sale Mkt Average|Total GST|Total Other Charges|Total Stamp|Total STT Del|Total STT Job|B/S|Exchcode|ISINcode|Scripcode|Booktypecode|Booktype|Vallan|Branch|Family|Sub Family|Sub Code|Termcode|dealer|Introducer|Teamleader|Relationshipcode|Pur. Value|Sales Value|Net Qty|Net Value|Brokerage|Net Average|Market|Prv Close Price|High Price|Low Price|Open Price|Lower Circuit Limit|Upper Circuit Limit|No. of Trades|Vol Traded Today|Vol Quantity|Last Updatedate|52 Week Low|52 Week High|Market Value|P/L|Today P/L|Brok+P/L";
                            // Two different scrip code fields are bound here, CBSESCRIPCODE near
                            // the front and CSCRIPCODE among the later codes, so renaming one does
                            // not affect the other column.
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBSESCRIPCODE|CSCRIPNAME|CNSESYMBOL|CNSESERIES|CSETTLEMENT|DTRANSACTIONDATE|NPURCHQTY|NSALESQTY|NPAVERAGE|NSAVERAGE|NPMKTAVERAGE|NSMKTAVERAGE|NTOTALGST|NTOTALOTHERCHARGES|NTOTALSTAMP|NTOTALSTTDEL|NTOTALSTTJOB|CBSFLAG|CEXCHCODE|CISINCODE|CSCRIPCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|BRCODE|FAMILY|SUBFAMILY|SUBCODE|CTERMCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NPURCHVALUE|NSALESVALUE|NNETQTY|NNETVALUE|NBROKERAGE|NNETAVERAGE|NMARKET|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|NMARKETVALUE|NPROLOSS|NTODAYPROLOSS|NBROKPLUSPROLOSS";
                            // Data type codes used in this file include C, D, DT, N, NI and N0 to
                            // N6. The digit after N is kept to the same places as the precision of
                            // the value it formats.
                            lcDataType = "C|C|C|C|C|C|C|D|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|C|C|C|C|C||C|C|C|C|C|C|C|C|C|C|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|N4|D|N4|N4|N4|N4|N4|N4";
                            lcColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|120|120|100|100|100|100|120|120|100|100|100|100|100";
                            // With every summary flag set to N, this layout shows no totals at
                            // all, not even on the quantity, value or P/L columns.
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            // The hidden tail starts at ISINcode, entry 22, and covers the
                            // hierarchy codes, the purchase and sales values, the market prices
                            // and every P/L column.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        // No post-generation step names these two variants, so their columns go to
                        // the grid exactly as Generate builds them.
                        break;

                    // Each variant in this group first sets a short prefix of identifying columns,
                    // then a second block appends the quantity, value and market columns. A
                    // variant must be handled by exactly one branch in each block, or its column
                    // strings will not line up.
                    case "scnofo281":
                    // Which prefix and which suffix a variant receives is decided by the if chains
                    // inside this block, not by where its label sits in this list.
                    case "glnocade235":
                    case "Famgobnet383":
                    case "glnocade237":
                    case "Famgobnet2742":
                    // stglnopos2463 takes the two-column scrip prefix and then the 24-column
                    // suffix, 26 columns in all.
                    case "stglnopos2463":
                    // stglnopos2465 takes the seven-column exchange and settlement prefix and then
                    // the 24-column suffix, 31 columns in all.
                    case "stglnopos2465":
                    case "scnofo283":
                    case "glnocade1498":
                    case "ArbitrageO1251":
                    // PersonalAd2879 gets a prefix first, but a later branch overwrites all six
                    // strings, so only its 46-column layout reaches Generate.
                    case "PersonalAd2879":
                    case "glnocade241":
                    // scnofo287 shares scnofo281's client prefix. It is absent from the Today's
                    // P/L list, though, so it takes the 24-column suffix and builds 34 columns.
                    case "scnofo287":
                    case "glnocade1575":
                    // glnocade1577 shares glnocade237's prefix and brokerage suffix. With the
                    // checkbox clear it still types its quantity columns N, unlike glnocade237.
                    case "glnocade1577":
                        {
                            // Every prefix in this group ends with a trailing "|" so the suffix
                            // appended later starts as a new entry. Dropping that trailing pipe
                            // would merge the last prefix column with the first appended one.
                            if (OptionType == "scnofo281" || OptionType == "scnofo287")
                            {
                                // Client code and name lead the prefix, and eight hierarchy codes
                                // follow, from branch through relationship.
                                lcFieldHeader = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Terminal Code|Relationship Code|";
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CTERMCODE|CRELATIONSHIPCODE|";
                                lcDataType = "C|C|C|C|C|C|C|C|C|C|";
                                lcColumnWidth = "80|170|80|80|80|80|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|";
                                // Only client code and name show in this prefix. Worked example:
                                // scnofo281 with the checkbox set builds 10 + 26 = 36 columns, of
                                // which 2 + 13 = 15 are visible.
                                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|";
                            }
                            else if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "Famgobnet383" || OptionType == "stglnopos2463" || OptionType == "glnocade1498" || OptionType == "ArbitrageO1251" || OptionType == "PersonalAd2879" || OptionType == "glnocade241")// Scrip Code | Scrip Name | Terminal  
                            {
                                // These two variants add a hidden Terminal column after scrip code
                                // and name.
                                if (OptionType == "glnocade235" || OptionType == "glnocade1575")
                                {
                                    // glnocade235 and glnocade1575 later take the 26-column
                                    // Today's P/L suffix, so with this three-column prefix they
                                    // build 29 columns.
                                    lcFieldHeader = "Scrip Code|Scrip Name|Terminal|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|Cterminal|";
                                    lcDataType = "C|C|C|";
                                    lcColumnWidth = "80|170|100|";
                                    lcColumnSummary = "N|N|N|";
                                    // Terminal stays hidden whatever the checkbox state, since no
                                    // later step changes visibility.
                                    lcColumnVisible = "Y|Y|N|";
                                }
                                else if (OptionType == "PersonalAd2879")
                                {
                                    // The client and hierarchy columns are kept but hidden here,
                                    // so only scrip code and name show. This prefix is replaced
                                    // wholesale further down, because that branch assigns with "="
                                    // rather than appending.
                                    lcFieldHeader = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Scrip Code|Scrip Name|";
                                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CSCRIPCODE|CSCRIPNAME|";
                                    lcDataType = "C|C|C|C|C|C|C|C|C|C|";
                                    lcColumnWidth = "80|170|80|80|80|80|80|80|80|170|";
                                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|";
                                    lcColumnVisible = "N|N|N|N|N|N|N|N|Y|Y|";
                                }
                                else
                                {
                                    // Famgobnet383, stglnopos2463, glnocade1498, ArbitrageO1251
                                    // and glnocade241 all land here with scrip code and name only.
                                    lcFieldHeader = "Scrip Code|Scrip Name|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|";
                                    lcDataType = "C|C|";
                                    lcColumnWidth = "80|170|";
                                    lcColumnSummary = "N|N|";
                                    // Both prefix columns are visible. Worked example: glnocade241
                                    // ends with 2 + 24 = 26 columns, of which 2 + 12 = 14 show.
                                    lcColumnVisible = "Y|Y|";
                                }
                            }
                            else if (OptionType == "glnocade237" || OptionType == "Famgobnet2742" || OptionType == "glnocade1577" || OptionType == "stglnopos2465")// Code |Scrip| Exch | Book Type | Book Type Code | Settlement | Txn. Date
                            { 
                                // The settlement field is typed N here, while the transaction date
                                // uses DT, so it is shown with a time part.
                                lcFieldHeader = "Code|Scrip Name|Exch|Book Type|Book Type Code|Settlement|Txn. Date|";
                                // glnocade237, Famgobnet2742 and glnocade1577 follow this prefix
                                // with the 25-column brokerage suffix (32 columns), while
                                // stglnopos2465 takes the 24-column suffix (31 columns).
                                lcFieldName = "CSCRIPCODE|CSCRIPNAME|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|";
                                lcDataType = "C|C|C|C|C|N|DT|";
                                lcColumnWidth = "80|170|60|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|";
                                // Six of the seven prefix columns show; only Book Type Code is
                                // hidden.
                                lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|";
                            }
                            else if (OptionType == "scnofo283")
                            {
                                // This variant mixes the client prefix with the exchange, book
                                // type and settlement columns. The hierarchy codes after it are
                                // hidden.
                                lcFieldHeader = "Client Code|Client Name|Exch|Book Type|Book Type Code|Settlement|Txn. Date|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Terminal Code|";
                                // Client code and name take the place of the scrip pair used by
                                // the similar seven-column prefix, and seven hierarchy codes from
                                // branch to terminal are appended, 14 entries in all.
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CTERMCODE|";
                                lcDataType = "C|C|C|C|C|N|DT|C|C|C|C|C|C|C|";
                                lcColumnWidth = "80|170|60|80|80|80|80|80|80|80|80|80|80|80|";
                                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|";
                                // scnofo283 is also in the brokerage list. Its layout therefore
                                // totals 14 + 25 = 39 columns, with 6 + 12 = 18 visible.
                                lcColumnVisible = "Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|";
                            }
                            // Only the variants listed here receive the brokerage column
                            // (NBROKERAGE). It is added hidden in both checkbox states.
                            if (OptionType == "glnocade237" || OptionType == "glnocade1577" || OptionType == "Famgobnet2742" || OptionType == "scnofo283" || OptionType == "Famgobnet383")
                            {
                                // The include checkbox chooses between two field names for net
                                // average: NNAVERAGE when checked and NNETAVERAGE when not. It
                                // also changes the brokerage header text. The row data must carry
                                // whichever field name the chosen branch binds.
                                if (chkinclude.IsChecked == true)
                                {
                                    // The header A.C.Brokerage is used when the box is checked,
                                    // and the unchecked branch uses ACRBrokerage; both bind the
                                    // same NBROKERAGE field.
                                    lcFieldHeader += "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|A.C.Brokerage|Market|Mark.Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                    // Apart from NNAVERAGE at entry 8, this field list matches the
                                    // unchecked one name for name.
                                    lcFieldName += "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNAVERAGE|NNETVALUE|NBROKERAGE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                    // There are 25 entries here, matching the 25 headers and field
                                    // names appended above.
                                    lcDataType += "N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                    // The unchecked branch narrows Sales Value and Net Value from
                                    // 100 to 90; every other width is the same in both branches.
                                    lcColumnWidth += "90|80|100|90|80|100|90|100|100|100|90|100|90|100|90|90|90|90|90|90|100|90|100|90|90";
                                    // Quantities and values are totalled, and averages are not.
                                    // Brokerage and Market are also left without totals, while
                                    // every column from Mark.Value on is totalled.
                                    lcColumnSummary += "Y|N|Y|Y|N|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                    // The nine trading columns show, brokerage is hidden, and
                                    // Market, Mark.Value and Profit/Loss show. The twelve price,
                                    // volume and date columns after them are hidden.
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                                else
                                {
                                    // ACRBrokerage is only header text; the field bound under it
                                    // is still NBROKERAGE.
                                    lcFieldHeader += "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|ACRBrokerage|Market|Mark.Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                    lcFieldName += "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNETAVERAGE|NNETVALUE|NBROKERAGE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                    // Only this variant types its quantity columns as NI. Every
                                    // other variant in the block uses N.
                                    if (OptionType == "glnocade237")
                                        lcDataType += "NI|N2|N2|NI|N2|N2|NI|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                    else
                                        lcDataType += "N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";

                                    lcColumnWidth += "90|80|100|90|80|90|90|100|90|100|90|100|90|100|90|90|90|90|90|90|100|90|100|90|90";
                                    // The summary and visibility strings match the checked branch
                                    // exactly. The checkbox therefore changes only a header, one
                                    // field name, two widths and, for glnocade237, the quantity
                                    // types. Worked example: with a seven-column prefix,
                                    // glnocade237's NI quantities land at overall positions 8, 11
                                    // and 14.
                                    lcColumnSummary += "Y|N|Y|Y|N|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                            }
                            else if (OptionType == "scnofo281" || OptionType == "glnocade235" || OptionType == "glnocade1575") // Scrip Code |Scrip Name | (+) Quantity | (+) Average | Purchase Value |(-) Quantity|(-) Average| Sales Value |Net Qty |Net Average | Net Value |Market | Mark.Value | Profit/Loss | Prev. Closing Price |High Price |Low Price |Open Price | Low Circuit | Upper Circuit | No of Trades |Vol Trade Today | Vol Qty | Last Update Dt | 52 WeekLow | 52 WeekHigh
                            {
                                // IsChecked is a nullable bool, so an indeterminate (null) state
                                // takes the unchecked branch here, as it does in the block above.
                                if (chkinclude.IsChecked == true)
                                {
                                    // Today's P/L (NTODAYPROLOSS) sits at entry 13, just before
                                    // Profit/Loss, which gives this suffix 26 entries against the
                                    // 25 of the brokerage suffix.
                                    lcFieldHeader += "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|A.C.Brokerage|Market|Mark.Value|Today's P/L|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                    lcFieldName += "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNAVERAGE|NNETVALUE|NBROKERAGE|NMARKET|NMARKETVALUE|NTODAYPROLOSS|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                    // DT falls at entry 24, Last Update Dt. The extra Today's P/L
                                    // entry moves it one place later than in the 25-entry suffix.
                                    lcDataType += "N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                    lcColumnWidth += "90|80|100|90|80|100|90|100|100|100|90|100|90|90|90|90|90|90|90|90|100|90|90|100|90|90";
                                    // Today's P/L is totalled along with Mark.Value and
                                    // Profit/Loss, while Market and the brokerage column are not.
                                    lcColumnSummary += "Y|N|Y|Y|N|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                    // Thirteen entries show: the nine trading columns plus Market,
                                    // Mark.Value, Today's P/L and Profit/Loss. Brokerage and the
                                    // twelve market-data columns are hidden.
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                                else
                                {
                                    lcFieldHeader += "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|ACRBrokerage|Market|Mark.Value|Today's P/L|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                    lcFieldName += "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNETAVERAGE|NNETVALUE|NBROKERAGE|NMARKET|NMARKETVALUE|NTODAYPROLOSS|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                    lcDataType += "N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                    // Net Average, Net Value and Mark.Value are 95, 90 and 95 wide
                                    // here, against 100 each when the box is checked. Types,
                                    // summaries and visibility are the same in both branches.
                                    lcColumnWidth += "90|80|100|90|80|100|90|95|90|100|90|95|90|90|90|90|90|90|90|90|100|90|90|100|90|90";
                                    lcColumnSummary += "Y|N|Y|Y|N|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                            }
                            else
                            {
                                // This branch assigns with "=", so the prefix set earlier for this
                                // variant is discarded and replaced by a full layout of 46
                                // columns.
                                if (OptionType == "PersonalAd2879")
                                {
                                    // These 46 headers replace the prefix assigned earlier. Scrip
                                    // code and name lead, and the client, hierarchy, opening and
                                    // period columns follow the market data.
                                    lcFieldHeader = "Scrip Code|Scrip Name|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Client Code|Client Name|Terminal Code|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                                    // The Op. Quantity column binds NOPTSTOCKQUANTITY here, where
                                    // the glnocade1315 layout binds NOPSTOCKQUANTITY. The other 45
                                    // field names match that layout one for one.
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|NOPTSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                                    lcDataType = "C|C|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|N|N2|N2|N|N2|N2";
                                    // Widths, types, summaries and visibility are character for
                                    // character the same as glnocade1315's, so a change to one
                                    // layout is not mirrored in the other.
                                    lcColumnWidth = "100|200|90|100|80|90|90|80|90|90|90|80|90|90|90|100|100|90|90|90|90|90|90|100|90|100|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100";
                                    lcColumnSummary = "N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N";
                                    // Sixteen columns show, through Overall Pr/Lo. The prices,
                                    // client and hierarchy codes, and opening, purchase and sales
                                    // blocks are hidden.
                                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                                else
                                {
                                    // The remaining variants that reach this point get the shorter
                                    // 24-column suffix, with no brokerage or Today's P/L column.
                                    lcFieldHeader += "(+) Quantity|(+) Average|Purchase Value|(-) Quantity|(-) Average|Sales Value|Net Qty|Net Average|Net Value|Market|Mark.Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                    // This suffix always binds NNAVERAGE for net average, with no
                                    // checkbox test, so the include box has no effect on these
                                    // variants.
                                    lcFieldName += "NPURCHQTY|NPAVERAGE|NPURCHVALUE|NSALESQTY|NSAVERAGE|NSALESVALUE|NNETQTY|NNAVERAGE|NNETVALUE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                    lcDataType += "N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                    lcColumnWidth += "90|80|100|90|80|100|90|95|90|90|95|90|90|90|90|90|90|90|90|100|90|100|90|90";
                                    // Averages are not totalled, and neither is Market at entry
                                    // 10; Mark.Value and every entry after it is totalled.
                                    lcColumnSummary += "Y|N|Y|Y|N|Y|Y|N|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                                    // Twelve entries show, ending with Profit/Loss. The twelve
                                    // market-data columns after it are hidden.
                                    lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                            }
                        }
                        // None of this group's variants is named after the switch, so their
                        // layouts get no freezing, expiry blanking or templates.
                        break;
                    case "Cglobal229":
                    case "GlobalRepo184":
                    case "Scgcade276":
                    // SubBrokerW431 shares the case label but has its own complete layout in the
                    // second branch.
                    case "SubBrokerW431":
                        {
                            // These three variants share field names, types, widths and summaries.
                            // They differ only in which columns are visible.
                            if (OptionType == "Cglobal229" || OptionType == "GlobalRepo184" || OptionType == "Scgcade276")
                            {
                                // There are 66 headers. Settlement binds NVALLAN, and /Price, OT
                                // and Expiry Date bind NSTRIKEPRICE, OPTIONTYPE and EXPIRYDATE,
                                // which the steps after the switch look up.
                                lcFieldHeader = "Txn Dt|Exchange|Book Type|Book Type Code|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|*|/Price|OT|Expiry Date|BS|Sell Qty|TT|IE|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|Ctcl Terminal|Quantity|Market Rate|Net Rate|Brokerage|Term code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship|Product Code|Instrument Type|Base of Unit|Unit of Trading|Tradable Total|Price Numerator|Price Denominator|General Numerator|General Denominator|Operation|Fo Position|Cash Turnover|Brok Per Contract|Value Brok|Trading Membercode|Ctcl Order Number|Amount|Sub Brok|Fut Turnover|Opt Turnover|Der Turnover|Buy Qty|Total Qty|Net Qty|Scrip Buy Vol|Scrip Sell Vol|Scrip Buy Avg|Scrip Sell Avg|Scrip Net Avg|Internal Bookcode";
                                lcFieldName = "DDTOFTRAN|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CSPECIALIND|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|BUYSELL|NSELLQUANTITY|CSAUDATYPE|NMULTIPLIER|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|STERMINAL|CCTCLTERMINALID|NQUANTITY|NMARKETRATE|NFINALRATE|BROKERAGE|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|COPERATION|NFOPOSITION|NCASHTURNOVER|NBROKPERCONTRACT|NVALUEBROKERAGE|CTRADINGMEMBERCODE|CCTCLORDERNUMBER|NAMOUNT|NSUBBROK|NFUTTURNOVER|NOPTTURNOVER|NDERTURNOVER|NBUYQUANTITY|NTOTALQUANTITY|NNETQUANTITY|NSCRIPBUYVOLUME|NSCRIPSELLVOLUME|NSCRIPBUYAVERAGE|NSCRIPSELLAVERAGE|NSCRIPNETAVERAGE|CINTERNALBOOKCODE";
                                // The strike and both rates are N4, Quantity is N, and the three
                                // scrip averages near the end are N6, the only N6 entries here.
                                // Expiry Date and Txn Dt are DT.
                                lcDataType = "DT|C|C|C|C|C|C|C|C|C|N4|C|DT|C|N|C|C|C|C|C|C|C|C|N|N4|N4|N2|C|C|C|C|C|C|C|C|C|C|C|N2|C|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N6|N6|N6|C";
                                lcColumnWidth = "80|80|80|80|80|80|150|80|150|30|60|30|80|30|100|40|40|125|80|125|80|80|150|100|100|100|80|80|80|80|80|80|80|80|80|80|100|80|100|80|100|100|100|100|100|80|100|100|100|100|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|80";
                                // The summary string includes the code N4 at the position of the
                                // net rate column; "Y" marks the columns that are totalled.
                                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N4|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                if (OptionType == "GlobalRepo184")
                                {
                                    // GlobalRepo184 hides Book Type Code, the client pair and
                                    // Expiry Date, and shows Sell Qty and the order and trade
                                    // columns through Quantity. It hides the rates, and Amount at
                                    // entry 53 is the only later column shown.
                                    lcColumnVisible = "Y|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                                else if (OptionType == "Cglobal229")
                                {
                                    // Cglobal229 shows Expiry Date, hides Sell Qty and keeps
                                    // Market Rate and Net Rate visible, so its shown block runs to
                                    // entry 26, followed by Amount at 53.
                                    lcColumnVisible = "Y|Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                                else
                                {
                                    // Scgcade276 reverses the key columns: Book Type, Settlement
                                    // and the scrip pair are hidden, while Book Type Code and the
                                    // client pair show. From entry 10 on it matches Cglobal229. It
                                    // is not named after the switch, so its expiry and option-type
                                    // columns keep the generated display.
                                    lcColumnVisible = "Y|Y|N|Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                                }
                            }
                            else if (OptionType == "SubBrokerW431")
                            {
                                // This variant puts the exchange and book-type columns first and
                                // ends with Sub Brok and Amount, both of which are totalled and
                                // visible.
                                lcFieldHeader = "Exchange|Book Type|Book Type Code|Settlement|Date of Trans|Scrip Code|Scrip Name|Client Code|Client Name|*|/Price|OT|Expiry Date|BS|TT|IE|Order Number|Order Time|Trade Number|Trade Time|Terminal Code|Ctcl Terminal|Quantity|Market Rate|Net Rate|Brokerage|Term code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship|Product Code|Instrument Type|Base of Unit|Unit of Trading|Tradable Total|Price Numerator|Price Denominator|General Numerator|General Denominator|Operation|Fo Position|Cash Turnover|Brok per contract|Value Brok|Trading member code|Ctcl Order Number|Sub Brok|Amount";
                                // There are 53 headers. Compared with the shared layout there is
                                // no Sell Qty, Date of Trans follows Settlement, and Sub Brok then
                                // Amount close the list.
                                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CSPECIALIND|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|BUYSELL|CSAUDATYPE|NMULTIPLIER|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|STERMINAL|CCTCLTERMINALID|NQUANTITY|NMARKETRATE|NFINALRATE|BROKERAGE|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CINSTRUTYP|NBASEUNIT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|COPERATION|NFOPOSITION|NCASHTURNOVER|NBROKPERCONTRACT|NVALUEBROKERAGE|CTRADINGMEMBERCODE|CCTCLORDERNUMBER|NSUBBROK|NAMOUNT";
                                lcDataType = "C|C|C|N|DT|C|C|C|C|C|N4|C|DT|C|C|C|C|N|C|C|C|C|N3|N4|N4|N2|C|C|C|C|C|C|C|C|C|C|C|N|C|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|C|C|N2|N2";
                                lcColumnWidth = "80|80|80|80|80|80|150|80|150|40|60|30|80|30|40|40|120|80|120|80|80|80|100|100|100|80|80|80|80|80|80|80|80|80|80|100|80|100|80|100|100|100|100|100|80|100|100|100|100|80|80|100|100";
                                // Totals are kept for Brokerage, Sub Brok and Amount only;
                                // Quantity is not totalled here.
                                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                                // Book Type Code is hidden near the front, the hierarchy, product
                                // and turnover block is hidden, and Sub Brok and Amount at the end
                                // show.
                                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                            }
                        }
                        break;
                    // glnocade1453 takes the two-column scrip prefix and the 31-column suffix it
                    // shares with scnofo285, 33 columns in all.
                    case "glnocade1453":
                    case "glnocade239":
                    case "glnocade2936":
                    case "stglnopos2467":
                    // scnofo285 is keyed by client code and name rather than by scrip.
                    case "scnofo285":
                    // ArbitrageO1253 reaches the fallback suffix below, for 2 + 28 = 30 columns,
                    // 18 of them visible.
                    case "ArbitrageO1253":
                    case "Famgobnet385":
                        {
                            // The prefix branches below pair with the suffix branches after them,
                            // by variant name.
                            if (OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "stglnopos2467" || OptionType == "glnocade1453" || OptionType == "ArbitrageO1253" || OptionType == "glnocade2594")
                            {
                                // Pur Lot, Sale Lot and Net Lot (NPURLOT, NSALELOT, NNETLOT)
                                // appear only in the glnocade239, Famgobnet385 and glnocade2936
                                // prefixes.
                                if (OptionType == "glnocade239" || OptionType == "Famgobnet385")
                                {
                                    // The Terminal and lot columns are hidden, and the lot columns
                                    // carry totals.
                                    lcFieldHeader = "Scrip Code|Scrip Name|Terminal|Pur Lot|Sale Lot|Net Lot|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|Cterminal|NPURLOT|NSALELOT|NNETLOT|";
                                    lcDataType = "C|C|C|N|N|N|";
                                    lcColumnWidth = "100|200|100|100|100|100|";
                                    lcColumnSummary = "N|N|N|Y|Y|Y|";
                                    lcColumnVisible = "Y|Y|N|N|N|N|";
                                }
                                else if (OptionType == "glnocade2936")
                                {
                                    // glnocade2936 adds a visible Transaction Date, typed D,
                                    // between scrip name and Terminal; otherwise it matches the
                                    // six-column prefix.
                                    lcFieldHeader = "Scrip Code|Scrip Name|Transaction Date|Terminal|Pur Lot|Sale Lot|Net Lot|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|DTRANSACTIONDATE|Cterminal|NPURLOT|NSALELOT|NNETLOT|";
                                    lcDataType = "C|C|D|C|N|N|N|";
                                    lcColumnWidth = "100|200|100|100|100|100|100|";
                                    lcColumnSummary = "N|N|N|N|Y|Y|Y|";
                                    // Three prefix columns show. Worked example: glnocade2936 ends
                                    // with 7 + 31 = 38 columns, of which 3 + 18 = 21 are visible.
                                    lcColumnVisible = "Y|Y|Y|N|N|N|N|";
                                }
                                else
                                {
                                    // glnocade1453, stglnopos2467 and ArbitrageO1253 use this
                                    // two-column prefix.
                                    lcFieldHeader = "Scrip Code|Scrip Name|";
                                    lcFieldName = "CSCRIPCODE|CSCRIPNAME|";
                                    lcDataType = "C|C|";
                                    lcColumnWidth = "100|200|";
                                    lcColumnSummary = "N|N|";
                                    lcColumnVisible = "Y|Y|";
                                }
                            }
                            else if (OptionType == "scnofo285")
                            {
                                // The prefix holds client code, client name and a hidden terminal
                                // code bound to CTERMCODE, unlike the Cterminal field of the scrip
                                // prefixes.
                                lcFieldHeader = "Client Code|Client Name|Terminal Code|";
                                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|";
                                lcDataType = "C|C|C|";
                                lcColumnWidth = "100|200|80|";
                                lcColumnSummary = "N|N|N|";
                                // With the 31-column suffix, scnofo285 builds 34 columns, of which
                                // 2 + 18 = 20 are visible.
                                lcColumnVisible = "Y|Y|N|";
                            }
                            // Each suffix starts with the multiplier, strike price, option type
                            // and expiry columns. The expiry and option-type handling after the
                            // switch looks these columns up by field name.
                            if (OptionType == "Famgobnet385")
                            {
                                // This is the only suffix in the group with ACRBrokerage but no
                                // Cross Currency Diff or Today's P/L, 29 entries in all.
                                lcFieldHeader += "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|Net Qty|Net Value|ACRBrokerage|Net Average|Market Rate|Market Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                lcFieldName += "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NBROKERAGE|NNETAVERAGE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                // The strike and market rate are N4, the three averages N6, and
                                // expiry and last update DT; the quantities are plain N.
                                lcDataType += "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N2|N6|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                lcColumnWidth += "40|60|40|70|80|90|85|80|90|90|60|80|100|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                                // Purchase Value, Sales Qty, Sales Value, Net Qty, Net Value,
                                // Market Value and Profit/Loss are totalled, along with High Price
                                // and Low Price.
                                lcColumnSummary += "N|N|N|N|N|Y|N|Y|Y|N|Y|Y|N|N|N|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                                // ACRBrokerage is hidden. Famgobnet385's total is 6 + 29 = 35
                                // columns, with 2 + 16 = 18 visible.
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                            else if (OptionType == "glnocade1453" || OptionType == "scnofo285")
                            {
                                // This suffix adds Cross Currency Diff and Today's P/L, giving 31
                                // columns.
                                lcFieldHeader += "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|Net Qty|Net Value|ACRBrokerage|Net Average|Cross Currency Diff|Market Rate|Market Value|Today's P/L|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                // NCROSSCURRPROLOSS sits at entry 15 and NTODAYPROLOSS at entry
                                // 18, just before NPROLOSS.
                                lcFieldName += "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NBROKERAGE|NNETAVERAGE|NCROSSCURRPROLOSS|NMARKET|NMARKETVALUE|NTODAYPROLOSS|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                lcDataType += "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N2|N6|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                lcColumnWidth += "40|60|40|70|80|90|85|80|90|90|60|80|100|80|60|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                                // Cross Currency Diff is not totalled here. The glnocade239 branch
                                // totals it, and otherwise differs only in that column's width.
                                lcColumnSummary += "N|N|N|N|N|Y|N|Y|Y|N|Y|Y|N|N|N|N|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                            else if (OptionType == "glnocade239" || OptionType == "glnocade2936")
                            {
                                lcFieldHeader += "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|Net Qty|Net Value|ACRBrokerage|Net Average|Cross Currency Diff|Market Rate|Market Value|Today's P/L|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                lcFieldName += "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NBROKERAGE|NNETAVERAGE|NCROSSCURRPROLOSS|NMARKET|NMARKETVALUE|NTODAYPROLOSS|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                lcDataType += "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N2|N6|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                // Cross Currency Diff is 80 wide here, against 60 in the
                                // glnocade1453 branch; headers, fields, types and visibility are
                                // identical.
                                lcColumnWidth += "40|60|40|70|80|90|85|80|90|90|60|80|100|80|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                                lcColumnSummary += "N|N|N|N|N|Y|N|Y|Y|N|Y|Y|N|N|Y|N|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                            else if (OptionType == "stglnopos2467")
                            {
                                // This suffix adds Cross Currency Diff but has no brokerage or
                                // Today's P/L column, giving 29 columns.
                                lcFieldHeader += "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|Net Qty|Net Value|Net Average|Cross Currency Diff|Market Rate|Market Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                lcFieldName += "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NNETAVERAGE|NCROSSCURRPROLOSS|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                // DT at entry 27 is Last Update Dt. This suffix is two entries
                                // shorter than the 31-entry ones because it drops brokerage and
                                // Today's P/L.
                                lcDataType += "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N6|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                lcColumnWidth += "40|60|40|70|80|90|85|80|90|90|60|80|80|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                                lcColumnSummary += "N|N|N|N|N|Y|N|Y|Y|N|Y|Y|N|Y|N|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                                // Seventeen entries show, through Profit/Loss. stglnopos2467
                                // therefore builds 2 + 29 = 31 columns, 19 of them visible.
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                            else
                            {
                                // This is the fallback suffix for the remaining variants in the
                                // group, with 28 columns and no brokerage column.
                                lcFieldHeader += "*|/ Price|OT|Expiry Dt|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg|Net Qty|Net Value|Net Average|Market Rate|Market Value|Profit/Loss|Prev. Closing Price|High Price|Low Price|Open Price|Low Circuit|Upper Circuit|No of Trades|Vol Trade Today|Vol Qty|Last Update Dt|52 WeekLow|52 WeekHigh";
                                // Net average binds NNETAVERAGE here, as in every suffix of this
                                // group; none of them consults the checkbox.
                                lcFieldName += "NMULTIPLIER|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NNETAVERAGE|NMARKET|NMARKETVALUE|NPROLOSS|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NOPENPRICE|NLOWERCIRCUITLIMIT|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH";
                                lcDataType += "N|N4|C|DT|N|N2|N6|N|N2|N6|N|N2|N6|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2";
                                lcColumnWidth += "40|60|40|70|80|90|85|80|90|90|60|80|80|60|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                                lcColumnSummary += "N|N|N|N|N|Y|N|Y|Y|N|Y|Y|N|N|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N";
                                // Sixteen entries show, ending at Profit/Loss, and the twelve
                                // market-data columns after it stay hidden.
                                lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                            }
                        }
                        break;
                    // glnocade1315 is set in one pass, with no prefix and suffix split, and is not
                    // named in any step after the switch.
                    case "glnocade1315":
                        {
                            // This is a complete single-string layout of 46 columns. Client and
                            // hierarchy columns follow the market data and start hidden.
                            lcFieldHeader = "Scrip Code|Scrip Name|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Client Code|Client Name|Terminal Code|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                            // Market binds NMARKETRATE and Profit-Loss binds NUNREALPRLO; NPROLOSS
                            // sits under the earlier Profit:Loss header.
                            lcFieldName = "CSCRIPCODE|CSCRIPNAME|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|NOPSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                            lcDataType = "C|C|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|N|N2|N2|N|N2|N2";
                            lcColumnWidth = "100|200|90|100|80|90|90|80|90|90|90|80|90|90|90|100|100|90|90|90|90|90|90|100|90|100|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100";
                            // Every column from (+) Quantity through 52 WeekHigh is totalled
                            // except (+) Average and (-) Average. The codes are not totalled, and
                            // in the last block only quantities and values are.
                            lcColumnSummary = "N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    // glnocade2594 builds 50 columns, assembling each string over eight
                    // statements.
                    case "glnocade2594":
                        {
                            // The strings are built in groups that line up line by line across all
                            // five strings, so an edit to one group must be repeated in the same
                            // group everywhere. This layout has no "lcColumnVisible" row out of
                            // step: each of the eight groups holds 5, 4, 10, 5, 8, 3, 6 and 9
                            // entries.
                            lcFieldHeader = "Terminal Code|Branch Code|Family|Sub Code|Sub Family|";
                            lcFieldHeader += "Dealer Code|Team Leader|Introducer Code|Relationship Code|";
                            // Entry 18 "*" binds Multiplier and entry 19 "/ Price" binds
                            // StrikePrice, which gets the strike template after the switch.
                            lcFieldHeader += "Transaction Date|Exchange|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|*|/ Price|";
                            lcFieldHeader += "OT|Instruction Type|Base Unit|Unit Of Measurement|Unit Of Trading|";
                            // Expiry Date is entry 30 overall, bound to ExpiryDate, the column
                            // whose placeholder date is blanked after the switch.
                            lcFieldHeader += "TradeablLot|Price Numerator|Price Denominator|General Numerator|General DeNominator|Expiry Date|Product Code|Operation|";
                            // The B/f columns bind the uppercase NBFQTY, NBFVALUE and NBFAVERAGE,
                            // unlike the mixed-case names around them.
                            lcFieldHeader += "B/f Quantity|B/f Value|B/f Average|";
                            lcFieldHeader += "Purchase Qty|Purchase Value|Purchase Average|Sales Qty|Sales Value|Sales Average|";
                            // Total Charges binds TotalInward, and BSE Code and NSE Symbol bind
                            // CBSESTKCODE and CNSESYMBOL.
                            lcFieldHeader += "Net Qty|Net Value|Net Average|Total Charges|Market Rate|Market Value|Profit/Loss|BSE Code|NSE Symbol";

                            // This variant uses mixed-case field names, unlike the others. The
                            // lookups after the switch use these exact spellings ("Optiontype",
                            // "StrikePrice", "ExpiryDate").
                            lcFieldName = "TermCode|BrCode|Family|SubCode|SubFamily|";
                            lcFieldName += "DealerCode|TeamLeader|IntroCode|RelationCode|";
                            lcFieldName += "TransactionDate|ExchangeName|BookType|Settlement|ScripCode|ScripName|ClientCode|ClientName|Multiplier|StrikePrice|";
                            lcFieldName += "Optiontype|InstructionType|BaseUnit|UnitOfMeasurement|UnitOfTrading|";
                            lcFieldName += "TradeablLot|PriceNumerator|PriceDenominator|GeneralNumerator|GeneralDeNominator|ExpiryDate|ProductCode|Operation|";
                            lcFieldName += "NBFQTY|NBFVALUE|NBFAVERAGE|";
                            lcFieldName += "PurchaseQty|PurchaseValue|PurchaseAverage|SalesQty|SalesValue|SalesAverage|";
                            lcFieldName += "NetQty|NetValue|NetAverage|TotalInward|MarketRate|MarketValue|ProfitLoss|CBSESTKCODE|CNSESYMBOL";

                            // The nine terminal and hierarchy columns at the front are all hidden.
                            lcColumnVisible = "N|N|N|N|N|";
                            lcColumnVisible += "N|N|N|N|";
                            // Client Code and Client Name are hidden. The date, exchange, book
                            // type, settlement, scrip pair, multiplier and strike all show.
                            lcColumnVisible += "Y|Y|Y|Y|Y|Y|N|N|Y|Y|";
                            // Only OT shows in this group.
                            lcColumnVisible += "Y|N|N|N|N|";
                            // Expiry Date is the one visible entry among these eight contract
                            // columns. In all, 26 of the 50 columns show.
                            lcColumnVisible += "N|N|N|N|N|Y|N|N|";
                            lcColumnVisible += "Y|Y|Y|";
                            lcColumnVisible += "Y|Y|Y|Y|Y|Y|";
                            // Every net and P/L column shows; only BSE Code and NSE Symbol are
                            // hidden.
                            lcColumnVisible += "Y|Y|Y|Y|Y|Y|Y|N|N";

                            lcColumnWidth = "80|80|80|80|80|";
                            lcColumnWidth += "80|80|80|80|";
                            // Scrip Name and Client Name get 150 and Settlement gets 87, while
                            // most other columns here are 80.
                            lcColumnWidth += "80|80|80|87|90|150|80|150|40|70|";
                            lcColumnWidth += "30|80|80|80|80|";
                            lcColumnWidth += "80|80|80|80|80|80|80|80|";
                            lcColumnWidth += "90|90|90|";
                            lcColumnWidth += "100|100|100|100|100|100|";
                            lcColumnWidth += "100|100|100|80|100|100|100|80|80";

                            lcDataType = "C|C|C|C|C|";
                            lcDataType += "C|C|C|C|";
                            // Transaction Date is typed D, the multiplier N and the strike N4.
                            lcDataType += "D|C|C|C|C|C|C|C|N|N4|";
                            lcDataType += "C|C|N|N|N|";
                            lcDataType += "C|N|N|N|N|DT|C|N|";
                            lcDataType += "N2|N2|N2|";
                            // Quantities are N3, values N2 and averages N4, the same pattern the
                            // net group uses.
                            lcDataType += "N3|N2|N4|N3|N2|N4|";
                            lcDataType += "N3|N2|N4|N2|N2|N2|N2|C|C";

                            lcColumnSummary = "N|N|N|N|N|";
                            lcColumnSummary += "N|N|N|N|";
                            lcColumnSummary += "N|N|N|N|N|N|N|N|N|N|N|";
                            lcColumnSummary += "N|N|N|N|N|";
                            lcColumnSummary += "N|N|N|N|N|N|N|";
                            // All three B/f columns are totalled, including B/f Average.
                            lcColumnSummary += "Y|Y|Y|";
                            // Purchase and sales quantities and values are totalled, but not their
                            // averages.
                            lcColumnSummary += "Y|Y|N|Y|Y|N|";
                            // Net Qty, Net Value, Market Value and Profit/Loss are totalled; Net
                            // Average, Total Charges, Market Rate and the two codes are not.
                            lcColumnSummary += "Y|Y|N|N|N|Y|Y|N|N";
                        }
                        break;
                    // PersonalAd2566 is a 14-column layout of stock and return figures per scrip,
                    // and no step after the switch targets it.
                    case "PersonalAd2566":
                        {
                            // The client code column is present but hidden. All amount columns are
                            // totalled.
                            lcFieldHeader = "Client Code|Scrip Code|Scrip Name|O/S Stock|O/S Value|O/S Avg|Gross Booked Profit|Gross Booked Loss|Gross MTM|Gross Return|Brokerage|STT Charges|Other Charges|Net Return";
                            lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NGROSSBOOKEDPROFIT|NGROSSBOOKEDLOSS|NGROSSMTM|NGROSSRETURN|NBROKERAGE|NSTTCHARGES|NOTHERCHARGES|NNETRETURN";
                            // Every amount column, including Brokerage, uses N2, and the three
                            // code columns are C.
                            lcDataType = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                            lcColumnWidth = "100|95|145|95|95|95|95|95|95|95|95|95|95|95";
                            lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            // Thirteen of the fourteen columns show, from Scrip Code on.
                            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        break;
                    // glnocade1338 extends the 46-column scrip layout with a leading hidden client
                    // code and the strike, option-type and expiry columns, 50 in all.
                    case "glnocade1338":
                        {
                            // The name CCLIENTCODE appears twice in this field list. Both columns
                            // bind the same field.
                            lcFieldHeader = "Client Code|Scrip Code|Scrip Name|/ Price|OT|Expiry Dt|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Client Code|Client Name|Terminal Code|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                            lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|NOPSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                            // Expiry Dt is typed D and the strike N4. Because this variant is in
                            // the shared list after the switch, EXPIRYDATE is blanked for
                            // placeholder dates and both option templates are attached.
                            lcDataType = "C|C|C|N4|C|D|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|N|N2|N2|N|N2|N2";
                            lcColumnWidth = "95|100|200|60|40|70|90|100|80|90|95|80|90|90|90|80|80|90|90|95|100|90|90|90|90|90|90|100|90|100|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100";
                            lcColumnSummary = "N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N";
                            // The first Client Code is hidden and the next 19 columns show,
                            // through Overall Pr/Lo; the client, hierarchy and period columns
                            // after them are hidden.
                            lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    // scnofo2485 keys on client code and name and places the option columns next.
                    // It ends with ten hierarchy codes and a hidden scrip pair, 42 columns in all.
                    case "scnofo2485":
                        {
                            lcFieldHeader = "Client Code|Client Name|/ Price|OT|Expiry Dt|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Branch Code|Family Code|Subfamily Code|Subbroker Code|Terminal Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code|Scrip Code|Scrip Name";
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|CBRANCHCODE|CFAMILYCODE|CSUBFAMILYCODE|CSUBCODE|CTERMCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME";
                            lcDataType = "C|C|N4|C|D|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnWidth = "95|200|60|40|70|90|100|80|90|100|80|90|90|90|90|80|90|90|100|100|90|90|90|90|90|90|100|90|100|90|100|100|100|100|100|100|100|100|100|100|100|100";
                            lcColumnSummary = "N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                            // Nineteen columns show, through Overall Pr/Lo; every hierarchy and
                            // scrip column after them is hidden.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    // scnofo2483 is the 46-column layout keyed by client, without the scrip pair,
                    // terminal or hierarchy columns, 37 in all.
                    case "scnofo2483":
                        {
                            lcFieldHeader = "Client Code|Client Name|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                            // Op. Quantity binds NOPTSTOCKQUANTITY, as in the PersonalAd2879
                            // layout.
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|NOPTSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                            // The opening, purchase and sales quantities at the end are N, and
                            // their values and averages N2.
                            lcDataType = "C|C|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|N|N2|N2|N|N2|N2|N|N2|N2";
                            lcColumnWidth = "100|200|90|100|80|90|100|80|90|90|90|90|90|90|90|100|100|90|90|90|90|90|90|100|90|100|90|90|100|100|100|100|100|100|100|100|100";
                            lcColumnSummary = "N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|N";
                            // Sixteen columns show, through Overall Pr/Lo.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        }
                        break;
                    case "Cglobal255":
                        {
                            // The scrip code and name lead this layout. They are frozen to the
                            // left after generation.
                            lcFieldHeader = "Scrip Code|Scrip Name|Op. Qty|Op. Valuation|Op. Average|+ Quantity|+ Valuation|+ Average|- Quantity|- Valuation|- Average|Net Qty.|Net Valuation|Net Average|Market Rate|Valuation|MTM P/L|Del. Actual P/L|Cash Spec+ Qty|Cash Spec+ Value|Cash Spec+ Avg|Cash Spec- Qty|Cash Spec- Value|Cash Spec- Avg|Cash Actual P/L|Der. Spec+ Qty|Der. Spec+ Value|Der. Spec+ Avg|Der. Spec- Qty|Der. Spec- Value|Der. Spec- Avg|Der. Actual P/L|Total P/L|Branch|Dealer|Family|Sub Code|TeamLeader|Introducer";
                            // The opening, delivery, cash speculative and derivative speculative
                            // blocks each follow a quantity, value and average pattern, and an
                            // actual P/L column follows the cash and derivative blocks.
                            lcFieldName = "CSCRIPCODE|CSCRIPNAME|NOPENQTY|NOPENAMT|NOPENAVG|NDELPURQTY|NDELPURVALUE|NDELPURAVG|NDELSELLQTY|NDELSELLVALUE|NDELSELLAVG|NNETDELQTY|NNETDELVALUE|NNETDELAVG|NMARKET|NVALUATION|NMTMPROFITLOSS|NACTPROFITLOSS|NNSPECPURQTY|NNSPECPURVALUE|NNSPECPURAVG|NNSPECSELLQTY|NNSPECSELLVALUE|NNSPECSELLAVG|NNSPECACTPL|NNDSPECPURQTY|NNDSPECPURVALUE|NNDSPECPURAVG|NNDSPECSELLQTY|NNDSPECSELLVALUE|NNDSPECSELLAVG|NNDSPECACTPL|NNTOTALPROFITLOSS|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE";
                            // Quantities are N and money columns N2, following the same triple
                            // pattern.
                            lcDataType = "C|C|N|N2|N2|N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N|N2|N2|N|N2|N2|N2|N|N2|N2|N|N2|N2|N2|N2|C|C|C|C|C|C";
                            lcColumnWidth = "100|150|90|100|80|90|90|90|90|90|90|90|90|100|100|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|80|80|90|90|100|90";
                            // The opening columns, all averages and Market Rate are not totalled;
                            // the other quantities, values and P/L columns are.
                            lcColumnSummary = "N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|Y|N|Y|Y|N|Y|Y|N|N|N|N|N|N";
                            // The first 33 columns show, ending at Total P/L, and the six
                            // hierarchy codes are hidden.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                        }
                        break;

                    case "Sglobal1006":
                        {
                            // The client code and name lead this layout. They are frozen to the
                            // left after generation.
                            lcFieldHeader = "Client Code|Client Name|Op. Qty|Op. Valuation|Op. Average|+ Quantity|+ Valuation|+ Average|- Quantity|- Valuation|- Average|Net Qty.|Net Valuation|Net Average|Market Rate|Valuation|MTM P/L|Del. Actual P/L|Cash Spec+ Qty|Cash Spec+ Value|Cash Spec+ Avg|Cash Spec- Qty|Cash Spec- Value|Cash Spec- Avg|Cash Actual P/L|Der. Spec+ Qty|Der. Spec+ Value|Der. Spec+ Avg|Der. Spec- Qty|Der. Spec- Value|Der. Spec- Avg|Der. Actual P/L|Total P/L|Branch|Dealer|Family|Sub Code|TeamLeader|Introducer";
                            // Apart from the client pair in front and a few widths, this layout
                            // matches Cglobal255 in fields, types, totals and visibility.
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NOPENQTY|NOPENAMT|NOPENAVG|NDELPURQTY|NDELPURVALUE|NDELPURAVG|NDELSELLQTY|NDELSELLVALUE|NDELSELLAVG|NNETDELQTY|NNETDELVALUE|NNETDELAVG|NMARKET|NVALUATION|NMTMPROFITLOSS|NACTPROFITLOSS|NNSPECPURQTY|NNSPECPURVALUE|NNSPECPURAVG|NNSPECSELLQTY|NNSPECSELLVALUE|NNSPECSELLAVG|NNSPECACTPL|NNDSPECPURQTY|NNDSPECPURVALUE|NNDSPECPURAVG|NNDSPECSELLQTY|NNDSPECSELLVALUE|NNDSPECSELLAVG|NNDSPECACTPL|NNTOTALPROFITLOSS|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE";
                            lcDataType = "C|C|N|N2|N2|N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N|N2|N2|N|N2|N2|N2|N|N2|N2|N|N2|N2|N2|N2|C|C|C|C|C|C";
                            lcColumnWidth = "100|150|80|100|90|90|90|90|90|90|90|90|100|100|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|80|90|90|90|100|90";
                            lcColumnSummary = "N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N|N|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|Y|N|Y|Y|N|Y|Y|N|N|N|N|N|N";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                        }
                        break;

                    // alcader251 has 16 columns: four key columns, then delivery and speculative
                    // quantity and value pairs, with one Average column.
                    case "alcader251":
                        {
                            lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Del. Sale Qty.|Del. Sale Value|Del. Buy Qty.|Del. Buy Value|Del. Net Qty.|Del. Net Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sale Qty|Spec. Sale Value|Spec. Net value/Profit & Loss";
                            // The headers say client and scrip, but the bound fields are
                            // CBRANCHCODE/CBRANCHNAME and CROCODE/CRONAME. The data source must
                            // supply those names.
                            lcFieldName = "CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|NDSalesQty|NDSalesValue|NDBuyQty|NDBuyValue|NDNetQty|NDNetValue|Naverage|NSpecBuyQty|NSpecBuyValue|NSpecSaleQty|NSpecSaleValue|NPROLOSS";
                            lcDataType = "C|C|C|C|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2";
                            lcColumnWidth = "95|130|95|130|80|80|80|80|80|80|80|80|80|80|80|90";
                            // Every column after the four keys is totalled, including Average.
                            lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            // The first two columns, bound to CBRANCHCODE and CBRANCHNAME under
                            // the client headers, are hidden, and the CROCODE pair under the scrip
                            // headers shows.
                            lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        break;
                    // alcader253 has 27 columns: keys, the strike, option and expiry columns,
                    // exercised and assigned figures, and nine trailing codes.
                    case "alcader253":
                        {
                            lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|/ Price|OT|Expiry Date|Exercised Qty.|Exercised Value|Assigned Qty.|Assigned Value|Ex. - Assig. Qty.|Ex. - Assig. Value|Spec. Buy Qty|Spec. Buy Value|Spec. Sell Qty|Spec. Sell Value|Actual +/-|Terminal Cd.|Family Cd.|Sub Code|Branch Cd.|Sub Family|Dealer Cd.|TeamLeder Cd.|Introducercode Cd.|relationship Cd.";
                            // The headers and field names pair by position. For example,
                            // "Exercised Qty." binds CQUANTITY and "Actual +/-" binds
                            // NSpecSaleValue.
                            lcFieldName = "OOWNCODE|CCLIENTNAME|COMPCODE|CSCRIPNAME|STRIKEPRICE|OPTIONTYPE|EXPIRYDATE|CQUANTITY|CVALUE|DQUANTITY|DVALUE|NDNetQty|NDNetValue|SPQTY|SPVALUE|SSQTY|SSVALUE|NSpecSaleValue|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                            // The strike is N2 here rather than the N4 used in the other layouts,
                            // and expiry is D.
                            lcDataType = "C|C|C|C|N2|C|D|N|N2|N|N2|N|N2|N|N2|N|N2|N2|C|C|C|C|C|C|C|C|C";
                            lcColumnWidth = "95|180|95|180|90|30|90|90|90|90|90|90|90|90|90|90|90|80|80|80|80|80|80|80|80|80|80";
                            // Totals cover every quantity and value from Exercised Qty. through
                            // Actual +/-.
                            lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                            // The client pair and the Ex. - Assig. pair are hidden, and so are the
                            // nine trailing codes.
                            lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N"; 
                        }
                        break;
                    // alcader1375 is alcader251 with Exch., BookType, Settlement and Tran.Dt.
                    // inserted after the scrip pair, 20 columns in all.
                    case "alcader1375":
                        {
                            lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Exch.|BookType|Settlement|Tran.Dt.|Del. Sale Qty.|Del. Sale Value|Del. Buy Qty.|Del. Buy Value|Del. Net Qty.|Del. Net Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sale Qty|Spec. Sale Value|Spec. Net value/Profit & Loss";
                            lcFieldName = "CBRANCHCODE|CBRANCHNAME|CROCODE|CRONAME|CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NDSalesQty|NDSalesValue|NDBuyQty|NDBuyValue|NDNetQty|NDNetValue|Naverage|NSpecBuyQty|NSpecBuyValue|NSpecSaleQty|NSpecSaleValue|NPROLOSS";
                            lcDataType = "C|C|C|C|C|C|N|D|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2";
                            lcColumnWidth = "95|130|95|130|80|90|80|80|80|80|80|80|80|80|80|80|80|80|80|90";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            // As in alcader251, the CBRANCH pair is hidden and the CROCODE pair
                            // shows, along with the four inserted columns.
                            lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        break;
                    case "Sglobal290":
                        {
                            // Sglobal290 binds the same fields as alcader251 but puts the CROCODE
                            // pair first, still under scrip headers, and the CBRANCH pair second
                            // under client headers.
                            lcFieldHeader = "Scrip Code|Scrip Name|Client Code|Client Name|Del. Sale Qty.|Del. Sale Value|Del. Buy Qty.|Del. Buy Value|Del. Net Qty.|Del. Net Value|Average|Spec. Buy Qty|Spec. Buy Value|Spec. Sale Qty|Spec. Sale Value|Profit/Loss";
                            lcFieldName = "CROCODE|CRONAME|CBRANCHCODE|CBRANCHNAME|NDSalesQty|NDSalesValue|NDBuyQty|NDBuyValue|NDNetQty|NDNetValue|Naverage|NSpecBuyQty|NSpecBuyValue|NSpecSaleQty|NSpecSaleValue|NPROLOSS";
                            lcDataType = "C|C|C|C|N|N2|N|N2|N|N2|N2|N|N2|N|N2|N2";
                            // Client Name is 220 wide, the widest column in this layout.
                            lcColumnWidth = "95|130|95|220|80|80|80|80|80|80|80|80|80|80|80|80";
                            lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            // Here the scrip pair is hidden and the client pair shown, the reverse
                            // of alcader251.
                            lcColumnVisible = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                        }
                        break;
                    // Both labels share one 22-column bill layout, and neither is named in the
                    // steps after the switch.
                    case "StockExcha181":
                    case "ClientWise226":
                        // In this case the field names are assigned before the headers. Order does
                        // not matter, because nothing is generated until after the switch.
                        lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CBILLNUMBER|DBILLDATE|DOPENINGDATE|CCLIENTCODE|CCLIENAME|CBRCODE|NBILLDAMOUNT|NBILLCAMOUNT|NDRMARGIN|NCRMARGIN|CTERMCODE|CDEALERCODE|CFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPRODUCTCODE|CPRODUCTDESCRIPTION";
                        lcFieldHeader = "Exch|Book Type|Book Type Code|Settlement|Bill Number|Bill Date|Settlement Date|Client Code|Client Name|Branch Code|Bill Debit Amount|Bill Credit Amount|Debit Margin|Credit Margin|Term Code|Dealer Code|Family|Team Leader|Introducer Code|Relationship Code|Product Code|Product Description";
                        // Bill Date and Settlement Date are D, and the settlement number bound to
                        // NVALLAN is N.
                        lcDataType = "C|C|C|N|C|D|D|C|C|C|N2|N2|N2|N2|C|C|C|C|C|C|N|C";
                        lcColumnWidth = "70|100|100|80|100|100|100|100|200|90|100|100|90|90|90|90|90|100|100|100|90|100";
                        // Book Type Code, the client and branch codes, and the eight codes after
                        // Credit Margin are hidden.
                        lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                        // Only the bill debit and credit amounts and the two margins are totalled.
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                        break;
                    // gltrcader1334 has 15 columns with buy and sell figures side by side per
                    // scrip.
                    case "gltrcader1334":
                        // Err.Flag (NERRORFLAG) is typed N0 and hidden.
                        lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|DBUYDATE|NBUYQUANTITY|NBUYCHARGES|NBUYNETRATE|NBOUGHTAMT|DSELLDATE|NSELLQUANTITY|NSELLCHARGES|NSELLNETRATE|NSALESAMT|NPROFITLOSS|NERRORFLAG";
                        lcFieldHeader = "Client Code|Scrip Code|Scrip Name|Buy Date|Buy Qty.|Buy Charges|Buy Net Rate|Bought Amt.|Sell Date|Sell Qty.|Sell Charges|Sell Rate|Sale Amt|Profit & Loss|Err.Flag";
                        // Quantities are N3, net rates N4, and amounts and charges N2.
                        lcDataType = "C|C|C|D|N3|N2|N4|N2|D|N3|N2|N4|N2|N2|N0";
                        lcColumnWidth = "90|90|150|85|85|85|85|85|85|85|85|85|85|85|70";
                        // Client code, both charges columns and Err.Flag are hidden.
                        lcColumnVisible = "N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|N";
                        // Only Buy Qty., Sell Qty. and Profit & Loss are totalled.
                        lcColumnSummary = "N|N|N|N|Y|N|N|N|N|Y|N|N|N|Y|N";
                        break;
                    // gltrcader1336 adds expiry, strike and option type after the scrip pair, and
                    // ten contract columns before Err.Flag, 28 columns in all.
                    case "gltrcader1336":
                        // Buy Charges comes before Buy Qty. here, the reverse of gltrcader1334's
                        // order, and the sell side follows the same pattern.
                        lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|EXPIRYDATE|NSTRIKEPRICE|OPTIONTYPE|DBUYDATE|NBUYCHARGES|NBUYQUANTITY|NBUYNETRATE|NBOUGHTAMT|DSELLDATE|NSELLCHARGES|NSELLQUANTITY|NSELLNETRATE|NSALESAMT|NPROFITLOSS|COPERATION|CINSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|NERRORFLAG";
                        lcFieldHeader = "Client Code|Scrip Code|Scrip Name|Expiry Date|Strike Price|OT|Buy Date|Buy Charges|Buy Qty.|Buy Net Rate|Bought Amt|Sell Date|Sell Charges|Sell Qty.|Sell Net Rate|Sale Amt.|Profit & Loss|Operation|Instrument Type|Base Unit|Unit Of Measurement|Unit Of Trading|Trade-able lot|Price Numerator|Price Denominator|Gen. Numerator|Gen. Denominator|Err.Flag";
                        lcDataType = "C|C|C|D|N2|C|D|N2|N3|N4|N2|D|N2|N3|N4|N2|N2|C|C|N|C|C|N|N4|N4|N4|N4|N0";
                        lcColumnWidth = "90|90|150|85|85|40|85|85|85|85|85|85|85|85|85|85|85|85|85|85|60|60|80|85|85|85|85|70";
                        // Expiry Date is hidden while Strike Price and OT show; the charges,
                        // contract columns and Err.Flag are hidden.
                        lcColumnVisible = "N|Y|Y|N|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                        // Totals cover Buy Qty., Sell Qty. and Profit & Loss, at entries 9, 14 and
                        // 17.
                        lcColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N";
                        break;
                    case "ShortTermL2559":
                        // Field names here mix case, such as nCutoffrate and cIsincode, and must
                        // match the data source exactly.
                        lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|DBUYDATE|NBUYQUANTITY|NBUYNETRATE|nCutoffrate|NBOUGHTAMT|DRECORDBUYDATE|DSELLDATE|NSELLQUANTITY|NSELLNETRATE|NSALESAMT|DRECORDSELLDATE|NCHARGES|NNOOFDAYS|NSHORTPRLO|NLONGPRLO|nCutofflongprlo|NSPECPRLO|NSTOCKQUANTITY|NERRORFLAG|cIsincode";
                        // There are 23 columns, with record dates beside the buy and sell dates
                        // and short-term, long-term and speculative P/L columns.
                        lcFieldHeader = "Client Code|Scrip Code|Scrip Name|Buy Date|Bought Qty|Bought Rate|Cut off Rate|Bought Value|Record Buy Date|Sell Date|Sold Qty|Sold Rate|Sold Amount|Record Sell Date|Other Charges|No. of Days|Short Term|Long Term|Long Term (As per Taxation)|Spec:Pr-Lo|Stock Qty.|Error Flag|ISIN Code";
                        lcDataType = "C|C|C|D|N|N4|N4|N2|D|D|N|N4|N2|D|N2|N|N2|N2|N2|N2|N2|N0|C";
                        lcColumnWidth = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|50|90|90|90|90|90|90|90";
                        // Client code, both record dates, Stock Qty., Error Flag and ISIN Code are
                        // hidden.
                        lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N";
                        // Bought Value, Sold Amount, the four P/L columns and Stock Qty. are
                        // totalled.
                        lcColumnSummary = "N|N|N|N|N|N|N|Y|N|N|N|N|Y|N|N|N|Y|Y|Y|Y|Y|N|N";
                        break;

                    // ShortTermL2561 has no date columns and adds outstanding buy and sales
                    // columns, 17 in all.
                    case "ShortTermL2561":
                        lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NBUYQUANTITY|NBOUGHTAMT|NSELLQUANTITY|NSALESAMT|NCHARGES|NSHORTPRLO|NLONGPRLO|nCutofflongprlo|NSPECPRLO|NOSBUYQUANTITY|NOSBOUGHTAMT|NOSSELLQUANTITY|NOSSALESAMT|NERRORFLAG";
                        lcFieldHeader = "Client Code|Scrip Code|Scrip Name|Bought Qty|Bought Amount|Sold Qty|Sold Amount|Other Charges|Short Term|Long Term|Long Term (As per Taxation)|Spec:Pr-Lo|O/S Buy Qty|O/S Buy Value|O/S Sales Qty|O/S Sales Value|Error Flag";
                        // Bought and sold quantities are N4 here, against N for ShortTermL2559.
                        lcDataType = "C|C|C|N4|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N0";
                        lcColumnWidth = "100|100|150|100|100|90|100|100|90|90|100|90|90|100|100|100|90";
                        // Client code, Other Charges and Error Flag are hidden.
                        lcColumnVisible = "N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N";
                        // Quantities, including the outstanding ones, are not totalled; amounts
                        // and the P/L columns are.
                        lcColumnSummary = "N|N|N|N|Y|N|Y|N|Y|Y|Y|Y|N|Y|N|Y|N";
                        break;

                    case "ArbitrageO1672":
                        {
                            // The cash-side and FO-side columns run in parallel. The two
                            // last-update dates are bound to DLASTUPDATEDATE and DLASTUPDATEDATE1
                            // so their names stay distinct.
                            lcFieldHeader = "Client Code|Scrip Code|Scrip Name|/ Price|OT|Expiry Date|Cash Pur Qty|Cash Pur Avg.|Cash Pur Value|Cash Sales Qty|Cash Sales Avg.|Cash Sales Value|Cash Net (Q)|Cash Net Avg.|Cash Net (V)|Cash Closing Mkt|Cash Closing Price|Cash Pur High Price|Cash Low Price|Cash Open Price|Cash Lower Limit|Cash Upper Limit|Cash No of Trades|Cash Vol Trade Today|Cash Vol Qty|Last Update Dt.|Cash 52 WeekLow|Cash 52 WeekHigh|Cash Mkt Value|Cash Pro-Loss|Operation|Inst. Type|Base Unit|Unit of Measure|Unit of Trading|Trade Able Lot|Price Num|Price Denominator|Gen. Num|Gen. Denominator|FO Pur. Qty|FO Pur. Avg.|FO Pur. Val|FO Sales. Qty|FO Sales Avg.|FO Sales Val|FO Net Qty|FO Net Avg.|FO Net Val|FO Closing Mkt.|FO Prv. Closing Price|FO Prv. High Price|FO Low Price|FO Open Price|FO Lower Limit|FO Upper Limit|FO No. of  Trades|FO Vol. Traded Today|FO Vol Qty|Last Update Dt.1|FO 52 WeekLow|FO 52 WeekHigh|FO Mkt Value|FO Pro-Loss|Final Net Qty|Overall Pro-Loss";
                            // There are 66 field names. Cash-side names carry NCASH and FO-side
                            // names NFO, and NFINALQTY and NOVERALLPROLOSS close the list.
                            lcFieldName = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NCASHPURCHQTY|NCASHPURCHAVERAGE|NCASHPURCHVALUE|NCASHSALESQTY|NCASHSALESAVERAGE|NCASHSALESVALUE|NCASHNETQTY|NCASHNETAVERAGE|NCASHNETVALUE|NCASHCLOSINGMARKET|NCASHPRVCLOSINGPRICE|NCASHPRVHIGHPRICE|NCASHLOWPRICE|NCASHOPENPRICE|NCASHLOWERLIMIT|NCASHUPPERLIMIT|NCASHNOOFTRADES|NCASHVOLTRADEDTODAY|NCASHVOLQTY|DLASTUPDATEDATE|NCASH52WEEKLOW|NCASH52WEEKHIGH|NCASHMARKETVALUE|NCASHPROLOSS|COPERATION|CINSTRUTYP|NBASEUNIT|CUNITOFMEASUREMENT|CUNITOFTRADING|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|NFOPURCHQTY|NFOPURCHAVERAGE|NFOPURCHVALUE|NFOSALESQTY|NFOSALESAVERAGE|NFOSALESVALUE|NFONETQTY|NFONETAVERAGE|NFONETVALUE|NFOCLOSINGMARKET|NFOPRVCLOSINGPRICE|NFOPRVHIGHPRICE|NFOLOWPRICE|NFOOPENPRICE|NFOLOWERLIMIT|NFOUPPERLIMIT|NFONOOFTRADES|NFOVOLTRADEDTODAY|NFOVOLQTY|DLASTUPDATEDATE1|NFO52WEEKLOW|NFO52WEEKHIGH|NFOMARKETVALUE|NFOPROLOSS|NFINALQTY|NOVERALLPROLOSS";
                            lcDataType = "C|C|C|N4|C|D|N|N2|N2|N2|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|DT|N2|N2|N2|N2|C|C|N2|C|C|N2|N2|N2|N2|N2|N|N2|N2|N2|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N|DT|N2|N2|N2|N2|N2|N2";
                            lcColumnWidth = "100|100|200|60|40|85|100|100|100|100|100|100|90|100|90|100|100|100|100|100|100|100|100|100|90|100|100|100|100|100|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|100";
                            lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|N|N|Y|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y";
                            // 32 of the 66 columns show: the keys and option columns, the cash
                            // trading block, cash market value and P/L, the FO trading block with
                            // its closing market, and the last four.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                        }
                        break;

                    // No layout is set for unknown variants, so Generate receives empty strings.
                    default:
                        break;
                }

                // The columns exist only after this call. Every column lookup below must therefore
                // come after it and use a field name set in this variant's field string.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lcColumnWidth, lcDataType, lcColumnSummary, grConCashSegCul, "", false, "", "");

                // Freezing keeps the identifying columns in view while the wide layout scrolls
                // horizontally.
                if (OptionType == "Cglobal255")
                {
                    // Cglobal255 binds CSCRIPCODE and CSCRIPNAME, so both lookups find columns;
                    // the same lines would need those field names in any other variant.
                    grConCashSegCul.Columns["CSCRIPCODE"].Fixed = FixedStyle.Left;
                    grConCashSegCul.Columns["CSCRIPNAME"].Fixed = FixedStyle.Left;
                }
                if (OptionType == "Sglobal1006")
                {
                    grConCashSegCul.Columns["CCLIENTCODE"].Fixed = FixedStyle.Left;
                    grConCashSegCul.Columns["CCLIENTNAME"].Fixed = FixedStyle.Left;
                }
                // The mixed-case names are used here because this variant's field names differ
                // from the uppercase ones used elsewhere.
                if (OptionType == "glnocade2594")
                {
                    // The option type gets OpnTypColumnTemplate2 and the strike gets
                    // OpnTypColumnTemplate1, the same pairing used for every variant below.
                    grConCashSegCul.Columns["Optiontype"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                    grConCashSegCul.Columns["StrikePrice"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
                    // Treating DateTime.MinValue as null and showing it as empty text hides
                    // placeholder expiry dates on rows that have no real expiry.
                    grConCashSegCul.Columns["ExpiryDate"].EditSettings.NullValue = DateTime.MinValue;
                    // This variant gets its expiry blanking here rather than in the shared block
                    // below, because its column is named ExpiryDate, not EXPIRYDATE.
                    grConCashSegCul.Columns["ExpiryDate"].EditSettings.NullText = String.Empty;
                }
                // Every variant listed here must define an EXPIRYDATE column, or the lookup fails
                // and the rest of this method is skipped.
                if ((OptionType == "Cglobal229") || (OptionType == "GlobalRepo184") || (OptionType == "glnocade239") || (OptionType == "glnocade2936") || (OptionType == "Famgobnet385") || (OptionType == "stglnopos2467") || (OptionType == "scnofo285") || (OptionType == "SubBrokerW431") || (OptionType == "glnocade1338") || (OptionType == "scnofo2485") || (OptionType == "glnocade1453") || (OptionType == "ArbitrageO1253"))
                {
                    // Each of the twelve listed variants binds EXPIRYDATE in its layout above. A
                    // row whose expiry equals DateTime.MinValue then shows an empty cell.
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullText = "";
                    // These variants also need OPTIONTYPE and NSTRIKEPRICE columns for the option
                    // display templates.
                    if ((OptionType == "glnocade239") || (OptionType == "glnocade2936") || (OptionType == "Famgobnet385") || (OptionType == "stglnopos2467") || (OptionType == "scnofo285") || (OptionType == "SubBrokerW431") || (OptionType == "glnocade1338") || (OptionType == "scnofo2485") || (OptionType == "glnocade1453") || (OptionType == "ArbitrageO1253") || (OptionType == "Cglobal229"))
                    {
                        // All eleven variants in this inner list bind both OPTIONTYPE and
                        // NSTRIKEPRICE in their layouts.
                        grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                        grConCashSegCul.Columns["NSTRIKEPRICE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
                    }
                }
                // This variant is absent from the inner list above, so it gets its templates here.
                // Its expiry settings are applied a second time.
                if (OptionType == "GlobalRepo184")
                {
                    grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                    grConCashSegCul.Columns["NSTRIKEPRICE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
                    // Setting the same NullValue and NullText again leaves the column as the
                    // shared block already set it.
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grConCashSegCul.Columns["EXPIRYDATE"].EditSettings.NullText = string.Empty;
                }
                // Only the option-type template is applied here; this layout keeps its strike
                // price as an ordinary column.
                if (OptionType == "gltrcader1336")  // Code|Scrip | Expiry Date | Strike Price| OT | Buy Date | Buy Charges | Buy Qty. | Buy Net Rate | Bought Amt | Sell Date | Sell Charges | Sell Qty. | Sell Net Rate | Sale Amt. | Profit & Loss | Operation | Instrument Type | Base Unit | Unit Of Measurement | Unit Of Trading | Trade-able lot | Price Numerator | Price Denominator | Gen. Numerator | Gen. Denominator | Err.Flag
                {
                    // gltrcader1336 does bind NSTRIKEPRICE, but that column keeps the N2 format
                    // set by its layout.
                    grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                }
                // ArbitrageO1672 gets both templates but no expiry blanking, so its EXPIRYDATE
                // column, typed D, stays as generated.
                if (OptionType == "ArbitrageO1672")
                {
                    grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                    grConCashSegCul.Columns["NSTRIKEPRICE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
                }
                // This variant binds the strike price as STRIKEPRICE, not NSTRIKEPRICE.
                if (OptionType == "alcader253")
                {
                    // alcader253's OPTIONTYPE uses the same uppercase name as the other layouts;
                    // only the strike key differs.
                    grConCashSegCul.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as System.Windows.Controls.ControlTemplate;
                    grConCashSegCul.Columns["STRIKEPRICE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
                }
                // The row template comes from application-wide resources, not from this control's
                // resources. The "as" cast yields null if the view is not an EvraNex, and the
                // assignment then throws and is caught below.
                if (OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561")
                    (grConCashSegCul.View as EvraNex).DataRowTemplate = Application.Current.Resources["ErrorCode_ColumnTemplate"] as DataTemplate;
            }
            catch (Exception Ex)
            {
                // Errors are logged with the method name, and the grid is left in whatever state
                // it reached before the failure.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
