/*
 * Exports the report grid for the screen's active option, held in tcOption, to Excel.
 * BtnBasic_ExcelClick branches on that option to pick the grid, the two-part header, the
 * footer-sum columns, the colours, the template name and the filter key, and it logs the click
 * through an add-on history service. Most single-grid options only set these values and share one
 * ExportDataGrid call at the end. Multi-grid options build parallel grid and caption lists and
 * call ExportDataGrids themselves. Three SEBI options ask for Xls or Csv, and the Csv path
 * downloads a zip through DownloadEngine, whose completion handler offers to unzip and open it.
 */
using AppControls;
using System;
using System.Collections.Generic;
using System.IO;
using System.ServiceModel;
using System.Windows;
using System.Windows.Input;
using System.Windows.Threading;
using System.Data.OleDb;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Printing;
using DevExpress.XtraPrinting;
using DevExpress.Xpf.Editors;
using System.Windows.Markup;
using DevExpress.Xpf.Editors.Settings;
using System.Windows.Controls;
using System.IO.Compression;
using DevExpress.Xpf.Bars;
using Dxe = DevExpress.Xpf.Editors;
using TalteTra;
using Model;


namespace FenraTo.MainReport
{
    /// <summary>
    /// Interaction logic for BankRecoSummary.xaml
    /// </summary>
    public partial class BankRecoSummary : BaseControl
    {

        /// <summary>
        /// Runs on the Excel button. Each branch fills the local variables below, and the shared
        /// export near the end reads them. Options listed in the exclusion test before that call
        /// export or download inside their own branch.
        /// </summary>
        private void BtnBasic_ExcelClick()
        {
            // The wait cursor stays until the Arrow reset at the end of the method.
            Cursor = Cursors.Wait;
            // These start empty or null. A branch fills only the values its export path uses.
            GridControl gc = null;
            string rpHead = string.Empty;
            string footerSum = string.Empty;
            string filterCols = string.Empty;
            string gColor = string.Empty;
            string exportType = string.Empty;


            // Only the branches that call the exporter themselves, plus the shared call at the
            // end, assign this.
            string strMessage;
            // A new history client is created and its completion handler attached on every click.
            // OptionHistoryAsync only starts the logging call, so the export does not wait for it.
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);

