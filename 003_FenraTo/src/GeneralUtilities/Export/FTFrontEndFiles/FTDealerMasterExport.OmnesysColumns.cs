/*
 * Chooses which columns the dealer-master export grid grdDelMastExport shows, based on the report
 * option in _ReportData.COPTION, and builds them. Each listed option clears the grid's columns and
 * fills six pipe-delimited strings held in fields of this partial class: captions, bound field
 * names, widths, data type codes, visibility flags and summary flags. It then passes them,
 * together with the grid, to the Generate method of a fresh SearchBox. The strings are positional,
 * so the nth entry of each describes the same column. Options not listed go to
 * GridColumnGenerator, another method of this class, and exceptions raised inside the try are
 * logged rather than rethrown.
 */
#region Call Namespace
using System;
using System.Windows;
using System.Windows.Controls;
using AppControls;
using System.Windows.Input;
using System.Windows.Markup;
using DevExpress.Xpf.Grid;
using System.Xml.Serialization;
using Model;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrintingLinks;
using Microsoft.Win32;
using System.Reflection;
using System.Windows.Threading;
using DevExpress.Data;
using DevExpress.Printing.Core;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting.Export.Pdf;
#endregion

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for FTDealerMasterExport.xaml
    /// </summary>
    public partial class FTDealerMasterExport :  BaseControl
    {
        #region this code used for whole LDMain System for LDAddon Configuration Option Purpose only

        #region Implement LDAddon Option Column Generator Code according to the criteria of option
        /// <summary>
        ///  Implement LDAddon Option Column Generator Code according to the criteria of option
        /// </summary>
        private void OmnesysGridColumnGenerator()
        {
            // A new SearchBox is created on every call and stored in the grdColumnGenerate field,
            // replacing any earlier instance. It is built before the try block, so a failure while
            // constructing it is not caught by the handler below.
            grdColumnGenerate = new SearchBox();

            // The switch and every Generate call run inside this try, so a failure while building
            // columns is logged instead of reaching the caller.
            try
            {

                // The match is on the exact, case-sensitive COPTION string, and several labels
                // share one block when options export the same layout. A null COPTION matches no
                // label and goes to default. A null _ReportData throws here and is caught below.
                switch (_ReportData.COPTION)
                {
                    // This is the smallest layout: four text columns, all shown and none
                    // summarised. The blocks below repeat the same six assignments and differ only
                    // in their strings.
                    case "brNOWFrontEn2452":
                        {
                            // Clearing first means the grid starts empty for this option's layout,
                            // whatever a previous call built on the same grid.
                            grdDelMastExport.Columns.Clear();
                            // Captions are separated by '|'. The first caption pairs with the
                            // first field name, CCLIENTCODE, and the rest pair the same way by
                            // position.
                            lcFieldHeader = "Clent Code|Terminal Code|Dealer Code|Branch Code";
                            // These are the field names the columns bind to, in the same order as
                            // the captions above.
                            lcFieldName = "CCLIENTCODE|CTERMCODE|CDEALERCODE|CBRCODE";
                            // Widths are given per column as text; here each of the four columns
                            // gets 120.
                            lnColumnWidth = "120|120|120|120";
                            // Every column in this layout uses the code C. Later layouts mix in
                            // other codes, such as N2 on the columns that carry summaries.
                            lcDataType = "C|C|C|C";
                            // There is one Y or N per column; all four are Y here.
                            lcColumnVisible = "Y|Y|Y|Y";
                            // There is one Y or N per column for a summary; all are N here, so no
                            // column is flagged for one.
                            lcColumnSummary = "N|N|N|N";
                            // Generate takes visibility before width, which is not the order the
                            // strings are assigned above. Any new call must follow this argument
                            // order, not the assignment order.
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // This matches the previous layout with a fifth column, CCTCLDEALERCODE,
                    // inserted before the branch code, so every string has five entries.
                    case "brOmnesys1861":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Clent Code|Terminal Code|Dealer Code|CTCL Dealer Code|Branch Code";
                            lcFieldName = "CCLIENTCODE|CTERMCODE|CDEALERCODE|CCTCLDEALERCODE|CBRCODE";
                            lnColumnWidth = "120|120|120|120|120";
                            lcDataType = "C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // There are four columns again, but the last one, CEXCHANGE, is widened to 200
                    // while the others stay at 120.
                    case "brexrupee2826":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Account ID|Account name|Client Code|Exchange";
                            lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CEXCHANGE";
                            lnColumnWidth = "120|120|120|200";
                            lcDataType = "C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Two options share this thirteen-column layout. Client Name gets width 150
                    // and the other twelve columns get 90 each, all text and all visible.
                    case "brMoneyMaker2523":
                    case "brBOLTWebFro2497":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Term. Code|Client Name|Institute|CFII|Ware Housing|Int. Trad. Client|Front Code|Fo Front Code|Cur. Fo Front Code|CTCL Branch Code|Client Group Code|CTCL IP|Client Type";
                            lcFieldName = "CTERMCODE|CCLIENTNAME|CINSTITUTE|CFII|CWAREHOUSING|CINTERNETTRADINGCLIENT|CFRONTCODE|CFOFRONTCODE|CCURFOFRONTCODE|CCTCLBRANCHCODE|CCLIENTGROUPCODE|CCTCLIPADDRESS|NCLIENTTYPE";
                            lnColumnWidth = "90|150|90|90|90|90|90|90|90|90|90|90|90";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // Two options share this layout of five equal-width text columns, keyed on
                    // login and exchange user fields.
                    case "brOmnesys1863":
                    case "brNOWFrontEn2454":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Login ID|Exchange Code|Exchange UserID|Exchange UserInfo|Activation";
                            lcFieldName = "CLOGINID|CEXCHCODE|CEXCHANGEUSERID|CEXCHANGEUSERINFO|CACTIVATION";
                            lnColumnWidth = "120|120|120|120|120";
                            lcDataType = "C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Two options share this seven-column layout. The last column, CEXCHANGE, gets
                    // 330, far wider than the others at 120 or 180.
                    case "brOmnesys1865":
                    case "brNOWFrontEn2455":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Terminal Code|Client Name|Branch Code|Dealer Code|Family|Exchange";
                            lcFieldName = "CCLIENTCODE|CTERMCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILY|CEXCHANGE";
                            lnColumnWidth = "120|120|180|120|120|120|330";
                            lcDataType = "C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Five options share this forty-seven-column layout, with all columns visible
                    // at width 90 and none summarised.
                    case "brOmnesys1591":
                    case "brNOWFrontEn2445":
                    case "brOmnesys1601":
                    case "brOmnesys2546":
                    case "brNOWFrontEn2449":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Account ID|Account name|Client Code|Branch ID|Family Code|Term Code|Dealer Id|Client Address|Res.Phone No|E-mail ID|Dp ID1|Exchange|State|Dp ID2|Dp ID3|Bank Acc.No|MICR No.|Bank Name|Bank Address|PAN No.|Cl Status|Client Category|POA Category Code|Client Code1|Depository|Br Code|Date Of Birth|User Defined1|User Defined2|User Defined3|User Defined4|User Defined5|User Defined6|User Defined7|Bank Code1|Bank Acc.No.1|Bank Address1|Bank Code2|Bank Name2|Bank Acc.No.2|Bank Address2|Bank Code3|Bank Name3|Bank Acc,No.3|Bank Address3|Client Type|UCC Service Required";
                            lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CBRANCHID|CFAMILYCODE|CTERMCODE|CDEALERID|CCLIENTADDRESS|CRESPHONENO|CEMAILID|CDPID1|CEXCHANGE|CSTATE|CDPID2|CDPID3|CBANKACCTNO|CMICRNO|CBANKNAME|CBANKADDRESS|CPANNO|CCLSTATUS|CCLIENTCATEGORY|CPOACATEGORYCODE|CCLIENTCODE1|CDEPOSITORY|CBRCODE|DDATEOFBIRTH|CXUSERDEFINED1|CXUSERDEFINED2|CXUSERDEFINED3|CXUSERDEFINED4|CXUSERDEFINED5|CXUSERDEFINED6|CXUSERDEFINED7|CBANKCODE1|CBANKACCOUNTNUMBER1|CBANKADDRESS1|CBANKCODE2|CBANKNAME2|CBANKACCOUNTNUMBER2|CBANKADDRESS2|CBANKCODE3|CBANKNAME3|CBANKACCOUNTNUMBER3|CBANKADDRESS3|CCLIENTTYPE|CUCCSERVICEREQUIRED";
                            lnColumnWidth = "90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                            // Only the twenty-seventh entry, for DDATEOFBIRTH, differs from C: it
                            // is D. Adding or removing a column before it means moving this code
                            // too, or the wrong column gets it.
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This layout has ten text columns at width 90. The name is split into
                    // CFIRSTNAME, CSECONDNAME and CLASTNAME in addition to CACCOUNTNAME.
                    case "brBOLTWebFro2496":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Account ID|Account name|Client Code|First Name|Second Name|Last Name|Res.Phone No|E-mail ID|PAN No.|User Defined1";
                            lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CFIRSTNAME|CSECONDNAME|CLASTNAME|CRESPHONENO|CEMAILID|CPANNO|CXUSERDEFINED1";
                            lnColumnWidth = "90|90|90|90|90|90|90|90|90|90";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // This layout has twenty-six columns with widths from 60, for CACTIVE, up to
                    // 150, for the account name.
                    case "brMoneyMaker2522":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Account Id|Account Name|Client Code|Branch ID|Family Code|Term Code|Dealer ID|Add1|Add2|City|Pincode|Telephone|Res. Telephone|Email ID|Active|Money Maker Code|Client Type|FT Exch. Code|State|Pan No.|Cl. Status|Client Category|POA Category|Client Code1|Br Code|Date Of Birth";
                            lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CBRANCHID|CFAMILYCODE|CTERMCODE|CDEALERID|CCLIENTADDRESS1|CCLIENTADDRESS2|CCLIENTCITY|CPINCODE|CTELEPHONE|CRESPHONENO|CEMAILID|CACTIVE|NMONEYMAKERCODE|CCLIENTTYPE|NFTEXCHANGECODE|CSTATE|CPANNO|CCLSTATUS|CCLIENTCATEGORY|CPOACATEGORYCODE|CCLIENTCODE1|CBRCODE|DDATEOFBIRTH";
                            lnColumnWidth = "90|150|90|80|80|80|80|90|90|80|80|80|80|90|60|90|80|90|70|70|70|80|80|80|70|80";
                            // NMONEYMAKERCODE (16th) and NFTEXCHANGECODE (18th) take N, and the
                            // last entry, DDATEOFBIRTH, takes DT. The forty-seven-column layout
                            // above gives the same field D instead.
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N|C|C|C|C|C|C|C|DT";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // This is the previous twenty-six-column layout with COUNTRY inserted after
                    // CSTATE, making twenty-seven. Every later entry in each string sits one place
                    // further right than before.
                    case "brexrupee2830":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Account Id|Account Name|Client Code|Branch ID|Family Code|Term Code|Dealer ID|Add1|Add2|City|Pincode|Telephone|Res. Telephone|Email ID|Active|Money Maker Code|Client Type|FT Exch. Code|State|Country|Pan No.|Cl. Status|Client Category|POA Category|Client Code1|Br Code|Date Of Birth";
                            lcFieldName = "CACCOUNTID|CACCOUNTNAME|CCLIENTCODE|CBRANCHID|CFAMILYCODE|CTERMCODE|CDEALERID|CCLIENTADDRESS1|CCLIENTADDRESS2|CCLIENTCITY|CPINCODE|CTELEPHONE|CRESPHONENO|CEMAILID|CACTIVE|NMONEYMAKERCODE|CCLIENTTYPE|NFTEXCHANGECODE|CSTATE|COUNTRY|CPANNO|CCLSTATUS|CCLIENTCATEGORY|CPOACATEGORYCODE|CCLIENTCODE1|CBRCODE|DDATEOFBIRTH";
                            lnColumnWidth = "90|150|90|80|80|80|80|90|90|80|80|80|80|90|60|90|80|90|70|70|70|70|80|80|80|70|80";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N|C|C|C|C|C|C|C|C|DT";
                            // The twentieth flag, for COUNTRY, is N, so that column is passed
                            // hidden while all the others stay visible.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Two options share this layout of eleven text columns at width 120. CTERMCODE
                    // (1st) and CTERMCODE1 (5th) are separate fields, and both appear.
                    case "brOmnesys1599":
                    case "brNOWFrontEn2447":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Terminal Code|Client Name|Clent Code|family|Terminal Code1|Sub family|Dealer Code|Team Leader|Introducer Code|Relation Code|Product Key";
                            lcFieldName = "CTERMCODE|CCLIENTNAME|CCLIENTCODE|CFAMILY|CTERMCODE1|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CPRODUCTKEY";
                            lnColumnWidth = "120|120|120|120|120|120|120|120|120|120|120";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Two options share this nineteen-column layout, which mixes text identifiers
                    // with figure fields.
                    case "brMoneyMaker2527":
                    case "br_4qt12dtru2580":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Client Name|Prod. Code|Family|Term Code|Sub Family|Dealer Code|Team Leader |Intro. Code|Rel. Code|Net Fig.|OSS Sale|Trad. Net Fig.|Fo. Margin Net Fig.|Cash Margin Net Fig.|ASIAN CRC Acct.|To Del/Ben Stock|POA Stock|Coll Stock";
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NNETFIGURE|NOSSALES|NTRADINGNETFIGURE|NFOMARGINNETFIGURE|NCASHMARGINNETFIGURE|CASIANSEGMENTACCOUNT|NTODELSTOCKS|NPOASTOCKS|NCOLLSTOCK";
                            lnColumnWidth = "90|150|80|80|80|80|80|80|80|80|90|90|90|90|90|90|90|90|90";
                            // NPRODUCTCODE uses N0 and the figure and stock fields use N2.
                            // CASIANSEGMENTACCOUNT stays C even though it sits among them.
                            lcDataType = "C|C|N0|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|C|N2|N2|N2";
                            // Positions 3 to 10 (product code through relationship code) and 16
                            // (CASIANSEGMENTACCOUNT) are N. Only client code, client name and the
                            // N2 fields are visible.
                            lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y";
                            // Y appears exactly where the data type is N2, so every N2 column is
                            // flagged for a summary and no other column is. Keep this string and
                            // lcDataType in step when editing.
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This twenty-column layout is like the one above, but adds NMARGIN after the
                    // cash margin figure and ends with NEARLYCREDIT instead of NCOLLSTOCK. The N2
                    // columns are again the visible, summarised ones.
                    case "brBOLTWebFro2502":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Client Name|Prod. Code|Family|Term Code|Sub Family|Dealer Code|Team Leader |Intro. Code|Rel. Code|Net Fig.|OSS Sale|Trad. Net Fig.|Fo. Margin Net Fig.|Cash Margin Net Fig.|Daily Margin|ASIAN CRC Acct.|To Del/Ben Stock|POA Stock|Early Credit";
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NNETFIGURE|NOSSALES|NTRADINGNETFIGURE|NFOMARGINNETFIGURE|NCASHMARGINNETFIGURE|NMARGIN|CASIANSEGMENTACCOUNT|NTODELSTOCKS|NPOASTOCKS|NEARLYCREDIT";
                            lnColumnWidth = "90|150|80|80|80|80|80|80|80|80|90|90|90|90|90|90|90|90|90|90";
                            lcDataType = "C|C|N0|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|C|N2|N2|N2";
                            lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This layout has fourteen text columns, all visible. The last three (DP ID,
                    // DP code, power of attorney) get width 100.
                    case "brMoneyMaker2526":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Client Name|Br. Code|Term Code|Family|Sub Code|Sub Family|Dealer Code|Team Leader|Intro. Code|Ralat. Code|Client DP ID|Client Dp Code|Power Of Attorney";
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CCLIENTDPID|CCLIENTDPCODE|CPOWEROFATTORNEY";
                            lnColumnWidth = "90|150|80|80|80|80|80|80|80|80|80|100|100|100";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This is the widest layout in the method, with fifty-three columns. Most are
                    // text; a few near the end, such as NNRICLIENT and NMAXBCAST, take N.
                    case "br_4qt12dtru2576":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Ind. Flag|Client Code|Client Name|Active|CTCL Br. Code|Br. Code|Branch Name|Pangir|Bank Acc. No.|Bank Name|Date Of Birth|Add1 |Add2|City|Pincode|Country|Tel1 |Fax|Mobile|STD No.|Email|DP ID|DP Code|Op. Date|Pan No.|BSE|NSE|NSEF|BSEF|MCXF|NCDXF|CALTATRA Cur.|NMCE|NSEF Cur.|CALTATRA Spot|MCXSX|MCXSXF|E. Trad. Client|NSEF Parti.|FII|Institute|Warehouseing|NRI Client|Password|Res. D1|Max Cast|Admin ID|Part Type|Conn. Mode|Participant|Login Allowed|Mkt. Data Allowed|CTCL IP Add.";
                            lcFieldName = "CINDFLAG|CTERMCODE|CCLIENTNAME|CACTIVE|CCTCLBRANCHCODE|BRCODE|BRANCHNAME|PANGIR|CBANKACCTNUMBER|CBANKNAME|CDATEOFBIRTH|ADDRESS1|ADDRESS2|CITY|PINCODE|COUNTRY|CTEL1|CFAX|MOBILE|CSTDNO|EMAIL|DPID|DPCODE|COPENINGDATE|CPANNUMBER|CBSECASH|CNSECASH|CNSEFO|CBSEFO|CMCXFO|CNCDXFO|CMCXCUR|CNMCEFO|CNSECURFO|CMCXSPOT|CMCXSXCASH|CMCXSXFO|CINTERNETTRADINGCLIENT|CNSEFOPARTICIPANT|FII|INSTITUTE|WAREHOUSING|NNRICLIENT|CPASSWORD|NRESERVED1|NMAXBCAST|CADMINGROUPCODE|CPARTTYPE|CCONNMODE|PARTICIPANT|LOGINALLOWED|MKTDATAALLOWED|CCTCLIPADDRESS";
                            lnColumnWidth = "80|95|130|80|90|90|90|90|90|120|90|100|100|80|80|80|90|90|90|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|N|N|C|C|N|C|N|N|C";
                            // The last ten flags are N, so the columns from Password (CPASSWORD)
                            // to CTCL IP Add. are passed to Generate hidden rather than left out.
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This layout has four text columns, with the two address-bound fields at
                    // width 200.
                    case "br_4qt12dtru2577":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Branch Code|Branch Name|CTCL IP Address|Branch Address";
                            lcFieldName = "CBRCODE|CBRANCHID|CCLIENTADDRESS|CCLIENTADDRESS1";
                            lnColumnWidth = "90|150|200|200";
                            lcDataType = "C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // These sixteen columns follow the nineteen-column pattern: identifiers first,
                    // hidden from position 3 to 10, then six visible N2 fields, each flagged for a
                    // summary.
                    case "brexrupee2824":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Client Name|Prod. Code|Family|Term Code|Sub Family|Dealer Code|Team Leader |Intro. Code|Rel. Code|Net Ledger|FO Margin Led|Cash Margin Led|OS Sales|Pledge Stocks|Net Fig.";
                            lcFieldName = "CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|CFAMILY|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NLEDNETFIGURE|NFOMARGINNETFITURE|NCASHMARGINNETFIGURE|NOSSALES|NPOASTOCKS|NNETFIGURE";
                            lnColumnWidth = "90|150|80|80|80|80|80|80|80|80|90|90|90|90|90|90";
                            lcDataType = "C|C|N0|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2";
                            lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This layout has twelve text columns. Family, Sub Family, Team Leader, Intro.
                    // Code and Relat. Code are passed hidden.
                    case "br_4qt12dtru2578":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Client Code|Client Name|Bank Acc. No.|Bank Name|Branch Code|Family |Sub Family|CTCL IP Address|Dealer Code|Team Leader|Intro. Code|Relat. Code";
                            lcFieldName = "CTERMCODE|CCLIENTNAME|CCLIENTCODE|CCLIENTDPCODE|CPOWEROFATTORNEY|CFAMILY|CSUBFAMILY|CCLIENTDPID|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                            lnColumnWidth = "90|150|100|150|90|90|90|90|90|90|90|90";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|N|N|Y|Y|N|N|N";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // This layout has sixteen text columns. Family and positions 9 to 13
                    // (SubFamily to RelationShip) are hidden, while Branch between them and the
                    // last three codes stay visible.
                    case "br_4qt12dtru2992":
                        {
                            grdDelMastExport.Columns.Clear();
                            lcFieldHeader = "Terminal Cd.|Dp Id|Dp Code|Allow DIS|CTCL IP|Client Name|Family|Branch|SubFamily|Dealer|TeamLeader|Introducer|RelationShip|Membership Code|Futures Clearing Code|NSDL CMBPID";
                            lcFieldName = "CTERMCODE|CCLIENTDPID|CCLIENTDPCODE|CALLOWDIS|CCTCLIPADDRESS|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CMEMBERSHIPCODE|CFUTURESCLEARINGCODE|CNSDLCMBPID";
                            lnColumnWidth = "90|100|100|60 |120|220|90|80|90|90|90|90|90|90|110|110";
                            lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|N|Y|Y|Y";
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);

                            break;
                        }
                    // Two options share this block but bind different fields. The captions and
                    // field names are chosen inside it, while widths, types and flags are shared.
                    case "brOmnesys1598":
                    case "brNOWFrontEn2547":
                        {
                            grdDelMastExport.Columns.Clear();
                            // This repeats the switch test for one of the two labels.
                            // brOmnesys1598 takes the else branch.
                            if (_ReportData.COPTION == "brNOWFrontEn2547")
                            {
                                lcFieldHeader = "Login ID|User Name|Branch Code";
                                lcFieldName = "CLOGINID|CUSERNAME|CBRANCHID";
                            }
                            else
                            {
                                lcFieldHeader = "Dealer Code|Dealer Name|Branch Code";
                                lcFieldName = "CCLIENTCODE|CFROMDEALERCODE|cBranchCode";
                            }
                            // These three entries suit either pair of caption and field strings
                            // chosen above; the middle column is the widest at 200.
                            lnColumnWidth = "90|200|90";
                            lcDataType = "C|C|C";
                            lcColumnVisible = "Y|Y|Y";
                            lcColumnSummary = "N|N|N";
                            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdDelMastExport);
                            break;
                        }
                    // This branch handles any COPTION not listed above, including null.
                    default:
                        {
                            // Column building is handed to GridColumnGenerator. Unlike the cases
                            // above, this method does not call grdDelMastExport.Columns.Clear on
                            // this path.
                            GridColumnGenerator();
                            break;
                        }
                }
            }
            catch (Exception ex)
            {
                // The error is written with its message, stack trace and this method's name, then
                // swallowed. If Generate fails after Columns.Clear, the grid keeps whatever
                // columns exist at that point, possibly none.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #endregion
    }
}
