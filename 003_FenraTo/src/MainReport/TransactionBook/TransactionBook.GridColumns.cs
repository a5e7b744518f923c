/*
 * Builds the column layout of the report grids according to the report option held in OptionType.
 * Each branch fills six shared pipe-delimited strings (headers, bound field names, data types,
 * widths, visibility flags and summary flags) and passes them, with a target grid, to
 * mGridGenrater.Generate. Entry n in every string describes the same column, so the six strings
 * are read side by side and must be edited together. The brMarginPled2886 option also lays out
 * grdPledBrk. The 2886 and 2885 options then give grdZoom and grdZoom1 one shared
 * transaction-ledger layout.
 */
using AppControls;
using Model;
using System;
using System.Windows;

// TransactionBook Control - Code Behind
namespace FenraTo.MainReport.TransactionBook
{
    /// <summary>
    /// Interaction logic for TransactionBook.xaml
    /// </summary>
    public partial class TransactionBook : BaseControl, IBaseControl
    {
        #region Grid Generator


        /// <summary>
        /// this method used to grid column generator
        /// </summary>
        /// <param name="loGrid"></param>
        void GridColGen_2885(DevExpress.Xpf.Grid.GridControl loGrid)
        {

            // OptionType is compared by exact, case-sensitive string equality. A value that
            // matches none of the named options, including null, falls through to the final else
            // layout.
            if (OptionType == "brAddonUtili2892") // Addon Utilites
            {


                // Headers are the captions shown to the user, separated by '|'. Adding or removing
                // a column means changing the entry at the same position in all six strings, not
                // just here.
                lcFieldHeader = "Client Code|Client Name|TermCode|Family Code|Sub Code|Branch|Sub Family|Dealer Code|TeamLeader|Introducer Code|"
                  + "RelationShip Code|Scrip Code|Scrip Name|Pledgor DPID|Pledgor DP Code|Pledgee DPID|Pledgee DP Code|Request Date|Record Type|"
                  + "Entry Date|PRF Number|Transaction No.|Requested Qty.|Status|Accepted Qty.|"
                  + "OTP Required|Mobile No.|Entry Done At|Machine IP|User Name|OTP Confirmed|Execution Date|Exchange|Booktype|Settlement";

                // The type codes are read by mGridGenrater.Generate. In this layout the D entries
                // sit on the three date columns: Request Date, Entry Date and Execution Date.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|C|D|C|N|N2|C|N2|C|C|C|C|C|N0|D|C|C|N";

                // Field names choose the data column bound at each position. For example, entries
                // 14 to 17 bind the pledgor and pledgee DP id and code, matching the four DP
                // headers above.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSCRIPCODE|CSCRIPNAME|"
                    + "CPLEDGORDPID|CPLEDGORDPCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|DREQUESTDATE|CRECORDTYPE|DENTRYDONEDATE|CPRFNUMBER|NDPTRANSCTIONNO|NREQUESTEDQTY|"
                    + "CSTATUS|NACCEPTEDQTY|COTPREQUIRED|CMOBILE|CENTRYDONEAT|CMACHINEIP|CUSERNAME|NOTPCONFIRMED|DEXECUTIONDATE|CEXCHCODE|CBOOKTYPE|NVALLAN";


                // Widths follow the same order. Client Name gets 200 and Scrip Name 160, while
                // most code columns get 90.
                lnColumnWidth = "90|200|90|90|90|90|90|90|90|90|90|90|160|90|90|90|90|80|110|80|90|90|85|90|85|50|90|90|125|90|80|90|90|100|90";


                // The term, family, sub code, sub family, dealer, team leader, introducer and
                // relationship codes are hidden, and so are the last four columns (Execution Date,
                // Exchange, Booktype, Settlement). Branch stays visible.
                lcColumnVisible = "Y|Y|N|N|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N";
                // Trace of entry 23 across the strings: header Requested Qty., field
                // NREQUESTEDQTY, type N2, width 85, visible Y, summary Y. Entry 25, Accepted Qty.,
                // is set up the same way, and these are the only two summed columns in this
                // layout.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|Y|N|N|N|N|N|N|N|N|N|N";


                // Generate takes the strings in a different order from the one they are assigned
                // in: header, field name, visibility, width, type, summary, then the grid. Every
                // call in this method uses that argument order and the same trailing arguments.
                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");


            }

            else if (OptionType == "brMarginPled2888")
            {

                // Each pledge transaction is listed with both its receipt side and its return
                // side. The return columns begin at Returned Client Code.
                lcFieldHeader = "Tran.No.|Req. Date|Scrip Code|Scrip Name|ISIN Code|Client Code|Client Name|Pledge Code|"
                    + "Pledge DpId|Pledge DpCode|Pledgor DpId|Tran. Dt.|Request Qty|Accepted Qty|Internal Req.No|DP Tran.No.|Main DP Tran.No.|Entry Date|"
                    + "Segment Type|Error Code|Error Message|Receipt Status|Neat Entry|Receipt User|Receipt IP|Exported by|Exported date|Exported Batch#|"
                    + "Returned Client Code|Returned Client Name|Returned DpCode|Returned DpId|Returned Entry Dt.|Return Req. Qty|Ret. Accepted Qty.|Return Status|"
                    + "Returned DP.RefNo|Returned Name|Return IP|Exported User name|Exported Date|Received Batch#|Agreement #";

                // DTM appears only in this layout, on the two export-date columns: Exported date
                // for receipts and Exported Date for returns.
                lcDataType = "N|D|C|C|C|C|C|C|C|C|C|D|N3|N3|N|N|N|D|C|N|C|C|C|C|C|C|DTM|C|C|C|C|C|D|N3|N3|C|N|C|C|C|DTM|N0|C";

                // DREQUESTDATE and CRECCLIENTNAME each reappear with a trailing 1, for Tran. Dt.
                // and Returned Client Name. The grid therefore binds two distinct data columns,
                // not the same one twice.
                lcFieldName = "NTRANSACTION|DREQUESTDATE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLIENTCODE|CRECCLIENTNAME|CPLEDEEDPCODE|"
                    + "CPLEDGEEDPID|CPLEDGORDPCODE|CPLEDGORDPID|DREQUESTDATE1|NREQUESTEDQTY|NACCEPTEDQTY|NINTERNALREQUESTNO|NDPTRANSACTIONNO|NMAINDPTRANSACTIONNO|DENTRYDONEDATE|"
                    + "CSEGMENTTYPE|NERRORCODE|CERRORMESSAGE|CRECEIPTSTATUS|CENTRYDONEAT|CRECEIPTUSERNAME|CRECEIPTMACHINEIP|CRECEXPORTEDUSERNAME|DRECEXPORTEDDATE|CRECBATCHNUMBER|"
                    + "CRETURNEDCLIENTCODE|CRECCLIENTNAME1|CRETURNEDDPCODE|CRETURNEDDPID|DRETURNEDENTRYDATE|NRETURNREQUESTQTY|NRETURNACCEPTEDQTY|CRETURNSTATUS|"
                    + "NRETURNEDDPREFNO|CRETURNEDNAME|CRETURNEDMACHINEIP|CRETEXPORTEDUSERNAME|DRETEXPORTEDDATE|NRETBATCHNUMBER|CAGREEMENTNUMBER";

                lnColumnWidth = "100|100|100|150|100|100|180|100|100|100|100|100|100|100|100|100|100|100|100|100|150|100|100|100|100|90|120|80|100|170|100|100|100|100|100|100|100|100|100|90|120|80|100";

                // Every column is visible except the last one, Agreement #.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";

                // Sums are kept on the request and accepted quantities of both sides: the pledge
                // (entries 13 and 14) and the return (entries 34 and 35).
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");
            }

            else if (OptionType == "brMarginPled2886")
            {
                // For each client and scrip, this layout sets pledge quantities side by side: the
                // register quantity, margin and earmark quantities, the DP's own figure, the CC
                // figure, and the differences between them. It includes the full code-and-name
                // hierarchy from region up to national head.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Termcode|Family|SubCode|Branch|SubFamily|Dealer Code|TeamLeader|Introducer|RelationShip|Regdion Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|SubFamily Name|Dealer Name|TeamLeader Name|Introducer Name|RelationShip Name|Nationnal Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Mgr Code|Regional Mgr Name|Area Manager Code|Area Manager Name|BranchMgr Code|BranchMgr Name|ClusterHead Code|ClusteHead Name|TeamMgr Code|TeamMgr Name|ISIN Code|Client DpID|Client DP Code|Pledge DP ID|Pledge DP Code|PSN Code|Pledge Qty as Per Register|POA Margin Qty|Final Balance|Pledge As Per DP|DP-Our Error|Req. Qty as Per Register|POA Earmark Qty|Req. Final Balance|Overall Pledge|Pledge difference|CC Pledge Qty|CC-Our Diff";
                // All descriptive columns are C. Only PSN Code is plain N, and the quantity block
                // that follows is N3.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3|N3";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CISINCODE|CDPID|CDPCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|NMAINDPTRANSACTIONNO|NBALANCEQTY|NMARGINQTY|NFINALBALANCE|NASPERDPQTY|NDPOURBALANCE|NREQUESTEDQTY|NEARMARKQUANTITY|NREQBALANCE|NOVERALLPLEDGE|NPLEDGEDIFFERENCE|NCCQTY|NCCOURBALANCE";
                lnColumnWidth = "100|180|100|180|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|80|80|80|80|80|90|90|90|90|90|90|90|90|90|90|90|90";
                // The 34 hierarchy columns from Termcode to TeamMgr Name are hidden. PSN Code is
                // also hidden; it binds NMAINDPTRANSACTIONNO.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Every quantity column from Pledge Qty as Per Register to CC-Our Diff is summed.
                // PSN Code is numeric but is not summed.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                // The main grid is generated before the shared strings are reused for grdPledBrk.
                // The assignments that follow overwrite all six strings, so nothing from this
                // layout carries into the second grid.
                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");



                // grdPledBrk gets a 12-column subset built on the same client, scrip and DP
                // fields. The field hidden above as PSN Code is shown here as Unique Number, with
                // type N00, a code used nowhere else in this method.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Client DpID|Client DP Code|Unique Number|Pledge Qty as Per Register|Final Balance|Pledge As Per DP|DP-Our Error";
                lcDataType = "C|C|C|C|C|C|C|N00|N3|N3|N3|N3";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|CDPID|CDPCODE|NMAINDPTRANSACTIONNO|NBALANCEQTY|NFINALBALANCE|NASPERDPQTY|NDPOURBALANCE";
                lnColumnWidth = "100|180|100|180|100|80|80|80|90|90|90|90";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Only the four balance columns at the end are summed. All twelve columns are
                // visible.
                lcColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y";

                // This call targets grdPledBrk rather than loGrid, so the grid passed in receives
                // only the first layout of this branch.
                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdPledBrk, "", false, "", "");

            }

