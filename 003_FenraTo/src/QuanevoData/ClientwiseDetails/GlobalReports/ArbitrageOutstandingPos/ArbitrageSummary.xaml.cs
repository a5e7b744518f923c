/*
 * Loads an arbitrage summary for six user-chosen dates into a grid, exports that grid to Excel,
 * and prints the same summary through a print-option dialog. Refresh reads the six date editors
 * into the td* fields, starts a last-trade-date lookup, disables the editors and requests the
 * summary; the summary completion handler fills the grid and enables the editors again. Print
 * opens a modal option window, and its OK handler sends the td* dates to one of two services
 * depending on the chosen output index. Every service call creates a new client, subscribes a
 * completion handler that detaches itself when it runs, and stores the client in a field so that
 * Dispose can abort it and detach the handlers.
 */
#region    ************* Namespace used for this Form ***************



using System.Windows;

using System.Windows.Controls;

using System.Collections.Generic;

using System.Linq;


using DevExpress.Xpf.Grid;

using DevExpress.Xpf.Editors;

using AppControls;

using System;

using FenraTo.LDErrorWriter;

using System.Reflection;

using System.IO;

using DevExpress.Xml;

using Model;


using DevExpress.XtraReports.UI;

using DevExpress.XtraReports;




using DevExpress.Printing.Core;

using System.Data;

using DevExpress.XtraPrinting;



using FenraTo.QueryDataProxy;


using FenraTo.ReportDataProxy;


using TalteTra;

using System.Globalization;

using System.Windows.Input;

using System.Security.Policy;

using System.Windows.Forms;



using Control = System.Windows.Controls.Control;

using DataGridColumn = DevExpress.Xpf.Grid.GridColumn;

using Line = System.Windows.Shapes.Line;



using DevExpress.Data;

using FenraTo.AddonProxy;
using FenraTo.Web.Reports;

#endregion

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.ArbitrageOutstandingPos

