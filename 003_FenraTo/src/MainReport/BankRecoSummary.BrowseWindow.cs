/*
 * Builds the column layouts of the report grids shown by the BankRecoSummary control.
 * GenerateBrowseWindow reads the tcOption field and, for some options, its AnglSel argument, then
 * fills parallel label, field, type, width, visibility, summary and band strings for one report.
 * Those strings reach a column generator in one of two ways. Either a single Generate call builds
 * columns on grdCollZoom, grdDynamic or a caller's grid, or a run of setter calls hands split
 * arrays to one of several generator fields, most of which have their grid named first. The first
 * matching test wins, so the order of the tests decides which layout an option gets.
 */
#region Using Directives

using System;
using System.Collections.Generic;
using System.Linq;
using AppControls;
using DevExpress.Xpf.Grid;
using Model;

#endregion

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary : BaseControl
    {
        /// <summary>
        /// Builds the column layout of one report grid. tcOption picks the report. AnglSel picks
        /// the section within the inspection options and the final fallback. loGrid is used only by
        /// the band-header layout. loHead is read only by "brSegregatio2981". If an option and
        /// section match no branch, no layout is produced.
        /// </summary>
        private void GenerateBrowseWindow(int AnglSel, GridControl loGrid = null, List<CollRegHead> loHead = null)
        {
            // Every layout is a set of parallel lists separated by '|' (',' for a few generators
            // further down). Entry i of each list describes column i, so all lists in one branch
            // must have the same number of entries and the same order. Adding, removing or moving
            // a column means changing every list at the same position. A label that contains the
            // separator would split into two entries and shift every later column. For example,
            // entry 15 of the "CollExportZoom" lists is label "Market Rate", field NMARKETRATE,
            // type N2, width 110, summary Y, band flag Y.
            String lcFldName = string.Empty, lcDataType = string.Empty, lcBrowseFlds = string.Empty, lcColumnWidth = string.Empty, lcSummary = string.Empty, lcBandHeader = string.Empty, lcBandStartColPos = string.Empty, lcColumnVisible = string.Empty;

            // Option names are compared exactly and case-sensitively, both with == and with
            // Equals. A caller's string must match the spelling used here, including
            // "brSegregatio".
            if (tcOption == "CollExportZoom")
            {
                // The first twelve columns are text. Numeric columns from "Cash Approved Scrip" on
                // carry totals, and four of them also carry band flags.
                lcFldName = "Client Code|Client Name|Branch|Terminal Code|Sub Family|Dealer Code|TeamLeader|Introducer|RelationShip|CMCC Code|Scrip Code|Scrip Name|Cash Approved Scrip|Approved|Market Rate|Val. Factor|Total Qty.|Stock Collateral|Segment|Stock With CM";
                // Type codes run in step with the labels. The numeric columns use N, N2, N3 and
                // N4, and each code goes to the generator unchanged, so one entry of this list
                // decides one column's type. For example, column 15, Market Rate, is N2 and column
                // 16, Val. Factor, is N4, while Segment at column 19 is text between numeric
                // columns.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N|N|N2|N4|N3|N2|C|N4";
                // Bound field names must match the column names of the data shown in grdCollZoom.
                // Column 2 binds FIBSACCT under the label Client Name, and column 3 binds BRCODE
                // under Branch. EarlyPayInZoom binds CCLIENTNAME and CBRANCHCODE for the same
                // labels, so the data for each option must carry its own spelling.
                lcBrowseFlds = "CCLIENTCODE|FIBSACCT|BRCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CCMCCCODE|CSCRIPCODE|SCRIPNAME|NCASHAPPROVEDSCRIP|NAPPROVED|NMARKETRATE|NVALFACTOR|NTOTALQTY|NSTOCKCOLL|CSEGMENT|NSTOCKWITHCM";
                // Widths are given per column in the same order. Client Name is the widest at 180
                // and CMCC Code the narrowest at 50. Scrip Name is 130, and the last six columns,
                // Market Rate to Stock With CM, are 110 each.
                lcColumnWidth = "80|180|80|80|80|80|80|80|80|50|80|130|80|80|110|110|110|110|110|110";
                // Summary flags are set on text columns too, such as Client Code, Client Name,
                // CMCC Code, Scrip Code and Scrip Name, so a Y here does not follow the column
                // type. Columns 3 to 9 and Segment, column 19, have no total.
                lcSummary = "Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y";
                // Band flags are Y on Market Rate, Val. Factor, Total Qty., Stock Collateral and
                // Stock With CM. Segment sits between them with N, so the flagged columns do not
                // form one unbroken run.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y";

                // In this call the summary flags go third and the band flags sixth. The same order
                // is used by every collateral zoom and segregation branch.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdCollZoom);
            }
            else if (tcOption == "StockRetainedWithTMZoom")
            {
                // Column 3 (Branch) uses type code "B", unlike the "C" used for the same field in
                // the other zooms. Type codes are passed to the generator unchanged.
                lcFldName = "Client Code|Client Name|Branch|Terminal|SubFamily|Dealer Code|TeamLeader|Introducer|RelationShip|Scrip Code|Scrip Name|Cash Apr Scrip|Approved|Market Rate|Val. Factor|Segment|Total Qty|Stock Collateral";
                // This layout has no CMCC Code column, so from Scrip Code on every column sits one
                // position earlier than in CollExportZoom. Segment also moves to column 16, before
                // Total Qty., so its C sits between the N4 and the N3.
                lcDataType = "C|C|B|C|C|C|C|C|C|C|C|N|N|N2|N4|C|N3|N2";
                // Where the two zooms share a column they bind the same field, including FIBSACCT
                // for Client Name and BRCODE for Branch. Data bound to grdCollZoom therefore needs
                // the same column names for either option.
                lcBrowseFlds = "CCLIENTCODE|FIBSACCT|BRCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|SCRIPNAME|NCASHAPPROVEDSCRIP|NAPPROVED|NMARKETRATE|NVALFACTOR|CSEGMENT|NTOTALQTY|NSTOCKCOLL";
                // Widths differ from CollExportZoom: Client Code and Scrip Code are 90 here and
                // Scrip Name is 160. Segment is 110, and Total Qty. and Stock Collateral are 100.
                lcColumnWidth = "90|180|80|80|80|80|80|80|80|90|160|90|90|90|90|110|100|100";
                // Branch, column 3, is totalled here, though it has no total in CollExportZoom.
                // Segment, column 16, is the only column after Scrip Code without a total.
                lcSummary = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y";
                // Only Val. Factor, Total Qty. and Stock Collateral are banded. Market Rate is
                // banded in CollExportZoom but not here.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|Y";

                // The argument order matches the CollExportZoom call. Swapping lcSummary and
                // lcBandHeader would still compile, because both are strings, but totals would
                // then follow the band flags and bands would follow the summary flags.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdCollZoom);
            }
            else if (tcOption == "EarlyPayInZoom")
            {
                // There are fourteen columns. Ten text columns describe the client and its
                // hierarchy, then come scrip code and name, then Quantity and Pool Value.
                lcFldName = "Client Code|Client Name|Family Code|Branch|Terminal Code|Dealer Code|TeamLeader|Introducer|RelationShip|SubFamily|Scrip Code|Scrip Name|Quantity|Pool Value";
                // Only the last two columns are numeric. Quantity is typed N3 and Pool Value N2,
                // the same codes the collateral zooms use for Total Qty. and Stock Collateral.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N3|N2";
                // Unlike the two zooms above, this one binds CCLIENTNAME, CFAMILYCODE, CBRANCHCODE
                // and CSCRIPNAME rather than FIBSACCT, BRCODE and SCRIPNAME. The data for this
                // option has to carry those column names.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NPOOLVALUE";
                // Quantity and Pool Value are 110 each, and Scrip Name is 160 as in
                // StockRetainedWithTMZoom.
                lcColumnWidth = "90|180|80|80|80|80|80|80|80|80|90|160|110|110";
                // Branch, column 4, is totalled and Family Code, column 3, is not. Every other
                // text column between Client Name and Scrip Code is N.
                lcSummary = "Y|Y|N|Y|N|N|N|N|N|N|Y|Y|Y|Y";
                // Only the two numeric columns are banded. No text column carries a band flag in
                // this layout.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";

                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdCollZoom);
            }
            else if (tcOption == "FundsRetainBRKZoom")
            {
                // The last thirteen columns, from Total Qty. on, all carry band flags. Their order
                // matches the field list: own stock, then repledged stock, then the TM figures.
                lcFldName = "Client Code|Client Name|FamilyCode|Branch|Terminal|DealerCode|TeamLeader|Introducer|RelationShip Cd.|SubFamily|Scrip Code|Scrip Name|Market Rate|Val. Factor|Cash Approv Scrip|Approved|Total Qty.|Stock Collateral|Aprov Stock Cash Collateral|Aprov Stock Non Cash Collateral|UnAprov Stock Collateral|RePledgee Total Qty.|RePledgee Stock Collateral|RePledgee Aprov Stock Cash Collateral|RePledgee Aprov Stock Non Cash Collateral|RePledgee UnAprov Stock Collateral|Aprov Stock Cash Collateral TM|Aprov Stock Non Cash Collateral TM|UnApprov Stock Collateral TM";
                // Columns 13 to 17 use the scrip-level codes of the other zooms: N2, N4, N, N and
                // N3. Every amount column after Total Qty. is N2.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N4|N|N|N3|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                // Fields 19 to 21, 24 to 26 and 27 to 29 repeat one pattern of approved cash,
                // approved non-cash and unapproved stock. The REPLEDGE prefix or the TM suffix
                // marks each group. A new group has to be added to every list at the same
                // position.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CSCRIPCODE|SCRIPNAME|NMARKETRATE|NVALFACTOR|NCASHAPPROVEDSCRIP|NAPPROVED|NTOTALQTY|NSTOCKCOLL|NAPRSTOCKCASHCOLL|NAPRSTOCKNONCASHCOLL|NUNAPRSTOCKCOLL|NREPLEDGETOTALQTY|NREPLEDGESTOCKCOLL|NREPLEDGEAPRSTOCKCASHCOLL|NREPLEDGEAPRSTOCKNONCASHCOLL|NREPLEDGEUNAPRSTOCKCOLL|NAPRSTOCKCASHCOLLTM|NAPRSTOCKNONCASHCOLLTM|NUNAPRSTOCKCOLLTM";
                // Every column from Total Qty. on is 100 wide. Scrip Name is 160 and Cash Approv
                // Scrip is 90.
                lcColumnWidth = "80|180|80|80|80|80|80|80|80|80|80|160|80|80|90|80|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Every column from Scrip Code on is totalled. Of the ten text columns before it,
                // only Client Code and Client Name are.
                lcSummary = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Market Rate, Val. Factor, Cash Approv Scrip and Approved are totalled but not
                // banded. Banding starts only at Total Qty.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdCollZoom);
            }
            else if (tcOption == "brSegregatio2974")
            {
                // Columns 3 to 14 (Finance Bal. to Running) are the numeric columns with band
                // flags. Running is the only numeric column without a total.
                lcFldName = "Client Code|Client Name|Finance Bal.|Cash With CC/CM|Other Coll With CC/CM|Cash with Selected CC/Seg|Coll with Selected CC/Seg|Fund Available|Client Margin|Total Pledge Stk|Pledge stk with Selected  CC/Seg|Stk Coll Benefit|Fund To Transfer|Running|Family|Branch|Termcode|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // Fourteen leading columns, client code, client name and twelve N2 amounts, are
                // followed by 33 text columns. These are eight hierarchy codes, four region and
                // zone columns, seven names, and fourteen manager codes and names.
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // NLEDBALANCE is the field behind Finance Bal., and NRUNTRF is behind Running. The
                // 33 hierarchy fields after them appear in the same order in 2976, 2975 and 2977.
                // A change to that tail therefore usually needs the same change in each of those
                // lists.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|NLEDBALANCE|NCASHWITHCCCM|NOTHCOLLWITHCCCM|NCASHSEGMENT|NCOLLSEGMENT|NLEDBALAVAILABLE|NMARGIN|NTOTALSTOCKCOLL|NSEGMENTCOLL|NSTOCKCOLLBENIFIT|NFUNDTOTRF|NRUNTRF|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // Fund To Transfer, column 13, is 120 wide. Every other column after Client Name
                // is 90.
                lcColumnWidth = "100|175|90|90|90|90|90|90|90|90|90|90|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Client Code and Client Name are flagged for totals along with the twelve amounts
                // before Running.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcBandHeader = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                // Below this branch the tests switch from == to Equals. With a null tcOption the
                // == tests are simply false, but the first Equals call throws
                // NullReferenceException, so tcOption must be set before the method runs for any
                // later option.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (tcOption.Equals("brSegregatio2976"))
            {
                // Same as "brSegregatio2974" with ten instrument and FD/BG columns inserted after
                // Running. Expiry Date and Issue Date use type D, and the hierarchy columns move
                // right by ten.
                lcFldName = "Client Code|Client Name|Finance Bal.|Cash With CC/CM|Other Coll With CC/CM|Cash with Selected CC/Seg|Coll with Selected CC/Seg|Fund Available|Client Margin|Total Pledge Stk|Pledge stk with Selected  CC/Seg|Stk Coll Benefit|Fund To Transfer|Running|Instrument No|Type Of Instrument|Issue Bank|Remarks|Expiry Date|Issue Date|Tot FD/BG|Final Funds|Running Final|Client FD/BG|Family|Branch|Termcode|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // Expiry Date and Issue Date are typed D, as they are in 2977. The four FD/BG
                // amounts after them are N2 and the instrument number, type, bank and remarks are
                // C.
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|D|D|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // The instrument fields CINSTRUMENTNUMBER to DISSUEDATE appear in the same order
                // in 2977. They are inserted after NRUNTRF, so every hierarchy field sits ten
                // positions later than in 2974.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|NLEDBALANCE|NCASHWITHCCCM|NOTHCOLLWITHCCCM|NCASHSEGMENT|NCOLLSEGMENT|NLEDBALAVAILABLE|NMARGIN|NTOTALSTOCKCOLL|NSEGMENTCOLL|NSTOCKCOLLBENIFIT|NFUNDTOTRF|NRUNTRF|CINSTRUMENTNUMBER|CTYPEOFINSTRUMENT|CISSUEBANK|CREMARKS|DEXPIRYDATE|DISSUEDATE|NTOTALFDBG|NFINALFUNDS|NRUNFINAL|NCLIENTFDBG|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // All ten inserted columns are 90 wide, so Fund To Transfer at 120 is still the
                // only width after Client Name that differs.
                lcColumnWidth = "100|175|90|90|90|90|90|90|90|90|90|90|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Totals run over columns 1 to 13, skip Running, and then cover the six instrument
                // columns, text and dates included. The four FD/BG amounts, Tot FD/BG to Client
                // FD/BG, have no total.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Bands stop at Running, as in 2974. None of the ten inserted columns is banded,
                // not even the four N2 amounts.
                lcBandHeader = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if(tcOption.Equals("brSegregatio2981"))
            {
                // Removes the columns and totals already on grdDynamic before this very wide
                // layout is built, so nothing from an earlier layout stays next to it.
                this.grdDynamic.Columns.Clear();
                // Totals are held in a collection separate from the columns, so both are cleared.
                // Clearing only the columns would leave earlier summary items on the grid.
                this.grdDynamic.TotalSummary.Clear();

                // Labels follow the pattern "<exchange>_<segment> Seg Cash Bal" and "... FDBG
                // Bal", and fields follow the matching "<exchange>_<segment>_NDRCR" and
                // "_COLL..._NCOLLDC". Everything from column 3 up to Difference is numeric,
                // totalled and banded. The last ten columns are text with no total and no band.
                lcFldName = "Client Code|Client Name|Clear Led Balance|NOCC_CM Seg Cash Bal|NOCC_CM Seg FDBG Bal|NOCC_FO Seg Cash Bal|NOCC_FO Seg FDBG Bal|NOCC_CD Seg Cash Bal|NOCC_CD Seg FDBG Bal|NOCC_CO Seg Cash Bal|NOCC_CO Seg FDBG Bal|NOCC_SLB Seg Cash Bal|NOCC_SLB Seg FDBG Bal|NOCC_OFS Seg Cash Bal|NOCC_OFS Seg FDBG Bal|NOCC_TPR Seg Cash Bal|NOCC_TPR Seg FDBG Bal|NOCC_DT Seg Cash Bal|NOCC_DT Seg FDBG Bal|CM_CM Seg Cash Bal|CM_CM Seg FDBG Bal|CM_FO Seg Cash Bal|CM_FO Seg FDBG Bal|CM_CD Seg Cash Bal|CM_CD Seg FDBG Bal|CM_CO Seg Cash Bal|CM_CO Seg FDBG Bal|CM_SLB Seg Cash Bal|CM_SLB Seg FDBG Bal|CM_OFS Seg Cash Bal|CM_OFS Seg FDBG Bal|CM_TPR Seg Cash Bal|CM_TPR Seg FDBG Bal|CM_DT Seg Cash Bal|CM_DT Seg FDBG Bal|ICEX_CM Seg Cash Bal|ICEX_CM Seg FDBG Bal|ICEX_FO Seg Cash Bal|ICEX_FO Seg FDBG Bal|ICEX_CD Seg Cash Bal|ICEX_CD Seg FDBG Bal|ICEX_CO Seg Cash Bal|ICEX_CO Seg FDBG Bal|ICEX_SLB Seg Cash Bal|ICEX_SLB Seg FDBG Bal|ICEX_OFS Seg Cash Bal|ICEX_OFS Seg FDBG Bal|ICEX_TPR Seg Cash Bal|ICEX_ TPR Seg FDBG Bal|ICEX_DT Seg Cash Bal|ICEX_ DT Seg FDBG Bal|ICL_CM Seg Cash Bal|ICL_ CM Seg FDBG Bal|ICL_FO Seg Cash Bal|ICL_ FO Seg FDBG Bal|ICL_CD Seg Cash Bal|ICL_ CD Seg FDBG Bal|ICL_CO Seg Cash Bal|ICL_ CO Seg FDBG Bal|ICL_SLB Seg Cash Bal|ICL_ SLB Seg FDBG Bal|ICL_OFS Seg Cash Bal|ICL_ OFS Seg FDBG Bal|ICL_TPR Seg Cash Bal|ICL_ TPR Seg FDBG Bal|ICL_DT Seg Cash Bal|ICL_ DT Seg FDBG Bal|MCL_CM Seg Cash Bal|MCL_ CM Seg FDBG Bal|MCL_FO Seg Cash Bal|MCL_ FO Seg FDBG Bal|MCL_CD Seg Cash Bal|MCL_ CD Seg FDBG Bal|MCL_CO Seg Cash Bal|MCL_ CO Seg FDBG Bal|MCL_SLB Seg Cash Bal|MCL_ SLB Seg FDBG Bal|MCL_OFS Seg Cash Bal|MCL_ OFS Seg FDBG Bal|MCL_TPR Seg Cash Bal|MCL_ TPR Seg FDBG Bal|MCL_DT Seg Cash Bal|MCL_ DT Seg FDBG Bal|CALTATRA_CM Seg Cash Bal|CALTATRA_ CM Seg FDBG Bal|CALTATRA_FO Seg Cash Bal|CALTATRA_ FO Seg FDBG Bal|CALTATRA_CD Seg Cash Bal|CALTATRA_ CD Seg FDBG Bal|CALTATRA_CO Seg Cash Bal|CALTATRA_ CO Seg FDBG Bal|CALTATRA_SLB Seg Cash Bal|CALTATRA_ SLB Seg FDBG Bal|CALTATRA_OFS Seg Cash Bal|CALTATRA_ OFS Seg FDBG Bal|CALTATRA_TPR Seg Cash Bal|CALTATRA_ TPR Seg FDBG Bal|CALTATRA_DT Seg Cash Bal|CALTATRA_ DT Seg FDBG Bal|NCDEX_CM Seg Cash Bal|NCDEX_ CM Seg FDBG Bal|NCDEX_FO Seg Cash Bal|NCDEX_ FO Seg FDBG Bal|NCDEX_CD Seg Cash Bal|NCDEX_ CD Seg FDBG Bal|NCDEX_CO Seg Cash Bal|NCDEX_ CO Seg FDBG Bal|NCDEX_SLB Seg Cash Bal|NCDEX_ SLB Seg FDBG Bal|NCDEX_OFS Seg Cash Bal|NCDEX_ OFS Seg FDBG Bal|NCDEX_TPR Seg Cash Bal|NCDEX_ TPR Seg FDBG Bal|NCDEX_DT Seg Cash Bal|NCDEX_ DT Seg FDBG Bal|NCL_CM Seg Cash Bal|NCL_ CM Seg FDBG Bal|NCL_FO Seg Cash Bal|NCL_ FO Seg FDBG Bal|NCL_CD Seg Cash Bal|NCL_ CD Seg FDBG Bal|NCL_CO Seg Cash Bal|NCL_ CO Seg FDBG Bal|NCL_SLB Seg Cash Bal|NCL_ SLB Seg FDBG Bal|NCL_OFS Seg Cash Bal|NCL_ OFS Seg FDBG Bal|NCL_TPR Seg Cash Bal|NCL_ TPR Seg FDBG Bal|NCL_DT Seg Cash Bal|NCL_ DT Seg FDBG Bal|CM_CD seg Cash Bal|CM_CD CO Seg Cash Bal|CM_CD SLB Seg Cash Bal|CM_CD OFS Cash Bal|CM_CD TPR Seg Cash Bal|CM_CD_ DT Seg Cash Bal|CM_FO_ CM Seg Cash Bal|CM_FO_ FO Seg Cash Bal|CM_FO_CD Seg Cash Bal|CM_FO_Com Seg Cash Bal|CM_FO_ SLB Seg Cash Bal|CM_FO_OFS Seg Cash Bal|CM_FP_TPR Seg Cash Bal|CM_FO_DT Seg Cash Bal|CM_CO_ CM Seg Cash Bal|CM_CO_FO Seg Cash Bal|CM_CO_CD Seg Cash Bal|CM_CO_Com Seg Cash Bal|CM_CP_SLB Seg Cash Bal|CM_CO_OFS Seg Cash Bal|CM_FO_TPR Seg Cash Bal|CM_CO_DT Seg Cash Bal|CM_ICEX_CM Seg Cash Bal|CM_ICEX_FO Seg Cash Bal|CM_ICEX_CD Seg Cash Bal|CM_ICEX_Com Seg Cash Bal|CM_ICEX_SLB seg Cash Bal|CM_ICEX_OFS Seg Cash  Bal|CM_ICEX_TPR Seg Cash Bal|CM_ICEX_DT Seg Cash Bal|CM_CALTATRA_CM Seg Cash Bal|CM_CALTATRA_FO Seg Cash Bal|CM_CALTATRA_CD Seg Cash Bal|CM_CALTATRA_Com Seg Cash Bal|CM_CALTATRA_SLB Seg Cash  Bal|CM_CALTATRA_OFS Seg Cash Bal|CM_CALTATRA_TPR Seg Cash Bal|CM_CALTATRA_DT Seg Cash Bal|CM_NCDEX_CM Seg Cash Bal|CM_NCDEX_FO Seg Cash bal|CM_NCDEX_CD Seg Cash Bal|CM_NCDEX_Com Seg Cash bal|CM_NCDEX_SLB Seg Cash Bal|CM_NCDEX_ OFS Seg Cash Bal|CM_NCDEX_TPR Seg Cash Bal|CM_NCDEX_DT Seg Cash Bal|CM_CD_CM Seg FDBG Bal|CM_CD_FO Seg FDBG Bal|CM_CD_CD Seg FDBG Bal|CM_CD_Com Seg FDBG Bal|CM_CD_SLB Seg FDBG Bal|CM_CD_OFS Seg FDBG Bal|CM_CD_TPR Seg FDBG Bal|CM_CD_DT Seg FDBG Bal|CM_FO_CM Seg FDBG Bal|CM_FO_FO Seg FDBG Bal|CM_FO_CD Seg FDBG Bal|CM_FO_Com Seg FDBG Bal|CM_FO_SLB Seg FDBG Bal|Cm_FO_OFS Seg FDBG Bal|CM_FO_TPR Seg FDBG Bal|CM_FO_DT Seg FDBG Bal|CM_CO_CM Seg FDBG Bal|CM_CO_FO Seg FDBG Bal|CM_CO_CD Seg FDBG Bal|CM_CO_Com Seg FDBG Bal|CM_CO_SLB Seg FDBG Bal|CM_CO_OFS Seg FDBG Bal|CM_CO_TPR Seg FDBG Bal|CM_CO_Dt Seg FDBG Bal|Cm_ICEX_CM Seg FDBG Bal|CM_ICEX_FO Seg FDBG Bal|CM_ICEX_CD Seg FDBG Bal|CM_ICEX_Com Seg FDBG Bal|CM_ICEX_SLB Seg FDBG Bal|CM_ICEX_OFS Seg FDBG Bal|CM_ICEX_TPR Seg FDBG Bal|CM_ICEX_DT Seg FDBG Bal|CM_CALTATRA_CM Seg FDBG Bal|CM_CALTATRA_FO SEG FDBG Bal|CM_CALTATRA_CD Seg FDBG Bal|CM_CALTATRA_Com Seg FDBG Bal|CM_CALTATRA_SLB Seg FDBG Bal|CM_CALTATRA_OFS Seg FDBG Bal|CM_CALTATRA_TPR Seg FDBG Bal|CM_CALTATRA_DT Seg FDBG Bal|CM_NCDEX_CM Seg FDBG Bal|CM_NCDEX_FO Seg FDBG Bal|CM_NCDEX_CD Seg FDBG Bal|CM_NCDEX_Com Seg FDBG Bal|CM_NCDEX_SLB Seg FDBG Bal|CM_NCDEX_OFS Seg FDBG Bal|CM_NCDEX_TPR Seg FDBG Bal|CM_NCDEX_DT Seg FDBG Bal|CM_CD_ CM Seg Cash Bal|CM_CD_FO Seg Cash Bal|Difference|Family|Client code 1|Client code 2|Branch|Term Code|Dealer|Teamleader|Introducer|Relationship|Subfamily";
                // The types follow the same split as the summary and band flags below: two C
                // columns, a long run of N2 from Clear Led Balance to Difference, and then ten C
                // columns. A column added in the middle needs an N2 at the matching position here
                // too.
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C";
                // Fields are the binding keys and the keys that loHead is matched against; labels
                // are not. The first group of labels, prefixed NOCC_, binds fields prefixed A_, so
                // label and field prefixes need not agree. Renaming a field here changes both the
                // binding and the loHead match.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|NCLEARBALANCE|A_CM_NDRCR|A_COLLCM_NCOLLDC|A_FO_NDRCR|A_COLLFO_NCOLLDC|A_CD_NDRCR|A_COLLCD_NCOLLDC|A_CO_NDRCR|A_COLLCO_NCOLLDC|A_SLB_NDRCR|A_COLLSLB_NCOLLDC|A_OFS_NDRCR|A_COLLOFS_NCOLLDC|A_TPR_NDRCR|A_COLLTPR_NCOLLDC|A_DT_NDRCR|A_COLLDT_NCOLLDC|CM_CM_NDRCR|CM_COLLCM_NCOLLDC|CM_FO_NDRCR|CM_COLLFO_NCOLLDC|CM_CD_NDRCR|CM_COLLCD_NCOLLDC|CM_CO_NDRCR|CM_COLLCO_NCOLLDC|CM_SLB_NDRCR|CM_COLLSLB_NCOLLDC|CM_OFS_NDRCR|CM_COLLOFS_NCOLLDC|CM_TPR_NDRCR|CM_COLLTPR_NCOLLDC|CM_DT_NDRCR|CM_COLLDT_NCOLLDC|ICEX_CM_NDRCR|ICEX_COLLCM_NCOLLDC|ICEX_FO_NDRCR|ICEX_COLLFO_NCOLLDC|ICEX_CD_NDRCR|ICEX_COLLCD_NCOLLDC|ICEX_CO_NDRCR|ICEX_COLLCO_NCOLLDC|ICEX_SLB_NDRCR|ICEX_COLLSLB_NCOLLDC|ICEX_OFS_NDRCR|ICEX_COLLOFS_NCOLLDC|ICEX_TPR_NDRCR|ICEX_COLLTPR_NCOLLDC|ICEX_DT_NDRCR|ICEX_COLLDT_NCOLLDC|ICL_CM_NDRCR|ICL_COLLCM_NCOLLDC|ICL_FO_NDRCR|ICL_COLLFO_NCOLLDC|ICL_CD_NDRCR|ICL_COLLCD_NCOLLDC|ICL_CO_NDRCR|ICL_COLLCO_NCOLLDC|ICL_SLB_NDRCR|ICL_COLLSLB_NCOLLDC|ICL_OFS_NDRCR|ICL_COLLOFS_NCOLLDC|ICL_TPR_NDRCR|ICL_COLLTPR_NCOLLDC|ICL_DT_NDRCR|ICL_COLLDT_NCOLLDC|MCL_CM_NDRCR|MCL_COLLCM_NCOLLDC|MCL_FO_NDRCR|MCL_COLLFO_NCOLLDC|MCL_CD_NDRCR|MCL_COLLCD_NCOLLDC|MCL_CO_NDRCR|MCL_COLLCO_NCOLLDC|MCL_SLB_NDRCR|MCL_COLLSLB_NCOLLDC|MCL_OFS_NDRCR|MCL_COLLOFS_NCOLLDC|MCL_TPR_NDRCR|MCL_COLLTPR_NCOLLDC|MCL_DT_NDRCR|MCL_COLLDT_NCOLLDC|CALTATRA_CM_NDRCR|CALTATRA_COLLCM_NCOLLDC|CALTATRA_FO_NDRCR|CALTATRA_COLLFO_NCOLLDC|CALTATRA_CD_NDRCR|CALTATRA_COLLCD_NCOLLDC|CALTATRA_CO_NDRCR|CALTATRA_COLLCO_NCOLLDC|CALTATRA_SLB_NDRCR|CALTATRA_COLLSLB_NCOLLDC|CALTATRA_OFS_NDRCR|CALTATRA_COLLOFS_NCOLLDC|CALTATRA_TPR_NDRCR|CALTATRA_COLLTPR_NCOLLDC|CALTATRA_DT_NDRCR|CALTATRA_COLLDT_NCOLLDC|NCDEX_CM_NDRCR|NCDEX_COLLCM_NCOLLDC|NCDEX_FO_NDRCR|NCDEX_COLLFO_NCOLLDC|NCDEX_CD_NDRCR|NCDEX_COLLCD_NCOLLDC|NCDEX_CO_NDRCR|NCDEX_COLLCO_NCOLLDC|NCDEX_SLB_NDRCR|NCDEX_COLLSLB_NCOLLDC|NCDEX_OFS_NDRCR|NCDEX_COLLOFS_NCOLLDC|NCDEX_TPR_NDRCR|NCDEX_COLLTPR_NCOLLDC|NCDEX_DT_NDRCR|NCDEX_COLLDT_NCOLLDC|NCL_CM_NDRCR|NCL_COLLCM_NCOLLDC|NCL_FO_NDRCR|NCL_COLLFO_NCOLLDC|NCL_CD_NDRCR|NCL_COLLCD_NCOLLDC|NCL_CO_NDRCR|NCL_COLLCO_NCOLLDC|NCL_SLB_NDRCR|NCL_COLLSLB_NCOLLDC|NCL_OFS_NDRCR|NCL_COLLOFS_NCOLLDC|NCL_TPR_NDRCR|NCL_COLLTPR_NCOLLDC|NCL_DT_NDRCR|NCL_COLLDT_NCOLLDC|CM_CD_CD_NDRCR|CM_CD_CO_NDRCR|CM_CD_SLB_NDRCR|CM_CD_OFS_NDRCR|CM_CD_TPR_NDRCR|CM_CD_DT_NDRCR|CM_FO_CM_NDRCR|CM_FO_FO_NDRCR|CM_FO_CD_NDRCR|CM_FO_CO_NDRCR|CM_FO_SLB_NDRCR|CM_FO_OFS_NDRCR|CM_FO_TPR_NDRCR|CM_FO_DT_NDRCR|CM_CO_CM_NDRCR|CM_CO_FO_NDRCR|CM_CO_CD_NDRCR|CM_CO_CO_NDRCR|CM_CO_SLB_NDRCR|CM_CO_OFS_NDRCR|CM_CO_TPR_NDRCR|CM_CO_DT_NDRCR|CM_ICEX_CM_NDRCR|CM_ICEX_FO_NDRCR|CM_ICEX_CD_NDRCR|CM_ICEX_CO_NDRCR|CM_ICEX_SLB_NDRCR|CM_ICEX_OFS_NDRCR|CM_ICEX_TPR_NDRCR|CM_ICEX_DT_NDRCR|CM_CALTATRA_CM_NDRCR|CM_CALTATRA_FO_NDRCR|CM_CALTATRA_CD_NDRCR|CM_CALTATRA_CO_NDRCR|CM_CALTATRA_SLB_NDRCR|CM_CALTATRA_OFS_NDRCR|CM_CALTATRA_TPR_NDRCR|CM_CALTATRA_DT_NDRCR|CM_NCDEX_CM_NDRCR|CM_NCDEX_FO_NDRCR|CM_NCDEX_CD_NDRCR|CM_NCDEX_CO_NDRCR|CM_NCDEX_SLB_NDRCR|CM_NCDEX_OFS_NDRCR|CM_NCDEX_TPR_NDRCR|CM_NCDEX_DT_NDRCR|CM_CD_COLLCM_NCOLLDC|CM_CD_COLLFO_NCOLLDC|CM_CD_COLLCD_NCOLLDC|CM_CD_COLLCO_NCOLLDC|CM_CD_COLLSLB_NCOLLDC|CM_CD_COLLOFS_NCOLLDC|CM_CD_COLLTPR_NCOLLDC|CM_CD_COLLDT_NCOLLDC|CM_FO_COLLCM_NCOLLDC|CM_FO_COLLFO_NCOLLDC|CM_FO_COLLCD_NCOLLDC|CM_FO_COLLCO_NCOLLDC|CM_FO_COLLSLB_NCOLLDC|CM_FO_COLLOFS_NCOLLDC|CM_FO_COLLTPR_NCOLLDC|CM_FO_COLLDT_NCOLLDC|CM_CO_COLLCM_NCOLLDC|CM_CO_COLLFO_NCOLLDC|CM_CO_COLLCD_NCOLLDC|CM_CO_COLLCO_NCOLLDC|CM_CO_COLLSLB_NCOLLDC|CM_CO_COLLOFS_NCOLLDC|CM_CO_COLLTPR_NCOLLDC|CM_CO_COLLDT_NCOLLDC|CM_ICEX_COLLCM_NCOLLDC|CM_ICEX_COLLFO_NCOLLDC|CM_ICEX_COLLCD_NCOLLDC|CM_ICEX_COLLCO_NCOLLDC|CM_ICEX_COLLSLB_NCOLLDC|CM_ICEX_COLLOFS_NCOLLDC|CM_ICEX_COLLTPR_NCOLLDC|CM_ICEX_COLLDT_NCOLLDC|CM_CALTATRA_COLLCM_NCOLLDC|CM_CALTATRA_COLLFO_NCOLLDC|CM_CALTATRA_COLLCD_NCOLLDC|CM_CALTATRA_COLLCO_NCOLLDC|CM_CALTATRA_COLLSLB_NCOLLDC|CM_CALTATRA_COLLOFS_NCOLLDC|CM_CALTATRA_COLLTPR_NCOLLDC|CM_CALTATRA_COLLDT_NCOLLDC|CM_NCDEX_COLLCM_NCOLLDC|CM_NCDEX_COLLFO_NCOLLDC|CM_NCDEX_COLLCD_NCOLLDC|CM_NCDEX_COLLCO_NCOLLDC|CM_NCDEX_COLLSLB_NCOLLDC|CM_NCDEX_COLLOFS_NCOLLDC|CM_NCDEX_COLLTPR_NCOLLDC|CM_NCDEX_COLLDT_NCOLLDC|CM_CD_CM_NDRCR|CM_CD_FO_NDRCR|Difference|CCLIENTCODE1|CCLIENTCODE2|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY";

                // Client Code is 100 and Client Name is 150. Every other column is 90.
                lcColumnWidth = "100|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // This string takes effect only when loHead is null or empty. Otherwise the block
                // below discards it and rebuilds the flags from loHead.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
                // loHead does not touch the band flags. A column whose total is turned off through
                // loHead still keeps its band flag.
                lcBandHeader = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";

                // A non-empty loHead replaces the hard-coded summary flags with per-field values.
                // A null or empty loHead leaves the string above in force.
                if (loHead != null && loHead.Count > 0)
                {
                    // The flags are rebuilt in the order of lcBrowseFlds, so they stay aligned
                    // with the field list. Each entry is followed by '|', so the rebuilt string
                    // ends with a separator.
                    lcSummary = "";
                    // The empty array is replaced on the next line, and only the split result is
                    // read.
                    string[] lcFldN = { };
                    // Splitting the field list gives one item per column, so the rebuilt flags
                    // follow lcBrowseFlds position by position. For example,
                    // "CCLIENTCODE|CCLIENTNAME|NCLEARBALANCE" splits into three items.
                    lcFldN = lcBrowseFlds.Split('|');
                    // Each pass scans loHead from its start, so the work grows with the number of
                    // columns times the number of loHead rows.
                    foreach (var item in lcFldN)
                    {
                        // N is the fallback. loHead only needs rows for the columns whose flag it
                        // sets.
                        string lcFldnm = "N";
                        // Matching on CFIELDNAME is exact and case-sensitive. If several rows
                        // share a field name, FirstOrDefault keeps the first one. A field with no
                        // row keeps the default "N", so it gets no total. For example, a loHead
                        // holding only NCLEARBALANCE = "Y" gives "N|N|Y|N|...", with a total on
                        // the third column only.
                        CollRegHead loData = loHead.Where(x => x.CFIELDNAME == item).FirstOrDefault();
                        // CVALUE is used as it stands. A null CVALUE concatenates as an empty
                        // entry.
                        if (loData != null) lcFldnm = loData.CVALUE;
                        // Each pass appends one flag and a separator. For fields A, B and C with
                        // loHead giving B = "Y", the passes produce "N|", "N|Y|" and "N|Y|N|".
                        lcSummary = lcSummary + lcFldnm + "|";
                    }
                }
                // lcSummary here is either the hard-coded list or the one rebuilt from loHead. The
                // other lists passed are always the hard-coded ones in this branch.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (tcOption.Equals("brSegregatio2980"))
            {
                // Columns 5 to 28 are numeric, totalled and banded. NMARGIN1 and NSTOCKWITHCM at
                // the end are numeric but have no total or band flag.
                lcFldName = "Client Code|Client Name|Segment|CCM/CC Code|Client Margin|Available Balance|EPI Amount|Cash With CC/CM|FDR/BG With CC/CM|Clear Fund Retained|Fin Balance Retained|Pick Clear Credit Retained|Apr Stk Cash Coll|Apr Stk Cash Coll TM|Apr Stk Non Cash Coll|Apr Stk Non Cash Coll TM|Un Apr Stk Coll|Un Apr Stk Coll TM|Sort Order|Margin Sum|Runing Margin|Max Segment|Stk Allocated|Stk Non Cash Allocated|Un Stk Allocated|Clear Fund Allocated|Fin Bal Fund Allocated|Pick Clear Fund Allocated|Family|Branch|Termcode|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Actual Margin|Stock with CM";
                // Columns 1 to 4 are text, including Segment and CCM/CC Code. A long run of N2
                // amounts and the text hierarchy columns follow, and the last two columns are N2
                // again.
                lcDataType = "C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                // NSORTORD, NSUMMARGIN, NRUNMARGIN and NMAXSEGMENT, shown as Sort Order, Margin
                // Sum, Runing Margin and Max Segment, are typed, totalled and banded like the
                // money columns around them.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CSEGMENT|CCMCCCODE|NMARGIN|NCLEARBALANCE|NEPIAMOUNT|NCASHWITHCCCM|NFDRBGWITHCCCM|NCLEARFUNDRETIANED|NLEDBALANCERETAINED|NPICKCLEARCREDITRETIANED|NAPRSTOCKCASHCOLL|NAPRSTOCKCASHCOLLTM|NAPRSTOCKNONCASHCOLL|NAPRSTOCKNONCASHCOLLTM|NUNAPRSTOCKCOLL|NUNAPRSTOCKCOLLTM|NSORTORD|NSUMMARGIN|NRUNMARGIN|NMAXSEGMENT|NSTOCKALLOCATED|NSTOCKNONCASHALLOCATED|NUNSTOCKALLOCATED|NCLEARFUNDALLOCATED|NLEDBALFUNDALLOCATED|NPICKCLEARFUNDALLOCATED|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|NMARGIN1|NSTOCKWITHCM";
                // Segment and CCM/CC Code are 50 wide, the narrowest columns in this layout.
                // Client Name is 175.
                lcColumnWidth = "100|175|50|50|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // The four leading text columns, Segment included, are flagged for totals along
                // with the amounts up to column 28.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcBandHeader = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // The grid is built into grdDynamic with the same argument order as the other
                // segregation options.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }

            else if (tcOption.Equals("brSegregatio2978"))
            {

                // The field list is assigned before the labels here, unlike in the branches above.
                // The order of assignment has no effect, because every list is read only at the
                // Generate call.
                lcBrowseFlds = "CTERMCODE|CCLIENTNAME|CDATE|CCMPANNO|CTMPANNO|CPCODE|CPPAN|PANGIR|CLIENTTYPE|CSEGMENT|CTERMCODE|NLEDBALANCE|NCLEARBALANCE|NPEAKCLEARCREDIT|CLIENTBG|CLIENTFD|NAPRSTOCKCASHCOLL|NAPRSTOCKNONCASHCOLL|NUNAPRSTOCKCOLL|NAPRCOMMODITY|NOTHERCOLL|NEPIAMOUNT|NPOOLVALUE|NCASHRETAINTM|NBGRETAINTM|NFDRRETAINTM|NAPRSTOCKCASHCOLLTM|NAPRSTOCKNONCASHCOLLTM|NUNAPRSTOCKCOLLTM|NAPRCOMMOTM|NOTHCOLLTM|NCASHWITHCM|NBGWITHCM|NFRDWITHCM|NAPRSTOCKCASHCM|NAPRSTOCKNONCASHCM|NUNAPRWITHCM|NVALUEAPPCOMMCM|NOTHWITHCM|NCASHRETAINCM|NBGRETAINWITHCM|NFDRRETAINWITHCM|NAPRSTOCKCASHCOLLCM|NAPRSTOCKNONCASHCOLLCM|NUNAPRSTOCKCOLLCM|NVALUECOMMRETAINCM|NOTHCOLLRETAINCM|NCASHPLACEDWITHCC|NBGWITHCC|NFDRWITHCC|NAPRSTOCKCASHCOLLCC|NAPRSTOCKNONCASHCC|NUNAPRSTOCKCOLLCC|CFAMILYCODE|CBRANCHCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // Columns 1 to 11 are text, including the date and PAN columns. Columns 12 to 14
                // are N2, 15 and 16 are C, and N2 continues through column 53. Every column after
                // that is text.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Column labels 12 to 14 are long sentences, so the header text is much wider than
                // the 90 width set for them. Numeric columns from the ledger balances to the NCL
                // placements carry totals and band flags. Columns 15 and 16, which take the BG and
                // FD data, are typed C.
                lcFldName = "Termcode|Client Name|Date|Clearing Member PAN|Trading member PAN|CP Code|CP PAN|Client PAN|Account Type|Segment Indicator|UCC Code |Financial Ledger balance-A in the books of TM for clients and in the books of CM for TM ( Pro) and in the books of CM for CP|Financial Ledger balance (clear)-B in the books of TM for clients and in the books of CM for TM (Pro) and in the books of CM for CP|Peak Financial Ledger Balance (Clear)-C in the books of TM for clients and in the books of CM for TM (Pro) and in the books of CM for CP|Bank Guarantee (BG) received by TM from clients and by CM from TM (Pro) and from CPs|Fixed Deposit Receipt (FDR) received by TM from clients and by CM from TM(Pro) and from CPs|Approved Securities Cash Component received by TM from clients and by CM from TM(Pro) and from CPs|Approved Securities Non-cash component received by TM from clients and by CM from TM(Pro) and from CPs|Non-Approved Securities received by TM from clients and by CM from TM(Pro) and from CPs|Value of CC approved Commodities received by TM from clients and by CM from TM(Pro) and from CPs|Other collaterals received by TM from clients and by CM from TM(Pro) and from CPs|Credit entry in ledger in lieu of EPI for clients / TM Pro|Pool Account for clients / TM Pro|Cash Retained by TM|Bank Guarantee (BG) Retained by TM|Fixed Deposit Receipt (FDR) Retained by TM|Approved Securities Cash Component Retained by TM|Approved Securities Non-cash component Retained by TM|Non-Approved Securities Retained by TM|Value of CC approved Commodities Retained by TM|Other Collaterals Retained by TM|Cash placed with CM|Bank Guarantee (BG) placed with CM|Fixed deposit receipt (FDR) placed with CM|Approved Securities Cash Component placed with CM|Approved Securities Non-cash component placed with CM|Non-Approved Securities placed with CM|Value of CC approved Commodities placed with CM|Other Collaterals placed with CM|Cash Retained with CM|Bank Guarantee (BG) retained with CM|Fixed deposit receipt (FDR) retained with CM|Approved Securities Cash Component retained with CM|Approved Securities Non-cash component retained with CM|Non-Approved Securities retained with CM|Value of CC approved Commodities retained with CM|Other Collaterals Retained with CM|Cash placed with NCL|Bank Guarantee (BG) placed with NCL|Fixed deposit receipt (FDR) placed with NCL|Approved Securities Cash Component placed with NCL|Approved Securities Non-cash component placed with NCL|Value of CC approved Commodities placed with NCL|Family|Branch|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // All columns are 90 except Client Name, which is 150.
                lcColumnWidth = "90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Totals are flagged on every column through 53, text and numeric alike. None of
                // the 32 hierarchy columns after it has a total.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Bands start at column 12, the first ledger balance, and end at 53. The eleven
                // identity columns before them are not banded.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (tcOption.Equals("brSegregatio2991"))
            {
                // F5 and F6 are field names used as they are. Their labels repeat the field name.
                lcBrowseFlds = "CTERMCODE|CDATE|CCLIENTNAME|CSEGMENT|CCMPANNO|CTMPANNO|CMEMBERSHIPCODE|CFUTURESCLEARINGCODE|CPCODE|CLIENTTYPE|NALLOCATIONAMOUNT|NLEDCLEARBAL|NSTOCKCASH|NSTOCKNONCASH|NUNAPROVEDSTOCK|NCASHCMCC|NFDRBGCMCC|NSTOCKWITHTM|F5|F6|NUPDOWNFLAG|CCLIENTCODE|CFAMILYCODE|CBRANCHCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // There are ten text columns, then eight N2 amounts in columns 11 to 18, then text
                // to the end. F5, F6 and Up Down Flag (NUPDOWNFLAG) are typed C.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Label 12 repeats the long ledger-balance heading of 2978. Its field here is
                // NLEDCLEARBAL rather than NLEDBALANCE.
                lcFldName = "Terminal Code|Date|Client Name|Segment|Clearing Member PAN|Trading member PAN|Member Code|FO Clearing Code|CP Code|Account Type|Alloc Amt|Financial Ledger balance-A in the books of TM for clients and in the books of CM for TM ( Pro) and in the books of CM for CP|Stock Cash|Stock On Cash|Un Approved Stock|Cash With CC|FDBG With CC|Stock With TM|F5|F6|Up Down Flag|Client Code|Family|Branch|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // Client Name, the third column here, is the only one at 150.
                lcColumnWidth = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Totals are switched on selectively here, including on some text columns, so this
                // list cannot be derived from the type list.
                lcSummary = "Y|Y|N|Y|N|N|Y|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Bands cover exactly the eight N2 columns, 11 to 18. Stock Cash, Stock On Cash
                // and Un Approved Stock, 13 to 15, are banded but have no total.
                lcBandHeader = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                // This layout starts with terminal code and date rather than client code. Client
                // Code sits at column 22, among the hierarchy columns.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (tcOption.Equals("brSegregatio2975"))
            {
                // Same hierarchy tail as "brSegregatio2974", but it ends with Fund To Withdraw in
                // place of Fund Available, Fund To Transfer and Running.
                lcFldName = "Client Code|Client Name|Finance Bal.|Cash With CC/CM|Other Coll With CC/CM|Cash with Selected CC/Seg|Coll with Selected CC/Seg|Client Margin|Total Pledge Stk|Pledge stk with Selected  CC/Seg|Stk Coll Benefit|Fund To Withdraw|Family|Branch|Termcode|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // There are twelve leading columns, ten of them N2, followed by the 33 text
                // hierarchy columns of 2974.
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // NFUNDTOWITHDRAW takes the place of NLEDBALAVAILABLE, NFUNDTOTRF and NRUNTRF, so
                // this list is two columns shorter than the one in 2974.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|NLEDBALANCE|NCASHWITHCCCM|NOTHCOLLWITHCCCM|NCASHSEGMENT|NCOLLSEGMENT|NMARGIN|NTOTALSTOCKCOLL|NSEGMENTCOLL|NSTOCKCOLLBENIFIT|NFUNDTOWITHDRAW|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // Fund To Withdraw, column 12, gets the 120 width that Fund To Transfer has in
                // 2974.
                lcColumnWidth = "100|175|90|90|90|90|90|90|90|90|90|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Every leading column is totalled, because there is no Running column to leave
                // out.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcBandHeader = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (tcOption.Equals("brSegregatio2977"))
            {
                // Collateral Value is inserted as column 3, before Finance Bal. The instrument
                // columns, up to Issue Date, are totalled but not banded.
                lcFldName = "Client Code|Client Name|Collateral Value|Finance Bal.|Cash With CC/CM|Other Coll With CC/CM|Cash with Selected CC/Seg|Coll with Selected CC/Seg|Client Margin|Total Pledge Stk|Pledge stk with Selected  CC/Seg|Stk Coll Benefit|Fund To Withdraw|Instrument No|Type Of Instrument|Issue Bank|Remarks|Expiry Date|Issue Date|Family|Branch|Termcode|Dealer |Teamleader|Introducer|Relationship|Sub Family|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|National Head|National Head Name|Regional Head|Regional Head Name|Regional Manager|Regional Manager Name|Area Manager|Area Manager Name|Branch Manager|Branch Manager Name|Cluster Head|Cluster Head Name|Team Manager|Team Manager Name";
                // The types run C, C, eleven N2 amounts, four C instrument columns and two D
                // dates, then text to the end.
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|D|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Collateral Value binds NCOLVALUE, and the withdraw amount binds NFUNSTOWITHDRAW.
                // Fields are matched by exact name, so the data for this option must carry columns
                // of those spellings.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|NCOLVALUE|NLEDBALANCE|NCASHWITHCCCM|NOTHCOLLWITHCCCM|NCASHSEGMENT|NCOLLSEGMENT|NMARGIN|NTOTALSTOCKCOLL|NSEGMENTCOLL|NSTOCKCOLLBENIFIT|NFUNSTOWITHDRAW|CINSTRUMENTNUMBER|CTYPEOFINSTRUMENT|CISSUEBANK|CREMARKS|DEXPIRYDATE|DISSUEDATE|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME";
                // Fund To Withdraw keeps its 120 width. The inserted Collateral Value makes it
                // column 13 here.
                lcColumnWidth = "100|175|90|90|90|90|90|90|90|90|90|90|120|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Totals run through Issue Date, column 19, and cover the instrument text and date
                // columns as in 2976.
                lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcBandHeader = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcSummary, lcColumnWidth, lcDataType, lcBandHeader, grdDynamic);
            }
            else if (loGrid != null)
            {
                // A layout for an external grid with bands. Client Email id, Client Mobile # and
                // the hierarchy columns after Last Balance Settlement Date are hidden but stay
                // bound.
                lcFldName = "Client Name|Unique Client Code|Client PAN #|Client Email id|Client Mobile #|Fund Balance (BSE) (Rs.)|Net Across Exchanges (Rs.)|Total Number of ISINs|Total Quantity of Securities|Total Number of ISIN Pledged|Quantity of securities pledged|Funds Raised (Rs.)|Total number of Commodities *|Total number commodities Pledge *|Fund Raised-Commodities (Rs.)*|Last Balance Settlement Date|Client Code|Br. Code|Family|Sub Family|Sub Code|Dealer Code|Inro. Code|Team Led. Code|Relationship Code|Comm. Ben Stk.";
                // This test comes before the inspection options. A caller that passes loGrid gets
                // this banded layout for any tcOption not matched above, including
                // brSEBIInspec2627, brSEBIInspec2692, brSEBIInspec2632 and brInspection2970.
                lcDataType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|D|C|C|C|C|C|C|C|C|C|N2";
                // The first column binds CCLIENTNAME, and the second, labelled Unique Client Code,
                // binds CTERMCODE. CCLIENTCODE appears later as a hidden column.
                lcBrowseFlds = "CCLIENTNAME|CTERMCODE|CPANNUMBER|CEMAILADDRESS|CMOBILE|NBSEBALANCE|NLEDBALANCE|NISINCOUNT|NBENSTOCK|NPLEDGEISINCOUNT|NPLEDGEQTY|NPLEDGEAMT|NCOMMISINCOUNT|NPAYENTRYCOUNT|NOURBALANCE|DLASTSETTLEDT|CCLIENTCODE|CBRANCHCODE|CFAMILY|CSUBFAMILY|CSUBCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NCOMMBENSTOCK";
                // Client Name is 200 wide. Hidden columns still carry widths, so every list keeps
                // one entry per column. Last Balance Settlement Date is the only D column, and the
                // count columns such as Total Number of ISINs are typed N2.
                lcColumnWidth = "200|120|120|120|120|100|100|100|100|100|100|100|100|100|100|100|90|60|80|80|80|80|80|80|80|80";
                // The visibility list is the third argument of this overload. The last column,
                // Comm. Ben Stk., is hidden although it is typed N2.
                lcColumnVisible = "Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
                // Totals cover columns 6 to 15. The date column and every hidden column have none,
                // Comm. Ben Stk. included.
                lcSummary = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N";
                // Unlike the other branches, this band list holds header text rather than Y or N,
                // one title per column. The fourth title is repeated over the hidden columns as
                // well, so they still belong to that band.
                lcBandHeader = "End of day Fund Balances|End of day Fund Balances|End of day Fund Balances|End of day Fund Balances|End of day Fund Balances|End of day Fund Balances|End of day Fund Balances|End of day Securities Balance|End of day Securities Balance|Details of Securities pledged|Details of Securities pledged|Details of Securities pledged|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge|End of the day Commodities balance and details of pledge";
                // Each column gets a band number, and the header text repeats the band's title for
                // every column in it. This gives 7 columns in band 1 (fund balances), 2 in band 2,
                // 3 in band 3 and 14 in band 4, for 26 in total. Moving a column between bands
                // means changing both this list and lcBandHeader at the same position.
                lcBandStartColPos = "1|1|1|1|1|1|1|2|2|3|3|3|4|4|4|4|4|4|4|4|4|4|4|4|4|4";

                // This overload takes the lists in a different order from the one used for the
                // zoom grids: visibility third, summary sixth, then the grid, an empty string,
                // true, the band text and the band start positions. Passing lists in the wrong
                // position would apply them to the wrong property.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcColumnVisible, lcColumnWidth, lcDataType, lcSummary,
                           loGrid, "", true, lcBandHeader, lcBandStartColPos);
            }
            else if (tcOption == "brSEBIInspec2627")
            {
                // Receipts and payments per exchange, then net values. Term Code is bound but
                // hidden.
                lcFldName = "Client Code|Client Name|Term Code|Pan Number|CALTATRA Rec.|CALTATRA Pay|NCDEX Rec.|NCDEX Pay|NMCE Rec.|NMCE Pay|NET Rec.|NET Pay";
                // Four text columns are followed by eight N2 amounts, arranged as a receipt and
                // pay pair per exchange and then the net pair.
                lcDataType = "C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                // The first pair of labels and its fields use different prefixes. A heading can be
                // changed without touching its binding.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CPANNUMBER|NMCXREC|NMCXPAY|NNCDEXREC|NNCDEXPAY|NNMCEREC|NNMCEPAY|NNETREC|NNETPAY";
                // Client Name is 180 and Term Code is 90. Every other column is 100.
                lcColumnWidth = "90|180|90|100|100|100|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the eight amount columns are totalled. None of the four text columns is.
                lcSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";

                // This seven-argument overload is called without band lists. Visibility goes third
                // and summary sixth, the same positions as in the banded call.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcColumnVisible, lcColumnWidth, lcDataType, lcSummary, grdDynamic);

            }
            else if (tcOption == "brSEBIInspec2692")
            {
                // Term Code is bound but hidden. The five amount columns carry totals.
                lcFldName = "Client Code|Client Name|Term Code|Pan Number|NET Rec.|NET Pay|UnReconciled Receipts|UnReconciled Payments|Net Balance";
                // Four text columns are followed by five N2 amounts.
                lcDataType = "C|C|C|C|N2|N2|N2|N2|N2";
                // Net Balance binds NLEDGERBALANCE. The two net columns use the same NNETREC and
                // NNETPAY fields as brSEBIInspec2627.
                lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CPANNUMBER|NNETREC|NNETPAY|NUNRECONCILEDRECEIPTS|NUNRECONCILEDPAYMENTS|NLEDGERBALANCE";
                lcColumnWidth = "90|180|90|100|100|100|100|100|100";
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y";
                lcSummary = "N|N|N|N|Y|Y|Y|Y|Y";

                // The argument order is the same as in brSEBIInspec2627, again with no band lists.
                mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcColumnVisible, lcColumnWidth, lcDataType, lcSummary, grdDynamic);

            }
            else if ((tcOption == "brSEBIInspec2632") || (tcOption.Equals("brInspection2970")))
            {
                // Within these two options only AnglSel 0, 9, 222, 333, 444, 555, 666, 5 and 8
                // have a layout; any other value builds nothing. Only section 0 calls Generate.
                // The other sections only hand arrays to a generator's setters.
                if (AnglSel == 0)
                {
                    // A single summary layout with no client columns. Every column is numeric and
                    // totalled.
                    lcFldName = "Total of day end balance in all Client Bank Accounts ( In Rs.)|Collateral deposited with Clearing Corporations in form of Cash and Cash Equivalents (In Rs.)|Collateral deposited with clearing member in form of Cash and Cash Equivalents (In Rs.)  |Total Credit Balance of all clients ( In Rs.)  |Total Debit Balance of all clients ( In Rs.) |Value of own securities deposited as collateral with Clearing corporation  ( In Rs.) |Value of Own Securities Deposited as Collateral with Clearing Member  ( In Rs.) |Value of Non funded portion of the Bank Guarantee  ( In Rs.) |Proprietary margin Obligation  ( In Rs.) |Margin utilized for positions of Credit Balance Clients  ( In Rs.)|Free/unblocked  Collateral deposited with Clearing corporation ( In Rs.)|Free/unblocked  Collateral deposited with Clearing Member ( In Rs.)";
                    // All twelve columns are N2. No text column identifies a row in this section.
                    lcDataType = "N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    // These field names are the keys that the tooltip lines below look up.
                    // Renaming NCLTOTALBALANCE, NEXCHCMDEPOSIT or NEXCHTMDEPOSIT here means
                    // renaming them there too, or those lookups find no column.
                    lcBrowseFlds = "NCLTOTALBALANCE|NEXCHCMDEPOSIT|NEXCHTMDEPOSIT|NCREDITORS|NDEBTORS|NEXCHCMSTOCKVALE|NEXCHTMSTOCKVALE|NEXCHCOVERBGAMT|NFOOWNMARGINUSED|NFOCLIENTMARGINUSED|NEXCHCMUNUSED|NEXCHTMUNUSED";
                    lcColumnWidth = "100|100|100|100|100|100|100|100|100|100|100|100";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    // "brInspection2970" shares the "brSEBIInspec2632" layout with one leading
                    // date column. Prefixing every list keeps them aligned: 12 columns become 13.
                    // The date column has no total.
                    if (tcOption.Equals("brInspection2970"))
                    {
                        // Each list gets exactly one new entry at its front. Prefixing some lists
                        // and not others would shift every column after the first by one.
                        lcFldName = "Tran Date|" + lcFldName;
                        lcDataType = "D|" + lcDataType;
                        // dTranDate is written in mixed case, unlike the upper-case field names
                        // around it, and it is passed as written.
                        lcBrowseFlds = "dTranDate|" + lcBrowseFlds;
                        lcColumnWidth = "100|" + lcColumnWidth;
                        lcColumnVisible = "Y|" + lcColumnVisible;
                        // The date column is visible but has no total, so the totals still begin
                        // at the first amount.
                        lcSummary = "N|" + lcSummary;
                    }

                    // Generate must run before the tooltip lines below, because those look up
                    // columns that exist only after it.
                    mGridGenrater.Generate(lcFldName, lcBrowseFlds, lcColumnVisible, lcColumnWidth, lcDataType, lcSummary, grdDynamic);

                    // Columns are found by field name, not position, so the leading "Tran Date"
                    // column does not affect these lookups.
                    grdDynamic.Columns["NCLTOTALBALANCE"].ToolTip = "Double Click for Zooming";
                    // Only these three amount columns get the tooltip. The other nine amount
                    // columns get none here.
                    grdDynamic.Columns["NEXCHCMDEPOSIT"].ToolTip = "Double Click for Zooming";
                    grdDynamic.Columns["NEXCHTMDEPOSIT"].ToolTip = "Double Click for Zooming";
                }
                else if (AnglSel == 9)
                {
                    // The 31 client and hierarchy columns are shared by the sections below. Only
                    // Client Code and Client Name among them are visible.
                    lcFldName = "Client Code|Client Name|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Exchange|Margin Charged|MTM Loss|Repledge Credit|FO- Margin Used";
                    // The setters each take one array, so each list is split on '|' as it is
                    // passed. All six arrays must have the same length for the same reason as the
                    // strings above.
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // There are thirty-one text hierarchy columns, Exchange as the 32nd text
                    // column, and then four N2 amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    // This section sets neither setName nor a grid name, so the generator's grid
                    // keeps whatever name it already had. It also does not call Generate.
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CEXCHCODE|NFOMARGINUSED|NMTMLOSS|NUTILIZED|NFOMARGINBENEFIT";
                    // NUTILIZED is behind Repledge Credit, as in sections 5 and 666, and
                    // NFOMARGINBENEFIT is behind FO- Margin Used.
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    // Every column is 90 except Client Name, which is 180.
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    // Visibility and totals are set separately: the last column, NFOMARGINBENEFIT,
                    // is hidden but still flagged for a total.
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    // Only the four amount columns are totalled. Exchange is visible but has no
                    // total.
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 222)
                {
                    // setName is switched on before the grid name is assigned, in every section
                    // that names its grid.
                    mGridGenrater.setName = true;
                    // WPF element names cannot start with a digit, so the number is prefixed. For
                    // example, AnglSel 222 gives "Grd222".
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // The first field is OOWNCODE, not CCLIENTCODE, though the label is still
                    // Client Code.
                    lcFldName = "Client Code|Client Name|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|FDR Amt.";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // There are thirty-one C columns and one N2 amount, FDR Amt.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    // After OOWNCODE, the 30 hierarchy fields are the same list, in the same
                    // order, as in section 9.
                    lcBrowseFlds = "OOWNCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NMTMVALUE1";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    // Only Client Code, Client Name and FDR Amt. are visible.
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    // The single amount column is the only total.
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 333)                                                   // FDR Export Report
                {
                    // setName is set on the generator before its grid's Name, in the same order as
                    // in section 222.
                    mGridGenrater.setName = true;
                    // Section 333 gives "Grd333". The name is set on mGridGenrater's grid, so
                    // whichever section ran last decides the name that grid carries.
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // Only the last four amount columns are visible and totalled, together with
                    // the client code and name.
                    lcFldName = "Client Code|Client Name|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Only Ledger|Only FDR|Opening Un-Clear|Led Bal.";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // Thirty-one C columns are followed by four N2 amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    lcBrowseFlds = "OOWNCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NONLYLEDGER|NONLYFDR|NOPENINGUNCLEAR|NLEDBALANCE";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    // Visible and totalled columns coincide, except that Client Code and Client
                    // Name are visible without totals.
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 444)                                                    // Early Payin
                {
                    mGridGenrater.setName = true;
                    // Section 444 gives "Grd444". Fallback section 2 uses the same fields but
                    // names its grid "Grd2".
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // Same as AnglSel 333 with a Product Type column after Client Name and an
                    // Early Payin column at the end. Product Type is visible in this section.
                    lcFldName = "Client Code|Client Name|Product Type|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Only Ledger|Only FDR|Opening Un-Clear|Led Bal.|Early Payin";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // Product Type is text, so the text run is 32 columns long before the five N2
                    // amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    // This is the same field list as sections 2 and 23 in the fallback branch,
                    // starting with OOWNCODE and ending with NEPIAMOUNT.
                    lcBrowseFlds = "OOWNCODE|CCLIENTNAME|CPRODTYPE|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NONLYLEDGER|NONLYFDR|NOPENINGUNCLEAR|NLEDBALANCE|NEPIAMOUNT";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    // The five amounts, ending with Early Payin (NEPIAMOUNT), are the only totals.
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 555)                                                    // Margin Used Report
                {
                    mGridGenrater.setName = true;
                    // Section 555 gives "Grd555".
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // Product Type is bound here but hidden, unlike in AnglSel 444.
                    lcFldName = "Client Code|Client Name|Product Type|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|FO. Marg. In Used|Early Payin";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // There are thirty-two C columns and two N2 amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    // Client Code binds CCLIENTCODE here, not the OOWNCODE used in sections 222,
                    // 333 and 444.
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CPRODTYPE|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NFOMARGINUSED|NEPIAMOUNT";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 666)                                                    // Margin Used MTM Report
                {
                    mGridGenrater.setName = true;
                    // Section 666 gives "Grd666".
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // Scrip Code and Settlement come after Client Name and are visible. The five
                    // trailing amounts are totalled.
                    lcFldName = "Client Code|Client Name|Scrip Code|Settelment|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Cash Margin Used|MTM Loss|Repledge Credit|Cash Margin Benifit|Net MTM Loss";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // Settelment (NVALLAN) is typed C in this section. Fallback section 4 types
                    // the same field N.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    // NMTMVALUE appears as MTM Loss and NMTMVALUE1 as Net MTM Loss, the same
                    // pairing that fallback section 4 uses.
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|NVALLAN|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NCASHMARGINUSED|NMTMVALUE|NUTILIZED|NCASHMARGINBENEFIT|NMTMVALUE1";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 5)
                {
                    // Section 5 here and section 5 in the fallback branch both configure mRecoGrid
                    // and name its grid "Grd5", but with different columns. tcOption decides which
                    // of them runs.
                    mRecoGrid.setName = true;
                    // Gives the same name "Grd5" that "Grd" + AnglSel would give.
                    mRecoGrid.GridControl.Name = "Grd5";

                    // This generator's lists are separated by ',' and not '|', so no label here
                    // may contain a comma.
                    mRecoGrid.SetFieldHeader("Bank code,Bank name,Exchange,Ledger Balance,Payment not clear,Receipt not clear,Direct Deposit,Future Credit,Repledge Credit,FO - Margin Used,Direct Payment,Final balance".Split(','));
                    // Bank code, Bank name and Exchange are text, and the nine amounts after them
                    // are N2. Each of the six lists in this section has twelve entries.
                    mRecoGrid.SetDataType("C,C,C,N2,N2,N2,N2,N2,N2,N2,N2,N2".Split(','));
                    // Final balance binds NCLTOTALBALANCE, the same field that section 0 totals
                    // under the bank-accounts heading.
                    mRecoGrid.SetFieldName("CBANKCODE,CBANKNAME,CEXCHCODE,NLEDGERBALANCE,NPAYNOTCLEAR,NRECNOTCLEAR,NDIRECTDEPOSIT,NFUTURECREDIT,NUTILIZED,NFOMARGINUSED,NDIRECTPAYMENT,NCLTOTALBALANCE".Split(','));
                    // Exchange is 70 wide, Bank name 180 and Bank code 80. Every amount is 90.
                    mRecoGrid.SetColumnWidth("80,180,70,90,90,90,90,90,90,90,90,90".Split(','));
                    mRecoGrid.SetColumnVisible("Y,Y,Y,Y,Y,Y,Y,Y,Y,Y,Y,Y".Split(','));
                    // All nine amounts are totalled. The three text columns are not.
                    mRecoGrid.SetColumnSummary("N,N,N,Y,Y,Y,Y,Y,Y,Y,Y,Y".Split(','));
                }
                else if (AnglSel == 8)
                {
                    mGridGenrater.setName = true;
                    // Section 8 gives "Grd8".
                    mGridGenrater.GridControl.Name = "Grd8";
                    // All twelve trailing amounts are visible and totalled. Client Name is
                    // narrower here (130) than in the other sections (180).
                    lcFldName = "Client Code|Client Name|Br. Code|Family|Sub Code|Term. Code|Sub Family|Dealer Code|T. L. Code|Intro. Code|Relationship Code|Family Name|Sub Family Name|Dealer Name|T. L. Name|Intro. Name|Relationship Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Br. Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Utilized Fo Margin|Exas Value|MTM Value|Utilized Cash Margin|Credit Led Balance|Repledged Stocks|FO Seg Margin|Cash Seg Margin|Total Net margin After Stk|FO Utillized Repledge Stk|Cash Utilized Repledge Stk|Min Margin Used";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // Thirty-one C columns are followed by twelve N2 amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    // NSTOCKWITHCM appears as Repledged Stocks, as in fallback section 6, and
                    // NLEDBALANCE appears as Credit Led Balance.
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NFOCLIENTMARGIN|NEXASVALUE|NMTMVALUE|NCASHMARGINUSED|NLEDBALANCE|NSTOCKWITHCM|NORIGINALFOMARGIN|NORIGINALCASHMARGIN|NFOCLIENTMARGINUSED|NFOREPLEDGEBENEFIT|NCASHREPLEDGEBENEFIT|NMINMARGINUSED";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|130|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
            }
            else
            {
                // Reached for any option not matched above when loGrid is null. Only AnglSel 2,
                // 23, 3, 4, 5, 55 and 6 produce a layout here.
                if (AnglSel == 2)
                {
                    mGridGenrater.setName = true;
                    // Fallback section 2 gives "Grd2".
                    mGridGenrater.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    // Same fields and flags as AnglSel 444 in the inspection branch, but this
                    // branch's headings are used, and Branch is visible here as well.
                    lcFldName = "Client Code|Client Name|Product Type|Branch|Family|Sub Code|Term Code|Sub Family|Dealer Code|Teamleader Code|Intro. Code|Relat. Code|Family Name|Sub Family Name|Dealer Name|Team Lead. Name|Intro Name|Realtion Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mgm. Code|Reg. Mgm. Name|Care Mgm. Code|Care Mgm. Name|Branch Mgm Code|Branch Mgm Name|Cluster Head Code|Cluster Head Name|Team Mgn. Code|Team Mgn. Name|Only Ledger|Only FDR|Opening Un-Clear|Led Bal.|Early Payin";
                    mGridGenrater.SetFieldHeader(lcFldName.Split('|'));
                    // The text run is 32 columns, including Product Type, followed by five N2
                    // amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    mGridGenrater.SetDataType(lcDataType.Split('|'));
                    lcBrowseFlds = "OOWNCODE|CCLIENTNAME|CPRODTYPE|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NONLYLEDGER|NONLYFDR|NOPENINGUNCLEAR|NLEDBALANCE|NEPIAMOUNT";
                    mGridGenrater.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mGridGenrater.SetColumnWidth(lcColumnWidth.Split('|'));
                    // Client Code, Client Name, Product Type and Branch are visible. Branch is the
                    // one visibility change from inspection section 444.
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mGridGenrater.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 23)
                {
                    // Same columns as AnglSel 2, but applied to a different generator and grid
                    // name. Changes to one list usually need the same change in the other.
                    mDeGrid.setName = true;
                    // mDeGrid's grid is named "Grd23", which sets it apart by name from
                    // mGridGenrater's "Grd2" grid.
                    mDeGrid.GridControl.Name = "Grd" + Convert.ToString(AnglSel);
                    lcFldName = "Client Code|Client Name|Product Type|Branch|Family|Sub Code|Term Code|Sub Family|Dealer Code|Teamleader Code|Intro. Code|Relat. Code|Family Name|Sub Family Name|Dealer Name|Team Lead. Name|Intro Name|Realtion Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mgm. Code|Reg. Mgm. Name|Care Mgm. Code|Care Mgm. Name|Branch Mgm Code|Branch Mgm Name|Cluster Head Code|Cluster Head Name|Team Mgn. Code|Team Mgn. Name|Only Ledger|Only FDR|Opening Un-Clear|Led Bal.|Early Payin";
                    mDeGrid.SetFieldHeader(lcFldName.Split('|'));
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    mDeGrid.SetDataType(lcDataType.Split('|'));
                    lcBrowseFlds = "OOWNCODE|CCLIENTNAME|CPRODTYPE|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NONLYLEDGER|NONLYFDR|NOPENINGUNCLEAR|NLEDBALANCE|NEPIAMOUNT";
                    mDeGrid.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "90|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    // Each setter call here has a match in section 2 at the same place in the
                    // sequence. Keeping the two layouts in step means editing both.
                    mDeGrid.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mDeGrid.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    mDeGrid.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 3)
                {
                    // The grid name is written literally here. It matches "Grd" + AnglSel only
                    // because AnglSel is 3 in this branch.
                    mMarGrid.setName = true;
                    mMarGrid.GridControl.Name = "Grd3";
                    lcFldName = "Client Code|Client Name|Branch|Family|Sub Code|Term Code|Sub Family|Dealer Code|Teamleader Code|Intro. Code|Relat. Code|Family Name|Sub Family Name|Dealer Name|Team Lead. Name|Intro Name|Realtion Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mgm. Code|Reg. Mgm. Name|Care Mgm. Code|Care Mgm. Name|Branch Mgm Code|Branch Mgm Name|Cluster Head Code|Cluster Head Name|Team Mgn. Code|Team Mgn. Name|Margin Used|MTM Loss";
                    mMarGrid.SetFieldHeader(lcFldName.Split('|'));
                    // Thirty-one C columns are followed by two N2 amounts.
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2";
                    mMarGrid.SetDataType(lcDataType.Split('|'));
                    // Margin Used binds NFOMARGINUSED, the same field that inspection section 555
                    // labels FO. Marg. In Used.
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NFOMARGINUSED|NMTMLOSS";
                    mMarGrid.SetFieldName(lcBrowseFlds.Split('|'));
                    // Client Code is 80 here, not the 90 used by most sections.
                    lcColumnWidth = "80|180|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mMarGrid.SetColumnWidth(lcColumnWidth.Split('|'));
                    // Branch is visible together with the two amounts.
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                    mMarGrid.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                    mMarGrid.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 4)
                {
                    mVarGrid.setName = true;
                    // Fallback section 4 gives "Grd4".
                    mVarGrid.GridControl.Name = "Grd4";
                    // Scrip Code, Settlement and Branch are visible. Settlement (NVALLAN) is typed
                    // N here.
                    lcFldName = "Client Code|Client Name|Scrip Code|Settlement|Branch|Family|Sub Code|Term Code|Sub Family|Dealer Code|Teamleader Code|Intro. Code|Relat. Code|Family Name|Sub Family Name|Dealer Name|Team Lead. Name|Intro Name|Realtion Name|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mgm. Code|Reg. Mgm. Name|Care Mgm. Code|Care Mgm. Name|Branch Mgm Code|Branch Mgm Name|Cluster Head Code|Cluster Head Name|Team Mgn. Code|Team Mgn. Name|Cash Margin Used|MTM Loss|Net MTM Loss";
                    mVarGrid.SetFieldHeader(lcFldName.Split('|'));
                    lcDataType = "C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                    mVarGrid.SetDataType(lcDataType.Split('|'));
                    // The fields match inspection section 666 except at the end, where only
                    // NCASHMARGINUSED, NMTMVALUE and NMTMVALUE1 appear, without NUTILIZED and
                    // NCASHMARGINBENEFIT.
                    lcBrowseFlds = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|NVALLAN|CBRANCHCODE|CFAMILY|CSUBCODE|CTERMCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NCASHMARGINUSED|NMTMVALUE|NMTMVALUE1";
                    mVarGrid.SetFieldName(lcBrowseFlds.Split('|'));
                    lcColumnWidth = "80|180|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                    mVarGrid.SetColumnWidth(lcColumnWidth.Split('|'));
                    lcColumnVisible = "Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                    mVarGrid.SetColumnVisible(lcColumnVisible.Split('|'));
                    lcSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                    mVarGrid.SetColumnSummary(lcSummary.Split('|'));
                }
                else if (AnglSel == 5)
                {
                    mRecoGrid.setName = true;
                    // The grid is again named "Grd5", the same name that inspection section 5
                    // gives it.
                    mRecoGrid.GridControl.Name = "Grd5";

                    // This variant has nine columns. It leaves out Exchange, Repledge Credit and
                    // FO - Margin Used from the inspection variant.
                    mRecoGrid.SetFieldHeader("Bank code,Bank name,Ledger Balance,Payment not clear,Receipt not clear,Direct Deposit,Future Credit,Direct Payment,Final balance".Split(','));
                    // Two C columns are followed by seven N2 amounts.
                    mRecoGrid.SetDataType("C,C,N2,N2,N2,N2,N2,N2,N2".Split(','));
                    mRecoGrid.SetFieldName("CBANKCODE,CBANKNAME,NLEDGERBALANCE,NPAYNOTCLEAR,NRECNOTCLEAR,NDIRECTDEPOSIT,NFUTURECREDIT,NDIRECTPAYMENT,NCLTOTALBALANCE".Split(','));
                    mRecoGrid.SetColumnWidth("80,180,90,90,90,90,90,90,90".Split(','));
                    mRecoGrid.SetColumnVisible("Y,Y,Y,Y,Y,Y,Y,Y,Y".Split(','));
                    // All seven amounts are totalled.
                    mRecoGrid.SetColumnSummary("N,N,Y,Y,Y,Y,Y,Y,Y".Split(','));
                }
                else if (AnglSel == 55)
                {
                    // A 46-column layout, of which only Client Code, Client Name, Branch Code,
                    // Exch., Booktype, Coll Value and Est. Value are visible. Totals are set on
                    // Coll Value and Est. Value only.
                    mDetails.setName = true;
                    // Section 55 gives "Grd55".
                    mDetails.GridControl.Name = "Grd55";

                    mDetails.SetFieldHeader("Client Code,Client Name,Family Code,Branch Code,Branch Name,Dealer Code,Team Leader,Introd. Code,Relation. Code,Sub Family,Region Code,Region Name,Zone Code,Zone Name,Trerm Code,Family Name,Sub Family Name,Dealer Name,Team Led. Name,Introd. Name,Realation. Name,National Head Code,National Head Name,Regional Code,Regional Name,Regional Mag. Code,Regional Mag. Name,Area Mag. Code,Area Mag. Name,Branch Mag. Code,Branch Mag. Name,Cluster Head Code,Cluster Head Name,Team Mag. Code,Team Mag. Name,Colre. Date,Exch.,Booktype,Instr. Type,Instru. #,Inst. Date,Coll Value,Expiry Date,Issue Bank,Est. Value,Collateral Remark".Split(','));
                    // Colre. Date, Inst. Date and Expiry Date are typed D, and Coll Value and Est.
                    // Value are N2. Every other column, Instr. Type and Instru. # included, is C.
                    mDetails.SetDataType("C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,C,D,C,C,C,C,D,N2,D,C,N2,C".Split(','));
                    // The field order differs from the other sections: the branch name and the
                    // region and zone columns come before CTERMCODE.
                    mDetails.SetFieldName("CCLIENTCODE,CCLIENTNAME,CFAMILYCODE,CBRANCHCODE,CBRANCHNAME,CDEALERCODE,CTEAMLEADER,CINTRODUCERCODE,CRELATIONSHIPCODE,CSUBFAMILY,CREGIONCODE,CREGIONNAME,CZONALCODE,CZONALNAME,CTERMCODE,CFAMILYNAME,CSUBFAMILYNAME,CDEALERNAME,CTEAMLEADERNAME,CINTRODUCERNAME,CRELATIONSHIPNAME,CNATIONALHEADCODE,CNATIONALHEADNAME,CREGIONALHEADCODE,CREGIONALHEADNAME,CREGIONALMANAGERCODE,CREGIONALMANAGERNAME,CAREAMANAGERCODE,CAREAMANAGERNAME,CBRANCHMANAGERCODE,CBRANCHMANAGERNAME,CCLUSTERHEADCODE,CCLUSTERHEADNAME,CTEAMMANAGERCODE,CTEAMMANAGERNAME,DCOLRECDATE,CEXCHCODE,CBOOKTYPE,CINSTRUMENTTYPE,CINSTNUMBER,DINSTDATE,NCOLLVALUE,DEXPIRYDATE,CISSUEBANK,NESTVALUE,CCOLLATERALREMARKS".Split(','));
                    // Client Code is 90 and Client Name 150. Every other column is 100.
                    mDetails.SetColumnWidth("90,150,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100,100".Split(','));
                    mDetails.SetColumnVisible("Y,Y,N,Y,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,Y,Y,N,N,N,Y,N,N,Y,N".Split(','));
                    mDetails.SetColumnSummary("N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,N,Y,N,N,Y,N".Split(','));
                }
                else if (AnglSel == 6)
                {
                    // The field names here (OOWNCODE, FIBSACCT, BRCODE) differ from the client
                    // hierarchy fields used by the other sections. This list must follow the
                    // columns of the data bound to this grid, not the other layouts.
                    mMinSpanGrid.setName = true;
                    // Section 6 gives "Grd6".
                    mMinSpanGrid.GridControl.Name = "Grd6";

                    // Ten text columns are followed by seven amounts, from F&O Margin Utilized to
                    // Margin Utilized.
                    mMinSpanGrid.SetFieldHeader("Client Code,Client Name,Branch,Family,Sub Family,Sub Code,Dealer Code,Introducer,Teamleader,Relationship,F&O Margin Utilized,Cash Margin Utilized,MTM Value,EX/AS,Finance Balance,Repledged Stocks,Margin Utilized".Split(','));
                    mMinSpanGrid.SetDataType("C,C,C,C,C,C,C,C,C,C,N2,N2,N2,N2,N2,N2,N2".Split(','));
                    // NSTOCKWITHCM appears as Repledged Stocks, as in inspection section 8, and
                    // NLEDBALANCE appears as Finance Balance.
                    mMinSpanGrid.SetFieldName("OOWNCODE,FIBSACCT,BRCODE,CFAMILY,CSUBFAMILY,CSUBCODE,CDEALERCODE,CINTRODUCERCODE,CTEAMLEADER,CRELATIONSHIPCODE,NFOMARGINUSED,NCASHMARGINUSED,NMTMVALUE,NEXASSIGN,NLEDBALANCE,NSTOCKWITHCM,NMARGINUSED".Split(','));
                    mMinSpanGrid.SetColumnWidth("100,150,90,90,90,90,90,90,90,90,90,90,90,90,90,90,90".Split(','));
                    // The seven amounts are both visible and totalled. Client Code and Client Name
                    // are visible without totals.
                    mMinSpanGrid.SetColumnVisible("Y,Y,N,N,N,N,N,N,N,N,Y,Y,Y,Y,Y,Y,Y".Split(','));
                    mMinSpanGrid.SetColumnSummary("N,N,N,N,N,N,N,N,N,N,Y,Y,Y,Y,Y,Y,Y".Split(','));
                }
            }
        }
    }
}