            else if (OptionType == "brclistats2894")
            {
                // This layout has one row per client, with balance, collateral, margin, interest
                // and brokerage figures. Unlike the pledge layouts, it has no scrip columns.
                lcFieldHeader = "Client Code|Client Name|Family Code|Branch|SubFamily Code|Dealer Code|TeamLeader Code|Introducer Code|RelatinShip Code|Final Balance|EST Value|No Sales|Final Dr Cr|Collateral|Cash Component|Collateral Component|NAM|Peak Margin|Peak %|Excess Margin|Interest 1|Interest 2|Interest 3|Cash Brokerage|Refund|Net Brokerage";
                // The nine code columns are C and everything from Final Balance on is numeric. No
                // Sales is the only N0 entry.
                lcDataType = "C|C|C|C|C|C|C|C|C|N2|N2|N0|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NFINALBALANCE|NESTVALUE|NOSSALES|NFINALDRCR|NCOLLATERAL|NCASHCOMPONENT|NCOLLATERALCOMPONENT|NNAM|NPEAKMARGIN|NPEAKPERCENTAGE|NEXCESSMARGIN|NINTEREST1|NINTEREST2|NINTEREST3|NCASHBROKERAGE|NREFUND|NNETBROKERAGE";
                lnColumnWidth = "100|200|100|100|100|100|100|100|100|110|100|100|110|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Family, sub family, dealer, team leader, introducer and relationship codes are
                // hidden, while Branch stays visible.
                lcColumnVisible = "Y|Y|N|Y|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Every numeric column from Final Balance to Net Brokerage is summed, Peak %
                // included.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");
            }

