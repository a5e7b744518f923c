/*
 * Drives a stamp charges report screen for either the cash or the derivatives segment, chosen by
 * the option name passed to the constructor. On construction it asks for the exchange and status
 * lists, sets the date range from the company's financial year and builds grid columns for that
 * segment. Refresh sends the filters to the report service and fills a detail grid and a turnover
 * summary grid from two decompressed lists. Print repeats that request with a preview suffix on
 * the option name and opens an output-options window; its OK button then requests a file that is
 * shown as a report, printed or saved. OptionName, IsPrint, EntireExchange and the current service
 * clients are state shared by all these handlers.
 */
#region
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MISReportProxy;
using FenraTo.MISReports;
using FenraTo.ReportDataProxy;
using Model;
using FenraTo.MainReport;
using System.Globalization;
using SolvoRa.Report.Report.MISReports.StampChargesReport;
#endregion

namespace FenraTo.MISReports.Stamp_Charges_Report {

    /// <summary>
    /// Interaction logic for CashSegment.xaml
    /// </summary>

    public partial class CashSegment : BaseControl, IBaseControl {


        #region Global Variable

        /// <summary>
        /// Print-options window. PrintClick creates it, the StampCharges completion handler shows
        /// it modally once preview data arrives, and the getCashSegmentFile completion handler
        /// closes it.
        /// </summary>
        BaseDXWindow loSlipBookPrint = null;
        /// <summary>
        /// Column builder that GridColumnGenerator uses to turn the pipe-delimited specs into
        /// columns on both grids.
        /// </summary>
        SearchBox grdColumnGenerate = null;
        /// <summary>
        /// MIS client for the status and exchange lists; LoadData replaces it on each call and
        /// Dispose aborts it.
        /// </summary>
        private MISReportsServiceClient misObject = null;
        /// <summary>
        /// Client of the latest StampCharges or file request. Each request replaces it with a new
        /// client, so the completion handler can tell a reply from an older client and drop it.
        /// </summary>
        private MyServiceClient mReport = null;
        /// <summary>
        /// Client used only to log menu clicks through OptionHistoryAsync; it is replaced on each
        /// logged click.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Report file name returned by the last data refresh (tcRepFileName). getCash sends it
        /// back to the service, so it always holds whatever the most recent refresh with rows
        /// returned.
        /// </summary>
        private string FileName = string.Empty;

        /// <summary>
        /// Exchanges loaded by LoadData; the first entry is the default selection and the text used
        /// when all exchanges are checked.
        /// </summary>
        List<ExchangeMaster> _listExchange = null;
        /// <summary>
        /// Current option name. RefreshClick may append "|Window Preview" to it, so comparisons
        /// with the plain names fail until the completion handler restores it from lcOption2.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Unchanged copy of the constructor's option name, used to restore OptionName after a
        /// preview request and as the base for the next one.
        /// </summary>
        string lcOption2 = string.Empty;
        /// <summary>
        /// Returns the tab title for the two known option names and an empty string for anything
        /// else, including an OptionName that still carries the preview suffix.
        /// </summary>
        public string GetTitle() {
            if (OptionName == "brStampCharg568")
                return "Stamp Charges - Cash Segment";
            else if (OptionName == "Derivatives")
                return "Stamp Charges - Derivatives Segment";
            else
                return "";
        }

        /// <summary>
        /// Focus goes to the exchange combo when the base control asks for a default control.
        /// </summary>
        public Control DefaultFocusableControl { get { return cboExchange; } }

        #endregion

        #region Constructor



