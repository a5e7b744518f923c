/*
 * A WPF control that shows one of two server reports in a single grid, chosen by the option type
 * passed to the constructor. "brInspection2759" selects a cash bank register, loaded from the MIS
 * reports service for a start date, an end date and a chosen financial year. Any other value
 * selects stock limit rows, loaded from the QuanevoData service for one transaction date. Refresh
 * starts an asynchronous call, and its completed handler decompresses the result into a list and
 * binds it to the grid; the shared lRefreshedClicked flag blocks a second Refresh or an Excel
 * export while a call is in flight. Dispose aborts every service client, detaches its handlers and
 * drops the grid data and controls.
 */
using System;
using System.Data;
using System.Windows;
using System.Windows.Data;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using System.Collections.Generic;
using System.Linq;
using FenraTo.AddonProxy;
using FenraTo.QueryDataProxy;
using AppControls;
using System.ComponentModel;
using FenraTo.MainReportProxy;
using System.Globalization;
using FenraTo.MISReportProxy;
using System.IO;
using Microsoft.VisualBasic;

namespace FenraTo.QuanevoData.MultiCombineFirmDetails
{
    public partial class StockLimitRisk : BaseControl, IBaseControl
    {
        #region "Class Proxy Declaration"

        /// <summary>
        /// Each service client is created anew when its request starts, has its completed handler
        /// attached for that one call, and is aborted in Dispose.
        /// </summary>
        QuanevoDataServiceClient objService = null;
        AddonServiceClient mOptionHistory = null;
        MISReportsServiceClient objMIS = null;
        #endregion
        #region Variable Declaration
        /// <summary>
        /// The column builder is kept so that Dispose can clear the columns and rows of the grid it
        /// built.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        private string p_Error = string.Empty;
        /// <summary>
        /// Holds the register result's ZipName with ".txt" replaced by ".xml". A screen refresh
        /// resets it to empty, and ExportClick sends it to the export service.
        /// </summary>
        private string lcXmlFileName = string.Empty;
        private string lc_Option = string.Empty;
        /// <summary>
        /// Financial year rows from getPreFinancialYear; the year combo is bound to them and its
        /// selection handler looks up start and end dates here.
        /// </summary>
        List<Model.GetSetupParameters> listFinyear = null;
        #endregion
        public StockLimitRisk(string tcOpType)
        {
            InitializeComponent();
            tcOptionType = tcOpType;
            ShortCutBind();
            _CurrActionControl = navCrud;
            // In register mode this start date is later replaced by the start of the selected
            // financial year.
            dtxtTransactiondate.EditValue = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));  
            // Register mode shows the Export button but keeps it disabled until data arrives. It
            // relabels the date as the start date, shows the end date and year picker, and starts
            // loading the financial years.
            if (tcOptionType =="brInspection2759") 
            {
                    navCrud.ShowExport = true;
                    navCrud.EnableButton(ButtonType.Export, false);
                    lblTransactionDate.Label = "Start Date";
                    lblEndDate.Visibility = System.Windows.Visibility.Visible;
                    layoutItemfinyear.Visibility = System.Windows.Visibility.Visible;
                    cboFinyear.Visibility = System.Windows.Visibility.Visible;
                    dtxtEndDate.EditValue = DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The report code is set only in register mode.
                grvwRelRiskFact.ReportCode = "893";
                    FillViewData();
            }
                // The size is tripled in both modes, because this code sits outside the register
                // branch.
                this.Width = this.Width * 3;
                this.Height = this.Height * 3;
               
