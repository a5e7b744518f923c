/*
 * Sets up the columns of DevExpress grids for several segregation report views, and handles the
 * completion of two asynchronous service calls. Gridcommonseggregation maps a view key to six
 * parallel pipe-delimited strings and passes them to SearchBox.Generate. The export handler either
 * merges returned statuses into the rows of grdBankAccBal or saves a returned zip to disk. The
 * firm-master handler fills the firm combo and, for one option value, the exchange combo and three
 * charge-code lookups. Both handlers clear IsLoading and remove themselves from their client's
 * event before doing anything else.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using Model;

namespace FenraTo.MainReport
{
    public partial class BankRecoSummary
    {
        /// <summary>
        /// Builds one column layout for vGridControl from the GridDetails key. Each case sets six
        /// pipe-delimited strings that are read by position: header text, bound field alias,
        /// Sorting code, width, View Y/N and Group Y/N. Entry n of every string describes the same
        /// column, so adding or removing a column means editing all six strings at the same index.
        /// Sorting uses C on the text columns and N or N2 on the numeric ones.
        /// </summary>
        private void Gridcommonseggregation(string GridDetails, DevExpress.Xpf.Grid.GridControl vGridControl)
        {
            #region Grid Details

            // All six strings start empty, so a key that matches no case still reaches Generate,
            // but with empty strings.
            string All = string.Empty, Aliase = string.Empty, View = string.Empty,
                Group = string.Empty, Sorting = string.Empty, ColumnResize = string.Empty;

            switch (GridDetails)
            {
                // Sets up 25 columns. F5, F6 and Up Down Sort Flag are hidden, and F5 and F6 are
                // only 20 wide. EOD Margin at position 22 is the only column with Group Y.
                case "Finalall":
                    All =
                        "Transaction Date|CM/CC Code|Segment Indicator|CM Pan|TM Pan|Membership Code|FO Clearing Code|CP code|Terminal Code|Account Type" +
                        "|Prev. Allocation|Allocation Amt|Clear Balance|Cash with CC|FDR with CC|Coll With TM|Allocation From PRO" +
                        "|F5|F6|Up  Down Flag|Up Down Sort Flag|EOD Margin|Repledge Cash Coll|Repledge Non Cash Coll|Short Allocation value";

                    // The aliases follow the header order, for example position 11 "Prev.
                    // Allocation" binds to nPrevAllocation, and the aliases mix letter case
                    // (nEodMargin beside NALLOCATIONAMOUNT).
                    Aliase = "CDATE|CCMCCCODE|CSEGMENT|CCMPANNO|CTMPANNO|CMEMBERSHIPCODE|CFUTURESCLEARINGCODE|CPCODE|CTERMCODE|CLIENTTYPE" +
                             "|nPrevAllocation|NALLOCATIONAMOUNT|NLEDCLEARBAL|NCASHCMCC|NFDRBGCMCC|NSTOCKWITHTM|NPROALLOCAMOUNT" +
                             "|F5|F6|NUPDOWNFLAG|NUPDOWNSORTFLAG|nEodMargin|NRepledgecashstk|NRepledgeNONcashstk|nShortAllocation";

                    Sorting = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|N2|N2|N2|N2";

                    ColumnResize = "100|80|100|80|80|100|100|80|80|80|100|100|100|100|100|100|100|20|20|80|80|90|90|90|90";

                    View = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|N|Y|Y|Y|Y";
                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    break;

                // Sets up 61 columns. There are 20 identity and code columns, then amount columns
                // grouped as received, retained by TM, placed with CM, retained with CM and placed
                // with CC. The UCC Code header is bound to CTERMCODE.
                case "collex":

                    All =
                        "CC Code|Client code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family" +
                        "|Date|Clearing Member PAN|Trading member PAN|CP Code|CP PAN|Client PAN|Account Type|Segment Indicator|UCC Code" +
                        "|Financial Ledger balance-A in the books of TM for clients and in the books of CM for TM ( Pro) and in the books of CM for CP" +
                        "|Financial Ledger balance (clear)-B in the books of TM for clients and in the books of CM for TM (Pro) and in the books of CM for CP" +
                        "|Peak Financial Ledger Balance (Clear)-C in the books of TM for clients and in the books of CM for TM (Pro) and in the books of CM for CP" +
                        "|Bank Guarantee (BG) received by TM from clients and by CM from TM (Pro) and from CPs" +
                        "|Fixed Deposit Receipt (FDR) received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Approved Securities Cash Component received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Approved Securities Non-cash component received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Non-Approved Securities received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Value of CC approved Commodities received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Other collaterals received by TM from clients and by CM from TM(Pro) and from CPs" +
                        "|Credit entry in ledger in lieu of EPI for clients / TM Pro" +
                        "|Pool Account for clients / TM Pro" +
                        "|Cash Retained by TM|Bank Guarantee (BG) Retained by TM|Fixed Deposit Receipt (FDR) Retained by TM" +
                        "|Approved Securities Cash Component Retained by TM" +
                        "|Approved Securities Non-cash component Retained by TM" +
                        "|Non-Approved Securities Retained by TM" +
                        "|Value of CC approved Commodities Retained by TM" +
                        "|Other Collaterals Retained by TM" +
                        "|Cash placed with CM" +
                        "|Bank Guarantee (BG) placed with CM" +
                        "|Fixed deposit receipt (FDR) placed with CM" +
                        "|Approved Securities Cash Component placed with CM" +
                        "|Approved Securities Non-cash component placed with CM" +
                        "|Non-Approved Securities placed with CM" +
                        "|Value of CC approved Commodities placed with CM" +
                        "|Other Collaterals placed with CM" +
                        "|Cash Retained with CM" +
                        "|Bank Guarantee (BG) retained with CM" +
                        "|Fixed deposit receipt (FDR) retained with CM" +
                        "|Approved Securities Cash Component retained with CM" +
                        "|Approved Securities Non-cash component retained with CM" +
                        "|Non-Approved Securities retained with CM" +
                        "|Value of CC approved Commodities retained with CM" +
                        "|Other Collaterals Retained with CM" +
                        "|Cash placed with CC" +
                        "|Bank Guarantee (BG) placed with CC" +
                        "|Fixed deposit receipt (FDR) placed with CC" +
                        "|Approved Securities Cash Component placed with CC" +
                        "|Approved Securities Non-cash component placed with CC";

                    Aliase =
                       "CCMCCCODE|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY" +
                        "|CDATE|CCMPANNO|CTMPANNO|CPCODE|CPPAN|PANGIR|CLIENTTYPE|CSEGMENT|CTERMCODE" +
                        "|NLEDBALANCE|NCLEARBALANCE|NPEAKCLEARCREDIT|CLIENTBG|CLIENTFD|NAPRSTOCKCASHCOLL|NAPRSTOCKNONCASHCOLL|NUNAPRSTOCKCOLL|NAPRCOMMODITY|NOTHERCOLL|NEPIAMOUNT|NPOOLVALUE" +
                        "|NCASHRETAINTM|NBGRETAINTM|NFDRRETAINTM|NAPRSTOCKCASHCOLLTM|NAPRSTOCKNONCASHCOLLTM|NUNAPRSTOCKCOLLTM|NAPRCOMMOTM|NOTHCOLLTM" +
                        "|NCASHWITHCM|NBGWITHCM|NFRDWITHCM|NAPRSTOCKCASHCM|NAPRSTOCKNONCASHCM|NUNAPRWITHCM|NVALUEAPPCOMMCM|NOTHWITHCM" +
                        "|NCASHRETAINCM|NBGRETAINCM|NFDRRETAINCM|NAPRSTOCKCASHCOLLCM|NAPRSTOCKNONCASHCOLLCM|NUNAPRSTOCKCOLLCM|NVALUECOMMRETAINCM|NOTHCOLLRETAINCM" +
                        "|NCASHPLACEDWITHCC|NBGWITHCC|NFDRWITHCC|NAPRSTOCKCASHCOLLCC|NAPRSTOCKNONCASHCC";

                    ColumnResize = "80|80|200|80|80|80|80|80|80|80|80|80|100|100|80|100|100|100|100|80|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150|150";


                    // Positions 24 and 25 (CLIENTBG and CLIENTFD) use C here and N in Group,
                    // unlike the N2/Y amount columns around them.
                    Sorting = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";


                    // Positions 4 to 11, Family Code through Sub Family, are hidden. Every column
                    // from Date onward is shown.
                    View = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    break;
                   

                // Sets up 41 columns. Several header pieces end in "|" and the next piece starts
                // without one, so the joins still give one separator each. Some headers keep
                // leading or trailing spaces, such as "Eod Margin " and " Fund Req".
                case "clientfundretained":

                    All =
                        "Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family|" +
                        "Ledger Balance|Clear Led Balance|Fund Available|" +
                        "Peak Clear Credit|App Cash collateral|App Non Cash Collateral|Un App Collateral|EPI Amount|CM/CC Code|Segment Indicator|Pref|Max Pref" +
                        "|Eod Margin |Utilized| Fund Req|Run Fund Req|Sum Fund Req" +
                        "|Clear Balance Retained |Led Balance Retained|Peak Clear Credit Retained|" +
                        "App Cash Coll Retained|App Non Cash Coll Retained|Un App Stock Coll Retained" +
                        "|Client FDR amt|Client BG amt|Repledge Cash Stk val|Repledge Non Cash Stk Val|Client FDR Retained|Client BG Retained" +
                        "|CUSA Stk Value|CUSA Stk Retained value";

                    Aliase =
                        "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY" +
                        "|NLEDBALANCE|NCLEARBALANCE|NFUNDAVAILABLE|NPEAKCLEARCREDIT|NAPRSTOCKCASHCOLL|NAPRSTOCKNONCASHCOLL|" +
                        "NUNAPRSTOCKCOLL|NEPIAMOUNT|CCMCCCODE|CSEGMENT|NPREF|NMAXPREF|NEODMARGIN|NUTILIZED|NFUNDREQ|NRUNFUNDREQ|NSUMFUNDREQ|NCLEARBALRETAINED|NLEDBALRETAINED|" +
                        "NPEAKCREDITRETAINED|NAPRSTOCKCASHRETAINED|NAPRSTOCKNONCASHRETAINED|NUNAPRSTOCKCOLLRETAINED|NFDRAMT|NBGAMT" +
                        "|NREPLEDGECASHSTK|NREPLEDGENONCASHSTK|NFRDRETAINED|NBGRETAINED|NCUSAAMT|NCUSASTKRETAINED";


                    // Pref and Max Pref at positions 21 and 22 use N, not N2.
                    Sorting = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|N|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                    ColumnResize = "80|200|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    View = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Group is Y for the eight balances and collaterals at positions 11 to 18 and
                    // the eleven margin and retained amounts at positions 23 to 33. It is N for
                    // the FDR, BG, repledge and CUSA columns that follow.
                    Group = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N";
                    break;

                // Sets up 27 columns. The Ucc Code header binds to the alias Ctermcode, written in
                // mixed case here, while other cases use CTERMCODE.
                case "totalcashandFDBG":

                    All =
                        "CC Code|Segment Indicator|Cl Cash Amount|Type Of Instrument|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|Relationship Code|Sub Family" +
                        "|Ucc Code|Ledger Bal|Clear Ledger Bal|Fund Available|" +
                        "Peak Clear Credit" +
                        "|EOD Margin|Fund Reqirement|Client Fund to be trf|Deposit as per margin|Run Deposit|Additional Deposit|Fun total deposit|Fund To Transfer";

                    Aliase =
                        "CCMCCCODE|CSEGMENT|NCLCASHAMOUNT|CINSTRUMENTTYPE|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE" +
                        "|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|Ctermcode|NLEDBALANCE|NCLEARBALANCE|NFUNDAVAILABLE|NPEAKCLEARCREDIT" +
                        "|NEODMARGIN|NFUNDREQ|NCLTOTFUNDREQ|NDEPOSITASPERMARGIN|NRUNDEPOSITMARGIN|NDEPOSTINADDITIONAL|NRUNTOTALDEPOSIT|NFINALFUND";

                    ColumnResize = "80|100|100|100|80|200|80|80|80|80|80|80|80|80|80|100|100|100|100|100|100|100|100|100|100|100|100";


                    // Cl Cash Amount at position 3 uses N and Group N, while the twelve amounts
                    // from Ledger Bal onward use N2 and Group Y.
                    Sorting = "C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";


                    View = "Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    break;

                // The header pieces "R" and "elationship Code" join into one "Relationship Code"
                // entry, which keeps 17 headers in line with the 17 aliases.
                case "clfundrequirement":
                    All =
                        "Cm/CC Code|Segment Indicator|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|R" +
                        "elationship Code|Sub Family" +
                        "|EOD Margin|Utilized Margin|Fund Required|Client Fund Req|Repledge Release Stock";

                    Aliase =
                        "CCMCCCODE|CSEGMENT|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE" +
                        "|CRELATIONSHIPCODE|CSUBFAMILY" +
                        "|NEODMARGIN|NUTILIZED|NFUNDREQ|NCLTOTFUNDREQ|nStkrelvalue";

                    Sorting = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";

                    ColumnResize = "80|100|80|200|80|80|80|80|80|80|80|80|100|100|100|100|100";

                    // Only client code and name, the CC code and segment, and the five margin and
                    // fund amounts are shown. The eight client-hierarchy codes are hidden.
                    View = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";
                    break;

                // Sets up 14 columns. Client Code, Client Name and the four balances are visible,
                // and only those four balances have Group Y.
                case "clavailablefund":

                    All =
                       "Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|" +
                       "Relationship Code|Sub Family|Ledger Balance|Clear Ledger Balance|Fund Available|Peak Clear Credit";
                    Aliase =
                        "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE" +
                        "|CRELATIONSHIPCODE|CSUBFAMILY|NLEDBALANCE|NCLEARBALANCE|NFUNDAVAILABLE|NPEAKCLEARCREDIT";

                    Sorting = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2";

                    ColumnResize = "80|200|80|80|80|80|80|80|80|80|100|100|100|100";

                    View = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    Group = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    break;

                // Sets up 14 columns with no column flagged in Group. Pref and Max Pref use N like
                // the clientfundretained layout.
                case "clfundactivate":

                    All =
                        "Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|Team Leader|Introducer Code|" +
                        "Relationship Code|Sub Family" +
                        "|Cm/CC Code|Pref|Max Pref|Segment Indicator";
                    Aliase =
                        "CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMINALCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY" +
                        "|CCMCCCODE|NPREF|NMAXPREF|CSEGMENT";

                    Sorting = "C|C|C|C|C|C|C|C|C|C|C|N|N|C";

                    ColumnResize = "80|200|80|80|80|80|80|80|80|80|80|100|100|100";

                    View = "Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y";
                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;

                // Sets up 15 columns, all visible. Pref uses N2 but has Group N, and Group Y
                // starts at Total Cash Deposit.
                case "exchangecoll":
                    //Report2 Second Grid Details For Seggregation
                    All =
                         "Cm/CC Code|Segment Indicator|Pref|Total Cash Deposit|Client Cash Deposit|Pro Cash Deposit|Total Fd Amount|Client Fd Amount" +
                         "|Pro FD Amount|Total BG Amount|Client BG Amount|Pro BG Amount|Additional Client Cash|Additional  client FD|Additional Client Allocation";

                    Aliase =
                          "CCMCCCODE|CSEGMENT|NPREF|NCASHAMOUNT|NCLCASHAMOUNT|NPROPCASHAMOUNT|NFDAMOUNT|NCLFDAMOUNT|NPROPFDAMOUNT" +
                          "|NBGAMOUNT|NCOVERBGAMOUNT|NPROPBGAMOUNT|NADDCLIENTALCCASH|NADDCLIENTALCFD|NADDCLIENTALC";

                    Sorting = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                    ColumnResize = "80|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                    View = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    Group = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    break;

                // Sets up a nine-column dashboard layout. All columns are visible, and the seven
                // allocation and fund amounts have Group Y.
                case "SegAlloDash":
                    //Dash board

                    All =
                        "CC Code|Segment|Client Previous Allocation|Client Upward Value |Client Downward Value |Total Client Allocation|Pro Total Fund|Allocation from Prop|Net Prop Fund Available";

                    Aliase =
                        "CCMCCCODE|CSEGMENT|NCLIENTPRVALLOCATION|NCLIENTUPWARD|NCLIENTDOWNWARD|NCLIENTALLOCATION|NPROPTOTALFUND|NPROPTOCLIENT|NNETPROPALLOCATION";

                    Sorting = "C|C|N2|N2|N2|N2|N2|N2|N2";

                    ColumnResize = "80|70|90|90|90|90|90|90|90";

                    View = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    Group = "N|N|Y|Y|Y|Y|Y|Y|Y";
                    break;

                // All six strings are character-for-character the same as the Finalall case.
                // Editing one case leaves the other unchanged.
                case "Deallocation":

                    //Report2 Second Grid Details For Seggregation
                    All =
                        "Transaction Date|CM/CC Code|Segment Indicator|CM Pan|TM Pan|Membership Code|FO Clearing Code|CP code|Terminal Code|Account Type" +
                        "|Prev. Allocation|Allocation Amt|Clear Balance|Cash with CC|FDR with CC|Coll With TM|Allocation From PRO" +
                        "|F5|F6|Up  Down Flag|Up Down Sort Flag|EOD Margin|Repledge Cash Coll|Repledge Non Cash Coll|Short Allocation value";

                    Aliase =
                      "CDATE|CCMCCCODE|CSEGMENT|CCMPANNO|CTMPANNO|CMEMBERSHIPCODE|CFUTURESCLEARINGCODE|CPCODE|CTERMCODE|CLIENTTYPE" +
                             "|nPrevAllocation|NALLOCATIONAMOUNT|NLEDCLEARBAL|NCASHCMCC|NFDRBGCMCC|NSTOCKWITHTM|NPROALLOCAMOUNT" +
                             "|F5|F6|NUPDOWNFLAG|NUPDOWNSORTFLAG|nEodMargin|NRepledgecashstk|NRepledgeNONcashstk|nShortAllocation";

                    Sorting = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|N2|N2|N2|N2";

                    ColumnResize = "100|80|100|80|80|100|100|80|80|80|100|100|100|100|100|100|100|20|20|80|80|90|90|90|90";

                    View = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|N|Y|Y|Y|Y";
                    Group = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N";
                    break;
            }
            
            #endregion

            // The SearchBox is disposed as soon as Generate returns. Generate takes the strings in
            // the order All, Aliase, View, ColumnResize, Sorting, Group, which differs from the
            // order the cases assign them, so keep that order if the call changes.
            using (SearchBox sb = new SearchBox())
            {
                sb.Generate(All, Aliase, View, ColumnResize, Sorting, Group, vGridControl, "", false, "", "");
            }
        }

        /// <summary>
        /// Handles the end of ExportExcBankAccBal. The request's UserState chooses between merging
        /// statuses into the grid and saving a zip file.
        /// </summary>
        void mClient_ExportExcBankAccBalCompleted(object sender, FenraTo.MainReportProxy.ExportExcBankAccBalCompletedEventArgs e)
        {
            IsLoading = false;
            // Unsubscribing here means the handler runs once per subscription. If the call is made
            // again after a fresh subscription, the two registrations do not pile up and process
            // the same result twice.
            mClient.ExportExcBankAccBalCompleted -= new EventHandler<FenraTo.MainReportProxy.ExportExcBankAccBalCompletedEventArgs>(mClient_ExportExcBankAccBalCompleted);
            // Nothing below runs unless DeCompressor.ErrorHandle returns true for e.Error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // Convert.ToString turns a null UserState into an empty string, so a request
                // started without state takes the zip-download branch.
                if (Convert.ToString(e.UserState) == "brSEBIInspec2870NSEApi")
                {
                    gridColumnc12.Visible = true;
                    List<ListContainer> IiListBank = new List<ListContainer>();
                    // The result is unpacked as a list of containers. The first container's
                    // ListItem holds the BankrecoSummarySC rows that are merged below.
                    DeCompressor.Execute(e.Result, e.Error, out IiListBank);
                    List<BankrecoSummarySC> mBankListViewer = DeCompressor.Execute<List<BankrecoSummarySC>>(IiListBank[0].ListItem);
                    // The merge changes the same list object the grid is already showing, so
                    // existing rows keep their other fields and only gain a new Status.
                    _BankSum = grdBankAccBal.ItemsSource as List<BankrecoSummarySC>;
                    foreach (BankrecoSummarySC item in mBankListViewer)
                    {

                        // Rows match on CCMCCCODE, CTERMCODE and COLL together. For example, an
                        // incoming row (A, T1, X) copies only its Status onto the first existing
                        // (A, T1, X) row. An incoming (B, T2, Y) with no match is appended as a
                        // whole row.
                        BankrecoSummarySC iMappedItem = _BankSum.Where(x => x.CCMCCCODE == item.CCMCCCODE
                      && x.CTERMCODE == item.CTERMCODE
                      && x.COLL == item.COLL).FirstOrDefault();
                      if(iMappedItem!=null)
                      { iMappedItem.Status = item.Status;} else _BankSum.Add(item);
                       
                    }
                    // The same list is assigned back and then RefreshData is called. A plain
                    // List<T> raises no change notifications, so without the refresh the appended
                    // rows and changed statuses would not appear.
                    grdBankAccBal.ItemsSource = _BankSum;
                    grdBankAccBal.RefreshData();
                    MessageHelper.Show("Please API check the status field in Grid");
                }
                else
                {
                    // This branch treats the result as a zip payload, with ZipStream holding the
                    // bytes and ZipName giving the suggested file name.
                    byte[] bytes = e.Result.ZipStream;

                    SaveFileDialog sfd = new SaveFileDialog();
                    sfd.DefaultExt = "*.zip";
                    sfd.Filter = "All files (*.zip)|*.zip";
                    // The directory is dropped, every ".xml" and ".dat" in the name is removed,
                    // and ".zip" is added. For example, "out/report.xml" becomes "report.zip" and
                    // "data.dat.xml" becomes "data.zip".
                    sfd.DefaultFileName = System.IO.Path.GetFileName(e.Result.ZipName).Replace(".xml", "").Replace(".dat", "") + ".zip";
                    sfd.FilterIndex = 1;
                    // ShowDialog returns a nullable bool. Only an explicit true writes the file,
                    // so cancelling the dialog discards the bytes.
                    if (sfd.ShowDialog() == true)
                    {
                        // The whole payload is written in one call. Closing the writer also closes
                        // the stream returned by OpenFile.
                        System.IO.BinaryWriter writer = new System.IO.BinaryWriter(sfd.OpenFile());
                        writer.Write(bytes);
                        writer.Close();
                        writer = null;

                        ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully ", "Export Completed", MsgBoxBtnType.OkCancel);
                        // Only Ok opens the saved file through DeCompressor.UnZipFileOpen. Cancel
                        // leaves the file on disk unopened.
                        if (result == ErrorWindow.Result.Ok) DeCompressor.UnZipFileOpen(sfd.FileName);
                    }
                }
            }
        }

        /// <summary>
        /// Handles the end of GetFirmMaster. It fills the firm combo and, when tcOption equals
        /// "brSEBIInspec2753", the exchange combo and the three charge lookups from e.ScripExcep.
        /// </summary>
        void mOptionHistory_GetFirmMasterCompleted(object sender, FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs e)
        {

            IsLoading = false;
            // _lstFirm is reset before the error check, so after a failed call the field holds a
            // new empty list rather than an earlier result.
            _lstFirm = new List<GetFirmMaster>();
            mOptionHistory.GetFirmMasterCompleted -= new EventHandler<FenraTo.AddonProxy.GetFirmMasterCompletedEventArgs>(mOptionHistory_GetFirmMasterCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                // The firm combo is filled and fully selected only when Execute reports success
                // for e.Result.
                if (DeCompressor.Execute(e.Result, out _lstFirm, true))
                {
                    cbcFirm.ItemsSource = _lstFirm;
                    cbcFirm.SelectAllItems();
                    if (tcOption.Equals("brSEBIInspec2753"))
                    {
                        List<ListContainer> IiListBank = null;
                        // In e.ScripExcep, container 1 holds the exchange list and container 0
                        // holds the charge codes. The indexes have to follow that order.
                        if (DeCompressor.Execute(e.ScripExcep, out IiListBank))
                        {
                            // The exchange combo both shows and returns the CODE property, and all
                            // exchanges start selected.
                            cbcExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(IiListBank[1].ListItem);
                            cbcExchange.ValueMember = "CODE";
                            cbcExchange.DisplayMember = "CODE";
                            cbcExchange.SelectAllItems();
                            // Each of the three lookups gets the result of its own Execute call on
                            // the same container instead of sharing one list reference. This way,
                            // the NSelect flag set below is tied to that lookup's own list.
                            List<GetExtraCodeMaster> iListOther = DeCompressor.Execute<List<GetExtraCodeMaster>>(IiListBank[0].ListItem);
                            List<GetExtraCodeMaster> iListOther1 = DeCompressor.Execute<List<GetExtraCodeMaster>>(IiListBank[0].ListItem); ;
                            List<GetExtraCodeMaster> iListOther2 = DeCompressor.Execute<List<GetExtraCodeMaster>>(IiListBank[0].ListItem); ;
                            leOtherChrg.ItemsSource = iListOther;
                            leClearChrg.ItemsSource = iListOther1;
                            leTurnChrg.ItemsSource = iListOther2;                           
                          
                            // The other-charge lookup preselects the entry whose trimmed
                            // CHARGECODE equals "*Other*". If there is no such entry, nothing is
                            // selected and Text is left as it was.
                            if (leOtherChrg.ItemsSource != null)
                            {
                                GetExtraCodeMaster iCodeMast=((List<GetExtraCodeMaster>)(leOtherChrg.ItemsSource)).Where(x => x.CHARGECODE.Trim() == "*Other*").FirstOrDefault();
                                if (iCodeMast != null)
                                {
                                    iCodeMast.NSelect = true;
                                    leOtherChrg.Text = iCodeMast.CHARGECODE;
                                }     
                            }
                            // The clearing-charge lookup uses the same pattern as the block above,
                            // with the code "*EXCLRCHG*".
                            if (leClearChrg.ItemsSource != null)
                            {
                                GetExtraCodeMaster iCodeMast1 = ((List<GetExtraCodeMaster>)(leClearChrg.ItemsSource)).Where(x => x.CHARGECODE.Trim() == "*EXCLRCHG*").FirstOrDefault();
                                if (iCodeMast1 != null)
                                {
                                    iCodeMast1.NSelect = true;
                                    leClearChrg.Text = iCodeMast1.CHARGECODE;
                                }     
                            }
                            // The turnover-charge lookup uses the same pattern, with the code
                            // "*Turnover*". When a match is found, its NSelect flag is set and its
                            // untrimmed CHARGECODE goes into Text.
                            if (leTurnChrg.ItemsSource != null)
                            {
                                GetExtraCodeMaster iCodeMast2 = ((List<GetExtraCodeMaster>)(leTurnChrg.ItemsSource)).Where(x => x.CHARGECODE.Trim() == "*Turnover*").FirstOrDefault();
                                if (iCodeMast2 != null)
                                {
                                    iCodeMast2.NSelect = true;
                                    leTurnChrg.Text = iCodeMast2.CHARGECODE;
                                }     
                            }
                           
                        }
                    }

                }

            }
        }
    }
}