        /// <summary>
        /// OptName selects the segment: "brStampCharg568" gives cash and "Derivatives" gives
        /// derivatives. Any other value leaves the turnover tab hidden and both grids without
        /// generated columns.
        /// </summary>
        public CashSegment(string OptName) {
            OptionName = OptName;
            lcOption2 = OptName;
            InitializeComponent();
            // The turnover tab starts hidden and is shown again only by the two known segment
            // branches below.
            tbItmTrnOvr.Visibility = Visibility.Hidden;
            if (OptionName == "brStampCharg568") {
                // Each grid view gets a segment-specific report code; this class only assigns the
                // values and never reads them back.
                grvStampCharges.ReportCode = "348";
                TabHeader = "Stamp Charges - Cash Segment";
                tbItmTrnOvr.Visibility = Visibility.Visible;
                grvTurnover.ReportCode = "1004";
            } else if (OptionName == "Derivatives") {
                // Derivatives hides the WDM segment group and starts with EntireExchange at 1, so
                // the first request covers all exchanges until the exchange check box clears it.
                lytgWDMSegment.Visibility = Visibility.Hidden;
                grvStampCharges.ReportCode = "349";
                EntireExchange = 1;
                TabHeader = "Stamp Charges - Derivatives Segment";
                tbItmTrnOvr.Visibility = Visibility.Visible;
                grvTurnover.ReportCode = "1012";
            }

            if (OptionName == "brStampCharg568" || OptionName == "Derivatives") {
                navCrud.ShowExport = true;
                // Export is shown, but Excel stays disabled until a refresh returns rows while the
                // exchange combo is enabled.
                navCrud.EnableButton(ButtonType.Excel, false);
            }
            // The lists arrive asynchronously, so both combos stay empty until
            // misObject_GetStatusAndExchangeCompleted runs.
            LoadData();

            _CurrActionControl = crud;
            // The second assignment wins, so navCrud is the action control that stays in effect.
            _CurrActionControl = navCrud;

            // The financial year bounds are stored as dd/MM/yyyy strings; ParseExact throws
            // FormatException for any other layout, which aborts construction.
            dtStartDate.EditValue = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            dtEndDate.EditValue = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Toolbar buttons call back into this class. Refresh passes "Refresh" so that
            // RefreshClick leaves print mode and clears the grid first.
            navCrud.RefreshFunc = () => { RefreshClick("Refresh"); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.InfoFunc = () => { Info_Click(); return true; };
            // Export is handled by CommandExport, which opens the JV tab instead of writing a
            // file.
            navCrud.ExportFunc = CommandExport;
            // OK belongs to the print options panel and starts the file request in getCash.
            crud.OkFunc = () => { OKClick(); return true; };

            // Columns must exist before any data is bound, because the completion handler writes
            // into the "Serial" column by name.
            GridColumnGenerator();
            // Print stays disabled until a refresh numbers at least one visible row.
            navCrud.EnableButton(ButtonType.Print, false);
            ShortCutBind();
            OptName = null;
        }

        #endregion


        /// <summary>
        /// Sets the base-control flag that displays the shortcut list filled by ShortCutBind.
        /// </summary>
        private bool Info_Click() {
            ShowShortcutKeyInfo = true;
            return true;
        }

        /// <summary>
        /// Logs the export click for the segment. When the grid holds data for a single exchange,
        /// it then opens a JV tab for the same period and exchange.
        /// </summary>
        private bool CommandExport() {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            // The ids passed here are the same menu ids that ExcelClick uses for each segment.
            if (OptionName == "brStampCharg568")
                mOptionHistory.OptionHistoryAsync("MISReports", "Stamp Charges Report - Cash Segment - Export Click", 568, null);
            else if (OptionName == "Derivatives")
                mOptionHistory.OptionHistoryAsync("MISReports", "Stamp Charges Report - Derivatives Segment - Export Click", 570, null);


            // Journal Voucher for Stamp Charges
            if (grdStampCharges.ItemsSource != null && cboExchange.Text.Contains(",") == false) {
                // Combo text containing a comma means several exchanges were picked; the JV tab
                // needs one code and one operation, both taken from the selected ExchangeMaster.
                PrintingCharges Rpt = new PrintingCharges(OptionName);

                // The JV tab covers exactly the date range shown on this screen.
                Rpt.dtstartdate.DateTime = dtStartDate.DateTime;
                Rpt.dtenddate.DateTime = dtEndDate.DateTime;
                Rpt.lcExchange = (cboExchange.SelectedItem as ExchangeMaster).CODE;
                Rpt.lcExchOperation = (cboExchange.SelectedItem as ExchangeMaster).OPERATION;

                // The JV tab gets its dates from this screen, so its own date group is hidden.
                Rpt.lygDate.Visibility = Visibility.Hidden;

                Rpt.TabHeader = "JV for Stamp Charges";
                AddTabItem(Rpt, "JV for Stamp Charges");
            }

            return true;
        }

        #region ShortcutKeys


        List<tbllds> lstShortcutInfo = null;

        /// <summary>
        /// Builds rows of name, key and description for the shortcut grid; the cash segment adds a
        /// WDM row with a blank key. The list is handed to the grid and the field is cleared, so it
        /// is null after construction.
        /// </summary>
        private void ShortCutBind() {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });

