/*
 * Hosts several demat, margin and register reports in one WPF user control, and picks every
 * layout, grid column set, service call and result binding from the option code string given to
 * the constructor. The constructor shows or hides panels, sets default dates and builds grid
 * columns. The toolbar callbacks wired in Actionfunction then route the Refresh, Excel, Export,
 * Print and Info clicks. Refresh and Export start asynchronous service requests; their completion
 * handlers unsubscribe, stop the loading indicator and bind unpacked lists to the grids, usually
 * telling results apart by the user-state string sent with the request. Printing goes through a
 * BillPrintOption dialog whose OK event builds SQL-style filter text and asks the report service
 * for a preview report or for printer, file or DOS output, while search windows return picked
 * codes as comma-separated text that later requests read.
 */
using AppControls;
using DevExpress.Data;
using DevExpress.Xpf.Printing;
using FenraTo;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows;
using DevExpress.Xpf.Editors.Popups;
using DevExpress.Xpf.Grid;
using System.Reflection;
using System.Windows.Controls;
using DevExpress.Xpf.Editors;
using FenraTo.LDErrorWriter;
using System.Globalization;
using System.Windows.Threading;
using FenraTo.Web.Reports;

namespace FenraTo.MainReport.DematReconcilation
{
    public partial class HoldingStatement : AppControls.BaseControl, AppControls.IBaseControl
    {
        #region Declaration

        /// <summary>
        /// Select-all toggle used by PART_GridControl_StartSorting. It starts true, so the first
        /// click on the NSelect column header marks every beneficiary selected; each click then
        /// flips the flag, so the next click clears them all.
        /// </summary>
        bool SortingFlag = true;
        /// <summary>
        /// Beneficiary master rows loaded by FillDetails. The field stays null until
        /// loData_GetBenidCompleted assigns it. Each row's NSelect flag is the selection that
        /// RefreshClick, CheckCUSAAccounts and leDpdetails_popupclosed read.
        /// </summary>
        private List<Model.GetBenMaster> _Benid = null;
        /// <summary>
        /// Data-service client that is replaced on each beneficiary or client-list request.
        /// Completion handlers unsubscribe from whichever instance is current when they run.
        /// </summary>
        QuanevoDataServiceClient loData = null;
        List<getClientlisttable> listClients = new List<getClientlisttable>();
        /// <summary>
        /// Parallel lists handed to ExportDataGrids: the sheet name at index i labels the grid at
        /// index i, so both lists must grow in the same order.
        /// </summary>
        List<GridControl> ListGrid = null;
        List<string> ListsheetNames = null;
        IList<getCourierMasterSearch> loSelectedList = null;
        /// <summary>
        /// Unpacked result containers from the main-report service. Each ListItem holds one list,
        /// and completion handlers pick result sets by position (index 0, 1, and so on).
        /// </summary>
        List<Model.ListContainer> mListContainer = null, mList = null;
        List<Model.clsZipFile> mContainer = null;
        /// <summary>
        /// Column-definition strings for SearchBox.Generate. Each is pipe-separated with one entry
        /// per column, and the entry at a given position in every string describes the same column,
        /// so all six must have the same number of entries.
        /// </summary>
        string lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty,
            lcColumnVisible = string.Empty, lcColumnSummary = string.Empty, lcOptionType = string.Empty, OptionCalledFor = string.Empty;

        /// <summary>
        /// Main-report service client. A new one is created for each request and its completed
        /// event is hooked just before the async call.
        /// </summary>
        MainReportsServiceClient loMainReport = null;
        /// <summary>
        /// Filter fragments for the demat requests. lcBenificiaryFilter and tcDematfilter hold
        /// SQL-style " and ..." clauses that RefreshClick appends to the server query, and OrCond
        /// is the joiner used while building them.
        /// </summary>
        string tcMainstring = string.Empty, lcBenificiaryFilter = string.Empty, tcScripfilter = string.Empty, tcClientfilter = string.Empty,
            OrCond = string.Empty, tcDematfilter = string.Empty;
        /// <summary>
        /// Report service client for the courier register and upfront margin data. It is recreated
        /// per request and is used for both the grid loads and the print or preview output.
        /// </summary>
        MyServiceClient _ReportProxy = null;
        /// <summary>
        /// Filter and client-range values sent to the report service. RefreshClick and the print OK
        /// handler reset them before each request, so values never carry over between calls.
        /// </summary>
        string lcClientFilter = string.Empty, lcBranchFilter = string.Empty, lcRegionFilter = string.Empty, lcZoneFilter = string.Empty,
            tcClientFilter = string.Empty, tcStartClientCode = string.Empty, tcEndClientCode = string.Empty, tcStartClientName = string.Empty,
            tcEndClientName = string.Empty, strReoprtHeader = string.Empty;

        List<tbllds> lstShortcutInfo = new List<tbllds>();
        string lcFieldname = string.Empty, lcColorStyle = string.Empty, lcStr = string.Empty;
        /// <summary>
        /// Print settings object. usrCourierReport_OkClickEvent replaces it with the sender, and
        /// then fills PrintOption from OutputIndex before the report request is chosen.
        /// </summary>
        PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();

        /// <summary>
        /// Host window for the print dialog. dxBillPrint_Closed sets it to null when the window
        /// closes, so a non-null value means a dialog is open.
        /// </summary>
        BaseDXWindow dxWindow = null;
        /// <summary>
        /// Print-option control created by PrintClick. Later code reads its date pickers, radio
        /// buttons and text boxes, so it must exist before the OK handler, the UDS search or the
        /// report completion handlers run.
        /// </summary>
        BillPrintOption usrCourierReport = null;

        /// <summary>
        /// Search window shared by the scrip search (ScripUDS) and the UDS or range search of the
        /// print dialog (usrCourierReport_UDSClickEvent). Each path creates a new instance and
        /// hooks its own handlers, so the handlers in effect depend on which one opened it last.
        /// </summary>
        LDSearchWindow mSearchBox = new LDSearchWindow();
        AddonServiceClient mOptionHistory = null;
        string lcMainString = string.Empty, lcOrderBy = string.Empty, lcUDS_String = string.Empty;

        DocumentPreview documentPreview = new DocumentPreview();
        SearchBox _SearchGrid = new SearchBox();
        SearchBox grdColumnGenerate = new SearchBox();

        SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Client search window opened by btnUDS_Click. Its confirmed picks fill cboClientCode.
        /// </summary>
        LDSearchWindow UdsSearch = new LDSearchWindow();
        List<getClientlisttable> ListOffset = new List<getClientlisttable>();

        string lcFilter = string.Empty;
        AddonServiceClient mclient2 = null;

        string SelectedText = string.Empty, SelectedBen = string.Empty;
        string passselectedClients = string.Empty, passelectedClientUDS = string.Empty;
        string tcSubString = string.Empty;
        private string _Title = string.Empty;

        #endregion


        /// <summary>
        /// Constructor. lcOptionType must be set before ShortCutBind, Actionfunction and
        /// GridColumnGenerator run, because all three branch on it. The option blocks that follow
        /// only change layout, dates and report codes for the option that matches.
        /// </summary>
        public HoldingStatement(string tcOptionType)
        {
            InitializeComponent();
            lcOptionType = tcOptionType;
            _CurrActionControl = btnBasic;
            ShortCutBind();
            Actionfunction();
            GridColumnGenerator();

            // Option with a single grid and only a transaction date. Printing is on and export is
            // off; the tab control and its break-up tab are hidden.
            if (lcOptionType == "peradd22997")
            {
                btnBasic.ShowExport = false;
                btnBasic.ShowPrint = true;
                lytGrid.Visibility = Visibility.Visible;
                myTabControl.Visibility = tabBreakUp.Visibility = Visibility.Hidden;
                // Round-trips today's date through the "dd/MM/yyyy" text so the editor gets
                // today's date at midnight, with no time part.
                ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lyFrmDt.Label = "Transaction Date";
                lyDpCode.Visibility = lyToDt.Visibility = Visibility.Hidden;
                grVwHoldingSt.ReportCode = "1096";
            }
            // Two-tab option: the main and break-up grids are relabelled as segments, and Export
            // is shown instead of Print. Only the start date is used as the transaction date.
            if (lcOptionType == "peradd22940")
            {
                btnBasic.ShowExport = true;
                btnBasic.ShowPrint = false;
                tabMain.Header = "Cash Segment";
                tabBreakUp.Header = "FO Segment";
                ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                lyFrmDt.Label = "Transaction Date";
                lyDpCode.Visibility = lyToDt.Visibility = Visibility.Hidden;
                grVwMainDtl.ReportCode = "1074";
                grVwBreakUp.ReportCode = "1075";
            }
            // Demat reconciliation options. Both start with today as the start and end date and
            // load the beneficiary list through FillDetails. Its completion also sets both dates
            // to today again.
            if (lcOptionType == "DematRecon499" || lcOptionType == "DematRecon1296")
            {
                btnBasic.EnableButton(ButtonType.Import, false);
                btnBasic.ShowPrint = false;
                layoutGroup1.Visibility = Visibility.Hidden;
                lytGrid.Visibility = layScrip.Visibility = lytInclNotEnt.Visibility = Visibility.Visible;
                ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpdtEnd.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // This option uses the tabbed grids instead of the single grid.
                // cboCode_PopupClosed then shows the Pool or Beneficiary tabs according to the
                // chosen transaction type.
                if (lcOptionType == "DematRecon1296")
                {
                    lytGrid.Visibility = Visibility.Hidden;
                    layDPType.Visibility = layoutGroup1.Visibility = tabPool.Visibility = tabStock.Visibility = tabStockExch.Visibility = tabStockRecExch.Visibility = Visibility.Visible;
                    tabMain.Header = "Beneficiary Inward";
                    tabBreakUp.Header = "Beneficiary Outward";
                    leDpdetails.ShowTemplate = MyLookUp.TemplateList.AllGrid;
                    cboCode.PopupClosed += cboCode_PopupClosed;
                }
                // Asynchronous call. The beneficiary list is null until loData_GetBenidCompleted
                // runs, so the selection-based code in RefreshClick depends on that load having
                // finished.
                FillDetails();
            }
            // The date range defaults to the company's financial year, parsed from
            // CurrentCompany's "dd/MM/yyyy" strings with the en-GB culture.
            if (lcOptionType == "MainReport1548")       //Courier Register
            {
                btnBasic.EnableButton(ButtonType.Import, true);
                ddpdtStart.Width = ddpdtEnd.Width = 120;
                lyDpCode.Visibility = Visibility.Hidden;
                ddpdtStart.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate,
                                    "dd/MM/yyyy",
                                    new CultureInfo("en-GB"));
                ddpdtEnd.DateTime = DateTime.ParseExact(CurrentCompany.FinEnddate,
                                     "dd/MM/yyyy",
                                     new CultureInfo("en-GB"));
                layoutGroup1.Visibility = Visibility.Hidden;
                lytGrid.Visibility = Visibility.Visible;
                grVwHoldingSt.ReportCode = "894";
            }

