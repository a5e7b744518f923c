/*
 * Drives a screen that computes span or delayed-payment interest, complete working details or
 * arbitrage interest for a chosen firm, exchanges and date range, and shows the result rows in the
 * grid grSpanIntCal. Options, fixed in the constructor, selects the mode; the mode decides the
 * grid columns, which service is called, which lists are loaded and the title. Every service call
 * follows one pattern: create a client, attach a completed handler, start the async call, and let
 * the handler detach itself and clear IsLoading. A successful calculation stores CsvFileName and
 * ListFileName, and the Excel, print and JV export actions read those names back later. In
 * REMSPANINTCAL mode no service is called: the parameters are joined into a pipe-separated string
 * and handed to SpanIntCalAutoScheduler. Dispose aborts the last client of each kind, detaches
 * handlers and drops every list and control reference.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Mvvm.Native;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using FenraTo.SystemSupportProxy;
using Model;
using System.IO;
using DevExpress.Xpf.Bars;
using FenraTo.Common;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using System.Text;
using TalteTra;

namespace FenraTo.MISReports
{
    public partial class SpanInterestCalculation : BaseControl, IBaseControl
    {

        #region Declaration

        /// <summary>
        /// Used for the fill-details and arbitrage calls; each call creates a new client here, so
        /// Dispose can only abort and detach the most recent one.
        /// </summary>
        MISReportsServiceClient _MISReportProxy = null;
        /// <summary>
        /// Serves the span calculation, the CSV download and the PDF export; replaced by a new
        /// client on each of those calls.
        /// </summary>
        MyServiceClient _ReportDataProxy = null;
        /// <summary>
        /// Serves the credit-account list, the JV parameter post and the multi-select account
        /// search; reassigned per call like the other clients.
        /// </summary>
        MainReportsServiceClient objMainReport = null;
        /// <summary>
        /// Sends usage-history entries and fetches the JV export lists; every assignment replaces
        /// the previous instance.
        /// </summary>
        AddonServiceClient mClient = null;
        SystemSupportServiceClient mSysClient = null;

        /// <summary>
        /// Mode of the screen, set before PageLoad runs because PageLoad, GridColumnGenerator,
        /// CommandRefresh, the logging branches and GetTitle all branch on it.
        /// </summary>
        SpanInterest Options;
        /// <summary>
        /// Builds grid columns from six pipe-separated strings whose entries pair up by position;
        /// GridColumnGenerator and SearchGridColumnGenerator each replace it with a fresh instance
        /// before generating.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Replaced by the object sent from the print dialog's OK event; exportPDF reads its
        /// entire-company flag and the PDF completion handler prefixes its file name to the
        /// download name.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Multi-select account search whose ticked rows are appended to ctxtAccCode;
        /// ButtonInfo_Click replaces it with a new window each time.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();

        /// <summary>
        /// Rows of the multi-select account search; frmSearch_SearchDone reads their NSelect flags,
        /// so it must have been filled by a filter choice first.
        /// </summary>
        List<getClientlisttable> _listAccounts = null;
        List<AppControls.tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Print-options window; its Closed handler resets this to null, which is how OkClick and
        /// the OK handler know whether it is still open.
        /// </summary>
        BaseDXWindow dxWindow = null;
        BillPrintOption SpanIntBillPrintOption = null;
        Uploader objUploader = null;
        ComboBoxEdit objLookup = new ComboBoxEdit();
        /// <summary>
        /// Window that hosts the JV export layout; it is shown after the export lists arrive and
        /// closed by the JV completion handler.
        /// </summary>
        BaseDXWindow dxExport = null;
        /// <summary>
        /// Account list bound to the credit-account combo of the JV export form.
        /// </summary>
        List<getClientlisttable> _lolistTable = null;


        /// <summary>
        /// Raised only in REMSPANINTCAL mode, with the pipe-separated parameter string passed as
        /// the sender rather than this control.
        /// </summary>
        public event EventHandler SpanIntCalAutoScheduler;
        private getNarrationmaster mboj = null;
        /// <summary>
        /// Decompressed list container shared by two completion handlers; each resets it and then
        /// reads items by fixed position.
        /// </summary>
        private List<ListContainer> mContainer = null;
        private List<GetFirmMaster> mFirmdetails = null;
        List<ArbitrageinterestSC> mArbitrageInterest = null;
        /// <summary>
        /// Full narration list kept so a narration code chosen in the combo can be turned into its
        /// four text lines.
        /// </summary>
        private List<getNarrationmaster> _Narration;
        /// <summary>
        /// Rows taken from the grid when Print is clicked; a null or empty list stops the print
        /// flow.
        /// </summary>
        private List<SpanInterestCalculationSC> mList;
        private List<SpanInterestCalculationSC> mSpanInterestCalculation = null;
        private List<clsZipFile> mClsZipFile = null;
        /// <summary>
        /// Filled once by FillCharges; the combo keeps its own reference to the list, so the field
        /// is released right after binding.
        /// </summary>
        private List<Model.tblld> _Criteria = new List<Model.tblld>();
        /// <summary>
        /// Single-select account search used to fill the CGST, SGST, IGST and UGST account boxes.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Full client list for mSearchBox; its radio-button filters work on this list in memory
        /// without another service call.
        /// </summary>
        private List<getClientlisttable> listClient = null;
        /// <summary>
        /// Name of the search edit that started the account search; mSearchBox_SearchDone compares
        /// it with the four GST box names to decide which box receives the chosen code.
        /// </summary>
        private string tcClientCode = string.Empty;

        /// <summary>
        /// Server-side CSV name returned by the last successful calculation; CommandExcel refuses
        /// to run while it is empty.
        /// </summary>
        private string CsvFileName = string.Empty;
        /// <summary>
        /// Zip name returned by the span calculation; it is the file name for the JV import and for
        /// the PDF export, and the arbitrage calculation never sets it.
        /// </summary>
        private string ListFileName = string.Empty;

        /// <summary>
        /// Column spec strings reused by both grid generators, one pipe-separated entry per column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;

        /// <summary>
        /// Scratch values for Criteria_Check: series type, month and date against the voucher
        /// date's month and date.
        /// </summary>
        string cSeriesType = string.Empty;
        string cSeriesMonth = string.Empty;
        string Month = string.Empty;
        string cSeriesDate = string.Empty;
        string Date = string.Empty;

        /// <summary>
        /// Comma-joined codes of the selected exchanges, rebuilt from the combo on every refresh
        /// and every PDF export.
        /// </summary>
        string tcExchangecode = string.Empty;

        /// <summary>
        /// Comma-separated account codes typed or picked into ctxtAccCode; empty means no client
        /// filter.
        /// </summary>
        string tcClientfilter = string.Empty;

        private string tcFirmFilter = string.Empty;

        /// <summary>
        /// Last parameter string handed to the scheduler event in REMSPANINTCAL mode.
        /// </summary>
        string SpanchgScheduler = string.Empty;

        /// <summary>
        /// Random upload name built by ExportToPDF.
        /// </summary>
        private string fileName = string.Empty;
        #endregion

        #region Constructor

        /// <summary>
        /// InitializeComponent must run first because the later steps touch named controls, and
        /// Options must be stored before PageLoad because PageLoad branches on it; any exception is
        /// logged instead of being thrown to the caller.
        /// </summary>
        public SpanInterestCalculation(SpanInterest Option)
        {
            try
            {
                InitializeComponent();
                ShortCutBind();
                _CurrActionControl = btnBasic;
                Options = Option;
                PageLoad();

            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        #endregion

        #region Load Event

        /// <summary>
        /// Sets the layout for the mode, then starts loading firms and exchanges and fills the
        /// charge options.
        /// </summary>
        private void PageLoad()
        {
            ActionFunction();
            // Only Refresh is enabled at start; Excel and Print are enabled by the calculation
            // completion handlers.
            EnableDisablebutton(true, false, false);
            dtpfromDate.DateTime = DateTime.Now;
            dtpToDate.DateTime = DateTime.Now;
            // REMSPANINTCAL results are not shown here, so the grid is hidden and no columns are
            // generated for it.
            if (Options == SpanInterest.REMSPANINTCAL)
            {
                grSpanIntCal.Visibility = Visibility.Collapsed;
            }
            else
            {
                if (Options == SpanInterest.DPCSPANINT)
                {
                    // Only the span interest mode shows the account filter and the GST account
                    // boxes and wires the single-select account search.
                    lytgAccDetails.Visibility = Visibility.Visible;
                    lygrCGST.Visibility = Visibility.Visible;

                    SearchColumnGenerator();
                    // Closed and SearchDone are attached once here; the Closed handler re-adds
                    // SearchDone so exactly one subscription stays in place after each use.
                    mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                    mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                    ccboCharges.Width = 100;
                    ctxtAccCode.Width = 110;
                    ntxtIntAbove.Width = 60;
                    lychrg.Label = "Chrg. Setting";
                    lyChrAbov.Label = "Chrg. Above";
                }
                GridColumnGenerator();

            }
            // The firm and exchange combos stay empty until the FillDetails completion handler
            // runs.
            FillDetails();
            FillCharges();

        }

        private void SearchColumnGenerator()
        {
            try
            {
                // Five text columns for the account search: code, name, terminal, branch and PAN,
                // all visible and none summed.
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Account Search";
                String lcFieldHeader = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
                String lcFieldName = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
                String lcColumnVisible = "Y|Y|Y|Y|Y";
                String lnColumnWidth = "100|250|120|100|120";
                String lcDataType = "C|C|C|C|C";
                String lcColumnSummary = "N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, mSearchBox.GridControl, "", false, "", "");
                lcFieldHeader = null; lcFieldName = null; lcColumnVisible = null; lnColumnWidth = null; lcDataType = null; lcColumnSummary = null;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        void mSearchBox_Closed(object sender, EventArgs e)
        {
            // Detaching and then re-attaching keeps a single SearchDone subscription, and removing
            // the radio handler undoes the one Searchrecord adds on every opening, so handlers do
            // not pile up over repeated searches.
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

        }

        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                // Only a completed search copies anything; a cancelled search returns and leaves
                // the boxes unchanged.
                if (completedWork == true)
                {
                    // This local shadows the narration field of the same name and holds the
                    // selected search row.
                    getClientlisttable mboj = mSearchBox.GridControl.SelectedItem as getClientlisttable;

                    // The chosen OOWNCODE goes into whichever GST box tcClientCode names; if it
                    // names none of the four, nothing is written but the window still hides.
                    if (tcClientCode == "ctxtGCST")
                        ctxtGCST.Text = mboj.OOWNCODE;

                    else if (tcClientCode == "ctxtSGST")
                        ctxtSGST.Text = mboj.OOWNCODE;
                    else if (tcClientCode == "ctxtIGST")
                        ctxtIGST.Text = mboj.OOWNCODE;
                    else if (tcClientCode == "ctxtUGST")
                        ctxtUGST.Text = mboj.OOWNCODE;
                    mSearchBox.Hide();
                    // Both assignments only touch locals and have no effect beyond this method.
                    completedWork = false;
                    mboj = null;
                }
                else
                {
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void FillCharges()
        {
            // The four labels must match exactly the text tested with Contains in CommandRefresh
            // and exportPDF, since each label turns on one flag sent to the service.
            _Criteria.Add(new Model.tblld() { Str1 = "Credit Balance Interest" });
            _Criteria.Add(new Model.tblld() { Str1 = "Exclude F & O"});
            _Criteria.Add(new Model.tblld() { Str1 = "Set Off Balance" });
            _Criteria.Add(new Model.tblld() { Str1 = "Include Margin"});
            ccboCharges.DisplayMember = "Str1";
            ccboCharges.ValueMember = "Str1";
        
            ccboCharges.ItemsSource = _Criteria;
            // Index 0 makes Credit Balance Interest the default choice.
            ccboCharges.SelectedIndex = 0;
            _Criteria = null;
        }

        #endregion

        #region Action Function

        private void ActionFunction()
        {
            // The export button and its JV export callback are turned on only for the listed
            // licence values or when Helper.MyCondition holds; the other callbacks are wired for
            // every licence.
            if (((App)Application.Current).lcLicVal == "NSB-000001" || ((App)Application.Current).lcLicVal == "IND-000001" || Helper.MyCondition() || ((App)Application.Current).lcLicVal == "FOR-000001")
            {
                btnBasic.ShowExport = true;
                btnBasic.ExportFunc = new Func<bool>(CommandExport);
            }
            // Each toolbar lambda runs its action and returns true whatever the action did.
            btnBasic.RefreshFunc = new Func<bool>(() => { CommandRefresh(); return true; });
            btnBasic.ExportToExcelFunc = new Func<bool>(() => { CommandExcel(); return true; });
            btnBasic.PrintFunc = new Func<bool>(() => { ExportClick(); return true; });
            btnBasic.InfoFunc =new Func<bool>(() => { InfoClick(); return true; });
            // The OK button of the JV export form starts the voucher post in OkClick.
            navCrud1.OkFunc =new Func<bool>(() => { OkClick(); return true; });

        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        #endregion


        #region ShortCut

        //Fill Shortcut
        private void ShortCutBind()
        {
            // These rows only describe the Alt shortcuts in the info grid; the key bindings
            // themselves are not made here.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        #endregion

        #region Fill Details

        private void FillDetails()
        {

            try
            {
                // The mode name from Options.ToString() tells the service which lists to return;
                // the completion handler binds firms, exchanges and, for span interest, states.
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SpanIntCalFillDetailsCompleted += new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(_MISReportProxy_SpanIntCalFillDetailsCompleted);
                _MISReportProxy.SpanIntCalFillDetailsAsync(Options.ToString());
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);

            }
        }

        #endregion

        #region Export

        private bool CommandExport()
        {
            // An empty grid means no calculation has been shown yet, so JV export is refused.
            if (grSpanIntCal.VisibleRowCount > 0)
            {
                // Each mode writes its own usage-history entry; the entry text and number are
                // passed as they stand.
                if (Options == SpanInterest.ARBITRAGEINTCAL)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Arbitrage Interest Calculation - Export Click", 2092);
                }
                if (Options == SpanInterest.DPCSPANINT)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Span Interest Calculation - Export Click", 2083);
                }
                if (Options == SpanInterest.COMPWD)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Complete Working Details - Export Click", 2084);
                }
                // Two independent calls follow: the client list for the credit-account combo and
                // the export lists that open the JV window; each completion clears IsLoading, so
                // the flag drops when the first one returns.
                IsLoading = true;


                objMainReport = ServiceFactory.CreateMainReportsClient();
                objMainReport.getClientListCompleted += new EventHandler<FenraTo.MainReportProxy.getClientListCompletedEventArgs>(objMainReport_getClientListCompleted);
                objMainReport.getClientListAsync();

                mClient = ServiceFactory.CreateAddonServiceClient();
                mClient.GetOffSetDetailsAsync("");
                mClient.GetOffSetDetailsCompleted += new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded");
                return false;
            }
            return true;
        }

        /// <summary>
        /// Checks the voucher date against the selected series. For a Monthly series the voucher
        /// date's two-digit month, such as "03" for March, must equal SERIESMONTH exactly as a
        /// string; for a Daily series the dd/MM/yyyy text of the voucher date must equal the series
        /// date in the same format. A null series date becomes an empty string and never matches.
        /// Any other series type passes without a check.
        /// </summary>
        private bool Criteria_Check()
        {
            cSeriesType = (ccboSeries.SelectedItem as getSeriesmaster).SERIESTYPE;
            cSeriesMonth = (ccboSeries.SelectedItem as getSeriesmaster).SERIESMONTH;
            Month = dtxtVoucherDate.DateTime.ToString("MM");
            DateTime? getdate = (ccboSeries.SelectedItem as getSeriesmaster).SERIESDATE;
            // Formatting both sides with the same dd/MM/yyyy pattern makes the comparison ignore
            // the time of day.
            cSeriesDate = getdate.HasValue ? getdate.Value.ToString("dd/MM/yyyy") : string.Empty;
            Date = dtxtVoucherDate.DateTime.ToString("dd/MM/yyyy");
            if (cSeriesType == "Monthly")
            {
                if (cSeriesMonth != Month)
                {
                    MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", MsgBoxBtnType.Ok, "Alert");
                    return false;
                }
                else
                    return true;
            }
            else if (cSeriesType == "Daily")
            {
                if (cSeriesDate != Date)
                {
                    MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", MsgBoxBtnType.Ok, "Alert");
                    return false;
                }
                else
                    return true;
            }
            else
            return true;
        }

        /// <summary>
        /// Builds the JV import request from the export form and the last span result file, then
        /// posts it; the reply handler saves the returned zip and closes the export window.
        /// </summary>
        private void OkClick()
        {
            objMainReport = ServiceFactory.CreateMainReportsClient();
            bool _criteria = Criteria_Check();
            // A failed series check shows its own message and sends nothing.
            if (_criteria == true)
            {
            JvImportparam getDetails;
            getDetails = new JvImportparam();
            // ListFileName comes from the last span calculation, so the voucher is built from that
            // result file rather than from the rows now on screen.
            getDetails.CFileName = ListFileName;            
            // The voucher number sent is the series' LASTSERIESNO value as loaded.
            getDetails.cVoucherNumber = (ccboSeries.SelectedItem as getSeriesmaster).LASTSERIESNO;
            getDetails.cSeriesCode = (ccboSeries.SelectedItem as getSeriesmaster).SERIESCODE;
            getDetails.cExchCode = (cboExchange.SelectedItem as getExchangemaster).CODE;
            getDetails.dVoucherDate = Convert.ToDateTime(dtxtVoucherDate.EditValue as object);
            getDetails.cNarration1 = ctxtNarrat1.Text;
            getDetails.cNarration2 = ctxtNarrat2.Text;
            getDetails.cNarration3 = ctxtNarrat3.Text;
            getDetails.cNarration4 = ctxtNarrat4.Text;
            getDetails.cInterestAcc = (cboCrAccount.SelectedItem as getClientlisttable).OOWNCODE;
            getDetails.cOption = "SPANINT";
            // The CGST checkbox travels as 1 when ticked and 0 when unticked or unset.
            getDetails.nAplyCGST = (chkGCST.IsChecked == true) ? 1 : 0;
            getDetails.CGST = ctxtGCST.Text;
            getDetails.SGST = ctxtSGST.Text;
            getDetails.IGST = ctxtIGST.Text;
            getDetails.UGST = ctxtUGST.Text;
            objMainReport.JvParamListCompleted += new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
            objMainReport.JvParamListAsync(getDetails);

            // Closes the print-options window if it is still open; the JV window itself stays open
            // until the reply arrives.
            if (dxWindow != null)
                dxWindow.Close();
            IsLoading = true;
            }

        }

        #endregion


        #region Command Excel

        private void CommandExcel()
        {
            try
            {
                // Both a shown result and a server CSV name are needed; a grid filled but without
                // a CSV name still gets the no-data message.
                if (grSpanIntCal.VisibleRowCount > 0 && CsvFileName != string.Empty)
                {
                    if (Options == SpanInterest.ARBITRAGEINTCAL)
                    {
                        mClient = ServiceFactory.CreateAddonServiceClient();
                        mClient.OptionHistoryAsync("Personal Addon II", "Arbitrage Interest Calculation - Excel Click", 2092);
                    }

                    if (Options == SpanInterest.DPCSPANINT)
                    {
                        mClient = ServiceFactory.CreateAddonServiceClient();
                        mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Span Interest Calculation - Excel Click", 2083);
                    }
                    if (Options == SpanInterest.COMPWD)
                    {
                        mClient = ServiceFactory.CreateAddonServiceClient();
                        mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Complete Working Details - Excel Click", 2084);
                    }
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    IsLoading = true;
                    _ReportDataProxy.SpaninterestcalculationCSVCompleted += new EventHandler<FenraTo.ReportDataProxy.SpaninterestcalculationCSVCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCSVCompleted);
                    // The service returns a zipped CSV; saving it is handled by the completion
                    // handler.
                    _ReportDataProxy.SpaninterestcalculationCSVAsync(CsvFileName);
                    // The call is async, so the loading flag is cleared here before the reply
                    // arrives.
                    IsLoading = false;
                }
                else
                {

                    MessageHelper.Show("Data does not Exist");
                }

            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Command Refresh

        private void CommandRefresh()
        {
            try
            {
                // Only the complete-working-details mode logs a refresh entry.
                if (Options == SpanInterest.COMPWD)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Complete Working Details - Refresh Click", 2084);
                }
                // Default account setting sent to the service; it becomes 1 for the IND licence
                // value or when Helper.MyCondition holds, and REMSPANINTCAL always forces 1.
                int lnSerAccounts = 2;
                if (dtpfromDate.DisplayText == "")
                {
                    MessageHelper.Show("From date can not be left Empty", "Transaction Date problem");
                    return;
                }
                if (dtpToDate.DisplayText == "")
                {
                    MessageHelper.Show("To date can not be left Empty", "Transaction Date problem");
                    return;
                }
                // TimeSpan.Days drops the fraction, so only a from-date at least a full day ahead
                // is rejected; a from-date 23 hours ahead gives Days 0 and passes.
                if ((dtpfromDate.DateTime - DateTime.Now).Days > 0)
                {
                    ErrorWindow.Result mbox = MessageHelper.Show("From date can not be greater than Today's date", "Transaction Date problem");
                    return;
                }
                // DateTime.Compare includes the time part, so equal calendar days pass only if the
                // from-time is not later than the to-time.
                int retValres = DateTime.Compare(dtpfromDate.DateTime, dtpToDate.DateTime);
                if (retValres > 0)
                {
                    ErrorWindow.Result mbox = MessageHelper.Show("Start date has to be Less than End Date", "Transaction Date problem");
                    return;
                }
                double lnAbove = 0;
                if (!String.IsNullOrWhiteSpace(ntxtIntAbove.Text))
                {
                    lnAbove = Convert.ToDouble(ntxtIntAbove.Text);
                    if (lnAbove < 0)
                    {
                        MessageHelper.Show("Charges Above should not be Less than Zero");
                        return;
                    }
                }

                // Each flag is 1 when the combo's display text contains that option's label, so
                // several options shown together set several flags.
                int lnLedBal = ccboCharges.Text.Contains("Credit Balance Interest") == true ? 1 : 0;
                int lnFOBal = ccboCharges.Text.Contains("Exclude F & O") == true ? 1 : 0;
                int lnSetOff = ccboCharges.Text.Contains("Set Off Balance") == true ? 1 : 0;
                int lnIncMar = ccboCharges.Text.Contains("Include Margin") == true ? 1 : 0;
                tcExchangecode = string.Empty;
                if (ccboExchange.SelectedItems.Count == 0)
                {
                    MessageHelper.Show("Please Select Exchange to Retrieve Data");
                    return;
                }
                else
                {
                    // The multi-select combo's selection is read as a collection of exchange
                    // master rows.
                    IList blist = ccboExchange.SelectedItems as ObservableCollection<Object>;

                    for (int i = 0; i <= blist.Count - 1; i++)
                    {
                        getExchangemaster objrow = (getExchangemaster)blist[i];
                        tcExchangecode += objrow.CODE + ",";
                    }
                }
                // Drops the trailing comma: exchanges A and B build "A,B," and become "A,B". The
                // empty-selection check above guarantees at least one code.
                tcExchangecode = tcExchangecode.Substring(0, tcExchangecode.Length - 1);
                IsLoading = true;
                // The busy animation starts here; the completion handlers stop it, and the
                // scheduler branch stops it at once.
                myFlipper.StartTimer();
                // Cleared before each branch so a filter from an earlier refresh is not reused.
                tcClientfilter = string.Empty;
                if (((App)Application.Current).lcLicVal == "IND-000001" || Helper.MyCondition())
                    lnSerAccounts = 1;
                else if (((App)Application.Current).lcLicVal == "NSB-000001")
                    lnSerAccounts = 2;

                string lcState;
                if (Options == SpanInterest.ARBITRAGEINTCAL)
                {
                    // The arbitrage call sends the firm display text and an empty client filter,
                    // since this branch never reads ctxtAccCode.
                    tcFirmFilter = ccboFirm.DisplayText;
                    _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                    _MISReportProxy.ArbitrageinterestCompleted += new EventHandler<ArbitrageinterestCompletedEventArgs>(_MISReportProxy_ArbitrageinterestCompleted);
                    _MISReportProxy.ArbitrageinterestAsync(lnLedBal, dtpfromDate.DateTime, dtpToDate.DateTime, lnFOBal, lnSetOff, tcExchangecode, lnIncMar, tcFirmFilter, tcClientfilter);
                }
                else if (Options == SpanInterest.REMSPANINTCAL)
                {
                    lnSerAccounts = 1;
                    if (!String.IsNullOrWhiteSpace(ctxtAccCode.Text))
                    {
                        tcClientfilter = ctxtAccCode.Text;
                    }
                    // Field order is firm, from date, to date (both dd/MM/yyyy), ledger flag, F
                    // and O flag, set-off flag, comma-joined exchanges, margin flag, threshold,
                    // account setting, mode name and client filter; whatever receives it must
                    // split on the pipe in this order.
                    this.SpanchgScheduler = ccboFirm.DisplayText + '|' + dtpfromDate.DateTime.ToString("dd/MM/yyyy") + '|' + dtpToDate.DateTime.ToString("dd/MM/yyyy") + '|' + lnLedBal + '|' + lnFOBal + '|' + lnSetOff + '|' + tcExchangecode + '|' + lnIncMar + '|' + lnAbove + '|' + lnSerAccounts + '|' + Options + '|' + tcClientfilter;
                    // The event runs synchronously and no service is called, so loading and the
                    // timer stop right after it.
                    SpanIntCalAutoScheduler(this.SpanchgScheduler, new EventArgs());
                    IsLoading = false;
                    myFlipper.StopTimer();
                }
                else
                {
                    // The grid is emptied before the new request so old rows are not shown while
                    // the calculation runs.
                    grSpanIntCal.ItemsSource = null;
                    if (!String.IsNullOrWhiteSpace(ctxtAccCode.Text))
                    {
                        tcClientfilter = ctxtAccCode.Text;
                    }
                    // No state selected sends an empty state.
                    lcState = cboStateLookup.SelectedItem != null ? (cboStateLookup.SelectedItem as StateSC).cstate : "";
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.SpaninterestcalculationCompleted += new EventHandler<SpaninterestcalculationCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCompleted);
                    // Convert.ToInt32 on the CGST checkbox gives 1 when ticked and 0 when unticked
                    // or null.
                    _ReportDataProxy.SpaninterestcalculationAsync(ccboFirm.DisplayText, dtpfromDate.DateTime, dtpToDate.DateTime, lnLedBal, lnFOBal, lnSetOff, tcExchangecode, lnIncMar, lnAbove, lnSerAccounts, Options, tcClientfilter, ctxtGCST.Text,ctxtSGST.Text,ctxtIGST.Text, ctxtUGST.Text, Convert.ToInt32(chkGCST.IsChecked), lcState);
                }

            }
            catch (Exception ex)
            {

                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Misc Function

        private void EnableDisablebutton(bool lbRefresh, bool lbExcel, bool lbPrint)
        {
            // The three flags map in order to Refresh, Excel export and Print.
            btnBasic.EnableButton(AppControls.ButtonType.REFRESH, lbRefresh);
            btnBasic.EnableButton(AppControls.ButtonType.EXCELEXPORT, lbExcel);
            btnBasic.EnableButton(AppControls.ButtonType.PRINT, lbPrint);
        }


        //Key down event of Exchange
        private void ccboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the popup; this handler is shared, and any sender other than the
            // exchange combo opens the charges popup.
            if (e.Key == Key.Space)
            {
                if (sender == ccboExchange)
                    ccboExchange.ShowPopup();
                else
                    ccboCharges.ShowPopup();
            }
        }

        //grid column generator
        private void GridColumnGenerator()
        {
            try
            {
                // Columns are rebuilt from the spec strings chosen by mode. Headers, field names,
                // widths, data types, visibility and summary flags pair up by position, so
                // inserting a column means adding an entry at the same place in every string. If
                // no mode matches, the strings keep whatever values they already hold.
                grSpanIntCal.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                if (Options == SpanInterest.DPCSPANINT)
                {
                    // The listed licence values or Helper.MyCondition get the 27-column span
                    // layout; every other licence gets the 33-column layout that also carries
                    // dealer, family and hierarchy codes.
                    if (Helper.MyCondition() || ((App)Application.Current).lcLicVal == "IND-000001" || ((App)Application.Current).lcLicVal == "NSB-000001")
                    {
                        lcFieldHeader = "Client code|Client Name|Branchcode|Date|Dr amount|Cr amount|Net Balance|Normal DPC rate|Normal DPC amount|Initial Margin|Exposure Margin|Total Margin|Collateral Value|Value of Stock|Chargeable Margin|Margin DPC amount|Total DPC amount|Sum of total|CGST Charges|SGST Charges|IGST Charges|UGST Charges|Sum of Int total|CGST Sum|SGST Sum|IGST Sum|UGST Sum";
                        lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|DDTOFTRAN|NDRAMOUNT|NCRAMOUNT|NBALANCE|CHARGEINTEREST|NINTONACBAL|NNIFTYSTOCKVALUE|NNONNIFTYSTOCKVALUE|NMARGIN|NFOCOLVALUE|NNIFTYBENSTOCK|NDPCVALUE|NDPCINT|TOTALINTEREST|NSPANINTEREST|ncgstcharges|nsgstcharges|nigstcharges|nugstcharges|sumtotint|ncgsttotalsum|nsgsttotalsum|nigsttotalsum|nugsttotalsum";
                        lnColumnWidth = "90|200|60|90|80|80|80|80|80|80|80|80|80|80|80|80|80|80|100|100|100|100|80|100|100|100|100";
                        lcDataType = "C|C|C|D|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                        // Hidden columns can still be summed: here the Sum of total and the four
                        // GST charge columns are hidden but summed, while the four GST Sum columns
                        // are hidden and not summed.
                        lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N";
                    }
                    else
                    {
                        lcFieldHeader = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader|Indtroducer|Relationship|Transaction Date|Dr. Amount|Cr. Amount|Net Ledger Balance|Normal DPC Rate|Normal DPC Amount|Total Span Margin|FDR/BG|Value of Nifty Stocks|Nifty Stock %|Value of Other Collaterals|Chargeable Span Margin|Span DPC Rate|Span DPC Amount|Total DPC Amount|CGST Charges|SGST Charges|IGST Charges|UGST Charges|Sum of Int total|CGST Sum|SGST Sum|IGST Sum|UGST Sum";
                        lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|DDTOFTRAN|NDRAMOUNT|NCRAMOUNT|NBALANCE|CHARGEINTEREST|NINTONACBAL|NMARGIN|NFOCOLVALUE|NNIFTYSTOCKVALUE|NNIFTYPERCENT|NNONNIFTYSTOCKVALUE|NDPCVALUE|NSPANINTEREST|NDPCINT|TOTALINTEREST|ncgstcharges|nsgstcharges|nigstcharges|nugstcharges|sumtotint|ncgsttotalsum|nsgsttotalsum|nigsttotalsum|nugsttotalsum";
                        lnColumnWidth = "80|250|50|80|80|80|80|80|80|100|110|110|100|100|100|100|100|80|100|100|100|100|100|110|100|100|100|100|110|100|100|100|100";
                        lcDataType = "C|C|C|C|C|C|C|C|C|D|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|N2|N2|N2|N2|N2";
                        // The six hierarchy codes and all GST columns are hidden; the amount
                        // columns from Dr. Amount to UGST Charges carry summaries.
                        lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N";
                        lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N";
                    }
                }
                else if (Options == SpanInterest.COMPWD)
                {
                    // Complete working details adds mark-to-market, FDR and beneficiary or POA
                    // stock values; the hierarchy codes are hidden and every numeric column is
                    // summed.
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader|Indtroducer|Relationship|Transaction Date|Dr. Amount|Cr. Amount|Net Ledger Balance|Normal DPC Rate|Normal DPC Amount|Initial Margin|MVM|Chargeable Span|Span DPC|Span DPC Value|EXCL_MVM|RFL_BNFT|FDR|Ben Nifty Value|Ben NCD Value|POA Nifty Value|POA NCD Value|NIFTY_BNFT";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|DDTOFTRAN|NDRAMOUNT|NCRAMOUNT|NBALANCE|CHARGEINTEREST|NINTONACBAL|NMARGIN|MVM|NDPCVALUE|NSPANINTEREST|NDPCINT|EXCL_MVM|RFL_BNFT|NFOCOLVALUE|NNIFTYBENSTOCK|NNONNIFTYBENSTOCK|NNIFTYPOASTOCK|NNONNIFTYPOASTOCK|NNIFTYPERCENT";
                    lnColumnWidth = "80|250|50|80|80|80|80|80|80|80|100|100|100|100|100|100|100|80|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|C|D|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR|NR";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                }
                else if (Options == SpanInterest.ARBITRAGEINTCAL)
                {
                    // The arbitrage layout puts the transaction date first; Dr and Cr amounts,
                    // number of days and total interest are summed, while net balance and the
                    // charged and credit interest columns are not.
                    lcFieldHeader = "Transaction Dt.|Client Code|Client Name|Terminal Code|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader|Indtroducer|Relationship|Dr. Amount|Cr. Amount|Net Ledger Balance|No. Of Days|Interest Charged|Credit Interest|Total Interest";
                    lcFieldName = "DTRANDATE|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDEALERCODE|CFAMILY|CSUBFAMILY|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NLEDGERDEBIT|NLEDGERCREDIT|NLEDBALANCE|NNOOFDAYS|NCHARGEINTEREST|NCREDITINTEREST|NINTEREST";
                    lnColumnWidth = "100|100|250|80|50|80|80|80|80|80|80|110|110|100|100|110|110|110";
                    lcDataType = "D|C|C|C|C|C|C|C|C|C|C|NR|NR|NR|N|NR|NR|NR";
                    lcColumnVisible = "Y|Y|Y|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|N|Y";
                }
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grSpanIntCal, "", false, "", "");
            }
            catch (Exception ex)
            {                
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        //to generate searchbox
        public void SearchGridColumnGenerator()
        {
            try
            {
                // Builds the multi-select account grid; the leading Select column, of type K, is
                // bound to NSelect, the flag frmSearch_SearchDone reads to find ticked rows.
                frmSearch.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                frmSearch.Title = "UDS Window";
                lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|SUBFAMILY|FAMILY|DEALERCODE|SUBCODE";
                lnColumnWidth = "70|100|250|100|100|100|100|100|100";
                lcDataType = "K|C|C|C|C|C|C|C|C";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "Y|N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, frmSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        //export to Pdf
        private void exportPDF(string fileName)
        {
            // Flags, threshold and exchange string are read from the controls at the moment of
            // printing, so changes made after the last refresh go into the PDF request.
            int lnLedBal = ccboCharges.Text.Contains("Credit Balance Interest") == true ? 1 : 0;
            int lnFOBal = ccboCharges.Text.Contains("Exclude F & O") == true ? 1 : 0;
            int lnSetOff = ccboCharges.Text.Contains("Set Off Balance") == true ? 1 : 0;
            int lnIncMar = ccboCharges.Text.Contains("Include Margin") == true ? 1 : 0;
            tcExchangecode = string.Empty;
            double lnAbove = 0;
            if (!String.IsNullOrWhiteSpace(ntxtIntAbove.Text))
            {
                lnAbove = Convert.ToDouble(ntxtIntAbove.Text);
                if (lnAbove < 0)
                {
                    MessageHelper.Show("Charges Above should not be Less than Zero");
                    return;
                }
            }
            // The entire-company choice from the print dialog is sent as an integer.
            int isEntireCompany = Convert.ToInt32(_PrintOptionsSC.IsCompanyEntire);
            if (ccboExchange.SelectedItems.Count == 0)
            {
                MessageHelper.Show("Please Select Exchange to Retrieve Data");
                return;
            }
            else
            {
                IList blist = ccboExchange.SelectedItems as ObservableCollection<Object>;

                for (int i = 0; i <= blist.Count - 1; i++)
                {
                    getExchangemaster objrow = (getExchangemaster)blist[i];
                    tcExchangecode += objrow.CODE + ",";
                }
            }
            // Same trailing-comma trim as in CommandRefresh; the selection check above ensures the
            // string is not empty.
            tcExchangecode = tcExchangecode.Substring(0, tcExchangecode.Length - 1);
            _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
            _ReportDataProxy.GetSpaninterestcalculationPDFCompleted += new EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs>(_ReportDataProxy_GetSpaninterestcalculationPDFCompleted);
            // The company phone and two address lines from CurrentCompany go with the request; the
            // completion handler saves the resulting file.
            _ReportDataProxy.GetSpaninterestcalculationPDFAsync(ccboFirm.DisplayText, dtpfromDate.DateTime, dtpToDate.DateTime, lnLedBal, lnFOBal, lnSetOff, tcExchangecode, lnIncMar, lnAbove, CurrentCompany.Telnofen, fileName, isEntireCompany, CurrentCompany.address1, CurrentCompany.address2);
            IsLoading = true;
            myFlipper.StartTimer();

        }

        private void ExportToPDF()
        {
            // A blank print file name only produces a message here; the upload below still runs.
            if (String.IsNullOrWhiteSpace(_PrintOptionsSC.cFileName))
                MessageHelper.Show("Please Enter File Name", "Required");
            var random = new Random();

            // Name is a random number from 1 to 999999 followed by the UTC time of day with ':'
            // and '.' removed, plus ".txt"; for example 4821 at 10:15:30.1234567 gives
            // "48211015301234567.txt".
            fileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            {

                List<SpanInterestCalculationSC> _lstFile = grSpanIntCal.ItemsSource as List<SpanInterestCalculationSC>;

                // The grid rows are compressed and uploaded under that name; the upload completion
                // then calls exportPDF with the uploaded file name.
                byte[] result = DeCompressor.ExecuteCompressInByte<List<SpanInterestCalculationSC>>(_lstFile);
                objUploader = new Uploader(fileName, result);
                objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
        }

        private void ExportClick()
        {
            // Arbitrage results are a different list type, so this cast yields null for them and
            // the refresh message is shown; that mode also leaves Print disabled.
            mList = grSpanIntCal.ItemsSource as List<SpanInterestCalculationSC>;
            if (mList != null && mList.Count > 0)
            {
                if (Options == SpanInterest.ARBITRAGEINTCAL)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Arbitrage Interest Calculation - Print Click", 2092);
                }

                if (Options == SpanInterest.DPCSPANINT)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Span Interest Calculation - Print Click", 2083);
                }
                if (Options == SpanInterest.COMPWD)
                {
                    mClient = ServiceFactory.CreateAddonServiceClient();
                    mClient.OptionHistoryAsync("Personal Addon II", "Delayed Payment Charges - Complete Working Details - Print Click", 2084);
                }
                // The shared print-options control is set up for a PDF of this report: client
                // alphabet ranges, brokerage choices, copies and company group are hidden, while
                // account range, UDS selection and the PDF/zip choice are shown.
                SpanIntBillPrintOption = new BillPrintOption(" ");
                // On load the output list is cut down to PDF only, and OK sends the export request
                // for ListFileName.
                SpanIntBillPrintOption.Loaded += new RoutedEventHandler(SpanIntBillPrintOption_Loaded);
                SpanIntBillPrintOption.OkClickEvent += new EventHandler(BenChargBillPrintOption_OkClickEvent);
                dxWindow = new BaseDXWindow()
                {
                    AnimationType = WindowAnimationType.Both,                   
                    Title = "Span Interest Charges Window",
                    Content = SpanIntBillPrintOption,

                };
                dxWindow.Closed += new EventHandler(dxWindow_Closed);
                SpanIntBillPrintOption.ccboOutput.SelectedIndex = 0;
                // The default file name is editable because the field is set writable and enabled
                // below.
                SpanIntBillPrintOption.ctxtFilename.Text = "SPANINTEREST";
                SpanIntBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.chkEntComp.IsChecked = false;
                SpanIntBillPrintOption.lytPDFZIP.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytNoofCopies.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                SpanIntBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytItemEntAcc.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.cboBrokA.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.cboBrokB.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
                SpanIntBillPrintOption.layoutItem12.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytClientRange.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytClientUds.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.ctxtUdsSel.Visibility = Visibility.Visible;
                   
            
                SpanIntBillPrintOption.lytAccountFrom.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytAccountTo.Visibility = Visibility.Visible;
                SpanIntBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;

                SpanIntBillPrintOption.ctxtFilename.IsReadOnly = false;
                SpanIntBillPrintOption.ctxtFilename.IsEnabled = true;

                
                // The window is modal; its Closed handler clears dxWindow.
                dxWindow.ShowDialog();
            }
            else
                MessageHelper.Show("Please Click on Refresh. To Download the Data");
        }

        private void Searchrecord()
        {
            // Rows are cleared before showing; they are filled when the client list call started
            // by the search click returns.
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            // Attached on every opening and removed by mSearchBox_Closed.
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }

        /// <summary>
        /// Default zip name offered when saving the downloaded CSV.
        /// </summary>
        private string lcFileName = string.Empty;
        /// <summary>
        /// Letter filter last chosen in the multi-select account search.
        /// </summary>
        string lcFilter = string.Empty;

        private void AllLook_KeyDown(object sender, KeyEventArgs e)
        {
            // Space toggles the popup of the objLookup field, not of the control that received the
            // key.
            if (e.Key == Key.Space)
            {
                if (objLookup.IsPopupOpen)
                    objLookup.ClosePopup();
                else
                    objLookup.ShowPopup();
            }
        }

        private void ccboNarrationcode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The four narration lines are copied from the _Narration entry whose CODE matches the
            // chosen item, overwriting whatever was typed.
            if (ccboNarrationcode.SelectedIndex != -1)
            {
                getNarrationmaster ccbonarratonselecteditem = (getNarrationmaster)ccboNarrationcode.SelectedItem;
                mboj = new getNarrationmaster();
                mboj = _Narration.Where(x => x.CODE == ccbonarratonselecteditem.CODE).FirstOrDefault();
                ctxtNarrat1.Text = mboj.NARRATION1;
                ctxtNarrat2.Text = mboj.NARRATION2;
                ctxtNarrat3.Text = mboj.NARRATION3;
                ctxtNarrat4.Text = mboj.NARRATION4;
            }
        }

        private void ccboNarrationcode_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space toggles the narration popup instead of typing a space.
                if (ccboNarrationcode.IsPopupOpen)
                    ccboNarrationcode.ClosePopup();
                else
                    ccboNarrationcode.ShowPopup();
            }
        }

        private void ccboSeries_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                // Space toggles the series popup instead of typing a space.
                if (ccboSeries.IsPopupOpen)
                    ccboSeries.ClosePopup();
                else
                    ccboSeries.ShowPopup();
            }
        }

        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            // A fresh window each time means handlers from earlier openings stay on the old
            // instance.
            frmSearch = new LDSearchWindow();
            frmSearch._Title = "Account Search";
            frmSearch.molSelectedItems.Clear();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            // Columns are built here, but rows arrive only when a letter filter is chosen and
            // frmSearch_RadioButtonChecked fetches them.
            SearchGridColumnGenerator();
            frmSearch.ShowDialog();
        }
        #endregion

        #region Event

        /// <summary>
        /// SQL condition fragment built from the letter filter and passed to the account list call.
        /// </summary>
        private StringBuilder tcMainstring = new StringBuilder();

        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            try
            {
                // Only the Uploaded state continues; the handler detaches before starting the PDF
                // request so it runs once per upload.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    exportPDF(e.ItemInfo.Name);
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // The error handler detaches itself, so a second error from the same uploader shows no
            // message.
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
        }


        void SpanIntBillPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // The output choices are narrowed to the single entry whose value member is the
            // ExportToPDF name.
            SpanIntBillPrintOption.ccboOutput.ItemsSource = (((SpanIntBillPrintOption.Resources["ComboFill"]) as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember == PrintOutputSC.ExportToPDF.ToString())).ToList();
        }

        void dxWindow_Closed(object sender, EventArgs e)
        {
            // Clearing the field tells OkClick and other callers that the print window is no
            // longer open.
            dxWindow = null;
        }

        void BenChargBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The dialog sends its options object as the sender; it replaces the stored print
            // options before exportPDF reads them.
            _PrintOptionsSC = sender as PrintOptionsSC;
            // An empty ListFileName means no span calculation has succeeded yet, which is always
            // true in arbitrage mode.
            if (ListFileName != "")
            {
                exportPDF(ListFileName);
                dxWindow.Close();
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("Please click refresh first", "Required");
            }


        }

        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            // Cleared first so an earlier box name is not used; the completion handler sets it
            // from the returned user state.
            tcClientCode = "";
            this.mSearchBox.GridControl.ShowLoadingPanel = true;
            mSysClient = ServiceFactory.CreateSystemSupportClient();
            mSysClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mSysClient_getClientListCompleted);
            // The search edit's name goes with the request and comes back as the user state, which
            // decides the target GST box.
            mSysClient.getClientListAsync((sender as MySearchEdit).Name);
            Searchrecord();
        }

        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            List<getClientlisttable> mlistClient;
            try
            {
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                // The radio button's label is the filter: "All" shows the full list, any other
                // label keeps codes starting with it, so "A" keeps codes beginning with A.
                // StartsWith here is case-sensitive.
                string lcFilter = (sender as RadioButton).Content.ToString();
                if (lcFilter.Equals("All"))
                {
                    lcFilter = string.Empty;
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = listClient;
                }
                else
                {
                    mlistClient = new List<getClientlisttable>();
                    // Filtering works on the already loaded list; if it has not loaded yet the
                    // call throws and the catch hides the loading panel.
                    mlistClient = this.listClient.Where(p => p.OOWNCODE.StartsWith(lcFilter)).ToList();
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = mlistClient;
                    mlistClient = null;
                }
                lcFilter = null;
            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        void mSysClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            this.mSearchBox.GridControl.ShowLoadingPanel = false;
            // Detaches before reading the result so a later client-list call does not run this
            // handler twice.
            mSysClient.getClientListCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mSysClient_getClientListCompleted);
            listClient = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClient))
            {
                // The user state is only taken when the list loads, so a failed load leaves
                // tcClientCode empty and a later pick fills no box.
                tcClientCode = Convert.ToString(e.UserState);
                mSearchBox.ItemsSource = listClient;
            }
        }

        void objMainReport_getClientListCompleted(object sender, FenraTo.MainReportProxy.getClientListCompletedEventArgs e)
        {
            // Detached first; the result is bound to the credit-account combo with OOWNCODE as
            // both text and value.
            objMainReport.getClientListCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientListCompletedEventArgs>(objMainReport_getClientListCompleted);
            this._lolistTable = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out this._lolistTable))
            {

                if (this._lolistTable != null)
                {
                    this.cboCrAccount.ItemsSource = this._lolistTable;
                    this.cboCrAccount.DisplayMember = "OOWNCODE";
                    this.cboCrAccount.ValueMember = "OOWNCODE";
                    // The first account is preselected so the JV form never opens with no credit
                    // account chosen.
                    this.cboCrAccount.SelectedIndex = 0;
                }
            }
        }

        void _ReportDataProxy_SpaninterestcalculationCSVCompleted(object sender, FenraTo.ReportDataProxy.SpaninterestcalculationCSVCompletedEventArgs e)
        {
            this.IsLoading = false;
            _ReportDataProxy.SpaninterestcalculationCSVCompleted -= new EventHandler<FenraTo.ReportDataProxy.SpaninterestcalculationCSVCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCSVCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                ConfirmationWindow MyPopUpWin = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                MyPopUpWin.WorkDone += new FenraTo.Common.ConfirmationWindow.WorkDoneEventHandler(delegate(bool paraFlag)
                {
                    if (paraFlag)
                    {
                        SaveFileDialog SaveFile = new SaveFileDialog();

                        // The returned file is a zip even though the server name ends in .csv, so
                        // the default name swaps the extension: "R.csv" is offered as "R.zip".
                        SaveFile.DefaultExt = "*.Zip";
                        SaveFile.Filter = "All files (*.Zip)|*.Zip";
                        this.lcFileName = e.Result.ZipName;
                        this.lcFileName = this.lcFileName.Replace(".csv", ".zip");
                        SaveFile.DefaultFileName = this.lcFileName;

                        if (SaveFile.ShowDialog() == true)
                        {
                            // Closing the BinaryWriter also closes the stream opened by the
                            // dialog.
                            BinaryWriter writer = new BinaryWriter(SaveFile.OpenFile());
                            writer.Write(e.Result.ZipStream);
                            writer.Close();
                            ErrorWindow.Result Msg = MessageHelper.Show("Csv file Downloaded Successfully", "Message", MsgBoxBtnType.OkOpenFile);
                            // OpenFile from the message box opens the saved zip through
                            // DeCompressor.
                            if (Msg == ErrorWindow.Result.OpenFile)
                                DeCompressor.UnZipFileOpen(SaveFile.FileName);
                        }
                    }
                    else
                        return;
                });

                MyPopUpWin.Show();
            }
        }

        void mClient_GetOffSetDetailsCompleted(object sender, GetOffSetDetailsCompletedEventArgs e)
        {
            // Detached first; container items are read by position: 0 series, 1 exchanges, 3
            // narrations; item 2 is not used here.
            mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
            try
            {
                if (e.Error == null)
                {
                    dxExport = new BaseDXWindow();
                    dxExport.Content = lyprint;
                    dxExport.Title = "JV Export";
                    dxExport._CurrActionControl = navCrud1;
                    IsLoading = false;
                    mContainer = null;
                    if (DeCompressor.Execute(e.Result, e.Error, out mContainer))
                    {
                        ccboSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(mContainer[0].ListItem);
                        cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                        ccboNarrationcode.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[3].ListItem);
                        // _Narration must be filled before the narration combo's index is set
                        // below, because that selection raises the change handler that looks codes
                        // up in it.
                        _Narration = DeCompressor.Execute<List<getNarrationmaster>>(mContainer[3].ListItem);
                    }
                    // Display and value members are set after binding; index 0 preselects the
                    // first series, exchange and narration.
                    ccboSeries.ValueMember = "SERIESCODE";
                    ccboSeries.DisplayMember = "SERIESCODE";
                    ccboSeries.SelectedIndex = 0;
                    cboExchange.SelectedIndex = 0;
                    ccboNarrationcode.ValueMember = "CODE";
                    ccboNarrationcode.DisplayMember = "CODE";
                    ccboNarrationcode.SelectedIndex = 0;
                    // The JV window is modal and its OK action is navCrud1, which runs OkClick.
                    dxExport.ShowDialog();
                }
                else
                {
                    MessageHelper.Show(e.Error);
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        void _mClient_JvParamListCompleted(object sender, JvParamListCompletedEventArgs e)
        {
            objMainReport.JvParamListCompleted -= new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
            try
            {
                IsLoading = false;
                // Only a reply whose text starts with "99" counts as a saved voucher file; any
                // other text is shown as the message, and a reply shorter than two characters
                // throws and is logged.
                if (DeCompressor.ErrorHandle(e.Error) && e.Result.Substring(0, 2) == "99")
                {
                    ErrorWindow.Result _result = MessageHelper.Show("Do you want to Save", "Journal Voucher Charges", MsgBoxBtnType.YesNo, "Save");
                    if (_result == ErrorWindow.Result.Yes)
                    {

                        SaveFileDialog saveFile = new SaveFileDialog();
                        saveFile.DefaultExt = "*.zip";
                        saveFile.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // The returned zip name gets a ".zip" extension for the default file name.
                        saveFile.DefaultFileName = e.SaveFile.ZipName + ".zip";
                        saveFile.FilterIndex = 1;
                        if (saveFile.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(saveFile.OpenFile());
                            writer.Write(e.SaveFile.ZipStream);
                            writer.Close();
                            ErrorWindow.Result Msg = MessageHelper.Show("File Saved Successfully ", "Save Completed", MsgBoxBtnType.OkOpenFile);
                            if (Msg == ErrorWindow.Result.OpenFile)
                                DeCompressor.UnZipFileOpen(saveFile.FileName);
                        }


                        // The JV window closes whether the user saves, cancels the file dialog or
                        // answers No.
                        dxExport.Close();
                    }
                    else
                    {
                        dxExport.Close();
                    }
                }
                else if (e.Result != null)
                    MessageHelper.Show(e.Result);
                else
                    MessageHelper.Show("Error in Jv Export");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }


        void _MISReportProxy_SpanIntCalFillDetailsCompleted(object sender, SpanIntCalFillDetailsCompletedEventArgs e)
        {
            // Detached first; container item 0 holds firms, 1 exchanges and, in span interest mode
            // only, 2 states.
            _MISReportProxy.SpanIntCalFillDetailsCompleted -= new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(_MISReportProxy_SpanIntCalFillDetailsCompleted);
            try
            {
                mContainer = null; mFirmdetails = null;

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mContainer))
                {
                    // The first role flag from the service decides whether Refresh stays enabled.
                    if (e.RoleButton != null && e.RoleButton.Count > 0)
                        btnBasic.EnableButton(AppControls.ButtonType.REFRESH, Convert.ToBoolean(e.RoleButton[0]));

                    mFirmdetails = DeCompressor.Execute<List<GetFirmMaster>>(mContainer[0].ListItem);
                    ccboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[1].ListItem);
                    if (Options == SpanInterest.DPCSPANINT)
                        cboStateLookup.ItemsSource = DeCompressor.Execute<List<StateSC>>(mContainer[2].ListItem);


                    ccboExchange.DisplayMember = "CODE";
                    ccboExchange.ValueMember = "CODE";
                    // Arbitrage preselects only the second exchange in the list; every other mode
                    // selects all exchanges.
                    if (Options == SpanInterest.ARBITRAGEINTCAL)
                        ccboExchange.SelectedIndex = 1;
                    else
                        ccboExchange.SelectAllItems();
                    ccboFirm.ItemsSource = mFirmdetails;
                    ccboFirm.ValueMember = "CUSERFIRMCODE";
                    ccboFirm.DisplayMember = "CUSERFIRMCODE";
                    // The firm whose trimmed code equals the current company's firm number is
                    // selected; if several match the last one wins, and if none match nothing is
                    // selected.
                    for (int i = 0; i <= mFirmdetails.Count - 1; i++)
                    {
                        if (mFirmdetails[i].CUSERFIRMCODE.ToString().Trim() == CurrentCompany.Firmnumber)
                        {
                            ccboFirm.SelectedIndex = i;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        void _MISReportProxy_ArbitrageinterestCompleted(object sender, ArbitrageinterestCompletedEventArgs e)
        {
            _MISReportProxy.ArbitrageinterestCompleted -= new EventHandler<ArbitrageinterestCompletedEventArgs>(_MISReportProxy_ArbitrageinterestCompleted);

            try
            {
                // Arbitrage rows go straight to the grid; only CsvFileName is stored, and Print
                // stays disabled.
                mArbitrageInterest = new List<ArbitrageinterestSC>();
                myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mArbitrageInterest))
                {
                    grSpanIntCal.ItemsSource = mArbitrageInterest;
                    CsvFileName = e.CsvFileName;
                    EnableDisablebutton(true, true, false);
                    // Collapsing the selection group after a result gives the grid the space.
                    grpSelection.IsCollapsed = true;
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;

            }
        }

        void _ReportDataProxy_SpaninterestcalculationCompleted(object sender, SpaninterestcalculationCompletedEventArgs e)
        {
            _ReportDataProxy.SpaninterestcalculationCompleted -= new EventHandler<SpaninterestcalculationCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCompleted);

            try
            {
                // The span result arrives as zip parts that DeSerializeLarge turns back into rows.
                mClsZipFile = null;
                grSpanIntCal.ItemsSource = null;
                mSpanInterestCalculation = new List<SpanInterestCalculationSC>();
                if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && DeCompressor.Execute(e.Result, out mClsZipFile))
                {
                    CsvFileName = e.CsvFileName;
                    // The zip name is kept for the JV export and the print flow.
                    ListFileName = e.Result.ZipName;
                    mSpanInterestCalculation = DeCompressor.DeSerializeLarge<SpanInterestCalculationSC>(mClsZipFile);
                    grSpanIntCal.ItemsSource = mSpanInterestCalculation;
                    // All three toolbar buttons are enabled only after a span result loads.
                    EnableDisablebutton(true, true, true);
                    grpSelection.IsCollapsed = true;
                }
                IsLoading = false;
                myFlipper.StopTimer();
            }
            catch (Exception ex)
            {
                myFlipper.StopTimer();

                MessageBox.Show("Error - " + ex.Message);
                IsLoading = false;
            }
        }

        void _ReportDataProxy_GetSpaninterestcalculationPDFCompleted(object sender, GetSpaninterestcalculationPDFCompletedEventArgs e)
        {

            // Detached first; the download file name is the print file name followed by the
            // returned zip name, which is empty when no result came back.
            _ReportDataProxy.GetSpaninterestcalculationPDFCompleted -= new EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs>(_ReportDataProxy_GetSpaninterestcalculationPDFCompleted);
            IsLoading = false;
            string ListfileName = string.Empty;
            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error))
            {

                ErrorWindow.Result mbox = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                try
                {
                    DownloadEngine downloadEngine = new DownloadEngine();
                    downloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    if (e.Result != null) ListfileName = e.Result.ZipName;
                    SaveFileDialog saveFileDialog = new SaveFileDialog();
                    saveFileDialog.DefaultFileName = _PrintOptionsSC.cFileName + ListfileName;
                    if (saveFileDialog.ShowDialog() == true)
                    {
                        // The engine writes into the stream opened by the dialog, and its
                        // completion event shows the open-file prompt.
                        downloadEngine.fileStream = saveFileDialog.OpenFile();
                        downloadEngine.fileDialog = saveFileDialog;
                        //This will start the download
                        downloadEngine.DownloadReportFile(ListfileName, saveFileDialog.FileName);
                        // The loading panel started here is cleared by the download completion
                        // through IsLoading.
                        base.StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Runs when the report file has been written; OpenFile opens it through DeCompressor.
        /// </summary>
        void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            ErrorWindow.Result Msg = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkOpenFile);
            if (Msg == ErrorWindow.Result.OpenFile)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }

        void objMainReport_getClientlisttableCompleted(object sender, FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs e)
        {
            // Detached first; a non-empty result is sorted by FIBSACCT, the name column, before it
            // fills the multi-select grid.
            objMainReport.getClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
            IsLoading = false;
            frmSearch.GridControl.ShowLoadingPanel = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listAccounts, false))
            {
                if (_listAccounts.Count > 0)
                {
                    _listAccounts = _listAccounts.OrderBy(p => p.FIBSACCT).ToList();
                    frmSearch.ItemsSource = _listAccounts;
                }
                else
                {
                    MessageHelper.Show("Details does not exists for entered Client.", "No Data", ctxtAccCode);
                }
            }
            else
            {
                // A failed or empty load also empties the main grid before showing the message.
                grSpanIntCal.ItemsSource = null;
                MessageHelper.Show("Details does not exists for entered Client.", "No Data", ctxtAccCode);
            }

        }


        #endregion

        #region IBaseControl Members

        public string GetTitle()
        {
            string lcTitle = string.Empty;

            // REMSPANINTCAL has no case here, so its title is an empty string.
            switch (Options)
            {
                case SpanInterest.DPCSPANINT:
                    lcTitle = "Span Interest Calculation";
                    break;

                case SpanInterest.COMPWD:
                    lcTitle = "Complete Working Details";
                    break;

                case SpanInterest.ARBITRAGEINTCAL:
                    lcTitle = "Arbitrage Interest Calculation";
                    break;
            }
            return lcTitle;

        }

        public Control DefaultFocusableControl
        {
            // Focus starts on the firm combo.
            get { return ccboFirm; }
        }

        #endregion

        #region Frmsearch
        void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                // The window is hidden first, and the radio handler is removed so the next opening
                // attaches a single new one.
                frmSearch.Hide();
                completedWork = false;
                frmSearch.DataContext = null;
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);

                string lcAppend = string.Empty;
                if (!string.IsNullOrWhiteSpace(ctxtAccCode.Text))
                {
                    // A comma is added only when the box already holds codes, so existing "C1"
                    // plus ticked C2 and C3 gives "C1,C2,C3"; duplicates are kept.
                    lcAppend = ",";
                }

                ctxtAccCode.Text = ctxtAccCode.Text + lcAppend + string.Join(",", _listAccounts.Where(x => x.NSelect == true).Select(y => y.OOWNCODE.Trim()));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        void frmSearch_Closed(object sender, EventArgs e)
        {
            // Detaching and re-attaching leaves one SearchDone subscription on this window after
            // it closes.
            frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.ItemsSource = string.Empty;
        }

        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                // Label "0-9" selects names whose first character code is outside 65 to 90, the
                // ASCII range of A to Z; any other label becomes a LIKE prefix with single quotes
                // doubled, so "B" gives " And Ldfibs.Fibsacct like 'B%' "; "All" sends no
                // condition.
                lcFilter = (sender as RadioButton).Content.ToString();
                tcMainstring = new StringBuilder();
                if (!string.IsNullOrWhiteSpace(lcFilter))
                {
                    if (lcFilter == "0-9")
                        tcMainstring.Append(" And ASCII(Ldfibs.Fibsacct) NOT BETWEEN 65 and 90  ");
                    else
                        tcMainstring.Append(" And Ldfibs.Fibsacct like '" + lcFilter.Replace("'", "''") + "%' ");
                }
                if (lcFilter == "All") tcMainstring = new StringBuilder();
                frmSearch.GridControl.ShowLoadingPanel = true;
                objMainReport = ServiceFactory.CreateMainReportsClient();
                objMainReport.getClientlisttableCompleted += new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                // The remaining arguments are fixed values passed as they stand; the reply fills
                // _listAccounts and the grid.
                objMainReport.getClientlisttableAsync(18, 0, "", "FIBSACCT", tcMainstring.ToString(), "", "Oracle", "Search");
            }
            catch (Exception ex)
            {
                frmSearch.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Dispose
        /// <summary>
        /// Aborts the last client of each kind, detaches their handlers, clears and drops lists,
        /// unbinds combos and the grid, and nulls named controls; the control cannot be used
        /// afterwards.
        /// </summary>
        public void Dispose()
        {
            if (_MISReportProxy != null)
            {
                // Abort stops any pending call on that client before its handlers are removed.
                _MISReportProxy.Abort();
                _MISReportProxy.SpanIntCalFillDetailsCompleted -= new EventHandler<SpanIntCalFillDetailsCompletedEventArgs>(_MISReportProxy_SpanIntCalFillDetailsCompleted);
                _MISReportProxy.ArbitrageinterestCompleted -= new EventHandler<ArbitrageinterestCompletedEventArgs>(_MISReportProxy_ArbitrageinterestCompleted);
                _MISReportProxy = null;
            }

            if (_ReportDataProxy != null)
            {
                _ReportDataProxy.Abort();
                _ReportDataProxy.SpaninterestcalculationCompleted -= new EventHandler<SpaninterestcalculationCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCompleted);
                _ReportDataProxy.GetSpaninterestcalculationPDFCompleted -= new EventHandler<GetSpaninterestcalculationPDFCompletedEventArgs>(_ReportDataProxy_GetSpaninterestcalculationPDFCompleted);
                _ReportDataProxy.SpaninterestcalculationCSVCompleted -= new EventHandler<FenraTo.ReportDataProxy.SpaninterestcalculationCSVCompletedEventArgs>(_ReportDataProxy_SpaninterestcalculationCSVCompleted);
                _ReportDataProxy = null;
            }

            if (objMainReport != null)
            {
                objMainReport.Abort();
                objMainReport.getClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientlisttableCompletedEventArgs>(objMainReport_getClientlisttableCompleted);
                objMainReport.getClientListCompleted -= new EventHandler<FenraTo.MainReportProxy.getClientListCompletedEventArgs>(objMainReport_getClientListCompleted);
                objMainReport.JvParamListCompleted -= new EventHandler<JvParamListCompletedEventArgs>(_mClient_JvParamListCompleted);
                objMainReport = null;
            }
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetOffSetDetailsCompleted -= new EventHandler<GetOffSetDetailsCompletedEventArgs>(mClient_GetOffSetDetailsCompleted);
                mClient = null;
            }

            // Only the Clear is guarded; the null assignment after it runs in every case.
            if (_Narration != null) _Narration.Clear(); _Narration = null;
            if (_listAccounts != null) _listAccounts.Clear(); _listAccounts = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (_lolistTable != null) _lolistTable.Clear(); _lolistTable = null;
            if (mList != null) mList.Clear(); mList = null;
            mboj = null;
            if (mContainer != null) mContainer.Clear(); mContainer = null;
            if (mFirmdetails != null) mFirmdetails.Clear(); mFirmdetails = null;
            if (mArbitrageInterest != null) mArbitrageInterest.Clear(); mArbitrageInterest = null;
            if (mSpanInterestCalculation != null) mSpanInterestCalculation.Clear(); mSpanInterestCalculation = null;
            if (mClsZipFile != null) mClsZipFile.Clear(); mClsZipFile = null;

            ccboFirm.ItemsSource = null;
            ccboExchange.ItemsSource = null;
            grSpanIntCal.Columns.Clear();
            grSpanIntCal.ItemsSource = null;
            ccboSeries.ItemsSource = null;
            cboExchange.ItemsSource = null;
            ccboNarrationcode.ItemsSource = null;
            cboCrAccount.ItemsSource = null;
            
            CsvFileName = null; ListFileName = null; lcFieldHeader = null; lcFieldName = null; lnColumnWidth = null; lcDataType = null; lcColumnVisible = null; lcColumnSummary = null; cSeriesType = null; cSeriesMonth = null; Month = null; cSeriesDate = null; Date = null; tcExchangecode = null; tcClientfilter = null; tcFirmFilter = null; SpanchgScheduler = null; fileName = null; lcFileName = null; lcFilter = null;
            // Handlers attached from the markup are detached by hand before the control references
            // are dropped.
            ccboNarrationcode.KeyDown -= new KeyEventHandler(ccboNarrationcode_KeyDown);
            ccboNarrationcode.SelectedIndexChanged -= new RoutedEventHandler(ccboNarrationcode_SelectedIndexChanged);
            ccboSeries.KeyDown -= new KeyEventHandler(ccboSeries_KeyDown);

            if (frmSearch != null)
            {
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch = null;
            }
            this.Loaded -= new RoutedEventHandler(SpanIntBillPrintOption_Loaded);

            tcMainstring = null;
            grdColumnGenerate = null;
            _PrintOptionsSC = null;
            frmSearch = null;
            dxWindow = null;
            SpanIntBillPrintOption = null;
            objUploader = null;
            objLookup = null;
            dxExport = null;
            SpanIntCalAutoScheduler = null;

            // Named controls from the markup are nulled so the control tree holds no references to
            // them.
            LayoutRoot = null;
            grpSelection = null;
            lblFirm = null;
            ccboFirm = null;
            lblExchange = null;
            ccboExchange = null;
            lblTransactionDate = null;
            dtpfromDate = null;
            lblEndDate = null;
            dtpToDate = null;
            btnBasic = null;
            myFlipper = null;
            lytgAccDetails = null;
            ctxtAccCode = null;
            ntxtIntAbove = null;
            grSpanIntCal = null;
            grVwSpanIntCal = null;
            wndJvExport = null;
            lyprint = null;
            dtxtVoucherDate = null;
            lblVoucherSeries = null;
            ccboSeries = null;
            lblJvExchange = null;
            cboExchange = null;
            lblNarration = null;
            lblNarration1 = null;
            ctxtNarrat1 = null;
            lblNarration2 = null;
            ctxtNarrat2 = null;
            ctxtNarrat3 = null;
            ctxtNarrat4 = null;
            CrAccount = null;
            cboCrAccount = null;
            navCrud1 = null;


            _CurrActionControl = null;
            // Content and DataContext are cleared last, after every field that points into the
            // tree has been released.
            this.Content = null;
            this.DataContext = null;
        }

        #endregion
    }
}
