/*
 * Shows branch-wise financial figures and related breakups in DevExpress grids, and sends the same
 * query to print, file or report output, with the behaviour chosen by the option code given to the
 * constructor. The constructor lays out the screen for that option, builds fixed grid columns and
 * starts an async load of firms, groups and financial years. Refresh then calls
 * getBranchwiseExpense, getJournalacctbifur or OptionSelect("Screen"), and the print dialog's OK
 * calls OptionSelect with a print or preview mode. Each request creates a new service client,
 * attaches its completion handler just before the call, and the handler detaches itself first.
 * Dispose aborts the clients and releases the controls.
 */
namespace FenraTo.QuanevoData.FinancialDetails
{
    using AppControls;
    using DevExpress.Data;
    using TalteTra;
    using FenraTo.AddonProxy;
    using FenraTo.DayToDay;
    using FenraTo.LDErrorWriter;
    using FenraTo.QueryDataProxy;
    using FenraTo.ReportDataProxy;
    using Model;
    using System;
    using System.Collections.Generic;
    using System.ComponentModel;
    using System.Data;
    using System.Dynamic;
    using System.IO;
    using System.Linq;
    using System.Reflection;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Input;
    using System.Windows.Threading;
    public partial class BranchwiseDetails : BaseControl, IBaseControl
    {
        /// <summary>
        /// Query-data client. FillDetails, btnRfrsh_Click and OptionSelect each replace it with a
        /// new client, so completion handlers and Dispose act on whichever client the field holds
        /// at that moment.
        /// </summary>
        private QuanevoDataServiceClient loWebServ = null;
        /// <summary>
        /// Report-service client, created only on the OptionSelect path that is neither "Print" nor
        /// "Screen" (the Window Preview choice).
        /// </summary>
        private MyServiceClient loRptSrv = null;
        /// <summary>
        /// Client used by btnExcel_Click to record the Excel export; its reply is only used to
        /// detach the handler.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// One shared edit-settings object with an n2 numeric mask, assigned to every numeric
        /// column of the journal breakup grid.
        /// </summary>
        private DevExpress.Xpf.Editors.Settings.TextEditSettings obText = new DevExpress.Xpf.Editors.Settings.TextEditSettings();
        /// <summary>
        /// Replaced by a new summary item for each numeric column in
        /// loWebServ_getJournalacctbifurCompleted; the field keeps only the last one.
        /// </summary>
        private DevExpress.Xpf.Grid.GridSummaryItem lcSumItem = new DevExpress.Xpf.Grid.GridSummaryItem();
        private JVManualEntry objCashBankJVForm = null;
        /// <summary>
        /// Modal window that hosts biBranch while the output options are shown; the print and
        /// report completion handlers close it.
        /// </summary>
        private BaseDXWindow wndPrintFile = null;
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Financial-year rows from the third list of the getExpenDetails result;
        /// cboFinyear_SelectedIndexChanged reads each year's start and end dates from here.
        /// </summary>
        private List<GetSetupParameters> listFinyear = new List<GetSetupParameters>();
        /// <summary>
        /// Option code from the constructor; it selects the layout, grid columns, service call,
        /// export names and title everywhere in this class.
        /// </summary>
        private string tcOption = string.Empty;
        /// <summary>
        /// This field and the pipe-delimited column strings below hold one entry per column, so the
        /// n-th entry of every string must describe the same column.
        /// </summary>
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        /// <summary>
        /// Empty until the year combo changes or OptionSelect runs. It is sent to every
        /// getBranchwiseExpense call, and the export header and report fall back to
        /// CurrentCompany.FinancialYear while it is blank.
        /// </summary>
        private string PreFinancialYear = string.Empty;
        private string lcColumnSummary = string.Empty;
        /// <summary>
        /// Empty when the firm combo shows the current firm, otherwise that combo's text. It is
        /// sent with index 1 so the service filters by firm.
        /// </summary>
        private string lcFirmFilter = string.Empty;
        private string sRepHdr = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;
        /// <summary>
        /// File name typed in the print dialog, passed to getDosBranchExpenAsync.
        /// </summary>
        private string ctxtDosFile = string.Empty;
        /// <summary>
        /// This field and the next two are reset to empty in OptionSelect before every call and are
        /// sent as empty strings.
        /// </summary>
        private string tcMainString = string.Empty;
        private string tcSubString = string.Empty;
        private string tcDbfalias = string.Empty;
        private string lcMainMenu = string.Empty;
        private string lcMenuName = string.Empty;
        private int lnMenuUniqueID = 0;
        /// <summary>
        /// Rows shown in the shortcut-key help grid.
        /// </summary>
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Output choices for cboOutPut. The order matters: OkClick maps SelectedIndex 0 to 3 onto
        /// print modes, and getDosBranchExpenCompleted matches the display text.
        /// </summary>
        private List<tblld> Ecode = null;
        /// <summary>
        /// Containers from the latest getBranchwiseExpense or getJournalacctbifur reply. Which
        /// index holds which list depends on tcOption.
        /// </summary>
        private List<ListContainer> lo = null;
        /// <summary>
        /// Containers from getExpenDetails: firms at 0, groups at 1, financial years at 2.
        /// </summary>
        private List<ListContainer> mList = null;
        private List<GetFirmMaster> lstcboFirmSelection = null;
        /// <summary>
        /// A second copy of the main branch rows, used only to total NTOTEXP.
        /// </summary>
        private List<getBranchwiseExpense> loSum = null;
        /// <summary>
        /// Account names used to rename the placeholder "HeaderN" columns.
        /// </summary>
        private List<getBranchwiseExpense> loHeader = null;
        #region Constructor
        /// <summary>
        /// Sets up the screen for one option code and starts the first data load; the combos are
        /// filled only when the async reply arrives.
        /// </summary>
        public BranchwiseDetails(string OptionTyp)
        {
            this.InitializeComponent();
            this.tcOption = OptionTyp;
            _CurrActionControl = BtnBasic;
            // brClientBrok2812 uses the two breakup grids built below, not grConBranchwise.
            // GridColumnGenerator adds nothing for brPersonalAd2612, whose columns come from the
            // server's reply.
            if (this.tcOption != "brClientBrok2812")
                GridColumnGenerator();
            // Journal breakup mode: printing is hidden and the information button stays off until
            // the reply has rows.
            if (this.tcOption.Equals("brPersonalAd2612"))
            {
                BtnBasic.ShowPrint = false;
                BtnBasic.EnableButton(ButtonType.Information, false);
                lblGroupCode.Visibility = Visibility.Visible;
                lytCrocin.Visibility = Visibility.Collapsed;
            }
            else if (this.tcOption.Equals("brClientBrok2810"))
            {
                lygrpBrDetails.Visibility = Visibility.Collapsed;
                lytCrocin.Visibility = Visibility.Collapsed;
                BtnBasic.ShowPrint = false;
                BtnBasic.ShowExportToExcel = false;
                lytFin.Header = "Selection Criteria";
            }
            else if (this.tcOption.Equals("brClientBrok2812"))
            {
                lytexchargebrkup.Visibility = Visibility.Visible;
                lygrpBrDetails.Visibility = Visibility.Collapsed;
                lytCrocin.Visibility = Visibility.Collapsed;
                BtnBasic.ShowPrint = false;
                BtnBasic.ShowExportToExcel = false;
                lytGrid.Visibility = Visibility.Collapsed;
                GridColumnTurnoverBreakup("grdexchargebrkup", this.gridexchargebrkup1);
                GridColumnTurnoverBreakup("gridexchargebrkup", this.gridexchargebrkup2);
            }
            else if (this.tcOption == "brFinancialD1510")
            {
                layoutItemfinyear.Visibility = Visibility.Visible;
            }
            this.prgrBar.StyleSettings = new DevExpress.Xpf.Editors.ProgressBarMarqueeStyleSettings();
            // Toolbar delegates are wired before the async load starts, so the buttons work as
            // soon as the control appears; the shortcut list is built last because it depends on
            // tcOption.
            this.CrudNavigation();
            this.FillDetails();
            this.ShortCutBind();
        }
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Fills the shortcut help grid. The Print row is left out for brPersonalAd2612, matching
        /// the print button hidden in the constructor.
        /// </summary>
        private void ShortCutBind()
        {
            this.lstShortcutInfo = new List<tbllds>();
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            if (!this.tcOption.Equals("brPersonalAd2612"))
                this.lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            this.ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, true);
        }
        /// <summary>
        /// Routes the toolbar buttons to this control's handlers. They are called with null sender
        /// and args, which none of them read, and each delegate reports success by returning true.
        /// </summary>
        private void CrudNavigation()
        {
            BtnBasic.RefreshFunc = () =>
            {
                btnRfrsh_Click(null, null);
                return true;
            };
            BtnBasic.ExportToExcelFunc = () =>
            {
                btnExcel_Click(null, null);
                return true;
            };
            BtnBasic.PrintFunc = () =>
            {
                btnBasic_PrintClick(null, null);
                return true;
            };
            BtnBasic.InfoFunc = () =>
            {
                this.InfoClick();
                return true;
            };
        }
        /// <summary>
        /// Sets the date range to the company's financial year and requests the firm, group and
        /// year lists. The company dates must be day-first dd/MM/yyyy; ParseExact throws
        /// FormatException otherwise, and nothing here catches it.
        /// </summary>
        protected void FillDetails()
        {
            ddpdtStart.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            ddpdtEndTo.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            this.loWebServ = ServiceFactory.CreateQuanevoDataClient();
            // Subscribed before the async call so the completion cannot be missed; IsLoading stays
            // true until the handler clears it.
            this.loWebServ.getExpenDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getExpenDetailsCompletedEventArgs>(loWebServ_getExpenDetailsCompleted);
            this.loWebServ.getExpenDetailsAsync(null);
            IsLoading = true;
        }
        #endregion
        #region DataGridFLX
        /// <summary>
        /// Builds grConBranchwise columns with SearchBox.Generate from six parallel pipe strings:
        /// header, field name, visibility, width, data type and summary flag.
        /// </summary>
        private void GridColumnGenerator()
        {
            // Commodity delivery layout: the trailing total columns are marked N (hidden), and no
            // column has a summary.
            if (this.tcOption.Equals("brClientBrok2810"))
            {
                this.grdColumnGenerate = new SearchBox();
                this.lcFieldHeader = string.Empty;
                this.lnColumnWidth = string.Empty;
                this.lcDataType = string.Empty;
                this.lcFieldName = string.Empty;
                this.lcColumnVisible = string.Empty;
                this.lcColumnSummary = string.Empty;
                this.lcFieldHeader = "Exc. Code|Trans. Date|Client Code|Client Name|Scrip Code|Scrip Name|Purchase Qty|Purchase Delivery|Sale Qty|Sale Delivery|Client Purchase Total|Client Sale Total|Scrip Purchase Total|Scrip Sale Total|Client Scrip Purchase Total|Client Scrip Sale Total";
                this.lnColumnWidth = "70|85|100|200|100|200|100|100|100|100|100|100|100|100|100|100";
                this.lcDataType = "C|D|C|C|C|C|N|N2|N|N2|N2|N2|N2|N2|N2|N2";
                this.lcFieldName = "CEXCHCODE|DTRANSACTIONDATE|CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|NPURQTY|NPURDEL|NSALQTY|NSALDEL|NCLIPURTOTAL|NCLISALTOTAL|NSCRIPPURTOTAL|NSCRIPSALTOTAL|NCLISCRIPPURTOTAL|NCLISCRIPSALTOTAL";
                this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N";
                this.lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, grConBranchwise, "", false, "", "");
            }
            else if (!this.tcOption.Equals("brPersonalAd2612"))
            {
                this.grdColumnGenerate = new SearchBox();
                this.lcFieldHeader = string.Empty;
                this.lnColumnWidth = string.Empty;
                this.lcDataType = string.Empty;
                this.lcFieldName = string.Empty;
                this.lcColumnVisible = string.Empty;
                this.lcColumnSummary = string.Empty;
                this.lcFieldHeader = "Branch Code|Branch Name|Header1|Header2|Header3|Header4|Header5|Header6|Header7|Header8|Header9|Header10|" +
                                                 "Header11|Header12|Header13|Header14|Header15|Header16|Header17|Header18|Header19|Header20|Header21|Header22|Header23|Header24|Header25|Header26|Header27|Header28|Header29|" +
                                                 "Header30|Header31|Header32|Header33|Header34|Header35|Header36|Header37|Header38|Header39|Header40|Header41|Header42|Header43|Header44|Header45|Header46|Header47|Header48|Header49|" +
                                                 "Header50|Header51|Header52|Header53|Header54|Header55|Header56|Heder57|Header58|Header59|Header60|Header61|Header62|Header63|Header64|Header65|Header66|Header67|Header68|Header69|" +
                                                 "Header70|Header71|Header72|Header73|Header74|Header75|Header76|Header77|Header78|Header79|Header80|Header81|Header82|Header83|Header84|Header85|Header86|Header87|Header88|Header89|" +
                                                 "Header90|Header91|Header92|Header93|Header94|Header95|Header96|Header97|Header98|Header99|Header100|Other Exp|Total Exp|Income|Header101|Header102|Header103|Header104|Header105|Header106|Header107|Header108|Header109|" +
                                                 "Header110|Header111|Header112|Header113|Header114|Header115|Header116|Header117|Header118|Header119|Header120|Header121|Header122|Header123|Header124|Header125"; ;
                this.lnColumnWidth = "100|220|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85|85";
                this.lcDataType = "C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                this.lcFieldName = "CBRANCHCODE|CBRANCHNAME|dbl1|dbl2|dbl3|dbl4|dbl5|dbl6|dbl7|dbl8|dbl9|dbl10|" +
                                                "dbl11|dbl12|dbl13|dbl14|dbl15|dbl16|dbl17|dbl18|dbl19|dbl20|dbl21|dbl22|dbl23|dbl24|dbl25|dbl26|dbl27|dbl28|dbl29|" +
                                                "dbl30|dbl31|dbl32|dbl33|dbl34|dbl35|dbl36|dbl37|dbl38|dbl39|dbl40|dbl41|dbl42|dbl43|dbl44|dbl45|dbl46|dbl47|dbl48|dbl49|" +
                                                "dbl50|dbl51|dbl52|dbl53|dbl54|dbl55|dbl56|dbl57|dbl58|dbl59|dbl60|dbl61|dbl62|dbl63|dbl64|dbl65|dbl66|dbl67|dbl68|dbl69|" +
                                                "dbl70|dbl71|dbl72|dbl73|dbl74|dbl75|dbl76|dbl77|dbl78|dbl79|dbl80|dbl81|dbl82|dbl83|dbl84|dbl85|dbl86|dbl87|dbl88|dbl89|" +
                                                "dbl90|dbl91|dbl92|dbl93|dbl94|dbl95|dbl96|dbl97|dbl98|dbl99|dbl100|NOTHEREXP|NTOTEXP|NINCOME|dbl101|dbl102|dbl103|dbl104|dbl105|dbl106|dbl107|dbl108|dbl109|" +
                                                "dbl110|dbl111|dbl112|dbl113|dbl114|dbl115|dbl116|dbl117|dbl118|dbl119|dbl120|dbl121|dbl122|dbl123|dbl124|dbl125"; ;
                this.lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                // Every column except the two text columns gets a total summary.
                this.lcColumnSummary = "N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                this.grdColumnGenerate.Generate(this.lcFieldHeader, this.lcFieldName, this.lcColumnVisible, this.lnColumnWidth, this.lcDataType, this.lcColumnSummary, grConBranchwise, "", false, "", "");
            }
        }
        /// <summary>
        /// Builds columns for one of the two exchange-charge breakup grids, picking the column
        /// strings by GridDetails. An unmatched name leaves the strings empty.
        /// </summary>
        private void GridColumnTurnoverBreakup(string GridDetails, DevExpress.Xpf.Grid.GridControl vGridControl)
        {
            SearchBox grdColumnGenerate = new SearchBox();
            string lcFieldHeader = string.Empty;
            string lcFieldName = string.Empty;
            string lnColumnWidth = string.Empty;
            string lcColumnVisible = string.Empty;
            string lcColumnSummary = string.Empty;
            switch (GridDetails)
            {
                case "grdexchargebrkup":
                    lcFieldHeader = "Trans Date|Exch. Code|Main Book Type Code|Book Type|Settlement #|Amount";
                    lnColumnWidth = "80|100|150|100|120|120";
                    // lcDataType is not declared in this method, so this assignment writes the
                    // class field, not a local.
                    lcDataType = "D|C|C|C|C|N2";
                    lcFieldName = "DTRANSACTONDATE|CEXCHCODE|CMAINBOOKTYPECODE|CBOOKTYPE|NMAINVALLAN|NAMOUNT";
                    lcColumnVisible = "Y|Y|Y|N|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N";
                    break;
                case "gridexchargebrkup":
                    lcFieldHeader = "Trans. Date|Exch. Code|Main Book Type Code|Book Type|Settlement #|Client Code|Client Name|Amount";
                    lnColumnWidth = "80|100|150|100|120|100|200|120";
                    lcDataType = "D|C|C|C|C|C|C|N2";
                    lcFieldName = "DTRANSACTONDATE|CEXCHCODE|CMAINBOOKTYPECODE|CBOOKTYPE|NMAINVALLAN|CCLIENTCODE|CCLIENTNAME|NAMOUNT";
                    lcColumnVisible = "Y|Y|Y|N|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N";
                    break;
            }
            // A separate SearchBox does the generation and is disposed at the end of the using
            // block.
            using (SearchBox loExchargebkup = new SearchBox())
            {
                loExchargebkup.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, vGridControl, "", false, "", "");
            }
        }
        #endregion

        #region  Events
        /// <summary>
        /// Handles OK in the print dialog. It needs a file name for every output choice, then maps
        /// SelectedIndex 0, 1 and 2 to the DOS-style path with report type Print, File or Preview,
        /// and 3 to the report-service preview. Any other index just leaves the busy indicator on.
        /// </summary>
        private void OkClick()
        {
            try
            {
                if (ctxtFilename.Text == string.Empty)
                {
                    MessageHelper.Show("File Name cannot be left Empty");
                    return;
                }
                biBranch.IsBusy = true;
                if (cboOutPut.SelectedIndex == 0)
                {
                    this.OptionSelect("Print", "Print");
                }
                else if (cboOutPut.SelectedIndex == 1)
                {
                    this.OptionSelect("Print", "File");
                }
                else if (cboOutPut.SelectedIndex == 2)
                {
                    this.OptionSelect("Print", "Preview");
                }
                else if (cboOutPut.SelectedIndex == 3)
                {
                    this.OptionSelect("Preview", "");
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                this.biBranch.IsBusy = false;
            }
        }
        /// <summary>
        /// Locks the selection inputs while a request runs; the completion handlers pass true to
        /// unlock them.
        /// </summary>
        private void ControlEnable(bool readflag)
        {
            this.cbcFirm.IsEnabled = readflag;
            this.ddpdtEndTo.IsEnabled = readflag;
            this.ddpdtStart.IsEnabled = readflag;
            this.cboOutPut.IsEnabled = readflag;
            this.spnCopies.IsEnabled = readflag;
            this.ctxtFilename.IsEnabled = readflag;
        }
        #endregion
        #region Button Click
        /// <summary>
        /// Opens the output dialog. It fills the output choices, points the dialog's OK at OkClick,
        /// and moves biBranch into a new window.
        /// </summary>
        private void btnBasic_PrintClick(object sender, BasicButtonArgs e)
        {
            this.wndPrintFile = new BaseDXWindow();
            this.Ecode = new List<tblld>();
            Ecode.Add(new tblld() { Str1 = "Print" });
            Ecode.Add(new tblld() { Str1 = "File" });
            Ecode.Add(new tblld() { Str1 = "Dos Preview" });
            Ecode.Add(new tblld() { Str1 = "Window Preview" });
            this.cboOutPut.ValueMember = "Str1";
            this.cboOutPut.DisplayMember = "Str1";
            this.cboOutPut.SelectedIndex = 0;
            this.cboOutPut.ItemsSource = Ecode;
            navCrudOK.OkFunc = () =>
            {
                this.OkClick();
                return true;
            };
            // A WPF element can have only one logical parent, so biBranch is detached from its
            // current host before it becomes the window's content.
            ContentControl loOldParent = LogicalTreeHelper.GetParent(this.biBranch) as ContentControl;
            if (loOldParent != null)
                loOldParent.Content = null;
            this.wndPrintFile.Content = this.biBranch;
            this.wndPrintFile._CurrActionControl = navCrudOK;
            // Queued on the dispatcher so the focus call runs once the modal window's message loop
            // is pumping.
            this.Dispatcher.BeginInvoke(() => { this.cboOutPut.Focus(); });
            this.wndPrintFile.Title = BranchwiseFile.Title;
            // Blocks until the window closes, either by the user or by the DOS or report
            // completion handler.
            this.wndPrintFile.ShowDialog();
        }
        /// <summary>
        /// Clears the grid and requests fresh data for the current option.
        /// </summary>
        private void btnRfrsh_Click(object sender, BasicButtonArgs e)
        {
            this.grConBranchwise.ItemsSource = null;
            IsLoading = true;
            this.loWebServ = ServiceFactory.CreateQuanevoDataClient();
            if (this.tcOption.Equals("brClientBrok2812"))
            {
                this.loWebServ.getBranchwiseExpenseCompleted += new EventHandler<FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs>(loWebServ_getBranchwiseExpenseCompleted);
                // Exchange breakup and commodity delivery use a fixed request: index 0, subindex
                // 1, backend "Oracle" and empty filters, with the date range, option code and
                // selected year.
                this.loWebServ.getBranchwiseExpenseAsync(ddpdtStart.DateTime, ddpdtEndTo.DateTime, 0, 1, 0, "Oracle", "", "", "", "", this.tcOption, PreFinancialYear);
            }
            else if (this.tcOption.Equals("brClientBrok2810"))
            {
                int index = 1;
                this.loWebServ.getBranchwiseExpenseCompleted += new EventHandler<FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs>(loWebServ_getBranchwiseExpenseCompleted);
                this.loWebServ.getBranchwiseExpenseAsync(ddpdtStart.DateTime, ddpdtEndTo.DateTime, 0, index, 0, "Oracle", "", "", "", "", this.tcOption, PreFinancialYear);
            }
            else if (this.tcOption.Equals("brPersonalAd2612"))
            {
                // Firm index rule: 0 when the combo text equals the current firm number, otherwise
                // 1 with the combo text as the filter. The selected group's text is also sent.
                this.lcFirmFilter = string.Empty;
                int index;
                if (this.cbcFirm.Text == CurrentCompany.Firmnumber)
                    index = 0;
                else
                {
                    index = 1;
                    lcFirmFilter = cbcFirm.Text;
                }
                this.loWebServ.getJournalacctbifurCompleted += new EventHandler<FenraTo.QueryDataProxy.getJournalacctbifurCompletedEventArgs>(loWebServ_getJournalacctbifurCompleted);
                this.loWebServ.getJournalacctbifurAsync(ddpdtStart.DateTime, ddpdtEndTo.DateTime, index, string.Empty, lcFirmFilter, cboGroup.Text);
            }
            else
                OptionSelect("Screen");
        }
        /// <summary>
        /// Records the Excel click, then exports the grid. The history call is fire-and-forget, so
        /// the export does not wait for it.
        /// </summary>
        private void btnExcel_Click(object sender, BasicButtonArgs e)
        {
            this.mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (this.tcOption == "brPersonalAd2612")
            {
                lcMainMenu = "PersonalAddonII";
                lcMenuName = "Account Groupwise JV Breakup - Excel Click";
                lnMenuUniqueID = 2612;
            }
            else
            {
                lcMainMenu = "QuanevoData";
                lcMenuName = "Financial Details - Branch Wise Details - Excel Click";
                lnMenuUniqueID = 1510;
            }
            this.mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            this.mOptionHistory.OptionHistoryAsync(lcMainMenu, lcMenuName, lnMenuUniqueID);
            var vGridDtl = grConBranchwise;
            // Header text example: with no year chosen it becomes the title, then
            // CurrentCompany.FinancialYear, then "|Date :", the start date's display text, "  To "
            // and the end date's display text.
            this.sRepHdr = (this.tcOption.Equals("brPersonalAd2612") ? "Account Groupwise JV Breakup For F.Y. " : "Branch Expenses Bifurcation for the Financial Year :") +
                       (!string.IsNullOrWhiteSpace(this.PreFinancialYear) ? PreFinancialYear : CurrentCompany.FinancialYear) + "|Date :" + ddpdtStart.DisplayText + "  To " + ddpdtEndTo.DisplayText;
            this.lcFieldname = "CBRANCHNAME";
            this.lcColorStyle = "Cyan";
            // Exports only when ItemsSource is set; an empty but non-null list still goes to
            // ExportDataGrid.
            if (vGridDtl.ItemsSource != null)
            {
                // A non-blank return value is treated as a message for the user. The text "The
                // process cannot access the file" appears in the IOException raised for a locked
                // file, and is replaced with a shorter notice.
                lcStr = ExportToExcel.ExportDataGrid(vGridDtl, this.tcOption.Equals("brPersonalAd2612") ? "AccGrpJV.xml" : "Branchwise.xml", this.tcOption.Equals("brPersonalAd2612") ? "AccGrpJV" : "Branchwise", sRepHdr, CurrentCompany.Telnofen, this.lcFieldname, this.lcColorStyle, AppResources.XLVersion);
                if (!string.IsNullOrWhiteSpace(lcStr))
                {
                    if (lcStr.Contains("The process cannot access the file"))
                        lcStr = "File Already Open Cannot Save the File";
                    MessageHelper.Show(lcStr, "Excel");
                }
                prgrBar.Visibility = Visibility.Collapsed;
            }
            else
            {
                MessageHelper.Show("No records found for Export to Excel");
                prgrBar.Visibility = Visibility.Collapsed;
            }
        }
        #endregion
        #region Options
        /// <summary>
        /// Reads the form and sends one of three requests, chosen by UserState: "Print" goes to
        /// getDosBranchExpen, "Screen" fills the grid through getBranchwiseExpense, and anything
        /// else goes to the report service.
        /// </summary>
        public void OptionSelect(string UserState, string lcReportType = "")
        {
            try
            {
                // DisplayText is expanded with Helper.year4Dig and then parsed as dd/MM/yyyy in
                // the en-GB culture; a parse failure reaches the catch below.
                DateTime vdFromDate = DateTime.ParseExact(Helper.year4Dig(ddpdtStart.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime vdUptoDate = DateTime.ParseExact(Helper.year4Dig(ddpdtEndTo.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                int index = 0;
                int subindex = 1;
                int groupindex = 0;
                // Convert.ToInt16 throws OverflowException above 32767 copies, and that too
                // reaches the catch.
                int Copies = System.Convert.ToInt16(spnCopies.Value);
                this.ctxtDosFile = ctxtFilename.Text;
                tcMainString = string.Empty;
                tcSubString = string.Empty;
                tcDbfalias = string.Empty;
                lcFirmFilter = string.Empty;
                // Same firm rule as the refresh path: index 0 when the current firm is shown,
                // otherwise 1 with the firm text as the filter.
                if (this.cbcFirm.Text == CurrentCompany.Firmnumber)
                {
                    index = 0;
                }
                else
                {
                    index = 1;
                    lcFirmFilter = cbcFirm.Text;
                }
                this.ControlEnable(false);
                // The year combo's text overrides any earlier PreFinancialYear and goes into every
                // request below.
                this.PreFinancialYear = cboFinyear.Text;
                this.loWebServ = ServiceFactory.CreateQuanevoDataClient();
                if (UserState == "Print")
                {
                    biBranch.IsBusy = true;
                    loWebServ.getDosBranchExpenCompleted += new EventHandler<FenraTo.QueryDataProxy.getDosBranchExpenCompletedEventArgs>(loWebServ_getDosBranchExpenCompleted);
                    // lcReportType carries the output kind from OkClick (Print, File or Preview),
                    // and UserState is passed through as well.
                    loWebServ.getDosBranchExpenAsync(vdFromDate, vdUptoDate, index, subindex, groupindex, CurrentCompany.BackEnd, this.tcDbfalias, this.tcMainString, tcSubString, lcFirmFilter, ctxtDosFile, Copies, CurrentCompany.Telnofen, CurrentCompany.CRUNDATE, CurrentCompany.CRUNTIME, lcReportType, this.PreFinancialYear, UserState);
                }
                else
                {
                    if (UserState == "Screen")
                    {
                        IsLoading = true;
                        loWebServ.getBranchwiseExpenseCompleted += new EventHandler<FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs>(loWebServ_getBranchwiseExpenseCompleted);
                        loWebServ.getBranchwiseExpenseAsync(vdFromDate, vdUptoDate, index, subindex, groupindex, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString, lcFirmFilter, "", this.PreFinancialYear);
                    }
                    else
                    {
                        biBranch.IsBusy = true;
                        loRptSrv = ServiceFactory.CreateMyReportsClient();
                        loRptSrv.getBranchwiseExpenseCompleted += new EventHandler<FenraTo.ReportDataProxy.getBranchwiseExpenseCompletedEventArgs>(loRptSrv_getBranchwiseExpenseCompleted);
                        // This call is the same as the Screen request but goes to the report
                        // proxy, whose handler downloads a file and builds a report.
                        loRptSrv.getBranchwiseExpenseAsync(vdFromDate, vdUptoDate, index, subindex, groupindex, CurrentCompany.BackEnd, tcDbfalias, tcMainString, tcSubString, lcFirmFilter, "", this.PreFinancialYear);
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
                this.biBranch.IsBusy = false;
            }
        }
        #endregion
        #region Control Events
        /// <summary>
        /// With the checkbox ticked every firm is selected and the combo is locked; unticking
        /// unlocks it and selects the first firm.
        /// </summary>
        private void chkFirm_Checked(object sender, RoutedEventArgs e)
        {
            this.cbcFirm.IsEnabled = false;
            this.cbcFirm.SelectAllItems();
        }
        private void chkFirm_Unchecked(object sender, RoutedEventArgs e)
        {
            this.cbcFirm.IsEnabled = true;
            this.cbcFirm.SelectedIndex = 0;
        }
        /// <summary>
        /// The space key toggles the firm combo's popup; errors are only logged.
        /// </summary>
        private void cbcFirm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (this.cbcFirm.IsPopupOpen)
                    {
                        this.cbcFirm.ClosePopup();
                    }
                    else
                    {
                        this.cbcFirm.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The space key toggles the output combo's popup. On error the combo is also made
        /// editable.
        /// </summary>
        private void cboOutPut_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.Key == Key.Space)
                {
                    if (this.cboOutPut.IsPopupOpen)
                    {
                        this.cboOutPut.ClosePopup();
                    }
                    else
                    {
                        this.cboOutPut.ShowPopup();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                this.cboOutPut.IsReadOnly = false;
            }
        }
        /// <summary>
        /// Only the second output choice (File) enables the copies spinner and lets the file name
        /// be edited; the other three disable copies and make the name read-only. Any other index
        /// changes nothing.
        /// </summary>
        private void cboOutPut_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (this.cboOutPut.SelectedIndex == 0 || this.cboOutPut.SelectedIndex == 1 || this.cboOutPut.SelectedIndex == 2 || this.cboOutPut.SelectedIndex == 3)
                {
                    if (this.cboOutPut.SelectedIndex == 1)
                    {
                        this.lblNoOfCopies.IsEnabled = true;
                        this.spnCopies.IsEnabled = true;
                        this.ctxtFilename.IsReadOnly = false;
                    }
                    else
                    {
                        this.lblNoOfCopies.IsEnabled = false;
                        this.spnCopies.IsEnabled = false;
                        this.ctxtFilename.IsReadOnly = true;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Focus is deferred until the dialog has opened, so the output combo can take it.
        /// </summary>
        private void BranchwiseFile_Opened(object sender, EventArgs e)
        {
            this.DelayedExecute(() => { this.cboOutPut.Focus(); });
        }
        #endregion
        #region GridEvents
        /// <summary>
        /// Opens the journal entry behind a row, only in the journal breakup view and only when the
        /// company profile allows zooming.
        /// </summary>
        private void grVwBranchwiseView_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (!this.tcOption.Equals("brPersonalAd2612"))
                return;
            if (!CurrentCompany.AllowZooming)
            {
                MessageHelper.Show("Zooming has been disabled in profile setting");
                return;
            }
            if (!this.grConBranchwise.IsValidRowHandle(grVwBranchwiseView.FocusedRowHandle))
                return;
            object instance = this.grConBranchwise.SelectedItem;
            // Rows are ExpandoObjects, which enumerate as key/value pairs; the value of the first
            // member is used as the transaction ID.
            object lcTrnsID = ((ExpandoObject)instance).FirstOrDefault().Value;
            // The entry form opens as a tab titled from this control's TitleHint.
            this.objCashBankJVForm = new JVManualEntry(System.Convert.ToString(lcTrnsID), System.Convert.ToInt32(0), "");
            objCashBankJVForm.Width = 1300;
            this.AddTabItem(objCashBankJVForm, string.Format("{0} - Cash/Bank JV View", this.TitleHint));
        }
        #endregion
        #region Service Events
        /// <summary>
        /// The history call's result is not used; the handler only detaches itself.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            this.mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }
        /// <summary>
        /// Fills the journal breakup grid from two lists: lo[0] holds column captions and lo[1]
        /// holds rows as dictionaries.
        /// </summary>
        private void loWebServ_getJournalacctbifurCompleted(object sender, FenraTo.QueryDataProxy.getJournalacctbifurCompletedEventArgs e)
        {
            this.loWebServ.getJournalacctbifurCompleted -= new EventHandler<FenraTo.QueryDataProxy.getJournalacctbifurCompletedEventArgs>(loWebServ_getJournalacctbifurCompleted);
           
            IsLoading = false;
            lo = null;
            // Both checks must pass: ErrorHandle on the transport error, then decompression into
            // lo. Only a failure takes the else branch and disables the information button. An
            // empty row list leaves the grid and button as they were.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
            {
                var baseHead = DeCompressor.Execute<List<string>>(lo[0].ListItem);
                var baseData = DeCompressor.Execute<List<Dictionary<string, object>>>(lo[1].ListItem);
                if (baseData.Count > 0)
                {
                    BtnBasic.EnableButton(ButtonType.Information, true);
                    grConBranchwise.TotalSummary.Clear();
                    grConBranchwise.GroupSummary.Clear();
                    // Columns are generated from the dictionary keys; RemoveOld drops columns left
                    // from an earlier load.
                    grConBranchwise.AutoGenerateColumns = DevExpress.Xpf.Grid.AutoGenerateColumnsMode.RemoveOld;
                    grConBranchwise.ItemsSource = baseData.Expando();

                    obText.Mask = "n2";
                    obText.MaskType = DevExpress.Xpf.Editors.MaskType.Numeric;
                    obText.MaskUseAsDisplayFormat = true;
                    // Captions are matched by position, so baseHead needs at least one entry per
                    // generated column. Fields whose names start with "N" get the n2 mask and one
                    // summary item, added to both the total and group summaries.
                    for (int i = 0; i < grConBranchwise.Columns.Count; i++)
                    {
                        grConBranchwise.Columns[i].Header = baseHead[i];
                        if (grConBranchwise.Columns[i].FieldName.StartsWith("N"))
                        {
                            grConBranchwise.Columns[i].EditSettings = obText;
                            lcSumItem = new DevExpress.Xpf.Grid.GridSummaryItem();
                            lcSumItem.SummaryType = DevExpress.Data.SummaryItemType.Sum;
                            lcSumItem.DisplayFormat = "N2";
                            lcSumItem.FieldName = grConBranchwise.Columns[i].FieldName;
                            lcSumItem.ShowInColumn = grConBranchwise.Columns[i].FieldName;
                            grConBranchwise.TotalSummary.Add(lcSumItem);
                            grConBranchwise.GroupSummary.Add(lcSumItem);
                        }
                    }
                    grConBranchwise.Focus();
                    grConBranchwise.CurrentColumn = grConBranchwise.Columns[0];
                }
            }
            else
                BtnBasic.EnableButton(ButtonType.Information, false);
        }
        /// <summary>
        /// Fills the firm, group and year combos from the three lists in the initial reply, and
        /// selects the current firm and financial year.
        /// </summary>
        private void loWebServ_getExpenDetailsCompleted(object sender, FenraTo.QueryDataProxy.getExpenDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            mList = null;
            this.loWebServ.getExpenDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getExpenDetailsCompletedEventArgs>(loWebServ_getExpenDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out mList))
            {
                cbcFirm.ItemsSource = DeCompressor.Execute<List<GetFirmMaster>>(mList[0].ListItem);
                cbcFirm.DisplayMember = "CUSERFIRMCODE";
                cbcFirm.ValueMember = "CFIRMNAME";
                cboGroup.ItemsSource = DeCompressor.Execute<List<getBranchwiseExpense>>(mList[1].ListItem);
                cboGroup.SelectedIndex = 0;
                this.lstcboFirmSelection = (List<GetFirmMaster>)this.cbcFirm.ItemsSource;
                // The loop does not stop at the first match, so if several firms match
                // CurrentCompany.Firmnumber the last one is selected.
                for (int lnCtr = 0; lnCtr <= lstcboFirmSelection.Count - 1; lnCtr++)
                {
                    if (lstcboFirmSelection[lnCtr].CUSERFIRMCODE.ToString() == CurrentCompany.Firmnumber)
                    {
                        this.cbcFirm.SelectedIndex = lnCtr;
                    }
                }
                cbcFirm.Focus();
                lstcboFirmSelection = null;
                listFinyear = DeCompressor.Execute<List<GetSetupParameters>>(mList[2].ListItem);
                // loFnYear[0] requires the service's year list to contain
                // CurrentCompany.FinancialYear; otherwise the indexer throws.
                List<GetSetupParameters> loFnYear = listFinyear.Where(p => (p.CFaYear == CurrentCompany.FinancialYear)).ToList();
                this.cboFinyear.ItemsSource = listFinyear;
                this.cboFinyear.SelectedItem = loFnYear[0].CFaYear;
                cboFinyear.EditValue = CurrentCompany.FinancialYear;
            }
        }
        /// <summary>
        /// Finishes the DOS-style output: unlocks the form, closes the dialog, and on success hands
        /// the zip to PrintFactory.
        /// </summary>
        private void loWebServ_getDosBranchExpenCompleted(object sender, FenraTo.QueryDataProxy.getDosBranchExpenCompletedEventArgs e)
        {
            try
            {
                this.loWebServ.getDosBranchExpenCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosBranchExpenCompletedEventArgs>(loWebServ_getDosBranchExpenCompleted);
                this.ControlEnable(true);
                this.biBranch.IsBusy = false;
                this.wndPrintFile.Close();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    // Output code from the combo text: "Print" gives 1, "File" gives 2 and "Dos
                    // Preview" gives 4; any other text leaves 0.
                    int lnPrinterOP = 0;
                    if (this.cboOutPut.Text == "Print")
                    {
                        lnPrinterOP = 1;
                    }
                    else if (this.cboOutPut.Text == "File")
                    {
                        lnPrinterOP = 2;
                    }
                    else if (this.cboOutPut.Text == "Dos Preview")
                    {
                        lnPrinterOP = 4;
                    }
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, lnPrinterOP);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Puts a getBranchwiseExpense reply on screen; which container index is read depends on
        /// tcOption.
        /// </summary>
        private void loWebServ_getBranchwiseExpenseCompleted(object sender, FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs e)
        {
            try
            {
                this.loWebServ.getBranchwiseExpenseCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs>(loWebServ_getBranchwiseExpenseCompleted);
                IsLoading = false;
                this.ControlEnable(true);
                lo = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, e.Error, out lo))
                {
                    if (this.tcOption.Equals("brClientBrok2812"))
                    {
                        List<getTurnoverBreakup> loBroBreakup = new List<getTurnoverBreakup>();
                        List<getTurnoverBreakup> loBroSmBreakup = new List<getTurnoverBreakup>();
                        // Exchange breakup: containers 3 and 4 feed the two breakup grids.
                        loBroBreakup = DeCompressor.Execute<List<getTurnoverBreakup>>(lo[3].ListItem);
                        loBroSmBreakup = DeCompressor.Execute<List<getTurnoverBreakup>>(lo[4].ListItem);
                        gridexchargebrkup1.ItemsSource = loBroBreakup;
                        gridexchargebrkup2.ItemsSource = loBroSmBreakup;
                    }
                    else if (this.tcOption.Equals("brClientBrok2810"))
                    {
                        List<getCommodityDelivery> loCom = new List<getCommodityDelivery>();
                        // Commodity delivery: container 2 feeds the main grid.
                        loCom = DeCompressor.Execute<List<getCommodityDelivery>>(lo[2].ListItem);
                        grConBranchwise.ItemsSource = loCom;
                    }
                    else
                    {
                        this.loSum = new List<getBranchwiseExpense>(); 
                        // Branch expense: container 0 holds the rows and container 1 holds the
                        // account names for the placeholder headers.
                        this.grConBranchwise.ItemsSource = DeCompressor.Execute<List<getBranchwiseExpense>>(lo[0].ListItem);
                        this.loHeader = DeCompressor.Execute<List<getBranchwiseExpense>>(lo[1].ListItem);
                        if (this.loHeader.Count > 0)
                        { 
                            // The name at index i-2 renames column i, and i never exceeds 102.
                            // Example: three names rename columns 2, 3 and 4, which are dbl1 to
                            // dbl3.
                            for (int i = 2; i <= this.loHeader.Count + 1; i++)
                            { 
                                if (i <= 102)
                                {
                                    this.grConBranchwise.Columns[i].Header = loHeader[i - 2].ACCTNAME;
                                }
                            }
                        }
                        // Container 0 is decompressed again into a separate list for the total.
                        // Example: NTOTEXP values 1200.5 and 300 give 1500.5, formatted "n2" with
                        // the current culture's separators.
                        this.loSum = DeCompressor.Execute<List<getBranchwiseExpense>>(lo[0].ListItem); 
                        this.txtFinance.Content = this.loSum.Sum(item => item.NTOTEXP).ToString("n2");
                        // An optional sixth container renames columns from index 105 (dbl101)
                        // onward; names past the last column are skipped.
                        if (lo != null && lo.Count > 5)
                        {
                            var acctl = DeCompressor.Execute<List<getBranchwiseExpense>>(lo[5].ListItem);
                            if (acctl != null && acctl.Count > 0)
                            {
                                int colNo = 105;
                                foreach (var item in acctl)
                                {
                                    try
                                    {
                                        if (colNo < this.grConBranchwise.Columns.Count)
                                            grConBranchwise.Columns[colNo].Header = item.ACCTNAME;
                                        colNo++;
                                    }
                                    catch (Exception)
                                    {
                                    }
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Finishes the report-service preview: unlocks the form, closes the dialog, downloads and
        /// unpacks the data file, then builds the branch expense report.
        /// </summary>
        private void loRptSrv_getBranchwiseExpenseCompleted(object sender, FenraTo.ReportDataProxy.getBranchwiseExpenseCompletedEventArgs e)
        {
            try
            {
                this.loRptSrv.getBranchwiseExpenseCompleted -= new EventHandler<FenraTo.ReportDataProxy.getBranchwiseExpenseCompletedEventArgs>(loRptSrv_getBranchwiseExpenseCompleted);
                this.biBranch.IsBusy = false;
                this.ControlEnable(true);
                this.wndPrintFile.Close();
                lo = null;
                if (e.Error != null)
                    MessageHelper.Show(e.Error);
                else
                {
                    // Example: a ZipName of "abc.txt" becomes "abc", so "abc.xml" is downloaded.
                    var vZipName = e.Result.ZipName.Replace(".txt", "");
                    if (!string.IsNullOrWhiteSpace(vZipName))
                    {
                        clsZipFile vZipFile = loRptSrv.DownloadFile(vZipName + ".xml");
                        if (vZipFile != null)
                        {
                            DeCompressor.UnZipFile(vZipFile, ".xml", false);
                            // The unpacked file is renamed from the zip name with ".zip" to
                            // "<name>.xml" in the download folder. File.Move throws if the target
                            // already exists, the outer catch logs it, and then no report is
                            // shown.
                            File.Move(bllBase.getDownloadPath() + vZipFile.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + vZipName + ".xml");
                        }
                    } 

                    var branchExpn = new SolvoRa.Report.Report.QueryData.FinancialDetails.BranchwiseExpn();
                    branchExpn.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                    branchExpn.Parameters["lcFinancialYear"].Value = !string.IsNullOrWhiteSpace(this.PreFinancialYear) ? PreFinancialYear : CurrentCompany.FinancialYear;
                    branchExpn.Parameters["CompanyAdd1"].Value = CurrentCompany.address1.Trim();
                    branchExpn.Parameters["CompanyAdd2"].Value = CurrentCompany.address2.Trim(); 
                    // Passed as one comma-joined string: file name, run date, run time.
                    branchExpn.Parameters["lcFileName"].Value = string.Format("{0}", vZipName) + "," + CurrentCompany.CRUNDATE + "," + CurrentCompany.CRUNTIME;
                    new ReportModel(branchExpn, this);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Misc Events
        /// <summary>
        /// Moves the date range to the chosen financial year and stores that year for later
        /// requests. A text not found in listFinyear makes loFnYear[0] throw.
        /// </summary>
        private void cboFinyear_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(this.cboFinyear.Text))
            {
                var loFnYear = listFinyear.Where(p => p.CFaYear.Equals(this.cboFinyear.Text)).ToList();
                this.PreFinancialYear = this.cboFinyear.Text;
                this.ddpdtStart.DateTime = loFnYear[0].DFinancialStartDate;
                this.ddpdtEndTo.DateTime = loFnYear[0].DFinancialEndDate;
            }
        }
        #endregion

        #region Other Members
        /// <summary>
        /// Returns the tab title for the option. The two options whose title is set here also
        /// rename the first tab of TabControl; the other options leave the tab headers alone.
        /// </summary>
        public string GetTitle()
        {
            if (this.tcOption.Equals("brPersonalAd2612"))
            {
                ((DevExpress.Xpf.Core.DXTabItem)this.TabControl.Items[0]).Header = "Account Groupwise JV Breakup";
                return "Account Groupwise JV Breakup";
            }
            else if (this.tcOption.Equals("brClientBrok2810"))
            {
                ((DevExpress.Xpf.Core.DXTabItem)this.TabControl.Items[0]).Header = "Commodity Delivery";
                return "Commodity Delivery";
            }
            else if (this.tcOption.Equals("brClientBrok2812"))
            {
                return "Exchange Charges Breakup";
            }
            else
                return "Branch Expenses Bifurcation";
        }
        /// <summary>
        /// The firm combo gets the first focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.cbcFirm; }
        }
        /// <summary>
        /// Aborts the three clients and detaches their handlers so a late reply cannot reach
        /// controls released below. It then unhooks the UI events and nulls the strings, lists,
        /// combos, grids and layout items; after this, any member that touches them throws
        /// NullReferenceException.
        /// </summary>
        public void Dispose()
        {
            if (loWebServ != null)
            {
                loWebServ.Abort();
                loWebServ.getBranchwiseExpenseCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBranchwiseExpenseCompletedEventArgs>(loWebServ_getBranchwiseExpenseCompleted);
                loWebServ.getExpenDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getExpenDetailsCompletedEventArgs>(loWebServ_getExpenDetailsCompleted);
                loWebServ.getDosBranchExpenCompleted -= new EventHandler<FenraTo.QueryDataProxy.getDosBranchExpenCompletedEventArgs>(loWebServ_getDosBranchExpenCompleted);
                loWebServ.getJournalacctbifurCompleted -= new EventHandler<FenraTo.QueryDataProxy.getJournalacctbifurCompletedEventArgs>(loWebServ_getJournalacctbifurCompleted);
                loWebServ = null;
            }
            if (loRptSrv != null)
            {
                loRptSrv.Abort();
                loRptSrv.getBranchwiseExpenseCompleted -= new EventHandler<FenraTo.ReportDataProxy.getBranchwiseExpenseCompletedEventArgs>(loRptSrv_getBranchwiseExpenseCompleted);
                loRptSrv = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }
            this.cbcFirm.KeyDown -= new KeyEventHandler(this.cbcFirm_KeyDown);
            this.cboOutPut.KeyDown -= new KeyEventHandler(this.cboOutPut_KeyDown);
            this.cboOutPut.SelectedIndexChanged -= new RoutedEventHandler(this.cboOutPut_SelectedIndexChanged);
            this.BranchwiseFile.Opened -= new EventHandler(this.BranchwiseFile_Opened);
            this.cboFinyear.SelectedIndexChanged -= new RoutedEventHandler(this.cboFinyear_SelectedIndexChanged);
            this.grVwBranchwiseView.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.grVwBranchwiseView_RowDoubleClick);
            tcOption = lcFieldHeader = lnColumnWidth = lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = lcFirmFilter = sRepHdr = lcFieldname = lcColorStyle = lcStr = ctxtDosFile = tcMainString = tcSubString = tcDbfalias = lcMainMenu = lcMenuName = null;
            // In these one-line statements only Clear is guarded by the if; the assignment to null
            // runs every time.
            if (lstShortcutInfo != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (Ecode != null) Ecode.Clear(); Ecode = null;
            if (lo != null) lo.Clear(); lo = null;
            if (this.mList != null) mList.Clear(); mList = null;
            if (lstcboFirmSelection != null) lstShortcutInfo.Clear(); lstShortcutInfo = null;
            if (loSum != null) loSum.Clear(); loSum = null;
            if (loHeader != null) loHeader.Clear(); loHeader = null;
            if (cbcFirm != null)
            {
                cbcFirm.DataContext = null;
                cbcFirm.ItemsSource = null;
                cbcFirm.DisplayMember = null;
                cbcFirm.ValueMember = null;
            }
            cbcFirm = null;
            if (cboGroup != null)
            {
                cboGroup.DataContext = null;
                cboGroup.ItemsSource = null;
                cboGroup.DisplayMember = null;
                cboGroup.ValueMember = null;
            }
            cboGroup = null;
            if (cboOutPut != null)
            {
                cboOutPut.DataContext = null;
                cboOutPut.ItemsSource = null;
                cboOutPut.DisplayMember = null;
                cboOutPut.ValueMember = null;
            }
            cboOutPut = null;
            // Clears the columns and data SearchBox generated into grConBranchwise, through its
            // GridControl property.
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            grdColumnGenerate = null;
            if (grConBranchwise != null)
            {
                grConBranchwise.DataContext = null;
                grConBranchwise.TotalSummary.Clear();
                grConBranchwise.GroupSummary.Clear();
                grConBranchwise.ItemsSource = null;
                grConBranchwise.Columns.Clear();
            }
            grConBranchwise = null;
            grVwBranchwiseView = null;
            if (obText != null) obText = null;
            if (lcSumItem != null) lcSumItem = null;
            lblFirm.Label = null; lblFirm = null;
            lbldtfrom.Label = null; lbldtfrom = null;
            lbldtTo.Label = null; lbldtTo = null;
            lblGroupCode.Label = null; lblGroupCode = null;
            lytCrocin.Label = null; lytCrocin = null;
            lblOutPut.Label = null; lblOutPut = null;
            lblFilename.Label = null; lblFilename = null;
            lblNoOfCopies.Label = null; lblNoOfCopies = null;
            lytDate.HeaderTemplate = null; lytDate.Children.Clear(); lytDate = null;
            lytGrid.HeaderTemplate = null; lytGrid.Children.Clear(); lytGrid = null;
            grpBranch.HeaderTemplate = null; grpBranch.Children.Clear(); grpBranch = null;
            lytFin.HeaderTemplate = null; lytFin.Children.Clear(); lytFin = null;
            if (ddpdtStart != null) ddpdtStart = null;
            if (ddpdtEndTo != null) ddpdtEndTo = null;
            BtnBasic = null; _CurrActionControl = null;
            txtFinance.Header = null; txtFinance.Content = null; txtFinance = null;
            prgrBar = null;
            txtOpt.Text = null; txtOpt = null;
            biBranch.Content = null; biBranch = null;
            ctxtFilename.Text = null; ctxtFilename = null;
            spnCopies = null; navCrudOK = null; _CurrActionControl1 = null;
            BranchwiseFile.Content = null; BranchwiseFile = null;
            this.Resources["HeaderFirmTemplate"] = null;
            lyoutCtrl_SCR.DataContext = null; lyoutCtrl_SCR.Children.Clear(); lyoutCtrl_SCR = null;
            // Both breakup grids are emptied of summaries, data and columns before their views and
            // references are dropped.
            if (gridexchargebrkup1 != null)
            {
                gridexchargebrkup1.DataContext = null;
                gridexchargebrkup1.TotalSummary.Clear();
                gridexchargebrkup1.GroupSummary.Clear();
                gridexchargebrkup1.ItemsSource = null;
                gridexchargebrkup1.Columns.Clear();
            }
            dgvexchargebrkup1 = null;
            gridexchargebrkup1 = null;
            if (gridexchargebrkup2 != null)
            {
                gridexchargebrkup2.DataContext = null;
                gridexchargebrkup2.TotalSummary.Clear();
                gridexchargebrkup2.GroupSummary.Clear();
                gridexchargebrkup2.ItemsSource = null;
                gridexchargebrkup2.Columns.Clear();
            }
            layoutItemfinyear = null;
            if (cboFinyear != null)
            {
                cboFinyear.DataContext = null;
                cboFinyear.ItemsSource = null;
                cboFinyear.DisplayMember = null;
                cboFinyear.ValueMember = null;
                cboFinyear = null;               
            }
            listFinyear = null;
            PreFinancialYear = null;
            dgvexchargebrkup2 = null;
            gridexchargebrkup2 = null;
            lygrpBrDetails = null;
            lytexchargebrkup = null;
            myTabControl = null;
            tabDefault1 = null;
            tabDefault2 = null;
        }
        #endregion
    }
}
