/*
 * Builds the column layout of a report grid from the value of OptionType and hands it to
 * mGridGenrater.Generate. GenerateBrowseWindow sets six shared pipe-delimited fields in one
 * else-if chain: headers, field names, widths, type codes, visibility and summary flags. A single
 * build after the chain then targets grdSebiBrok for brBrokerageD2788 and grdTrnBook for every
 * other code. brMISReports576 builds grdCashTrp1 and grdCashTrp2 inside its own branch and skips
 * that shared build. After the build, some codes get extra view setup: a zoom tooltip, a
 * COPTIONTYPE display template or a green row template.
 */
namespace FenraTo.MainReport.TransactionBook
{
    using System;
    using System.ComponentModel;
    using System.Windows;
    using System.Windows.Controls;
    using AppControls;
    using DevExpress.Xpf.Grid;
    using DevExpress.Xpf.Editors;

    public partial class TransactionBook : BaseControl
    {
        /// <summary>
        /// Picks a grid layout from OptionType and builds it through mGridGenrater.Generate. Each
        /// layout is six pipe-delimited strings read in parallel: headers, field names, widths,
        /// type codes, visibility (Y/N) and summary (Y/N). Entry i of every string belongs to the
        /// same column, so all six must hold the same number of entries. Adding, removing or moving
        /// a column means editing all six at the same position. Headers may repeat, but field names
        /// are what bind the data. The branches form one else-if chain, so the first match wins.
        /// </summary>
        private void GenerateBrowseWindow()
        {
            // This branch only switches the visible container: the circular layout is shown and
            // lyGrid1 is collapsed. It assigns none of the six layout strings, so the Generate
            // call below gets the values the fields already hold.
            if (OptionType == "brSystemSupp2922...")
            {
                // The circular container is shown, but this option is neither brMISReports576 nor
                // brBrokerageD2788. The shared build at the end of the method therefore still runs
                // Generate against grdTrnBook.
                lyGridCircular.Visibility = Visibility.Visible;
                // In WPF, Collapsed also gives up lyGrid1's layout space, where Hidden would keep
                // it. The circular container can then take that space.
                lyGrid1.Visibility = Visibility.Collapsed;
            }
            else if (OptionType == "brMainReport485")
            {
                // Worked example: entry 22 in all six strings is Bought Quantity, NBUYQUANTITY,
                // type N, width 90, visible Y, summary Y. Totals are kept only for Bought
                // Quantity, Sold Quantity, Brok-Cont, Value-Brok and Mkt. Value (entries 22, 27,
                // 44, 45, 47). The buyer and seller hierarchy columns from entry 29 onward are
                // hidden, except entries 44, 45 and 47.
                lcFieldHeader = "Exch|Book Type|Settlement|Transaction Date|Order #|Order Time|Trade #|Trade Time|Terminal #|CTCL Terminal #|Txn Type|Scrip Code|Scrip Name|*|Expiry Date|Strike Price|O.T.|Market Rate|Bought Code|Bought Name|Bought Branch Code|Bought Quantity|Bought Rate|Sold Code|Sold Name|Sold Branch Code|Sold Quantity|Sold Rate|Sold Family Code|Sold Sub Family Code|Sold Dealer Code|Sold Team Leader|Sold Introducer Code|Sold Relationship Code|Sold Terminal Id|Sold CTCL Order No.|Bought Family Code|Bought Sub Family|Bought Dealer Code|Bought Team Leader|Bought Introducer Code|Bought Relationship Code|Bought CTCL Order No.|Brok-Cont|Value-Brok|Internal book code|Mkt. Value|B. Familyname|B. Subfamilyname|B. Dealername|B. Teamleadername|B. Introducername|B. Relationshipname|B. Nationalheadcode|B. Nationalheadname|B. Regionalheadcode|B. Regionalheadname|B. Regionalmanagercode|B. Regionalmanagername|B. Areamanagercode|B. Areamanagername|B. Branchmanagercode|B. Branchmanagername|B. Clusterheadcode|B. Clusterheadname|B. Teammanagercode|B. Teammanagername|B. Branchname|B. Rocode|B. Zocode|B. Roname|B. Zoname|S. Familyname|S. Subfamilyname|S. Dealername|S. Teamleadername|S. Introducername|S. Relationshipname|S. Nationalheadcode|S. Nationalheadname|S. Regionalheadcode|S. Regionalheadname|S. Regionalmanagercode|S. Regionalmanagername|S. Areamanagercode|S. Areamanagername|S. Branchmanagercode|S. Branchmanagername|S. Clusterheadcode|S. Clusterheadname|S. Teammanagercode|S. Teammanagername|S. Branchname|S. Rocode|S. Zocode|S. Roname|S. Zoname";
                // Entry i here types header i. For example, entry 16, Strike Price, is N2, entry
                // 17, O.T., is N, and entry 18, Market Rate, is N4. The codes are passed to
                // Generate exactly as written.
                lcDataType = "C|C|N|D|C|C|C|C|C|C|C|C|C|N2|D|N2|N|N4|C|C|C|N|N4|C|C|C|N|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|C|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // COPTIONTYPE sits at entry 17. It is the name the display template lookup after
                // the shared Generate call depends on, so renaming it here breaks that lookup with
                // a missing column. The hierarchy names are mixed case, such as CBUYERfamilyname,
                // and are passed as spelled.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CSELLERTERMINAL|CBUYERCTCLTERMINALID|CSAUDATYPE|CSCRIPCODE|CSCRIPNAME|CMULTIPLIER|DEXPIRYDATE|NSTRIKEPRICE|COPTIONTYPE|NMARKETRATE|CBUYERCODE|CBUYERCLIENTNAME|CBUYERBRANCHCODE|NBUYQUANTITY|NBUYFINAL_RAT1|CSELLERCODE|CSELLERCLIENTNAME|CSELLERBRANCHCODE|NSELLQUANTITY|NSELLFINAL_RAT1|CSELLERFAMILY|CSELLERSUBFAMILY|CSELLERDEALERCODE|CSELLERTEAMLEADER|CSELLERINTRODUCERCODE|CSELLERRELATIONSHIPCODE|CSELLERCTCLTERMINALID|CSELLERCTCLORDERNUMBER|CBUYERFAMILY|CBUYERSUBFAMILY|CBUYERDEALERCODE|CBUYERTEAMLEADER|CBUYERINTRODUCERCODE|CBUYERRELATIONSHIPCODE|CBUYERCTCLORDERNUMBER|NBROKPERCONTRACT|NVALUEBROKERAGE|CINTERNALBOOKCODE|NMARKETVALUE|CBUYERfamilyname|CBUYERsubfamilyname|CBUYERdealername|CBUYERteamleadername|CBUYERintroducername|CBUYERrelationshipname|CBUYERnationalheadcode|CBUYERnationalheadname|CBUYERregionalheadcode|CBUYERregionalheadname|CBUYERregionalmanagercode|CBUYERregionalmanagername|CBUYERareamanagercode|CBUYERareamanagername|CBUYERbranchmanagercode|CBUYERbranchmanagername|CBUYERclusterheadcode|CBUYERclusterheadname|CBUYERteammanagercode|CBUYERteammanagername|CBUYERbranchname|CBUYERROCODE|CBUYERZOCODE|CBUYERRONAME|CBUYERZONAME|CSELLERfamilyname|CSELLERsubfamilyname|CSELLERdealername|CSELLERteamleadername|CSELLERintroducername|CSELLERrelationshipname|CSELLERnationalheadcode|CSELLERnationalheadname|CSELLERregionalheadcode|CSELLERregionalheadname|CSELLERregionalmanagercode|CSELLERregionalmanagername|CSELLERareamanagercode|CSELLERareamanagername|CSELLERbranchmanagercode|CSELLERbranchmanagername|CSELLERclusterheadcode|CSELLERclusterheadname|CSELLERteammanagercode|CSELLERteammanagername|CSELLERbranchname|CSELLERROCODE|CSELLERZOCODE|CSELLERRONAME|CSELLERZONAME";
                // Widths follow the same positions. Scrip Name, entry 13, gets 200 and O.T., entry
                // 17, gets 38, while the hierarchy name block at the end is 100 throughout.
                lnColumnWidth = "48|84|77|100|130|58|130|58|70|120|90|90|200|90|95|60|38|100|90|200|68|90|100|90|200|68|90|100|50|60|60|60|60|60|60|60|60|60|60|60|60|60|60|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Entry 46, Internal book code, sits between Value-Brok and Mkt. Value. Those two
                // are shown, but entry 46 stays hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // All five columns flagged Y carry numeric type codes in lcDataType: N, N, N, N2
                // and N4 at entries 22, 27, 44, 45 and 47.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brMarginPled2937")
            {
                // Only the O/s Purchases Value column (entry 19, type N4) is totalled. Rows of
                // this report get the green row template after Generate.
                lcFieldHeader = "Client code|Client Name|Scrip code|Scrip Name|Branch Code|Family Code|SubFamily Code|Sub Brok. Code|Terminal Code|Dealer Code|Introducer Code|Team Leader Code|Relationship Manager Code|Nse Symbol|NSE Series|BSE Stk.Code|Opening|T-Day Purch|O/s Purchases Value|T-Day Plus Pos|OTP Non Confirmation Qty|Sq Off Qty";
                // Sixteen C columns are followed by six numeric ones. O/s Purchases Value is the
                // only N4, and the other quantities are plain N.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N4|N|N|N";
                // These field names are mixed case (cClientcode, nTdaypurchvalue), unlike the
                // upper-case names in most other layouts. They are passed to Generate exactly as
                // spelled.
                lcFieldName = "cClientcode|cClientname|cScripcode|cScripname|cBrcode|cFamily|cSubfamily|cSubcode|ctermcode|cDealercode|cIntroducercode|cTeamleader|cRelationshipcode|cNSesymbol|cNSeseries|cBsestkcode|nOpening|nTdaypurch|nTdaypurchvalue|nTdaypluspos|nOtpnonconfqty|nSQoffqty";
                // Client Name is 200 and Scrip Name 150 wide. The three exchange symbol columns,
                // entries 14 to 16, are narrower at 80.
                lnColumnWidth = "100|200|100|150|100|100|100|100|100|100|100|100|100|80|80|80|100|100|100|100|100|100";
                // Entries 5 to 13 are hidden; these are the branch through relationship manager
                // codes. From entry 14 on, with the NSE and BSE symbols, every column is shown
                // again.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
            }
            else if (OptionType == "brclistats2952")
            {
                // The last six columns are visible amounts, but Ledger Balance (entry 37) is not
                // summed. Only the five margin and pledge columns after it are totalled.
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Family|Sub Code|Sub Family|Dealer Code|Team Leader Code|Introducer Code|Relationship Code|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|Sub Family Name|Dealer Name|Team Leader Name|Introducer Name|Relationship Code|National Head Code|National Head Name|Reg. Head Code|Reg. Head Name|Reg. Mang. Code|Reg. Mang. Name|Area Mang. Code|Area Mang. Name|Br. Mang. Code|Branch Mang. Name|Clus. Head Code|Clus. Head Name|Team Mang. Code|Team Mang. Name|Ledger Balance|Total Margin|Pledge Total|Ex Pledge Total|Waste Pledge|Balance Used";
                // Thirty-six C columns come before six N2 columns, so the numeric block begins at
                // Ledger Balance.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2";
                // The header Relationship Code appears twice, at entries 11 and 22. The two
                // columns stay separate because they bind CRELATIONSHIPCODE and CRELATIONSHIPNAME.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|NLEDBALANCE|NTOTALMARGIN|NPLEDGETOTAL|NEXPLEDGETOTAL|NWASTEPLEDGE|NBALANCEUSED";
                // Every width here is 100 except Client Name at 200.
                lnColumnWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Only Client Code, Client Name and the six amount columns are visible. The 34
                // hierarchy columns between them are hidden.
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
            }
            else if (OptionType == "brMISReports576")
            {
                // First of two grids for this report. These 38 columns feed grdCashTrp1 through
                // the Generate call inside this branch, not the shared call at the end.
                lcFieldHeader = "Exch.|Booktype|Booktype Code|Settlement|Scrip Code|Scrip Name|Trans. Dt|Trade #|Strike Price|OT|Instru. Typ.|Unit Of Measur.|Unit Of Trading|*|Base Unit|Trade Able lot|Price Numerator|Price Nominator|Gen. Numerator|Gen. Nominator|Exp. DT|Operation|BF Qty.|Purchase Qty.|Purchase Value|Purchase Avg.|Sales Qty.|Sale Value|Sale Avg.|Net Qty.|Net Value|Net Avg.|Mkt. Rate|Mkt. Value|P & L|Purchase Lot|Sales Lot|Net Lot";
                // D marks the two date columns, Trans. Dt at entry 7 and Exp. DT at entry 21. N2
                // covers the prices, values and averages.
                lcDataType = "C|C|C|N|C|C|D|N|N2|C|C|C|C|N|N2|N2|N2|N2|N2|N2|D|C|N|N|N2|N2|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2";
                // The header Settlement binds NVALLAN. COPTIONTYPE is entry 10, the column whose
                // display template is set right after the first Generate call.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CSCRIPCODE|CSCRIPNAME|DDTOFTRAN|NTRADECOUNT|NSTRIKEPRICE|COPTIONTYPE|CINSTRUTYP|CUNITOFMEASUREMENT|CUNITOFTRADING|NMULTIPLIER|NBASEUNIT|NTRADEABLELOT|NPRICENUMERATOR|NPRICEDENOMINATOR|NGENERALNUMERATOR|NGENERALDENOMINATOR|DEXPIRYDATE|COPERATION|NBFQTY|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NNETAVG|NMARKETRATE|NMARKETVALUE|NPROLOSS|NPURCHLOT|NSALESLOT|NNETLOT";
                // Scrip Name is widest at 150. Exch. is 50, Trans. Dt 70, and OT and * are 60;
                // every other column is 90.
                lnColumnWidth = "50|90|90|90|90|150|70|90|90|60|90|90|90|60|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Hidden entries are Booktype Code (3), the instrument detail block 11 to 20,
                // Operation and BF Qty. (22, 23) and the three lot columns (36 to 38).
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N";
                // Totals fall on Strike Price (9), the value and average columns, Mkt. Rate, Mkt.
                // Value, P & L and the three lots, even though the lots are hidden. The quantity
                // columns 24, 27 and 30 and BF Qty. carry no total.
                lcColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y";
                // This Generate call has to come before the layout strings are reassigned below.
                // The strings are shared fields, so once they are reassigned the 38-column layout
                // for grdCashTrp1 cannot be recovered.
                this.mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdCashTrp1);
                // Columns are looked up by field name, not by header. COPTIONTYPE must therefore
                // stay in the field list passed to Generate just above. This line must also stay
                // after that call and before the strings are reassigned.
                grdCashTrp1.Columns["COPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                // From here on the strings describe the second grid, grdCashTrp2. Its 18 columns
                // drop the scrip and instrument columns and add Terminal No. (CTERMINALNUMBER) as
                // the sixth column.
                lcFieldHeader = "Exch.|Booktype|Booktype Code|Settlement|Trans. Dt|Terminal No.|Trade #|Operation|BF Qty.|Purchase Qty.|Purchase Value|Purchase Avg.|Sales Qty.|Sale Value|Sale Avg.|Net Qty.|Net Value|Net Avg.";
                // Terminal No., entry 6, is typed C. Trade # at entry 7 keeps type N, as in the
                // first grid.
                lcDataType = "C|C|C|N|D|C|N|C|N|N|N2|N2|N|N2|N2|N|N2|N2";
                // Columns shared with the first grid keep the same field names: CEXCHCODE,
                // NVALLAN, DDTOFTRAN and the purchase, sales and net fields.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|DDTOFTRAN|CTERMINALNUMBER|NTRADECOUNT|COPERATION|NBFQTY|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NNETQTY|NNETVALUE|NNETAVG";
                // Every width is 90 except Exch. at 50 and Trans. Dt at 70, the same values these
                // columns had in the first grid.
                lnColumnWidth = "50|90|90|90|70|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Only Booktype Code, Operation and BF Qty. are hidden. Terminal No. and all value
                // columns are shown.
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Totals fall on entry 6, Terminal No., and on the value and average columns 11,
                // 12, 14, 15, 17 and 18. The quantity columns 10, 13 and 16 carry no total.
                lcColumnSummary = "N|N|N|N|N|Y|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y";
                // The field list passed here has no COPTIONTYPE. For that reason the option-type
                // template is set only on grdCashTrp1 and never on grdCashTrp2.
                this.mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdCashTrp2);
            }
            else if (OptionType == "brBrokerageD344")
            {
                // The headers Quantity and Rate each appear twice, once for the buyer and once for
                // the seller. The columns stay distinct because their field names differ
                // (NBUYQUANTITY / NSELLQUANTITY, NBUYFINAL_RAT1 / NSELLFINAL_RAT1). Only
                // Brokerage, entry 41, is summed.
                lcFieldHeader = "Exch|Book Type|Settlement|Transaction Date|Order #|Order Time|Trade #|Trade Time|Terminal #|CTCL Terminal #|Scrip Code|Scrip Name|Strike Price|O.T.|Market Rate|Bought Code|Bought Name|Bought Branch Code|Quantity|Rate|Sold Code|Sold Name|Sold Branch Code|Quantity|Rate|Sold Family Code|Sold Sub Family Code|Sold Dealer Code|Sold Team Leader|Sold Introducer Code|Sold Relationship Code|Sold Terminal Id|Sold CTCL Order No.|Bought Family Code|Bought Sub Family|Bought Dealer Code|Bought Team Leader|Bought Introducer Code|Bought Relationship Code|Bought CTCL Order No.|Brokerage|Buyer Special Indicator|BS|Multiplier|Operation|Seller Special Indicator|Unit of Mesurement|Unit of Trading|Base Unit|General Denominator|General Numerator|Price Denominator|Price Numerator|Tradeable Lot|Intrazero Buy Brok|Intrazero Sell Brok|Seller Order Brok|Buyer Order Brok";
                // Widths are assigned before the type codes in this branch. The order of the six
                // assignments does not matter, because Generate reads them only after the whole
                // chain has run.
                lnColumnWidth = "48|84|77|100|130|58|130|58|70|120|90|200|60|38|100|90|200|68|90|100|90|200|68|90|100|50|60|60|60|60|60|60|60|60|60|60|60|60|60|60|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100";
                // Both quantity columns, entries 19 and 24, are N3, and both rates, entries 20 and
                // 25, are N4. Brokerage at entry 41 is also N4.
                lcDataType = "C|C|N|D|C|C|C|C|C|C|C|C|N|N|N4|C|C|C|N3|N4|C|C|C|N3|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N4|C|C|C|C|C|C|C|N|N|N|N|N|N|N|N|N|N";
                // Terminal # binds CSELLERTERMINAL. The last four names are passed as spelled:
                // Intrazero Buy and Sell Brok bind mixed-case nIntrazerobuybrok and
                // nIntrazerosellbrok, and Seller and Buyer Order Brok bind NRECORDERBROK and
                // NGIVORDERBROK.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CSELLERTERMINAL|CBUYERCTCLTERMINALID|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|NMARKETRATE|CBUYERCODE|CBUYERCLIENTNAME|CBUYERBRANCHCODE|NBUYQUANTITY|NBUYFINAL_RAT1|CSELLERCODE|CSELLERCLIENTNAME|CSELLERBRANCHCODE|NSELLQUANTITY|NSELLFINAL_RAT1|CSELLERFAMILY|CSELLERSUBFAMILY|CSELLERDEALERCODE|CSELLERTEAMLEADER|CSELLERINTRODUCERCODE|CSELLERRELATIONSHIPCODE|CSELLERCTCLTERMINALID|CSELLERCTCLORDERNUMBER|CBUYERFAMILY|CBUYERSUBFAMILY|CBUYERDEALERCODE|CBUYERTEAMLEADER|CBUYERINTRODUCERCODE|CBUYERRELATIONSHIPCODE|CBUYERCTCLORDERNUMBER|NBROKERAGE|CBUYERSPECIALIND|CBUYSELL|CMULTIPLIER|COPERATION|CSELLERSPECIALIND|CUNITOFMEASUREMENT|CUNITOFTRADING|NBASEUNIT|NGENERALDENOMINATOR|NGENERALNUMERATOR|NPRICEDENOMINATOR|NPRICENUMERATOR|NTRADEABLELOT|nIntrazerobuybrok|nIntrazerosellbrok|NRECORDERBROK|NGIVORDERBROK";
                // Columns are shown through entry 25, the seller Rate, then only Brokerage at
                // entry 41. Everything after it is hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Neither quantity column is summed here. brMainReport485 sums both of its
                // quantity columns.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brBrokerageD2788")
            {
                // Unlike brBrokerageD344, this layout leads with a single client (Client Code,
                // Name, Branch, BS) and adds Brok % before Brokerage. Only Brokerage, entry 43, is
                // totalled. It is built into grdSebiBrok, not grdTrnBook.
                lcFieldHeader = "Exch|Book Type|Settlement|Transaction Date|Order #|Order Time|Trade #|Trade Time|Terminal #|CTCL Terminal #|Scrip Code|Scrip Name|Strike Price|O.T.|Market Rate|Client Code|Client Name|Branch Code|BS|Quantity|Rate|Sold Code|Sold Name|Sold Branch Code|Quantity|Rate|Sold Family Code|Sold Sub Family Code|Sold Dealer Code|Sold Team Leader|Sold Introducer Code|Sold Relationship Code|Sold Terminal Id|Sold CTCL Order No.|Bought Family Code|Bought Sub Family|Bought Dealer Code|Bought Team Leader|Bought Introducer Code|Bought Relationship Code|Bought CTCL Order No.|Brok %|Brokerage|Buyer Special Indicator|BS|Multiplier|Operation|Seller Special Indicator|Unit of Mesurement|Unit of Trading|Base Unit|General Denominator|General Numerator|Price Denominator|Price Numerator|Tradeable Lot";
                // Order Time, Trade Time and Terminal # are 100 wide here, against 58, 58 and 70
                // in brBrokerageD344. The BS column at entry 19 is narrow at 30.
                lnColumnWidth = "48|84|77|100|130|100|130|100|100|120|90|200|60|38|100|90|200|68|30|90|100|90|200|68|90|100|50|60|60|60|60|60|60|60|60|60|60|60|60|60|60|70|90|80|80|80|80|80|80|80|80|80|80|80|80|80";
                // Brok %, entry 42, and Brokerage, entry 43, are both N4. The inserted BS column
                // at entry 19 pushes the quantity and rate types one place right: N3 and N4 now
                // sit at 20 and 21.
                lcDataType = "C|C|N|D|C|C|C|C|C|C|C|C|N|N|N4|C|C|C|C|N3|N4|C|C|C|N3|N4|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N4|N4|C|C|C|C|C|C|C|N|N|N|N|N|N";
                // Terminal # binds CBUYERTERMINAL here, where brBrokerageD344 binds
                // CSELLERTERMINAL. Client Code, Name and Branch bind the CBUYER fields.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|CORDERNUMBER|CORDERTIME|CTRADENUMBER|CTRADETIME|CBUYERTERMINAL|CBUYERCTCLTERMINALID|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|NMARKETRATE|CBUYERCODE|CBUYERCLIENTNAME|CBUYERBRANCHCODE|CBUYSELL|NBUYQUANTITY|NBUYFINAL_RAT1|CSELLERCODE|CSELLERCLIENTNAME|CSELLERBRANCHCODE|NSELLQUANTITY|NSELLFINAL_RAT1|CSELLERFAMILY|CSELLERSUBFAMILY|CSELLERDEALERCODE|CSELLERTEAMLEADER|CSELLERINTRODUCERCODE|CSELLERRELATIONSHIPCODE|CSELLERCTCLTERMINALID|CSELLERCTCLORDERNUMBER|CBUYERFAMILY|CBUYERSUBFAMILY|CBUYERDEALERCODE|CBUYERTEAMLEADER|CBUYERINTRODUCERCODE|CBUYERRELATIONSHIPCODE|CBUYERCTCLORDERNUMBER|BROKPER|NBROKERAGE|CBUYERSPECIALIND|CBUYSELL|CMULTIPLIER|COPERATION|CSELLERSPECIALIND|CUNITOFMEASUREMENT|CUNITOFTRADING|NBASEUNIT|NGENERALDENOMINATOR|NGENERALNUMERATOR|NPRICEDENOMINATOR|NPRICENUMERATOR|NTRADEABLELOT";
                // Entries 22 to 41, the seller block and both hierarchy blocks, are hidden. Brok %
                // and Brokerage are shown, and every column after Brokerage is hidden again.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brShareRegis1441")
            {
                // Received (R.) and given (G.) sides are laid out as mirrored blocks. Only the
                // first 30 columns are visible, and no column is summed in this report.
                lcFieldHeader = "Exch|Book Type|Settlement|Date|Scrip Code|Scrip Name|ISIN Code|R. Depo.|R. Code|Received From|Quantity|Rec. BookType|Rec. Vallan|R. DP Code|R. DP ID|R. DP Name|Transaction|G. Code|Given To|G. Depo|Quantity|Trf. Booktype|Trf. Vallan|G. DP Code|G. DP ID|G. DP Name|Flag|Ex. Date|Serial|Transaction|R. Family|R. Branch Code|R. Sub Family|R. Dealer Code|R. Team Leader|R. Introducer Code|R.Relationship Code|R. Group|G. Family|G. Branch Code|G. Sub Family|G. Dealer Code|G. Team Leader|G. Introducer Code|G. Realationship Code|G. Group|R.Total|G.Total|Booktype Code|R. Familyname |R. Subfamilyname |R. Dealername |R. Teamleadername |R. Introducername |R. Relationshipname |R. Nationalheadcode |R. Nationalheadname |R. Regionalheadcode |R. Regionalheadname |R. Regionalmanagercode |R. Regionalmanagername |R. Areamanagercode |R. Areamanagername |R. Branchmanagercode |R. Branchmanagername |R. Clusterheadcode |R. Clusterheadname |R. Teammanagercode |R. Teammanagername |R. Branchname |R. Rocode |R. Zocode |R. Roname |R. Zoname |G. Familyname |G. Subfamilyname |G. Dealername |G. Teamleadername |G. Introducername |G. Relationshipname |G. Nationalheadcode |G. Nationalheadname |G. Regionalheadcode |G. Regionalheadname |G. Regionalmanagercode |G. Regionalmanagername |G. Areamanagercode |G. Areamanagername |G. Branchmanagercode |G. Branchmanagername |G. Clusterheadcode |G. Clusterheadname |G. Teammanagercode |G. Teammanagername |G. Branchname |G. Rocode |G. Zocode |G. Roname |G. Zoname|Rec. Payout Status Quo|Giv. Payout Status Quo";
                // The code columns of the R. and G. blocks are mostly 60 wide. The long name block
                // at the end is 100 throughout.
                lnColumnWidth = "48|84|77|70|90|200|100|60|90|150|100|100|60|90|90|200|90|90|200|60|90|100|60|90|90|200|50|70|60|90|60|60|60|60|60|60|60|60|60|60|60|60|60|60|60|60|50|50|50|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Date and Ex. Date use DT here rather than D. R.Total and G.Total are typed N.
                lcDataType = "C|C|N|DT|C|C|C|C|C|C|N|C|C|C|C|C|N|C|C|C|N|C|C|C|C|C|C|DT|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Rec. Vallan and Trf. Vallan bind RVALLAN and NTRFVALLAN. RGROUP and GGROUP have
                // no C or N prefix and are passed as spelled.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDEMATDATE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CRECDEPOSITORY|CRECCLIENTCODE|CRECCLIENTNAME|NRECQTY|CRECBOOKTYPE|RVALLAN|CRECDPCODE|CRECDPID|CRECDEPOSITORYNAME|NRECDEMATTRANSACT|CGIVCLIENTCODE|CGIVCLIENTNAME|CGIVDEPOSITORY|NGIVQTY|CTRFBOOKTYPE|NTRFVALLAN|CGIVDPCODE|CGIVDPID|CGIVDEPOSITORYNAME|CTRANSFERFLAG|DTRANSFERDATE|NCHEQUENO|NGIVDEMATTRANSACT|CRECFAMILY|CRECBRANCHCODE|CRECSUBFAMILY|CRECDEALERCODE|CRECTEAMLEADER|CRECINTRODUCERCODE|CRECRELATIONSHIPCODE|RGROUP|CGIVFAMILY|CGIVBRANCHCODE|CGIVSUBFAMILY|CGIVDEALERCODE|CGIVTEAMLEADER|CGIVINTRODUCERCODE|CGIVRELATIONSHIPCODE|GGROUP|NRECTOTAL|NGIVTOTAL|CBOOKTYPECODE|CRECfamilyname|CRECsubfamilyname|CRECdealername|CRECteamleadername|CRECintroducername|CRECrelationshipname|CRECnationalheadcode|CRECnationalheadname|CRECregionalheadcode|CRECregionalheadname|CRECregionalmanagercode|CRECregionalmanagername|CRECareamanagercode|CRECareamanagername|CRECbranchmanagercode|CRECbranchmanagername|CRECclusterheadcode|CRECclusterheadname|CRECteammanagercode|CRECteammanagername|CRECbranchname|CRECROCODE|CRECZOCODE|CRECRONAME|CRECZONAME|CGIVfamilyname|CGIVsubfamilyname|CGIVdealername|CGIVteamleadername|CGIVintroducername|CGIVrelationshipname|CGIVnationalheadcode|CGIVnationalheadname|CGIVregionalheadcode|CGIVregionalheadname|CGIVregionalmanagercode|CGIVregionalmanagername|CGIVareamanagercode|CGIVareamanagername|CGIVbranchmanagercode|CGIVbranchmanagername|CGIVclusterheadcode|CGIVclusterheadname|CGIVteammanagercode|CGIVteammanagername|CGIVbranchname|CGIVROCODE|CGIVZOCODE|CGIVRONAME|CGIVZONAME|cRecPayoutstatusquo|cGivPayoutstatusquo";
                // The received and given hierarchy columns, the totals and both payout status
                // columns are hidden, but they stay in the layout as columns.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brShareRegis1443")
            {
                // Unlike brShareRegis1441, this layout has one client per row, with From and To DP
                // columns instead of received and given pairs. Nothing is summed.
                lcFieldHeader = "Exch|Book Type|Settlement|Date|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Quantity|From DP ID|From DP Code|To DP ID|To DP Code|Flag|Ex. Date|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                // Scrip Name is 160 and Client Name 200. The single-letter Flag column is 40.
                lnColumnWidth = "48|84|77|70|80|160|95|80|200|70|80|90|80|90|40|70|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Both dates, Date and Ex. Date, use DT. Settlement and Quantity are the only
                // numeric columns.
                lcDataType = "C|C|N|DT|C|C|C|C|C|N|C|C|C|C|C|DT|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Quantity binds NGIVQTY, the given-side field used in brShareRegis1441. Region
                // and zonal columns bind CROCODE, CRONAME, CZOCODE and CZONAME.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|NGIVQTY|CFROMDPID|CFROMDPCODE|CTODPID|CTODPCODE|CTRANSFERFLAG|DEXDATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
                // Columns through Ex. Date, entry 16, are shown. The 25 hierarchy columns after it
                // are hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brShareRegis1488")
            {
                // Smallest multi-column example: all six strings hold exactly 6 entries. Entry 1
                // is Date, DDTOFTRAN, width 85, type DT, visible Y, summary N. Only Quantity
                // (NGIVQTY) is totalled.
                lcFieldHeader = "Date|Scrip Code|Scrip Name|ISIN Code|Quantity|Cheque";
                // Date and Scrip Code are 85 wide, and Scrip Name 150.
                lnColumnWidth = "85|85|150|90|80|80";
                // N0 is a separate type code from N. Here it is used for both Quantity and Cheque.
                lcDataType = "DT|C|C|C|N0|N0";
                // The Cheque header binds NSERIAL. Quantity binds NGIVQTY, as in the other share
                // register layouts.
                lcFieldName = "DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CISINCODE|NGIVQTY|NSERIAL";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y|N";
            }
            else if (OptionType == "brShareRegis1581")
            {
                // The headers relabel the source fields. Beneficiary ID/Code are bound to
                // CFROMDPID/CFROMDPCODE, and Pledgee ID/Code to CTODPID/CTODPCODE. Totals are kept
                // on Quantity, Un-Pledge Qty. and Balance Qty. (entries 9, 15, 16).
                lcFieldHeader = "Date|Beneficiary ID|Beneficiary Code|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Quantity|Pledgee ID|Pledgee Code|Flag|Ex. Date|Token #|Un-Pledge Qty.|Balance Qty.|Terminal Code|Family|Sub Code|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                // Scrip Name is 150 and Client Name 200. The hierarchy names take 100.
                lnColumnWidth = "80|80|80|80|150|100|80|200|75|80|80|40|80|75|75|70|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Token #, Un-Pledge Qty. and Balance Qty. are N0 like Quantity. Date and Ex. Date
                // use DT.
                lcDataType = "DT|C|C|C|C|C|C|C|N0|C|C|C|DT|N0|N0|N0|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Date binds DTRANSFERDATE here, not DDTOFTRAN as in brShareRegis1488. Token #
                // binds NDOCKETNUMBER.
                lcFieldName = "DTRANSFERDATE|CFROMDPID|CFROMDPCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|NGIVQTY|CTODPID|CTODPCODE|CTRANSFERFLAG|DEXDATE|NDOCKETNUMBER|NQUANTITYUNPLEDGE|NBALANCEQTY|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|CBRANCHNAME";
                // Entries 1 to 16 are shown. From Terminal Code onward, all codes and hierarchy
                // names are hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|Y|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brShareRegis2198")
            {
                // Here each string is built as a 32-entry report block plus a 25-entry hierarchy
                // block. Every second piece starts with a pipe, so each joined string has 57
                // entries.
                lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Dealer Code|Sub Family|Team Leader|Introducer Code|Relationship Code|Request Date|Tokan Number|Scrip Code|Scrip Name|Product Code|Ben. Qty.|Requested Qty.|Market Rate|Ben. Dp Code|Ben Dp Id|Client Dp Code|Client Dp Id|Maker Chequer|Entry Done By|Entry Done On|Entry Machine Ip|Checked By|Checked On|Checked Machine Ip|Remark|Status|Inactive|Qty. Given";
                // Each report-block string here has its matching hierarchy piece appended on the
                // next line. Adding a report column means changing all six first pieces, not just
                // the header line.
                lcFieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CDEALERCODE|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|DREQUESTDATE|NTOKENNUMBER|CSCRIPCODE|CSCRIPNAME|NPRODUCTCODE|NBENQTY|NREQUESTEDQTY|NMARKETRATE|CBENDPCODE|CBENDPID|CCLIENTDPCODE|CCLIENTDPID|CMAKERCHEQUER|CENTRYDONEBY|DENTRYDONEON|CENTRYMACHINEIP|CCHECKEDBY|DCHECKEDON|CCHECKEDMACHINEIP|CREMARK|CSTATUS|NINACTIVE|NQUANTITYTGIVEN";
                // The appended names spell out Cregioncode and Czonalcode, where brShareRegis1443
                // uses CROCODE and CZOCODE.
                lcFieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cregioncode|Cregionname|Czonalcode|Czonalname|Cbranchname";
                // Client Name and Remark are 200 wide. In the appended block, Region Code and
                // Zonal Code take 80 and the other columns 100.
                lnColumnWidth = "80|200|70|80|80|80|80|80|80|90|70|80|150|70|80|80|80|80|80|80|80|80|80|80|90|80|80|80|200|80|80|80";
                lnColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";
                // Request Date and Entry Done On use DT. Product Code and Inactive are N0, and the
                // quantities, Market Rate and Qty. Given are N2.
                lcDataType = "C|C|C|C|C|C|C|C|C|DT|N|C|C|N0|N2|N2|N2|C|C|C|C|C|C|DT|C|C|C|C|C|C|N0|N2";
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Terminal Code through Relationship Code, entries 4 to 9, are hidden in the
                // report block. Every other report column is shown.
                lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Totals fall on Tokan Number, Product Code, Ben. Qty., Requested Qty., Market
                // Rate, Inactive and Qty. Given, at entries 11, 14 to 17, 31 and 32.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brMISReports583" || OptionType == "brMISReports2648")
            {
                // brMISReports2648 is tested before cboSelection is looked at, so the combo box
                // choice has no effect on this report.
                if (OptionType == "brMISReports2648")
                {
                    // This layout matches the brMISReports583 index 1 layout column for column,
                    // except for two header labels. NOTHERCHARGES is shown as Extra Charges, and
                    // the fourth GST percentage header is "UGST Per".
                    lcFieldHeader = "Exch. Code|BookType Code|Book Type|Settlement #|Tran. Date|Product Code|Inst. Marker|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Instrument Type|Expiry Date|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader Code |Introducer Code|Relationship Code|Group Code|Contract|Contract No.|Invoice No.|Pur. Qty.|Pur. Value|Sale Qty.|Sale Value.|Brokerage|Service Tax|CSGT|SGST|IGST|UGST|CSGT Per.|SGST Per.|IGST Per.|UGST Per|Stamp Charges|Turnover Tax|Other Charges|Extra Charges|Extra Brok Tax|SBC Cess|KKC Cess|Incl.Stamp Tax|Incl.Turn.Tax|Incl.STT|Incl. Others|Incl.Cess|Incl.Service Tax|Incl. CSGT|Incl. SGST|Incl. IGST|Incl. UGST|Total Trades|Net Value|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                    // Client Name and Scrip Name take 250, and ISIN Code is 90 here. In the
                    // brMISReports583 index 1 layout, ISIN Code is 80.
                    lnColumnWidth = "60|60|85|85|85|60|65|100|250|100|250|90|100|80|80|80|80|80|80|80|80|80|150|100|100|80|100|80|100|85|100|100|100|100|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    // Tran. Date at entry 5 is DT, while Expiry Date at entry 14 is D. In the
                    // amounts block, the two quantity columns are N and every other column is N2.
                    lcDataType = "C|C|C|N|DT|N|N|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|N|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    // The scrip and instrument names are mixed case (CScripCode, CScripName,
                    // cisincode, InstType, DExpiryDate). They are passed to Generate as spelled.
                    lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NPRODUCTCODE|NINSTITUTIONALMARKER|CCLIENTCODE|CCLIENTNAME|CScripCode|CScripName|cisincode|InstType|DExpiryDate|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CCONTRACT|CCONTRACTNUMBER|CINVOICENUMBER|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NBROKERAGE|NSERVICETAX|NCGST|NSGST|NIGST|NUGST|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NSTAMPCHARGES|NTURNOVERTAX|NOTHERTAX|NOTHERCHARGES|NEXBROKTAX|NCESS|NKKCESS|NINCLSTAMPTAX|NINCLTURNTAX|NINCLUDESTT|NINCLUDEOTHERS|NINCLCESS|NINCLUDESERVICETAX|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NTOTALRECORDS|NNETVALUE|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                    // Layout strings are kept column-aligned with lcFieldName. Entries 26 to 58
                    // form the amounts block, and those are the positions summed in the next
                    // string.
                    lcColumnVisible = "Y|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|D|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else
                {
                    // brMISReports583 offers two layouts chosen by cboSelection. Index 0 has no
                    // scrip columns; index 1 adds Scrip Code, Scrip Name, ISIN Code, Instrument
                    // Type, Expiry Date and Extra Brok Tax. Any other index assigns no strings in
                    // this branch.
                    if (cboSelection.SelectedIndex == 0)
                    {
                        // Client-level layout: the scrip and instrument columns are absent. The
                        // four GST percentage columns are hidden and not summed, while the GST
                        // amounts and the charges columns are totalled.
                        lcFieldHeader = "Exch. Code|BookType Code|Book Type|Settlement #|Tran. Date|Product Code|Inst. Marker|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader Code |Introducer Code|Relationship Code|Group Code|Contract|Contract No.|Invoice No.|Pur. Qty.|Pur. Value|Sale Qty.|Sale Value.|Brokerage|Service Tax|CSGT|SGST|IGST|UGST|CSGT Per.|SGST Per.|IGST Per.|UGST Per.|Stamp Charges|Turnover Tax|Other Charges|STT Charges + Others Charges|SBC Cess|KKC Cess|Incl.Stamp Tax|Incl.Turn.Tax|Incl.STT|Incl. Others|Incl.Cess|Incl.Service Tax|Incl. CSGT|Incl. SGST|Incl. IGST|Incl. UGST|Total Trades|Net Value|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                        // Client Name is the only column 250 wide, because the scrip columns are
                        // absent from this layout.
                        lnColumnWidth = "60|60|85|85|85|60|65|100|250|80|80|80|80|80|80|80|80|150|100|100|80|100|80|100|85|100|100|100|100|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|80|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        // Total Trades is typed N here and Net Value N2. State and the hierarchy
                        // block after them are C.
                        lcDataType = "C|C|C|N|DT|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        // The header Group Code binds CSUBFAMILY. STT Charges + Others Charges
                        // binds NOTHERCHARGES, while Other Charges binds NOTHERTAX.
                        lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NPRODUCTCODE|NINSTITUTIONALMARKER|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CCONTRACT|CCONTRACTNUMBER|CINVOICENUMBER|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NBROKERAGE|NSERVICETAX|NCGST|NSGST|NIGST|NUGST|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NSTAMPCHARGES|NTURNOVERTAX|NOTHERTAX|NOTHERCHARGES|NCESS|NKKCESS|NINCLSTAMPTAX|NINCLTURNTAX|NINCLUDESTT|NINCLUDEOTHERS|NINCLCESS|NINCLUDESERVICETAX|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NTOTALRECORDS|NNETVALUE|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                        // Hidden columns are BookType Code, Product Code, the eight codes from
                        // Family Code to Group Code, the four GST percentages, State and the
                        // trailing hierarchy names.
                        lcColumnVisible = "Y|N|Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        // Summing starts at Pur. Qty., entry 21. It skips the four GST
                        // percentages, 31 to 34, and stops after Net Value.
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                    else if (cboSelection.SelectedIndex == 1)
                    {
                        // Scrip-level layout: the same columns as index 0 plus the scrip,
                        // instrument and Extra Brok Tax columns. Expiry Date (DExpiryDate) is the
                        // 14th column, which is why the later positions shift against index 0.
                        lcFieldHeader = "Exch. Code|BookType Code|Book Type|Settlement #|Tran. Date|Product Code|Inst. Marker|Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Instrument Type|Expiry Date|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader Code |Introducer Code|Relationship Code|Group Code|Contract|Contract No.|Invoice No.|Pur. Qty.|Pur. Value|Sale Qty.|Sale Value.|Brokerage|Service Tax|CSGT|SGST|IGST|UGST|CSGT Per.|SGST Per.|IGST Per.|UGST Per.|Stamp Charges|Turnover Tax|Other Charges|STT Charges + Others Charges|Extra Brok Tax|SBC Cess|KKC Cess|Incl.Stamp Tax|Incl.Turn.Tax|Incl.STT|Incl. Others|Incl.Cess|Incl.Service Tax|Incl. CSGT|Incl. SGST|Incl. IGST|Incl. UGST|Total Trades|Net Value|State|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                        // The scrip columns push the widths six places right compared with index
                        // 0. ISIN Code is 80 wide here.
                        lnColumnWidth = "60|60|85|85|85|60|65|100|250|100|250|80|100|80|80|80|80|80|80|80|80|80|150|100|100|80|100|80|100|85|100|100|100|100|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                        // This type list reads the same as the brMISReports2648 one. In the
                        // amounts block the quantity columns are N and every other column is N2.
                        lcDataType = "C|C|C|N|DT|N|N|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|N|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                        lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NPRODUCTCODE|NINSTITUTIONALMARKER|CCLIENTCODE|CCLIENTNAME|CScripCode|CScripName|cisincode|InstType|DExpiryDate|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CCONTRACT|CCONTRACTNUMBER|CINVOICENUMBER|NPURCHQTY|NPURCHVALUE|NSALESQTY|NSALESVALUE|NBROKERAGE|NSERVICETAX|NCGST|NSGST|NIGST|NUGST|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NSTAMPCHARGES|NTURNOVERTAX|NOTHERTAX|NOTHERCHARGES|NEXBROKTAX|NCESS|NKKCESS|NINCLSTAMPTAX|NINCLTURNTAX|NINCLUDESTT|NINCLUDEOTHERS|NINCLCESS|NINCLUDESERVICETAX|NINCLCGST|NINCLSGST|NINCLIGST|NINCLUGST|NTOTALRECORDS|NNETVALUE|CSTATE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                        // The four GST percentage columns, entries 36 to 39, are hidden here.
                        // brMISReports2648 shows them.
                        lcColumnVisible = "Y|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|D|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                        // Unlike brMISReports2648, this layout leaves the four GST percentage
                        // columns out of the totals. All other amounts from Pur. Qty. to Net Value
                        // are summed.
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    }
                }
            }
            else if (OptionType == "brMISReports791")
            {
                // Only Final Market Amount and Final Net Amount, the last two of 22 columns, are
                // summed. Brokerage and STT are shown without totals.
                lcFieldHeader = "Exch. Code|BookType|Settlement #|Tran. Date|Client Code|Client Name|Order No.|Trade No.|Scrip Code|Scrip Name|Strike Code|Symbol|Buy Qty.|Sell Qty.|Min. Market|Max. Market|Final Market Rate|Final Net Rate|Brokerage|STT. Amount|Final Market Amount|Final Net Amount";
                // Client Name and Scrip Name take 200. Symbol and STT. Amount are the narrowest,
                // at 70.
                lnColumnWidth = "60|85|90|85|100|200|80|80|100|200|100|70|80|80|80|80|95|95|85|70|100|100";
                // The buy and sell quantities are N2, and Final Net Rate and Brokerage are N4.
                // STT. Amount is plain N.
                lcDataType = "C|C|N|D|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N4|N4|N|N2|N2";
                // STTAMT, FINALMARKETAMOUNT and FINALNETAMOUNT carry no C or N prefix. Like every
                // other name, they are passed to Generate verbatim.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDTOFTRAN|CCLIENTCODE|CCLIENTNAME|COREDERNUMBER|CTRADENUMBER|CSCRIPCODE|CSCRIPNAME|CSTKCODE|CSYMBOL|NBUYQTY|NSELLQTY|NMINMARKET|NMAXMARKET|NFINALMARKETRATE|NFINALNETRATE|NBROKERAGE|STTAMT|FINALMARKETAMOUNT|FINALNETAMOUNT";
                // All 22 columns are shown; no column is hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y";
            }
            else if (OptionType == "brMISReports791~")
            {
                // The trailing tilde makes this a separate code. String == compares the whole
                // value, so brMISReports791 never reaches this branch and this code never reaches
                // that one.
                lcFieldHeader = "Exch|Book Type|Settlement|Order #|Trade #|Scrip Name|Scrip Code|ISIN Code|Buy Qty|Sell Qty|Min. Rate|Max Rate|Avg. Rate|Brokerage|STT Charges|Incl. STT|Gross Amount|Net Value";
                // Scrip Name is widest at 120. The other columns range from 50 to 80.
                lnColumnWidth = "50|60|60|80|80|120|80|60|80|80|80|80|80|80|80|80|80|80";
                // Order # and Trade # are typed N here. In most other layouts, such as
                // brMainReport485, they are C.
                lcDataType = "C|C|N|N|N|C|C|C|N2|N2|N4|N4|N4|N4|N4|N4|N4|N4";
                // Avg. Rate binds NFINALMARKETRATE. The quantities bind NBUYQUANTITY and
                // NSELLQUANTITY rather than the NBUYQTY and NSELLQTY of brMISReports791.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|CORDERNUMBER|CTRADENUMBER|CSCRIPNAME|CSCRIPCODE|CISINCODE|NBUYQUANTITY|NSELLQUANTITY|NMINMARKET|NMAXMARKET|NFINALMARKETRATE|NBROKERAGE|STTAMT|NINCLUDESTT|FINALMARKETAMOUNT|FINALNETAMOUNT";
                // All 18 columns are shown.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // No column is totalled here, including Gross Amount and Net Value, which
                // brMISReports791 sums.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brMISReports559")
            {
                // The 21 report columns come first and 25 hierarchy columns are appended. All
                // appended columns are hidden and never summed.
                lcFieldHeader = "Exch|Book Type|Settlement #|Tran. Date|Client Code|Client Name|Prev. Margin Dr.|Prev Margin Cr.|Prev. Difference|Curr. Margin Dr.|Curr. Margin Cr.|Curr. Difference|Intro. Code|Relat. Code|Sub Family|Term. Code|Branch Code|Book Type Code|Family Code|Dealer Code|Team Leader";
                // This header piece ends at Branchmanager Name without a trailing pipe, and the
                // next piece starts with one. The seam keeps a single separator.
                lcFieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name";
                // The Region Code, Region Name, Zonal Code and Zonal Name headers bind CROCODE,
                // CRONAME, CZOCODE and CZONAME in the field list.
                lcFieldHeader += "|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                // The report block holds 21 widths. Settlement # is 95 and Client Name 200.
                lnColumnWidth = "60|85|95|85|100|200|100|100|100|100|100|100|80|80|80|80|80|80|80|80|80";
                // The appended widths repeat brShareRegis2198's hierarchy block: 100 throughout,
                // except 80 for Region Code and Zonal Code.
                lnColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";
                // The six margin columns, previous and current Dr., Cr. and Difference, are N2.
                lcDataType = "C|C|N|D|C|C|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C";
                // All 25 appended columns are typed C.
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Tran. Date binds DTRANSACTIONDATE and Term. Code binds CTERMINALCODE.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|NDRPREVMARGIN|NCRPREVMARGIN|NPREVDIFFERENCE|NDRMARGIN|NCRMARGIN|NDIFFERENCE|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CTERMINALCODE|CBRANCHCODE|CBOOKTYPECODE|CFAMILYCODE|CDEALERCODE|CTEAMLEADER";
                // The pieces are joined by plain concatenation, so exactly one pipe must fall at
                // each seam. Here the pipe ends this piece and the next piece starts without one:
                // "...|Cnationalheadname|" + "Cregionalheadcode|..." gives a single separator. A
                // pipe on both sides would create an empty field name and shift every later column
                // out of line with the other five strings. After joining, all six strings have 46
                // entries (field names 21 + 8 + 7 + 10).
                lcFieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|";
                lcFieldName += "Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|";
                lcFieldName += "Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|Cbranchname";
                // Client and margin columns 1 to 12 are shown. From Intro. Code on, every column
                // is hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Totals cover exactly the six margin columns, entries 7 to 12.
                lcColumnSummary = "N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brMainReport2317")
            {
                // Batch summary layout with 13 visible columns and no totals.
                lcFieldHeader = "Tran. Date|Batch #|Settlement Mode|Pay-In-Date|Voucher Date|Total Client|Total Active Client|Total Cl. Settled |Total Fund Settled|Total Securities settled|Total Fund Released|Total Securities Released|Ledger Dr.";
                // The first six columns are 80 wide. From Total Active Client onward, columns are
                // 100.
                lnColumnWidth = "80|80|80|80|80|80|100|100|100|100|100|100|100";
                // Tran. Date, Pay-In-Date and Voucher Date use DT. The two release totals are N2,
                // and the counts and Ledger Dr. are N.
                lcDataType = "DT|N|C|DT|DT|N|N|N|N|N|N2|N2|N";
                // Field names are mixed case and passed as spelled. Ledger Dr. binds
                // nDrconsiderassettled.
                lcFieldName = "dTransactiondate|nBatchnumber|cModeofsettlement|dPayindate|dVoucherDate|nTotalclients|ntotalactiveclients|nClientssettled|nFundssettled|nSecuritiessettled|nTotalfundsreleased|nTotalsecreleased|nDrconsiderassettled";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brSpanMargin1154")
            {
                // Client-level span margin view. The 18 metric columns are shared with
                // brSpanMargin1156, followed by 7 hidden hierarchy codes and 25 hidden hierarchy
                // names.
                lcFieldHeader = "Exch.|Client Code|Client Name|Trans. Date|Span Margin|%|Mvm Margin|Total Margin|Tot. Exposure|Exp %|Bullish Pos.|Bearish Pos.|Bull Bear Net|Gross Qty.|Gross Exposure|Net Qty.|Net Value|Profit & Loss|Family|Branch|Sub Family|Dealer Code|Team Leader|Intro. Code|Relation. Code";
                lcFieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";
                // Client Name is 200. Bullish Pos., Bearish Pos., Gross Exposure and Net Value
                // take 110.
                lnColumnWidth = "50|100|200|85|90|60|90|90|80|80|110|110|80|90|110|90|110|90|80|80|80|80|80|80|80";
                lnColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|100|80|100|100";
                // Gross Qty. and Net Qty. are N. Every other metric from Span Margin on is N2.
                lcDataType = "C|C|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N2|N|N2|N2|C|C|C|C|C|C|C";
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Tot. Exposure binds NBULLBEAREXPOSURE, % binds NSPANPER and Exp % binds NEXPPER.
                lcFieldName = "CEXCHCODE|CCLIENTCODE|CCLIENTNAME|DTRANSACTIONDATE|NSPANMARGIN|NSPANPER|NMVMMARGIN|NTOTALMARGIN|NBULLBEAREXPOSURE|NEXPPER|NBULLISHPOSITION|NBEARISHPOSITION|NBULLBEARNET|NGROSSQTY|NGRSEXPOSURE|NNETQTY|NNETVALUE|NPROLOSS|CFAMILYCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                // The appended names are the mixed-case hierarchy set used by the other client
                // layouts, closing with CROCODE to CZONAME and Cbranchname.
                lcFieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|CROCODE|CRONAME|CZOCODE|CZONAME|Cbranchname";
                // The 18 metric columns are shown, and the 7 hierarchy codes after them are
                // hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Totals fall on Span Margin, Mvm Margin, Total Margin, Tot. Exposure, Exp % and
                // Bull Bear Net. % (NSPANPER) and the position columns carry none.
                lcColumnSummary = "N|N|N|N|Y|N|Y|Y|Y|Y|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brSpanMargin1156")
            {
                // Scrip-level counterpart of brSpanMargin1154. It has the same 18 columns with
                // scrip code and name in place of client, the same summed columns, and no
                // hierarchy block.
                lcFieldHeader = "Exch.|Scrip Code|Scrip Name|Trans. Date|Span Margin|%|Mvm Margin|Total Margin|Tot. Exposure|Exp %|Bullish Pos.|Bearish Pos.|Bull Bear Net|Gross Qty.|Gross Exposure|Net Qty.|Net Value|Profit & Loss";
                // These widths equal the first 18 widths of brSpanMargin1154.
                lnColumnWidth = "50|100|200|85|90|60|90|90|80|80|110|110|80|90|110|90|110|90";
                // These types equal the first 18 types of brSpanMargin1154.
                lcDataType = "C|C|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N|N2|N|N2|N2";
                // Only entries 2 and 3 differ from brSpanMargin1154: CSCRIPCODE and CSCRIPNAME
                // replace the client fields.
                lcFieldName = "CEXCHCODE|CSCRIPCODE|CSCRIPNAME|DTRANSACTIONDATE|NSPANMARGIN|NSPANPER|NMVMMARGIN|NTOTALMARGIN|NBULLBEAREXPOSURE|NEXPPER|NBULLISHPOSITION|NBEARISHPOSITION|NBULLBEARNET|NGROSSQTY|NGRSEXPOSURE|NNETQTY|NNETVALUE|NPROLOSS";
                // All 18 columns are shown, since there is no hierarchy block to hide.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y|N|Y|Y|Y|Y|N|N|Y|N|N|N|N|N";
            }
            else if (OptionType == "brSystemSupp2402"  || BillGenSttVer)
            {
                // The BillGenSttVer flag makes this branch win over every later branch. For
                // example, if BillGenSttVer is true and OptionType is brSystemSupp2403, this STT
                // layout is built instead of the RMS fee layout. If OptionType matches an earlier
                // branch, the flag is never read. Moving this branch changes which layout the flag
                // selects.
                lcFieldHeader = "Exch|Book Type |Book Type Code|Settlement|Trans. Date|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|Sub Family|Terminal Code|Dealer Code|Intro. Code|TL. Code|Relationship Code|Cli. STT|Exch. STT|STT Diff.";
                // Client Name is 180 wide. The three STT amounts are 90, 90 and 80.
                lnColumnWidth = "60|90|70|95|80|95|180|80|80|80|80|80|80|80|80|80|90|90|80";
                // Settlement is N and Trans. Date is D. Only the last three columns are N2.
                lcDataType = "C|C|C|N|D|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2";
                // Sub Group Code binds CSUBFAMILY and Sub Family binds SUBCODE. SUBCODE has no
                // type prefix and is passed as spelled.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|SUBCODE|CTERMINALCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NCLISTT|NEXCHANGESTT|NSTTDIFF";
                // Book Type Code and the codes from Branch Code to Relationship Code, entries 8 to
                // 16, are hidden.
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
            }
			else if (OptionType == "brSystemSupp2859"  || BillGenStampVer)
            {
                // BillGenStampVer is read only when no earlier code matched and BillGenSttVer is
                // false. Example: with BillGenSttVer false, BillGenStampVer true and OptionType
                // brSystemSupp2427, this stamp layout is built, not the margin one. The same holds
                // for brSystemSupp2403 and every later code.
                lcFieldHeader = "Exch|Book Type |Book Type Code|Settlement|Trans. Date|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|Sub Family|Terminal Code|Dealer Code|Intro. Code|TL. Code|Relationship Code|Cli. Stamp|Exch. Stamp|Stamp Diff.";
                // The widths are identical to the STT layout above.
                lnColumnWidth = "60|90|70|95|80|95|180|80|80|80|80|80|80|80|80|80|90|90|80";
                // The types are identical to the STT layout above.
                lcDataType = "C|C|C|N|D|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2";
                // Only the last three names differ from the STT layout: NCLISTAMP, NEXCHANGESTAMP
                // and NSTAMPDIFF.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|SUBCODE|CTERMINALCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NCLISTAMP|NEXCHANGESTAMP|NSTAMPDIFF";
                // Visibility is identical to the STT layout: the three amounts plus the key client
                // columns are shown.
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
            }
            else if (OptionType == "brSystemSupp2403")
            {
                // Same 16 leading columns as the STT and stamp layouts. Only the three trailing
                // amount columns are visible and summed, and they are wider (120).
                lcFieldHeader = "Exch|Book Type |Book Type Code|Settlement|Trans. Date|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|Sub Family|Terminal Code|Dealer Code|Intro. Code|TL. Code|Relationship Code|Cli. RMS Fee|Exch. RMS Fee|RMS Fee Diff.";
                lnColumnWidth = "60|90|70|95|80|95|180|80|80|80|80|80|80|80|80|80|120|120|120";
                // The types match the STT and stamp layouts column for column.
                lcDataType = "C|C|C|N|D|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2";
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|SUBCODE|CTERMINALCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NCLISTT|NEXCHANGESTT|NSTTDIFF";
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y";
            }
            else if (OptionType == "brSystemSupp2427"  || BillGenClientVer)
            {
                // BillGenClientVer is reached only when BillGenSttVer and BillGenStampVer are both
                // false and OptionType matched no earlier code. Example: brSystemSupp2403 with
                // BillGenClientVer true still gets the RMS fee layout, because its own branch
                // comes first.
                lcFieldHeader = "Exch|Book Type |Book Type Code|Settlement|Trans. Date|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|Sub Family|Terminal Code|Dealer Code|Intro. Code|TL. Code|Relationship Code|Ex. Initial Margin|Our Initial Margin|Initial Difference|Ex. MTM Margin|Our MTM Margin|MTM Difference|Ex. Prem. Margin|Our Prem. Margin|Prem. Difference|Ex. Total Margin|Our Total Margin|Total Difference";
                // Each of the twelve margin columns is 120 wide.
                lnColumnWidth = "60|90|70|95|80|95|180|80|80|80|80|80|80|80|80|80|120|120|120|120|120|120|120|120|120|120|120|120";
                lcDataType = "C|C|C|N|D|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                // The margins come in triples of exchange value, own value and difference, for
                // Initial, MTM, Premium and Total.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBFAMILY|SUBCODE|CTERMINALCODE|CDEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE|NEXINITIALMARGIN|NOURINITIALMARGIN|NINITDIFF|NEXMTMMARGIN|NOURMTMARGIN|NMTMDIFF|NEXPREMMARGIN|NOURPREMMARGIN|NPREMDIFF|NEXTOTALMARGIN|NOURTOTALMARGIN|NTOTDIFF";
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // The twelve margin columns are both shown and summed. The sixteen leading client
                // columns are never totalled.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (OptionType == "brMISReports1489")
            {
                // After the 16 client columns, each limit takes three adjacent columns: current
                // value, allowed value and crossed flag. Examples are Daily Jobbing, Job. Allowed
                // and Limit Crossed. All 30 of these are summed.
                lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch Code|Family Code|Sub Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Branch Name|Ro Code|Ro Name|Zo Code|Zo Name|Daily Jobbing|Job. Allowed|Limit Crossed|Daily Delivery|Del. Allowed|Limit Crossed|Daily Total|Daily Allowed|Limit Crossed|Total Jobbing|Job Allowed|Limit Crossed|Total Delivery|Del. Allowed|Limit Allowed|Total Turnover|Turnover Allowed|Limit Crossed|Daily Receipt|Receipt Allowed|Limit Crossed|Daily Payment|Payment Allowed|Limit Crossed|Total Receipt|Receipt Allowed|Limit Crossed|Total Payment|Payment Allowed|Limit Crossed|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name";
                // Client Code is 90 and Client Name 220. The hierarchy names at the end are 100.
                lnColumnWidth = "90|220|100|101|102|103|104|105|106|107|108|109|110|111|112|113|114|115|116|117|118|119|120|121|122|123|124|125|126|127|128|129|130|131|132|133|134|135|136|137|138|139|140|141|142|143|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Sixteen C columns come first, then the N2 limit columns, then twenty C hierarchy
                // name columns.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // The allowed values bind differently named fields. Daily jobbing allowed is
                // NJOBDAILYALLOW, total jobbing allowed is NTOTALJOBBINGTURNOVER and total receipt
                // allowed is NTILLDATERECEIPT.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRCODE|CFAMILY|CSUBCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHNAME|CROCODE|CRONAME|CZOCODE|CZONAME|NTODAYJOBTURNOVER|NJOBDAILYALLOW|NJOBDAILYCROSS|NTODAYDELTURNOVER|NDELDAILYALLOW|NDELDAILYCROSS|NTODAYTURNOVER|NTURNDAILYALLOW|NTURNDAILYCROSS|NJOBTURNOVER|NTOTALJOBBINGTURNOVER|NTOTALJOBBINGCROSS|NDELTURNOVER|NTOTALDELIVERYTURNOVER|NTOTALDELCROSS|NTOTALTURNOVER|NTOTALTURNALLOW|NTOTALTURNCROSS|NDAILYRECEIPT|NDAILYRECEIPTCHEQUE|NDAILYRECEIPTCROSS|NDAILYPAYMENT|NDAILYPAYMENTCHEQUE|NDAILYPAYMENTCROSS|NTOTALRECEIPT|NTILLDATERECEIPT|NTILLDATERECEIPTCROSS|NTOTALPAYMENT|NTILLDATEPAYMENT|NTILLDATEPAYMENTCROSS|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername";
                // Client Code, Client Name and the limit columns are shown. Branch, region and
                // zonal codes and names are hidden.
                lcColumnVisible = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brAddonUtili1304" || OptionType.Equals("brAddonUtili1415"))
            {
                // Both codes share this header, width, type, name and summary set, and differ only
                // in lcColumnVisible. For a non-null string, Equals gives the same result as ==.
                lcFieldHeader = "Exch.|Booktype Code|Booktype|Settlement|Transaction|Sub Transaction|Transaction Date|Scrip Code|Scrip Name|Client Code|Client Name|Give Qty.|DP Code|DP Id|Given Dep.|Prod. Code|Prod. Descrip.|Payout Status QUO|Transaction Code|Transaction DP ID|Client Given Dep.|Poa Dp Code|Poa Dp Id";
                // Scrip Name and Client Name are 130 wide, and Prod. Code is 70.
                lnColumnWidth = "60|60|80|80|85|80|80|90|130|90|130|90|90|90|90|70|90|90|90|90|90|90|90";
                // Transaction and Sub Transaction are N, and Transaction Date is D.
                lcDataType = "C|C|C|N|N|N|D|C|C|C|C|N|C|C|C|N|C|C|C|C|C|C|C";
                // Transaction Code and Transaction DP ID bind CNORMALDPCODE and CNORMALDPID.
                // Client Given Dep. binds CCLIENTGIVDEPOSITORY.
                lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|NTRANSACTION|NSUBTRANS|DTRANSACTIONDATE|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NGIVQTY|CDPCODE|CDPID|CGIVDEPOSITORY|NPRODUCTCODE|CPRODUCTDESCRIPTION|CPAYOUTSTATUSQUO|CNORMALDPCODE|CNORMALDPID|CCLIENTGIVDEPOSITORY|CPOADPCODE|CPOADPID";
                // 1304 shows Transaction Code and Transaction DP ID and hides the POA DP code and
                // ID (entries 22 and 23). 1415 does the reverse for entries 19 and 20 and shows
                // the POA columns.
                if (OptionType.Equals("brAddonUtili1304"))
                    lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                else
                    lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y";
                // Both codes share this all-N summary string, so neither variant gets totals.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brDematStock822")
            {
                // Rows of this report are drawn with the green row template applied after
                // Generate.
                lcFieldHeader = "Exch Code|Book Type|Settlement|Date|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Dealer Code|Direct Client Name|Quantity|Flag|Transfer Date|Sub Tran.|Book Code|Delete Flag|Transaction|Family Code|Branch Code|Term. Code|Team Leader|Introducer Code|Relationship Code|Sub Family|Direct Client|New Transaction|New Sub Tran.";
                // The field names are set here before widths and types. The order of assignment
                // has no effect, since Generate runs after the chain.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDTOFTRAN|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CCLIENTNAME|CDEALERCODE|CDIRNAME|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|NSUBTRANS|CBOOKTYPECODE|CDELETEFLAG|NTRANSACTION|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CDIRCLIENT|NNEWTRANSACTION|NNEWSUBTRANS";
                // Scrip Name, Client Name and Direct Client Name take 250, and Team Leader takes
                // 200.
                lnColumnWidth = "80|120|80|90|100|250|100|100|250|80|250|100|50|90|90|80|50|90|80|80|80|200|90|90|90|100|90|90";
                // Date and Transfer Date are D. Settlement, Quantity, Sub Tran., Transaction and
                // the two New columns are N.
                lcDataType = "C|C|N|D|C|C|C|C|C|C|C|N|C|D|N|C|C|N|C|C|C|C|C|C|C|C|N|N";
                // Dealer Code and Direct Client Name are hidden although they sit among shown
                // columns. From Sub Tran. on, every column is hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brDematStock829")
            {
                // Three sale settlement columns sit after Retention. Tot. Sale (TOTALSALE) and
                // Power Of Attorney are hidden, and nothing is summed.
                lcFieldHeader = "Exch.|BookType|Book Typ Code|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Prod. Code|Ben Dp Code|Ben Dp ID|Depo.|Pur. Dele. Qty.|Retention|1st Settle|2nd Settle|3rd Settle|Tot. Sale|Power Of Attorney";
                // Ben Dp Code and Ben Dp ID bind CBENDPCODE and CBENDPID, and Depo. binds
                // CGIVDEPOSITORY.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|CBENDPCODE|CBENDPID|CGIVDEPOSITORY|NPURDELQTY|NRETAINQTY|NSALEQTY1|NSALEQTY2|NSALEQTY3|TOTALSALE|cPowerofattorney";
                // Scrip Name and Client Name are 150 wide, and Power Of Attorney is 50.
                lnColumnWidth = "65|80|80|80|90|150|90|150|80|90|90|70|80|80|80|80|80|80|50";
                // Settlement, Prod. Code and the six quantity columns, entries 13 to 18, are N.
                // Power Of Attorney is C.
                lcDataType = "C|C|C|N|C|C|C|C|N|C|C|C|N|N|N|N|N|N|C";
                // Book Typ Code and Prod. Code are also hidden, along with the two columns named
                // in the note above.
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brVallanWise294")
            {
                // The first nine headers match brDematStock829. After them come its quantity block
                // from Pur. Dele. Qty. to Tot. Sale, then Actual Retained and Shortage; the
                // depository and attorney columns are left out.
                lcFieldHeader = "Exch.|BookType|Book Typ Code|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Prod. Code|Pur. Dele. Qty.|Retention|1st Settle|2nd Settle|3rd Settle|Tot. Sale|Actual Retained|Shortage";
                lcFieldHeader += "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name";
                lcFieldHeader += "|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Branch Name";
                // This fourth piece adds code, region and zonal columns after Branch Name. They
                // line up with the upper-case names in the fourth field name piece.
                lcFieldHeader += "|Branch Code|Dealer Code|Introducer Code|Family Code|TeamLeader Code|Terminal Code|Sub Code|Region Code|Region Name|Zonal Code|Zonal Name";
                // The shared columns bind the same fields as brDematStock829: NPURDELQTY,
                // NRETAINQTY, NSALEQTY1 to NSALEQTY3 and TOTALSALE.
                lcFieldName = "CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|NPRODUCTCODE|NPURDELQTY|NRETAINQTY|NSALEQTY1|NSALEQTY2|NSALEQTY3|TOTALSALE|NACTUALRETAIN|NSHORTAGE";
                lcFieldName += "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername";
                lcFieldName += "|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cbranchname";
                // The team leader and terminal codes bind CTEAMLEADERCODE and CTERMINALCODE in
                // this layout.
                lcFieldName += "|CBRANCHCODE|CDEALERCODE|CINTRODUCERCODE|CFAMILYCODE|CTEAMLEADERCODE|CTERMINALCODE|CSUBCODE|CROCODE|CRONAME|CZOCODE|CZONAME";
                // The pieces do not line up piece by piece with the headers. The first width piece
                // has 20 entries while the first header piece has 17. Only the joined totals have
                // to agree, and every string here comes to 49 entries. Count the whole string, not
                // one line, when editing.
                lnColumnWidth = "60|80|80|80|90|150|90|200|80|90|90|70|80|80|80|80|80|100|100|100";
                lnColumnWidth += "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                lnColumnWidth += "|80|80|80|80|80|80|80|80|100|80|100";
                lcDataType = "C|C|C|N|C|C|C|C|N|C|C|C|N|N|N|N|N";
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                lcDataType += "|C|C|C|C|C|C|C|C|C|C|C";
                // Book Typ Code, Prod. Code and Tot. Sale are hidden. Actual Retained and Shortage
                // are shown.
                lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|N|Y|Y";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnVisible += "|N|N|N|N|N|N|N|N|N|N|N";
                // No column is summed in any of the three summary pieces.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary += "|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brDematStock824")
            {
                // Settlement here is bound to NVALLAN rather than NSETTLEMENT. Mobile, SMS Message
                // and Send SMS are hidden columns that stay in the row data.
                lcFieldHeader = "Exch.|Booktype Code|BookType|Settlement|Client Code|Client Name|Scrip Code|Scrip Name|Operation|DP Code|DP ID|ISIN Code|Base Unit|Term Code|NSDL CMBP ID|CDSL DP ID|CDSL DP Code|Member Code|Early Pay In No.|Br. Code|Delivery|Mismatch Qty.|Tot. Shortage|Stock Available|Stock Pickup|Indicator|Value|Mobile|SMS Message|Send SMS";
                // Stock Available and Stock Pickup bind NSTKAVAILABLE and NSTKPICKUP, and Delivery
                // binds NDELQTY.
                lcFieldName = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NVALLAN|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|COPERATION|CDPCODE|CDPID|CISINCODE|NBASEUNIT|CTERMCODE|CNSDLCMBPID|CCDSLDPID|CCDSLDPCODE|CMEMBERCODE|CEARLYPAYINNO|CBRANCHCODE|NDELQTY|NMISMATCHQTY|NTOTALSHORTAGE|NSTKAVAILABLE|NSTKPICKUP|CINDICATOR|NVALUE|CMOBILE|CSMSMESSAGE|CSENDSMS";
                // SMS Message takes 150, the same width as Scrip Name and Client Name.
                lnColumnWidth = "65|80|80|80|90|150|90|150|50|80|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|150|90";
                // Settlement, Base Unit, the five quantities from Delivery to Stock Pickup, and
                // Value are N. Indicator is C.
                lcDataType = "C|C|C|N|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|N|N|N|N|N|C|N|C|C|C";
                // Shown columns are Exch., the book type, settlement, client and scrip columns,
                // the five stock quantities and Value.
                lcColumnVisible = "Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brGeneralDed1746")
            {
                // Quantity, Market and Net Rate are the only summed columns, typed N3 and N4.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Qty.|Buy Sell|Market|Net Rate|Confirmed|Custodian|Order #|Trade #|Term Code";
                // Qty. binds NQUANTITY, Market binds NMARKET and Net Rate binds NNETRATE.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NQUANTITY|CBUYSELL|NMARKET|NNETRATE|CCONFIRMED|CCUSTODIAN|CORDERNUMBER|CTRADENUMBER|CTERMCODE";
                // The two name columns are 150. Qty. through Net Rate are 100, and the rest are
                // 90.
                lnColumnWidth = "90|150|90|150|100|100|100|100|90|90|90|90|90";
                lcDataType = "C|C|C|C|N3|C|N4|N4|C|C|C|C|C";
                // All 13 columns are shown.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|Y|N|Y|Y|N|N|N|N|N";
            }
            else if (OptionType == "brShareRegisDemat")
            {
                // Token-wise demat request list. All 17 columns are visible and none is summed.
                lcFieldHeader = "Token Number|Request Date|Client Code|Client Name|Branch Code|Scrip Code|Scrip Name|Ben. Qty.|Requested Qty.|Released Qty|Market Rate|Client Dp Code|Client Dp Id|Entry Done By|Entry Done On|Remark|Status";
                // Client Name is 200, Scrip Name 150 and Branch Code 100.
                lnColumnWidth = "70|90|80|200|100|80|150|80|80|80|80|80|80|80|80|80|80";
                // Token Number is N, both dates use DT, and the four quantity and rate columns are
                // N2.
                lcDataType = "N|DT|C|C|C|C|C|N2|N2|N2|N2|C|C|C|DT|C|C";
                // Released Qty binds NQUANTITYTGIVEN, the same name that Qty. Given binds in
                // brShareRegis2198.
                lcFieldName = "NTOKENNUMBER|DREQUESTDATE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CSCRIPCODE|CSCRIPNAME|NBENQTY|NREQUESTEDQTY|NQUANTITYTGIVEN|NMARKETRATE|CCLIENTDPCODE|CCLIENTDPID|CENTRYDONEBY|DENTRYDONEON|CREMARK|CSTATUS";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brsubcharge2591")
            {
                // Credit, debit and balance credit amounts (entries 16 to 18) are totalled. UTIL
                // Percent is not.
                lcFieldHeader = "Account Code|Client Code|Client Name|Branch Code|Family Code|Sub Code|Term. Code|Sub Family|Dealer Code|Team Leader|Intro. Code|Rel. Code|Receipt Date|End Date|Valid Upto|Cr. Amt.|Dr. Amt|Bal. Cr.|UTIL Percent|Charge Interval|Exp. Date|Days Spending";
                // Every column is 90 wide except Client Name at 150.
                lnColumnWidth = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                // Three D dates are followed by four N2 columns, UTIL Percent among them. Charge
                // Interval is C, Exp. Date D and Days Spending N.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|D|D|D|N2|N2|N2|N2|C|D|N";
                // Term. Code binds CTERMINALCODE and Exp. Date binds DEXPIRYDATE.
                lcFieldName = "CACCOUNTCODE|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBCODE|CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|DRECEIPTDATE|DENDDATE|DVALIDUPTO|NCREDITAMOUNT|NDEBITAMOUNT|NBALANCECREDIT|NUTILPERCENT|CCHARGEINTERVAL|DEXPIRYDATE|NDAYSPENDING";
                // Family Code through Rel. Code, entries 5 to 12, are hidden.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N";
            }
            else if (OptionType == "brSEBIInspec2620")
            {
                // Every amount column after Exch. and Clearing Member is summed.
                lcFieldHeader = "Exch.|Clearing Member|Fixed Deposit Amt|Cash Deposit Amt|Bank Gurantee Deposit Amt|Covered BG Deposit Amt|Stock Deposit Value|Mutual Fund Deposit Value|Govt Sec Deposit|Block Amount|Other Cash Deposit|Unused Amount|Pro. Stock Value|Client Cash Amount|Client FD Amount|Client BG Amount|Addtional Client Allocation";
                // Exch. is 70 and Clearing Member 90. The deposit amounts are 100, and the four
                // client columns at the end are 120.
                lnColumnWidth = "70|90|100|100|100|100|100|100|100|100|100|100|100|120|120|120|120";
                lcDataType = "C|K|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                // Exch. binds CEXCHANGE here, not the CEXCHCODE used by most layouts. Unused
                // Amount binds NUNUSEDCOLL.
                lcFieldName = "CEXCHANGE|NCLEARINGMEMBER|NFDAMOUNT|NCASHAMOUNT|NBGAMOUNT|NCOVERBGAMOUNT|NSTOCKVALUE|NMFAMOUNT|NGOVTSEC|NBLOCKAMT|NOTHERCASH|NUNUSEDCOLL|NPROSTOCKVALUE|NCLCASHAMOUNT|NCLFDAMOUNT|NCLIENTBGAMOUNT|NADDCLIENTALCCASH";
                // All 17 columns are shown.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            }
            else if (OptionType == "brFirmIncorp2651")
            {
                // One row per state with GST percentages and codes. Nothing is summed.
                lcFieldHeader = "State|Country|Stamp State|NCDX State Code|No Service Tax|CGST %|SGST %|IGST %|UGST %|UNION T.|GST Number|GST State Code";
                // All twelve columns are 110 wide.
                lnColumnWidth = "110|90|110|110|110|110|110|110|110|110|110|110";
                // The four GST percentage columns use N7. No Service Tax, UNION T. and GST State
                // Code are N.
                lcDataType = "C|C|C|C|N|N7|N7|N7|N7|N|C|N";
                // The percentage fields share their names with the brMISReports583 layouts:
                // NCGSTPERCENT, NSGSTPERCENT, NIGSTPERCENT and NUGSTPERCENT.
                lcFieldName = "CSTATE|CCOUNTRY|CSTAMPSTATE|CNCDXSTATECODE|NNOSERVICETAX|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT|NUNIONTERRITORY|CGSTNUMBER|NGSTSTATECODE";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brSEBIInspec2621")
            {
                // A one-column layout: each string holds a single entry with no pipe.
                lcFieldHeader = "Client Code";
                lnColumnWidth = "100";
                lcDataType = "C";
                // CCLIENTCODE is the same field name the client layouts above bind for Client
                // Code.
                lcFieldName = "CCLIENTCODE";
                lcColumnVisible = "Y";
                lcColumnSummary = "N";
            }
            else if (OptionType == "brCorporateB2678")
            {
                // Holding list with 14 visible columns and no totals.
                lcFieldHeader = "BO ID|BO Category|BO Status|BO Sub Type|BO Name|Rate Reference|Current Qty|Lock Qty|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Branch Code";
                // BO Name, Rate Reference, Scrip Name and Client Name are 110 wide. BO Status and
                // Lock Qty are 50.
                lnColumnWidth = "100|70|50|70|110|110|70|50|100|100|110|100|110|100";
                // Current Qty and Lock Qty are N; every other column is C.
                lcDataType = "C|C|C|C|C|C|N|N|C|C|C|C|C|C";
                // Rate Reference binds cRtareference. All names here are mixed case and passed as
                // spelled.
                lcFieldName = "cBoid|cBocategory|cBostatus|cBosubtype|cBoname|cRtareference|nCurrentqty|nLockqty|cIsincode|cScripcode|cScripname|cClientcode|cClientname|cBranchcode";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionType == "brFirmIncorp2652")
            {
                // State GST registration list. The address column is widest (350).
                lcFieldHeader = "State|Country|GST Number|GST State Code|GST State Address";
                lnColumnWidth = "150|100|110|110|350";
                // GST State Code is N, as in brFirmIncorp2651.
                lcDataType = "C|C|C|N|C";
                // CGSTNUMBER and NGSTSTATECODE are shared with brFirmIncorp2651, which lists the
                // same state rows with tax percentages.
                lcFieldName = "CSTATE|CCOUNTRY|CGSTNUMBER|NGSTSTATECODE|CGSTSTATEADDRESS";
                lcColumnVisible = "Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N";
            }
            else if (OptionType == "braddon32808")
            {
                // Three-column count layout: POA DP ID, date and record count, with no totals.
                lcFieldHeader = "POA DpId|Tran. Date|Records";
                // POA DpId and Tran. Date are 135 wide, and Records is 100.
                lnColumnWidth = "135|135|100";
                // Tran. Date uses D, not the DT of some other layouts.
                lcDataType = "C|D|N";
                // CPOADPID is the same field that Poa Dp Id binds in brAddonUtili1304 and
                // brAddonUtili1415.
                lcFieldName = "CPOADPID|DTRANSACTIONDATE|NRECORDS";
                lcColumnVisible = "Y|Y|Y";
                lcColumnSummary = "N|N|N";
            }
            // brMISReports576 is left out of the shared build because its branch has already
            // called Generate for both of its grids and has then overwritten every layout string
            // with the second grid's layout. Running Generate again here would build grdTrnBook
            // from the 18-column grdCashTrp2 layout. OptionType must not be null: the == tests
            // above accept null, but this Equals call would throw NullReferenceException.
            if (!OptionType.Equals("brMISReports576"))
            {
                // brBrokerageD2788 is the only report built into grdSebiBrok; every other report
                // goes to grdTrnBook. The tooltip and template steps below all target grdTrnBook
                // or tblTrnBook, so none of them applies to the grdSebiBrok layout.
                if (OptionType.Equals("brBrokerageD2788"))
                    mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdSebiBrok);
                else
                    mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTrnBook);
                // The zoom tooltip is attached to the view only for the two span margin layouts,
                // brSpanMargin1154 and brSpanMargin1156.
                if (OptionType == "brSpanMargin1154" || OptionType == "brSpanMargin1156")
                    ToolTipService.SetToolTip(tblTrnBook, "Zoom Available Here");
                // The option-type display template is set after Generate so that it targets the
                // COPTIONTYPE column built from the layout above. The brMISReports576 branch sets
                // the same template on grdCashTrp1 for the same reason.
                if (OptionType == "brMainReport485")
                    grdTrnBook.Columns["COPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate1"] as ControlTemplate;
                // The explicit TableView cast throws InvalidCastException if tblTrnBook holds
                // another view type. The resource lookup uses "as", so a missing key or a
                // non-DataTemplate resource sets DataRowTemplate to null instead of throwing.
                if (OptionType == "brDematStock822")
                    ((TableView)tblTrnBook).DataRowTemplate = Resources["greenBackgroundTemplateRow"] as DataTemplate;
                // brMarginPled2937 shares the brDematStock822 row template. Both are applied only
                // to grdTrnBook's view.
                if (OptionType == "brMarginPled2937")
                    ((TableView)tblTrnBook).DataRowTemplate = Resources["greenBackgroundTemplateRow"] as DataTemplate;
            }
        }
    }
}