{
    /// <summary>

    /// Interaction logic for ArbitrageSummary.xaml

    /// </summary>

    public partial class ArbitrageSummary : BaseControl, IBaseControl

    {

        #region    ************* Property Used for this Form ***************

        /// <summary>
        /// Title for the print window, set on each print click and cleared in Dispose.
        /// </summary>
        string _Title = string.Empty;

        /// <summary>
        /// Holds the modal print window while it exists; the Closed handler resets it to null, so
        /// Dispose only detaches from a window that is still referenced.
        /// </summary>
        BaseDXWindow dxBillPrint = null;



        BillPrintOption usrPrintOption = null;

        /// <summary>
        /// Starts as an empty instance so the print completion handler can read OutputIndex even
        /// before any dialog has run; the dialog's own object replaces it on each OK.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();



        /// <summary>
        /// Dates sent with every summary and print request, captured only by RefreshClick. Until a
        /// refresh has run they keep the time this control was created, not the editor values.
        /// </summary>
        DateTime tdStartdate = DateTime.Now, tdEnddate= DateTime.Now, tdMarketdate = DateTime.Now;

        DateTime tdProStartdate = DateTime.Now, tdProEnddate = DateTime.Now, tdProMarketDate = DateTime.Now;



        /// <summary>
        /// One field shared by the last-trade-date, summary and query-print calls; each call stores
        /// a new client here, and the completion handlers and Dispose detach through whatever
        /// client this field holds at that moment.
        /// </summary>
        QuanevoDataServiceClient loWebSrv = null;

        MyServiceClient mWindowRep = null;

        /// <summary>
        /// Result of the last-trade-date lookup; only its first entry is read.
        /// </summary>
        List<tblDates> loDates = null;

        /// <summary>
        /// Client for the option-history calls made on print and Excel clicks, kept so Dispose can
        /// abort it.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        #endregion



        #region    ************* Initializing the form ***************

        /// <summary>
        /// Any exception during setup is written to the error log and not rethrown, so the control
        /// can open partly initialised.
        /// </summary>
        public ArbitrageSummary()

        {

            try

            {

                // Asks the host to allow only one open instance of this screen.
                AllowMultipleInstance = false;



                // Must run before the other steps, because each of them touches controls that are
                // declared in the markup.
                InitializeComponent();

                ShortCutBind();

                _CurrActionControl = this.navCrud;



                // Sets the editor defaults before the navigation button handlers are attached.
                FillDetails();

                ButtonFuncCall();



                // Grid button stays disabled until a summary load succeeds and the completion
                // handler enables it.
                navCrud.EnableButton(ButtonType.Grid, false);

            }

            catch (Exception ex)

            {

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }



        #region    .......  For RefreshClick  .......

        /// <summary>
        /// Does the same as FillProfitMarketDate: it looks up the last trade date for the start
        /// date and puts it into the profit end date editor when the result arrives.
        /// </summary>
        private void dtxtStartDate_LostFocus(object sender, RoutedEventArgs e)

        {

            // Helper.year4Dig is applied to the display text first, and ParseExact then needs
            // exactly dd/MM/yyyy; other text throws, and this handler has no catch.
            DateTime tdDate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));



            loWebSrv = ServiceFactory.CreateQuanevoDataClient();

            loWebSrv.getLastTradeDateCompleted += new EventHandler<getLastTradeDateCompletedEventArgs>(loWebSrv_getLastTradeDateCompleted);

            loWebSrv.getLastTradeDateAsync(tdDate);

        }



        /// <summary>
        /// Detaches itself from loWebSrv before reading the result, so one subscription serves
        /// exactly one response.
        /// </summary>
        void loWebSrv_getLastTradeDateCompleted(object sender, getLastTradeDateCompletedEventArgs e)

        {

            loWebSrv.getLastTradeDateCompleted -= new EventHandler<getLastTradeDateCompletedEventArgs>(loWebSrv_getLastTradeDateCompleted);



            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<tblDates>>(e.Result, out loDates))

            {

                // Only the first entry's FOPAYINDATE is used. It updates the editor and not
                // tdProEnddate, so it takes effect at the next refresh, not in a request that was
                // already sent.
                dtxtProEndDate.EditValue = DateTime.ParseExact(loDates[0].FOPAYINDATE, "dd/MM/yyyy", new CultureInfo("en-GB"));

            }

        }



        /// <summary>
        /// Completion of the summary request that RefreshClick starts; it clears the busy state and
        /// the editor lock before it looks at the result.
        /// </summary>
        void loWebSrv_getArbitrageSummaryCompleted(object sender, getArbitrageSummaryCompletedEventArgs e)

        {

            try

            {

                loWebSrv.getArbitrageSummaryCompleted -= new EventHandler<getArbitrageSummaryCompletedEventArgs>(loWebSrv_getArbitrageSummaryCompleted);

                IsLoading = false;

                // The date editors are enabled again after a load, both when data arrives and when
                // none is found.
                EnableDisable(true);



                List<ArbitrageSummEntity> lstArbitrageSummEntity = new List<ArbitrageSummEntity>();

                // The out parameter replaces the empty list created above; the grid is filled only
                // when ErrorHandle reports no error and the result decompresses.
                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<ArbitrageSummEntity>>(e.Result, out lstArbitrageSummEntity))

                {

                    navCrud.EnableButton(ButtonType.Grid, true);

                    grdAccuredBrok.ItemsSource = lstArbitrageSummEntity;

                    // Collapses the top layout group holding the date editors, leaving more room
                    // for the grid.
                    layoutTop.IsCollapsed = true;

                }

                else

                {

                    // On failure the grid keeps whatever rows it already showed, and the Grid
                    // button keeps its earlier state.
                    MessageHelper.Show("Data does not exist for Criteria Specified");

                    return;

                }

                // Drops only the local reference; the grid still holds the list through
                // ItemsSource.
                lstArbitrageSummEntity = null;



            }

            catch (Exception ex)

            {

                IsLoading = false;

                EnableDisable(true);

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }

        #endregion



        #region   .......  For Print Click  .......

        /// <summary>
        /// Completion of the report-service request made for output index 2: it fetches the
        /// generated XML file and opens it in a report with header parameters.
        /// </summary>
        private void mWindowRep_getDosArbitrageSmryCompleted(object sender, FenraTo.ReportDataProxy.getDosArbitrageSmryCompletedEventArgs e)

        {

            try

            {

                mWindowRep.getDosArbitrageSmryCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosArbitrageSmryCompletedEventArgs>(mWindowRep_getDosArbitrageSmryCompleted);

                IsLoading = false;

                // A null result shows the no-data message; a non-null result with an error
                // reported by ErrorHandle does nothing more.
                if (e.Result != null)

                {

                    if (DeCompressor.ErrorHandle(e.Error, ""))

                    {

                        // The service returns the report file's base name in p_OutputType, and
                        // that name is used for both the download and the report parameter.
                        string cRptName = e.p_OutputType;



                        // The download is requested as name.xml and unzipped into the download
                        // path. The unzipped file, named like the zip with .xml replaced by .zip,
                        // is then renamed to name.xml.
                        clsZipFile fileProcessed = mWindowRep.DownloadFile(cRptName + ".xml");

                        if (fileProcessed != null)

                        {

                            DeCompressor.UnZipFile(fileProcessed, ".xml");

                            File.Move(bllBase.getDownloadPath() + fileProcessed.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + cRptName + ".xml");

                        }



                        ArbitrageSumm rptConfoBill = new ArbitrageSumm();



                        // Tells the report which downloaded file to read, by the same base name.
                        rptConfoBill.Parameters["cRptZipFileName"].Value = cRptName;



                        rptConfoBill.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;

                        rptConfoBill.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;

                        rptConfoBill.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;

                        rptConfoBill.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;



                        // Header dates come from the editors at completion time, each formatted
                        // dd/MM/yyyy, not from the td* fields that were sent with the request.
                        rptConfoBill.Parameters["pcStartDate"].Value = dtxtStartDate.DateTime.ToString("dd/MM/yyyy");

                        rptConfoBill.Parameters["pcEndDate"].Value = dtxtEndDate.DateTime.ToString("dd/MM/yyyy");

                        rptConfoBill.Parameters["pcMarketDate"].Value = dtxtMarketDate.DateTime.ToString("dd/MM/yyyy");

                        rptConfoBill.Parameters["pcProStartDate"].Value = dtxtProStartDate.DateTime.ToString("dd/MM/yyyy");

                        rptConfoBill.Parameters["pcProEndDate"].Value = dtxtProEndDate.DateTime.ToString("dd/MM/yyyy");

                        rptConfoBill.Parameters["pcProMarketDate"].Value = dtxtProMarketDate.DateTime.ToString("dd/MM/yyyy");



                        // The instance is not kept; ReportModel receives the report together with
                        // this control.
                        new ReportModel(rptConfoBill, this);

                    }

                }

                else

                {

                    MessageHelper.Show("Data does not exist for the criteria selected by you.", "Incorrect Data Input");

                }

            }

            catch (Exception ex)

            {

                IsLoading = false;

                // Focus is queued on the dispatcher instead of being set directly inside the
                // handler.
                this.Dispatcher.BeginInvoke(new Action(() => { dtxtStartDate.Focus(); }));

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }



        /// <summary>
        /// Completion of the query-service request used for every output index except 2.
        /// </summary>
        void loWebSrv_getDosArbitrageSmryCompleted(object sender, FenraTo.QueryDataProxy.getDosArbitrageSmryCompletedEventArgs e)

        {

            try

            {

                IsLoading = false;

                loWebSrv.getDosArbitrageSmryCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosArbitrageSmryCompletedEventArgs>(loWebSrv_getDosArbitrageSmryCompleted);

                if (e.Result != null)

                {

                    if (DeCompressor.ErrorHandle(e.Error, ""))

                    {

                        // Output index maps to the PrintData mode as index plus one: 0 gives 1, 1
                        // gives 2, 3 gives 4. Any other index reaches no branch and nothing is
                        // output.
                        if (_PrintOptionsSC.OutputIndex == 0)

                        {

                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 1, null);

                        }

                        else if (_PrintOptionsSC.OutputIndex == 1)

                        {

                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 2, null);

                        }

                        else if (_PrintOptionsSC.OutputIndex == 3)

                        {

                            PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, 4, null);

                        }

                    }

                }

                else

                {

                    // Shown only when the result is null; an error reported by ErrorHandle adds no
                    // message here.
                    MessageHelper.Show("No Data Exist for the Code Selected by You", "Incorrect Data Input");

                }

            }

            catch (Exception ex)

            {

                IsLoading = false;

                this.Dispatcher.BeginInvoke(new Action(() => { dtxtStartDate.Focus(); }));



                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }



        }

        #endregion

        #endregion



        #region   ......   .......   #region   Button Function Call  .......
        /// <summary>
        /// Attaches the navigation bar's Refresh, Excel, Print and Info actions. Each one returns
        /// true whatever its outcome.
        /// </summary>
        private void ButtonFuncCall()

        {

            #region Refresh Button Click For Grid Form

            navCrud.RefreshFunc = () =>

            {

                RefreshClick();

                return true;

            };

            #endregion



            #region Export To Excel Button Click For Grid Form

            navCrud.ExportToExcelFunc = () =>

            {

                ExcelClick();

                return true;

            };

            #endregion



            #region Print Button Click For Grid Form

            navCrud.PrintFunc = () =>

            {

                PrintClick();

                return true;

            };

            #endregion



            #region Show Shortcut Key Info

            navCrud.InfoFunc = () =>

            {

                InfoClick();



                return true;

            };

            #endregion



        }

        void InfoClick()

        {

            // Setting this flag shows the shortcut grid that ShortCutBind fills.
            ShowShortcutKeyInfo = true;

        }

        /// <summary>
        /// Fills the shortcut help grid with three rows of name, key and description; it adds no
        /// key bindings.
        /// </summary>
        void ShortCutBind()

        {

            List<tbllds> laoltbllds = new List<tbllds>();



            laoltbllds.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });

            laoltbllds.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            laoltbllds.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });

            ShortcutKeyInfo.FillGrid(laoltbllds);

        }

        /// <summary>
        /// Records the print click through the option-history service, then shows the print-option
        /// dialog as a modal window.
        /// </summary>
        void PrintClick()

        {

            mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Arbitrage Breakup Summary - Print Click", 2479);



            string cBillPath = string.Empty;



            _Title = "Client Wise Global Arbitrage Summary Report";

            cBillPath = "ARBISUMM";





            dxBillPrint = new BaseDXWindow();



            dxBillPrint.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;

            dxBillPrint.VerticalAlignment = System.Windows.VerticalAlignment.Center;



            dxBillPrint.Title = _Title;

            // The dialog's OK button becomes the window's current action control.
            usrPrintOption = new BillPrintOption(" ");

            dxBillPrint._CurrActionControl = usrPrintOption.navPrintOk;



            // The output list is set on Loaded, once the dialog's resources are available: the PDF
            // and Email choices are removed and the combo gets focus.
            usrPrintOption.Loaded += (Src, e) =>

            {





                usrPrintOption.ccboOutput.ItemsSource = (((PrintComboSC)usrPrintOption.Resources["ComboFill"]).PrintOutputSC.Select(Y => Y)).Where(Z => Z.CValueMember != (PrintOutputSC.ExportToPDF).ToString() && Z.CValueMember != (PrintOutputSC.Email).ToString()).ToList();

                usrPrintOption.ccboOutput.Focus();

            };



            // Hides the client, account, brokerage, company, sub-client and report-output groups,
            // leaving the output choice and a file name prefilled with the report code.
            usrPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;

            usrPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;

            usrPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;

            usrPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;

            usrPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;

            usrPrintOption.ctxtFilename.Text = cBillPath;





            usrPrintOption.OkClickEvent += new EventHandler(usrPrintOption_OkClickEvent);

            dxBillPrint.Closed += new EventHandler(dxBillPrint_Closed);



            dxBillPrint.Content = usrPrintOption;

            // Blocks until the window closes, either through the OK handler or by the user closing
            // it.
            dxBillPrint.ShowDialog();



        }

        /// <summary>
        /// The sender is the chosen print options; the dialog is released and closed before any
        /// request starts, and IsLoading stays set until a completion handler clears it.
        /// </summary>
        void usrPrintOption_OkClickEvent(object sender, EventArgs e)

        {

            _PrintOptionsSC = ((PrintOptionsSC)sender);



            usrPrintOption = null;

            dxBillPrint.Content = null;

            dxBillPrint.Close();

            IsLoading = true;



            string cFilename = string.Empty;

            string cUploadPath = string.Empty;

            // Example: output index 3 gives format 1, index 1 gives format 1, and index 0 gives
            // format 0; every index other than 0 or 1 falls back to 1.
            int iServiceIndex = 2;

            int ioutputPutFormat = _PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1 ? Convert.ToInt32(_PrintOptionsSC.OutputIndex) : 1;



            // Index 2 uses the report service, whose handler builds a report from the downloaded
            // XML; every other index uses the query service and PrintFactory.
            if (_PrintOptionsSC.OutputIndex != 2)

            {

                loWebSrv = ServiceFactory.CreateQuanevoDataClient();

                loWebSrv.getDosArbitrageSmryCompleted += new EventHandler<FenraTo.QueryDataProxy.getDosArbitrageSmryCompletedEventArgs>(loWebSrv_getDosArbitrageSmryCompleted);

                loWebSrv.getDosArbitrageSmryAsync(tdStartdate, tdEnddate, tdMarketdate, tdProStartdate, tdProEnddate, tdProMarketDate, iServiceIndex, _PrintOptionsSC.OutputIndex, ioutputPutFormat, _PrintOptionsSC.cFileName, cUploadPath);

            }

            else

            {

                mWindowRep = ServiceFactory.CreateMyReportsClient();

                mWindowRep.getDosArbitrageSmryCompleted += new EventHandler<FenraTo.ReportDataProxy.getDosArbitrageSmryCompletedEventArgs>(mWindowRep_getDosArbitrageSmryCompleted);

                mWindowRep.getDosArbitrageSmryAsync(tdStartdate, tdEnddate, tdMarketdate, tdProStartdate, tdProEnddate, tdProMarketDate, iServiceIndex, _PrintOptionsSC.OutputIndex, ioutputPutFormat, _PrintOptionsSC.cFileName, cUploadPath);

            }

        }

        /// <summary>
        /// Clearing the field here keeps Dispose from detaching from a window that is already
        /// closed.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)

        {

            dxBillPrint = null;

        }

        #endregion



        #region   .......   #region   Fill All The Details .......



        //Fill All The Details

        void FillDetails()

        {

            // Start and end default to the company's global dates, which must be in dd/MM/yyyy
            // form or ParseExact throws.
            dtxtStartDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            dtxtEndDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            // Today's date is written as dd/MM/yyyy and parsed back, which leaves a date with no
            // time part.
            dtxtMarketDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));



            dtxtProStartDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            dtxtProEndDate.EditValue = DateTime.ParseExact(CurrentCompany.GlobalEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));

            dtxtProMarketDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));

        }

        #endregion

        /// <summary>
        /// All six dates are parsed before any request starts; a parse failure is caught, and the
        /// editors are enabled again.
        /// </summary>
        void RefreshClick()

        {

            try

            {

                tdStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                tdMarketdate = DateTime.ParseExact(Helper.year4Dig(dtxtMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));



                tdProStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtProStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                tdProEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtProEndDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

                tdProMarketDate = DateTime.ParseExact(Helper.year4Dig(dtxtProMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));



                // Starts the last-trade-date lookup after the dates are captured, so its answer
                // can change only the profit end date editor.
                FillProfitMarketDate();



                // Fixed format value passed to the summary request.
                int ioutputPutFormat = 2;



                // The editors stay locked until the summary completion handler or the catch below
                // enables them again.
                EnableDisable(false);

                IsLoading = true;

                loWebSrv = ServiceFactory.CreateQuanevoDataClient();

                loWebSrv.getArbitrageSummaryCompleted += new EventHandler<getArbitrageSummaryCompletedEventArgs>(loWebSrv_getArbitrageSummaryCompleted);

                loWebSrv.getArbitrageSummaryAsync(tdStartdate, tdEnddate, tdMarketdate, tdProStartdate, tdProEnddate, tdProMarketDate, ioutputPutFormat);

            }

            catch (Exception ex)

            {

                IsLoading = false;

                EnableDisable(true);

                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

            }

        }



        /// <summary>
        /// Finds the last trade date for the start date; the result updates only the profit end
        /// date editor.
        /// </summary>
        private void FillProfitMarketDate()

        {

            DateTime tdDate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));



            loWebSrv = ServiceFactory.CreateQuanevoDataClient();

            loWebSrv.getLastTradeDateCompleted += new EventHandler<getLastTradeDateCompletedEventArgs>(loWebSrv_getLastTradeDateCompleted);

            loWebSrv.getLastTradeDateAsync(tdDate);

        }

        #region   .......  For Excel Click  .......

        /// <summary>
        /// Exports only when the grid has a data source, meaning at least one summary load has
        /// succeeded.
        /// </summary>
        void ExcelClick()

        {

            if (grdAccuredBrok.ItemsSource != null)

            {

                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client wise details  - Global Reports - Arbitrage Outstanding Position - Arbitrage Breakup Summary - Excel Click", 2479);

                IsLoading = true;

                // Clears any grid filter before exporting.
                grdAccuredBrok.FilterString = null;

                string massage = null;

                string caption = null;



                string strFooter = null, strCaptionTag = null;



                // Two header lines list the period dates and the profit-period dates, taken from
                // the editors and converted to local time.
                massage = "Start Date : " + Convert.ToDateTime(dtxtStartDate.EditValue).ToLocalTime().ToShortDateString() + " End Date : " + Convert.ToDateTime(dtxtEndDate.EditValue).ToLocalTime().ToShortDateString() + " Market Date : " + Convert.ToDateTime(dtxtMarketDate.EditValue).ToLocalTime().ToShortDateString();

                caption = "Profit Period Start Date : " + Convert.ToDateTime(dtxtProStartDate.EditValue).ToLocalTime().ToShortDateString() + " End Date : " + Convert.ToDateTime(dtxtProEndDate.EditValue).ToLocalTime().ToShortDateString() + " Profit Market Date : " + Convert.ToDateTime(dtxtProMarketDate.EditValue).ToLocalTime().ToShortDateString();



                // The financial year heading and the two date lines are joined with a pipe into
                // one caption argument.
                strCaptionTag = "ARBITRAGE BREAKUP SUMMARY FOR THE FINANCIAL YEAR : " + CurrentCompany.FinancialYear + "|" + massage + "|" + caption;



                // The two pipe-separated lists are passed as they stand; a non-blank return value
                // is shown to the user as the export result.
                string msg = ExportToExcel.ExportDataGrid(grdAccuredBrok, "ArbBrkSmry", "ArbBrkSmry", strCaptionTag, CurrentCompany.Telnofen, "CCLIENTCODE|COPERATION", "Cyan|Yellow", AppResources.XLVersion);



                if (!string.IsNullOrWhiteSpace(msg))

                {

                    MessageHelper.Show(msg, "Export Done", "");

                }

                IsLoading = false;

            }

            else

            {

                MessageHelper.Show("Data does not exist to Export");

            }

        }

        #endregion



        /// <summary>
        /// Enables or disables all six date editors together; an exception is logged and not
        /// rethrown.
        /// </summary>
        void EnableDisable(bool p_Opt)

        {

                try

                {

                    dtxtStartDate.IsEnabled = p_Opt;

                    dtxtEndDate.IsEnabled = p_Opt;

                    dtxtMarketDate.IsEnabled = p_Opt;

                    dtxtProMarketDate.IsEnabled = p_Opt;

                    dtxtProStartDate.IsEnabled =p_Opt;

                    dtxtProEndDate.IsEnabled =p_Opt;

                }

                catch (Exception ex)

                {

                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);

                }

        }



        #region   #region   Give Control Title .......
        public string GetTitle()

        {

            return "Arbitrage Summary Report";

        }



        /// <summary>
        /// Start date editor gets focus first when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl

        {

            get

            {

                return this.dtxtStartDate;

            }

        }

        #endregion



        #region   #region   Clear Memory  .......
        /// <summary>
        /// Releases the control in this order: dialog handlers, service clients, the date editors,
        /// then the grid and the layout.
        /// </summary>
        public void Dispose()

        {

            _Title = null;



            if (dxBillPrint != null)

            {

                dxBillPrint.Closed -= new EventHandler(dxBillPrint_Closed);

                dxBillPrint = null;

            }



            if (usrPrintOption != null)

            {

                usrPrintOption.OkClickEvent -= new EventHandler(usrPrintOption_OkClickEvent);

                usrPrintOption = null;

            }



            _PrintOptionsSC = null;



            if (loWebSrv != null)

            {

                // Each client is aborted before its handlers are detached, so a call still in
                // progress is cancelled before its field is cleared.
                loWebSrv.Abort();

                loWebSrv.getLastTradeDateCompleted -= new EventHandler<getLastTradeDateCompletedEventArgs>(loWebSrv_getLastTradeDateCompleted);

                loWebSrv.getArbitrageSummaryCompleted -= new EventHandler<getArbitrageSummaryCompletedEventArgs>(loWebSrv_getArbitrageSummaryCompleted);

                loWebSrv.getDosArbitrageSmryCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosArbitrageSmryCompletedEventArgs>(loWebSrv_getDosArbitrageSmryCompleted);

                loWebSrv = null;

            }

            if (mWindowRep != null)

            {

                mWindowRep.Abort();

                mWindowRep.getDosArbitrageSmryCompleted -= new EventHandler<FenraTo.ReportDataProxy.getDosArbitrageSmryCompletedEventArgs>(mWindowRep_getDosArbitrageSmryCompleted);

                mWindowRep = null;

            }

            if (mOptionHistory != null)

            {

                mOptionHistory.Abort();

                mOptionHistory = null;

            }

            loDates = null;



            // The focus handler is detached before the editor reference is cleared.
            dtxtStartDate.LostFocus -= new RoutedEventHandler(dtxtStartDate_LostFocus);

            dtxtStartDate = null;

            dtxtMarketDate = null;

            dtxtProEndDate = null;

            dtxtProMarketDate = null;

            dtxtProStartDate = null;

            dtxtEndDate = null;



            // The data source and columns are cleared while the grid is still referenced; then the
            // grid and every column field are set to null.
            grdAccuredBrok.ItemsSource = null;

            grdAccuredBrok.Columns.Clear();



            grdAccuredBrok = null;

            Col1 = null;

            Col10 = null;

            Col11 = null;

            Col12 = null;

            Col13 = null;

            Col14 = null;

            Col15 = null;

            Col16 = null;

            Col17 = null;

            Col18 = null;

            Col19 = null;

            Col2 = null;

            Col20 = null;

            Col21 = null;

            Col22 = null;

            Col23 = null;

            Col3 = null;

            Col4 = null;

            Col5 = null;

            Col6 = null;

            Col7 = null;

            Col8 = null;

            Col9 = null;

            grvwAccuredBrok = null;

            layoutTop = null;

            lyoutGrid = null;

            navCrud = null;

            LayoutRoot = null;



            this.DataContext = null;

            this.Content = null;



        }

        #endregion

    }

}
