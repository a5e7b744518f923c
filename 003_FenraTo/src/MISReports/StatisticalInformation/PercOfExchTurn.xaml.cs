/*
 * Loads per-client trading and delivery percentages for a date range, filters them by thresholds
 * the user types in, shows them in a grid, and offers Excel export and several print outputs. The
 * option name given to the constructor picks between two variants of the screen. That choice
 * changes the visible columns, the report code, titles, export headers and the usage-history ID.
 * Refresh calls the MIS reports client, whose completion handler filters the rows and binds them
 * to the grid; Print opens an options dialog whose OK runs getReport on a report-data client,
 * either for a window preview or for DOS preview, file or printer output. OptionName is shared
 * state: the preview path adds a "|Window Preview" suffix to it, and lcOptName keeps the bare
 * value so the name can be restored.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Threading;
using AppControls;
using DevExpress.XtraReports.UI;
using FenraTo.AddonProxy;
using FenraTo.MISReportProxy;
using FenraTo.ReportDataProxy;
using Model;

namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class PercOfExchTurn : BaseControl, IBaseControl
    {
        /// <summary>
        /// Client for grid data, created anew on each Refresh; closing the print window and Dispose
        /// abort it and detach its handler.
        /// </summary>
        MISReportsServiceClient mClient = null;
        /// <summary>
        /// Report-data client, created anew on each OK in the print dialog for either the preview
        /// request or the DOS/file/printer request.
        /// </summary>
        MyServiceClient mReport = null;
        /// <summary>
        /// Created on each Excel export only to log the action in the usage history; its completion
        /// handler just detaches itself.
        /// </summary>
        AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Print options dialog built by Print_Click; getReport closes it once a request is sent,
        /// so OK only works after Print has run.
        /// </summary>
        BaseDXWindow Dxwin = null;

        /// <summary>
        /// Rows from the last Refresh after the threshold filter; this list is what the grid is
        /// bound to.
        /// </summary>
        List<PercOfExchTurnSC> lstDetails = null;
        List<tbllds> lstShortcutInfo = null;

        List<PercOfExchTurnSC> _listTemp = null;
        /// <summary>
        /// Short-lived holder used only while the output choices are filtered on load.
        /// </summary>
        List<tblld> _MainList = null;
        /// <summary>
        /// Current option name sent to the services; during a window preview it carries a "|Window
        /// Preview" suffix until the preview completes.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Bare option name as passed to the constructor, used to restore OptionName and to pick
        /// the dialog title.
        /// </summary>
        string lcOptName = string.Empty;
        string lcFileName = string.Empty;
        string lcHeader = string.Empty;
        string rslt = string.Empty;
        string lcMenuName = string.Empty;
        /// <summary>
        /// History ID sent with the menu name: 981 or 984, chosen in Excel_Click.
        /// </summary>
        int lnMenuUniqueID = 0;

        public PercOfExchTurn(string OptName)
        {
            InitializeComponent();
            this.OptionName = OptName;
            this.lcOptName = OptName;

            // "brclistats981" shows the TOTALTURNOVER column; "brclistats984" sets report code
            // "736" on the grid view. Any other name leaves both at their defaults.
            if (this.OptionName == "brclistats981")
            {
                grConPercOfExch.Columns["TOTALTURNOVER"].Visible = true;
            }
            if (this.OptionName == "brclistats984")
                grVwPercOfExch.ReportCode = "736";
            this.lstDetails = new List<PercOfExchTurnSC>();
            this._CurrActionControl = ActionControl;
            ActionFunction();
            ShortCutBind();
            // Formatting today's date and parsing it back gives today at midnight; both pickers
            // start on the same day, so a first Refresh covers a single day.
            deStartDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            deEndDate.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
        }
        #region BaseInterface Implementation

        /// <summary>
        /// Connects the shared toolbar actions to this screen's handlers; the crud OkFunc is the OK
        /// of the print dialog and leads to OK_Click.
        /// </summary>
        public void ActionFunction()
        {
            //Refresh, Print, Export To Excel and Info options are wired here...
            ActionControl.RefreshFunc = new Func<bool>(Refresh_Click);
            ActionControl.ExportToExcelFunc = new Func<bool>(Excel_Click);
            ActionControl.InfoFunc = new Func<bool>(this.Info_Click);
            ActionControl.PrintFunc = new Func<bool>(Print_Click);
            this.crud.OkFunc = new Func<bool>(OK_Click);
        }
        #endregion

        //Bind Short cut key info in help window and key info
        private void ShortCutBind()
        {
            // The three shortcut rows are handed to the help grid, and the field is cleared
            // afterward.
            this.lstShortcutInfo = new List<tbllds>();
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
            this.lstShortcutInfo = null;
        }

        private bool Info_Click()
        {
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        private bool Excel_Click()
        {
            // The picker value is turned into a string by the current culture and its first 10
            // characters are parsed as dd/MM/yyyy. This only works when that culture renders
            // day/month/year with two-digit day and month; any other layout makes ParseExact
            // throw.
            DateTime lcStartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lcEndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));

            // The date part is formatted year, then day, then month, and is appended to the fixed
            // prefix.
            lcFileName = "PercOfExch" + DateTime.Today.ToString("yyyyddMM");
            lcHeader = string.Empty;
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // Subscribed before the async call so the completion is caught; the handler removes
            // itself when it runs.
            mOptionHistory.OptionHistoryCompleted += new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            if (this.OptionName == "brclistats981")
            {
                lcMenuName = "Client Statistical Information - % of Exchange Turnover - Excel Click";
                lnMenuUniqueID = 981;

                // Title and date range are joined with "|" in one header string handed to the
                // exporter.
                this.lcHeader = "Client Volume in Comparision to Exchange Volumes for the F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lcStartDate.ToString("dd/MM/yyyy") + " To " + lcEndDate.ToString("dd/MM/yyyy");
            }
            else
            {
                lcMenuName = "Client Statistical Information - % of Firm-Branch Turnover - Excel Click";
                lnMenuUniqueID = 984;
                this.lcHeader = "Client Volume in Comparision to Firm-Branch Volumes for the F.Y. " + CurrentCompany.FinancialYear + "|Dates : " + lcStartDate.ToString("dd/MM/yyyy") + " To " + lcEndDate.ToString("dd/MM/yyyy");
            }
            // History logging is started without waiting for it; the export below runs whatever
            // the outcome of that call.
            mOptionHistory.OptionHistoryAsync("MISReports", lcMenuName, lnMenuUniqueID);

            // The exporter returns a non-empty string on success; only then is the success message
            // shown. rslt is cleared afterward.
            rslt = TalteTra.ExportToExcel.ExportDataGrid(this.grConPercOfExch, this.lcFileName, "PercOfExch", this.lcHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion);

            this.lcFileName = null;
            this.lcHeader = null;

            if (!string.IsNullOrEmpty(rslt))
                MessageHelper.Show("Export Done", "Success", this.deStartDate);
            rslt = null;
            return true;
        }

        /// <summary>
        /// Validates the date range and then requests the data asynchronously; the grid is filled
        /// later by mClient_getPercOfExchTurnCompleted.
        /// </summary>
        private bool Refresh_Click()
        {
            DateTime lcStartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lcEndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            if (lcStartDate > lcEndDate)
            {
                MessageHelper.Show("Start Date cannot be greater than End Date", "Transaction Date Problem", this.deStartDate);
                // A reversed range shows a message and sends no request, leaving IsLoading
                // unchanged.
                return true;
            }
            this.IsLoading = true;
            // If a window preview left the "|Window Preview" suffix on OptionName, the bare name
            // from lcOptName is used for the grid request.
            this.OptionName = OptionName.Contains(@"|") ? this.lcOptName : this.OptionName;
            this.mClient = ServiceFactory.CreateMISReportsClient();
            // A new client is created each time, so each one gets its own handler subscription;
            // the handler detaches itself on completion.
            this.mClient.getPercOfExchTurnCompleted += new EventHandler<MISReportProxy.getPercOfExchTurnCompletedEventArgs>(mClient_getPercOfExchTurnCompleted);
            this.mClient.getPercOfExchTurnAsync(lcStartDate, lcEndDate, this.OptionName);
            return true;
        }
        private bool Print_Click()
        {
            // A new dialog is built on each Print; binding crud makes the dialog's OK run
            // OK_Click.
            this.Dxwin = new BaseDXWindow();
            Dxwin._CurrActionControl = crud;
            Dxwin.Content = this.biPrintPropertiesView;
            if (this.lcOptName == "brclistats981")
                Dxwin.Title = "% of Exchange Turnover";
            else
                Dxwin.Title = "% of Firm-Branch Turnover";
            // Defaults the output choice to index 1 with the file name fixed to "VOLCOMP" and
            // read-only.
            this.cboSlctOtput.IsEnableFileName = this.cboSlctOtput.ReadOnlyTextFile = true;
            this.cboSlctOtput.ComboSelectedIndex = 1;
            this.cboSlctOtput.TextFileName = "VOLCOMP";
            // Focus is queued on the dispatcher because ShowDialog blocks; the queued call runs
            // once the dialog's message loop is processing.
            MyExtendedMethods.BeginInvoke(this.Dispatcher, new Action
            (
                delegate()
                {
                    this.cboSlctOtput.Focus();
                }
            ));
            Dxwin.ShowDialog();
            return true;
        }
        private bool OK_Click()
        {
            this.IsLoading = true;
            // Passes the output file name, copy count and selected output mode; getReport branches
            // on the mode.
            this.getReport(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(this.spnNosCopy.SelectedValue), cboSlctOtput.SelectedItem.ToString());
            return true;
        }

        private void getReport(string tcOutputFileName, int noOfCopies, string tcAction)
        {
            // lcFileName is set from the same argument as tcOutputFileName, so the DOS request
            // receives the same name twice.
            lcFileName = tcOutputFileName;
            DateTime lcStartDate = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lcEndDate = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // An empty file name stops the request before any output mode is handled, and clears
            // the busy state that OK_Click set.
            if (string.IsNullOrEmpty(tcOutputFileName))
            {
                AppControls.MessageHelper.Show("File Name cannot be left empty.");
                this.IsLoading = false;
                return;
            }
            // The date range is checked only for the window preview; DOS preview, file and printer
            // requests are sent without that check.
            if (this.cboSlctOtput.SelectedItem.ToString() == "Window Preview")
            {
                if (lcStartDate > lcEndDate)
                {
                    MessageHelper.Show("Start Date cannot be greater than End Date", "Transaction Date Problem", this.deStartDate);
                    this.IsLoading = false;
                    return;
                }
                this.IsLoading = true;
                // The suffix is added to the bare option name in lcOptName and is carried into the
                // report's OptionName parameter; the completed handler restores the bare name.
                this.OptionName = this.lcOptName + @"|Window Preview";
                this.mReport = ServiceFactory.CreateMyReportsClient();
                this.mReport.getPercOfExchTurnCompleted += new EventHandler<ReportDataProxy.getPercOfExchTurnCompletedEventArgs>(mReport_getPercOfExchTurnCompleted);
                this.mReport.getPercOfExchTurnAsync(lcStartDate, lcEndDate, this.OptionName);
                // The dialog closes as soon as the request is sent; the result arrives later in
                // mReport_getPercOfExchTurnCompleted.
                this.Dxwin.Close();
            }
            else
            {
                this.mReport = ServiceFactory.CreateMyReportsClient();
                this.mReport.getDOSPercOfExchCompleted += new EventHandler<getDOSPercOfExchCompletedEventArgs>(mReport_getDOSPercOfExchCompleted);
                // This request sends the bare OptionName, and its result goes to
                // mReport_getDOSPercOfExchCompleted.
                this.mReport.getDOSPercOfExchAsync(tcOutputFileName, noOfCopies, tcAction, lcFileName, lcStartDate, lcEndDate, this.OptionName);
                this.Dxwin.Close();
            }

        }

        /// <summary>
        /// Clears the busy flags, then aborts any live clients and detaches their handlers, so a
        /// reply that is still pending is not handled after the window closes.
        /// </summary>
        private void wndPrintOption_Closed(object sender, EventArgs e)
        {
            IsLoading = false;
            this.biPrintPropertiesView.IsBusy = false;
            if (this.mReport != null)
            {
                this.mReport.Abort();
                this.mReport.getDOSPercOfExchCompleted -= new EventHandler<getDOSPercOfExchCompletedEventArgs>(mReport_getDOSPercOfExchCompleted);
                this.mReport.getPercOfExchTurnCompleted -= new EventHandler<ReportDataProxy.getPercOfExchTurnCompletedEventArgs>(mReport_getPercOfExchTurnCompleted);
            }
            if (this.mClient != null)
            {
                this.mClient.Abort();
                this.mClient.getPercOfExchTurnCompleted -= new EventHandler<MISReportProxy.getPercOfExchTurnCompletedEventArgs>(mClient_getPercOfExchTurnCompleted);
            }
        }

        private void wndPrintOption_Opened(object sender, EventArgs e)
        {
            DevExpress.Data.DelayedExecutionExtension.DelayedExecute(this, () =>
            {
                this.cboSlctOtput.Focus();
            });
        }

        private void wndPrintOption_LostFocus(object sender, RoutedEventArgs e)
        {
            // Printer: the copy count is editable and the file name is read-only. Dos Preview and
            // Window Preview: the copy count is forced to 1 and locked. File: the file name is
            // editable.
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                this.spnNosCopy.IsTabStop = false;

            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
                this.spnNosCopy.IsTabStop = true;

            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
                this.spnNosCopy.IsTabStop = false;
            }
        }

        private void wndPrintOption_Loaded(object sender, RoutedEventArgs e)
        {
            // Removes the "Screen" entry from the output choices. This assumes the items source is
            // a List<tblld>; any other type makes the cast throw.
            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0)
            {
                _MainList = new List<tblld>();
                _MainList = (List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource;
                _MainList = _MainList.Where(obj => obj.Str1 != "Screen").ToList();
                cboSlctOtput.cboSelectOutput.ItemsSource = _MainList;
                _MainList = null;
            }
        }

        /// <summary>
        /// Applies the same field-enabling rules as wndPrintOption_LostFocus, but leaves the copy
        /// spinner's tab stop unchanged.
        /// </summary>
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboSlctOtput.SelectedItem.Equals("Printer"))
            {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            }
            else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview"))
            {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            }
            else if (cboSlctOtput.SelectedItem.Equals("File"))
            {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }

        void mOptionHistory_OptionHistoryCompleted(object sender, AsyncCompletedEventArgs e)
        {
            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            }
        }
        #region svcMethods
        private void mClient_getPercOfExchTurnCompleted(object sender, MISReportProxy.getPercOfExchTurnCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches first, so a later Refresh with a new client does not fire this handler for
            // the old one.
            if (this.mClient != null)
            {
                this.mClient.getPercOfExchTurnCompleted -= new EventHandler<MISReportProxy.getPercOfExchTurnCompletedEventArgs>(mClient_getPercOfExchTurnCompleted);
            }
            // Data reaches the grid only when there is no service error and the result unpacks
            // into lstDetails; either failure shows the no-data message.
            if (DeCompressor.ErrorHandle(e.Error, "Error", deStartDate, "") && DeCompressor.Execute(e.Result, out this.lstDetails, true, "", ""))
            {
                if (this.lstDetails != null && this.lstDetails.Count > 0)
                {
                    this._listTemp = new List<PercOfExchTurnSC>();
                    this.grConPercOfExch.ItemsSource = null;
                    double valueTrade = 0;
                    double valueDelivery = 0;

                    if ((this.ctxtTradedVolume.Text != "" && this.ctxtTradedVolume.Text != "") || (this.ctxtDeliveryVolume.Text != null && this.ctxtDeliveryVolume.Text != ""))
                    {
                        // With both boxes filled and at least one above zero, a row is kept if
                        // either percentage reaches its threshold. Example: traded 10 and delivery
                        // 0 keep every row whose DELPERC is at least 0, plus those whose TRDPERC
                        // is at least 10. With both boxes at 0, no filter is applied.
                        if (this.ctxtDeliveryVolume.Text != "" && this.ctxtTradedVolume.Text != "" && (Convert.ToDouble(this.ctxtTradedVolume.Text) > 0 || Convert.ToDouble(this.ctxtDeliveryVolume.Text) > 0))
                        {
                            valueTrade = Convert.ToDouble(this.ctxtTradedVolume.Text);
                            valueDelivery = Convert.ToDouble(this.ctxtDeliveryVolume.Text);
                            this.lstDetails = this.lstDetails.Where(x => x.DELPERC >= valueDelivery || x.TRDPERC >= valueTrade).ToList();
                        }
                        else if (this.ctxtDeliveryVolume.Text == "" && this.ctxtTradedVolume.Text != "")
                        {
                            valueTrade = Convert.ToDouble(this.ctxtTradedVolume.Text);
                            this.lstDetails = this.lstDetails.Where(x => x.TRDPERC >= valueTrade).ToList();
                        }
                        else if (ctxtDeliveryVolume.Text != "" && ctxtTradedVolume.Text == "")
                        {
                            valueDelivery = Convert.ToDouble(this.ctxtDeliveryVolume.Text);
                            this.lstDetails = this.lstDetails.Where(x => x.DELPERC >= valueDelivery).ToList();
                        }
                    }

                    this.grConPercOfExch.ItemsSource = this.lstDetails;
                    // After a successful load the criteria group collapses to leave room for the
                    // grid. A filter that removes every row still lands here and binds an empty
                    // list.
                    grpCriteria.IsCollapsed = true;
                }
                else
                {
                    // An empty or null list from the service clears the grid and tells the user.
                    this.grConPercOfExch.ItemsSource = null;
                    AppControls.MessageHelper.Show("No Details Exist for this Criteria", "No Data", this.deStartDate);
                }
            }
            else
            {
                this.grConPercOfExch.ItemsSource = null;
                AppControls.MessageHelper.Show("No Details Exist for this Criteria", "No Data", this.deStartDate);
            }
        }

        private void mReport_getPercOfExchTurnCompleted(object sender, ReportDataProxy.getPercOfExchTurnCompletedEventArgs e)
        {
            IsLoading = false;

            // The preview is built only if "Window Preview" is still the selected output when the
            // reply arrives; otherwise the result is ignored.
            if (this.cboSlctOtput.SelectedItem.ToString().Equals("Window Preview"))
            {

                // The payload is unpacked as ".xml", and the report's FileName parameter below is
                // the zip name without its ".zip" extension.
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                SolvoRa.Report.Report.MISReports.PercOfExchTurn report = new SolvoRa.Report.Report.MISReports.PercOfExchTurn();
                report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                report.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                report.Parameters["FileName"].Value = (e.Result.ZipName.Replace(".zip", ""));
                report.Parameters["CompanyAdd1"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                report.Parameters["cStartDate"].Value = deStartDate.DateTime.ToString("dd/MM/yyyy");
                report.Parameters["cEndDate"].Value = deEndDate.DateTime.ToString("dd/MM/yyyy");
                // OptionName still holds the "|Window Preview" suffix at this point, so the report
                // receives the suffixed name.
                report.Parameters["OptionName"].Value = this.OptionName;
                ReportModel model = new ReportModel(report, this, null, true);
                report = null;
            }
            // Restores the bare option name whether or not a preview was built.
            this.OptionName = this.lcOptName;
        }

        private void mReport_getDOSPercOfExchCompleted(object sender, getDOSPercOfExchCompletedEventArgs e)
        {
            IsLoading = false;
            // Detaches here so a later print request on a new client does not fire this handler
            // again.
            this.mReport.getDOSPercOfExchCompleted -= new EventHandler<getDOSPercOfExchCompletedEventArgs>(mReport_getDOSPercOfExchCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (this.cboSlctOtput.SelectedItem.ToString().Equals("Dos Preview") || this.cboSlctOtput.SelectedItem.ToString().Equals("File") || this.cboSlctOtput.SelectedItem.ToString().Equals("Printer"))
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                    {
                        // The selected output mode picks the value passed as noOfPages: File gives
                        // 2, Printer gives 1, and Dos Preview gives 4.
                        int noOfPages = this.cboSlctOtput.SelectedItem.ToString().Equals("File") ? 2 : this.cboSlctOtput.SelectedItem.ToString().Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, noOfPages, null);
                    }
                }
            }
        }
        #endregion
        #region Getters, Disposers And Clearers

        /// <summary>
        /// Any option name other than "brclistats981", including null after Dispose, gives the
        /// firm-branch title.
        /// </summary>
        public string GetTitle()
        {
            if (this.OptionName == "brclistats981")
                return "Client Volume in Comparision to Exchange Volume";
            else
                return "Client Volume in Comparision to Firm-Branch Volume";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return this.deStartDate;
            }
        }

        /// <summary>
        /// First aborts each live service client and detaches its handlers, so no completion runs
        /// on a disposed screen. Then it clears state and drops references to the named controls,
        /// disposing the output combo and the copy spinner explicitly.
        /// </summary>
        public void Dispose()
        {
            if (this.mOptionHistory != null)
            {
                this.mOptionHistory.Abort();
                this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                this.mOptionHistory = null;
            }
            if (this.mClient != null)
            {
                this.mClient.Abort();
                this.mClient.getPercOfExchTurnCompleted -= new EventHandler<MISReportProxy.getPercOfExchTurnCompletedEventArgs>(mClient_getPercOfExchTurnCompleted);
                this.mClient = null;
            }
            if (this.mReport != null)
            {
                this.mReport.Abort();
                this.mReport.getDOSPercOfExchCompleted -= new EventHandler<getDOSPercOfExchCompletedEventArgs>(mReport_getDOSPercOfExchCompleted);
                this.mReport.getPercOfExchTurnCompleted -= new EventHandler<ReportDataProxy.getPercOfExchTurnCompletedEventArgs>(mReport_getPercOfExchTurnCompleted);
                this.mReport = null;
            }
            this.OptionName = null;
            this.lcFileName = null;
            this.lcHeader = null;
            this.rslt = null;
            this.lcMenuName = null;
            this.lstDetails = null;
            this.lstShortcutInfo = null;
            this._listTemp = null;
            this._MainList = null;
            // The print window's Closed, Loaded, LostFocus and Opened handlers are detached only
            // if the window still exists.
            if (this.wndPrintOption != null)
            {
                this.wndPrintOption.Closed -= new EventHandler(wndPrintOption_Closed);
                this.wndPrintOption.Loaded -= new RoutedEventHandler(wndPrintOption_Loaded);
                this.wndPrintOption.LostFocus -= new RoutedEventHandler(wndPrintOption_LostFocus);
                this.wndPrintOption.Opened -= new EventHandler(wndPrintOption_Opened);
            }
            spnNosCopy.LostFocus -= new RoutedEventHandler(spnNosCopy_LostFocus);
            Dxwin = null;
            this.DataContext = null;
            this.Content = null;
            this.MainLayout = null;
            this.grpCriteria = null;
            this.deStartDate = null;
            this.deEndDate = null;
            this.ctxtTradedVolume = null;
            this.ctxtDeliveryVolume = null;
            this.ActionControl = null;
            this.grConPercOfExch = null;
            this.gcExchange = null;
            this.gcTrDate = null;
            this.gcClientCode = null;
            this.gcClientName = null;
            this.gcScriptCode = null;
            this.gcScriptName = null;
            this.gcTradedQty = null;
            this.gcTradedValue = null;
            this.gcExTradedQty = null;
            this.gcTrdPerc = null;
            this.gcDelQty = null;
            this.gcDelValue = null;
            this.gcExDelQty = null;
            this.gcDelPerc = null;
            this.gcFamily = null;
            this.gcSubFamily = null;
            this.gcTeamLeader = null;
            this.gcIntro = null;
            this.gcRelationship = null;
            this.gcTerm = null;
            this.gcDealer = null;
            this.gcTerminal = null;
            this.gcRegionCode = null;
            this.gcRegionName = null;
            this.gcZonalCode = null;
            this.gcZonalName = null;
            this.gcBranchCode = null;
            this.gcBranchName = null;
            this.grVwPercOfExch = null;
            this.wndPrintOption = null;
            this.lytRepSlctn = null;
            this.lytNosCopy = null;
            if (this.cboSlctOtput != null) this.cboSlctOtput.Dispose();
            this.cboSlctOtput = null;
            if (this.spnNosCopy != null) this.spnNosCopy.Dispose();
            this.spnNosCopy = null;
            this.crud = null;
            this.biPrintPropertiesView = null;

            this._CurrActionControl = null;
        }
        #endregion
    }
}