            else if (OptionType == "brGeneralDed2895")
            {
                // Rows are keyed on client, scrip, exchange, book type, product and settlement.
                // They carry the net, inter-settlement, funded, pending, accepted and balance
                // quantities, plus client and pledgee DP details.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|ISIN Code|Exchange|BookType Code|BookType|Product Code|Tran. Date|PayOut Date|"
                + "Settlement #|Net Quantity|Inter Settlement Qty|MTF Funded Stock|Pending Qty.|Accepted Qty.|Balance Qty.|Client DpId|Client Dp Code|Pledgee DpId|"
                + "Pledgee Dp Code|Branch Code|Family Code|Sub Family Code|First Sub-broker code|Terminal Code|Dealer Code|Introducer Code|Team Leader Code|RelationShip Manager Code";
                lcDataType = "C|C|C|C|C|C|C|C|N0|D|D|N|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C";
                // Settlement # binds NCLEARVALLAN. The exchange and book type columns bind
                // CCLEAREXCHCODE and CCLEARBOOKTYPE, not CEXCHCODE and CBOOKTYPE as in the addon
                // layout.
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CISINCODE|CCLEAREXCHCODE|CCLEARBOOKTYPECODE|CCLEARBOOKTYPE|NPRODUCTCODE|DTRANSACTIONDATE|DPAYOUTDATE|"
                + "NCLEARVALLAN|NNETQUANTITY|nInterquantity|nFundedstock|NPENDINGREQ|NACCEPTEDQTY|NBALANCEQTY|CCLIENTDPID|CCLIENTDPCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|cBrcode|"
                + "cFamily|cSubfamily|cSubcode|ctermcode|cDealercode|cIntroducercode|cTeamleader|cRelationshipcode";
                lnColumnWidth = "100|170|100|130|100|65|90|90|60|90|90|90|90|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100";
                // BookType Code is hidden while BookType is shown. The hierarchy codes from Branch
                // Code to RelationShip Manager Code are also hidden.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                // Sums are meant for the six quantity columns from Net Quantity to Balance Qty.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|NN||N|N";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");

            }
            else if (OptionType == "brMarginPled2898")
            {
                // Pledge, re-pledge and SEBI MTF holdings are shown as accepted, returned and
                // balance quantities with values. Each balance is also valued at VAR, next to the
                // market rate, the two VAR percentages and the Eligible flag.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Market Rate|Exch. Var%|Var %|Eligible|Termcode|Family|SubCode|Branch|SubFamily|Dealer Code|TeamLeader|Introducer|RelationShip|Regdion Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|SubFamily Name|Dealer Name|TeamLeader Name|Introducer Name|RelationShip Name|Nationnal Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Mgr Code|Regional Mgr Name|Area Manager Code|Area Manager Name|BranchMgr Code|BranchMgr Name|ClusterHead Code|ClusteHead Name|TeamMgr Code|TeamMgr Name|ISIN Code|Pledgee DP ID|Pledgee DP Code|PRF Number|Pledge Accepted Qty.|Pledge Accepted Value|Pledge Returned Qty.|Pledge Returned Value|Pledge Balance Qty.|Pledge Balance Value.|Pledge Balance Value At VAR|RePledge Accepted Qty.|RePledge Accepted Value|RePledge Returned Qty.|RePledge Returned Value|RePledge Balance Qty.|RePledge Balance Value|RePledge Balance Value At VAR|SEBI MTF Accepted Qty|SEBI MTF Accepted Value|SEBI MTF Returned Qty|SEBI MTF Returned Value|SEBI MTF Balance Qty|SEBI MTF Balance Value|SEBI MTF Balance Value At VAR|Final Balance|Final Value|Final Value At VAR";
                // Rate and VAR percentages are N2 and Eligible is plain N. Every quantity and
                // value column from Pledge Accepted Qty. on is N2.
                lcDataType = "C|C|C|C|N2|N2|N2|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NEXCHVALFACTOR|NVALFACTOR|NELIGIBLE|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CISINCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|CPRFNUMBER|NACCEPTEDQTY|NACCEPTEDVALUE|NRETURNEDQTY|NRETURNEDVALUE|NBALANCEQTY|NBALANCEVALUE|NBALANCEVALUEATVAR|NREPLEDGEACCEPTEDQTY|NREPLEDGEACCEPTEDVALUE|NREPLEDGERETURNEDQTY|NREPLEDGERETURNEDVALUE|NREPLEDGEBALANCEQTY|NREPLEDGEBALANCEVALUE|NREPLEDGEBALANCEVALUEATVAR|NSEBIMTFACCEPTEDQTY|NSEBIMTFACCEPTEDVALUE|NSEBIMTFRETURNEDQTY|NSEBIMTFRETURNEDVALUE|NSEBIMTFBALANCEQTY|NSEBIMTFBALANCEVALUE|NSEBIMTFBALANCEVALUEATVAR|NFINALBALANCE|NFINALVALUE|NFINALVALUEATVAR";
                lnColumnWidth = "90|170|90|130|60|60|60|60|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // Market Rate, both VAR columns and Eligible stay visible next to client and
                // scrip. The hierarchy block and PRF Number are hidden, while ISIN and the pledgee
                // DP id and code stay visible.
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Summaries start at Pledge Accepted Qty. and run to Final Value At VAR, so Market
                // Rate and the VAR percentages are not summed.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");
            }
            else if (OptionType == "brMarginPled2899")
            {
                // This is a quantity-only position layout with pledge and re-pledge blocks plus DP
                // Tran. No. It has no SEBI MTF or value columns.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Termcode|Family|SubCode|Branch|SubFamily|Dealer Code|TeamLeader|Introducer|RelationShip|Regdion Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|SubFamily Name|Dealer Name|TeamLeader Name|Introducer Name|RelationShip Name|Nationnal Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Mgr Code|Regional Mgr Name|Area Manager Code|Area Manager Name|BranchMgr Code|BranchMgr Name|ClusterHead Code|ClusteHead Name|TeamMgr Code|TeamMgr Name|ISIN Code|Pledgee DP ID|Pledgee DP Code|PRF Number|DP Tran. No.|Pledge Requested Qty.|Pledge Accepted Qty.|Pledge Returned Qty.|Pledge Balance Qty.|RePledge Request Qty.|RePledge Accepted Qty.|RePledge Returned Qty.|RePledge Balance Qty.|Final Balance";
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CISINCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|CPRFNUMBER|NDPTRANSACITONNO|NREQUESTEDQTY|NACCEPTEDQTY|NRETURNEDQTY|NBALANCEQTY|NREPLEDGEREQUESTEDQTY|NREPLEDGEACCEPTEDQTY|NREPLEDGERETURNEDQTY|NREPLEDGEBALANCEQTY|NFINALBALANCE";
                lnColumnWidth = "90|170|90|130|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|90|100|100|100|100|100|100|100|100|100|100|100";
                // As in the other position layouts, the hierarchy codes and names and PRF Number
                // are hidden, while ISIN and the pledgee DP id and code stay visible.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Summaries begin at DP Tran. No. and cover every column to Final Balance.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");
            }
            else
            {
                // This layout is used for any OptionType not matched above, including
                // brMarginPled2885. Besides the pledge and re-pledge blocks, it adds the pledgor
                // DP, the DP comparison columns (Pledge As Per DP, DP-Our Error) and the SEBI MTF
                // quantities.
                lcFieldHeader = "Client Code|Client Name|Scrip Code|Scrip Name|Termcode|Family|SubCode|Branch|SubFamily|Dealer Code|TeamLeader|Introducer|RelationShip|Regdion Code|Region Name|Zonal Code|Zonal Name|Branch Name|Family Name|SubFamily Name|Dealer Name|TeamLeader Name|Introducer Name|RelationShip Name|Nationnal Head Code|National Head Name|Regional Head Code|Regional Head Name|Regional Mgr Code|Regional Mgr Name|Area Manager Code|Area Manager Name|BranchMgr Code|BranchMgr Name|ClusterHead Code|ClusteHead Name|TeamMgr Code|TeamMgr Name|ISIN Code|Pledgor DPID|Pledgor DPCode|Pledgee DP ID|Pledgee DP Code|PRF Number|DP Tran. No.|Pledge Requested Qty.|Pledge Accepted Qty.|Pledge Returned Qty.|Pledge Balance Qty.|Pledge As Per DP|DP-Our Error|RePledge Request Qty.|RePledge Accepted Qty.|RePledge Returned Qty.|RePledge Balance Qty.|SEBI MTF Req. Qty|SEBI MTF Accepted Qty|SEBI MTF Returned Qty|SEBI MTF Balance Qty|Final Balance";
                // The 45 descriptive entries are C and the 15 quantity entries are N2.
                lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CTERMCODE|CFAMILY|CSUBCODE|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CREGIONCODE|CREGIONNAME|CZONALCODE|CZONALNAME|CBRANCHNAME|CFAMILYNAME|CSUBFAMILYNAME|CDEALERNAME|CTEAMLEADERNAME|CINTRODUCERNAME|CRELATIONSHIPNAME|CNATIONALHEADCODE|CNATIONALHEADNAME|CREGIONALHEADCODE|CREGIONALHEADNAME|CREGIONALMANAGERCODE|CREGIONALMANAGERNAME|CAREAMANAGERCODE|CAREAMANAGERNAME|CBRANCHMANAGERCODE|CBRANCHMANAGERNAME|CCLUSTERHEADCODE|CCLUSTERHEADNAME|CTEAMMANAGERCODE|CTEAMMANAGERNAME|CISINCODE|CPLEDGORDPID|CPLEDGORDPCODE|CPLEDGEEDPID|CPLEDGEEDPCODE|CPRFNUMBER|NDPTRANSACITONNO|NREQUESTEDQTY|NACCEPTEDQTY|NRETURNEDQTY|NBALANCEQTY|NASPERDPQTY|NDPOURBALANCE|NREPLEDGEREQUESTEDQTY|NREPLEDGEACCEPTEDQTY|NREPLEDGERETURNEDQTY|NREPLEDGEBALANCEQTY|NSEBIMTFREQUESTEDQTY|NSEBIMTFACCEPTEDQTY|NSEBIMTFRETURNEDQTY|NSEBIMTFBALANCEQTY|NFINALBALANCE";
                lnColumnWidth = "90|170|90|130|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                // The hierarchy block (entries 5 to 38) and PRF Number are hidden. Both pledgor
                // and pledgee DP columns stay visible.
                lcColumnVisible = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Summary flags are set from DP Tran. No. to Final Balance.
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, loGrid, "", false, "", "");

            }


