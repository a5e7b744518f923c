/*
 * Runs the Excel export for the transaction book screen, and the OptionType string decides what
 * gets exported. It first writes an option-history entry through a new addon service client for
 * the options that have one. Then it calls ExcelHeaderFunc and picks an export path. Options 824
 * and 576 write pairs of grids to a multi-sheet workbook. Otherwise, when grdTrnBook or
 * grdSebiBrok has data, most options set the class fields lcFieldname, lcColorStyle, lcExcelName,
 * lcExcelSheetName and ContrlFoc, and one shared ExportDataGrid call then reads them. A few
 * options export on their own and are kept out of that shared call, including one that splits the
 * rows into client groups and writes one file per group.
 */
using System.Collections.Generic;
using AppControls;
using TalteTra;
using System;
using System.Windows.Controls;
using System.Linq;
using DevExpress.Xpf.Grid;
using Model;
namespace FenraTo.MainReport.TransactionBook
{
    public partial class TransactionBook
    {

        /// <summary>
        /// Each history check compares OptionType with a different literal, so a click writes at
        /// most one history entry. The export part is a single if/else-if chain, so exactly one of
        /// its paths runs.
        /// </summary>
        private void BtnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            // Each history entry gets a new client from ServiceFactory, which replaces whatever
            // mOptionHistory held before. OptionHistoryAsync is started and not awaited here, so
            // the export goes on straight away. The arguments are a section label, a description
            // of the click and a number.
            if (OptionType.Equals("brMarginPled2892"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - OTP Pledge Status - Excel Click", 2892);
            }
            if (OptionType.Equals("brMarginPled2888"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Margin Pledge Register - Excel Click", 2888);
            }
            if (OptionType.Equals("brMarginPled2899"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - RePledge-Pledge Reconcilation - Excel Click", 2899);
            }
            if (OptionType.Equals("brMarginPled2885"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Pledgor-Repledge Balance - Excel Click", 2885);
            }
            if (OptionType.Equals("brMarginPled2886"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - POA-Pledge Reconcilation - Excel Click", 2886);
            }
            if (OptionType.Equals("brMarginPled2898"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Pledge Details - Pledgor-Repledge Valuation - Excel Click", 2898);
            }
            if (OptionType.Equals("brMainReport2317"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "SEBI Qtrly Release Report - SEBI Qtrly Detail Report - Excel Click", 2490);
            }
            if (OptionType.Equals("brsubcharge2591"))
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Personal Addon II", "Subscription Charges Status - Excel Click", 2591);
            }

            if (OptionType == "brMainReport485")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // This is the only entry that carries run-time data: the dtTransaction date with a
                // two-digit day and month and a four-digit year, separated by slashes.
                mOptionHistory.OptionHistoryAsync("Main Reports", "Transaction Book- Trans.Date:" + dtTransaction.DateTime.ToString("dd/MM/yyyy") + "  -  - Excel Click", 485);
            }
            if (OptionType == "brShareRegis1441")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Share Register ( Demat ) - Normal Register - Excel Click", 1441);
            }
            if (OptionType == "brShareRegis1443")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - NBFC Register - Excel Click", 1443);
            }
            if (OptionType == "brShareRegis1488")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - Notional Pool to Pool Transfer Details - Excel Click", 1443);
            }
            if (OptionType == "brShareRegis1581")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - Pledge Register - Excel Click", 1581);
            }
            if (OptionType == "brShareRegis2198")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("Main Reports", "Shares Register (Demat) - Delivery Request Register - Excel Click", 2198);
            }