            if (OptionName == "brStampCharg568")
                lstShortcutInfo.Add(new tbllds { STr1 = "WDM Segment", STr2 = " ", STr3 = "Bond Scrip" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        #endregion


        #region GridColumnGenerate


        /// <summary>
        /// 1 sends the request for all exchanges and 0 for the exchanges in cboExchange's text. The
        /// check box handlers and the Derivatives constructor branch set it, and it also picks the
        /// "All Exchange" header text.
        /// </summary>
        int EntireExchange = 0;
        /// <summary>
        /// True once Print is pressed; RefreshClick then adds the preview suffix to OptionName.
        /// Only a "Refresh" call resets it.
        /// </summary>
        bool IsPrint = false;
        /// <summary>
        /// Pipe-delimited column specs: header, width, type code, field name, visibility and
        /// summary flag. Position n in every string describes column n, so adding a column means
        /// adding one entry to each of the six strings.
        /// </summary>
        string lcFieldHeader = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty,
               lcFieldName = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        /// <summary>
        /// Builds columns for the detail grid and the turnover grid from the parallel specs. For
        /// example, the first cash entries are header "Sr.No", field Serial, width 50, type N,
        /// visible Y and summary N. Serial has no source value and is filled with row numbers by
        /// the StampCharges completion handler.
        /// </summary>
        public void GridColumnGenerator() {
            grdColumnGenerate = new AppControls.SearchBox();
            lcFieldHeader = string.Empty;
            lnColumnWidth = string.Empty;
            lcDataType = string.Empty;
            lcFieldName = string.Empty;
            lcColumnVisible = string.Empty;
            lcColumnSummary = string.Empty;

            if (OptionName == "brStampCharg568") {
                lcFieldHeader = "Sr.No|Exch.|Book Type|Book Type Code|Settlement|State|Status|Job Stamp Charges|Delivery Stamp Charges|Job Stamp O Charges|Delivery Stamp O Charges|Minimum Amount|Maximum Amount|Stamp On|Delivery Turnover|Jobbing Turnover|Total Turnover|Delivery Round Off|Total Clients|Purchase Value|Sales Value|Jobbing Round off|Delivery Stamp|Job Stamp|Total Stamp|Stamp Charged|Diff.|GST State code";
                lnColumnWidth = "50|60|90|100|70|100|80|100|100|100|100|100|100|100|100|100|100|90|100|100|100|100|90|80|80|80|80|50";
                lcDataType = "N|C|C|C|N|C|C|N2|N2|N2|N2|N2|N2|C|N2|N2|N2|N|N2|N2|N2|N|N2|N2|N2|N2|N2|N";
                lcFieldName = "Serial|CExchCode|CBookType|CBOOKTYPECODE|NSETTLEMENT|CSTATE|CSTATUS|NJOBSTAMPCHARGES|NDELIVERYSTAMPCHARGES|NJOBSTAMPOCHARGES|NDELIVERYSTAMPOCHARGES|NMINIMUMAMOUNT|NMAXIMUMAMOUNT|CSTAMPON|NDELTURNOVER|NJOBTOTALVALUE|NTOTALVALUE|NDELROUNDOFF|NTOTALCLIENTS|NPURCHASEVALUE|NSALESVALUE|NROUNDEDJOBBINGVALUE|NDELSTAMP|NJOBSTAMP|NTOTSTAMP|NSTAMPCHARGED|NDIFFERENCE|nGststatecode";
                lcColumnVisible = "Y|Y|Y|N|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|N";
                lcColumnSummary = "N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                // Several rate and limit columns are generated hidden (flag N) but stay in the
                // grid, so they are still present in its data.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdStampCharges, "", false, "", "");

                // The second spec set describes the per-state turnover summary rows that are bound
                // to grdTurnover.
                lcFieldHeader = "State|Exchange|Del. Turnover|Sq. Turnover|State Turnover|Own Del. Turnover|Own Sq. Turnover|Exhange Turnover|Others State Turnover|Del. Stamp|Jobbing Stamp|Own Del. Stamp|Own Job. Stamp|Total Del Stamp|Total Job. Stamp|Total Stamp Charges";
                lnColumnWidth = "200|70|120|120|120|120|120|120|120|120|120|120|120|120|120|120";
                lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "cState|cExchCode|nDelvTurn|nSqTurn|nTotalTo|nOwnDelvTurn|nOwnSqTurn|nAllStateTotalTo|nOtherStateTo|NCLDELSTCHG|NCLJOBSTCHG|NOWNDELSTCHG|NOWNJOBSTCHG|NTOTDELSTCHG|NTOTJOBSTCHG|NTOTALSTCHG";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTurnover, "", false, "", "");
            } else if (OptionName == "Derivatives") {
                // Derivatives detail rows carry a transaction date instead of book type and
                // settlement; TRDATE is the only column with type code D in this set.
                lcFieldHeader = "Exch.|Tran Date|State|Client Status|Futures Turnover Total|CloseOut Turnover Total|Options Turnover Total|Excercised Total|Assigned Total|Total Turnover|Stamp Charges|Futures Close Out|Options Close Out|Agri Future Turnover|Agri Future Closeout|Agri Stamp Charges|Stamp Charged|Diff.|GST State code";
                lnColumnWidth = "75|90|140|80|100|100|100|100|100|100|100|100|90|100|100|100|100|100|50";
                lcDataType = "C|D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N";
                lcFieldName = "CExchCode|TRDATE|CSTATE|COWNACCOUNT|NFUTURNOVER|NTOTALCLOSEOUT|NPREMTURNOVER|NEXVALUE|NASVALUE|NTOTALTURNOVER|NSTAMPCHARGES|NFUTURESCLOSEOUT|NOPTPREMIUMCLOSEOUT|NAGRIFUTURESTURNOVER|NAGRIFUTURESCLOSEOUT|NAGRISTAMPCHARGES|NSTAMPCHARGED|NDIFFERENCE|nGststatecode";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y|N";
                lcColumnSummary = "N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdStampCharges, "", false, "", "");

                // The header and field-name strings are split across two literals, but each joined
                // string still has one entry per column.
                lcFieldHeader = "State|Exch.|Client Type|Tran. Date|GST State Code|Fut. Turnover|Fut. Closeout|Agri. Fut. Turnover|Agri. Fut. Closeout" +
                                            "|Premium Turnover|Opt. Premium Closeout|Tot. Closeout|EX - Value|AS - Value|Tot. Turnover";
                lnColumnWidth = "175|75|85|100|100|100|100|100|100|100|100|100|100|100|100";
                lcDataType = "C|C|C|D|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcFieldName = "cState|cExchCode|COWNACCOUNT|DTRANSACTIONDATE|NGSTSTATECODE|NFUTURESTURNOVER|NFUTURESCLOSEOUT|NAGRIFUTURESTURNOVER" +
                            "|NAGRIFUTURESCLOSEOUT|NPREMIUMTURNOVER|NOPTPREMIUMCLOSEOUT|NTOTALCLOSEOUT|NEXVALUE|NASVALUE|NTOTALTURNOVER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grdTurnover, "", false, "", "");
            }
            // Only the detail grid gets centred headers; turnover headers keep the grid default.
            foreach (var gColumn in grdStampCharges.Columns)
                gColumn.HorizontalHeaderContentAlignment = HorizontalAlignment.Center;
        }
        #endregion        

        #region LoadData

        /// <summary>
        /// Sets the busy flag and asks the MIS service for the status and exchange lists for this
        /// option. The completion handler clears the flag and fills both combos. Each call creates
        /// a new client, so unchecking the exchange box replaces the earlier one.
        /// </summary>
        private void LoadData() {
            IsLoading = true;
            misObject = ServiceFactory.CreateMISReportsClient();
            misObject.GetStatusAndExchangeAsync(OptionName, null);
            misObject.GetStatusAndExchangeCompleted += misObject_GetStatusAndExchangeCompleted;
        }

        #endregion

        #region RefreshClick

        /// <summary>
        /// Shared by Refresh and Print. An end date earlier than the start date only shows a
        /// message. Otherwise the filters are sent to a fresh report client. "Refresh" leaves print
        /// mode and clears the grid; "Print" keeps IsPrint as PrintClick set it.
        /// </summary>
        private void RefreshClick(string Action) {
            if (dtEndDate.DateTime < dtStartDate.DateTime) {
                MessageHelper.Show("End Date cannot be less than Start Date.", "Error", dtEndDate);
            } else {
                if (Action.Equals("Refresh")) {
                    IsPrint = false;
                    grdStampCharges.ItemsSource = null;
                }
                int tnShowWDM = 0;
                // Check boxes become 0 or 1 integers for the service; a null WDM state counts as
                // 0.
                if (nchkWDMSegment.IsChecked == true) tnShowWDM = 1;

                int tnShowInlusionOfLruc = chkInclAuc.IsChecked.Value ? 1 : 0;

                IsLoading = true;

                // With IsPrint set, "Derivatives" becomes "Derivatives|Window Preview". The
                // completion handler looks for that suffix to take the preview path and then
                // restores lcOption2.
                OptionName = IsPrint ? lcOption2 + "|Window Preview" : lcOption2;

                // A new client per request. mReport points at it, so replies from an earlier
                // client are ignored by the completion handler.
                mReport = ServiceFactory.CreateMyReportsClient();
                mReport.StampChargesCompleted += mreport_StampChargesCompleted;
                // The exchange and state filters are sent as the combos' display text, so several
                // selected items travel as one string.
                mReport.StampChargesAsync(EntireExchange, cboExchange.Text, ccboStatusSelection.Text, dtStartDate.DateTime, dtEndDate.DateTime, OptionName, tnShowWDM, tnShowInlusionOfLruc, OptionName);
            }
        }
        #endregion
        #region ExcelClick
        /// <summary>
        /// Logs the click, builds the segment header and exports the whole detail grid to Excel.
        /// The header and file-name fields are set to null at the end.
        /// </summary>
        private void ExcelClick() {
            sRepHdr = string.Empty;
            ExcelEntireExch = string.Empty;
            lcFileName = string.Empty;
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (OptionName == "brStampCharg568") {
                lnMenuUniqueID = 568;
                lcMenuName = "Stamp Charges Report - Cash Segment - Refresh Click";
                sRepHdr = GetReportHeader();
                lcFileName = "StampCharges";
            } else if (OptionName == "Derivatives") {
                lnMenuUniqueID = 570;
                lcMenuName = "Stamp Charges Report - Derivatives Segment - Excel Click";
                sRepHdr = GetReportHeader();
                lcFileName = "StampCharges" + Convert.ToDateTime(DateTime.Now).ToString("yyyyMMdd");
            }
            // lcMenuName and lnMenuUniqueID keep their previous values if OptionName matches
            // neither segment.
            mOptionHistory.OptionHistoryAsync("MISReports", lcMenuName, lnMenuUniqueID, null);

            if (grdStampCharges.ItemsSource != null) {
                this.Cursor = Cursors.Wait;
                // Clearing the grid filter before export means rows hidden by a filter are written
                // as well.
                grdStampCharges.FilterString = null;

                var Result = ExportToExcel.ExportDataGrid(grdStampCharges, "StampCharges", "StampCharges",
                                                                                         sRepHdr, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0, null);
                // ExportDataGrid returns a message string; a blank result shows nothing.
                if (!string.IsNullOrWhiteSpace(Result))
                    MessageHelper.Show(Result, "Export Done", grdStampCharges);
                this.Cursor = Cursors.Arrow;
            }
            sRepHdr = null;
            ExcelEntireExch = null;
            lcFileName = null;
        }
        /// <summary>
        /// Scratch values for the export and header; they only mean something during ExcelClick and
        /// GetReportHeader.
        /// </summary>
        string sRepHdr = string.Empty, ExcelEntireExch = string.Empty, lcFileName = string.Empty;
        string lcMenuName = string.Empty;
        int lnMenuUniqueID = 0;
        /// <summary>
        /// Builds a pipe-separated header line. For example, cash with EntireExchange 1 yields
        /// "...Financial Year  : &lt;year&gt;| Exchange : All Exchange| Start Date : dd/MM/yyyy End
        /// Date : dd/MM/yyyy| State : &lt;state text&gt;". Derivatives omits the State part. For
        /// any other option the method returns whatever sRepHdr already held.
        /// </summary>
        private string GetReportHeader() {
            if (EntireExchange == 1)
                ExcelEntireExch = "All Exchange";
            else
                ExcelEntireExch = cboExchange.Text;

            if (OptionName == "brStampCharg568") {
                sRepHdr = "Cash Segment Stamp Charges Payable Report for the Financial Year  : " + CurrentCompany.FinancialYear +
                            "| Exchange : " + ExcelEntireExch + "| Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy") +
                            "| State : " + ccboStatusSelection.Text;
            } else if (OptionName == "Derivatives") {
                sRepHdr = "Derivatives Segment Stamp Charges Payable Report for the Financial Year  : " + CurrentCompany.FinancialYear +
                         "| Exchange : " + ExcelEntireExch + "| Start Date : " + dtStartDate.DateTime.ToString("dd/MM/yyyy") + " End Date : " + dtEndDate.DateTime.ToString("dd/MM/yyyy");
            }


            return sRepHdr;
        }

