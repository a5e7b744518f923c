/*
 * Hosts one of two client arbitrage reports in a grid: the cash + derivative summary when
 * OptionName is "brArbitrageO2481", and otherwise the funds deployment layout. Refresh calls
 * GlobalArbitrageAsync with the update date, market date and option. Its completion handler fills
 * the grid, totals one numeric column into a label and keeps the returned zip name in FileName.
 * Print and Excel stay disabled until a refresh returns rows, so FileName is set before the print
 * dialog runs. The dialog's OK calls GlobalArbitrageDosAsync, and its completion either builds an
 * on-screen report from the downloaded file or hands the returned stream to PrintFactory,
 * depending on the output picked in the combo.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using System;
using System.Linq;
using TalteTra;
using FenraTo.AddonProxy;
using System.Windows.Controls;
using System.Windows;
using System.Collections.Generic;
using System.Windows.Threading;
using FenraTo.ReportDataProxy;
using Microsoft.CSharp.RuntimeBinder;
using Model;
using FenraTo.Web.Reports.Master.CompanyMaster;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.ArbitrageOutstandingPos
{
    /// <summary>
    /// Interaction logic for ArbitrageCashDerivSummary.xaml
    /// </summary>
    public partial class ArbitrageCashDerivSummary : BaseControl, IBaseControl
    {

        /// <summary>
        /// Zip name from the last refresh that returned rows; the print request and the window
        /// preview download both reuse it.
        /// </summary>
        string FileName = string.Empty;
        /// <summary>
        /// Print dialog built in DynamicDXWindow; the window preview branch closes it.
        /// </summary>
        BaseDXWindow obj = null;
        string OptionName = string.Empty;
        private ComboSelectOutput cboSlctOtput = null;
        /// <summary>
        /// Replaced with a new reports client on every refresh and every print OK; both completion
        /// handlers detach themselves from whatever client this field holds when they run.
        /// </summary>
        MyServiceClient mWindowRep = null;
        private SpinNoOfCopies spnNosCopy = null;
        private SearchBox search = null;
        /// <summary>
        /// Recreated on each export and print only to log which action was taken.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;

        public ArbitrageCashDerivSummary(string OptName)
        {
            try
            {
                // Only "brArbitrageO2481" gets the cash + derivative header; any other option
                // value, not just "brArbitrageO1425", gets "Funds Deployment".
                TabHeader = OptName.Equals("brArbitrageO2481") ? "Arbitrage Cash + Derivative Summary" : "Funds Deployment";
                AllowMultipleInstance = false;
                InitializeComponent();
                this.OptionName = OptName;
                ShortCutBind();
                // Both date pickers start at the current date and time, so a refresh without edits
                // queries today.
                dtUpdateDate.DateTime = dtxtMarketDate.DateTime = DateTime.Now;
                // Only the funds deployment option hides the market date row and relabels the
                // total; every other value shows the market date.
                if (OptionName.Equals("brArbitrageO1425"))
                {
                    LayMarketDate.Visibility = System.Windows.Visibility.Collapsed;
                    ctxtFinalProfitLoss.Header = "Total Funds Deployed";
                }
                else
                {
                    LayMarketDate.Visibility = System.Windows.Visibility.Visible;
                    ctxtFinalProfitLoss.Header = "Final Profit Loss";
                }

                _CurrActionControl = navCrud;
                // Each toolbar callback runs the matching handler and always reports success by
                // returning true.
                navCrud.RefreshFunc = () => { RefreshClick(); return true; };
                navCrud.PrintFunc = () => { PrintClick(); return true; };
                navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
                navCrud.InfoFunc = () => { InfoClick(); return true; };

                // Print and export stay off until the refresh handler receives at least one row
                // and re-enables them.
                navCrud.EnableButton(ButtonType.Print, false);
                navCrud.EnableButton(ButtonType.ExportToExcel, false);

                GridColumnGenerator();
                // Focus is queued on the dispatcher rather than set directly, so it runs after the
                // constructor has finished.
                Dispatcher.BeginInvoke(() => dtUpdateDate.Focus());
            }
            catch (Exception ex)
            {
                // Exceptions are logged and not rethrown, so construction ends with only the steps
                // that ran before the failure applied.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); 
            }

        }

        /// <summary>
        /// Builds the grid columns from six parallel pipe-separated strings. Position i in every
        /// string describes the same column. For example, position 2 in the first branch pairs
        /// CCLIENTNAME with "Client Name", width 200, type C, editing Y and summing N.
        /// </summary>
        private void GridColumnGenerator()
        {
            string strListNames, strDispListNames, strListWidth, strListType, strListAllowEditing, strListAllowSumming;
            if (OptionName.Equals("brArbitrageO2481"))
            {
                // Twenty-one columns: ten text columns, then eleven N2 numeric columns.
                // NFINALPROLOSS is the property the refresh handler sums for the total label.
                strListNames = "CCLIENTCODE|CCLIENTNAME|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NCASHNETQTY|NCASHNETVALUE|NCASHNETAVG|NCASHPROLOSS|NFONETQTY|NFONETVALUE|NFONETAVG|NFOPROLOSS|NFINALNETQTY|NFINALPROLOSS|NOTHERCHARGES";
                strDispListNames = "Client Code|Client Name|Term Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Cash Net Qty.|Cash Net Value|Cash Net Avg.|Cash Profit Loss|FO Net Qty.|FO Net Value|FO Net Avg.|FO Profir Loss|Final Net Qty.|Final Profit Loss|Other Charges";
                strListWidth = "100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                strListType = "C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                strListAllowEditing = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Summing is switched on for exactly the eleven N2 columns and off for the ten
                // text columns.
                strListAllowSumming = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";

                search = new SearchBox();
                search.Generate(strDispListNames, strListNames, strListAllowEditing, strListWidth, strListType, strListAllowSumming, grdArbitrageCashDeriv, "", false, "", "");
            }
            else
            {
                // Eighteen columns. NMARKETRATE at position 5 is the one numeric column among the
                // text columns, and NTOTALAMOUNT is the property summed into the total label for
                // this layout.
                strListNames = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NMARKETRATE|CTERMCODE|CFAMILY|CBRANCHCODE|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NPURCHNETQTY|NPURCHNETVALUE|NSALESNETQTY|NSALESNETVALUE|NTOTALAMOUNT";
                strDispListNames = "Client Code|Client Name|Scrip Code|Scrip Name|Market Rate|Term Code|Family|Branch Code|Sub Family|Dealer Code|Team Leader|Introducer Code|Relationship Code|Purchase Net Qty|Purchase Net Value|Sales Net Qty|Sales Net Value|Total Amount";
                strListWidth = "100|200|100|200|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                strListType = "C|C|C|C|N2|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2";
                strListAllowEditing = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Summing follows the N2 type here too: position 5 and the last five columns are
                // Y.
                strListAllowSumming = "N|N|N|N|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y";

                search = new SearchBox();
                search.Generate(strDispListNames, strListNames, strListAllowEditing, strListWidth, strListType, strListAllowSumming, grdArbitrageCashDeriv, "", false, "", "");
            }
        }

        /// <summary>
        /// Sets a base-class flag; the shortcut grid it shows is filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Rows are label, key combination and description. Only Refresh, Print and Excel are
        /// listed, not Info.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> ds = new List<tbllds>();
            ds.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ds.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ds.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            ShortcutKeyInfo.FillGrid(ds, true);
        }

        private void RefreshClick()
        {
            // Cleared as soon as the completion handler runs, before the result is checked, so a
            // failed call also ends the loading state.
            IsLoading = true;
            mWindowRep = ServiceFactory.CreateMyReportsClient();
            // The handler is attached to this new client only, and it removes itself when the call
            // completes.
            mWindowRep.GlobalArbitrageCompleted += new EventHandler<GlobalArbitrageCompletedEventArgs>(mWindowRep_GlobalArbitrageCompleted);
            mWindowRep.GlobalArbitrageAsync(dtUpdateDate.DateTime, dtxtMarketDate.DateTime, OptionName);
        }

        void mWindowRep_GlobalArbitrageCompleted(object sender, GlobalArbitrageCompletedEventArgs e)
        {
            // Removing a freshly created delegate works because delegate equality compares target
            // and method, not instance.
            mWindowRep.GlobalArbitrageCompleted -= new EventHandler<GlobalArbitrageCompletedEventArgs>(mWindowRep_GlobalArbitrageCompleted);
            IsLoading = false;
            List<ArbitrageSummEntity> lps = new List<ArbitrageSummEntity>();
            // The && short-circuits: Execute runs and fills lps only when ErrorHandle returns true
            // for the error. A failure leaves the grid and buttons as they were.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out lps))
            {
                // An empty result also leaves the previous rows, the FileName and the total
                // unchanged.
                if (lps.Count > 0)
                {
                    FileName = e.Result.ZipName;
                    grdArbitrageCashDeriv.ItemsSource = lps;
                    navCrud.EnableButton(ButtonType.Print, true);
                    navCrud.EnableButton(ButtonType.ExportToExcel, true);
                    // The total is formatted with "n2", so a sum of 1234.5 shows as "1,234.50"
                    // under a culture that groups with commas.
                    if (OptionName.Equals("brArbitrageO2481")) ctxtFinalProfitLoss.Content = lps.Sum(p => p.NFINALPROLOSS).ToString("n2");
                    else ctxtFinalProfitLoss.Content = lps.Sum(p => p.NTOTALAMOUNT).ToString("n2");
                }
            }
            // Only this local reference is cleared; the grid still holds the list as its
            // ItemsSource.
            lps = null;
        }

        /// <summary>
        /// Logs the export action under the option's number, then writes the grid to Excel with a
        /// header naming the financial year and the dates, formatted as day/month/year.
        /// </summary>
        private void ExcelClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName.Equals("brArbitrageO2481"))
            {
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Arbitrage Cash + Derivative Summary - Excel Click", 2481);
                string sHeader = ("Arbitrage Cash + Derivative Summary Report for the Financial Year  : " + CurrentCompany.FinancialYear + "| Update Date : " + dtUpdateDate.DateTime.ToString("dd/MM/yyyy") + " Market Date : " + dtxtMarketDate.DateTime.ToString("dd/MM/yyyy"));
                if (grdArbitrageCashDeriv.ItemsSource != null)
                {
                    // Any grid filter is cleared before the grid is handed to the exporter.
                    grdArbitrageCashDeriv.FilterString = null;
                    string returnMessage = ExportToExcel.ExportDataGrid(grdArbitrageCashDeriv, "ArbitrageCashDeriv", "ArbitrageCashDeriv", sHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                    // A message appears only when the exporter returns non-blank text.
                    if (!string.IsNullOrWhiteSpace(returnMessage)) MessageHelper.Show(returnMessage, "Export Done", grdArbitrageCashDeriv);
                }
                sHeader = null;
            }
            else
            {
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Funds Deployment - Excel Click", 1425);
                // The funds deployment header omits the market date, matching the hidden market
                // date row.
                string sHeader = ("Funds Deployment for the Financial Year  : " + CurrentCompany.FinancialYear + "| Update Date : " + dtUpdateDate.DateTime.ToString("dd/MM/yyyy"));
                if (grdArbitrageCashDeriv.ItemsSource != null)
                {
                    grdArbitrageCashDeriv.FilterString = null;
                    string returnMessage = ExportToExcel.ExportDataGrid(grdArbitrageCashDeriv, "FundsDeploy", "FundsDeploy", sHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);
                    if (!string.IsNullOrWhiteSpace(returnMessage)) MessageHelper.Show(returnMessage, "Export Done", grdArbitrageCashDeriv);
                }
                sHeader = null;
            }

        }

        private void PrintClick()
        {
            DynamicDXWindow();
        }

        /// <summary>
        /// Logs the print action, then builds the print dialog in code. One layout group holds the
        /// output combo and the copies spinner, a second holds an action control whose OK runs
        /// OkClick.
        /// </summary>
        private void DynamicDXWindow()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brArbitrageO2481") mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Arbitrage Cash + Derivative Summary - Print Click", 2481);
            else mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Funds Deployment - Print Click", 1425);
            obj = new BaseDXWindow();
            cboSlctOtput = new ComboSelectOutput();
            // The handler for this event sets which inputs are editable for the chosen output. It
            // is detached again in Dispose.
            cboSlctOtput.LostFocus += new RoutedEventHandler(cboSlctOtput_LostFocus);
            obj.Width = 620;
            obj.Title = "Print Window";
            LayoutControl LynCntrl = new LayoutControl();
            LynCntrl.Orientation = System.Windows.Controls.Orientation.Vertical;
            LayoutGroup LyGrp = new LayoutGroup();
            LayoutItem LyItem = new LayoutItem();
            cboSlctOtput.WidthComboSlctOutput = "130";
            cboSlctOtput.WidthTextFileName = "110";
            cboSlctOtput.HeightComboSlctOutput = "25";
            cboSlctOtput.HeightTextFileName = "25";
            // Default output file name differs per option.
            if (OptionName.Equals("brArbitrageO2481")) cboSlctOtput.TextFileName = "GLNOPLLO";
            else cboSlctOtput.TextFileName = "ARBFUNDS";
            LyItem.Content = cboSlctOtput;
            // The combo's item list is filtered only when it is non-empty. It is cast back to
            // List<tblld> and its "Screen" entry removed.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                List<tblld> lstOutput = new List<tblld>();
                lstOutput = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                lstOutput = lstOutput.Where(list => list.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = lstOutput;
            }
            LyGrp.Children.Add(LyItem);
            LyItem = new LayoutItem();
            spnNosCopy = new SpinNoOfCopies();
            LyItem.HorizontalAlignment = HorizontalAlignment.Left;
            // The page-skip part of the spinner is hidden; only the copy count is used.
            spnNosCopy.VisiblePageSkip = Visibility.Collapsed;
            spnNosCopy.LabelSpin = "No. of Copies";
            spnNosCopy.Width = 150;
            spnNosCopy.HeightSpinNoOfCopy = "25";
            spnNosCopy.WidthSpinNoOfCopy = "50";
            LyItem.Content = spnNosCopy;
            LyGrp.Children.Add(LyItem);
            LynCntrl.Children.Add(LyGrp);
            LyGrp = new LayoutGroup();
            LyItem = new LayoutItem();
            LyItem.HorizontalAlignment = HorizontalAlignment.Left;
            ActionControl _Actn = new ActionControl();
            obj._CurrActionControl = _Actn;
            _Actn.ShowOk = true;
            _Actn.OkFunc = () => { OkClick(); return true; };
            LyItem.Content = _Actn;
            LyGrp.Children.Add(LyItem);
            LynCntrl.Children.Add(LyGrp);
            obj.Content = LynCntrl;
            // The dialog stays open until the window preview branch of the print completion closes
            // it.
            obj.ShowDialog();

        }

        void obj_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(()=> { this.cboSlctOtput.Focus(); });
        }

        /// <summary>
        /// Locks or unlocks the file name and copy count to match the chosen output. Printer:
        /// copies editable, file name locked. Either preview: both locked and copies reset to 1.
        /// File: both editable. Any other value leaves the previous state.
        /// </summary>
        void cboSlctOtput_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.ReadOnlyTextFile = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = false;
                spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        /// <summary>
        /// Sends the print request for the report behind FileName, with the dates, the file name
        /// text, the copy count from the spinner, the company run date and time, and the option.
        /// </summary>
        private void OkClick()
        {
            mWindowRep = ServiceFactory.CreateMyReportsClient();
            string RunDate = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);
            mWindowRep.GlobalArbitrageDosCompleted += new EventHandler<GlobalArbitrageDosCompletedEventArgs>(mWindowRep_GlobalArbitrageDosCompleted);
            // Convert.ToInt32 on the spinner's SelectedValue sets the copy count sent to the
            // server.
            mWindowRep.GlobalArbitrageDosAsync(FileName, dtUpdateDate.DateTime, dtxtMarketDate.DateTime, Convert.ToString(cboSlctOtput.TextFileName), cboSlctOtput.TextFileName, Convert.ToInt32(spnNosCopy.SelectedValue), Convert.ToString(CurrentCompany.CRUNDATE), Convert.ToString(CurrentCompany.CRUNTIME), OptionName);
        }

        /// <summary>
        /// Branches on the output chosen in the combo at the time the print call completes.
        /// </summary>
        void mWindowRep_GlobalArbitrageDosCompleted(object sender, GlobalArbitrageDosCompletedEventArgs e)
        {
            mWindowRep.GlobalArbitrageDosCompleted -= new EventHandler<GlobalArbitrageDosCompletedEventArgs>(mWindowRep_GlobalArbitrageDosCompleted);
            // The selection is read here, so a change made while the request runs decides the
            // branch.
            string strSlectOutput = cboSlctOtput.SelectedItem.ToString();
            if (strSlectOutput == "Window Preview")
            {
                // Window preview closes the dialog, fetches the report file with a synchronous
                // DownloadFile on the same client, unzips it with ".xml" as extension, and binds a
                // report to it.
                obj.Close();

                object report = null;
                clsZipFile clsZipFl = mWindowRep.DownloadFile(FileName);
                if (clsZipFl != null) DeCompressor.UnZipFile(clsZipFl, ".xml");
                // The cash + derivative report also takes the company phone number and the market
                // date; the funds deployment report takes neither.
                if (OptionName.Equals("brArbitrageO2481"))
                {
                    report = new ArbitrageCashDerivRPT();
                    (report as dynamic).Parameters["pTelnoFen"].Value = CurrentCompany.Telnofen;
                    (report as dynamic).Parameters["MarketDate"].Value = dtxtMarketDate.DateTime.ToString("dd/MM/yyyy");
                }
                else report = new RPTFundsDeployment();

                (report as dynamic).Parameters["FileName"].Value = FileName;
                (report as dynamic).Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                (report as dynamic).Parameters["UpdateDate"].Value = dtUpdateDate.DateTime.ToString("dd/MM/yyyy");
                (report as dynamic).Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                (report as dynamic).Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                // The report is passed with this control to ReportModel; the created object is not
                // kept in a field.
                new ReportModel(report as dynamic, this);
            }
            else if (strSlectOutput == "Dos Preview" || strSlectOutput == "File" || strSlectOutput == "Printer")
            {
                // Dos Preview, File and Printer all go to PrintFactory with the returned zip name
                // and stream, but only when ErrorHandle accepts the result.
                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    // Trace: "File" gives 2, "Printer" gives 1, and the remaining case, "Dos
                    // Preview", gives 4.
                    int iFlag = (strSlectOutput == "File") ? 2 : (strSlectOutput == "Printer") ? 1 : 4;
                    if (iFlag.Equals(4))
                    {
                        var result = MessageHelper.Show("Do you want to open DOS Preview?", "Dos Preview", MsgBoxBtnType.YesNo);
                        // The stream is sent with mode 4 only when the Yes/No prompt returns
                        // Action0; any other answer does nothing.
                        if (result == ErrorWindow.Result.Action0) PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null, true);
                    }
                    else PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, iFlag, null, true);
                }
            }
        }

        /// <summary>
        /// Has a third branch for option values other than the two the rest of the control tests
        /// for.
        /// </summary>
        public string GetTitle()
        {
            if (OptionName.Equals("brArbitrageO2481"))
                return "Client Global Arbitrage Cash + Derivative Segment (Final Summary)";
            else if (OptionName.Equals("brArbitrageO1425"))
                return "Client Global Arbitrage Funds Deployment";
            else
                return "Client Global Arbitrage Net Outstanding Summary";
        }

        /// <summary>
        /// Returns null; the constructor sets the initial focus on the update date itself.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Detaches every handler this control attached, aborts both service clients, disposes the
        /// print dialog controls, and clears the grid source and named elements.
        /// </summary>
        public void Dispose()
        {
            FileName = null;
            obj = null;
            OptionName = null;
            if (cboSlctOtput != null)
            {
                // Removing the handler before Dispose means the combo no longer references this
                // control.
                cboSlctOtput.LostFocus -= new RoutedEventHandler(cboSlctOtput_LostFocus);
                cboSlctOtput.Dispose();
            }
            cboSlctOtput = null;
            if (spnNosCopy != null) spnNosCopy.Dispose();
            spnNosCopy = null;
            if (mWindowRep != null)
            {
                // Abort runs before the completion handlers are removed, so a pending refresh or
                // print result is not delivered to this control.
                mWindowRep.Abort();
                mWindowRep.GlobalArbitrageCompleted -= new EventHandler<GlobalArbitrageCompletedEventArgs>(mWindowRep_GlobalArbitrageCompleted);
                mWindowRep.GlobalArbitrageDosCompleted -= new EventHandler<GlobalArbitrageDosCompletedEventArgs>(mWindowRep_GlobalArbitrageDosCompleted);
                mWindowRep = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            // Dereferences search without a null check; the constructor assigns it in both
            // branches of GridColumnGenerator.
            search.GridControl.ItemsSource = null;
            search = null;
            layoutTop = null;
            dtUpdateDate = null;
            LayMarketDate = null;
            dtxtMarketDate = null;
            navCrud = null;
            ctxtFinalProfitLoss = null;
            lyoutGrid = null;
            grdArbitrageCashDeriv.ItemsSource = null;
            grdArbitrageCashDeriv = null;
            grvdArbitrageCashDeriv = null;
            LayoutRoot = null;
            DataContext = null;
            Content = null;
        }
    }
}