                 // The columns and button callbacks are built after tcOptionType is assigned,
                 // because both depend on the mode.
                 GridColumnGenerator();  
                 ButtonFuncCall();
                // Excel export stays disabled until a completed handler has decoded a result.
                navCrud.EnableButton(ButtonType.ExportToExcel, false);
                // The focus call is queued on the dispatcher, so it runs after the constructor has
                // returned.
                this.Dispatcher.BeginInvoke(new Action(() => {
                    dtxtTransactiondate.Focus();
                }));
                navCrud.EnableButton(ButtonType.ExportToExcel, false);
        }

        /// <summary>
        /// Wires the navigation bar callbacks, each of which reports true. While a refresh is in
        /// flight, Refresh does nothing, so repeated presses do not stack up calls. The server-side
        /// Export callback is wired only in register mode.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.RefreshFunc = () => 
            {
                if (!lRefreshedClicked)
                {
                    RefreshClick("Screen");
                }

                return true; 
            };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
            if (tcOptionType == "brInspection2759")
                navCrud.ExportFunc = () => { ExportClick();  return true; };
        }
        /// <summary>
        /// Sets the base flag that displays the shortcut grid filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Each row holds the action name, its key combination and a description, in that order.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Becomes true once RefreshClick runs, and is cleared by the completed handler or by
        /// RefreshClick's catch. While it is true, RefreshFunc and ExcelClick do nothing.
        /// </summary>
        bool lRefreshedClicked = false;
        /// <summary>
        /// With lcOption "Screen", the grid and the export file name are cleared before reloading.
        /// Any other value keeps the current rows on screen during the reload.
        /// </summary>
        private void RefreshClick(string lcOption)
        {
            try
            {
                if (!lRefreshedClicked)
            {
                    myFlipper.StartTimer();
                    
                    // The displayed date text goes through Helper.year4Dig and is then parsed as
                    // dd/MM/yyyy. Only the stock limit request uses this value, but a parse
                    // failure in either mode ends in the catch block, which restores Refresh and
                    // the flag.
                    DateTime dtpTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtxtTransactiondate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (lcOption == "Screen")
                {
                        grdRelRiskFact.ItemsSource = null;
                        lcXmlFileName = "";
                        lc_Option = "Screen";
                    }
                    // The busy state and the disabled buttons are undone by whichever completed
                    // handler runs.
                    IsLoading = true;
                    navCrud.EnableButton(ButtonType.Refresh, false);
                    navCrud.EnableButton(ButtonType.ExportToExcel, false);
                    if (tcOptionType == "brInspection2759")
                {
                        navCrud.EnableButton(ButtonType.Export, false);
                    // The handler attached here removes itself when it runs, so creating a client
                    // on each refresh does not pile up handlers.
                    objMIS = ServiceFactory.CreateMISReportsClient();
                        objMIS.getInspBookofAccountsCompleted += objMIS_getInspBookofAccountsCompleted;
                        // Sends the start and end dates from the editors and PreFinancialYear,
                        // which stays empty until a year is picked in the combo.
                        objMIS.getInspBookofAccountsAsync(dtxtTransactiondate.DateTime, dtxtEndDate.DateTime, PreFinancialYear,null);
                }
                else
                {
                        objService = ServiceFactory.CreateQuanevoDataClient();
                        objService.getStockLimitDetailsCompleted += objService_getStockLimitDetailsCompleted;
                        objService.getStockLimitDetailsAsync(dtpTransactionDate,p_Error);
                    }
                }
                lRefreshedClicked = true;
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                IsLoading = false;
                navCrud.EnableButton(ButtonType.Refresh, true);
                lRefreshedClicked = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        string sRepHdr = string.Empty;
        string lcStr =string.Empty;
        /// <summary>
        /// Exports only when no refresh is pending and the grid has a data source. The filter is
        /// cleared first so every loaded row goes to the file. An option-history entry is sent
        /// asynchronously, and its handler only detaches itself. The exporter's returned text is
        /// shown when it is not blank.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
            if (!lRefreshedClicked)
            {
                if (grdRelRiskFact.ItemsSource != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryCompleted += mOptionHistory_OptionHistoryCompleted;
                    this.Cursor = Cursors.Wait;
                    grdRelRiskFact.FilterString = null;
                    if (tcOptionType == "brInspection2759")
                    {
                            mOptionHistory.OptionHistoryAsync("MISReports", "Inspection Book of Accounts - Cash Bank Register - Excel Click", 4);
                            // The header lines are joined with "|": the financial year title, then
                            // the start date, then the end date, each formatted as dd/MM/yyyy.
                            sRepHdr = "Inspection Book of Accounts for the Financial Year : " + PreFinancialYear + "|Start Date : " + dtxtTransactiondate.DateTime.ToString("dd/MM/yyyy") + "|End Date : " + dtxtEndDate.DateTime.ToString("dd/MM/yyyy");
                            // The field list and the colour list are parallel pipe-separated lists
                            // of two entries each.
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdRelRiskFact, "StockLimit", "StockLimit", sRepHdr, CurrentCompany.Telnofen, "CBANKNAME|CACCOUNTNAME", "Cyan|Yellow", AppResources.XLVersion);
                        }
                    else 
                    {
                            mOptionHistory.OptionHistoryAsync("QuanevoData", "Multi Combined Firm Details - Stock Limit Risk Monitoring - View - Excel Click", 2418);
                            // The stock limit header uses the company's current financial year,
                            // not the combo selection, and has a single transaction-date line.
                            sRepHdr = "Margin Funding Risk Monitoring Report for the Financial Year : " + CurrentCompany.FinancialYear + "|Transaction Date : " + dtxtTransactiondate.DateTime.ToString("dd/MM/yyyy");
                            lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdRelRiskFact, "StockLimit", "StockLimit", sRepHdr, CurrentCompany.Telnofen, "CCLIENTNAME|CBRANCHCODE", "Cyan|Yellow", AppResources.XLVersion);
                        }
                    if (!string.IsNullOrWhiteSpace(lcStr))
                    {
                            MessageHelper.Show(lcStr, "Export Done", dtxtTransactiondate);
                        }
                        this.Cursor = Cursors.Arrow;
                }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks the MIS service to build a file for the last loaded register. The file is
        /// identified by lcXmlFileName, carried in the CACCOUNTNAME field of a single parameter
        /// row. The reply goes to objMIS_ExportInspBookofAccountsCompleted, and this new client
        /// replaces the reference used by refresh.
        /// </summary>
        private void ExportClick()
        {
            if (grdRelRiskFact.ItemsSource != null)
            {
                objMIS = ServiceFactory.CreateMISReportsClient();
                objMIS.ExportInspBookofAccountsCompleted += objMIS_ExportInspBookofAccountsCompleted;
                List<Model.InspBookofAcctsSC> mPara = new List<Model.InspBookofAcctsSC>();
                mPara.Add(new Model.InspBookofAcctsSC() { CACCOUNTNAME = lcXmlFileName });
                objMIS.ExportInspBookofAccountsAsync(mPara);
            }

        }
        /// <summary>
        /// Builds the columns from six parallel pipe-separated lists, where the n-th entry of each
        /// list describes the same column. The register mode has 19 columns and the stock limit
        /// mode has 37, so an edit to one list needs the matching entry in all six.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdRelRiskFact.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                if (tcOptionType == "brInspection2759")
                {
                    lcFieldHeader = "Bank Code|Bank Name|Bank Type|Trans. Dt.|Value Date|Account Name|Bank Acct. #|Client Code|Term Code|PAN #|Description|Cash Bank Type|Voucher Number|Settle|Cheque #|Debit|Credit|Running Balance|Purpose";
                    lcFieldName = "CBANKCODE|CBANKNAME|CBANKTYPE|DTRANSACTIONDATE|DVALUEDATE|CACCOUNTNAME|CBANKACCTNO|CCLIENTCODE|CTERMCODE|CPANNUMBER|CBDESC1|NCASHBANKTYPE|CVOUCHERNUMBER|CSETTLEMENTNO|CCHEQUENO|DEBIT|CREDIT|RUNNING|CPURPOSE";
                    lnColumnWidth = "80|150|80|80|80|150|100|80|80|100|200|100|100|100|100|100|100|100|80";
                    lcDataType = "C|C|C|D|D|C|C|C|C|C|C|N|C|C|C|N2|N2|N2|C";
                    // Every register column is visible and none has a summary.
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                }
                else 
                {
                    lcFieldHeader = "Client Code|Client Name|Branch Code|CTCL Branch Code|Finance Dr/Cr|Cash Margin|Span Margin|Collaterals|Collat:B-Hcut|FO Notional|Stock Position|Stk.-B-Hcut|Net Rel Margin|O/S Sales|Rel % of Margin|UnRealized Amt|Scheme|MF Notional|Company Name|Employee Code|BDR Code|Client Category|Pending Chq. Accepted|Adhoc Charges|Accrued Interest|PIS Amount|Total Stock|Demat Charges|Total Margin|Margin Required|Free Margin|Margin % |Free POA|Free POA BHC|MTF Funded Stk|MTF Margin|Status";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CCTCLBRANCHCODE|NFINANCEAMOUNT|NMARGINAMOUNT|NBILLAMOUNT|NCOLLATERAL|NCOLLATERALBHCUT|NDERIVATIVESNOTIONAL|NDEMATSTOCK|NDEMATSTOCKBHCUT|NNETMARGIN|NOSSALES|NMARGINPERCENTAGE|NUNREALIZEDAMOUNT|CSCHEMETYPE|NMFNOTIONAL|CTELNOFEN|CEMPLOYEENAME|CBDRCODE|CCLIENTCATEGORY|NPENDINGACCEPTED|NADHOCCHARGE|NACCRUEDINTEREST|NPISAMOUNT|NTOTALSTOCK|NDPCHARGES|NTOTALMARGIN|NMARGINREQUIRED|NFREEMARGIN|NMARGINPER|NFREEPOASTOCK|NFREEPOASTOCKBHCUT|NFUNDEDSTOCK|NMTFMARGIN|CSTATUS";
                    lnColumnWidth = "100|150|50|50|80|80|80|80|80|80|80|80|80|80|80|80|80|80|150|150|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|70";
                    lcDataType = "C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N2|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C";
                    // In stock limit mode, Cash Margin, Net Rel Margin, Rel % of Margin,
                    // UnRealized Amt, Scheme and MF Notional are hidden.
                    lcColumnVisible = "Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|N|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    // Summaries are turned off for client code and name, company name, employee
                    // code, BDR code, client category and status, and turned on for all other
                    // columns.
                    lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                }
                  grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdRelRiskFact,"",false,"","");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// These pipe lists are reassigned by GridColumnGenerator just before each Generate call.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcFileName = string.Empty;
        /// <summary>
        /// "brInspection2759" selects register mode and any other value selects stock limit mode.
        /// The constructor, button wiring, refresh, Excel export, column building and title all
        /// branch on it.
        /// </summary>
        string tcOptionType = string.Empty;
        string CsvFileName = string.Empty;
        /// <summary>
        /// Decoded result lists; the grid binds directly to whichever list the active mode filled.
        /// </summary>
        List<Model.ModelRelRiskFact> FillRelRiskFact = null;
        List<Model.InspBookofAcctsSC> FillInspBooks = null;
        MainReportsServiceClient mClient = null;

        /// <summary>
        /// The reply goes to mClient_getPreFinancialYearCompleted, which clears IsLoading.
        /// </summary>
        private void FillViewData()
        {
            mClient = ServiceFactory.CreateMainReportsClient();
            mClient.getPreFinancialYearCompleted += mClient_getPreFinancialYearCompleted;
            mClient.getPreFinancialYearAsync("");
            IsLoading = true;
        }

        /// <summary>
        /// The option-history reply is not inspected; the handler only unsubscribes.
        /// </summary>
        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
        }

        /// <summary>
        /// The timer, flag, busy state and Refresh button are restored before the try block, so the
        /// screen becomes usable even if processing below throws. Excel export is enabled as soon
        /// as decoding succeeds, even for an empty list. An empty list shows "No Data" and leaves
        /// the grid unbound.
        /// </summary>
        private void objService_getStockLimitDetailsCompleted(object sender, getStockLimitDetailsCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            lRefreshedClicked = false;
            IsLoading = false;
            navCrud.EnableButton(ButtonType.Refresh, true);

            try
            {
                objService.getStockLimitDetailsCompleted -= objService_getStockLimitDetailsCompleted;
                IsLoading = false;
                FillRelRiskFact = null;
                // The result is processed only when DeCompressor.ErrorHandle returns true for the
                // call's error.
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    lcFileName = e.Result.ZipName;
                    CsvFileName = e.tcXmlFileName;
                    // A ZipName beginning "01~" is message text for the user rather than a data
                    // file, so it is shown and processing stops.
                    if (lcFileName.Substring(0, 3) == "01~")
                    {
                        MessageHelper.Show(lcFileName);
                        return;
                    }
                    if (DeCompressor.Execute<List<Model.ModelRelRiskFact>>(e.Result, out FillRelRiskFact, true))
                    {

                            navCrud.EnableButton(ButtonType.ExportToExcel, true);

                        if (FillRelRiskFact.Count == 0)
                        {
                            MessageHelper.Show("Data does not exist for Criteria Specified", "No Data", dtxtTransactiondate);
                            return;
                        }
                        grdRelRiskFact.ItemsSource = FillRelRiskFact;
                        
                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.ExportToExcel, false);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                navCrud.EnableButton(ButtonType.Refresh, true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Follows the same pattern as the stock limit handler. On success both Excel export and
        /// server Export are enabled. When rows exist, the export file name is stored, the rows are
        /// bound, and the top layout is collapsed to give the grid room.
        /// </summary>
        private void objMIS_getInspBookofAccountsCompleted(object sender, getInspBookofAccountsCompletedEventArgs e)
        {
            myFlipper.StopTimer();
            lRefreshedClicked = false;
            IsLoading = false;
            navCrud.EnableButton(ButtonType.Refresh, true);

            try
            {
                objMIS.getInspBookofAccountsCompleted -= objMIS_getInspBookofAccountsCompleted;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<Model.InspBookofAcctsSC>>(e.Result, out FillInspBooks, true))
                    {

                        navCrud.EnableButton(ButtonType.ExportToExcel, true);
                        navCrud.EnableButton(ButtonType.Export, true);
                        if (FillInspBooks.Count == 0)
                        {
                            MessageHelper.Show("Data does not exist for Criteria Specified", "No Data", dtxtTransactiondate);
                            return;
                        }
                        // Example: a ZipName ending ".txt" is stored ending ".xml" for
                        // ExportClick. With zero rows this step is skipped and the name keeps its
                        // earlier value.
                        lcXmlFileName = e.Result.ZipName.Replace(".txt", ".xml");
                        grdRelRiskFact.ItemsSource = FillInspBooks;
                        lyoutTop.IsCollapsed = true;
                    }
                    else
                    {
                        navCrud.EnableButton(ButtonType.ExportToExcel, false);
                        navCrud.EnableButton(ButtonType.Export, false);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                navCrud.EnableButton(ButtonType.Refresh, true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unzips the returned file detail as ".csv" into memory and asks whether to download it.
        /// On Yes it writes the text to the path picked in a SaveFileDialog, reports success, and
        /// on OK opens the saved file.
        /// </summary>
        private void objMIS_ExportInspBookofAccountsCompleted(object sender, ExportInspBookofAccountsCompletedEventArgs e)
        {
            try
            {
                objMIS.ExportInspBookofAccountsCompleted -= objMIS_ExportInspBookofAccountsCompleted;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    MemoryStream mstream = new MemoryStream(DeCompressor.UnZip(e.vFileDetail, true, ".csv"));
                    StreamReader sreader = new StreamReader(mstream);
                    ErrorWindow.Result dialogResult = MessageHelper.Show("Would you like to download the file ? ", "Download File", MsgBoxBtnType.YesNo);
                    if (dialogResult == ErrorWindow.Result.Yes)
                    {
                        objSFD = new SaveFileDialog();
                        objSFD.DefaultExt = "*.csv";
                        objSFD.Filter = "All files (*.csv)|*.csv";
                        // The suggested file name is the ZipName with every backslash removed.
                        objSFD.DefaultFileName = e.vFileDetail.ZipName.Replace("\\", "");
                        // A relative name is resolved against the current directory, so an
                        // existing file of that name there is deleted before the dialog opens.
                        if (System.IO.File.Exists(objSFD.DefaultFileName))
                        {
                            File.Delete(objSFD.DefaultFileName);
                        }
                        if (objSFD.ShowDialog() == true)
                        {
                            StreamWriter swrite = new StreamWriter(objSFD.OpenFile());
                            swrite.Write(sreader.ReadToEnd());
                            swrite.Close();
                            ErrorWindow.Result lsresult = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.OK);

                            if (lsresult == ErrorWindow.Result.OK)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                            dtxtTransactiondate.Focus();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private SaveFileDialog objSFD = null;
        /// <summary>
        /// The first container's ListItem is decoded into financial year rows. The combo is bound
        /// to them and set to the company's current financial year. If that year is missing from
        /// the list, cPreTranFY[0] throws, and the exception is logged by the catch block.
        /// </summary>
        private void mClient_getPreFinancialYearCompleted(object sender, getPreFinancialYearCompletedEventArgs e)
        {
            try
            {
                mClient.getPreFinancialYearCompleted -= mClient_getPreFinancialYearCompleted;
                IsLoading = false;
                List<Model.ListContainer> objresult = null;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out objresult, true))
                    {
                        listFinyear = DeCompressor.Execute<List<Model.GetSetupParameters>>(objresult[0].ListItem);   
                        if (listFinyear != null && listFinyear.Count > 0)
                        {
                            List<Model.GetSetupParameters> cPreTranFY = listFinyear.Where(p => p.CFaYear == CurrentCompany.FinancialYear).ToList();
                            cboFinyear.ItemsSource = listFinyear;
                            cboFinyear.SelectedItem = cPreTranFY[0].CFaYear;
                            cboFinyear.EditValue = CurrentCompany.FinancialYear;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Holds the year text picked in the combo. It is sent with each register refresh and used
        /// in the register's Excel header, and stays empty until a year is chosen.
        /// </summary>
        string PreFinancialYear = string.Empty;

        /// <summary>
        /// Finds the row whose CFaYear equals the combo text and copies its start and end dates
        /// into the editors, so choosing a year resets the range to that whole year. Empty text
        /// changes nothing.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            List<Model.GetSetupParameters> dtFinancialStart =null;
            if (!(string.IsNullOrEmpty(cboFinyear.Text)))
            {
                    dtFinancialStart = listFinyear.Where(p => p.CFaYear.Equals(cboFinyear.Text)).ToList();

                    PreFinancialYear = cboFinyear.Text;
                    dtxtTransactiondate.EditValue = dtFinancialStart[0].DFinancialStartDate;
                    dtxtEndDate.EditValue = dtFinancialStart[0].DFinancialEndDate;
            }
        }
        public string GetTitle()
        {
            string lcTitle = string.Empty;
            if (tcOptionType == "brInspection2759")
            {
                lcTitle = "Cash Bank Register";
            }
            else
            {
                lcTitle = "Stock Limit Risk Monitoring";
            }
            return lcTitle;
        }

        /// <summary>
        /// The start date editor receives the initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtxtTransactiondate; }
        }
        #region IDisposable Members
        /// <summary>
        /// Aborts each live service client and detaches its handlers before the controls those
        /// handlers use are set to null, so a late reply does not reach this control. It then
        /// clears the grid, the lists and the strings, and releases the named controls and layout.
        /// </summary>
        public void Dispose()
        {
                if (objService != null)
                {
                    objService.Abort();
                    objService.getStockLimitDetailsCompleted -= objService_getStockLimitDetailsCompleted;
                    objService = null;
                }
                if (mOptionHistory != null)
                {
                    mOptionHistory.Abort();
                    mOptionHistory.OptionHistoryCompleted -= mOptionHistory_OptionHistoryCompleted;
                    mOptionHistory = null;
                }
                if (objMIS != null)
                {
                    objMIS.Abort();
                    objMIS.getInspBookofAccountsCompleted -= objMIS_getInspBookofAccountsCompleted;
                    objMIS.ExportInspBookofAccountsCompleted -= objMIS_ExportInspBookofAccountsCompleted;
                    objMIS = null;
                }
                if (mClient != null)
                {
                    mClient.getPreFinancialYearCompleted -= mClient_getPreFinancialYearCompleted;
                    mClient.Abort();
                    mClient = null;
                }
                #region Grid Clearing the Binding
                // The builder's grid loses its columns, rows and data context before the builder
                // reference is dropped.
                if (grdColumnGenerate != null)
                {
                    grdColumnGenerate.GridControl.Columns.Clear();
                    grdColumnGenerate.GridControl.ItemsSource = null;
                    grdColumnGenerate.DataContext = null;
                }
                grdColumnGenerate = null;
                #endregion
                #region Variable Clearing
                // The chained assignments set every listed string field to null in one statement.
                p_Error = lcXmlFileName = lc_Option = null;
                CsvFileName = sRepHdr = lcStr = null;
                lcFieldHeader = lcFieldName = lnColumnWidth =
                lcDataType = lcColumnVisible = lcColumnSummary =
                lcFileName = null;

                if (lstShortcutInfo != null) lstShortcutInfo.Clear();
                lstShortcutInfo = null;
                if (FillRelRiskFact != null) FillRelRiskFact.Clear();
                FillRelRiskFact = null;
                if (listFinyear != null) listFinyear.Clear();
                listFinyear = null;
                // These two are reset to empty strings instead of null.
                PreFinancialYear = string.Empty;
                tcOptionType = string.Empty;
                #endregion
                #region Field Clearing
                // The grid's summaries, source and columns are cleared before its reference is
                // dropped.
                if (grdRelRiskFact != null)
                {
                    grdRelRiskFact.DataContext = null;
                    grdRelRiskFact.TotalSummary.Clear();
                    grdRelRiskFact.GroupSummary.Clear();
                    grdRelRiskFact.ItemsSource = null;
                    grdRelRiskFact.Columns.Clear();
                }
                grdRelRiskFact = null;
                grvwRelRiskFact = null;
                myFlipper = null;
                objSFD = null;
                // Layout labels and contents are cleared, group children are removed, and Content
                // is set to null, which empties the visual tree.
                layoutFlip.Label = null;
                layoutFlip = null;
                dtxtTransactiondate = null;
                navCrud = null;
                dtxtEndDate = null;
                if (cboFinyear != null)
                {
                    cboFinyear.DataContext = null;
                    cboFinyear.ItemsSource = null;
                    cboFinyear.DisplayMember = null;
                    cboFinyear.ValueMember = null;
                }
                cboFinyear = null;
                lblTransactionDate.Label = null;
                lblTransactionDate = null;
                lyoutTop.Children.Clear();
                lyoutTop = null;
                lyoutGrid.Children.Clear();
                lyoutGrid = null;
                LayoutRoot.DataContext = null;
                LayoutRoot.Children.Clear();
                LayoutRoot = null;
                this.Content = null;
                layoutItemfinyear.Label = null;
                layoutItemfinyear.Content = null;
                layoutItemfinyear = null;
                lblEndDate.Label = null;
                lblEndDate.Content = null;
                lblEndDate = null; 
                #endregion
        }
        #endregion
    }
}