        #endregion ExcelClick

        #region CompletedEvents

        /// <summary>
        /// Handles replies to RefreshClick. It detaches from the replying client, then ignores the
        /// reply if that client is no longer mReport, so a slow earlier request cannot overwrite
        /// newer results.
        /// </summary>
        void mreport_StampChargesCompleted(object sender, StampChargesCompletedEventArgs e) {
            IsLoading = false;
            // Once mReport is null, the reply is dropped before the handler detaches.
            if (mReport == null) return;
            ((MyServiceClient)sender).StampChargesCompleted -= mreport_StampChargesCompleted;
            if (sender != mReport) return;

            var mySuperList = new List<Model.modCashSegment>();
            // Preview path: the reply is a zip whose XML is unpacked. Its name without ".zip" is
            // kept in lcRptXMLFile for the report built after OK, and then the print-options
            // window opens modally.
            if (OptionName.Contains("Window Preview")) {
                if (DeCompressor.ErrorHandle(e.Error, "Error", grdStampCharges, "")) {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);
                    lcRptXMLFile = e.Result.ZipName.Replace(".zip", "");
                    loSlipBookPrint.ShowDialog();
                }
                // Restores the plain option name so later comparisons match again, whether or not
                // the preview succeeded.
                OptionName = lcOption2;
            } else {
                if (OptionName == "brStampCharg568" || OptionName == "Derivatives") {
                    // A successful result holds two lists: index 0 is the detail rows, and index 1
                    // is the per-state turnover summary bound straight to grdTurnover.
                    List<ListContainer> mySuperList2 = new List<ListContainer>();
                    if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                               && DeCompressor.Execute(e.Result, out mySuperList2)) {
                        mySuperList = DeCompressor.Execute<List<Model.modCashSegment>>(mySuperList2[0].ListItem);
                        List<modCashSegmentSummary> mySuperList3 = DeCompressor.Execute<List<modCashSegmentSummary>>(mySuperList2[1].ListItem);
                        grdTurnover.ItemsSource = mySuperList3;
                    }
                }