            // Uses the two-grid layout (main detail and break-up) and shows the stock-times
            // spinner, whose value RefreshClick and the print OK handler convert to an integer.
            if (lcOptionType == "MISReports588")        //Upfront Margin
            {
                btnBasic.EnableButton(ButtonType.Import, true);
                ddpdtStart.Width = ddpdtEnd.Width = 120;
                lytStockTimes.Visibility = Visibility.Visible;
                lyDpCode.Visibility = Visibility.Hidden;
                ddpdtStart.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate,
                                      "dd/MM/yyyy",
                                      new CultureInfo("en-GB"));
                ddpdtEnd.DateTime = DateTime.ParseExact(CurrentCompany.FinEnddate,
                                    "dd/MM/yyyy",
                                    new CultureInfo("en-GB"));
                layoutGroup1.Visibility = Visibility.Visible;
                lytGrid.Visibility = Visibility.Hidden;
                grVwMainDtl.ReportCode = "895";
                grVwBreakUp.ReportCode = "896";
            }
            // Single-grid option with scrip and client filters and the check-box row. The flipper
            // panel and the "include not entered" option are hidden, and export to Excel and print
            // are turned off.
            if (lcOptionType == "ShareRegis2832")       //CUSA Register
            {
                btnBasic.EnableButton(ButtonType.Import, false);

                btnBasic.ShowPrint = false; btnBasic.ShowExportToExcel = false;
                layoutGroup1.Visibility = lyDpCode.Visibility = myFlipper.Visibility = Visibility.Hidden;
                layScrip.Visibility = lyClient.Visibility = lytGrid.Visibility = layoutchk.Visibility = Visibility.Visible;
                lytInclNotEnt.Visibility = Visibility.Hidden;
                ddpdtStart.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                ddpdtEnd.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            }
        }

        #region Custom Methods

        /// <summary>
        /// Rebuilds the shortcut help list from scratch and pushes it to the shortcut grid. The
        /// Print entry is added only for the two options that print from this control.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            if (lcOptionType == "MISReports588" || lcOptionType == "MainReport1548") lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Binds the toolbar callbacks. Each one runs its click method and returns true whatever
        /// that method did.
        /// </summary>
        private void Actionfunction()
        {
            btnBasic.ExportToExcelFunc = () => { ExcelClick(); return true; };
            btnBasic.RefreshFunc = () => { RefreshClick(); return true; };
            btnBasic.InfoFunc = () => { InfoClick(); return true; };
            btnBasic.PrintFunc = () => { PrintClick(); return true; };
            // Export is wired for every option but does nothing unless the option is peradd22940.
            btnBasic.ExportFunc = () =>
            {
                if (lcOptionType == "peradd22940") ExportClick();
                return true;
            };
        }

        /// <summary>
        /// Opens the print-option dialog modally. The peradd22997 option gets a UDS-based layout
        /// with its own OK wiring. Every other option gets a date-range layout with UDS search
        /// support, and its dates are copied from the main date editors.
        /// </summary>
        private void PrintClick()
        {
            string lcTitle = "", lcFileName = "";
            usrCourierReport = new BillPrintOption(" ");

            DateTime loDate_From, loDate_to;


            // This branch presets UDS selection (rdUds checked, rdRange cleared), enables the UDS
            // text box and hides the account and range fields. The OK handler then skips its
            // account validation for this option.
            if (lcOptionType == "peradd22997")
            {
                lcTitle = "Client Wise-Segment Wise 50:50% Margin"; lcFileName = "MARGIN50";
                dxWindow = new BaseDXWindow()
                {
                    Title = lcTitle + " Report",
                };
                // When the dialog loads, the output choices are narrowed to exclude the PDF export
                // and Email entries, so only the remaining outputs can be picked.
                usrCourierReport.Loaded += (Src, ex) => { usrCourierReport.ccboOutput.ItemsSource = (usrCourierReport.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList(); };

                usrCourierReport.lytWeeklyLedger.Visibility = Visibility.Visible;
                usrCourierReport.layoutItem1.Visibility = Visibility.Hidden;
                usrCourierReport.layoutItem1.Visibility = Visibility.Visible;
                usrCourierReport.layoutItem11.Visibility = Visibility.Hidden;
                usrCourierReport.chkAlphaSel.IsReadOnly = false;
                usrCourierReport.lytAlphaFrom.Visibility = Visibility.Hidden;
                usrCourierReport.lytAlphaTo.Visibility = Visibility.Hidden;
                usrCourierReport.lytAccountFrom.Visibility = Visibility.Hidden;
                usrCourierReport.lytAccountTo.Visibility = Visibility.Hidden;
                usrCourierReport.rdRange.IsChecked = false;
                usrCourierReport.rdUds.IsChecked = true;
                usrCourierReport.ctxtUdsSel.IsEnabled = true;
                usrCourierReport.ctxtUdsSel.MaxLength = 1000;
                usrCourierReport.ctxtUdsSel.Mask = "[A-Z 0-9'~!@#$%^*()_\\-+={}:;.,-\\/?&quot;&lt;&gt;&amp;([)]{1,1000}";
                usrCourierReport.lytItemClientAlpha.Visibility = Visibility.Hidden;
                usrCourierReport.lytGrpClient.Visibility = Visibility.Hidden;
                usrCourierReport.lytItemEntAcc.Visibility = Visibility.Hidden;
                usrCourierReport.lytitmBrokageA.Visibility = Visibility.Hidden;
                usrCourierReport.lytitmBrokageB.Visibility = Visibility.Hidden;
                usrCourierReport.lytGrpCompany.Visibility = Visibility.Hidden;
                usrCourierReport.lytGrpSubClient.Visibility = Visibility.Visible;
                usrCourierReport.lytGrpReportOutput.Visibility = Visibility.Visible;
                usrCourierReport.lblOutPutOption.Visibility = Visibility.Hidden;
                usrCourierReport.lblOutPutOption1.Visibility = Visibility.Hidden;
                usrCourierReport.lytitmSeleClient.Visibility = Visibility.Hidden;
                usrCourierReport.lytPageSkip.Visibility = Visibility.Hidden;
                usrCourierReport.lytEconf.Visibility = Visibility.Hidden;
                usrCourierReport.lytPrtBound.Visibility = Visibility.Hidden;
                usrCourierReport.lytPrtFail.Visibility = Visibility.Hidden;
                usrCourierReport.lblOutOptn.Visibility = Visibility.Hidden;
                usrCourierReport.lytTrnDt.Visibility = usrCourierReport.lblPrtFail.Visibility = usrCourierReport.lblBounce.Visibility = usrCourierReport.lblBoDt2.Visibility = Visibility.Hidden;
                usrCourierReport.lblBoDt2.Label = "Transaction Date";
                usrCourierReport.lblBounce.Label = "Intimation";
                usrCourierReport.lblPrtFail.Label = "Reminder";
                usrCourierReport.dtBouDt2.DateTime = DateTime.Now;
                usrCourierReport.lblAscend.Margin = new Thickness(0, 0, 0, 0);
                usrCourierReport.ctxtFilename.Text = lcFileName;
                usrCourierReport.chkAscending.IsChecked = false;
                // Preselects the third entry of the filtered output list. The OK handler turns
                // OutputIndex 2 into "Window Preview".
                usrCourierReport.ccboOutput.SelectedIndex = 2;

                // The OK handler is hooked here, but the UDS search event is not. This layout
                // takes UDS codes typed into the text box only.
                usrCourierReport.OkClickEvent += new EventHandler(usrCourierReport_OkClickEvent);
                dxWindow.Closed += new EventHandler(dxBillPrint_Closed);

                // Makes the dialog's OK button the window's action control, so the window's
                // default action goes to it.
                dxWindow._CurrActionControl = usrCourierReport.navPrintOk;
                dxWindow.Content = usrCourierReport;
                usrCourierReport.ccboOutput.Focus();
                dxWindow.ShowDialog();
            }
            else
            {
                // Same output-list filter as the other branch. It runs on Loaded because the
                // control's resources and combo are used only once the control loads.
                usrCourierReport.Loaded += (Src, ex) => { usrCourierReport.ccboOutput.ItemsSource = (usrCourierReport.Resources["ComboFill"] as PrintComboSC).PrintOutputSC.Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString() && Z.CValueMember != PrintOutputSC.Email.ToString()).ToList(); };

                // Reads the dates from the editors' display text. year4Dig is applied before the
                // strict "dd/MM/yyyy" parse, which throws if the text doesn't match that pattern.
                loDate_From = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy",
                                              new CultureInfo("en-GB"));
                loDate_to = DateTime.ParseExact(Helper.year4Dig(ddpdtEnd.DisplayText), "dd/MM/yyyy",
                                            new CultureInfo("en-GB"));

                // The UDS search button opens usrCourierReport_UDSClickEvent, whose picks are
                // written back into the dialog's UDS or range text boxes.
                usrCourierReport.UDSClickEvent += new EventHandler(usrCourierReport_UDSClickEvent);
                usrCourierReport.OkClickEvent += new EventHandler(usrCourierReport_OkClickEvent);
                usrCourierReport.dtpFromDate.DateTime = loDate_From;
                usrCourierReport.dtpToDate.DateTime = loDate_to;


                // Title by option: DematRecon499 gets "Holding Statement", MISReports588 gets
                // "Cash Upfront Margin", and every other option reaching this branch gets "Courier
                // Register".
                dxWindow = new BaseDXWindow()
                {
                    Title = lcOptionType == "peradd22997" ? "Client Wise-Segment Wise 50:50% Margin" :
                            lcOptionType == "DematRecon499" ? "Holding Statement" :
                            lcOptionType == "MISReports588" ? "Cash Upfront Margin" : "Courier Register",

                    Content = usrCourierReport
                };

                usrCourierReport.lytitmBrokageA.Visibility = Visibility.Hidden;
                usrCourierReport.lytitmBrokageB.Visibility = Visibility.Hidden;
                usrCourierReport.lytGrpDateSelection.Visibility = Visibility.Visible;

                usrCourierReport.ccboOutput.SelectedIndex = 2;

                // The client range boxes are read-only here, so they can only be filled through
                // the range search window (lo_UdsWnd_SearchDone).
                usrCourierReport.ctxtClientFrom.IsReadOnly = true;
                usrCourierReport.ctxtClientTo.IsReadOnly = true;
                // Default output file name: MISReports588 gets the UPFRONT name and the other
                // options reaching this branch get COURIER.
                usrCourierReport.ctxtFilename.Text = lcOptionType == "peradd22997" ? "MARGIN50" : lcOptionType == "MISReports588" ? "UPFRONT " : "COURIER";
                dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
                usrCourierReport.lytGrpCompany.Visibility = Visibility.Hidden;


                dxWindow.ShowDialog();
            }
        }


        /// <summary>
        /// Builds a fresh DevExpress document preview for the given model, creates the document,
        /// and adds it as a tab whose title is numbered by the current tab count. For example, with
        /// two tabs open the new tab is "Setup Accounts Report 2".
        /// </summary>
        private void PrintReport(ReportPreviewModel model)
        {
            documentPreview = new DevExpress.Xpf.Printing.DocumentPreview();
            documentPreview.Model = model;
            model.CreateDocument();
            AddTabItem(documentPreview, string.Format("Setup Accounts Report {0}", TabControl.Items.Count));
        }


        /// <summary>
        /// Sets up the columns of the shared search window for the print dialog's UDS or range
        /// search. UDS mode adds a leading NSelect check column so several codes can be ticked.
        /// Range mode has no check column, because lo_UdsWnd_SearchDone takes the focused row as
        /// the single pick.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                lcFieldHeader = string.Empty; lcFieldName = string.Empty; lnColumnWidth = string.Empty;
                lcDataType = string.Empty; lcColumnVisible = string.Empty; lcColumnSummary = string.Empty;

                // A new generator per call. The previous search window's columns are removed just
                // below, so only the set chosen here is generated.
                _SearchGrid = new SearchBox();

                mSearchBox.Columns.Clear();
                _SearchGrid.GridView.ShowGroupPanel = false;

                // If neither radio button is checked, all six strings stay empty from the reset
                // above and Generate receives empty definitions.
                if (usrCourierReport.rdUds.IsChecked == true)
                {
                    if (lcOptionType == "MISReports588")
                    {
                        mSearchBox.Title = "UDS Search Window";
                        lcFieldHeader = "Select|Account Code|Account Name|Terminal Code|Branch Code";
                        lnColumnWidth = "70|100|250|150|100";
                        lcFieldName = "NSelect|OOWNCODE|FIBSACCT|TERMINAL|BRCODE";
                        lcColumnVisible = "Y|Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N|N";
                        lcDataType = "K|C|C|C|C";
                    }
                    else
                    {
                        mSearchBox.Title = "UDS Search Window";
                        lcFieldHeader = "Select|Courier Code|Courier Name|State|Country";
                        lnColumnWidth = "70|90|300|100|100";
                        lcFieldName = "NSelect|OOWNCODE|FIBSACCT|STATE|COUNTRY";
                        lcColumnVisible = "Y|Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N|N";
                        lcDataType = "K|C|C|C|C";
                    }
                }
                // Range mode uses the same fields as UDS mode minus NSelect, so each column string
                // has one fewer entry (5 becomes 4).
                if (usrCourierReport.rdRange.IsChecked == true)
                {
                    if (lcOptionType == "MISReports588")
                    {
                        mSearchBox.Title = "UDS Search Window";
                        lcFieldHeader = "Account Code|Account Name|Terminal Code|Branch Code";
                        lnColumnWidth = "100|250|150|100";
                        lcFieldName = "OOWNCODE|FIBSACCT|TERMINAL|BRCODE";
                        lcColumnVisible = "Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N";
                        lcDataType = "C|C|C|C";
                    }
                    else
                    {
                        mSearchBox.Title = "Range Search Window";
                        lcFieldHeader = "Courier Code|Courier Name|State|Country";
                        lnColumnWidth = "90|300|100|100";
                        lcFieldName = "OOWNCODE|FIBSACCT|STATE|COUNTRY";
                        lcColumnVisible = "Y|Y|Y|Y";
                        lcColumnSummary = "N|N|N|N";
                        lcDataType = "C|C|C|C";
                    }
                }
                _SearchGrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                    lcColumnSummary, mSearchBox.GridControl, string.Empty, false, string.Empty, string.Empty);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Moves focus to the output combo through DelayedExecute, so the focus change runs after
        /// the window has opened rather than during the event.
        /// </summary>
        void dxBillPrint_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() => { usrCourierReport.ccboOutput.Focus(); });
        }

        /// <summary>
        /// Clears the window reference once the print dialog closes, so Dispose and later code
        /// don't use a closed window.
        /// </summary>
        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }


        /// <summary>
        /// Requests the export file for the two-segment option. The option code with "EXPORT"
        /// appended (peradd22940EXPORT) is sent as both the report option and the user state. The
        /// start date is passed as both ends of the range because only a transaction date is used.
        /// The result goes to loMainReport_ExpDematTransactionReconciliationCompleted.
        /// </summary>
        private void ExportClick()
        {
            if (lcOptionType == "peradd22940")
            {
                string lcExportType = lcOptionType + "EXPORT";
                myFlipper.StartTimer();
                IsLoading = true;
                loMainReport = ServiceFactory.CreateMainReportsClient();
                loMainReport.DematTransactionReconciliationCompleted += loMainReport_ExpDematTransactionReconciliationCompleted;
                loMainReport.DematTransactionReconciliationAsync(ddpdtStart.DateTime, ddpdtStart.DateTime, string.Empty, string.Empty, string.Empty, lcExportType, lcExportType);
            }
        }

        /// <summary>
        /// Dispatches the data load by option. Each branch creates a fresh service client, hooks
        /// the completion handler that binds the grids, and starts the loading indicator. The
        /// date-order check runs first for every option except peradd22940, which has only one
        /// date.
        /// </summary>
        private void RefreshClick()
        {
            if (lcOptionType != "peradd22940")
            {
                if (Convert.ToDateTime(ddpdtStart.DateTime) > Convert.ToDateTime(ddpdtEnd.DateTime))
                {
                    ErrorWindow.Result result = MessageHelper.Show("Start Date should be Greater than or Equal to End Date");
                    if (result == ErrorWindow.Result.OK)
                        Dispatcher.BeginInvoke(() => { ddpdtStart.Focus(); });
                    return;
                }
            }

            // Both options send their own code as the report option and as the user state.
            // loMainReport_DematTransactionReconciliationCompleted checks whether the user state
            // contains that code to decide which grids to fill.
            if (lcOptionType == "peradd22940" || lcOptionType == "peradd22997")
            {
                myFlipper.StartTimer();
                IsLoading = true;
                loMainReport = ServiceFactory.CreateMainReportsClient();
                loMainReport.DematTransactionReconciliationCompleted += loMainReport_DematTransactionReconciliationCompleted;
                loMainReport.DematTransactionReconciliationAsync(ddpdtStart.DateTime, ddpdtStart.DateTime, string.Empty, string.Empty, string.Empty, lcOptionType, lcOptionType);
            }
            else if (lcOptionType == "DematRecon499" || lcOptionType == "DematRecon1296")
            {
                // The beneficiary filter is rebuilt on every refresh, so the previous selection
                // never leaks into this request.
                lcBenificiaryFilter = string.Empty;
                string dpType = string.Empty;
                int ExcludeHoliday = 1;
                bool IsOnlyCusa = false;
                if (lcOptionType == "DematRecon499")
                {
                    // CheckCUSAAccounts returns false and shows the offending IDs when the ticked
                    // beneficiaries mix accounts with NCMACCOUNT 3 and other accounts; the refresh
                    // stops there. Otherwise IsOnlyCusa decides between the ONLYCUSA and NONCUSA
                    // request types and the ExcludeHoliday value of 2 or 1.
                    if (!CheckCUSAAccounts(true, out IsOnlyCusa))
                        return;
                    if (IsOnlyCusa)
                    {
                        dpType = "ONLYCUSA";
                        ExcludeHoliday = 2;
                    }
                    else
                    {
                        dpType = "NONCUSA";
                        ExcludeHoliday = 1;
                    }
                }

                IsLoading = true;
                myFlipper.StartTimer();

                // Only ticked beneficiaries go into the filter. If none are ticked,
                // lcBenificiaryFilter stays empty and the request has no beneficiary restriction.
                List<GetBenMaster> ListBen = _Benid.Where(p => p.NSelect.Equals(true)).ToList();
                if (ListBen.Count > 0)
                {
                    // Builds one OR'd clause per beneficiary. With two ticked rows A/1 and B/2 the
                    // result is " and (  ( Demat.Dpcode='A'  and Demat.Dpid='1' ) or (
                    // Demat.Dpcode='B'  and Demat.Dpid='2' )  ) ". OrCond is empty on the last
                    // row, so no trailing "or" is left.
                    lcBenificiaryFilter = " and ( ";
                    for (int i = 0; i <= ListBen.Count - 1; i++)
                    {
                        OrCond = (i != ListBen.Count - 1) ? "or" : string.Empty;
                        lcBenificiaryFilter = lcBenificiaryFilter + " ( Demat.Dpcode='" + ListBen[i].CBENDPCODE + "' ";
                        lcBenificiaryFilter += " and Demat.Dpid='" + ListBen[i].CBENDPID + "' ) " + OrCond;
                    }
                    lcBenificiaryFilter += " ) ";
                }

                tcScripfilter = leScrip.Text;
                tcClientfilter = cboClientCode.Text;
                loMainReport = ServiceFactory.CreateMainReportsClient();

                // The dpType string is passed last and comes back as the user state.
                // loMainReport_GetHoldingStatementDetailsCompleted shows the booktype and
                // settlement columns only when it equals "ONLYCUSA".
                if (lcOptionType == "DematRecon499")
                {
                    loMainReport.GetHoldingStatementDetailsCompleted += loMainReport_GetHoldingStatementDetailsCompleted;
                    loMainReport.GetHoldingStatementDetailsAsync(ddpdtStart.DateTime, ddpdtEnd.DateTime, lcBenificiaryFilter,
                                                                tcScripfilter, chkInclNotEnt.IsChecked == true ? 1 : 0, ExcludeHoliday, string.Empty, 0, lcOptionType, dpType);
                }
                else if (lcOptionType == "DematRecon1296")
                {
                    // The loading flag and timer were already started above, so they are reset
                    // before this early return; otherwise the indicator would stay on.
                    if (string.IsNullOrWhiteSpace(cboCode.Text))
                    {
                        MessageHelper.Show("Transaction type has not been left empty");
                        IsLoading = false;
                        myFlipper.StopTimer();
                        return;
                    }
                    // This option ignores the multi-select filter built above and replaces it with
                    // the single beneficiary chosen in leDpdetails. That item is the one selected
                    // at index 0 after the beneficiary load, unless the user picked another.
                    lcBenificiaryFilter = string.Format(" and Demat.Dpid='{0}' and Demat.Dpcode='{1}' ", (leDpdetails.SelectedItem as GetBenMaster).CBENDPID,
                        (leDpdetails.SelectedItem as GetBenMaster).CBENDPCODE);

                    // Second copy of the same filter using the column aliases of another query.
                    // For example " and Demat.Dpid='X' and Demat.Dpcode='Y' " becomes " and
                    // b1.cBendpid='X' and b1.cBendpcode='Y' ".
                    tcDematfilter = lcBenificiaryFilter.Replace("Demat.Dpid", "b1.cBendpid").Replace("Demat.Dpcode", "b1.cBendpcode");
                    loMainReport.DematTransactionReconciliationCompleted += new EventHandler<DematTransactionReconciliationCompletedEventArgs>(loMainReport_DematTransactionReconciliationCompleted);
                    // The transaction type text is both the report option and the user state. The
                    // completion handler fills the inward and outward grids when it contains
                    // "Beneficiary" and the four pool grids when it contains "Pool".
                    loMainReport.DematTransactionReconciliationAsync(ddpdtStart.DateTime, ddpdtEnd.DateTime, lcBenificiaryFilter, tcScripfilter, tcDematfilter, cboCode.Text, cboCode.Text);
                }
            }
            else if (lcOptionType == "MainReport1548")        //Courier Register
            {
                // Every filter flag is 1 and every filter string is empty, so the grid load covers
                // the whole date range. The "Grid" user state sends the completion handler down
                // its grid-binding branch rather than the preview branch.
                int mlType = 1, mlClientFilter = 1, mlBranchFilter = 1, mlRegionFilter = 1, mlZoneFilter = 1;
                lcClientFilter = string.Empty; lcBranchFilter = string.Empty; lcRegionFilter = string.Empty; lcZoneFilter = string.Empty;

                DateTime loDate_From = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy",
                                              new CultureInfo("en-GB"));
                DateTime loDate_to = DateTime.ParseExact(Helper.year4Dig(ddpdtEnd.DisplayText), "dd/MM/yyyy",
                                            new CultureInfo("en-GB"));

                myFlipper.StartTimer();
                IsLoading = true;

                _ReportProxy = ServiceFactory.CreateMyReportsClient();
                _ReportProxy.getCourierRegisterCompleted += new EventHandler<getCourierRegisterCompletedEventArgs>(_ReportProxy_getCourierRegisterCompleted);
                _ReportProxy.getCourierRegisterAsync(mlType, loDate_From, loDate_to, mlClientFilter, lcClientFilter, mlBranchFilter, lcBranchFilter, mlRegionFilter, lcRegionFilter, mlZoneFilter, lcZoneFilter, "Grid");
            }
            else if (lcOptionType == "ShareRegis2832")        //CUSA Register
            {
                // Uses the scrip and client code lists picked through the search windows. The
                // beneficiary filter is passed as it stands and the DP type is empty.
                // chkIncomplete adds a 1 or 0 flag that no other option sends.
                tcScripfilter = leScrip.Text;
                tcClientfilter = cboClientCode.Text;
                string DPType = string.Empty;
                IsLoading = true;
                int ExcludeHoliday = 1;
                loMainReport = ServiceFactory.CreateMainReportsClient();

                loMainReport.GetHoldingStatementDetailsCompleted += loMainReport_GetHoldingStatementDetailsCompleted;
                loMainReport.GetHoldingStatementDetailsAsync(ddpdtStart.DateTime, ddpdtEnd.DateTime, lcBenificiaryFilter,
                                                            tcScripfilter, chkInclNotEnt.IsChecked == true ? 1 : 0, ExcludeHoliday, tcClientfilter, chkIncomplete.IsChecked == true ? 1 : 0, lcOptionType, DPType);
            }

            else if (lcOptionType == "MISReports588")        //Upfront Margin
            {
                // The client filters come from the print dialog only if PrintClick has created it.
                // Before any print dialog all five values are empty, and the request covers every
                // client.
                tcClientFilter = string.Empty; tcStartClientCode = string.Empty; tcEndClientCode = string.Empty; tcStartClientName = string.Empty; tcEndClientName = string.Empty;
                if (usrCourierReport != null)
                {
                    tcClientFilter = usrCourierReport.ctxtUdsSel.Text;
                    tcStartClientCode = usrCourierReport.ctxtClientFrom.Text;
                    tcEndClientCode = usrCourierReport.ctxtClientTo.Text;
                    tcStartClientName = usrCourierReport.ctxtCompNamFrom.Text;
                    tcEndClientName = usrCourierReport.ctxtCompNamTo.Text;
                }

                int ltype = 1;
                // The stock-times spinner text must be an integer; Convert.ToInt32 throws a
                // FormatException otherwise.
                int TimeType = Convert.ToInt32(spnStockTimes.Text);
                DateTime loDate_From = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy",
                                              new CultureInfo("en-GB"));
                DateTime loDate_to = DateTime.ParseExact(Helper.year4Dig(ddpdtEnd.DisplayText), "dd/MM/yyyy",
                                            new CultureInfo("en-GB"));

                myFlipper.StartTimer();
                IsLoading = true;

                _ReportProxy = ServiceFactory.CreateMyReportsClient();

                _ReportProxy.getUpFrontMarginCompleted += new EventHandler<getUpFrontMarginCompletedEventArgs>(_ReportProxy_getUpFrontMarginCompleted);
                _ReportProxy.getUpFrontMarginAsync(ltype, loDate_From, loDate_to, TimeType, string.Empty, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, "Grid");
            }
        }

        /// <summary>
        /// Records the export in the option history, builds a two-part report header with the
        /// financial year and date range, and writes the grid or grids to Excel with highlight
        /// colours for the key columns. A non-empty return string from the export call is shown as
        /// the completion message. Any exception is shown as a message.
        /// </summary>
        private void ExcelClick()
        {
            try
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

                if (lcOptionType == "DematRecon499")
                {
                    // ToString().Substring(0, 10) keeps the first ten characters of the
                    // culture-formatted date. For a "dd/MM/yyyy hh:mm:ss" style value that is just
                    // the "dd/MM/yyyy" part.
                    mOptionHistory.OptionHistoryAsync("Main Report", "Demat Reconciliation - Holding Statement - Excel Click, From Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10) + " To Date: " +
                                                ddpdtEnd.DateTime.ToString().Substring(0, 10), 499, null);

                    strReoprtHeader = string.Format("Holding Statement for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("From Date : {0}  To Date : {1}", ddpdtStart.DateTime.ToString().Substring(0, 10), ddpdtEnd.DateTime.ToString().Substring(0, 10));

                    // Paired pipe lists: the n-th field name is highlighted with the n-th colour,
                    // so SCRIPCODE is Yellow and SCRIPNAME is Cyan.
                    lcFieldname = "SCRIPCODE|SCRIPNAME";
                    lcColorStyle = "Yellow|Cyan";
                    grVwHoldingSt.CustomReportHeader = strReoprtHeader;
                    DevExpress.Xpf.Grid.GridControl g = grConHoldingSt;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(g, "HoldingStatement.xml", "HoldingStatement", strReoprtHeader, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
                else if (lcOptionType == "MainReport1548")
                {
                    mOptionHistory.OptionHistoryAsync("Main Report", "Courier Register - Excel Click, From Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10) + " To Date: " + ddpdtEnd.DateTime.ToString().Substring(0, 10), 1548, null);
                    strReoprtHeader = string.Format("Courier Register for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("From Date : {0}  To Date : {1}", ddpdtStart.DateTime.ToString().Substring(0, 10), ddpdtEnd.DateTime.ToString().Substring(0, 10));

                    lcFieldname = "CCOURIERCODE|CCOURIERNAME";
                    lcColorStyle = "Yellow|Cyan";
                    DevExpress.Xpf.Grid.GridControl g = grConHoldingSt;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(g, "CourierRegister.xml", "CourierRegister", strReoprtHeader, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);

                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
                else if (lcOptionType == "MISReports588")        //Upfront Margin Report
                {
                    mOptionHistory.OptionHistoryAsync("MIS Reports", "Cash Upfront Margin - Excel Click, From Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10) + " To Date: " +
                                                            ddpdtEnd.DateTime.ToString().Substring(0, 10), 588, null);

                    strReoprtHeader = string.Format("Upfront Margin Requirement For the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("From Date : {0}  To Date : {1}", ddpdtStart.DateTime.ToString().Substring(0, 10), ddpdtEnd.DateTime.ToString().Substring(0, 10));

                    // Multi-sheet export: the main grid becomes the first sheet and the break-up
                    // grid the second, in the order both were added to ListGrid and
                    // ListsheetNames.
                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();
                    ListGrid.Add(grConMainDtl);
                    ListsheetNames.Add("UpFront Margin");

                    ListGrid.Add(grConBreakUp);
                    ListsheetNames.Add("UpFront BreakUp");

                    lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "CashUpFrontMargin", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "SCRIPCODE|SCRIPNAME|CLIENTCODE|CLIENTNAME", "Yellow|Cyan|Yellow|Cyan", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
                else if (lcOptionType == "DematRecon1296")      //Pool/Beneficiary Transaction Statement
                {
                    mOptionHistory.OptionHistoryAsync("Main Report", "Demat Reconciliation - Pool/Beneficiary Transaction - Excel Click, From Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10) + " To Date: " +
                                                ddpdtEnd.DateTime.ToString().Substring(0, 10), 1296, null);

                    strReoprtHeader = string.Format("Pool/Beneficiary Transaction For the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("From Date : {0}  To Date : {1}", ddpdtStart.DateTime.ToString().Substring(0, 10), ddpdtEnd.DateTime.ToString().Substring(0, 10));

                    // The pool/beneficiary export writes one sheet per tab grid, named in the same
                    // order as the grids are added.
                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();

                    ListGrid.Add(grConMainDtl);
                    ListsheetNames.Add("Beneficiary Inward");

                    ListGrid.Add(grConBreakUp);
                    ListsheetNames.Add("Beneficiary Outward");

                    ListGrid.Add(grPool);
                    ListsheetNames.Add("Pool Client Cr.");

                    ListGrid.Add(grStock);
                    ListsheetNames.Add("Stocks given to Client");

                    ListGrid.Add(grStockExch);
                    ListsheetNames.Add("Stocks given to Exchange");
                    lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "PoolBenTran", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "SCRIPCODE|SCRIPNAME|CLIENTCODE|CLIENTNAME", "Yellow|Cyan|Yellow|Cyan", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
                else if (lcOptionType == "peradd22997")
                {
                    // Nothing has been loaded until Refresh binds the grid, so the export stops
                    // with a prompt instead of writing an empty workbook.
                    if (grConHoldingSt.ItemsSource == null)
                    {
                        MessageHelper.Show("Click Refresh Button");
                        return;
                    }
                    mOptionHistory.OptionHistoryAsync("Personal Addon III", "Client Wise-Segment Wise 50:50% Margin - Excel Click, From Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10),
                        2997, null);

                    strReoprtHeader = string.Format("Client Wise-Segment Wise 50:50% Margin for the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("From Date : {0} ", ddpdtStart.DateTime.ToString().Substring(0, 10));

                    lcFieldname = "CCLIENTCODE|CCLIENTNAME";
                    lcColorStyle = "Yellow|Cyan";
                    DevExpress.Xpf.Grid.GridControl g = grConHoldingSt;
                    lcStr = TalteTra.ExportToExcel.ExportDataGrid(g, "Margin5050.xml", "Margin5050", strReoprtHeader, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0, null);

                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
                else if (lcOptionType == "peradd22940")
                {
                    // The prompt appears only when both grids are unbound; one loaded grid is
                    // enough to export.
                    if (grConMainDtl.ItemsSource == null && grConBreakUp.ItemsSource == null)
                    {
                        MessageHelper.Show("Click Refresh Button");
                        return;
                    }
                    mOptionHistory.OptionHistoryAsync("Personal Addon III", "Wealth Spectrum Details - - Excel Click, Transaction Date: " + ddpdtStart.DateTime.ToString().Substring(0, 10),
                        2940, null);

                    strReoprtHeader = string.Format("Wealth Spectrum Details For the Financial Year : {0} |", CurrentCompany.FinancialYear);
                    strReoprtHeader += string.Format("Transaction Date : {0} ", ddpdtStart.DateTime.ToString().Substring(0, 10));

                    // Empty field and colour lists mean no columns are highlighted in this export.
                    lcFieldname = "";
                    lcColorStyle = "";

                    ListGrid = new List<GridControl>();
                    ListsheetNames = new List<string>();

                    ListGrid.Add(grConMainDtl);
                    ListsheetNames.Add("Tab-1");

                    ListGrid.Add(grConBreakUp);
                    ListsheetNames.Add("Tab-2");

                    lcStr = TalteTra.ExportToExcel.ExportDataGrids(ListGrid, "WealthSpectrum", ListsheetNames, strReoprtHeader, CurrentCompany.Telnofen, "", "", AppResources.XLVersion, 0);
                    if (!string.IsNullOrWhiteSpace(lcStr)) MessageHelper.Show(lcStr, "Export Done Sucessfully", string.Empty);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Builds the grid columns for the active option from the pipe-separated definition
        /// strings. Each string must have the same number of entries as the header list. The two
        /// peradd options return early after their own grids; the others fall through the else-if
        /// chain. Column field names here are what later code indexes, such as cBooktype,
        /// COPTIONTYPE and DEXPIRYDATE.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grdColumnGenerate = new SearchBox();

                if (lcOptionType == "peradd22997")
                {
                    // Thirteen columns. The eight numeric columns from Span Margin onward carry
                    // summaries; the terminal code column is created but hidden.
                    lcFieldHeader = "Client Code|Client Name|Terminal Code|Branch|Segment|Span Margin|50% Span Margin|FD Total Value|Total Cash Value|Total Non-Cash Value|Total Value|Collateral Benefit|Margin Posted";

                    lnColumnWidth = "100|240|90|70|100|100|100|100|100|100|100|100|110";
                    lcDataType = "C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CTERMINALCODE|CBRANCHCODE|CSEGMENT|SPANMARGIN|N50PERSPANMARGIN|NFDTOTALVALUE|NTOTALCASHVALUE|NTOTALNONCASHVALUE|NTOTALVALUE|NCOLLATERALBENEFIT|NMARGINPOSTED";
                    lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y";
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                         lcColumnSummary, grConHoldingSt, string.Empty, false, string.Empty, string.Empty);
                    return;
                }
                if (lcOptionType == "peradd22940")
                {
                    // Twenty-six columns for the main grid. The "" joins add nothing, and the
                    // following literal starts with "|", so Block Id and Transaction Reference
                    // stay separate entries. The last nine fields are named C1 to C9.
                    lcFieldHeader =
                    "Broker Code|Broker Account Id|Security Code|Exchange|Transaction Type|Transaction Date|Settlement Date|Quantity|Price|Brokerage Per Share|" +
                    "Service Tax Per Share|Settlement Flag|Market Rate|Cash Symbol Code|Security Transaction Tax|Accrued Interest|Block Id" + "" +
                    "|Transaction Reference|Description|Cheque Number|Cheque Details|Bankref|ADVEXCFLAG / SubFolio|tottranfee|tottranfee_stax|cashsetdate";

                    lnColumnWidth = "90|90|90|70|60|100|100|90|100|110|110|100|90|100|100|100|90|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|D|D|N4|N2|N2|N2|C|N|C|N2|N2|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "CINDICATOR|CTERMINALCODE|CISINCODE|CEXCHCODE|CBUYSELL|DTRANDATE|DSETTLEDATE|QUANTITY|MARKETRATE|NBROKPERSHARE|NSERVICETAX|" +
                    "CSETTLEFLAG|NMRATE|CCASHINDICATOR2|NSTT|NINTEREST|CBLOCKID" + "" + "|C1|C2|C3|C4|C5|C6|C7|C8|C9";

                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|Y|Y|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                         lcColumnSummary, grConMainDtl, string.Empty, false, string.Empty, string.Empty);

                    // Twenty-one columns for the break-up grid. COPTIONTYPE, NSTRIKEPRICE and
                    // DEXPIRYDATE are looked up by name after loading to set their display
                    // templates and null text.
                    lcFieldHeader = "Broker Code|Broker Account|Parent Symbol|Exchange|Transaction Type|Transaction Date|Settlement Date|Quantity|Rate|Brokerage Per Share|"
                    + "Service Tax|Set Date Flag|Filler|Cash Symbol|STT|Filler|Block Id|Expiry Date|Strike Price|Option Type|Series";
                    lnColumnWidth = "90|90|90|90|60|90|90|100|100|110|100|90|90|90|100|90|90|90|90|50|110";
                    lcDataType = "C|C|C|C|C|D|D|N4|N2|N2|N2|C|N|C|N2|N|C|D|N2|C|C";
                    lcFieldName = "CINDICATOR|CTERMINALCODE|CSYMBOL|CEXCHCODE|CBUYSELL|DTRANDATE|DSETTLEDATE|NQUANTITY|NMARKETRATE|NBROKPERSHARE|NSTAX|" +
                    "CDATEFLAG|NFILLER1|CCASHINDICATOR2|NSTT|NFILLER2|CBLOCKID|DEXPIRYDATE|NSTRIKEPRICE|COPTIONTYPE|CINSTRUMENTTYPE";

                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|N|Y|N|Y|Y|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                         lcColumnSummary, grConBreakUp, string.Empty, false, string.Empty, string.Empty);
                    return;
                }

                if (lcOptionType == "DematRecon499")
                {
                    // Fourteen columns. cBooktype and cSettlement are created hidden, and the
                    // holding-statement completion handler shows them by these exact names for
                    // ONLYCUSA results.
                    lcFieldHeader = "Dp ID|Dp Code|Transaction Date|Scrip Code|Scrip Name|Booktype code|Booktype|Settlement|ISIN|Quantity|Dp Quantity|Difference|Free Quantity|Pledge Quantity";

                    lnColumnWidth = "80|80|80|80|180|80|100|100|100|102|102|102|100|100";
                    lcDataType = "C|C|D|C|C|C|C|C|C|N3|N3|N3|N2|N2";
                    lcFieldName = "BENDPID|BENDPCODE|TRANSFERDATE|SCRIPCODE|SCRIPNAME|cBooktypeCode|cBooktype|cSettlement|ISINCODE|OURQUANTITY|BENQUANTITY|ERRORQTY|nFreequantity|nPledgequantity";
                    lcColumnVisible = "Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                        grConHoldingSt, string.Empty, false, string.Empty, string.Empty);
                }

                else if (lcOptionType == "ShareRegis2832")
                {
                    // Twenty columns with no summaries. The last five, such as branch and term
                    // codes, are created hidden.
                    lcFieldHeader = "Exch Cr|Booktype Cr|BookType Code Cr|Settlement cr|Inward Dt|Client Code|Client Name|Inward Qty|Scrip Code|Scrip Name|Exch Dr|Booktype Dr|Settlement Dr" +
                    "|Outward Dt|Outward Qty|Branch Code|Term Code|Pending Flag|Book Type Code Dr|Stock Qty";

                    lnColumnWidth = "60|85|85|85|85|85|195|70|75|160|60|85|85|85|80|85|85|60|85|70";
                    lcDataType = "C|C|C|N|D|C|C|N2|C|C|C|C|N|D|N2|C|C|N|C|N2";
                    lcFieldName = "cExchangecr|cBooktypecr|cBookTypeCodecr|nVallancr|dReceiptdate|cClientcode|cClientname|nSellquantity|cScripcode|Scripname|cExchangedr|cBooktypedr|nVallandr" +
                    "|dBuydate|nBuyquantity|cBranchCode|cTermCode|nErrorFlag|cBookTypeCodedr|nStockQty";
                    lcColumnVisible = "Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                        grConHoldingSt, string.Empty, false, string.Empty, string.Empty);
                }
                else if (lcOptionType == "DematRecon1296")
                {
                    // The inward and outward grids share this header. The inward grid binds its
                    // Demat Qty column to NGIVQTY instead of NRECQTY through the Replace below;
                    // the outward grid keeps NRECQTY.
                    lcFieldHeader = "Beneficiary Id|Beneficiary Code|Scrip Code|Scrip Name|Client Code|Client Name|Branch Code|Txn Date|" +
                            "Demat Qty|DP Qty|Match Qty|Mis Matchqty|Client Dpid|Client Dpcode|Pool A/C|Transaction #|Family|Sub Family|Dealer|Teamleader|Introducer Code|Relationship Code";
                    lnColumnWidth = "80|80|90|200|100|200|60|100|90|90|80|80|80|90|80|80|80|80|80|80|80|80";
                    lcDataType = "C|C|C|C|C|C|C|D|N3|N3|N3|N3|C|C|C|N|C|C|C|C|C|C";
                    lcFieldName = "BENDPID|BENDPCODE|SCRIPCODE|SCRIPNAME|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|TRANSFERDATE|NRECQTY|NQUANTITY|" +
                        "NMATCHQTY|NMISMATCH|CCLIENTID|CCLIENTDPCODE|CNSDLCMBPID|NTRANSACTIONNO|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";

                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName.Replace("NRECQTY", "NGIVQTY"), lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                               grConMainDtl, string.Empty, false, string.Empty, string.Empty);
                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                               grConBreakUp, string.Empty, false, string.Empty, string.Empty);

                    // Twenty-eight columns for the pool grid. Only Pay In Qty and Actual Qty carry
                    // summaries.
                    lcFieldHeader = "ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Branch code|Family Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|" +
                                "Demat Tran. No|Client DP ID|Client DP Code|CDSL Client ID|Actual DP Code|Actual DP ID|Exch|Booktype|Settlement|R Depository|Actual Exch|" +
                                "Actual Booktype|Actual Settlement|Pay In Qty|Actual Qty|Match Flag";

                    lcFieldName = "ISINCODE|SCRIPCODE|SCRIPNAME|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|" +
                    "CRELATIONSHIPCODE|NTRANSACTIONNO|CCLIENTID|CCLIENTDPCODE|CDSLCLIENTID|BENDPCODE|BENDPID|EXCHANGE|BOOKTYPE|SETTLEMENT|CRECDEPOSITORY|ACTUALEXCHANGE|" +
                    "ACTUALBOOKTYPE|ACTUALSETTLEMENT|NRECQTY|NGIVQTY|CMATCHFLAG";

                    lcColumnVisible = "Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lnColumnWidth = "80|90|200|100|200|80|80|80|80|80|80|80|90|90|90|90|90|90|50|120|90|60|50|120|90|90|90|50";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|N|N|N|C";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                              grPool, string.Empty, false, string.Empty, string.Empty);

                    lcFieldHeader = "Exch|Booktype|Settlement|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Family Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|DP ID|DP Code|CDSL Client ID|R Depository|Transfer Date|Demat Qty|DP Qty|Match Qty|Mismatch Qty|Demat Tran. No";
                    lcFieldName = "EXCHANGE|BOOKTYPE|SETTLEMENT|ISINCODE|SCRIPCODE|SCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|BENDPID|BENDPCODE|CDSLCLIENTID|CRECDEPOSITORY|TRANSFERDATE|BENQUANTITY|NQUANTITY|NMATCHQTY|NMISMATCH|NTRANSACTIONNO";
                    lnColumnWidth = "60|120|90|90|90|200|100|200|80|80|80|80|80|80|80|80|80|60|90|90|90|90|90|90";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|N3|N3|N3|N3|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                              grStock, string.Empty, false, string.Empty, string.Empty);

                    // The exchange grid and the received-from-exchange grid share this definition,
                    // except that the second binds its Demat Qty column to OURQUANTITY instead of
                    // BENQUANTITY.
                    lcFieldHeader = "Exch|Booktype|Settlement|ISIN Code|Scrip Code|Scrip Name|Client Code|Client Name|Family Code|Sub Family|Dealer Code|Teamleader|Introducer Code|Relationship Code|R Depository|Transfer Date|Demat Qty|DP Qty|Match Qty|Mismatch Qty|Demat Tran. No";
                    lcFieldName = "EXCHANGE|BOOKTYPE|SETTLEMENT|ISINCODE|SCRIPCODE|SCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILY|CSUBFAMILY|CDEALER|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CRECDEPOSITORY|TRANSFERDATE|BENQUANTITY|NQUANTITY|NMATCHQTY|NMISMATCH|NTRANSACTIONNO";
                    lnColumnWidth = "60|120|90|90|90|200|100|200|80|80|80|80|80|80|60|90|90|90|90|90|90";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y";
                    lcDataType = "C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|D|N3|N3|N3|N3|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                              grStockExch, string.Empty, false, string.Empty, string.Empty);

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName.Replace("BENQUANTITY", "OURQUANTITY"), lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                              grStockRecExch, string.Empty, false, string.Empty, string.Empty);
                }
                else if (lcOptionType == "MainReport1548")      //Courier Register
                {
                    // Thirty-eight columns for the courier register. The first thirteen are
                    // visible and have summaries on; the hierarchy name and code columns after
                    // them are hidden.
                    lcFieldHeader = "Date|Courier Code|Courier Name|Document #|Client Code|Client Name|Document Contents|St.|" +
                                    "SMS Message|Del.|Del. Date|Pick Up Boy|Mobile" +
                                    "|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name" +
                                    "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name" +
                                    "|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name" +
                                    "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";

                    lnColumnWidth = "80|80|180|80|80|180|180|40|180|40|80|100|80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "D|C|C|C|C|C|C|C|C|C|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "DCOURIERDATE|CCOURIERCODE|CCOURIERNAME|NDOCUMENTNUMBER|CCLIENTCODE|CCLIENTNAME|CDOCUMENTCONTENTS|CCOURIERSTATUS|" +
                    "CSMSMESSAGE|CDELIVERSTATUS|DDELIVER_RETURNEDDATE|CPICKUPPERSON|CPICKUPMOBILENUMBER" +
                    "|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname" +
                    "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername" +
                    "|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname" +
                    "|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                        grConHoldingSt, string.Empty, false, string.Empty, string.Empty);
                }
                else if (lcOptionType == "MISReports588")        //Upfront Margin
                {
                    // Forty-two columns for the upfront margin main grid. The eight amount columns
                    // from Fin Dr-Cr to Excess Total carry summaries.
                    lcFieldHeader = "Trans.Date|Client Code|Client Name|Fin Dr-Cr|Margin Fin.|Collateral|BSE Var Margin|NSE Var Margin" +
                        "|Span Margin|Deficit Total|Excess Total|Family Name|Subfamily Name" +
                        "|Dealer Name|Teamleader Name|Introducer Name|Relationship Name" +
                        "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name" +
                        "|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name" +
                        "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name" +
                        "|Family|Sub Family|Dealer|TeamLeader|Introducer|RelationShip";

                    lnColumnWidth = "90|90|220|110|110|110|110|110|110|110|110|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "D|C|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N|N|N|N";
                    lcFieldName = "DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|NFINBALANCE|NMARBALANCE|NCOLLATERAL|NBSEVAR|NNSEVAR" +
                                "|NSPANMARGIN|NDEFICIT|NEXCESS|Cfamilyname|Csubfamilyname" +
                                "|Cdealername|Cteamleadername|Cintroducername|Crelationshipname" +
                                "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername" +
                                "|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname" +
                                "|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname" +
                                "|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                      grConMainDtl, string.Empty, false, string.Empty, string.Empty);

                    // Forty-six columns for the break-up grid. Summaries sit on stock quantity,
                    // value, old quantity and the running, final and least totals.
                    lcFieldHeader = "Client Code|Client Name|Branch|Scrip Code|Scrip Name|ISIN Code|Ben. Dp Id|Ben. Dp Code|Stock Qty." +
                      "|Market Rate|Value|Family|Sub Family|Dealer|TeamLeader|Introducer|RelationShip|Old Qty." +
                      "|Running|Final|Least|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name" +
                    "|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name" +
                    "|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name" +
                    "|Teammanager Code|Teammanager Name|Region Code|Region Name|Zonal Code|Zonal Name|Branch Name";

                    lnColumnWidth = "90|220|80|90|120|110|110|110|110|90|100|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";
                    lcDataType = "C|C|C|C|C|C|C|C|N|N2|N2|C|C|C|C|C|C|N|N2|N2|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CSCRIPCODE|CSCRIPNAME|CISINCODE|CBENDPID|CBENDPCODE|NSTOCKQTY" +
                                "|NMARKETRATE|NVALUE|CFAMILY|CSUBFAMILY|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|NOLDQTY" +
                                "|NRUNNINGTOTAL|NFINALTOTAL|NLEASTVALUE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname" +
                               "|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername" +
                               "|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname" +
                               "|Cteammanagercode|Cteammanagername|Crocode|Croname|Czocode|Czoname|Cbranchname";

                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    lcColumnSummary = "N|N|N|N|N|N|N|N|Y|N|Y|N|N|N|N|N|N|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                    grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary,
                                      grConBreakUp, string.Empty, false, string.Empty, string.Empty);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show("01~Error Description : " + ex.Message + "Method : " + MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Starts the beneficiary master load. IsLoading stays on until loData_GetBenidCompleted
        /// clears it, or until a synchronous failure here is logged and the flag is cleared.
        /// </summary>
        public void FillDetails()
        {
            try
            {
                IsLoading = true;
                loData = ServiceFactory.CreateQuanevoDataClient();
                loData.GetBenidCompleted += new EventHandler<GetBenidCompletedEventArgs>(loData_GetBenidCompleted);
                loData.GetBenidAsync(string.Empty, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Company search columns: a check column plus code and name. It is called again after the
        /// client list arrives, so the columns are regenerated against the newly bound rows.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                lcFieldHeader = "Select|Company Code|Company Name";
                lcFieldName = "NSelect|OOWNCODE|FIBSACCT";
                lcColumnVisible = "Y|Y|Y";
                lnColumnWidth = "50|100|350";
                lcDataType = "K|C|C";
                lcColumnSummary = "N|N|N";
                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                    lcColumnSummary, mSearchBox.GridControl, string.Empty, false, string.Empty, string.Empty);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens a fresh scrip search window modally with no rows. Rows load only when a letter or
        /// "All" radio button fires mSearchBox_RadioButtonChecked, and a confirmed search writes
        /// the picked codes into leScrip.
        /// </summary>
        private void ScripUDS()
        {

            mSearchBox = new LDSearchWindow();
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();

        }

        #region CheckCUSAAccounts
        /// <summary>
        /// Called to check which account types exists from the list and its result used in service operation
        /// </summary>
        /// <param name="IsShowMessage">IsShowMessage</param>
        /// <param name="IsOnlyCusa">IsOnlyCusa</param>
        /// <returns>boolean</returns>
        private bool CheckCUSAAccounts(bool IsShowMessage, out bool IsOnlyCusa)
        {
            // Splits the ticked beneficiaries by whether NCMACCOUNT equals 3. A mix of both kinds
            // returns false and, when asked, lists the other kind's DP IDs. Otherwise the method
            // returns true, with IsOnlyCusa true only when at least one ticked row has 3 and none
            // has another value. For example, ticks {3,3} give true/true, {3,1} give false, {1}
            // gives true/false, and no ticks give true/false. Any option other than DematRecon499,
            // or a null list, returns false.
            bool status = false;
            IsOnlyCusa = false;
            if (lcOptionType == "DematRecon499" && _Benid != null)
            {
                string tcCMAccounts = string.Empty;
                List<GetBenMaster> tlCMAccounts = _Benid.Where(x => x.NCMACCOUNT == 3 && x.NSelect.Equals(true)).ToList();
                List<GetBenMaster> tlnonCMAccounts = _Benid.Where(x => x.NCMACCOUNT != 3 && x.NSelect.Equals(true)).ToList();
                if (tlCMAccounts != null && tlCMAccounts.Count > 0 && tlnonCMAccounts != null && tlnonCMAccounts.Count > 0)
                {
                    if (tlCMAccounts.Count > 0 && tlnonCMAccounts.Count == 0)
                        IsOnlyCusa = true;
                    else
                        IsOnlyCusa = false;

                    if (IsShowMessage)
                    {
                        // Each DP ID is followed by ", ", so the message ends with a trailing
                        // separator.
                        tcCMAccounts = "Normal A/c's not allowed with CUSA A/c in filter " + Environment.NewLine + "Non-CUSA A/c List ";
                        foreach (GetBenMaster item in tlnonCMAccounts)
                        {
                            tcCMAccounts = tcCMAccounts + item.CBENDPID + ", ";
                        }
                        MyMessageHelper.ShowMessage(tcCMAccounts);
                    }
                }
                else
                {
                    if (tlCMAccounts != null && tlCMAccounts.Count > 0 && tlnonCMAccounts != null && tlnonCMAccounts.Count == 0)
                        IsOnlyCusa = true;
                    else
                        IsOnlyCusa = false;

                    status = true;
                }
            }
            return status;
        }
        #endregion

        #region usrCourierReport_OkClickEvent
        /// <summary>
        /// Handles OK in the print dialog. It validates the account selection (skipped for
        /// peradd22940's sibling peradd22997), closes the dialog, maps the output choice to a print
        /// option name, builds the WHERE/ORDER BY text, and then sends either a preview request or
        /// a printer, file or DOS request. Which service is called depends on whether the option is
        /// MISReports588.
        /// </summary>
        void usrCourierReport_OkClickEvent(object sender, EventArgs e)
        {
            lcMainString = string.Empty;
            lcOrderBy = string.Empty;
            lcUDS_String = string.Empty;
            _PrintOptionsSC = (PrintOptionsSC)sender;

            if (lcOptionType != "peradd22997")
            {
                // With neither entire-accounts nor alpha selection ticked, both the start and end
                // account codes must be filled; one empty box is enough to reject.
                if (usrCourierReport.chkEntAcc.IsChecked == false & usrCourierReport.chkAlphaSel.IsChecked == false && (usrCourierReport.ctxtAlphaSelFrom.Text.ToString().Trim() == String.Empty | usrCourierReport.ctxtAlphaSelTo.Text.ToString().Trim() == String.Empty))
                {
                    MessageHelper.Show("Start or End Account Code cannot be Left Empty", "Account Code Problem");
                    IsLoading = false;
                    return;
                }
                // Alpha selection in range mode needs both the start and end account names.
                if (usrCourierReport.chkEntAcc.IsChecked == false & usrCourierReport.chkAlphaSel.IsChecked == true & usrCourierReport.rdRange.IsChecked == true &&
                    (usrCourierReport.ctxtClientFrom.Text.ToString().Trim() == String.Empty | usrCourierReport.ctxtClientTo.Text.ToString().Trim() == String.Empty))
                {
                    MessageHelper.Show("Start or End Account Names cannot be Left Empty", "Account Name Problem");
                    IsLoading = false;
                    return;
                }

                // Alpha selection in UDS mode needs at least one UDS code in the text box.
                if (usrCourierReport.chkEntAcc.IsChecked == false & usrCourierReport.chkAlphaSel.IsChecked == true & usrCourierReport.rdUds.IsChecked == true)
                {
                    if (usrCourierReport.ctxtUdsSel.Text.ToString().Trim() == String.Empty)
                    {
                        MessageHelper.Show("Uds Codes cannot be Left Empty", "Uds Problem");
                        IsLoading = false;
                        return;
                    }
                }
            }

            // The dialog's content is detached before closing. The usrCourierReport object itself
            // stays referenced and is still read below and in the completion handlers (dates and
            // client boxes).
            dxWindow.Content = null;
            dxWindow.Close();
            IsLoading = true;
            myFlipper.StartTimer();
            // Output index to option name: 0 gives "Printer", 1 "File", 2 "Window Preview", 3 "Dos
            // Preview", and anything else an empty string. The chosen name is later sent as the
            // user state that the completion handlers compare against.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" : _PrintOptionsSC.OutputIndex == 1 ? "File" : _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" :
                                          _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            if (_PrintOptionsSC.PrintOption != null)
            {
                // Sort by account name when alphabetical order is chosen, otherwise by account
                // code. The clause is appended to whichever WHERE text is built next.
                if (_PrintOptionsSC.IsReportOrderAlpha)
                {
                    lcOrderBy = " Order by FIBSACCT ";
                }
                else
                {
                    lcOrderBy = " Order by OOWNCODE ";
                }

                // Range filter with single quotes doubled for SQL. For example, from "A'B" to "C"
                // gives "Where OOWNCODE >= 'A''B' and OOWNCODE <= 'C' Order by ...".
                if (_PrintOptionsSC.AlphaSelFrom.Trim() != string.Empty & _PrintOptionsSC.AlphaSelTo.Trim() != string.Empty)
                {
                    lcMainString = "Where OOWNCODE >= '" + _PrintOptionsSC.AlphaSelFrom.Replace("'", "''") + "' and OOWNCODE <= '" +
                                _PrintOptionsSC.AlphaSelTo.Replace("'", "''") + "'" + lcOrderBy;
                }

                // A UDS list replaces any range filter built above. "C1,C2" becomes "('C1','C2')",
                // and the result is " Where OOWNCODE IN ('C1','C2')  Order by OOWNCODE ".
                if (_PrintOptionsSC.UdsSelTxt.Trim() != string.Empty)
                {
                    lcUDS_String = _PrintOptionsSC.UdsSelTxt.Replace("'", "''").Replace(",", "','");
                    lcUDS_String = "('" + lcUDS_String + "')";
                    lcMainString = " Where OOWNCODE IN " + lcUDS_String + " " + lcOrderBy;
                }

                // The filter flags all stay 1 and the filter strings are cleared, so the
                // zone-filter text below starts empty.
                int ltype = 1;
                int mlClientFilter = 1, mlBranchFilter = 1, mlRegionFilter = 1, mlZoneFilter = 1;
                lcClientFilter = string.Empty; lcBranchFilter = string.Empty; lcRegionFilter = string.Empty; lcZoneFilter = string.Empty;
                int TimeType = Convert.ToInt32(spnStockTimes.Text);
                // The report dates come from the dialog's own pickers, not from the main date
                // editors. The peradd22997 path later overwrites the start date with ddpdtStart.
                DateTime loDate_From = DateTime.ParseExact(Helper.year4Dig(usrCourierReport.dtpFromDate.DisplayText), "dd/MM/yyyy",
                                              new CultureInfo("en-GB"));
                DateTime loDate_to = DateTime.ParseExact(Helper.year4Dig(usrCourierReport.dtpToDate.DisplayText), "dd/MM/yyyy",
                                            new CultureInfo("en-GB"));

                if (_PrintOptionsSC.PrintOption == "Window Preview")
                {
                    if (lcOptionType == "MISReports588")        //Upfront Margin
                    {
                        tcClientFilter = string.Empty; tcStartClientCode = string.Empty; tcEndClientCode = string.Empty; tcStartClientName = string.Empty; tcEndClientName = string.Empty;
                        if (usrCourierReport != null)
                        {
                            tcClientFilter = usrCourierReport.ctxtUdsSel.Text;
                            tcStartClientCode = usrCourierReport.ctxtClientFrom.Text;
                            tcEndClientCode = usrCourierReport.ctxtClientTo.Text;
                            tcStartClientName = usrCourierReport.ctxtCompNamFrom.Text;
                            tcEndClientName = usrCourierReport.ctxtCompNamTo.Text;
                        }

                        // The output name is appended to the end client code. An end code of
                        // "Z100" is sent as "Z100|Window Preview".
                        tcEndClientCode = tcEndClientCode + "|" + _PrintOptionsSC.PrintOption;

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();

                        _ReportProxy.getUpFrontMarginCompleted += new EventHandler<getUpFrontMarginCompletedEventArgs>(_ReportProxy_getUpFrontMarginCompleted);
                        // The print option name is the user state, so
                        // _ReportProxy_getUpFrontMarginCompleted takes its "Window Preview" branch
                        // and builds the report.
                        _ReportProxy.getUpFrontMarginAsync(ltype, loDate_From, loDate_to, TimeType, lcMainString, tcClientFilter, tcStartClientCode, tcEndClientCode,
                            tcStartClientName, tcEndClientName, _PrintOptionsSC.PrintOption);
                    }
                    else
                    {
                        // The zone filter was just cleared, so this value is "|Window Preview" and
                        // is sent in the zone-filter slot.
                        string Windowpreview = lcZoneFilter + "|Window Preview";

                        mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                        // This option reuses the courier register request: the client filter slot
                        // carries the option code and the start date comes from ddpdtStart. The
                        // completion handler then builds the margin report instead of the courier
                        // report.
                        if (lcOptionType == "peradd22997")
                        {
                            loDate_From = ddpdtStart.DateTime;
                            lcClientFilter = "peradd22997";
                            mOptionHistory.OptionHistoryAsync("Personal Addon III", "Client Wise -Segment Wise 50:50% Margin - Trans.Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") + " Click",
                                2997, null);
                        }
                        else
                            mOptionHistory.OptionHistoryAsync("Main Reports", "Courier Register - Trans.Date:" + ddpdtStart.DateTime.ToString("dd/MM/yyyy") + "  To " + ddpdtEnd.DateTime.ToString("dd/MM/yyyy") + " - " + _PrintOptionsSC.PrintOption + " Click",
                                481, null);

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getCourierRegisterCompleted += new EventHandler<getCourierRegisterCompletedEventArgs>(_ReportProxy_getCourierRegisterCompleted);
                        _ReportProxy.getCourierRegisterAsync(ltype, loDate_From, loDate_to, mlClientFilter, lcClientFilter, mlBranchFilter, lcBranchFilter, mlRegionFilter,
                                                             lcRegionFilter, mlZoneFilter, Windowpreview, _PrintOptionsSC.PrintOption);
                    }
                }
                else
                {
                    // Printer, file and DOS outputs go to the DOS-style service methods. Their
                    // completion handlers pass the returned zip to PrintFactory.
                    if (lcOptionType == "MISReports588")        //Upfront Margin
                    {
                        tcClientFilter = string.Empty; tcStartClientCode = string.Empty; tcEndClientCode = string.Empty; tcStartClientName = string.Empty; tcEndClientName = string.Empty;
                        if (usrCourierReport != null)
                        {
                            tcClientFilter = usrCourierReport.ctxtUdsSel.Text;
                            tcStartClientCode = usrCourierReport.ctxtClientFrom.Text;
                            tcEndClientCode = usrCourierReport.ctxtClientTo.Text;
                            tcStartClientName = usrCourierReport.ctxtCompNamFrom.Text;
                            tcEndClientName = usrCourierReport.ctxtCompNamTo.Text;
                        }

                        // The copy count is read only for printer (0) and file (1) output; every
                        // other output sends 1.
                        int mlnoofcopies = 1;
                        if (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1)
                            mlnoofcopies = Convert.ToInt32(_PrintOptionsSC.NoofCopies);

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getDosUpFrontMarginCompleted += new EventHandler<getDosUpFrontMarginCompletedEventArgs>(_ReportProxy_getDosUpFrontMarginCompleted);
                        _ReportProxy.getDosUpFrontMarginAsync(ltype, loDate_From, loDate_to, TimeType, lcMainString, tcClientFilter, tcStartClientCode, tcEndClientCode, tcStartClientName, tcEndClientName, _PrintOptionsSC.cFileName,
                            mlnoofcopies, _PrintOptionsSC.OutputIndex, lcOptionType, _PrintOptionsSC.PrintOption);
                    }
                    else
                    {
                        int mlnoofcopies = 1;

                        if (_PrintOptionsSC.OutputIndex == 0 || _PrintOptionsSC.OutputIndex == 1)
                            mlnoofcopies = Convert.ToInt32(_PrintOptionsSC.NoofCopies);

                        _ReportProxy = ServiceFactory.CreateMyReportsClient();
                        _ReportProxy.getDosCourierRegisterCompleted += new EventHandler<getDosCourierRegisterCompletedEventArgs>(_ReportProxy_getDosCourierRegisterCompleted);

                        _ReportProxy.getDosCourierRegisterAsync(ltype, loDate_From, loDate_to, mlClientFilter, lcClientFilter, mlBranchFilter, lcBranchFilter, mlRegionFilter,
                                                                lcRegionFilter, mlZoneFilter, lcZoneFilter, _PrintOptionsSC.cFileName, mlnoofcopies, _PrintOptionsSC.OutputIndex,
                                                                lcOptionType, _PrintOptionsSC.PrintOption);
                    }
                }
            }
            else
                MessageHelper.Show("Output Type not Selected");
        }
        #endregion

        /// <summary>
        /// Opens the shared search window non-modally for the print dialog's UDS or range search.
        /// The string sender is kept in OptionCalledFor. Columns are generated before the title is
        /// set, so this title replaces the one UDSGridColumnGenerator assigned.
        /// </summary>
        void usrCourierReport_UDSClickEvent(object sender, EventArgs e)
        {
            OptionCalledFor = (string)sender;

            mSearchBox = new LDSearchWindow();
            mSearchBox.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            mSearchBox.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(lo_UdsWnd_SearchDone);
            mSearchBox.Closed += new EventHandler(lo_UdsWnd_Closed);

            UDSGridColumnGenerator();

            mSearchBox.Title = usrCourierReport.rdRange.IsChecked == true ? "Range Search Window" : "Uds Search Window";
            mSearchBox.Show();
        }

        /// <summary>
        /// Closing only hides the window. Handlers stay attached until a later SearchDone or
        /// Dispose removes them.
        /// </summary>
        void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
        }

        /// <summary>
        /// Loads search rows for the clicked radio button. "Refresh" and "Confirm" do nothing here.
        /// "All" clears the filter. "0-9" keeps names whose first character's ASCII code is below
        /// 65 or above 90, i.e. outside uppercase A to Z. A letter such as "B" adds "like 'B%'" on
        /// the account name for MISReports588 and on the courier name otherwise.
        /// </summary>
        void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;

                // DataContext is cleared before the new rows arrive through
                // loMainReport_getCourierMasterSearchCompleted.
                mSearchBox.DataContext = null;
                lcFilter = ((ContentControl)(sender)).Content.ToString();
                if (lcFilter != "Refresh" && lcFilter != "Confirm")
                {
                    if (lcOptionType == "MISReports588")
                    {
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        else if (lcFilter == "0-9") tcMainstring = " And (ascii(substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.Fibsacct, 1,1)) > 90) ";
                        else tcMainstring = tcMainstring + "And Ldfibs.Fibsacct like '" + lcFilter.Trim() + "%'";
                    }
                    else
                    {
                        if (lcFilter == "All") tcMainstring = string.Empty;
                        else if (lcFilter == "0-9") tcMainstring = " And (ascii(substr(tblCourier.cCourierName, 1,1)) < 65 or ascii(substr(tblCourier.cCourierName, 1,1)) > 90) ";
                        else tcMainstring = tcMainstring + "And tblCourier.cCourierName like '" + lcFilter.Trim() + "%'";
                    }
                    loMainReport = ServiceFactory.CreateMainReportsClient();
                    loMainReport.getCourierMasterSearchCompleted += new EventHandler<getCourierMasterSearchCompletedEventArgs>(loMainReport_getCourierMasterSearchCompleted);
                    loMainReport.getCourierMasterSearchAsync(tcMainstring, lcOptionType);
                }
            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Writes the picks back into the print dialog. Range mode takes the focused row: the first
        /// pick fills the From box, and a later pick fills To only if it does not sort before From.
        /// For example, From "M" with pick "K" compares above zero, shows a message and clears To.
        /// UDS mode appends every ticked code to the existing UDS text.
        /// </summary>
        void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Model.getCourierMasterSearch lparameter;
                    if (usrCourierReport.rdRange.IsChecked == true)
                    {
                        lparameter = (mSearchBox.GridControl.CurrentItem) as Model.getCourierMasterSearch;
                        if (lparameter != null)
                        {
                            if (usrCourierReport.rdRange.IsChecked == true)
                            {
                                if (usrCourierReport.ctxtClientFrom.Text == String.Empty)
                                {
                                    usrCourierReport.ctxtClientFrom.Text = lparameter.FIBSACCT;
                                }
                                else if (usrCourierReport.ctxtClientFrom.Text != String.Empty)
                                {
                                    int intStrCompare = string.Compare(usrCourierReport.ctxtClientFrom.Text, lparameter.FIBSACCT);
                                    if (intStrCompare > 0)
                                    {
                                        MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                        usrCourierReport.ctxtClientTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        usrCourierReport.ctxtClientTo.Text = lparameter.FIBSACCT;
                                    }
                                }
                            }
                        }
                    }
                    if (usrCourierReport.rdUds.IsChecked == true)
                    {
                        // Starts from the current UDS text plus a comma, so new codes are
                        // appended. Codes already present are not de-duplicated.
                        SelectedText = usrCourierReport.ctxtUdsSel.Text + (usrCourierReport.ctxtUdsSel.Text.Trim() == string.Empty ? "" : ",");
                        loSelectedList = new List<Model.getCourierMasterSearch>();

                        // Each entry of molSelectedItems holds a list of rows, so the entries are
                        // flattened into one list before the ticked codes are read.
                        for (short j = 0; j < mSearchBox.molSelectedItems.Count; j++)
                        {
                            var loSelectItem = mSearchBox.molSelectedItems.ElementAt(j);
                            foreach (var item in loSelectItem.Value as IList<object>)
                            {
                                loSelectedList.Add(item as Model.getCourierMasterSearch);
                            }
                        }

                        foreach (var item in loSelectedList)
                        {
                            if (item.NSelect == true)
                            {
                                SelectedText = SelectedText + item.OOWNCODE + ",";
                            }
                        }
                        // Drops the trailing comma. Existing "C1" plus picks C2 and C3 gives
                        // "C1,C2,C3,", which becomes "C1,C2,C3". With no text and no picks the
                        // string is empty and the box is left unchanged.
                        if (SelectedText.Length > 0)
                        {
                            usrCourierReport.ctxtUdsSel.Text = SelectedText.Substring(0, SelectedText.Length - 1);
                        }
                    }
                }
                // Runs whether or not the search completed, so cancelling also hides the window
                // and detaches the radio handler.
                mSearchBox.Hide();
                completedWork = false;
                mSearchBox.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        /// <summary>
        /// Shows the tab set for the chosen transaction type. All six tabs are hidden first. Text
        /// containing "Pool" shows the four pool tabs and disables the beneficiary picker; text
        /// containing "Beneficiary" shows the inward and outward tabs and enables it. Text with
        /// neither leaves every tab hidden. The reconciliation completion handler also calls this
        /// with null arguments.
        /// </summary>
        private void cboCode_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            tabMain.Visibility = tabBreakUp.Visibility = tabPool.Visibility = tabStock.Visibility = tabStockRecExch.Visibility = tabStockExch.Visibility = Visibility.Hidden;
            if (cboCode.Text.Contains("Pool"))
            {
                tabPool.Visibility = tabStock.Visibility = tabStockExch.Visibility = tabStockRecExch.Visibility = Visibility.Visible;
                tabPool.IsSelected = true;
                leDpdetails.IsEnabled = false;
            }
            if (cboCode.Text.Contains("Beneficiary"))
            {
                tabMain.Visibility = tabBreakUp.Visibility = Visibility.Visible;
                tabMain.IsSelected = true;
                leDpdetails.IsEnabled = true;
            }
        }

        /// <summary>
        /// Binds the loaded beneficiary list. The handler is detached first so a later GetBenid
        /// request does not run it twice. All rows start ticked, which makes "(All Selected)" the
        /// initial state.
        /// </summary>
        private void loData_GetBenidCompleted(object sender, GetBenidCompletedEventArgs e)
        {
            IsLoading = false;
            loData.GetBenidCompleted -= loData_GetBenidCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _Benid))
                {
                    if (_Benid.Count > 0)
                    {
                        foreach (GetBenMaster item in _Benid)
                        {
                            item.NSelect = true;
                        }
                    }

                    leDpdetails.ItemsSource = _Benid;
                    // For DematRecon1296 the picker shows and returns CBENIDCode and selects the
                    // first row, so RefreshClick has a SelectedItem to build its
                    // single-beneficiary filter from.
                    if (lcOptionType == "DematRecon1296")
                    {
                        leDpdetails.DisplayMember = "CBENIDCode";
                        leDpdetails.ValueMember = "CBENIDCode";
                        leDpdetails.SelectedIndex = 0;
                        btnBasic.EnableButton(ButtonType.Info, true);
                    }
                    else
                        leDpdetails.Text = "(All Selected)";
                    // The demat options default both dates to today; other options get the company
                    // financial year range.
                    if (lcOptionType == "DematRecon499" || lcOptionType == "DematRecon1296")
                    {
                        ddpdtStart.DateTime = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                        ddpdtEnd.DateTime = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        ddpdtStart.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate,
                        "dd/MM/yyyy",
                        new CultureInfo("en-GB"));
                        ddpdtEnd.DateTime = DateTime.ParseExact(CurrentCompany.FinEnddate,
                                            "dd/MM/yyyy",
                                            new CultureInfo("en-GB"));
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        #region Custom sort
        /// <summary>
        /// Uses a sort on the NSelect column as a select-all toggle. With SortingFlag true every
        /// beneficiary is ticked and the text shows "(All Selected)"; with false all are cleared
        /// and the text emptied. The flag then flips. Sorts on any other column are left alone.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            DevExpress.Xpf.Grid.GridControl g = (GridControl)sender;
            // SortInfo[0] is the first sort column. Its field name is looked up through the
            // Columns collection before being compared with "NSelect".
            if (g.Columns[g.SortInfo[0].FieldName].FieldName == "NSelect")
            {
                List<GetBenMaster> listUser = (List<GetBenMaster>)leDpdetails.ItemsSource;
                if (_Benid != null && listUser.Count > 0)
                {
                    _Benid.ForEach(x => x.NSelect = SortingFlag);
                    leDpdetails.ItemsSource = _Benid;
                    if (SortingFlag)
                    {
                        leDpdetails.Text = "(All Selected)";
                    }
                    else
                    {
                        leDpdetails.Text = "";
                    }
                    SortingFlag = !SortingFlag;
                }
            }
        }
        #endregion

        /// <summary>
        /// Summarises the beneficiary selection in the picker's text after its popup closes. All
        /// ticked shows "(All Selected)", none ticked shows empty text, and a partial set lists
        /// each as "code - id ; ", e.g. "D1 - P1 ; D2 - P2 ; ". DematRecon1296 is skipped because
        /// it uses a single selection.
        /// </summary>
        private void leDpdetails_popupclosed(object sender, ClosePopupEventArgs e)
        {
            try
            {
                if (lcOptionType != "DematRecon1296" && _Benid != null)
                {

                    List<GetBenMaster> data = _Benid.Where(p => p.NSelect.Equals(true)).ToList();
                    if (data != null && data.Count > 0)
                    {
                        if (data.Count.Equals(_Benid.Count))
                        {
                            leDpdetails.Text = "(All Selected)";
                        }
                        else
                        {
                            SelectedBen = string.Empty;
                            foreach (GetBenMaster item in data)
                            {
                                SelectedBen = SelectedBen + item.CBENDPCODE + " - " + item.CBENDPID + " ; ";
                            }
                            leDpdetails.Text = SelectedBen;
                        }
                    }
                    else
                    {
                        leDpdetails.Text = "";
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// One-shot handler: it detaches itself first. On a completed search it joins the trimmed
        /// codes of the ticked rows with commas, so " S1 " and "S2" become "S1,S2" in leScrip.
        /// RefreshClick later sends that text as the scrip filter.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);

            try
            {
                if (completedWork)
                {
                    passselectedClients = string.Join(",",
                         (mSearchBox.ItemsSource as List<getClientlisttable>).Where(x => x.NSelect).Select(y => y.OOWNCODE.Trim()).ToList());
                    leScrip.Text = passselectedClients;

                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                }
            }

            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        /// <summary>
        /// Shared close handler for both search windows. It always hides and detaches the
        /// scrip-search handlers on mSearchBox, whichever window raised the event.
        /// </summary>
        void UdsSearch_Closed(object sender, EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
        }

        /// <summary>
        /// Loads company rows for the scrip search with the same radio rules as the other searches
        /// ("All", "0-9", or a starting letter on Company.fibsacct). Request mode 2 and the user
        /// state "ScripClient" make the shared completion handler bind the rows to mSearchBox.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            tcSubString = string.Empty;
            lcFilter = ((ContentControl)(sender)).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {

                if (lcFilter == "All") tcSubString = string.Empty;
                else if (lcFilter == "0-9") tcSubString = " and (ascii(Substr(Company.fibsacct, 1,1)) < 65 or ascii(Substr(Company.fibsacct, 1,1)) > 90)";
                else tcSubString = " and Company.fibsacct like '" + lcFilter + "%' ";

                mSearchBox.GridControl.ShowLoadingPanel = true;
                loData = ServiceFactory.CreateQuanevoDataClient();
                loData.getDematClientLstCompleted += new EventHandler<getDematClientLstCompletedEventArgs>(loData_getDematClientLstCompleted);
                loData.getDematClientLstAsync(2, "", tcSubString, string.Empty, "ScripClient");

            }
        }

        private void btnScrip_Click(object sender, RoutedEventArgs e)
        {
            ScripUDS();
        }

        #region ClientUds

        /// <summary>
        /// Opens a fresh client search modally with no previous picks. Its columns are built before
        /// it shows, and confirmed picks go to cboClientCode through UdsSearch_SearchDone.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            UdsSearch = new LDSearchWindow();
            UdsSearch.Title = "Client Search window";
            UdsSearch.molSelectedItems.Clear();
            UdsSearch.RadioButtonChecked += new EventHandler(UdsSearch_RadioButtonChecked);
            UdsSearch.Closed += new EventHandler(UdsSearch_Closed);
            UdsSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(UdsSearch_SearchDone);

            UDSGridColumnGeneratorClient();
            UdsSearch.ShowDialog();

        }

        /// <summary>
        /// Hides and resets the client window whether or not the search completed. The ticked codes
        /// are joined into cboClientCode only when the grid has a valid focused row. For example,
        /// ticked "C1" and "C2" give "C1,C2", which RefreshClick sends as the client filter.
        /// </summary>
        void UdsSearch_SearchDone(bool completedWork)
        {
            try
            {
                UdsSearch.Hide();
                completedWork = false;
                UdsSearch.DataContext = null;
                UdsSearch.RadioButtonChecked -= new EventHandler(UdsSearch_RadioButtonChecked);
                if (UdsSearch.GridControl.IsValidRowHandle(UdsSearch.TableView.FocusedRowHandle))
                {

                    passelectedClientUDS = string.Join(",",
                       (UdsSearch.ItemsSource as List<getClientlisttable>).Where(x => x.NSelect).Select(y => y.OOWNCODE.Trim()).ToList());
                    cboClientCode.Text = passelectedClientUDS;

                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }
        }

        /// <summary>
        /// Builds the client search columns from local definition strings, so the shared column
        /// fields used by the report grids are left unchanged. The grid's filter string is cleared
        /// so no earlier filter hides the rows that arrive.
        /// </summary>
        public void UDSGridColumnGeneratorClient()
        {
            try
            {

                string _lcFieldHeader = string.Empty;
                string _lcFieldName = string.Empty;
                string _lcColumnWidth = string.Empty;
                string _lcDataType = string.Empty;
                string _lcColumnVisible = string.Empty;
                string _lcColumnSummary = string.Empty;

                SearchBox _mSearchBox = new SearchBox();

                UdsSearch.Columns.Clear();
                UdsSearch.GridControl.FilterString = string.Empty;

                UdsSearch.Title = "Client Uds Window";

                _mSearchBox.GridView.ShowGroupPanel = false;

                _lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family|Active|Print Contract|E-Confirmation";
                _lcColumnWidth = "50|90|300|100|100|100|100|100|90|100|100";
                _lcFieldName = "NSelect|OOWNCODE|FIBSACCT|BRCODE|CTERMCODE|FAMILY|SUBCODE|SUBFAMILY|CACTIVE|CATHOPRINTCONTRACT|CECONFIRMATION";
                _lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                _lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N";
                _lcDataType = "K|C|C|C|C|C|C|C|C|C|C";

                _mSearchBox.Generate(_lcFieldHeader, _lcFieldName, _lcColumnVisible, _lcColumnWidth, _lcDataType,
                                         _lcColumnSummary, UdsSearch.GridControl, string.Empty, false, string.Empty, string.Empty);

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Loads client rows with request mode 3 and user state "ClientCall", so the shared
        /// completion handler binds them to UdsSearch. "Refresh" reloads with an empty filter;
        /// "Confirm" sends nothing.
        /// </summary>
        void UdsSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mclient2 = ServiceFactory.CreateAddonServiceClient();

                string uds_Name;
                uds_Name = ((ContentControl)(sender)).Content.ToString();
                string uds_Filter = string.Empty;
                if (uds_Name != "Refresh" && uds_Name != "Confirm")
                {
                    if (uds_Name == "All") uds_Filter = "";
                    else if (uds_Name == "0-9") uds_Filter = " And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90) ";
                    else uds_Filter = uds_Filter + " And fibsacct like '" + uds_Name + "%' ";

                    loData = ServiceFactory.CreateQuanevoDataClient();
                    loData.getDematClientLstCompleted += new EventHandler<getDematClientLstCompletedEventArgs>(loData_getDematClientLstCompleted);
                    loData.getDematClientLstAsync(3, "", uds_Filter, string.Empty, "ClientCall");
                }
                if (uds_Name == "Refresh")
                {
                    loData = ServiceFactory.CreateQuanevoDataClient();
                    loData.getDematClientLstCompleted += new EventHandler<getDematClientLstCompletedEventArgs>(loData_getDematClientLstCompleted);
                    loData.getDematClientLstAsync(3, "", uds_Filter, string.Empty, "ClientCall");
                }

            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return;
            }

        }
        #endregion

        #endregion

        #region Methods
        /// <summary>
        /// Shared completion handler for the scrip and client searches; the user state decides
        /// which window gets the rows. The handler is detached first, and listClients is replaced
        /// before unpacking, so a failed result leaves an empty list instead of the old rows.
        /// </summary>
        private void loData_getDematClientLstCompleted(object sender, getDematClientLstCompletedEventArgs e)
        {
            loData.getDematClientLstCompleted -= loData_getDematClientLstCompleted;
            mSearchBox.GridControl.ShowLoadingPanel = false;
            listClients = new List<getClientlisttable>();


            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out listClients))
            {
                if ((string)e.UserState == "ScripClient")
                {
                    mSearchBox.ItemsSource = listClients;
                    ScripColumnGenerator();
                }
                else
                {
                    UdsSearch.ItemsSource = listClients;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                }
            }
        }

        /// <summary>
        /// Binds the courier or account search rows to the shared search window from the first
        /// result container.
        /// </summary>
        private void loMainReport_getCourierMasterSearchCompleted(object sender, getCourierMasterSearchCompletedEventArgs e)
        {
            loMainReport.getCourierMasterSearchCompleted -= loMainReport_getCourierMasterSearchCompleted;
            List<ListContainer> mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
            {
                mSearchBox.GridControl.ItemsSource = DeCompressor.Execute<List<getCourierMasterSearch>>(mListContainer[0].ListItem);
            }
        }

        /// <summary>
        /// Handles the export response. After the user confirms, the returned zip bytes are saved
        /// through a save dialog whose default name swaps ".csv" for ".zip" in the server's file
        /// name, e.g. "detail.csv" becomes "detail.zip". The loading flag and timer stop before any
        /// dialog opens.
        /// </summary>
        private void loMainReport_ExpDematTransactionReconciliationCompleted(object sender, DematTransactionReconciliationCompletedEventArgs e)
        {
            loMainReport.DematTransactionReconciliationCompleted -= loMainReport_ExpDematTransactionReconciliationCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();

            if (DeCompressor.ErrorHandle(e.Error) && e.Result != null)
            {
                byte[] mlDataArr = e.Result.ZipStream;
                ErrorWindow.Result mlResult = MessageHelper.Show("Would you Wish To Download the File ?", "Confirmation Window", MsgBoxBtnType.OkCancel);
                if (mlResult == ErrorWindow.Result.OK)
                {
                    SaveFileDialog saveFileDialog1 = new SaveFileDialog()
                    {
                        DefaultExt = "*.Zip",
                        Filter = "All files (*.Zip)|*.Zip"
                    };
                    string file = e.Result.ZipName;
                    file = file.Replace(".csv", ".zip");
                    saveFileDialog1.DefaultFileName = file;
                    if (saveFileDialog1.ShowDialog() == true)
                    {
                        // Writes the whole byte array to the stream the save dialog opens, then
                        // closes the writer.
                        BinaryWriter writer = new BinaryWriter(saveFileDialog1.OpenFile());
                        writer.Write(mlDataArr);
                        writer.Close();
                        ErrorWindow.Result result = MessageHelper.Show("File Downloaded Successfully", "Message", MsgBoxBtnType.Ok);
                        if (result == ErrorWindow.Result.Yes)
                            DeCompressor.UnZipFileOpen(saveFileDialog1.FileName);
                    }
                }
            }

        }

        /// <summary>
        /// Binds the reconciliation results by user state. peradd22997 fills the single grid from
        /// container 0; peradd22940 fills the main and break-up grids from containers 0 and 1.
        /// Beneficiary results use containers 0 and 1 and pool results use containers 2 to 5, each
        /// unpacked from zipped chunks.
        /// </summary>
        private void loMainReport_DematTransactionReconciliationCompleted(object sender, DematTransactionReconciliationCompletedEventArgs e)
        {
            loMainReport.DematTransactionReconciliationCompleted -= loMainReport_DematTransactionReconciliationCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                if (e.UserState.ToString().Contains("peradd22997"))
                    grConHoldingSt.ItemsSource = DeCompressor.Execute<List<ModMargin5050>>(mListContainer[0].ListItem);
                else if (e.UserState.ToString().Contains("peradd22940"))
                {
                    grConMainDtl.ItemsSource = DeCompressor.Execute<List<ModWealthSpectrun1>>(mListContainer[0].ListItem);
                    grConBreakUp.ItemsSource = DeCompressor.Execute<List<ModWealthSpectrun2>>(mListContainer[1].ListItem);
                    // The option-type and strike-price columns get templates from the control's
                    // resources. A null expiry date is treated as DateTime.MinValue and displayed
                    // as blank text.
                    grConBreakUp.Columns["COPTIONTYPE"].DisplayTemplate = (this.Resources["OpnTypColumnTemplate2"]) as ControlTemplate;
                    grConBreakUp.Columns["NSTRIKEPRICE"].DisplayTemplate = (this.Resources["OpnTypColumnTemplate1"]) as ControlTemplate;
                    grConBreakUp.Columns["DEXPIRYDATE"].EditSettings.NullValue = DateTime.MinValue;
                    grConBreakUp.Columns["DEXPIRYDATE"].EditSettings.NullText = "";
                }


                // Every result except peradd22940 resets tab visibility from the current
                // transaction type text by calling the popup handler directly.
                if (!e.UserState.ToString().Contains("peradd22940"))
                    cboCode_PopupClosed(null, null);
                if (e.UserState.ToString().Contains("Beneficiary"))
                {
                    grConMainDtl.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[0].ListItem));
                    grConBreakUp.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[1].ListItem));
                }
                if (e.UserState.ToString().Contains("Pool"))
                {
                    grPool.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[2].ListItem));
                    grStock.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[3].ListItem));
                    grStockExch.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[4].ListItem));
                    grStockRecExch.ItemsSource = DeCompressor.DeSerializeLarge<HoldingStatementSC>(DeCompressor.Execute<List<Model.clsZipFile>>(mListContainer[5].ListItem));
                }
            }
        }

        /// <summary>
        /// Binds holding statement or CUSA register rows from the first container. For CUSA an
        /// empty result shows "No data found" and clears the grid. For the holding statement, the
        /// booktype and settlement columns are shown only for the ONLYCUSA user state, and Import
        /// is enabled once rows arrive.
        /// </summary>
        private void loMainReport_GetHoldingStatementDetailsCompleted(object sender, GetHoldingStatementDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            myFlipper.StopTimer();
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
            {
                if (lcOptionType == "ShareRegis2832")        //CUSA Register
                {
                    List<Model.CusaRegisterReport> _lstOutput = DeCompressor.Execute<List<Model.CusaRegisterReport>>(mListContainer[0].ListItem);
                    if (_lstOutput.Count() > 0)
                    {
                        grConHoldingSt.ItemsSource = (_lstOutput);
                    }
                    else
                    {
                        MessageHelper.Show("No data found", "Data");
                        grConHoldingSt.ItemsSource = null;
                    }
                }
                else
                {
                    List<Model.HoldingStatementSC> _lstOutput = DeCompressor.Execute<List<Model.HoldingStatementSC>>(mListContainer[0].ListItem);
                    if (Convert.ToString(e.UserState) == "ONLYCUSA")
                    {
                        grConHoldingSt.Columns["cBooktype"].Visible = true;
                        grConHoldingSt.Columns["cSettlement"].Visible = true;
                    }
                    else
                    {
                        grConHoldingSt.Columns["cBooktype"].Visible = false;
                        grConHoldingSt.Columns["cSettlement"].Visible = false;
                    }
                    if (_lstOutput.Count() > 0)
                    {
                        grConHoldingSt.ItemsSource = DeCompressor.Execute<List<Model.HoldingStatementSC>>(mListContainer[0].ListItem);
                        btnBasic.EnableButton(ButtonType.Import, true);
                    }
                    else
                        grConHoldingSt.ItemsSource = null;
                }
            }
        }

        /// <summary>
        /// Sends a DOS-style output to PrintFactory for file, printer or DOS preview: File gives
        /// mode 2, Printer mode 1 and Dos Preview mode 4. Any other user state produces nothing
        /// here.
        /// </summary>
        private void _ReportProxy_getDosCourierRegisterCompleted(object sender, getDosCourierRegisterCompletedEventArgs e)
        {
            _ReportProxy.getDosCourierRegisterCompleted -= _ReportProxy_getDosCourierRegisterCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();
            if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int mlPrin = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, mlPrin, null, true);
                }
            }
        }

        /// <summary>
        /// Same output routing as the courier register DOS handler: File gives 2, Printer 1, and
        /// Dos Preview 4.
        /// </summary>
        private void _ReportProxy_getDosUpFrontMarginCompleted(object sender, getDosUpFrontMarginCompletedEventArgs e)
        {
            _ReportProxy.getDosUpFrontMarginCompleted -= _ReportProxy_getDosUpFrontMarginCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();
            if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int mlPrin = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, mlPrin, null, true);
                }
            }
        }

        /// <summary>
        /// Handles the upfront margin response. Any service error shows "No Data Found". A "Window
        /// Preview" user state unzips the XML and builds the margin report with company and date
        /// parameters. Any other state fills the break-up grid from the zipped rows and the main
        /// grid from e._loclsZipFile, sorted by client name.
        /// </summary>
        private void _ReportProxy_getUpFrontMarginCompleted(object sender, getUpFrontMarginCompletedEventArgs e)
        {
            _ReportProxy.getUpFrontMarginCompleted -= _ReportProxy_getUpFrontMarginCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                if (e.UserState.Equals("Window Preview"))
                {
                    DeCompressor.UnZipFile(e.Result, ".xml", false);

                    UpFrontMargin report = new UpFrontMargin();
                    report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    report.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                    report.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                    report.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                    report.Parameters["hdFromDate"].Value = usrCourierReport.dtpFromDate.DateTime;
                    report.Parameters["hdToDate"].Value = usrCourierReport.dtpToDate.DateTime;
                    report.Parameters["pcFileName"].Value = e.tcXMLFileName;
                    report.Parameters["tcOptionType"].Value = lcOptionType;
                    // This second assignment is the value the report gets: the zip name without
                    // ".zip", so "margin.zip" becomes "margin".
                    report.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                    report.Parameters["tcReportNo"].Value = "Report # : " + 383;

                    // The report model is created with the report and this control; no reference
                    // to it is kept here.
                    new ReportModel(report, this);
                }
                else
                {
                    mList = null;
                    mContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mContainer))
                    {
                        List<getUpFrontMarginBreakUp> _lstOutput4 = DeCompressor.DeSerializeLarge<getUpFrontMarginBreakUp>(mContainer);
                        grConBreakUp.ItemsSource = _lstOutput4;

                        DeCompressor.Execute(e._loclsZipFile, e.Error, out mList);
                        grConMainDtl.ItemsSource = DeCompressor.Execute<List<getUpFrontMarginDtl>>(mList[0].ListItem).OrderBy(x => x.CCLIENTNAME);

                    }
                }
            }
        }

        /// <summary>
        /// Handles the courier register response, which also carries the peradd22997 preview. A
        /// service error shows "No Data Found". A preview builds the margin or courier report from
        /// the unzipped XML. Grid results bind only when the list is non-empty, so an empty result
        /// leaves the grid's previous rows in place.
        /// </summary>
        private void _ReportProxy_getCourierRegisterCompleted(object sender, getCourierRegisterCompletedEventArgs e)
        {
            _ReportProxy.getCourierRegisterCompleted -= _ReportProxy_getCourierRegisterCompleted;
            this.IsLoading = false;
            myFlipper.StopTimer();
            if (e.Error != null)
                MessageHelper.Show("No Data Found");
            else
            {
                if (e.UserState == "Window Preview")
                {
                    if (lcOptionType == "peradd22997")
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        UpFrontMargin report = new UpFrontMargin();
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                        report.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                        report.Parameters["hdFromDate"].Value = usrCourierReport.dtpFromDate.DateTime;
                        report.Parameters["hdToDate"].Value = usrCourierReport.dtpToDate.DateTime;
                        report.Parameters["pcFileName"].Value = e.tcXMLFileName;
                        report.Parameters["tcOptionType"].Value = lcOptionType;
                        report.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        report.Parameters["tcReportNo"].Value = "Report # : " + 1096;

                        new ReportModel(report, this);
                    }
                    else
                    {
                        DeCompressor.UnZipFile(e.Result, ".xml", false);
                        CourierRegister report = new CourierRegister();
                        report.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                        report.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                        report.Parameters["tcCompanyAddress1"].Value = CurrentCompany.address1;
                        report.Parameters["tcCompanyAddress2"].Value = CurrentCompany.address2;
                        report.Parameters["hdFromDate"].Value = usrCourierReport.dtpFromDate.DateTime;
                        report.Parameters["hdToDate"].Value = usrCourierReport.dtpToDate.DateTime;
                        report.Parameters["pcFileName"].Value = e.Result.ZipName.Replace(".zip", "");
                        new ReportModel(report, this);
                    }
                }
                else
                {
                    #region MainReport1548 - Courier Register
                    mListContainer = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out mListContainer))
                    {
                        List<getCourierRegisterDtl> _lstOutput = DeCompressor.Execute<List<getCourierRegisterDtl>>(mListContainer[0].ListItem);

                        if (_lstOutput.Count() > 0)
                        {
                            grConHoldingSt.ItemsSource = DeCompressor.Execute<List<getCourierRegisterDtl>>(mListContainer[0].ListItem);
                        }
                    }
                    #endregion
                }
            }
        }
        #endregion

        /// <summary>
        /// Sets the first tab's header to the report title for the option and returns it. Any
        /// option not listed, such as MainReport1548, gets "Courier Register".
        /// </summary>
        public string GetTitle()
        {
            switch (lcOptionType)
            {
                case "DematRecon499":
                    _Title = "Holding Statement";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                case "MISReports588":
                    _Title = "Cash Upfront Margin";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                case "DematRecon1296":
                    _Title = "Beneficiary / Pool Statement";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                case "ShareRegis2832":
                    _Title = "CUSA Register";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                case "peradd22940":
                    _Title = "Wealth Spectrum Details";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                case "peradd22997":
                    _Title = "Client Wise-Segment Wise 50:50% Margin";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
                default:
                    _Title = "Courier Register";
                    ((DevExpress.Xpf.Core.DXTabItem)TabControl.Items[0]).Header = _Title;
                    break;
            }

            return _Title;
        }

        #region Dispose

        /// <summary>
        /// The beneficiary picker is the control that takes focus first.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get
            {
                return leDpdetails;
            }
        }

        /// <summary>
        /// Releases the control. Service clients are aborted before their completed handlers are
        /// detached, so no late response runs against the nulled controls. The print dialog and
        /// search window handlers are removed, grids and their views are cleared and nulled, and
        /// the string and list fields are released last.
        /// </summary>
        public void Dispose()
        {
            spnStockTimes.DataContext = null; spnStockTimes = null;
            mBrowseBox.DataContext = null; mBrowseBox = null;
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (loData != null)
            {
                loData.Abort();
                loData.GetBenidCompleted -= loData_GetBenidCompleted;
                loData.getDematClientLstCompleted -= loData_getDematClientLstCompleted;
                loData = null;
            }

            if (_ReportProxy != null)
            {
                _ReportProxy.Abort();
                _ReportProxy.getCourierRegisterCompleted -= _ReportProxy_getCourierRegisterCompleted;
                _ReportProxy.getDosCourierRegisterCompleted -= _ReportProxy_getDosCourierRegisterCompleted;
                _ReportProxy.getUpFrontMarginCompleted -= _ReportProxy_getUpFrontMarginCompleted;
                _ReportProxy.getDosUpFrontMarginCompleted -= _ReportProxy_getDosUpFrontMarginCompleted;
                _ReportProxy = null;
            }

            if (loMainReport != null)
            {
                loMainReport.Abort();
                loMainReport.GetHoldingStatementDetailsCompleted -= loMainReport_GetHoldingStatementDetailsCompleted;
                loMainReport.DematTransactionReconciliationCompleted -= loMainReport_DematTransactionReconciliationCompleted;

                loMainReport = null;
            }

            // The transaction type combo's PopupClosed handler is removed before the combo is
            // nulled, since the constructor hooks it for DematRecon1296.
            cboCode.ValueMember = cboCode.DisplayMember = null; cboCode.ItemsSource = null; cboCode.DataContext = null; cboCode.PopupClosed -= cboCode_PopupClosed; cboCode = null;

            if (usrCourierReport != null)
            {
                usrCourierReport.UDSClickEvent -= usrCourierReport_UDSClickEvent;
                usrCourierReport.OkClickEvent -= usrCourierReport_OkClickEvent;
                usrCourierReport.DataContext = null;
                usrCourierReport = null;
            }

            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.DataContext = null;
                dxWindow = null;
            }

            if (grConBreakUp != null)
            {
                grConBreakUp.Columns.Clear();
                grConBreakUp.ItemsSource = null; grConBreakUp.DataContext = null; grConBreakUp = null;
            }
            if (grVwBreakUp != null)
            {
                grVwBreakUp.Grid.Columns.Clear();
                grVwBreakUp.Grid.ItemsSource = null; grVwBreakUp.Grid.DataContext = null;
                grVwBreakUp.DataContext = null; grVwBreakUp = null;
            }
            if (grConHoldingSt != null)
            {
                grConHoldingSt.Columns.Clear();
                grConHoldingSt.ItemsSource = null; grConHoldingSt.DataContext = null; grConHoldingSt = null;
            }
            if (grVwHoldingSt != null)
            {
                grVwHoldingSt.Grid.Columns.Clear();
                grVwHoldingSt.Grid.ItemsSource = null; grVwHoldingSt.Grid.DataContext = null;
                grVwHoldingSt.DataContext = null; grVwHoldingSt = null;
            }
            if (grConMainDtl != null)
            {
                grConMainDtl.Columns.Clear();
                grConMainDtl.ItemsSource = null; grConMainDtl.DataContext = null; grConMainDtl = null;
            }
            if (grVwMainDtl != null)
            {
                grVwMainDtl.Grid.Columns.Clear();
                grVwMainDtl.Grid.ItemsSource = null; grVwMainDtl.Grid.DataContext = null;
                grVwMainDtl.DataContext = null; grVwMainDtl = null;
            }
            if (grPool != null)
            {
                grPool.Columns.Clear();
                grPool.ItemsSource = null; grPool.DataContext = null; grPool = null;
            }
            if (grVwPool != null)
            {
                grVwPool.Grid.Columns.Clear();
                grVwPool.Grid.ItemsSource = null; grVwPool.Grid.DataContext = null;
                grVwPool.DataContext = null; grVwPool = null;
            }
            if (grStock != null)
            {
                grStock.Columns.Clear();
                grStock.ItemsSource = null; grStock.DataContext = null; grStock = null;
            }
            if (grVwStock != null)
            {
                grVwStock.Grid.Columns.Clear();
                grVwStock.Grid.ItemsSource = null; grVwStock.Grid.DataContext = null;
                grVwStock.DataContext = null; grVwStock = null;
            }
            if (grStockExch != null)
            {
                grStockExch.Columns.Clear();
                grStockExch.ItemsSource = null; grStockExch.DataContext = null; grStockExch = null;
            }
            if (grVwStockExch != null)
            {
                grVwStockExch.Grid.Columns.Clear();
                grVwStockExch.Grid.ItemsSource = null; grVwStockExch.Grid.DataContext = null;
                grVwStockExch.DataContext = null; grVwStockExch = null;
            }

            if (grStockRecExch != null)
            {
                grStockRecExch.Columns.Clear();
                grStockRecExch.ItemsSource = null; grStockRecExch.DataContext = null; grStockRecExch = null;
            }
            if (grVwStockRecExch != null)
            {
                grVwStockRecExch.Grid.Columns.Clear();
                grVwStockRecExch.Grid.ItemsSource = null; grVwStockRecExch.Grid.DataContext = null; grVwStockRecExch.DataContext = null; grVwStockRecExch = null;
            }
            layDPType.DataContext = null; layDPType = null;
            layoutGroup1.DataContext = null; layoutGroup1 = null;
            layoutGroup2.DataContext = null; layoutGroup2 = null;
            layScrip.DataContext = null; layScrip = null;
            // The shared search window may carry handlers from either the print-dialog search or
            // the scrip search, so both sets are removed.
            if (mSearchBox != null)
            {
                mSearchBox.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
                mSearchBox.SearchDone -= lo_UdsWnd_SearchDone;
                mSearchBox.Closed -= lo_UdsWnd_Closed;

                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);

                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null; mSearchBox.DataContext = null; mSearchBox = null;
            }
            tabBreakUp.DataContext = null; tabBreakUp = null;
            tabMain.DataContext = null; tabMain = null;
            tabPool.DataContext = null; tabPool = null;
            tabStock.DataContext = null; tabStock = null;
            tabStockExch.DataContext = null; tabStockExch = null;
            tabStockRecExch.DataContext = null; tabStockRecExch = null;
            if (myTabControl != null)
            {
                myTabControl.Items.Clear();
                myTabControl.DataContext = null; myTabControl = null;
            }

            btnBasic = null;
            myFlipper.DataContext = null; myFlipper = null;
            SortingFlag = false;
            if (btnScrip != null)
            {
                btnScrip.Click -= new RoutedEventHandler(btnScrip_Click);
                btnScrip.DataContext = null; btnScrip = null;
            }
            leScrip.DataContext = null; leScrip = null;

            if (_Benid != null)
            {
                _Benid.Clear();
                _Benid = null;
            }
            _PrintOptionsSC = null;
            btnBasic = null; ddpdtEnd = null; ddpdtStart = null; dxWindow = null; grVwHoldingSt = null; lcOptionType = null;
            if (leDpdetails != null)
            {
                leDpdetails.PopupClosed -= leDpdetails_popupclosed; leDpdetails.ItemsSource = null; leDpdetails = null;
            }
            lyDpCode.DataContext = null; lyDpCode = null; lytGrid.DataContext = null; lytGrid = null; lytStockTimes.DataContext = null; lytStockTimes = null; lytSelectionCriteria.DataContext = null; lytSelectionCriteria = null; myFlipper = null;

            ListGrid = null; ListsheetNames = null; loSelectedList = null; mListContainer = null; mList = null; mContainer = null;
            listClients = null; lstShortcutInfo = null; OptionCalledFor = null; SortingFlag = false; tcMainstring = null;

            mainlayout.DataContext = null; mainlayout = null;

            lcFieldHeader = null; lcFieldName = null; lnColumnWidth = null; lcDataType = null; lcColumnVisible = null;
            lcColumnSummary = null; lcOptionType = null; lcBenificiaryFilter = null; tcScripfilter = null;
            OrCond = null; tcDematfilter = null; lcClientFilter = null; lcBranchFilter = null; lcRegionFilter = null;
            lcZoneFilter = null; tcClientFilter = null; tcStartClientCode = null; tcEndClientCode = null;
            tcStartClientName = null; tcEndClientName = null; strReoprtHeader = null; lcFieldname = null; lcColorStyle = null;
            lcStr = null; lcMainString = null; lcOrderBy = null; lcUDS_String = null; lcFilter = null; SelectedText = null;
            SelectedBen = null; passselectedClients = null; tcSubString = null; _SearchGrid = null; _Title = null;
            chkInclNotEnt = null; documentPreview = null; grdColumnGenerate = null; lytInclNotEnt = null;


            // The control's own DataContext and Content are cleared last, after every child
            // reference has been released.
            DataContext = null;
            Content = null;
        }

        #endregion
    }
}
