/*
 * Sets up a browse window and the grid columns for tables of turnover, brokerage and collateral
 * figures, and copies a chosen client's codes into the account controls. BrowseClick creates a
 * SearchBox, titles and opens it, builds a service client and starts one of two asynchronous
 * queries, chosen by OptionName; completion handlers take the results. GenerateBrowseWindow picks
 * column layouts by the same OptionName and hands them to mGridGenrater. SetControlAccCounter
 * finds a client in _listClients by counter, fills the account controls and then calls
 * RefreshAction. The methods share OptionName, _Turnover, mClient, mBROWGenrater and the
 * IsBrowseClick and IsLoading flags.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Grid;
using FenraTo.QueryDataProxy;
using AppControls;
using DevExpress.Xpf.Core;
using Model;




namespace FenraTo.QuanevoData.ClientwiseDetails {
    public partial class Turnoverdetails : BaseControl {
        #region COMMON PART

        /// <summary>
        /// Puts the client's OOWNCODE into the account combo text and its FIBSACCT into the account
        /// text box; the argument is dereferenced with no check, so null throws.
        /// </summary>
        private void SetClientcode(getClientlisttable _ClientCode) {
            cboAccount.Text = _ClientCode.OOWNCODE;
            ctxtAccount.Text = _ClientCode.FIBSACCT;
        }

        /// <summary>
        /// Only the Browse button follows the argument; Go, Code, Counter, Name, CGroup, Print and
        /// PrintGrid all take their state from the IsOKClick field. So EnableButtons(true) leaves
        /// those seven at whatever IsOKClick currently holds.
        /// </summary>
        private void EnableButtons(bool IsTrue) {
            myActionCtrl.EnableButton(ButtonType.Browse, IsTrue);
            myActionCtrl.EnableButton(ButtonType.Go, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Code, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Counter, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Name, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.CGroup, IsOKClick);
            myActionCtrl.EnableButton(ButtonType.Print, IsOKClick);

            myActionCtrl.EnableButton(ButtonType.PrintGrid, IsOKClick);
        }
        /// <summary>
        /// Finds the client whose NCOUNTER equals the record number and selects it. A null or empty
        /// _listClients, or no match, returns without changing the controls or calling
        /// RefreshAction.
        /// </summary>
        private void SetControlAccCounter(int _currRecord) {
            if (_listClients != null)
                if (_listClients.Count > 0) {
                    // With duplicate counters the first match in list order wins; for counters 1,
                    // 3, 3 and _currRecord 3, the first entry with 3 is used.
                    List<getClientlisttable> _list = _listClients.Where(i => i.NCOUNTER == _currRecord).ToList();
                    if (_list.Count > 0) {
                        SetClientcode(_list[0]);
                        // RefreshAction runs only after both account controls hold the new
                        // client's codes.
                        RefreshAction();
                    }
                }
        }
        
        
        /// <summary>
        /// Titles the browse window; its rows come from the browse call below.
        /// </summary>
        private void GridBrowseWindow() {
            // The title is built from TitleHint, so a hint of "Turnover" gives "Turnover - Browse
            // Window".
            mBROWGenrater.SearchTitle = string.Format("{0} - Browse Window", this.TitleHint);
        }

        /// <summary>
        /// Starts a browse. The query runs asynchronously, so this method returns before any rows
        /// exist, and the completion handler wired below receives them.
        /// </summary>
        private void BrowseClick() {
            // A fresh SearchBox is created on every click, so settings applied to an earlier one
            // do not carry over.
            mBROWGenrater = new SearchBox();
            IsBrowseClick = true;
            // SearchTitle is assigned before Open is called.
            GridBrowseWindow();
            mBROWGenrater.Open(true);

            // These grid and placement settings are applied after Open(true).
            mBROWGenrater.GridView.ShowGroupPanel = false;
            mBROWGenrater.KeepPosition = false;
            mBROWGenrater.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            mBROWGenrater.VerticalAlignment = System.Windows.VerticalAlignment.Center;
            mClient = ServiceFactory.CreateQuanevoDataClient();

            // The _Turnover fields assigned below come after this call. Those values are therefore
            // the ones sent with the request, whatever this call left in them.
            GetTurnoversParam();
            // Only brVyajBadlaS2680 uses the Sebimtfclientreport query, with tnAngleselection 2.
            // Every other option uses getClientTurnplusbrok. Both branches clear tcClientFilter
            // and pass "Brow".
            if (OptionName.Equals("brVyajBadlaS2680")) {
                _Turnover.tnAngleselection = 2;
                _Turnover.tcClientFilter = string.Empty;
                
                // The handler is attached before the Async call so the completion event has a
                // subscriber when it is raised.
                mClient.SebimtfclientreportCompleted += new EventHandler<SebimtfclientreportCompletedEventArgs>(mClient_SebimtfclientreportCompleted);
                mClient.SebimtfclientreportAsync(_Turnover, "Brow");
            }
            else {
                mClient.getClientTurnplusbrokCompleted += new EventHandler<getClientTurnplusbrokCompletedEventArgs>(mClient_getClientTurnplusbrokCompleted);
                _Turnover.tcClientFilter = string.Empty;
                mClient.getClientTurnplusbrokAsync(_Turnover, "Brow");
            }

            // IsLoading is set only after the request has been started, while the data is still on
            // its way.
            IsLoading = true;
        }

        /// <summary>
        /// Describes each grid with six parallel pipe-separated strings: header, alignment code,
        /// bound field name, width, read-only flag and filter flag. The n-th entry of each string
        /// belongs to the n-th column. mGridGenrater.Generate turns them into columns on the given
        /// grid table.
        /// </summary>
        private void GenerateBrowseWindow() {
            // All six start empty. An OptionName that matches no branch therefore sends six empty
            // strings to Generate for grdTurnover.
            string ttHead = string.Empty;
            string ttWidth = string.Empty;
            string ttAlignment = string.Empty;
            string ttCols = string.Empty;
            string ttFilter = string.Empty;
            string ttReadOnly = string.Empty;

            // These two options share the alignment codes, field names and filter flags. Widths
            // and read-only flags are set per option, and brStockExcha175 replaces the header
            // list.
            if (OptionName == "brClientWise208" || OptionName == "brStockExcha175") {
                ttHead = "Exch.|Book Type Code|Book Type |Settlement|Trans. Date|Product Code|Product Name|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|" +
                         "Terminal Code|Sub Family|Dealer Code|TL. Code|Intro. Code|Relationship Code|Jobb. Turnover|Jobb. Brokerage|Jobbing %|Jobb. Refund|Jobb. Net Brok.|Jobb. Net %|" +
                         "Del. Turnover|Del. Brok.|Delivery %|Del. Refund|Del. Net Brok.|Del. Net %|Fut. Turnover|Fut. Brok.|Future %|Fut. Refund|Fut. Net Brok.|Fut. Net %|Opt. Turnover|" +
                         "Opt. Brok.|Option %|Opt. Refund|Opt. Net Brok.|Opt. Net %|Curr. Fut. Turn.|Curr. Fut. Brok.|Curr. Fut. %|Curr. Fut. Ref.|Curr. Fut. Net Brok.|Curr. Net Fut. %|" +
                         "Curr. Opt. Turn.|Curr. Opt. Brok.|Curr. Opt. %|Curr. Opt. Ref.|Curr. Opt. Net Brok.|Curr. Net Opt.%|Tot. Turn.|Brokerage|Total %|Refund|Incl. Brok.|" +
                         "Net Brok.|Tot. Net %|Excercised|Curr. Excercised|Assign1|Curr.Assigned|" +
                         "Cash Buy Vol|Cash Sell Vol|Fut. Buy Vol|Fut. Sell Vol|Opt. Buy Vol|Opt. Sell Vol|Cur. Fut. Buy Vol|Cur. Fut. Sell Vol|Cur. Opt. Buy Vol|Cur. Opt. Sell Vol";

                ttAlignment = "C|C|C|N|D|N|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                ttCols = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NPRODUCTCODE|CPRODUCTDESCRIPTION|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILYCODE|CSUBGROUPCODE|" +
                         "CTERMINALCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|NJOBVOL|NJOBBROK|NJOBPER|NJOBREFUND|NJOBNETBROK|NNETJOBPER|NDELVOL|NDELBROK|NDELPER|" +
                         "NDELREFUND|NDELNETBROK|NNETDELPER|NFUTVOL|NFUTBROK|NFUTPER|NFUTREFUND|NFUTNETBROK|NNETFUTPER|NOPTVOL|NOPTBROK|NOPTPER|NOPTREFUND|NOPTNETBROK|NNETOPTPER|NCURFUTVOL|" +
                         "NCURFUTBROK|NCURFUTPER|NCURFUTREFUND|NCURFUTNETBROK|NNETCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTPER|NCUROPTREFUND|NCUROPTNETBROK|NNETCUROPTPER|NTOTALVOL|NBROKERAGE|NTOTPER|" +
                         "NREFUND|NINCLBROK|NNETBROKERAGE|NNETTOTPER|NEXOPTVOL|NCUREXOPTVOL|NEXOPTVOL1|NCURASOPTVOL|NCASHBUYVOL|NCASHSALEVOL|NFUTBUYVOL|NFUTSELLVOL|NOPTBUYVOL|NOPTSELLVOL|NCURFUTBUYVOL|" +
                         "NCURFUTSELLVOL|NCUROPTBUYVOL|NCUROPTSELLVOL";
                
                if (OptionName == "brClientWise208") {
                    ttWidth = "60|70|90|95|90|60|100|100|200|80|80|80|80|80|80|80|80|80|90|90|80|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|90|80|90|80|90|90|100|90|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";

                    ttReadOnly = "Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                else if (OptionName == "brStockExcha175") {
                    // Overwrites the header list assigned just above. It differs in the 19th
                    // header, which reads "Cash Turnover" instead of "Jobb. Turnover", so the same
                    // NJOBVOL field gets a different caption.
                    ttHead = "Exch.|Book Type Code|Book Type |Settlement|Trans. Date|Product Code|Product Name|Client Code|Client Name|Branch Code|Family Code|Sub Group Code|" +
                             "Terminal Code|Sub Family|Dealer Code|TL. Code|Intro. Code|Relationship Code|Cash Turnover|Jobb. Brokerage|Jobbing %|Jobb. Refund|Jobb. Net Brok.|Jobb. Net %|" +
                             "Del. Turnover|Del. Brok.|Delivery %|Del. Refund|Del. Net Brok.|Del. Net %|Fut. Turnover|Fut. Brok.|Future %|Fut. Refund|Fut. Net Brok.|Fut. Net %|Opt. Turnover|" +
                             "Opt. Brok.|Option %|Opt. Refund|Opt. Net Brok.|Opt. Net %|Curr. Fut. Turn.|Curr. Fut. Brok.|Curr. Fut. %|Curr. Fut. Ref.|Curr. Fut. Net Brok.|Curr. Net Fut. %|" +
                             "Curr. Opt. Turn.|Curr. Opt. Brok.|Curr. Opt. %|Curr. Opt. Ref.|Curr. Opt. Net Brok.|Curr. Net Opt.%|Tot. Turn.|Brokerage|Total %|Refund|Incl. Brok.|" +
                             "Net Brok.|Tot. Net %|Excercised|Curr. Excercised|Assign1|Curr.Assigned|Cash Buy Vol|Cash Sell Vol|Fut. Buy Vol|Fut. Sell Vol|Opt. Buy Vol|Opt. Sell Vol|Cur. Fut. Buy Vol|" +
                             "Cur. Fut. Sell Vol|Cur. Opt. Buy Vol|Cur. Opt. Sell Vol";

                    // The amount and percentage columns get width 115 here, where brClientWise208
                    // uses 80 to 100.
                    ttWidth = "60|70|90|95|90|60|100|100|200|80|80|80|80|80|80|80|80|80|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|115|90|90|90|90|90|90|90|90|90|90";

                    ttReadOnly = "Y|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }

                // Assigned after the inner branch, so both options get the same filter flags: Y
                // for the amount columns, N for the leading code columns and the trailing volume
                // columns.
                ttFilter = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
            }
            else if (OptionName == "brScripWiseD265") {
                ttHead = "Exch.|Book Type Code|Book Type |Settlement|Trans. Date|Product Code|Product Name|Scrip Code|Scrip Name|Jobb. Turnover|Jobb. Brokerage|Jobbing %|Jobb. Refund|" +
                         "Jobb. Net Brok.|Jobb. Net %|Del. Turnover|Del. Brok.|Delivery %|Del. Refund|Del. Net Brok.|Del. Net %|Fut. Turnover|Fut. Brok.|Future %|Fut. Refund|Fut. Net Brok.|" +
                         "Fut. Net %|Opt. Turnover|Opt. Brok.|Option %|Opt. Refund|Opt. Net Brok.|Opt. Net %|Curr. Fut. Turn.|Curr. Fut. Brok.|Curr. Fut. %|Curr. Fut. Ref.|Curr. Fut. Net Brok.|" +
                         "Curr. Net Fut. %|Curr. Opt. Turn.|Curr. Opt. Brok.|Curr. Opt. %|Curr. Opt. Ref.|Curr. Opt. Net Brok.|Curr. Net Opt.%|Tot. Turn.|Brokerage|Total %|Refund|Incl. Brok.|Net Brok.|" +
                         "Tot. Net %|Cash Buy Vol|Cash Sell Vol|Fut. Buy Vol|Fut. Sell Vol|Opt. Buy Vol|Opt. Sell Vol|Cur. Fut. Buy Vol|Cur. Fut. Sell Vol|Cur. Opt. Buy Vol|Cur. Opt. Sell Vol";

                ttAlignment = "C|C|C|N|D|N|C|C|C|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N4|N2|N2|N2|N4|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";

                ttCols = "CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|DTRANSACTIONDATE|NPRODUCTCODE|CPRODUCTDESCRIPTION|CCLIENTCODE|CCLIENTNAME|NJOBVOL|NJOBBROK|NJOBPER|NJOBREFUND|NJOBNETBROK|" +
                         "NNETJOBPER|NDELVOL|NDELBROK|NDELPER|NDELREFUND|NDELNETBROK|NNETDELPER|NFUTVOL|NFUTBROK|NFUTPER|NFUTREFUND|NFUTNETBROK|NNETFUTPER|NOPTVOL|NOPTBROK|NOPTPER|NOPTREFUND|" +
                         "NOPTNETBROK|NNETOPTPER|NCURFUTVOL|NCURFUTBROK|NCURFUTPER|NCURFUTREFUND|NCURFUTNETBROK|NNETCURFUTPER|NCUROPTVOL|NCUROPTBROK|NCUROPTPER|NCUROPTREFUND|NCUROPTNETBROK|" +
                         "NNETCUROPTPER|NTOTALVOL|NBROKERAGE|NTOTPER|NREFUND|NINCLBROK|NNETBROKERAGE|NNETTOTPER|NCASHBUYVOL|NCASHSALEVOL|NFUTBUYVOL|NFUTSELLVOL|NOPTBUYVOL|NOPTSELLVOL|" +
                         "NCURFUTBUYVOL|NCURFUTSELLVOL|NCUROPTBUYVOL|NCUROPTSELLVOL";

                ttWidth = "60|70|90|95|90|60|100|100|200|90|90|80|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|90|80|90|80|80|90|100|80|90|80|90|90|100|90|100|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                ttReadOnly = "Y|N|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
                ttFilter = "N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";


            }
            else if (OptionName == "brCglobal1469") {
                // Worked column: the 14th entry of each string is "Qty.", "N0", "NQUANTITY", width
                // 90, read-only "Y" and filter "Y". The 17th, "Amount"/NAMOUNT, is the only other
                // column with filter "Y".
                ttHead = "Tran. Date|Client Code|Scrip Code|Scrip Name|/Price|O/T|Exch|Book Type|Book Type Code|Settlement|Description|*|B/S|Qty.|Market|Rate|Amount|Running Balance|" +
                         "Indicator|Descip. Type|Descip 1|Descip 2|Descip 3|Descip 4";

                ttAlignment = "D|C|C|C|N4|C|C|C|C|N|C|C|C|N0|N4|N4|N2|N2|N|N|C|C|C|C";
                ttCols = "DTRANSACTIONDATE|CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|COPTIONTYPE|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NVALLAN|CDESCRIPTION|CSPECIALIND|CBUYSELL|NQUANTITY|NMARKETRATE|" +
                         "NFINAL_RAT1|NAMOUNT|NRUNNINGBALANCE|NINDICATOR|NDESCRIPTTYPE|CDESCRIPT1|CDESCRIPT2|CDESCRIPT3|CDESCRIPT4";

                ttWidth = "80|90|90|130|80|35|60|90|60|80|200|30|30|90|90|90|90|90|80|80|80|80|80|80";
                ttReadOnly = "Y|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                ttFilter = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|Y|N|N|N|N|N|N|N";
            }

            else if (OptionName == "brVyajBadlaS2680") {
                // This option fills four separate grid tables instead of grdTurnover. The same six
                // variables are reused for each table, so every set must go to Generate before the
                // next set is assigned over it.
                ttHead = "Client Code|Client Name|Br. Code|Over due SOA(A)|Collateral(B)|T-1 Positions(C)|Margin Balance(D)|Funded Stocks(E)|Funded Stocks - MTM(F)|T day Selling Positions (G)|" +
                         "Gross Exposure|Utilization|Gross Exposure=A+C+D+G-(B+F)|Comfort Percentage|Comfort Value(H)|MTF Ledger Bal(I)|Other Ledger Bal(J)|Var Margin(K)|Shortfall Amount((K-B)-(E-I))|SEBI MTF Collateral B Val";

                ttAlignment = "C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                ttCols = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NFINALBALANCE|NSEBIMTFCOLLATERAL|NT1POSITION|NFOMARGIN|NFUNDEDSTOCKS|NSEBIMTFMTM|NSELLVAL|NACTGROSSEXPOSURE|NTLESS1POSITION|NNETEXPOSURE|NCOMFORTPER|NCOMFORTVALUE|NMTFBALANCE|NOTHERBALANCE|NVARMARGIN|NSHORTFALLAMT|NSEBIMTFCOLLATBVAL";
                ttWidth = "100|160|80|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|100|90";
                ttReadOnly = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                ttFilter = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                //SEBI MTF Collateral
                mGridGenrater.Generate(ttHead, ttCols, ttReadOnly, ttWidth, ttAlignment, ttFilter, grdtblSebimtf);

                // Second layout, for grdtblFundedstkmtm. Its "*" column binds NTTIMES with width
                // 50.
                ttHead = "Client Code|Scrip Code|Scrip Name|Market Rate|Val. Factor|ELM Rate|*|Market Valuation|To Deliver|O/s Stock|SEBI MTF Demat Cost|SEBI Mtf MTM|Var Margin";
                ttAlignment = "C|C|C|N2|N4|N4|N|N2|N|N|N2|N2|N2";
                ttCols = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NVALFACTOR|NELMRATE|NTTIMES|NSEBIMTFMARKETVALUE|NSEBIMTFTODEL|NOSSTOCK|NSEBIMTFDEMATCOST|NSEBIMTFMTM|NVARMARGIN";
                ttWidth = "100|100|160|90|90|90|50|90|90|90|90|90|90";
                ttReadOnly = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                ttFilter = "N|N|N|N|N|N|N|N|N|N|N|N|N";

                //Funded Stocks - MTM
                mGridGenrater.Generate(ttHead, ttCols, ttReadOnly, ttWidth, ttAlignment, ttFilter, grdtblFundedstkmtm);

                // Third layout, for grdtblCollateral. It reuses the CCLIENTCODE, CSCRIPCODE and
                // CSCRIPNAME fields that lead the other tables.
                ttHead = "Client Code|Scrip Code|Scrip Name|Market Rate|Val. Factor|EML Rate|Personal Val. Factor|SEBI MTF Collateral Qty.|SEBI MTF Collateral|SEBI MTF Collateral B Val";
                ttAlignment = "C|C|C|N4|N4|N|N|N|N2|N2";
                ttCols = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|NVALFACTOR|NELMRATE|NPERSONALVALFACTOR|NSEBIMTFCOLLATQTY|NSEBIMTFCOLLATERAL|NSEBIMTFCOLLATBVAL";
                ttWidth = "100|100|160|90|90|90|90|90|90|90";
                ttReadOnly = "N|Y|Y|Y|Y|Y|Y|Y|Y|N";
                ttFilter = "N|N|N|N|N|N|N|N|N|N";

                //SEBI MTF Collateral B
                mGridGenrater.Generate(ttHead, ttCols, ttReadOnly, ttWidth, ttAlignment, ttFilter, grdtblCollateral);


                // Fourth layout, for grdtblTdaysell. Its filter flags are Y only on the five
                // quantity and amount columns.
                ttHead = "Client Code|Scrip Code|Scrip Name|Sale Qty.|Sales Amount|Buy Qty|Bought Amount|Release Margin";
                ttAlignment = "C|C|C|N|N2|N2|N2|N2";
                ttCols = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NQUANTITY|NSELLVAL|NBUYQUANTITY|NBUYVAL|NRELEASEMARGIN";
                ttWidth = "70|65|160|75|80|75|80|85";
                ttReadOnly = "N|Y|Y|Y|Y|Y|Y|Y";
                ttFilter = "N|N|N|Y|Y|Y|Y|Y";

                //T day Selling Positions
                mGridGenrater.Generate(ttHead, ttCols, ttReadOnly, ttWidth, ttAlignment, ttFilter, grdtblTdaysell);


            }



            // brVyajBadlaS2680 has already generated its own four grids above, so only the other
            // options, including unmatched ones, build grdTurnover here.
            if (OptionName != "brVyajBadlaS2680") {
                mGridGenrater.Generate(ttHead, ttCols, ttReadOnly, ttWidth, ttAlignment, ttFilter, grdTurnover);

                // The COPTIONTYPE column exists only after Generate has run, so the template is
                // set here, and only for brCglobal1469. The "as" cast gives null if the resource
                // is not a ControlTemplate. An absent key also gives null, which assigns no
                // template.
                if (OptionName.Equals("brCglobal1469"))
                    grdTurnover.Columns["COPTIONTYPE"].DisplayTemplate = this.Resources["OpnTypColumnTemplate1"] as System.Windows.Controls.ControlTemplate;
            }
        }

        #endregion
    }
}