                // An empty or failed result clears the detail grid; the turnover grid is only
                // replaced when decompression succeeds.
                if (mySuperList != null && mySuperList.Count > 0) {
                    // Kept for getCash, which sends this file name back when the print output is
                    // requested.
                    FileName = e.tcRepFileName;

                    int i = 1;
                    if (IsPrint == false) {
                        // Rows are sorted by exchange, then book type, then settlement before
                        // binding.
                        grdStampCharges.ItemsSource = mySuperList.OrderBy(p => p.CExchCode).ThenBy(p => p.CBookType).ThenBy(p => p.NSETTLEMENT);
                        grvStampCharges.CustomReportHeader = GetReportHeader();
                        // Serial numbers 1, 2, 3... are written to the visible rows in display
                        // order. Print is enabled inside the loop, so it turns on only when at
                        // least one row is visible.
                        for (int j = 0; j < grdStampCharges.VisibleRowCount; j++) {
                            navCrud.EnableButton(ButtonType.Print, true);
                            grdStampCharges.SetCellValue(j, "Serial", i);
                            i++;
                        }

                        // Excel is enabled only while the exchange combo is enabled, which the
                        // exchange check box turns off when all exchanges are chosen.
                        if ((OptionName == "brStampCharg568" || OptionName == "Derivatives") && cboExchange.IsEnabled)
                            navCrud.EnableButton(ButtonType.Excel, true);
                    } else {
                        loSlipBookPrint.ShowDialog();
                    }
                } else grdStampCharges.ItemsSource = null;
                mySuperList = null;
            }
        }
        /// <summary>
        /// Detaches, then unpacks two lists: index 0 as status entries shown and valued by
        /// StatusSelect, and index 1 as exchanges shown and valued by CODE. On an error or a failed
        /// decompression the combos keep their previous contents.
        /// </summary>
        void misObject_GetStatusAndExchangeCompleted(object sender, GetStatusAndExchangeCompletedEventArgs e) {
            IsLoading = false;
            misObject.GetStatusAndExchangeCompleted -= misObject_GetStatusAndExchangeCompleted;
            var getData = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "Error", cboExchange, "")
                            && DeCompressor.Execute(e.Result, out getData)) {
                #region Load Exchange and Status
                _listExchange = new List<ExchangeMaster>();
                if (getData != null && getData.Count > 0) {
                    var loStatusSelection = DeCompressor.Execute<List<Model.modCashSegment>>(getData[0].ListItem);
                    _listExchange = DeCompressor.Execute<List<ExchangeMaster>>(getData[1].ListItem);

                    if (loStatusSelection.Count > 0) {
                        ccboStatusSelection.ItemsSource = loStatusSelection;
                        ccboStatusSelection.DisplayMember = "StatusSelect";
                        ccboStatusSelection.ValueMember = "StatusSelect";
                    } else ccboStatusSelection.ItemsSource = null;
                    loStatusSelection = null;

                    if (_listExchange != null && _listExchange.Count > 0) {
                        cboExchange.ItemsSource = _listExchange;
                        cboExchange.DisplayMember = "CODE";
                        cboExchange.ValueMember = "CODE";
                        // Selecting index 0 gives a default exchange, so a refresh can run without
                        // a manual choice.
                        cboExchange.SelectedIndex = 0;
                    } else cboExchange.ItemsSource = null;
                }
                #endregion
            }
            getData = null;
        }
        #endregion CompletedEvents

        #region GetCashSegmentFileCompleted


        /// <summary>
        /// Handles the reply to getCash. It closes the options window first, then acts on the
        /// chosen output.
        /// </summary>
        void mReport_getCashSegmentFileCompleted(object sender, getCashSegmentFileCompletedEventArgs e1) {
            loSlipBookPrint.Close();
            mReport.getCashSegmentFileCompleted -= mReport_getCashSegmentFileCompleted;
            IsLoading = false;
            // Window Preview builds a report from lcRptXMLFile, which the preview refresh
            // unpacked; the reply's own result is not read on this path.
            if (cboSlctOtput.SelectedItem.ToString().Equals("Window Preview")) {
                if (OptionName.Contains("brStampCharg568")) {
                    CashSegmentRPT orptAssetDetailReport = new CashSegmentRPT();
                    orptAssetDetailReport.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                    orptAssetDetailReport.Parameters["FinancialYear"].Value = CurrentCompany.FinancialYear;
                    orptAssetDetailReport.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    orptAssetDetailReport.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);
                    orptAssetDetailReport.Parameters["FileName"].Value = lcRptXMLFile;
                    orptAssetDetailReport.Parameters["State"].Value = ccboStatusSelection.Text;
                    orptAssetDetailReport.Parameters["StartDate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                    orptAssetDetailReport.Parameters["EndDate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                    // EntireExchange is passed as text, "1" or "0".
                    orptAssetDetailReport.Parameters["EntireExchange"].Value = Convert.ToString(EntireExchange);

                    new ReportModel(orptAssetDetailReport, this);
                    orptAssetDetailReport = null;
                } else if (OptionName.Contains("Derivatives")) {
                    string tcFilter1 = string.Empty;
                    string tcExchange = cboExchange.Text;

                    // Exchange filter text for the report: more than three ';'-separated codes are
                    // cut to the first three plus "...". For example, "A;B;C;D" gives "A;B;C...",
                    // "A;B" stays as it is, and all exchanges gives "All Exchanges".
                    if (EntireExchange == 0) {
                        List<string> exchlist = new List<string>();
                        exchlist = tcExchange.ToString().Split(';').ToList();

                        if (exchlist.Count > 3)
                            tcFilter1 = exchlist[0] + ";" + exchlist[1] + ";" + exchlist[2] + "...";
                        else
                            tcFilter1 = tcExchange.ToString();
                        exchlist = null;
                    } else
                        tcFilter1 = "All Exchanges";

                    DerivativeSegment orptAssetDetailReport = new DerivativeSegment();
                    orptAssetDetailReport.Parameters["cFirmname"].Value = CurrentCompany.Telnofen;
                    orptAssetDetailReport.Parameters["cFinancialyear"].Value = CurrentCompany.FinancialYear;
                    orptAssetDetailReport.Parameters["cXmlfilename"].Value = lcRptXMLFile;
                    // The firm address is the two address lines joined by a single space.
                    orptAssetDetailReport.Parameters["cAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                    orptAssetDetailReport.Parameters["cStartdate"].Value = dtStartDate.DateTime.ToString("dd/MM/yyyy");
                    orptAssetDetailReport.Parameters["cEnddate"].Value = dtEndDate.DateTime.ToString("dd/MM/yyyy");
                    orptAssetDetailReport.Parameters["cExchfilter"].Value = tcFilter1;
                    orptAssetDetailReport.Parameters["State"].Value = ccboStatusSelection.Text;
                    orptAssetDetailReport.Parameters["RunDate"].Value = Convert.ToString(CurrentCompany.CRUNDATE);
                    orptAssetDetailReport.Parameters["RunTime"].Value = Convert.ToString(CurrentCompany.CRUNTIME);

                    new ReportModel(orptAssetDetailReport, this);
                    orptAssetDetailReport = null;
                    tcFilter1 = null;
                    tcExchange = null;
                }
            } else {
                // Other outputs pass the returned zip to PrintFactory with type 2 for File, 1 for
                // Printer and 4 for Dos Preview. Nothing happens for any other selection or when
                // the reply carries an error.
                if (cboSlctOtput.SelectedItem.ToString().Equals("Dos Preview") || cboSlctOtput.SelectedItem.ToString().Equals("File") || cboSlctOtput.SelectedItem.ToString().Equals("Printer")) {
                    if (DeCompressor.ErrorHandle(e1.Error, "Error", grdStampCharges, "")) {
                        int loPrintType = cboSlctOtput.SelectedItem.ToString().Equals("File") ? 2 : cboSlctOtput.SelectedItem.ToString().Equals("Printer") ? 1 : 4;
                        PrintFactory.PrintData(e1.Result.ZipName, e1.Result.ZipStream, loPrintType);
                    }
                }
            }
        }
        #endregion

        #region Print

        /// <summary>
        /// Switches to print mode, hosts the print-properties panel in a new window, removes
        /// "Screen" from the output choices and runs a preview request. The window is shown by the
        /// StampCharges completion handler, not here.
        /// </summary>
        void PrintClick() {
            IsPrint = true;
            loSlipBookPrint = new BaseDXWindow();

            loSlipBookPrint._CurrActionControl = crud;
            loSlipBookPrint.Title = "Stamp Charges Report";
            loSlipBookPrint.Content = biPrintPropertiesView;

            // Derivatives gets a default output file name; cash keeps whatever the selector
            // already holds.
            if (OptionName == "Derivatives") cboSlctOtput.TextFileName = "Derivative";

            if (((System.Collections.IList)cboSlctOtput.cboSelectOutput.ItemsSource).Count > 0) {
                List<tblld> data = new List<tblld>();
                data = ((List<tblld>)cboSlctOtput.cboSelectOutput.ItemsSource);
                // The filtered list replaces the combo's source, so "Screen" stays removed for
                // later prints as well.
                data = data.Where(obj => obj.Str1 != "Screen").ToList();

                cboSlctOtput.cboSelectOutput.ItemsSource = data;
                cboSlctOtput.cboSelectOutput.Focus();
                data = null;
            }
            RefreshClick("Print");
        }
        /// <summary>
        /// Sets the editors for the chosen output. Printer: file name off, copies editable, text
        /// file read-only. Dos or Window Preview: text file and copies read-only, and copies forced
        /// to 1. File: file name on, both editable. Tab stops on the copies editor change to match.
        /// </summary>
        private void wndPrintOption_LostFocus(object sender, RoutedEventArgs e) {
            if (cboSlctOtput.SelectedItem.Equals("Printer")) {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
                spnNosCopy.IsTabStop = false;
            } else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") | cboSlctOtput.SelectedItem.Equals("Window Preview")) {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
                spnNosCopy.IsTabStop = true;
            } else if (cboSlctOtput.SelectedItem.Equals("File")) {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
                spnNosCopy.IsTabStop = false;
            }
        }
        /// <summary>
        /// Applies the same editor rules as wndPrintOption_LostFocus but leaves the tab stops
        /// unchanged.
        /// </summary>
        private void spnNosCopy_LostFocus(object sender, RoutedEventArgs e) {
            if (cboSlctOtput.SelectedItem.Equals("Printer")) {
                cboSlctOtput.IsEnableFileName = spnNosCopy.ReadOnlySpinNOCopies = false;
                cboSlctOtput.ReadOnlyTextFile = true;
            } else if (cboSlctOtput.SelectedItem.Equals("Dos Preview") || cboSlctOtput.SelectedItem.Equals("Window Preview")) {
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = true;
                cboSlctOtput.IsEnableFileName = false;
                spnNosCopy.spnNoCpy.Text = "1";
            } else if (cboSlctOtput.SelectedItem.Equals("File")) {
                cboSlctOtput.IsEnableFileName = true;
                cboSlctOtput.ReadOnlyTextFile = spnNosCopy.ReadOnlySpinNOCopies = false;
            }
        }
        /// <summary>
        /// Sets the busy flag and passes the panel's file name, copy count and output choice to
        /// getCash; the copy count is the spin editor value converted to int.
        /// </summary>
        public void OKClick() {
            IsLoading = true;
            getCash(cboSlctOtput.TextFileName.ToString(), Convert.ToInt32(spnNosCopy.SelectedValue), cboSlctOtput.SelectedItem.ToString());
        }

        /// <summary>
        /// An empty output file name stops here with a message and clears the busy flag. Otherwise
        /// a new client requests the file using the run date and time joined by "|", the firm name,
        /// the report file name from the last refresh and the current filters. Exceptions are
        /// written to the error log rather than shown.
        /// </summary>
        private void getCash(string cOutputFileName, int tnNoOfCopies, string tcAction) {
            try {
                if (string.IsNullOrEmpty(cOutputFileName)) {
                    MessageHelper.Show("File Name cannot be left empty.");
                    IsLoading = false;
                    return;
                }

                mReport = ServiceFactory.CreateMyReportsClient();
                string tcERunDateTime = Convert.ToString(CurrentCompany.CRUNDATE) + "|" + Convert.ToString(CurrentCompany.CRUNTIME);

                mReport.getCashSegmentFileCompleted += mReport_getCashSegmentFileCompleted;
                mReport.getCashSegmentFileAsync(cOutputFileName, tcERunDateTime, tnNoOfCopies
                                                    , CurrentCompany.Telnofen, tcAction, FileName, dtStartDate.DateTime, dtEndDate.DateTime, OptionName, ccboStatusSelection.Text, null);
            } catch (Exception ex) {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Name of the XML unpacked by the preview refresh; both report types receive it as their
        /// data file parameter.
        /// </summary>
        private string lcRptXMLFile = string.Empty;

        #endregion

        #region ComboboxEvents

        /// <summary>
        /// Space opens and Enter closes the combo popup. The handler is also attached to the status
        /// combo, and both senders must be ComboBoxEdit or the casts throw.
        /// </summary>
        private void cboExchange_KeyDown(object sender, System.Windows.Input.KeyEventArgs e) {
            Control c = (Control)sender;
            if (e.Key == System.Windows.Input.Key.Space) {
                ComboBoxEdit cb = (ComboBoxEdit)c;
                cb.IsPopupOpen = true;
            } else if (e.Key == System.Windows.Input.Key.Return) {
                ComboBoxEdit cb = (ComboBoxEdit)c;
                cb.IsPopupOpen = false;

            }
        }
        #endregion

        #region ChkExchange
        /// <summary>
        /// For cash, EntireExchange becomes 1 when the exchange check box loads, so requests start
        /// with all exchanges.
        /// </summary>
        private void nchkExchange_Loaded(object sender, RoutedEventArgs e) {
            if (OptionName == "brStampCharg568") EntireExchange = 1;
        }
        /// <summary>
        /// Checked selects all exchanges and locks the combo; unchecked unlocks it for a manual
        /// choice. This also decides whether Excel gets enabled after a refresh.
        /// </summary>
        private void nchkExchange_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e) {
            CheckEdit cbxExch = (CheckEdit)sender;
            if (cbxExch.IsChecked == true) {
                EntireExchange = 1;
                cboExchange.IsEnabled = false;
            } else {
                EntireExchange = 0;
                cboExchange.IsEnabled = true;

            }
            cbxExch = null;
        }
        /// <summary>
        /// Puts the first loaded exchange into the combo text while all exchanges are selected.
        /// </summary>
        private void nchkExchange_Checked(object sender, RoutedEventArgs e) {
            if (_listExchange != null && _listExchange.Count > 0)
                cboExchange.Text = _listExchange[0].CODE;
            EntireExchange = 1;
        }
        /// <summary>
        /// Unchecking reloads the exchange and status lists, which resets the combo to the first
        /// exchange.
        /// </summary>
        private void nchkExchange_Unchecked(object sender, RoutedEventArgs e) {
            EntireExchange = 0;
            LoadData();
        }
        #endregion ChkExchange

        /// <summary>
        /// Aborts the MIS and history clients and detaches their handlers, empties lists and
        /// strings, then clears and releases the layout groups, grids, combos and print controls.
        /// </summary>
        public void Dispose() {
            this.mReport = null;
            if (misObject != null) {
                this.misObject.Abort();
                this.misObject.GetStatusAndExchangeCompleted -= misObject_GetStatusAndExchangeCompleted;
                this.misObject = null;
            }
            if (mReport != null) {
                this.mReport.Abort();
                this.mReport.getCashSegmentFileCompleted -= mReport_getCashSegmentFileCompleted;
                this.mReport.StampChargesCompleted -= mreport_StampChargesCompleted;
                this.mReport = null;
            }
            if (mOptionHistory != null) {
                this.mOptionHistory.Abort();
                this.mOptionHistory = null;
            }
            cboExchange.KeyDown -= cboExchange_KeyDown;
            ccboStatusSelection.KeyDown -= cboExchange_KeyDown;
            // Lists are cleared before the references are dropped, so any other holder of the same
            // list also sees it empty.
            if (_listExchange != null) _listExchange.Clear();
            _listExchange = null;
            if (lstShortcutInfo != null) lstShortcutInfo.Clear();
            lstShortcutInfo = null;

            this.OptionName = this.FileName = this.lcFieldHeader = this.lnColumnWidth = this.lcDataType = this.lcFieldName =
                            this.lcColumnVisible = this.lcColumnSummary = this.sRepHdr = this.ExcelEntireExch = this.lcFileName = this.lcMenuName = null;
            if (wndPrintOption != null) {
                wndPrintOption.Content = null;
            }
            this.wndPrintOption = null;

            lytGrp1.Children.Clear();
            lytGrp1.Header = null;
            lytGrp1 = null;

            biPrintPropertiesView.Children.Clear();
            biPrintPropertiesView.Header = null;
            biPrintPropertiesView = null;

            lytGrp2.Children.Clear();
            lytGrp2.Header = null;
            lytGrp2 = null;

            lytgWDMSegment.Children.Clear();
            lytgWDMSegment.Header = null;
            lytgWDMSegment = null;

            grpStateSelection.Children.Clear();
            grpStateSelection.Header = null;
            grpStateSelection = null;

            lytGrp3.Children.Clear();
            lytGrp3.Header = null;
            lytGrp3 = null;

            lytgExchange.Children.Clear();
            lytgExchange.HeaderTemplate = null;
            lytgExchange.Header = null;
            lytgExchange = null;

            layoutTop.Children.Clear();
            layoutTop.Header = null;
            layoutTop = null;

            lytGrp4.Children.Clear();
            lytGrp4.Header = null;
            lytGrp4 = null;

            lytNosCopy.Label = null;
            lytNosCopy.Content = null;
            lytNosCopy = null;

            lytRepSlctn.Label = null;
            lytRepSlctn.Content = null;
            lytRepSlctn = null;

            lblWDMSegment.Label = null;
            lblWDMSegment.Content = null;
            lblWDMSegment = null;

            lblExchange.Label = null;
            lblExchange.Content = null;
            lblExchange = null;

            crud = null;
            if (spnNosCopy != null) spnNosCopy.Dispose();
            spnNosCopy = null;
            if (cboSlctOtput != null) cboSlctOtput.Dispose();
            cboSlctOtput = null;
            navCrud = null;
            // Summaries, source and columns are cleared before the grid reference is dropped; the
            // same is done for the turnover grid below.
            if (grdStampCharges != null) {
                grdStampCharges.DataContext = null;
                grdStampCharges.TotalSummary.Clear();
                grdStampCharges.GroupSummary.Clear();
                grdStampCharges.ItemsSource = null;
                grdStampCharges.Columns.Clear();
            }
            grvStampCharges = null;
            grdStampCharges = null;
            if (grdTurnover != null) {
                grdTurnover.DataContext = null;
                grdTurnover.TotalSummary.Clear();
                grdTurnover.GroupSummary.Clear();
                grdTurnover.ItemsSource = null;
                grdTurnover.Columns.Clear();
            }
            grvTurnover = null;
            grdTurnover = null;
            chkInclAuc = null;
            nchkWDMSegment = null;
            dtStartDate = null;
            dtEndDate = null;
            if (ccboStatusSelection != null) {
                ccboStatusSelection.DataContext = null;
                ccboStatusSelection.ItemsSource = null;
                ccboStatusSelection.DisplayMember = null;
                ccboStatusSelection.ValueMember = null;
            }
            ccboStatusSelection = null;
            if (cboExchange != null) {
                cboExchange.DataContext = null;
                cboExchange.ItemsSource = null;
                cboExchange.StyleSettings = null;
                cboExchange.DisplayMember = null;
                cboExchange.ValueMember = null;
            }
            cboExchange = null;
            if (tbCntl != null) tbCntl.Items.Clear();
            tbCntl = null;
            if (tbItmStmpChrg != null) tbItmStmpChrg.Content = null;
            tbItmStmpChrg = null;
            if (tbItmTrnOvr != null) tbItmTrnOvr.Content = null;
            tbItmTrnOvr = null;
            // The print-options window exists only if Print was used; it is disposed here.
            if (loSlipBookPrint != null) loSlipBookPrint.Dispose();
            loSlipBookPrint = null;
            // The column builder keeps its own grid reference, whose columns and source are
            // cleared as well.
            if (grdColumnGenerate != null) {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;


            _CurrActionControl = null;
            this.DataContext = null;
            this.Content = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
        }
    }
}