            // string.Equals is an ordinal, case-sensitive comparison, so tcOption must match these
            // option keys exactly.
            if (tcOption.Equals("brbankreco1675"))
            {
                gc = grdBankRecoSum;
                // In a custom format string, "/" becomes the current culture's date separator. Day
                // and month are always two digits and the year four.
                string reconDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                // The "|" splits the header into two parts for the exporter. This branch uses
                // PreFinancialYear, while every other branch uses CurrentCompany.FinancialYear.
                rpHead = "Bank Reconciliation Summary Statement for the Financial Year : " + PreFinancialYear + "|Bank Reconciliation As On Date: " + reconDate;

                // Both strings hold four "|"-separated entries, and this is the only branch with
                // more than one footer column.
                footerSum = "CBANKNAME|NOURBALANCE|NPAYAMOUNT|NRECAMOUNT"; gColor = "Yellow|Cyan|Pink|Peach";
                exportType = "BankSum.xml"; filterCols = "Banksum";

                // The history call starts here, before the grid is exported by the shared call at
                // the end of the method.
                mOptionHistory.OptionHistoryAsync("MainReport", "Bank Reconciliation - Reconcilation Summary - Excel Click, Bank Reconciliation As On Date: " + reconDate, (int)AddonControl.brbankreco1675);
            }
            else if (tcOption.Equals("brSEBIInspec2623"))
            {
                // Each SEBI inspection branch sets a different grid but reads the same dtxtRecon
                // date as the bank reconciliation branch.
                gc = grdOwenPurp;
                string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Funds For Own Purpose for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "SebiInFundP.xml"; filterCols = "SebiInFundP";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Funds For Own Purpose - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2623);
            }
            else if (tcOption.Equals("brSEBIInspec2624"))
            {
                gc = grdMatgPurp;
                string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Funds For Margin Purpose for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "FundMarg.xml"; filterCols = "FundMarg";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Funds For Margin Purpose - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2624);

            }
            else if (tcOption.Equals("brSEBIInspec2634"))
            {
                gc = grdFundForPropPur;
                string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Funds For Proprietary Purpose for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "FundProp.xml"; filterCols = "FundProp";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Funds For Proprietary Purpose - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2634);

            }
            else if (tcOption.Equals("brFirmBroker2729") || tcOption.Equals("brBranchHOBr2734"))
            {
                // Both options share the grid, header, template and filter key. Only the history
                // text and the AddonControl value differ.
                gc = grdDailyAny;
                // The header date comes from dtxtStart here, but the shared export still passes
                // dtxtRecon as its last argument.
                string transDate = dtxtStart.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Daily Analysis the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "Dailya.xml"; filterCols = "DailyA";

                // The outer condition already ensures one of these two matches, so exactly one
                // history call runs.
                if(tcOption.Equals("brFirmBroker2729"))
                mOptionHistory.OptionHistoryAsync("MIS Report", "Firm Brokerage Compare - Daily Analysis - Excel Click, Start Date: " + transDate, (int)AddonControl.brFirmBroker2729);
                else if (tcOption.Equals("brBranchHOBr2734"))
                mOptionHistory.OptionHistoryAsync("MIS Report", "Branch-H.O. Brokerage Compare - Daily Analysis - Excel Click, Start Date: " + transDate, (int)AddonControl.brBranchHOBr2734);
            }
            else if (tcOption.Equals("brSEBIInspec2753"))
            {
                gc = grdSTPI;
                string transDate = dtxtStart.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Securities Transaction Price Index (STPI) the Financial Year : " + CurrentCompany.FinancialYear + "|Start Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "STPI.xml"; filterCols = "STPIA";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Securities Transaction Price Index (STPI) Excel Click, Start Date: " + transDate, (int)AddonControl.brSEBIInspec2753);
            }
            else if (tcOption.Equals("brfamcomp2724"))
            {
                // lgc and ivc are parallel lists, so the caption at index i belongs to the grid at
                // index i.
                List<GridControl> lgc = new List<GridControl>();
                List<String> ivc = new List<String>();
                // All four grids are added only when grdDateWise has a source. Otherwise both
                // lists stay empty and are still passed to the exporter.
                if (grdDateWise.ItemsSource != null)
                {
                    lgc.Add(grdDateWise);
                    lgc.Add(grdDateWise2);
                    lgc.Add(grdMonthWise);
                    lgc.Add(grdMonthWise2);
                    ivc.Add("Currentday");
                    ivc.Add("Previousday");
                    ivc.Add("CurrentMonth");
                    ivc.Add("PreviousMonth");
                }

                string transDate = dtxtTrans.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Family Unique Clients for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;
                // Unlike the single-grid template names, this name has no ".xml" suffix.
                exportType = "UniqClients";
                // The multi-grid exporter takes the grid list, the name, the captions, the header
                // and the literal "CSTATUS" and "Cyan" arguments.
                strMessage = ExportToExcel.ExportDataGrids(lgc, exportType, ivc, rpHead, CurrentCompany.Telnofen, "CSTATUS", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strMessage))
                    MessageHelper.Show(strMessage, "Excel", dtxtTrans);

                // In the multi-grid branches the history call runs after the export, not before
                // it.
                mOptionHistory.OptionHistoryAsync("MIS Report", "Family Brokerage Compare - Unique Clients - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brfamcomp2724);
            }
            else if (tcOption.Equals("brSegregatio2996"))
            {
                // IsLoading stays true while the grid list is built and exported, and it is
                // cleared at the end of this branch.
                IsLoading = true;
                List<GridControl> lgc = new List<GridControl>();
                List<String> ivc = new List<String>();

                // Each grid is added only when its backing collection is non-null and non-empty.
                // The order of these checks sets the order of the grids and captions passed to the
                // exporter.
                if (excoll != null && excoll.Count > 0)
                {
                    lgc.Add(gridexcoll);
                    ivc.Add("Exchange Collateral Details");

                }
                if (clactive != null && clactive.Count > 0)
                {
                    lgc.Add(gridclientsegactivate);
                    ivc.Add("Client Segment Activation Details");

                }
                if (funavl != null && funavl.Count > 0)
                {
                    lgc.Add(gridclientfundavl);
                    ivc.Add("Client Available Fund Details");

                }



                if (fundreq != null && fundreq.Count > 0)
                {
                    lgc.Add(gridclfundreq);
                    ivc.Add("Client Fund Requirement Details");

                }
                if (deposit != null && deposit.Count > 0)
                {
                    lgc.Add(gridtotalcashandFDBG);
                    ivc.Add("Total Cash and FDBG Details");

                }

                if (fundretained != null && fundretained.Count > 0)
                {
                    lgc.Add(gridclfundretained);
                    ivc.Add("Client Fund Retained Details");

                }
                if (collexport != null && collexport.Count > 0)
                {
                    lgc.Add(gridcollexport);
                    ivc.Add("Collateral Export Details");

                }

                if (Finalall != null && Finalall.Count > 0)
                {
                    lgc.Add(gridFinall);
                    ivc.Add("Final Segregation Allocation");

                }
                if (listSegDash != null && listSegDash.Count > 0)
                {
                    lgc.Add(gridFinallDash);
                    ivc.Add("Final Allocation Dashboard");

                }
              
                // The header date uses dtxtTrans, as in the other multi-grid branches.
                string transDate = dtxtTrans.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Common Segregation Allocation for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;
                exportType = "Common Segregation Allocation";
                strMessage = ExportToExcel.ExportDataGrids(lgc, exportType, ivc, rpHead, CurrentCompany.Telnofen, "CSTATUS", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strMessage))
                    MessageHelper.Show(strMessage, "Excel", dtxtTrans);

                mOptionHistory.OptionHistoryAsync("General Utilities", "Sebi inspection report-Segregation and monitoring of collateral-Common Segregation allocation - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSegregatio2996);
                IsLoading = false;
            }
            else if (tcOption.Equals("brBranchHOBr2722"))
            {
                // Apart from the header and history text, this branch does the same as the family
                // unique-clients branch.
                List<GridControl> lgc = new List<GridControl>();
                List<String> ivc = new List<String>();
                if (grdDateWise.ItemsSource != null)
                {
                    lgc.Add(grdDateWise);
                    lgc.Add(grdDateWise2);
                    lgc.Add(grdMonthWise);
                    lgc.Add(grdMonthWise2);
                    ivc.Add("Currentday");
                    ivc.Add("Previousday");
                    ivc.Add("CurrentMonth");
                    ivc.Add("PreviousMonth");
                }

                string transDate = dtxtTrans.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Branch HO Unique Clients for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;
                exportType = "UniqClients";
                strMessage = ExportToExcel.ExportDataGrids(lgc, exportType, ivc, rpHead, CurrentCompany.Telnofen, "CSTATUS", "Cyan", AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(strMessage))
                    MessageHelper.Show(strMessage, "Excel", dtxtTrans);

                mOptionHistory.OptionHistoryAsync("MIS Report", "Branch HO Brokerage Compare - Unique Clients - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brBranchHOBr2722);

            }
            else if (tcOption.Equals("brSEBIInspec2632") || tcOption.Equals("brSEBIInspec2633") || tcOption.Equals("brSEBIInspec2665"))
            {
                // Yes runs the Xls export at once and No starts the Csv zip download. Any other
                // result does nothing, and in that case no history entry is logged.
                ErrorWindow.Result res = MessageHelper.Show("Would you like Export Excel Yes for Xls, No for Csv", "Export Excel", MsgBoxBtnType.YesNo);
                if (res == ErrorWindow.Result.Yes)
                {
                  
                    if (tcOption.Equals("brSEBIInspec2632"))
                    {
                        // grdDynamic is also the grid for the commodity ledger and debtor-creditor
                        // options.
                        gc = grdDynamic;
                        string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                        rpHead = "BSE Details Of Client Assets For F.Y. : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;
                        mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - BSE Details Of Client Assets - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2632);
                    }

                    else if (tcOption.Equals("brSEBIInspec2633"))
                    {
                        gc = grdBseFund;
                        string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                        rpHead = "BSE Clients Fund Securities Balance For F.Y. : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                        mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - BSE Clients Fund Securities Balance - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2633);
                    }

                    else if (tcOption.Equals("brSEBIInspec2665"))
                    {
                        // loGrid is the grid exported for the commodity fund securities option.
                        gc = loGrid;
                        string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                        rpHead = "Commodity Clients Fund Securities Balance For F.Y. : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;
                        mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Commodity Clients Fund Securities Balance - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2665);
                    }          

                    // All three options share one footer column and one colour.
                    footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                    // Only the BSE client assets option uses ClientAsset. The other two share the
                    // ClientFundSec template and filter key.
                    exportType = (tcOption.Equals("brSEBIInspec2632") ? "ClientAsset.xml" : "ClientFundSec.xml");
                    filterCols = (tcOption.Equals("brSEBIInspec2632") ? "ClientAsset" : "ClientFundSec");

                    // These options are excluded from the shared export at the end, so the Xls
                    // export happens here.
                    strMessage = ExportToExcel.ExportDataGrid(gc, exportType, filterCols, rpHead, CurrentCompany.Telnofen, footerSum, gColor, AppResources.XLVersion, 0, dtxtRecon);
                    if (!string.IsNullOrWhiteSpace(strMessage))
                        MessageHelper.Show(strMessage, "Excel");

                }
                else if (res == ErrorWindow.Result.No)
                {
                    // The download only continues when OK is chosen.
                    ErrorWindow.Result res1 = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
                    if (res1 == ErrorWindow.Result.OK)
                    {
                        try
                        {

                            // A new engine and completion handler are created for each download,
                            // and DownloadEngine_DownloadFileCompleted receives the finished file.
                            DownloadEngine objDownload = new DownloadEngine();
                            objDownload.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                            // Example: if _CsvFileName is "Report", the commodity option gets
                            // "Report_Csv.zip" and the other two get "Report.zip".
                            exportType = _CsvFileName + (tcOption.Equals("brSEBIInspec2665") ? "_Csv.zip" : ".zip");
                            var dialog = new SaveFileDialog();
                            dialog.DefaultFileName = exportType;
                            // ShowDialog returns a nullable bool, so only an explicit true
                            // continues. Cancel or null skips the download.
                            var userClickedOK = dialog.ShowDialog();
                            if (userClickedOK == true)
                            {
                                // The engine gets the opened stream and the dialog, then the zip
                                // name and the chosen local path.
                                objDownload.fileStream = dialog.OpenFile();
                                objDownload.fileDialog = dialog;
                                objDownload.DownloadFile(exportType, dialog.FileName);
                                // The panel starts after the download call. The completion handler
                                // later sets IsLoading to false.
                                StartLoadingPanel("Downloading Files..");
                            }
                        }
                        catch (Exception exp)
                        {
                            // Only exceptions from this dialog and download setup are caught, and
                            // their message is shown.
                            MessageHelper.Show(exp.Message, "Error");
                        }
                    }
                }
            }
            else if (tcOption.Equals("brSEBIInspec2627"))
            {
                // The commodity ledger option reuses grdDynamic with its own template and filter
                // key.
                gc = grdDynamic;
                string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Commodity Ledger Balance For F.Y. : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                footerSum = "NCLTOTALBALANCE"; gColor = "Yellow";
                exportType = "CommLed.xml"; filterCols = "CommLed";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Commodity Ledger Balance - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2627);
            }
            else if (tcOption == "brSEBIInspec2692")
            {
                gc = grdDynamic;
                string transDate = dtxtRecon.DateTime.ToString("dd/MM/yyyy");
                rpHead = "Debtor - Creditor Reconcilation For F.Y. : " + CurrentCompany.FinancialYear + "|Transaction As On Date: " + transDate;

                // This option's footer column is CCLIENTCODE rather than the balance column the
                // other branches use.
                footerSum = "CCLIENTCODE"; gColor = "Yellow";
                exportType = "DrCrRco.xml"; filterCols = "DrCrRco";

                mOptionHistory.OptionHistoryAsync("General Utilities", "SEBI Insp. Report - Debtor - Creditor Reconcilation - Excel Click, Transaction As On Date: " + transDate, (int)AddonControl.brSEBIInspec2692);
            }
            // The excluded options all export or download inside their own branch. Any other value
            // of tcOption reaches this call, including one that no branch matched, in which case
            // gc is null and the strings are empty.
            if (!tcOption.Equals("brSEBIInspec2632") && !tcOption.Equals("brSEBIInspec2633") && !tcOption.Equals("brSEBIInspec2665") && !tcOption.Equals("brfamcomp2724") && !tcOption.Equals("brBranchHOBr2722") && !tcOption.Equals("brSegregatio2996"))
            {
                // The final argument is always dtxtRecon, whatever date control the branch used
                // for its header.
                strMessage = ExportToExcel.ExportDataGrid(gc, exportType, filterCols, rpHead, CurrentCompany.Telnofen, footerSum, gColor, AppResources.XLVersion, 0, dtxtRecon);
                if (!string.IsNullOrWhiteSpace(strMessage))
                    MessageHelper.Show(strMessage, "Excel");
            }
            // On the paths that reach this line the cursor goes back to Arrow, including the Csv
            // path before its download finishes.
            Cursor = Cursors.Arrow;
        }

        /// <summary>
        /// Runs when a DownloadEngine download finishes, with the downloaded file's path.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            // This clears the loading state left by StartLoadingPanel in the Csv path.
            IsLoading = false;
            // The message offers OK and Open together. Only Open passes the path to DeCompressor
            // to unzip and open it, and OK just closes the message.
            ErrorWindow.Result res = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OK | MsgBoxBtnType.Open);
            if (res == ErrorWindow.Result.Open)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
    }
}
