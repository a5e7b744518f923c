/*
 * Sets up the brokerage comparison screen for whichever report variant OptionType names, and
 * controls which of its filter editors are enabled. ExcelHeadingOption writes fields of the class:
 * the heading, menu name, menu ID, a pipe-separated column list, a matching colour list, an export
 * file name and a sheet name. These values persist between calls. TextEnableDisable turns the
 * fixed filter editors, and the "chk" checkboxes under lyoutCtrl, on or off together, and it finds
 * those checkboxes through the recursive GetChildren walk of the visual tree. CheckEditClick
 * enables single filters from the chk…Flag values, so when it runs after TextEnableDisable its
 * settings win for the controls it touches.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Media;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Printing;
using System.Windows.Forms;
using System.ServiceModel;
using DevExpress.Xpf.Editors;
using AppControls;
using DevExpress.Xpf.Controls;
using DevExpress.Data.Filtering;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Docking.Base;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Bars;
using Model;
using FenraTo;


namespace FenraTo.MISReports.Branch_H.OBrokerageCompare
{
    public partial class CrossMonthCompare : BaseControl
    {
        /// <summary>
        /// Works in two stages. First the switch fills the text, the menu ID and, for some
        /// variants, the columns, colours, file and sheet. Then the if/else-if after the switch
        /// overwrites the columns and colours for whole groups of variants, and for the cross-month
        /// group it also overwrites the file and sheet. Everything set here is a field, and the
        /// switch has no default branch. So any value a case does not assign keeps what an earlier
        /// call left.
        /// </summary>
        public void ExcelHeadingOption()
        {
            // Any exception is caught below and shown as a message, so the caller never sees it.
            // Fields assigned before the failure keep their new values.
            try
            {
                #region ExcelHeadingOption
                // Shared heading tail for the eight cross-month variants. It starts and ends with
                // spaces, so "Branch Compare " + this gives a double space after "Compare". The
                // ClientBrok1120 case removes the " for the Financial Year :  " part by exact
                // match, so editing this text also changes that menu name.
                lcCrossHeaderMsg = " Cross Month Comparison for the Financial Year :  ";
                // Cross-month column keys: the same eight measures for each month, with the months
                // running April to March. That makes 12 blocks of 8, or 96 names joined by '|'.
                // This string and CrossMonthColor are only handed out together, in the first if
                // block after the switch, as lcFieldName and lcColorStyle.
                CrossMonthFieldName = "NAPRNORMALBROK|NAPRDELIVERYBROK|NAPRFUTBROK|NAPROPTBROK|NAPRCURRFUTBROK|NAPRCURROPTBROK|NAPRGROSSBROK|NAPRINCLAMOUNT|" +
                                        "NMAYNORMALBROK|NMAYDELIVERYBROK|NMAYFUTBROK|NMAYOPTBROK|NMAYCURRFUTBROK|NMAYCURROPTBROK|NMAYGROSSBROK|NMAYINCLAMOUNT|" +
                                        "NJUNNORMALBROK|NJUNDELIVERYBROK|NJUNFUTBROK|NJUNOPTBROK|NJUNCURRFUTBROK|NJUNCURROPTBROK|NJUNGROSSBROK|NJUNINCLAMOUNT|" +
                                        "NJULNORMALBROK|NJULDELIVERYBROK|NJULFUTBROK|NJULOPTBROK|NJULCURRFUTBROK|NJULCURROPTBROK|NJULGROSSBROK|NJULINCLAMOUNT|" +
                                        "NAUGNORMALBROK|NAUGDELIVERYBROK|NAUGFUTBROK|NAUGOPTBROK|NAUGCURRFUTBROK|NAUGCURROPTBROK|NAUGGROSSBROK|NAUGINCLAMOUNT|" +
                                        "NSEPNORMALBROK|NSEPDELIVERYBROK|NSEPFUTBROK|NSEPOPTBROK|NSEPCURRFUTBROK|NSEPCURROPTBROK|NSEPGROSSBROK|NSEPINCLAMOUNT|" +
                                        "NOCTNORMALBROK|NOCTDELIVERYBROK|NOCTFUTBROK|NOCTOPTBROK|NOCTCURRFUTBROK|NOCTCURROPTBROK|NOCTGROSSBROK|NOCTINCLAMOUNT|" +
                                        "NNOVNORMALBROK|NNOVDELIVERYBROK|NNOVFUTBROK|NNOVOPTBROK|NNOVCURRFUTBROK|NNOVCURROPTBROK|NNOVGROSSBROK|NNOVINCLAMOUNT|" +
                                        "NDECNORMALBROK|NDECDELIVERYBROK|NDECFUTBROK|NDECOPTBROK|NDECCURRFUTBROK|NDECCURROPTBROK|NDECGROSSBROK|NDECINCLAMOUNT|" +
                                        "NJANNORMALBROK|NJANDELIVERYBROK|NJANFUTBROK|NJANOPTBROK|NJANCURRFUTBROK|NJANCURROPTBROK|NJANGROSSBROK|NJANINCLAMOUNT|" +
                                        "NFEBNORMALBROK|NFEBDELIVERYBROK|NFEBFUTBROK|NFEBOPTBROK|NFEBCURRFUTBROK|NFEBCURROPTBROK|NFEBGROSSBROK|NFEBINCLAMOUNT|" +
                                        "NMARNORMALBROK|NMARDELIVERYBROK|NMARFUTBROK|NMAROPTBROK|NMARCURRFUTBROK|NMARCURROPTBROK|NMARGROSSBROK|NMARINCLAMOUNT";

                // Colour names for the cross-month columns, mostly cycling Yellow, Pink, Peach,
                // Cyan. Like the column list, entries are separated by '|'.
                CrossMonthColor = "Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|Yellow|Pink|Peach|Cyan|";

                // Four-column layout for the cash-plus-derivatives variants: a name column
                // followed by three figures. CashDerivateColor gives one colour per column, with
                // Cyan for the name column. The region and zone cases below build their own copy
                // with CRONAME or CZONAME in first place instead of CLIENTNAME.
                CashDerivateFieldName = "CLIENTNAME|TOTALVOL|NETVOLPER|NNETBRKPIE";
                CashDerivateColor= "Cyan|Peach|Yellow|Pink";

                // Cases match OptionType exactly and case-sensitively. With no default, an unknown
                // value leaves the heading, menu name, menu ID, columns, colours, file and sheet
                // as an earlier call set them, because neither group test after the switch matches
                // it either.
                switch (OptionType)
                {
                    // The cross-month cases here set only the heading, menu name and ID. Their
                    // columns, colours, file and sheet come from the first if block after the
                    // switch.
                    case "BranchHOBr1122":
                        lcHeading = "Branch Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Branch H.O. Brokerage Compare - Cross-Month Comparision";
                        lnMenuUniqueID = 1122;
                        break;                       
                        
                    case "DealerBrok1371":
                        lcHeading = "Dealer Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Dealer Brokerage Compare - Cross-Month Comparision";
                        lnMenuUniqueID = 1371;
                        break;       
                            
                    case "RegionalBr1326":
                        lcHeading = "RegionalCompare " + lcCrossHeaderMsg;
                        lcMenuName = "Regional Brokerage Comparision - Cross-Month Comparision";
                        lnMenuUniqueID = 1326;
                        break;

                    case "zonebrok1346":
                        lcHeading = "Zonal Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Zonal Brokerage Comparision - Cross-Month Comparision";
                        lnMenuUniqueID = 1346;
                        break;

                    case "famcomp1378":
                        lcHeading = "Family Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Family Brokerage Compare - Cross-Month Comparision";
                        lnMenuUniqueID = 1378;
                        break;

                    case "ClientBrok1120":
                        lcHeading = "Client Compare " + lcCrossHeaderMsg;
                        // Derives the menu name from the heading. "Client Compare " +
                        // lcCrossHeaderMsg gives "Client Compare  Cross Month Comparison for the
                        // Financial Year :  ". Removing " for the Financial Year :  " leaves
                        // "Client Compare  Cross Month Comparison", with two spaces after
                        // "Compare".
                        lcMenuName = lcHeading.Replace(" for the Financial Year :  ", "");
                        lnMenuUniqueID = 1120;
                        break;

                    case "Introducer1988":
                        lcHeading = "Introducer Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Introducer Brokerage Compare - Cross Month Comparision";
                        lnMenuUniqueID = 1988;
                        break;

                    case "Teambrok1992":
                        lcHeading = "Team Leader Compare " + lcCrossHeaderMsg;
                        lcMenuName = "Team Leader Brokerage Compare - Cross Month Comparision";
                        lnMenuUniqueID = 1992;
                        break;

                    case "ClientBrok1706":
                        lcHeading = "Instrument Wise Turnover Details for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Instrument Wise Turnover";
                        lnMenuUniqueID = 1706;
                        // ClientBrok1706 is in neither group after the switch, so these eleven
                        // columns and their eleven colours are the ones that remain.
                        lcFieldName = "CCLIENTNAME|NOPTIDXTURN|NOPTSTKTURN|NSENOPTTURN|NMSXFUTTURN|NSPTCOMTURN|" +
                                        "NFUTIRDTURN|NUSDFUTTURN|NOPTCOMTURN|NOTHERSTURN|NTOTBROK";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach|Pink|Yellow|Pink";
                        lcExcelFileName = "InstrumentTurn.xml";
                        lcSheetName = "InstrumentTurn Details";                        
                        break;

                    // No columns are set here. The else-if after the switch gives ClientBrok913
                    // the four CashDerivate columns and colours, while the file and sheet set here
                    // stay.
                    case "ClientBrok913":
                        lcHeading = "Client's Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 913;
                        lcExcelFileName = "ClientwiseTurn.xml";
                        lcSheetName = "ClientwiseTurn Details";
                        break;

                    // ClientBrok2924 and its Zoom case share menu ID 2924, the file and the sheet,
                    // and differ only in heading and menu text. Neither sets columns or colours,
                    // and neither is in the groups after the switch, so lcFieldName and
                    // lcColorStyle keep their earlier values.
                    case "ClientBrok2924":
                        lcHeading = "Dealer Performance (Mapped Basis) for Financial Year :";
                        lcMenuName = "MIS Reports  - Client Brokerage Compare";
                        lnMenuUniqueID = 2924;      
                        lcExcelFileName = "DealerPerformance.xml";
                        lcSheetName = "Dealer Performance";                        
                        break;

                    case "ClientBrok2924Zoom":
                        lcHeading = "Dealer Performance (Mapped Basis) for Financial Year (Zoom) :";
                        lcMenuName = "MIS Reports  - Client Brokerage Compare - Zoom";
                        lnMenuUniqueID = 2924;
                        lcExcelFileName = "DealerPerformance.xml";
                        lcSheetName = "Dealer Performance";
                        break;

                    case "BranchHOBr927":
                        lcHeading = "Branch Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Branch H.O. Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 927;
                        lcExcelFileName = "BranchwiseTurn.xml";
                        lcSheetName = "BranchwiseTurn Details";
                        break;

                    case "MISReports547":
                        lcHeading = "Client Brokerage Compare - Scrip Brokerage Compare";
                        // This heading has no " for Financial Year :" text, so Replace returns it
                        // unchanged and the menu name equals the heading.
                        lcMenuName = lcHeading.Replace(" for Financial Year :", "");
                        lnMenuUniqueID = 547;
                        lcExcelFileName = "ScripwiseTurn.xml";
                        lcSheetName = "ScripwiseTurn Details";
                        // The else-if after the switch assigns these same two values again for
                        // MISReports547, so the result is the same either way.
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;                        
                        break;

                    case "MISReports1002":
                        lcHeading = "Terminal Wise Brokerage Compare Cash + Derivatives for Financial Year : ";
                        lcMenuName = "Zonal Brokerage Comparision - Terminal Wise Brokerage Compare";
                        lnMenuUniqueID = 1002;
                        lcExcelFileName = "TerminalwiseTurn.xml";
                        lcSheetName = "TerminalwiseTurn Details";
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;                        
                        break;

                    case "famcomp991":
                        lcHeading = "Family Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Family Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 991;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "FamilywiseTurn.xml";
                        lcSheetName = "FamiywiseTurn Details";
                        break;

                    // RegionalBr1320, and zonebrok1332 below, are not in the else-if list after
                    // the switch. Their own lists, led by CRONAME or CZONAME, are therefore kept
                    // rather than replaced by the CLIENTNAME version.
                    case "RegionalBr1320":
                        lcHeading = "Region Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Region Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 1320;
                        lcFieldName = "CRONAME|TOTALVOL|NETVOLPER|NNETBRKPIE";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink";
                        lcExcelFileName = "RegionwiseTurn.xml";
                        lcSheetName = "RegionwiseTurn Details";
                        break;

                    case "zonebrok1332":
                        lcHeading = "Zonal Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Zonal Brokerage Comparision - Cash + Derivatives";
                        lnMenuUniqueID = 1332;
                        lcFieldName = "CZONAME|TOTALVOL|NETVOLPER|NNETBRKPIE";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink";
                        lcExcelFileName = "ZonalwiseTurn.xml";
                        lcSheetName = "ZonalwiseTurn Details";
                        break;

                    case "DealerBrok1369":
                        lcHeading = "Dealer Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Dealer Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 1369;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "DealerwiseTurn.xml";
                        lcSheetName = "DealerwiseTurn Details";
                        break;

                    case "Teambrok1990":
                        lcHeading = "Team Leader Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Team Leader Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 1990;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "TeamwiseTurn.xml";
                        lcSheetName = "TeamwiseTurn Details";
                        break;

                    case "Introducer1986":
                        lcHeading = "Introducer Brokerage Compare Cash + Derivatives for Financial Year :";
                        lcMenuName = "Introducer Brokerage Compare - Cash + Derivatives";
                        lnMenuUniqueID = 1986;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "IntroducerwiseTurn.xml";
                        lcSheetName = "IntroducerwiseTurn Details";
                        break;

                    case "Introducer1407":
                        lcHeading = "Introducer Brokerage Compare Cash + Derivatives for Financial Year :";
                        // Replace drops " for Financial Year :", giving "Introducer Brokerage
                        // Compare Cash + Derivatives". This case sets no file or sheet name, so
                        // both keep the values from an earlier call.
                        lcMenuName = lcHeading.Replace(" for Financial Year :", "");
                        lnMenuUniqueID = 1407;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        break;

                    case "Teambrok1412":
                        lcHeading = "Team Leader Brokerage Compare Cash + Derivatives for Financial Year :";
                        // As with Introducer1407, the menu name is the heading without its tail:
                        // "Team Leader Brokerage Compare Cash + Derivatives".
                        lcMenuName = lcHeading.Replace(" for Financial Year :", "");
                        lnMenuUniqueID = 1412;
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "IntroducerwiseTurn.xml";
                        lcSheetName = "IntroducerwiseTurn Details";

                        break;

                    case "ClientBrok915":
                        // ClientBrok915, BranchHOBr929 and FirmBroker922 all export to
                        // SegmentwiseTurn.xml with the same sheet name. Only the first two get the
                        // CashDerivate columns from the else-if after the switch.
                        lcHeading = "Segment Wise Client's Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Segment Wise Turnover ";
                        lnMenuUniqueID = 915;
                        lcExcelFileName = "SegmentwiseTurn.xml";
                        lcSheetName = "SegmentwiseTurn Details";
                        break;

                    case "BranchHOBr929":
                        lcHeading = "Segment Wise Branch Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName = "Branch H.O. Brokerage Compare - Segment Wise Turnover";
                        lnMenuUniqueID = 929;     
                        lcExcelFileName = "SegmentwiseTurn.xml";
                        lcSheetName="SegmentwiseTurn Details";
                        break;

                    case "zonebrok1342":
                        lcHeading = "Zonal Wise Segment Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName = "Zonal Brokerage Comparision - Segment Wise Turnover";
                        lnMenuUniqueID = 1342;
                        lcExcelFileName = "ZonalwiseSegmentTurn.xml";
                        lcSheetName = "ZonalwiseSegmentTurn Details";
                        break;

                    case "RegionalBr1322":
                        lcHeading = "Region Wise Segment Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName="Regional Brokerage Comparision - Segment Wise Turnover";
                        lnMenuUniqueID = 1322;
                        lcExcelFileName = "RegionwiseSegmentTurn.xml";
                        lcSheetName = "RegionwiseSegmentTurn Details";
                        break;

                    case "FirmBroker555":
                        lcHeading = "Firm Turnover +  Brokerage Comparison for Financial Year :";
                        lcMenuName = "Firm Brokerage Compare - Datewise Brokerage";
                        lnMenuUniqueID = 555;
                        lcExcelFileName = "FirmwiseTurn.xml";
                        lcSheetName = "FirmwiseTurn Details";
                        break;

                    case "ClientBrok1646":
                        lcHeading = "Client's/Scrip Wise Brokerage Compare Cash+Derivatives for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Scrip Wise Brokerage";
                        lnMenuUniqueID = 1646;
                        lcExcelFileName = "ScripwiseTurn.xml";
                        lcSheetName = "ScripwiseTurn Details";
                        break;

                    case "ClientBrok1274":
                        lcHeading = "Client's Extra Levies Details for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Clients Extra Levies Details";
                        lnMenuUniqueID = 1274;
                        // ClientBrok1274 and PersonalAd2565 use the same eight columns and eight
                        // colours. Only the file and sheet differ, and this case is the only one
                        // whose export name ends in .csv rather than .xml.
                        lcFieldName = "CLIENTNAME|NTTAX|NEXONBROK|NFUTURESTURNCHARGES|NFUTTURNSELL|NDERTURNPREM|NFUTTURNBUYPOS|NSTTDELCASHCHG";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ExtraLevies.csv";
                        lcSheetName = "ExtraLevies Details";
                         break;
                      
                    case "PersonalAd2565":
                        lcHeading = "Client's Extra Charges : Brokerage Details for Financial Year :";                     
                        lcMenuName = "Clients Extra Charges : Brokerage Details";
                        lnMenuUniqueID = 2565;
                        lcFieldName = "CLIENTNAME|NTTAX|NEXONBROK|NFUTURESTURNCHARGES|NFUTTURNSELL|NDERTURNPREM|NFUTTURNBUYPOS|NSTTDELCASHCHG";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ExtraCharges.xml";
                        lcSheetName = "Extra Charges Details";
                        break;

                    case "ClientTurn580":
                        lcHeading = "Client's Turnover Bifurcation Details for Financial Year :";
                        lcMenuName = "Turnover Bifurcation - Clients Wise Bifurcation";
                        lnMenuUniqueID = 580;
                        // The five turnover-bifurcation cases (580, 582, 1654, 377, 930) share
                        // this eight-column list and colour set. Cases 580 and 1654 also share
                        // ClientBiFurcation.xml and its sheet, and differ only in menu text and
                        // ID.
                        lcFieldName = "CLIENTNAME|NTTAX|NDELPER|NFUTPER|NOPTPER|NCURFUTPER|NCUROPTPER|NTOTPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ClientBiFurcation.xml";
                        lcSheetName = "ClientBiFurcation Details";
                        break;

                    case "ClientTurn582":
                        lcHeading = "Scrip's Turnover Bifurcation Details for Financial Year :";
                        lcMenuName = "Turnover Bifurcation - Scrips Wise Bifurcation";                        
                        lnMenuUniqueID = 582;
                        lcFieldName = "CLIENTNAME|NTTAX|NDELPER|NFUTPER|NOPTPER|NCURFUTPER|NCUROPTPER|NTOTPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ScripBiFurcation.xml";
                        lcSheetName = "ScripBiFurcation Details";
                        break;

                    case "ClientTurn1654":
                        lcHeading = "Client's Turnover Bifurcation Details for Financial Year :";
                        lcMenuName = "Turnover Bifurcation - Clearing Member Details";
                        lnMenuUniqueID = 1654;
                        lcFieldName = "CLIENTNAME|NTTAX|NDELPER|NFUTPER|NOPTPER|NCURFUTPER|NCUROPTPER|NTOTPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ClientBiFurcation.xml";
                        lcSheetName = "ClientBiFurcation Details";
                         break;
                       
                    case "FamilyWise377":
                        lcHeading = "Family's Turnover Bifurcation Details for Financial Year :";
                        lcMenuName = "Familys Turnover Bifurcation Details";
                        lnMenuUniqueID = 377;
                        lcFieldName = "CLIENTNAME|NTTAX|NDELPER|NFUTPER|NOPTPER|NCURFUTPER|NCUROPTPER|NTOTPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "FamilyBiFurcation.xml";
                        lcSheetName = "FamilyBiFurcation Details";
                        break;

                    case "SubGroupWi930":
                        lcHeading = "Sub-Group Turnover Bifurcation Details for Financial Year :";
                        // The tail is removed, giving the menu name "Sub-Group Turnover
                        // Bifurcation Details".
                        lcMenuName = lcHeading.Replace(" for Financial Year :", "");
                        lnMenuUniqueID = 930;
                        lcFieldName = "CLIENTNAME|NTTAX|NDELPER|NFUTPER|NOPTPER|NCURFUTPER|NCUROPTPER|NTOTPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "SubGroupBiFurcation.xml";
                        lcSheetName = "SubGroupBiFurcation Details";
                        break;

                    case "BranchHOBr1004":
                        lcHeading = "Branch Daily-Cumulative Comparision for Financial Year :";
                        lcMenuName = "Branch H.O. Brokerage Compare - Daily Cumulative Comparision";
                        lnMenuUniqueID = 1004;
                        // The branch, regional and zonal daily-cumulative cases use the same seven
                        // figure columns. Only the leading code column changes: CBRANCHCODE here,
                        // then CROCODE and CZOCODE.
                        lcFieldName = "CBRANCHCODE|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTBROKPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "BranchDaily.xml";
                        lcSheetName = "Branch Daily";
                        break;

                    case "RegionalBr1324":
                        lcHeading = "Regional Daily-Cumulative Comparision for Financial Year :";
                        lcMenuName = "Regional Brokerage Comparision - Daily Cumulative Comparision";
                        lnMenuUniqueID = 1324;
                        lcFieldName = "CROCODE|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTBROKPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "RegionalDaily.xml";
                        lcSheetName = "Regional Daily Details"; 
                        break;


                    case "zonebrok1344":
                        lcHeading = "Zonal Daily-Cumulative Comparision for Financial Year :";
                        lcMenuName = "Zonal Brokerage Comparision - Daily-Cumulative Comparision";
                        lnMenuUniqueID = 1344;
                        lcFieldName = "CZOCODE|NDAILYCUROPTBROKPIEPER|NDAILYCUROPTPIEPER|NDAILYCUROPTBROKPER|NCUROPTVOL|NCUROPTBROK|NCUROPTBROKPIEPER|NCUROPTBROKPER";
                        lcColorStyle = "Cyan|Peach|Yellow|Pink|Peach|Yellow|Pink|Peach";
                        lcExcelFileName = "ZonalDaily.xml";
                        lcSheetName = "Zonal Daily Details"; 
                        break;


                    case "famcomp993":
                        lcHeading = "Segment Wise Family Turnover + Brokerage Comparison  for Financial Year :";
                        lcMenuName = "Family Brokerage Compare - Segment Wise Turnover";
                        lnMenuUniqueID = 993;
                        // famcomp993 shares FamilywiseTurn.xml and its sheet with famcomp991. The
                        // else-if after the switch reassigns these same CashDerivate values to it.
                        lcFieldName = CashDerivateFieldName;
                        lcColorStyle = CashDerivateColor;
                        lcExcelFileName = "FamilywiseTurn.xml";
                        lcSheetName = "FamiywiseTurn Details";
                        break;


                    case "FirmBroker557":
                        lcHeading = "Datewise Client's Turnover +  Brokerage Comparison for Financial Year :";
                        lcMenuName = "Firm Brokerge Compare - Datewise Clientwise Brokerage";
                        lnMenuUniqueID = 557;
                        lcExcelFileName = "DatewiseClientTurn.xml";
                        lcSheetName = "DatewiseTurn Details";
                        break;

                    case "FirmBroker922":
                        lcHeading = "Date Wise Segment Wise Turnover + Brokerage Comparison for Financial Year :";
                        lcMenuName = "Firm Brokerage Compare - Segmentwise Turnover";
                        lnMenuUniqueID = 922;
                        lcExcelFileName = "SegmentwiseTurn.xml";
                        lcSheetName = "SegmentwiseTurn Details";
                        break;

                    case "ClientBrok2688":
                        lcHeading = " Delayed Payment Charges for Financial Year :";
                        lcMenuName = "Client Brokerage Compare - Delayed Payment Charges";                        
                        lnMenuUniqueID = 2688;
                        // The heading, file name and sheet name in this case each begin with a
                        // space, and that space stays part of the stored string.
                        lcExcelFileName = " DelPaychar.xml";
                        lcSheetName = " DelayedPayment";
                        break;

                }

                // The eight cross-month variants, matched by exact string. This block replaces
                // their columns and colours, and also sets the shared CrossMonth.xml file and
                // sheet, because their switch cases left those unset.
                if (OptionType == "BranchHOBr1122" || OptionType == "famcomp1378" || OptionType == "ClientBrok1120" || OptionType == "Introducer1988" || OptionType == "Teambrok1992" || OptionType == "DealerBrok1371" || OptionType == "RegionalBr1326" || OptionType == "zonebrok1346")
                {
                    lcFieldName = CrossMonthFieldName;
                    lcColorStyle = CrossMonthColor;
                    lcExcelFileName = "CrossMonth.xml";
                    lcSheetName = "CrossMonth Details";
                    
                }
                else if (OptionType == "ClientBrok913" || OptionType == "MISReports547" || OptionType == "BranchHOBr927" || OptionType == "famcomp991" || OptionType == "DealerBrok1369" ||
                            OptionType == "Introducer1407" || OptionType == "Teambrok1412" || OptionType == "ClientBrok915" || OptionType == "ClientBrok1646" || OptionType == "BranchHOBr929" || OptionType == "MISReports1002" ||
                            OptionType == "Teambrok1990" || OptionType == "Introducer1986" || OptionType == "zonebrok1342" || OptionType == "RegionalBr1322" || OptionType == "FirmBroker555" || OptionType == "famcomp993")
                {
                    // The seventeen variants in the else-if test get the four CashDerivate columns
                    // and colours. Their file and sheet names from the switch are not touched.
                    // Variants in neither list keep whatever columns the switch gave them, or the
                    // earlier values if it gave none.
                    lcFieldName = CashDerivateFieldName;
                    lcColorStyle = CashDerivateColor;
                }




                #endregion ExcelHeadingOption
            }
            catch (Exception ex)
            {
                // Only the exception text is shown. The method then returns normally without
                // rethrowing, so the caller cannot tell a failure happened.
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Sets one enabled state for the fixed set of filter editors, date pickers and output
        /// options, then for "chk" checkboxes inside lyoutCtrl. The settlement spinners are not in
        /// this list, and only CheckEditClick changes them.
        /// </summary>
        private void TextEnableDisable(bool flag)
        {
            cbcZone.IsEnabled = flag;
            cbcExchange.IsEnabled = flag;
            cbcBookType.IsEnabled = flag;
            cbcReportLevel.IsEnabled = flag;
            spnCopies.IsEnabled = flag;
            cboOutPut.IsEnabled = flag;
            ctxtFilename.IsEnabled = flag;
            chkAscending.IsEnabled = flag;
            cbcData.IsEnabled = flag;
            ddpFromDate.IsEnabled = flag;
            ddpToDate.IsEnabled = flag;
            cbcFirm.IsEnabled = flag;
            leRegion.IsEnabled = flag;
            leBranch.IsEnabled = flag;
            cbcProdCat.IsEnabled = flag;

            // GetChildren yields lazily, so each checkbox is changed as soon as the depth-first
            // walk reaches it, and no list of checkboxes is built first.
            foreach (DevExpress.Xpf.Editors.CheckEdit chkList in GetChildren<DevExpress.Xpf.Editors.CheckEdit>(lyoutCtrl))
            {
                // Return ends the whole method, not just this checkbox. Checkboxes the walk
                // reaches after the first one with an empty or whitespace name keep their state,
                // while the fixed controls above have already been set.
                if (string.IsNullOrWhiteSpace(chkList.Name))
                    return;
                // Only checkboxes whose names start with "chk" (matched case-sensitively) are
                // toggled. Other CheckEdit controls in the layout are left alone.
                if (chkList.Name.Substring(0, 3) == "chk")
                {
                    chkList.IsEnabled = flag;
                }
            }

        }
        /// <summary>
        /// Maps each chk…Flag value to the enabled state of its filter controls. A control is
        /// enabled only when its flag equals true and is disabled otherwise. Every control is set
        /// on each call, so the result depends only on the current flags, not on earlier calls.
        /// </summary>
        public void CheckEditClick()
        {
            // The exchange flag governs three controls together: the exchange selector and both
            // settlement spinners.
            if (chkExchFlag == true)
            {
                cbcExchange.IsEnabled = true;
                spnSettlement.IsEnabled = true;
                spnSettleTo.IsEnabled = true;
            }
            else
            {
                cbcExchange.IsEnabled = false;
                spnSettlement.IsEnabled = false;
                spnSettleTo.IsEnabled = false;
            }
            // The zone, firm, product category, branch, region and book type flags each drive a
            // single editor in the same way.
            if (chkZoneFlag == true)
            {
                cbcZone.IsEnabled = true;
            }
            else
            {
                cbcZone.IsEnabled = false;
            }
            if (chkFirmFlag == true)
            {
                cbcFirm.IsEnabled = true;
            }
            else
            {
                cbcFirm.IsEnabled = false;
            }
            if (chkProdFlag == true)
            {
                cbcProdCat.IsEnabled = true;
            }
            else
            {
                cbcProdCat.IsEnabled = false;
            }

            if (chkBranchFlag == true)
            {
                leBranch.IsEnabled = true;
            }
            else
            {
                leBranch.IsEnabled = false;
            }

            if (chkRegionFlag == true)
            {
                leRegion.IsEnabled = true;
            }
            else
            {
                leRegion.IsEnabled = false;
            }

            // Book type is the last mapping. The checkboxes themselves are not touched here; only
            // TextEnableDisable changes them.
            if (chkBooktypeFlag == true)
            {
                cbcBookType.IsEnabled = true;
            }
            else
            {
                cbcBookType.IsEnabled = false;
            }



        }

        /// <summary>
        /// Walks the WPF visual tree under d depth-first in pre-order, returning every element that
        /// is a T, and each child is yielded before its own descendants. The root d itself is never
        /// returned, and matches nested inside other matches are returned as well. Nothing runs
        /// until the result is enumerated, and the recursion goes as deep as the tree does.
        /// </summary>
        public IEnumerable<T> GetChildren<T>(DependencyObject d) where T : DependencyObject
        {
            // GetChildrenCount is asked again on each pass, so the walk follows the tree as it
            // stands while being enumerated. Only elements present in the visual tree are found.
            for (Int32 i = 0; i < VisualTreeHelper.GetChildrenCount(d); i++)
            {
                DependencyObject child = VisualTreeHelper.GetChild(d, i);
                // Matches by runtime type, so subclasses of T are included as well.
                if (child is T)
                    yield return child as T;

                // Recurses into every child whether or not it matched, so T elements below a non-T
                // container are still found.
                foreach (T grandchild in GetChildren<T>(child))
                    yield return grandchild;
            }
        }

    }
}