            // This runs after whichever branch above was taken. For brMarginPled2885 the main grid
            // has the default layout; for brMarginPled2886 it has the pledge-comparison layout. In
            // both cases the zoom grids are set up as well.
            if (OptionType == "brMarginPled2886" || OptionType == "brMarginPled2885")
            {
                // The ledger layout lists each DP transaction for a client BOID and ISIN, with
                // debit quantity, credit quantity and running balance.
                lcFieldHeader = "Transaction Dt|Client BOID|ISIN Code|PSN Number|Description|Dr. Qty|Cr. Qty|Running Balance";
                lcDataType = "D|C|C|C|C|N2|N2|N2";
                lcFieldName = "DTRANSACTIONDATE|CCLIENTBOID|CISINCODE|NNSDLDPMTRANSACTIONNO|CNSDLDESCRIPTION|NDEBITQTY|NRCREDITQTY|NRUNNINGBALANCE";
                lnColumnWidth = "100|120|100|120|250|110|110|110";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                // Only Dr. Qty and Cr. Qty are summed. Running Balance is shown without a summary.
                lcColumnSummary = "N|N|N|N|N|Y|Y|N";

                // Both zoom grids are built from the same six strings, so any change to this block
                // applies to grdZoom and grdZoom1 alike.
                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdZoom, "", false, "", "");
                mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdZoom1, "", false, "", "");
            }

        }

        #endregion
    }
}