            if (OptionType == "brSEBIInspec2620")
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("General Utilites", "SEBI Inspection Reports - Exchange Collateral Details - Excel Click", 2620);
            }
            // This call sits outside the export chain below and comes after the history entry. It
            // runs for every option, even when nothing is exported.
            ExcelHeaderFunc("Excel");



            // Options 824 and 576 are tested before the check for grid content, so they export
            // their own grid pairs even when grdTrnBook and grdSebiBrok are empty.
            if (OptionType.Equals("brDematStock824"))
            {
                // Both lists are built fresh on each click and set back to null after the export,
                // so nothing carries over from an earlier export.
                gridControl = new List<GridControl>();
                ListsheetNames = new List<string>();
                // When the stock grid has no source, both lists stay empty and ExportDataGrids is
                // still called with them.
                if (grdSebiClientStockReport.ItemsSource != null)
                {

                    gridControl.Add(grdSebiClientStockReport);
                    gridControl.Add(grdSebiClientFinanceReport);
                    // The two grids are rebound to _AutoIntSett and _BreakIntSett before export,
                    // so the workbook holds those collections. Sheet names are added in grid
                    // order: Summ for the first grid, Breakup for the second.
                    gridControl[0].ItemsSource = _AutoIntSett;
                    gridControl[1].ItemsSource = _BreakIntSett;
                    ListsheetNames.Add("Summ");
                    ListsheetNames.Add("Breakup");
                }
                // All listed grids go into one workbook named from AutoIntSett, with CEXCHCODE and
                // Cyan passed as the field and color. Any non-blank text it returns is shown next.
                lcStr = ExportToExcel.ExportDataGrids(gridControl, "AutoIntSett", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE", "Cyan", AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Excel", dtTransaction);
                gridControl = null;
                ListsheetNames = null;
            }
            else if (OptionType.Equals("brMISReports576"))
            {
                gridControl = new List<GridControl>();
                ListsheetNames = new List<string>();
                if (grdCashTrp1.ItemsSource != null)
                {

                    gridControl.Add(grdCashTrp1);
                    gridControl.Add(grdCashTrp2);
                    gridControl[0].ItemsSource = grdCashTrp1.ItemsSource;
                    gridControl[1].ItemsSource = grdCashTrp2.ItemsSource;
                    // The sheet names follow the grid order: NetPosi1 for grdCashTrp1 and NetPosi2
                    // for grdCashTrp2.
                    ListsheetNames.Add("NetPosi1");
                    ListsheetNames.Add("NetPosi2");
                }
                lcStr = ExportToExcel.ExportDataGrids(gridControl, "NetPosi", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, "CEXCHCODE", "Cyan", AppResources.XLVersion, 0);
                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Excel", dtTransaction);
                gridControl = null;
                ListsheetNames = null;
            }
            else if (grdTrnBook.ItemsSource != null || grdSebiBrok.ItemsSource != null)
            {
                // The wait cursor is set only on this path, and the arrow cursor is set again at
                // the end of this block.
                this.Cursor = System.Windows.Input.Cursors.Wait;
                _SelectedString = string.Empty;



                // ContrlFoc is cleared on every click. An option that never sets it, such as
                // brShareRegisDemat, therefore passes null to the export and to the message call.
                ContrlFoc = null;
                // Each branch below sets the columns to highlight, their colors, the output file
                // name and the sheet name. Every branch gives the pipe-delimited field and color
                // strings the same number of entries; for example, CCLIENTNAME|CSCRIPNAME with
                // Cyan|Yellow has two of each.
                if (OptionType == "brAddonUtili2892")
                {
                    lcFieldname = "CCLIENTNAME|CSCRIPNAME";
                    lcColorStyle = "Cyan|Yellow";
                    lcExcelName = "OTPPledgeStatus.xml";
                    lcExcelSheetName = "OTP Pledge Status";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brMarginPled2885" || OptionType == "brMarginPled2899")
                {
                    // Options 2885 and 2899 share this one file name and sheet name.
                    lcFieldname = "CCLIENTNAME|CSCRIPNAME";
                    lcColorStyle = "Cyan|Yellow";
                    lcExcelName = "PledgeRePledgeBalance.xml";
                    lcExcelSheetName = "Pledge Re-Pledge Balance";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brMarginPled2886")
                {
                    lcFieldname = "CCLIENTNAME|CSCRIPNAME";
                    lcColorStyle = "Cyan|Yellow";
                    lcExcelName = "POAPledgeReconcilation.xml";
                    lcExcelSheetName = "POA - Pledge Reconcilation";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brclistats2894")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Cyan";
                    lcExcelName = "NAM_Utilization.xml";
                    lcExcelSheetName = "NAM V/s Utilization";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brMainReport485")
                {
                    // This branch and 344 below use the same four colors but differ in the last
                    // highlighted field and the output file.
                    lcFieldname = "CORDERNUMBER|CSELLERTERMINAL|NMARKETRATE|NSELLFINAL_RAT1";
                    lcColorStyle = "Cyan|Peach|Yellow|Pink";
                    lcExcelName = "CombinedTransaction.xml";
                    lcExcelSheetName = "Combined Transaction";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brBrokerageD344")
                {
                    lcFieldname = "CORDERNUMBER|CSELLERTERMINAL|NMARKETRATE|NBROKERAGE";
                    lcColorStyle = "Cyan|Peach|Yellow|Pink";
                    lcExcelName = "TransactionBro.xml";
                    lcExcelSheetName = "Transaction";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brShareRegis1441")//Share Register ( Demat )
                {
                    lcFieldname = "CSCRIPCODE|CRECDEPOSITORY|CRECCLIENTNAME|CBOOKTYPECODE";
                    lcColorStyle = "Yellow|Cyan|Pink|Peach";
                    lcExcelName = "DematReg.xml";
                    lcExcelSheetName = "DematRegi";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brShareRegis1443")
                {
                    lcFieldname = "CSCRIPNAME|CCLIENTNAME|CISINCODE|NGIVQTY";
                    lcColorStyle = "Yellow|Cyan|Pink|Peach";
                    lcExcelName = "NBFCReg.xml";
                    lcExcelSheetName = "NBFCRegi";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brShareRegis1488")
                {
                    lcFieldname = "CSCRIPNAME|CISINCODE|NGIVQTY";
                    lcColorStyle = "Yellow|Cyan|Peach";
                    lcExcelName = "NotionalReg.xml";
                    lcExcelSheetName = "NotionalRegi";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brShareRegis1581")
                {
                    lcFieldname = "CSCRIPNAME|CCLIENTNAME|NGIVQTY";
                    lcColorStyle = "Yellow|Cyan|Peach";
                    lcExcelName = "PledgeReg.xml";
                    lcExcelSheetName = "PledgeReg";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brShareRegis2198")
                {
                    lcFieldname = "CSCRIPNAME|CCLIENTNAME|NGIVQTY";
                    lcColorStyle = "Yellow|Cyan|Peach";
                    lcExcelName = "ShareReg.xml";
                    lcExcelSheetName = "ShareReg";
                    ContrlFoc = dtTransaction;
                }

                else if (OptionType == "brMISReports583")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "TransSummary.xml";
                    lcExcelSheetName = "TranSumm";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brMISReports559")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "MarginMoney.xml";
                    lcExcelSheetName = "MarginMoney";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSpanMargin1154")
                {
                    // Options 1154 and 1156 write the same file and sheet name but highlight
                    // different columns: CCLIENTNAME here, CSCRIPNAME in the next branch.
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "spanconcentration.xml";
                    lcExcelSheetName = "spanconcentration";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSpanMargin1156")
                {
                    lcFieldname = "CSCRIPNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "spanconcentration.xml";
                    lcExcelSheetName = "spanconcentration";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSystemSupp2402")
                {
                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "SystemSupp2402.xml";
                    lcExcelSheetName = "SystemSupp2402";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSystemSupp2859")
                {
                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "brSystemSupp2859.xml";
                    lcExcelSheetName = "brSystemSupp2859";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSystemSupp2403")
                {
                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "RmsFeeverifiication.xml";
                    lcExcelSheetName = "RmsFeeverifiication";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSystemSupp2427")
                {
                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "ClientMarginVerification.xml";
                    lcExcelSheetName = "ClientMarginVerification";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brMISReports1489")
                {
                    lcFieldname = "CCLIENTCODE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "AntiMoney.xml";
                    lcExcelSheetName = "AntiMoney";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brAddonUtili1304" || OptionType.Equals("brAddonUtili1415"))
                {
                    // Options 1304 and 1415 share these settings.
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "MarkPOA.xml";
                    lcExcelSheetName = "MarkPOA";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brDematStock829")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "AutoHold.xml";
                    lcExcelSheetName = "AutoHold";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brVallanWise294")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "InterSettl.xml";
                    lcExcelSheetName = "InterSettl";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brDematStock822")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "DeleteDemat.xml";
                    lcExcelSheetName = "DeleteDemat";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brsubcharge2591")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "SubScr.xml";
                    lcExcelSheetName = "SubScr";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSEBIInspec2620")
                {
                    lcFieldname = "CEXCHANGE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "ExchCollMas.xml";
                    lcExcelSheetName = "ExchColl";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brFirmIncorp2651")
                {
                    lcFieldname = "CSTATE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "StateMast.xml";
                    lcExcelSheetName = "StateMast";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brSEBIInspec2621")
                {
                    lcFieldname = "CCLIENTNAME";
                    lcColorStyle = "Yellow";
                    lcExcelName = "ExchCollMas.xml";
                    lcExcelSheetName = "ExchColl";
                    ContrlFoc = dtTransaction;
                }
                else if (OptionType == "brFirmIncorp2652")
                {
                    lcFieldname = "CSTATE";
                    lcColorStyle = "Yellow";
                    lcExcelName = "StateGST.xml";
                    lcExcelSheetName = "StateGST";
                    // Unlike every other branch, this one passes the grid itself as ContrlFoc
                    // instead of dtTransaction.
                    ContrlFoc = grdTrnBook;
                }
                else if (OptionType == "brMISReports791")
                {                   
                    // Copies the rows in their visible order. Indices run from 0 to
                    // VisibleRowCount - 1, so with 3 visible rows it calls GetRow(0), GetRow(1)
                    // and GetRow(2). The as cast adds null for any row that is not a ModBasketSC.
                    objBasket = new List<ModBasketSC>();
                    for (var i = 0; i <= grdTrnBook.VisibleRowCount - 1; i++)
                    {
                        objBasket.Add(grdTrnBook.GetRow(i) as ModBasketSC);
                    }

                    // Groups the rows by client code, exchange, book type and settlement, and
                    // keeps each group's first row as its representative. For example, rows for
                    // one client on two exchanges in the same settlement give two groups, and so
                    // two files.
                    var xe = from x in objBasket
                             group x by new { x.CCLIENTCODE, x.CEXCHCODE, x.CBOOKTYPE, x.NSETTLEMENT } into d 
                             select d.First();
                    // count goes up only when a file is actually written, and it is added to each
                    // file name. This keeps names distinct when one client has several groups.
                    int count = 0;
                    foreach (var item in xe)
                    {
                        cClient = new List<ModBasketSC>();
                        // Picks every row whose four key fields equal the representative's, which
                        // is the same set of rows that makes up the group.
                        cClient = objBasket.Where(x => x.NSETTLEMENT == item.NSETTLEMENT && x.CEXCHCODE == item.CEXCHCODE &&  x.CBOOKTYPE == item.CBOOKTYPE && x.CCLIENTCODE == item.CCLIENTCODE).ToList();
                        if (OptionType == "brMISReports791")
                        {
                            // The six spec strings describe the same 22 columns by position:
                            // header, width, data type, bound field, visibility and summary flag.
                            // For example, the last entry is Final Net Amount, width 100, type N2,
                            // field FINALNETAMOUNT, visible Y, summary Y. Only the last two
                            // columns are summed. An edit to one string needs the matching entry
                            // in the other five.
                            lcFieldHeader = "Exch. Code|BookType|Settlement #|Tran. Date|Client Code|Client Name|Order No.|Trade No.|Scrip Code|Scrip Name|Strike Code|Symbol|Buy Qty.|Sell Qty.|Min. Market|Max. Market|Final Market Rate|Final Net Rate|Brokerage|STT. Amount|Final Market Amount|Final Net Amount";
                            lnColumnWidth = "60|85|85|85|100|200|80|80|100|200|100|70|80|80|80|80|95|95|85|70|100|100"; //Column size , Divided by "|" pipe delimiter
                            lcDataType = "C|C|N|D|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N4|N4|N|N2|N2"; //pram name C-Char,D-Date,N-Numeric,N3-Numeric (3 digit decimal)
                            lcFieldName = "CEXCHCODE|CBOOKTYPE|NSETTLEMENT|DDTOFTRAN|CCLIENTCODE|CCLIENTNAME|COREDERNUMBER|CTRADENUMBER|CSCRIPCODE|CSCRIPNAME|CSTKCODE|CSYMBOL|NBUYQTY|NSELLQTY|NMINMARKET|NMAXMARKET|NFINALMARKETRATE|NFINALNETRATE|NBROKERAGE|STTAMT|FINALMARKETAMOUNT|FINALNETAMOUNT";
                            lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y"; //Two Vaule Y-Column visible, N - Column Hidden
                            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y"; // Two Vaule Y-Column summary, N - No summary
                        }

                        // The generated grid gets the same columns on every pass of the loop and
                        // is then bound to the current group's rows.
                        mGridGenrater.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mGridGenrater.GridControl);
                        mGridGenrater.GridControl.ItemsSource = cClient;
                        // If a group shows no rows, the message appears and the method returns at
                        // once. Later groups are then not exported, and the shared export below
                        // does not run.
                        if (mGridGenrater.GridControl.VisibleRowCount > 0)
                        {
                            count++;
                            // The header is pipe-delimited. It holds the financial year and the
                            // transaction date, then the client code and name taken from the
                            // group's first row.
                            sRepHdr = "Basket Trading Details for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date: " + dtTransaction.DateTime.ToString("dd/MM/yyyy") + "|";
                            sRepHdr = sRepHdr + "Client Code = " + item.CCLIENTCODE + " Client Name = " + item.CCLIENTNAME;
                            lcFieldname = "CSCRIPNAME|CCLIENTNAME|FINALNETAMOUNT";
                            lcColorStyle = "Yellow|Cyan|Peach";
                            lcExcelName = "Basket";
                            lcExcelSheetName = "Basket";
                            ContrlFoc = dtTransaction;
                            // Each group gets its own file. For example, client code C1 as the
                            // first exported group gives BasketC11.xml with sheet BasketC1. lcStr
                            // keeps only the text returned by the last group's export, for the
                            // message below.
                            lcStr = ExportToExcel.ExportDataGrid(mGridGenrater.GridControl, lcExcelName + item.CCLIENTCODE + count + ".xml", lcExcelSheetName + item.CCLIENTCODE, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, ContrlFoc);
                        }
                        else
                        {
                            MessageHelper.Show("No records found for Export to Excel", "Export to Excel", dtTransaction);
                            return;
                        }
                    }
                }
                else if (OptionType == "brMainReport2317")
                {
                    // Four grids go into one SEBIQtrly workbook. grdTrnBook keeps the rows it
                    // already shows, while the other three are rebound to the prepared
                    // collections. Sheet names are added in the same order as the grids.
                    gridControl = new List<GridControl>();
                    ListsheetNames = new List<string>();
                    if (grdTrnBook.ItemsSource != null)
                    {
                        gridControl.Add(grdTrnBook);
                        gridControl.Add(grdFlushOutClient);
                        gridControl.Add(grdSebiClientStockReport);
                        gridControl.Add(grdSebiClientFinanceReport);
                        gridControl[1].ItemsSource = _SebiFlushClient;
                        gridControl[2].ItemsSource = _SebiFlushClientStock;
                        gridControl[3].ItemsSource = _ModSebliFinanceReport;
                        ListsheetNames.Add("Sebi Quaterly Release Report");
                        ListsheetNames.Add("Sebi Qtrly - Clientwise");
                        ListsheetNames.Add("Sebi Qtrly - Stockwise");
                        ListsheetNames.Add("Sebi Qtrly - Finance Report");
                    }
                    // Empty strings are passed for the highlight field, color and version
                    // arguments, and the returned text is not stored in lcStr.
                    ExportToExcel.ExportDataGrids(gridControl, "SEBIQtrly", ListsheetNames, sRepHdr, CurrentCompany.Telnofen, string.Empty, string.Empty, string.Empty, 0);
                    gridControl = null;
                    ListsheetNames = null;
                }
                else if (OptionType == "brShareRegisDemat")
                {
                    // Sets the same names and highlights as 2198 but does not set ContrlFoc, so it
                    // stays null. The shared export below then writes grdTrnBook.
                    lcFieldname = "CSCRIPNAME|CCLIENTNAME|NGIVQTY";
                    lcColorStyle = "Yellow|Cyan|Peach";
                    lcExcelName = "ShareReg.xml";
                    lcExcelSheetName = "ShareReg";
                }
                else if (OptionType == "brBrokerageD2788")
                {

                    // This is the only path that writes grdSebiBrok, which is why the outer check
                    // also accepts a populated grdSebiBrok when grdTrnBook is empty. Only the file
                    // and sheet names are set here.
                    lcExcelName = "ZeroBrokerage.xml";
                    lcExcelSheetName = "ZeroBrokerage";
                    lcStr = ExportToExcel.ExportDataGrid(grdSebiBrok, lcExcelName, lcExcelSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, ContrlFoc);
                }
                // Options that already exported above are left out here, so their data is not
                // written twice. Every other option writes grdTrnBook with whatever the class
                // fields hold at this point, including an option that matched no branch above.
                if (OptionType != "brBrokerageD2788" && OptionType != "brMISReports791" && OptionType != "brMISReports791~" && OptionType != "brMainReport2317" && OptionType != "brDematStock824")
                    lcStr = ExportToExcel.ExportDataGrid(grdTrnBook, lcExcelName, lcExcelSheetName, sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, ContrlFoc);

                // Non-blank text returned by the export is shown, with ContrlFoc passed along;
                // ContrlFoc is null for options that never set it.
                if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Excel", ContrlFoc);
                this.Cursor = System.Windows.Input.Cursors.Arrow;
            }
            else MessageHelper.Show("No records found for Export to Excel", "Export to Excel", dtTransaction);
        }
    }
}
