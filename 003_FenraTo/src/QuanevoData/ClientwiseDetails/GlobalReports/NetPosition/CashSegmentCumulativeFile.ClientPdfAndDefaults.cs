/*
 * Sets up the window's output choices and defaults, builds the client-list request, and handles
 * the replies for the client list, per-client PDF generation, portfolio reports and printing
 * charges. LoadClientList picks a client-angle code and a SQL filter fragment from OptionType and
 * the calling screen's fields, then starts an async query. The completion handlers set
 * biNotioanlPrint's busy flag back, read shared state such as _objSpecParam, _listParam and
 * _objCashSegmentFilterCriteria, and most of them close the window once output is handed off.
 * AddDefaultEntry and SetDefaultSettings fill and read the same combo boxes that the filter object
 * is built from.
 */
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using TalteTra;
using Model;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using FenraTo.ReportDataProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Controls;
using ClientModel = Model;
using System.IO;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports.NetPosition;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        #region Loaded

        /// <summary>
        /// Updates Printing Charges Completed
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">InsertPrintingChargesCompletedEventArgs</param>
        private void loMain_InsertPrintingChargesCompleted(object sender, InsertPrintingChargesCompletedEventArgs e)
        {
            // Unsubscribes first so a later charge update on the same client does not run this
            // handler twice.
            loMain.InsertPrintingChargesCompleted -= new EventHandler<InsertPrintingChargesCompletedEventArgs>(loMain_InsertPrintingChargesCompleted);
            if (e.Error == null)
            {
                // Only e.Error is checked here. Any reply without an error counts as a successful
                // update.
                MessageHelper.Show(" Printing Charges Updated", "Save");

            }

            else
            {
                MessageHelper.Show(e.Error.Message);
            }
        }

        /// <summary>
        /// Create PDF Files and Compress it.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">getCashSegmentClientPDFListCompletedEventArgs</param>
        void objquery_getCashSegmentClientPDFListCompleted(object sender, getCashSegmentClientPDFListCompletedEventArgs e)
        {
            // Exceptions are only logged here. Unlike the other handlers, the window is not closed
            // on failure.
            try
            {
                if (OptionType == "ShortTermL2561" && _TransactionsScreen != null)
                    _TransactionsScreen.grConCashSegCul.ShowLoadingPanel = false;
                // Reset before deserializing so a failed Execute call cannot leave the list from
                // an earlier reply in place.
                lstClientsPDF = new List<EmailLogGrid>();
                if (e.Error == null)
                {
                    // Controls are re-enabled whenever the call itself succeeded, even if the list
                    // then turns out to be empty.
                    EnableControls(true);
                }
                // Both checks must pass: ErrorHandle accepts the error state and Execute turns
                // e.Result into the client list. If either fails, nothing further happens and the
                // window stays open.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<EmailLogGrid>>(e.Result, out lstClientsPDF, false, "", ""))
                {
                    if (lstClientsPDF != null && lstClientsPDF.Count > 0)
                    {


                        // The entire-accounts flag is forwarded only for the listed options. Every
                        // other option passes 0 and ignores the filter's EntireAccounts value.
                        int _EntireAccount = OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561" ||
                            OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade237"
                             || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "Famgobnet2742" ?
                            _objCashSegmentFilterCriteria.EntireAccounts : 0;
                        // GetValueOrDefault is false for an unchecked or null box, so this is true
                        // only when the include box is actually checked.
                        bool _ShowDebitSSI = OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade237"
                            || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "Famgobnet2742" ?
                            _TransactionsScreen.chkinclude.IsChecked.GetValueOrDefault() && _TransactionsScreen.chkinclude.IsChecked.HasValue : false;
                        // Same test on the pickup box, turned into 1 or 0. Options not listed
                        // always get 0.
                        int _ShowPickup = OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade237"
                            || OptionType == "glnocade1577" || OptionType == "PersonalAd2764" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "Famgobnet2742" ?
                            _TransactionsScreen.chkpickup.IsChecked.GetValueOrDefault() && _TransactionsScreen.chkpickup.IsChecked.HasValue ? 1 : 0 : 0;
                        // The pending-trades flag comes from the selection text. For example, any
                        // text containing "Include Pending Trades" sets 1.
                        if (OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561")
                            _listParam.tnShowPendingTrades = _TransactionsScreen.cboselection.Text.Contains("Include Pending Trades") ? 1 : 0;

                        // For this option, the duplex status flipper's timer is started before PDF
                        // generation begins.
                        if (OptionType == "ShortTermL2559")
                            _TransactionsScreen.DuplexExpStatus.myFlipper.StartTimer();
                        // PDF generation belongs to the calling screen. This window only passes
                        // the spec parameters, client list, client details, output file and the
                        // flags worked out above.
                        if (_TransactionsScreen != null)
                            _TransactionsScreen.GenIndividualPDF(_objSpecParam, lstClientsPDF, e._ClientDet, e.p_OutFile, OptionType,
                                  _listParam, _EntireAccount, tnReportOutput, _ShowDebitSSI, _ShowPickup);

                        // Busy is cleared and the window closed only after a non-empty list. The
                        // empty case below shows a message and leaves the window open.
                        biNotioanlPrint.IsBusy = false;
                        this.Close();
                    }
                    else
                    {
                        ErrorWindow.Result res = MessageHelper.Show("No record found for selected criteria.", "No Record", MsgBoxBtnType.Ok);
                    }
                }
            }
            catch (Exception ex)
            {
                // The busy flag is not cleared on this path.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Get the client list from the Service.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">getCashSegClientListCompletedEventArgs</param>
        void objClient_getCashSegClientListCompleted(object sender, getCashSegClientListCompletedEventArgs e)
        {
            try
            {
                // Reset before Execute fills it, so a failed deserialization does not reuse an
                // earlier list.
                _listClients = new List<ClientModel.getClientlisttable>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ClientModel.getClientlisttable>>(e.Result, out _listClients, false, "", ""))
                {
                    if (_listClients != null && _listClients.Count > 0)
                    {

                        // Stores the same list reference, not a copy, so both fields point to the
                        // loaded clients.
                        _listClientsAdd = _listClients;

                    }
                    else
                    {
                        // Controls are re-enabled only when no clients came back. Focus then
                        // returns to the output selector once the user confirms the message.
                        EnableControls(true);
                        ErrorWindow.Result res = MessageHelper.Show("No record found for selected criteria.", "No Record", MsgBoxBtnType.Ok);
                        if (res == ErrorWindow.Result.Ok)
                            cboSendOutputto.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// set DOS output & report generate.
        /// </summary>
        /// <param name="sender">Sender</param>
        /// <param name="e">getPortfolioDosFileCompletedEventArgs</param>
        void objservice_getPortfolioDosFileCompleted(object sender, FenraTo.ReportDataProxy.getPortfolioDosFileCompletedEventArgs e)
        {
            // There is no try/catch here, so an exception in report setup escapes this handler.
            // When ErrorHandle fails, the busy flag is still cleared and the window still closes.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The reply is unzipped as XML before the report reads the file named in
                // lcFileName.
                DeCompressor.UnZipFile(e.Result, ".xml");
                CashSegGlobalReport p_report = new CashSegGlobalReport();
                p_report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                p_report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                p_report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                p_report.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim();
                // The report receives the raw option code so it can choose its layout.
                p_report.Parameters["CustomeParameter"].Value = OptionType;
                p_report.Parameters["lcFileName"].Value = e.p_OutputType;
                p_report.Parameters["tlPageSkip"].Value = chkPageSkip.IsChecked;
                // This report number is set only for the client-wise option.
                if (OptionType == "Cglobal255")
                    p_report.Parameters["hdReportNo"].Value = "173";

                if (OptionType == "Sglobal1006" || OptionType == "Cglobal255")
                {
                    // Headings are set only for these two options. Other options keep the report's
                    // own heading values.
                    p_report.Parameters["hdMainHeading"].Value = OptionType == "Sglobal1006" ? "SCRIP WISE PORTFOLIO POSITION" : "CLIENT WISE PORTFOLIO POSITION";
                    // The client-wise subheading shows only the transaction range. The scrip-wise
                    // one also adds the legend for the L, S and D markers.
                    p_report.Parameters["hdSubHeading"].Value = OptionType == "Cglobal255" ?
                        "Transaction From: " + _listParam.tdStartdate.ToShortDateString() + "  To : " + _listParam.tdEnddate.ToShortDateString() :
                        "FromDate : " + _listParam.tdStartdate.ToShortDateString() + "  To : " + _listParam.tdEnddate.ToShortDateString() + " {L} - Delivery : {S} - Speculation Cash Market : {D} - Derivatives Segment.";

                    // The raw date values are passed only for the client-wise option, alongside
                    // the formatted subheading.
                    if (OptionType == "Cglobal255")
                    {
                        p_report.Parameters["hdFromDate"].Value = _listParam.tdStartdate;
                        p_report.Parameters["hdToDate"].Value = _listParam.tdEnddate;
                    }
                }
                ReportModel p_model = new ReportModel(p_report, _TransactionsScreen, "Portfolio");
                // A blank client code, or one longer than ten characters, is replaced with
                // lcClientFilter. The calling screen's account box shows it only while enabled.
                if (string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE) || _objCashSegmentFilterCriteria.OOWNCODE.Length > 10)
                {
                    _objCashSegmentFilterCriteria.OOWNCODE = lcClientFilter;
                    if (_TransactionsScreen.ctxtAccCode.IsEnabled)
                        _TransactionsScreen.ctxtAccCode.EditValue = _objCashSegmentFilterCriteria.OOWNCODE;
                }
            }
            // Runs on both success and failure of ErrorHandle, so the window always closes here
            // unless an exception was thrown above.
            biNotioanlPrint.IsBusy = false;
            this.Close();
        }

        #endregion
        #region Additional Function
        /// <summary>
        /// Add Print Selection. 
        /// </summary>
        private void AddPrintSelection()
        {
            // Holds only the four basic outputs. The selector defaults to index 3, which is
            // "Window Preview".
            _listReoprtOutputType = new List<ClientModel.ReoprtOutputType>();
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "Printer" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "File" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "DOS Preview" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "Window Preview" });
            cboSendOutputto.ItemsSource = _listReoprtOutputType;
            cboSendOutputto.SelectedItem = _listReoprtOutputType[3];
        }
        private void AddDefaultEntry()
        {
            // Starts from the same four outputs, then adds PDF choices for some options only.
            _listReoprtOutputType = new List<ClientModel.ReoprtOutputType>();
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "Printer" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "File" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "DOS Preview" });
            _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "Window Preview" });
            // A PDF output is offered only for these options.
            if (_objCashSegmentFilterCriteria.OptionType == "ShortTermL2559" || _objCashSegmentFilterCriteria.OptionType == "ShortTermL2561" ||
                _objCashSegmentFilterCriteria.OptionType == "glnocade237" || _objCashSegmentFilterCriteria.OptionType == "glnocade1577" || _objCashSegmentFilterCriteria.OptionType == "PersonalAd2764" || _objCashSegmentFilterCriteria.OptionType == "Famgobnet2742" ||
                _objCashSegmentFilterCriteria.OptionType == "glnocade235" || _objCashSegmentFilterCriteria.OptionType == "glnocade1575" || _objCashSegmentFilterCriteria.OptionType == "glnocade239" || _objCashSegmentFilterCriteria.OptionType == "glnocade2936" || _objCashSegmentFilterCriteria.OptionType == "Famgobnet385" || _objCashSegmentFilterCriteria.OptionType == "glnocade1453")
                _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "PDF" });
            // "Entire PDF" is offered for these options. ShortTermL2559 and ShortTermL2561 appear
            // in both lists, so they end up with six entries.
            if (_objCashSegmentFilterCriteria.OptionType == "glnocade1315" || _objCashSegmentFilterCriteria.OptionType == "PersonalAd2566" || _objCashSegmentFilterCriteria.OptionType == "ShortTermL2559" || _objCashSegmentFilterCriteria.OptionType == "ShortTermL2561")
                _listReoprtOutputType.Add(new ClientModel.ReoprtOutputType() { OutputTypeName = "Entire PDF" });




            cboSendOutputto.ItemsSource = _listReoprtOutputType;
            // Unlike AddPrintSelection, the default here is index 0, which is "Printer".
            cboSendOutputto.SelectedItem = _listReoprtOutputType[0];
            List<ClientModel.tblld> lst = new List<ClientModel.tblld>();
            // The two portfolio options order by delivery and speculation detail. All other
            // options order by date, company or settlement.
            if (_objCashSegmentFilterCriteria.OptionType == "Cglobal255" || _objCashSegmentFilterCriteria.OptionType == "Sglobal1006")
            {
                lst.Add(new ClientModel.tblld { Str2 = "Both" });
                lst.Add(new ClientModel.tblld { Str2 = "Delivery Details" });
                lst.Add(new ClientModel.tblld { Str2 = "Speculation Details" });
            }
            else
            {
                lst.Add(new ClientModel.tblld { Str2 = "Datewise Companywise" });
                lst.Add(new ClientModel.tblld { Str2 = "Companywise Datewise" });
                lst.Add(new ClientModel.tblld { Str2 = "Exchange/Booktype/Settlement" });
            }
            cboOrderData.ItemsSource = lst;
            cboOrderData.ValueMember = "Str2";
            cboOrderData.DisplayMember = "Str2";
            cboOrderData.SelectedIndex = 0;
            // Selected-client mode is preset when either account box on the calling screen already
            // has text.
            if (!string.IsNullOrWhiteSpace(_TransactionsScreen.leAccCode.Text) || !string.IsNullOrWhiteSpace(_TransactionsScreen.ctxtAccCode.Text))
                chkSelectedClient.IsChecked = true;
            else
                chkSelectedClient.IsChecked = false;
            // Transaction-type choices are filled only for this option. Index 0 selects "All".
            if (OptionType == "Cglobal229")
            {
                List<ClientModel.tblld> lstSType = new List<ClientModel.tblld>();

                lstSType.Add(new ClientModel.tblld { Str2 = "All" });
                lstSType.Add(new ClientModel.tblld { Str2 = "Futures" });
                lstSType.Add(new ClientModel.tblld { Str2 = "Options" });
                lstSType.Add(new ClientModel.tblld { Str2 = "Normal" });
                lstSType.Add(new ClientModel.tblld { Str2 = "EX" });
                lstSType.Add(new ClientModel.tblld { Str2 = "AS" });
                lstSType.Add(new ClientModel.tblld { Str2 = "EXAS" });
                cmbTransactionType.ItemsSource = lstSType;
                cmbTransactionType.ValueMember = "Str2";
                cmbTransactionType.DisplayMember = "Str2";
                cmbTransactionType.SelectedIndex = 0;
            }





        }
        /// <summary>
        /// Set Default Selection.
        /// </summary>
        private void SetDefaultSettings()
        {

            // Copies the current control values into the shared filter object before a request is
            // built.
            _objCashSegmentFilterCriteria.FileName = txtFileName.Text;
            // Convert.ToInt16 on a null EditValue gives 0. A value outside the Int16 range throws.
            _objCashSegmentFilterCriteria.NoOfCopies = Convert.ToInt16(spNoOfCopies.EditValue);
            _objCashSegmentFilterCriteria.ReportType = cboSendOutputto.Text;

            // A null checkbox state counts as unchecked and stores 0.
            if (chkPageSkip.IsChecked == true)
                _objCashSegmentFilterCriteria.PageSkipPerClient = 1;
            else
                _objCashSegmentFilterCriteria.PageSkipPerClient = 0;

            // A single client is used only when "selected client" is on and "entire accounts" is
            // off. Its code is read from a copy of the lookup's selected row.
            if (chkSelectedClient.IsChecked == true && !(chkEntireAccounts.IsChecked == true))
                if (_TransactionsScreen != null)
                {
                    ClientModel.getClientlisttable _listClientSelected = ClientModel.ListHelper.copyListObject(
                        (ClientModel.getClientlisttable)_TransactionsScreen.leAccCode.SelectedItem);
                    _objCashSegmentFilterCriteria.OOWNCODE = Convert.ToString(_listClientSelected.OOWNCODE);
                }

            // This only sets EntireAccounts to 1. Nothing here resets it to 0 when the boxes
            // change.
            if (chkSelectedClient.IsChecked == false && chkEntireAccounts.IsChecked == true)
                _objCashSegmentFilterCriteria.EntireAccounts = 1;
        }

        #region Tab
        /// <summary>
        /// Add Tab for Report
        /// </summary>
        /// <param name="_TabControl">_TabControl</param>
        /// <param name="_ReportName">_ReportName</param>
        /// <param name="model">model</param>
        private void AddTabForReport(DXTabControl _TabControl, string _ReportName, ReportPreviewModel model)
        {
            // The viewer is bound to the model before CreateDocument, so the preview fills while
            // the document is built.
            var _Viewer = new DocumentPreview { Model = model };
            // The error handler is attached before CreateDocument so that failures raised during
            // creation reach it.
            model.CreateDocumentError += new EventHandler<FaultEventArgs>(model_CreateDocumentError);
            model.CreateDocument();
            DXTabItem tabItem = new DXTabItem
            {
                AllowHide = DevExpress.Utils.DefaultBoolean.True,
                Content = _Viewer,
                Header = _ReportName
            };
            // The new tab is added and selected so the preview is visible behind the progress
            // dialog.
            _TabControl.Items.Add(tabItem);
            _TabControl.SelectedItem = tabItem;
            // A separate 350×350 window hosts the progress bar. Its maximum is 100, matching the
            // model's progress value.
            MainPage _ProgressBar = new MainPage();
            DXWindow mTnkrWnd = new DXWindow();
            mTnkrWnd.Content = _ProgressBar;
            mTnkrWnd.HorizontalAlignment = System.Windows.HorizontalAlignment.Left;
            mTnkrWnd.VerticalAlignment = System.Windows.VerticalAlignment.Top;
            mTnkrWnd.Width = 350;
            mTnkrWnd.Height = 350;
            mTnkrWnd.Title = "Report Progress Bar";
            _ProgressBar.Maximum = 100;
            // The progress value is copied on every property change of the model, not only on
            // progress changes.
            model.PropertyChanged += (o, arg) => { _ProgressBar.CreateDocumentProgress = model.DocumentProgress.ProgressValue; };
            // ShowDialog blocks until the progress window is closed. Only after that is this
            // window closed.
            mTnkrWnd.ShowDialog();
            this.Close();
        }
        #endregion
        #region Format
        /// <summary>
        /// Appends to _OldString each non-blank code from the comma-separated _NewString that
        /// _OldString does not already contain, then drops a leading comma. For example, old "A"
        /// and new "B, C" give "A,B, C". Old "" and new "X" give ",X", which is trimmed to "X".
        /// </summary>
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string str = string.Empty;
            str = _OldString;
            string[] arrRedString = _NewString.Split(',');
            foreach (string star in arrRedString)
            {
                // Blank pieces from doubled or trailing commas are skipped. The check uses the
                // untrimmed piece, so " C" is added with its leading space.
                if (star.Trim() != string.Empty)
                {
                    if (!_OldString.Contains(star))
                        str += string.Format(",{0}", star);
                }
            }
            // A leading comma appears only when _OldString was empty, and it is removed here.
            if (str.Length > 0)
                if (str.Substring(0, 1).Contains(","))
                    str = str.Substring(1, str.Length - 1);
            return str;
        }
        #endregion

        #endregion



        #region Load Client List
        /// <summary>
        /// Load Client List
        /// </summary>
        /// <param name="_ClientFilter">Client filter</param>
        private void LoadClientList(string _ClientFilter)
        {
            try
            {
                // A fresh parameter object is created for every load. Its firm filter is what gets
                // sent with the request below.
                _listParam = new ClientModel.CashSegListParam();
              

                string _clientCodeFilter = string.Empty;


                // Default angle: 4 when no client filter is given, 18 otherwise. The chain below
                // overrides it for the listed options. For example, "alcader251" always gets 18
                // and "Sglobal1006" gets 21.
                if (string.IsNullOrWhiteSpace(_ClientFilter))
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 4;
                else
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 18;

                if (OptionType == "alcader251" || OptionType == "alcader1375")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 18;
                else if (OptionType == "stglnopos2463" || OptionType == "stglnopos2465")
                {
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 5018;
                }
                else if (OptionType == "stglnopos2467")
                {
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 5022;
                }
                else if (OptionType == "GlobalRepo184" || OptionType == "StockExcha181")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 5020;
                else if (OptionType == "SubBrokerW431")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 4;
                else if (OptionType == "Cglobal229" || OptionType == "Cglobal255" || OptionType == "ClientWise226" || OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 20;
                else if (OptionType == "Sglobal1006")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 21;
                else if (OptionType == "glnocade239" || OptionType == "glnocade2936" ||
                    OptionType == "glnocade2594" || OptionType == "glnocade1338" || OptionType == "glnocade1453" || 
                    OptionType == "alcader253" || OptionType == "ArbitrageO1253" || OptionType == "ArbitrageO1672")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 22;
                else if (OptionType == "scnofo285" || OptionType == "scnofo2485")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 23;
                else if (OptionType == "scnofo2483" || OptionType == "scnofo281")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 19;
                else if (OptionType == "Famgobnet383" || OptionType == "Famgobnet2742" || OptionType == "Famgobnet385")
                    _objCashSegmentFilterCriteria.ClientAngleSelection = 38;

                // The busy flag is set before the async call. Completion handlers are responsible
                // for clearing it.
                biNotioanlPrint.IsBusy = true;

                string _sortStr = string.Empty;
                // Only this option sends a sort column, taken from the sorting box's text. Unknown
                // text sends an empty sort.
                if (OptionType.Equals("glnocade1338"))
                {
                    _sortStr = _TransactionsScreen.cbcSorting.Text.Equals("Alphabetical") ? "FIBSACCT" : _TransactionsScreen.cbcSorting.Text.Equals("Codewise") ? "OOWNCODE" :
                       _TransactionsScreen.cbcSorting.Text.Equals("Branch-Alphabetical") ? "BRCODE" : "";
                }
                // Single quotes in user input are doubled before being placed inside SQL literals.
                // The account box takes priority, then a From list, then a From and To range.
                if (OptionType.Equals("ShortTermL2559") || OptionType.Equals("Cglobal229") || OptionType.Equals("glnocade1453") || OptionType.Equals("ShortTermL2561"))
                {
                    if (!string.IsNullOrWhiteSpace(_TransactionsScreen.ctxtAccCode.Text.Trim()))
                        _clientCodeFilter = " and Ldfibs.Oowncode='" + _TransactionsScreen.ctxtAccCode.Text.Replace("'", "''") + "'";
                    else if (!string.IsNullOrWhiteSpace(butNameFrom.Text.Trim()) && string.IsNullOrWhiteSpace(butNameTo.Text.Trim()))
                        _clientCodeFilter = " and Ldfibs.Oowncode in ('" + butNameFrom.Text.Replace("'", "''").Replace(",", "','") + "')";
                    else if (!string.IsNullOrWhiteSpace(butNameFrom.Text.Trim()) && !string.IsNullOrWhiteSpace(butNameTo.Text.Trim()))
                        _clientCodeFilter = " and Ldfibs.Fibsacct >= '" + butNameFrom.Text.Replace("'", "''") + "' " +
                           "and Ldfibs.Fibsacct <= '" + butNameTo.Text.Replace("'", "''") + "' ";
                }
                else if (!string.IsNullOrWhiteSpace(_TransactionsScreen.ctxtAccCode.Text.Trim()) && (OptionType.Equals("Scgcade276") || OptionType.Equals("scnofo281") ||
                    OptionType.Equals("scnofo283") || OptionType.Equals("scnofo285") || OptionType.Equals("scnofo2485") || OptionType.Equals("scnofo2483") || OptionType.Equals("scnofo287")))
                {
                    _clientCodeFilter = " and Company.Oowncode='" + _TransactionsScreen.ctxtAccCode.Text.Replace("'", "''") + "'";
                }
                else if (OptionType.Equals("Cglobal255") || OptionType.Equals("glnocade239")
                    || OptionType == "glnocade2936" || OptionType.Equals("glnocade241") || OptionType.Equals("Famgobnet385"))
                    _clientCodeFilter = _ClientFilter == ",;" ? string.Empty : _ClientFilter;
                // A new query client is created and subscribed on each call, and the handler is
                // attached before the async request starts.
                objquery = ServiceFactory.CreateQuanevoDataClient();
                objquery.getCashSegClientListCompleted += new EventHandler<getCashSegClientListCompletedEventArgs>(objquery_getCashSegClientListCompleted);
                objquery.getCashSegClientListAsync(_objCashSegmentFilterCriteria.ClientAngleSelection, _sortStr, _clientCodeFilter, _listParam.tcFirmFilter);
            }
            catch (Exception ex)
            {
                // On failure the search grid's loading panel is hidden and the error is logged.
                frmSearch.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion


    }
}
