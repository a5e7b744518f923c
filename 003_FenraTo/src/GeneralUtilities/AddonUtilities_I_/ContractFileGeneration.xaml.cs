/*
 * Drives a WPF screen that generates contract files for chosen clients and exchange settlements
 * over a date range, then downloads the results. The constructor fills the option lists and asks
 * the utility service for settlements. Refresh loads clients for the dates, Import ticks clients
 * listed in a CSV, and the exchange popup and criteria box rebuild the selected settlements.
 * Export validates, reads the option flags through SelectCriteria, then calls CreateContract
 * (leading to per-client PDFs, zipping and download) or getDerivativeContract (leading to a duplex
 * final PDF with pushed status updates). Every status callback shares the send-status rows held in
 * mlist.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Xml.Linq;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.IO;
using System.Windows.Input;
using FenraTo.UtilityServiceProxy;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using AppControls;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using Microsoft.Win32;
using FenraTo.ReportDataProxy;
using FenraTo.MainReportProxy;
using FenraTo.DuplexProxy;

namespace FenraTo.GeneralUtilities.AddonUtilities_I_
{
    public partial class ContractFileGeneration : BaseControl, IBaseControl
    {
        #region Decalaration

        List<EmailLogGrid> mbf = null;
        /// <summary>
        /// Rows of the send-status grid. InitialiseChartGrid or InitialiseChartGridDer fills it at
        /// the start of a run. The PDF status callbacks then change CSENDSTATUS and file details on
        /// these same objects and pass the list back to DuplexExpStatus.StatusUpdate.
        /// </summary>
        private List<EmailLogGrid> mlist
        {
            get { return mbf; }
            set { mbf = value; }
        }
        /// <summary>
        /// Replaced with a fresh client from ServiceFactory before each utility call, so it always
        /// holds the most recent one. Completion handlers that detach themselves do so from
        /// whatever client the field holds at that moment, and Dispose aborts that client.
        /// </summary>
        UtilityServiceClient mClient = null;
        /// <summary>
        /// Report-data client used for the entire-PDF request and for zipping the generated files.
        /// </summary>
        MyServiceClient mRepClient = null;
        /// <summary>
        /// Progress client for per-client PDF generation on the "PDF" output route. Progress itself
        /// arrives through the static ServiceFactory.PdfGeneratedCountReceived event, not through
        /// this object.
        /// </summary>
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        MainReportsServiceClient proxy = null;
        /// <summary>
        /// Duplex client that produces the final derivatives PDF. Per-client progress for that
        /// route arrives through ServiceFactoryDuplex.PdfStatusReceived.
        /// </summary>
        DuplexServiceClient loWebSrv = null;
        App app = (App)Application.Current;
        DownloadEngine DownloadEngine = null;
        Microsoft.Win32.OpenFileDialog diag = null;
        SaveFileDialog fileDialog = null;
        /// <summary>
        /// Every settlement returned for the firm. NSelect on each entry is the tick state of the
        /// exchange popup and the source for both lstFinalSettle and lstBookDet.
        /// </summary>
        List<getSettlementMaster> lstSettlement = new List<getSettlementMaster>();
        /// <summary>
        /// Working settlement selection. It starts null and is rebuilt from the ticks when the
        /// exchange popup closes or the criteria box loses focus. The getDerSett reply for the
        /// dates then replaces it. Export refuses to run while it is null or empty.
        /// </summary>
        List<getSettlementMaster> lstFinalSettle = null;
        List<getSettlementMaster> lstCALTATRASettle = null;
        /// <summary>
        /// Settlements ticked when the exchange popup last closed. CreateContract sends this list,
        /// not lstFinalSettle, to GenerateContract.
        /// </summary>
        List<getSettlementMaster> lstBookDet = new List<getSettlementMaster>();
        /// <summary>
        /// Selection criteria offered in cboSelectionCriteria. OtherCriteria relies on the fixed
        /// positions of the first fifteen entries when pre-selecting.
        /// </summary>
        List<GetMarRiskMonitor> SelCri = new List<GetMarRiskMonitor>();
        /// <summary>
        /// All clients loaded by Refresh for the date range. The grid is bound to this list, so
        /// NSelect on each entry is the client tick state used by Export, Import and the select-all
        /// handlers.
        /// </summary>
        List<ContractFileGenerationSc> lstClient = new List<ContractFileGenerationSc>();
        List<ContractFileGenerationSc> lstFinalClient = null;
        List<ContractFileGenerationSc> lstDate = new List<ContractFileGenerationSc>();
        List<string> liststr = new List<string>();
        List<DuplexStatus> DupStatus = new List<DuplexStatus>();
        List<DuplexExchangeStatus> DupExchStatus = new List<DuplexExchangeStatus>();
        List<ContractFileGenerationSc> dupStatus1 = new List<ContractFileGenerationSc>();
        List<tbllds> lstShortcutInfo = null;
        List<ContractFileGenerationSc> temp = null;
        List<ContractFileGenerationSc> lstImportedClient = null;
        List<EmailLogGrid> lstEmailLogGrid = null;
        List<tblld> lstSlctOutput = null;
        List<tblld> lstCntrctNmg = null;
        List<ContractFileGenerationSc> loCntrctLst = null;
        List<ListContainer> lstStlemntMstr = null;
        List<string> lstFilePaths = null;
        List<string> Parameter = null;
        List<getContractClientMaster> loCntrctMast = null;
        bool _IsPageLoaded = false;
        bool selAllClient = true;
        bool selAllExch = true;
        /// <summary>
        /// Result of GetCommodity; 0 and 1 are the values the code tests. It is still 0 when the
        /// constructor runs GridSetup, so the File Name column is not added at that point.
        /// </summary>
        int lnCommodity = 0;
        int dateCount = 0;
        int asyncCount = 0;
        /// <summary>
        /// The tn flags from here to tnOnlyEConfirm are 0/1 copies of criteria ticks.
        /// SelectCriteria refreshes them at each Export, and CreateContract, getDerivativeContract,
        /// InitialiseChartGrid and the status handlers read them.
        /// </summary>
        int tnIgnoreinstitution = 0;
        int tnIgnoresubbroker = 0;
        int tnPrintbouncedcontract = 0;
        int tnOnlyfailures = 0;
        int tnIgnoreeconfirm = 0;
        int tnIgnoreFamily = 0;
        int tnOnlyEConfirm = 0;
        /// <summary>
        /// Set to 1 when GetCommodity returns 0. It is written into every report string that
        /// ReportStringGeneration builds.
        /// </summary>
        int tnMergecontract = 0;
        /// <summary>
        /// Chooses the status-grid sort in InitialiseChartGrid: 1 orders by client code, 0 by
        /// client name. A non-empty GenerateContract reply sets it to 1.
        /// </summary>
        int tnSortByCode = 0;
        int tnMutualFundContract = 0;
        /// <summary>
        /// Extra path returned by GenerateContract. It is kept in a field because CreateZip reads
        /// it later, after the PDF callbacks, and adds it when Only E-Confirm Flag is set.
        /// </summary>
        string datPath = string.Empty;
        /// <summary>
        /// Last report string built by ReportStringGeneration. getDerivativeContract builds one per
        /// settlement in a loop, so this holds the final settlement's string when it is sent to the
        /// duplex final-PDF call.
        /// </summary>
        string lcGlobalReportName = string.Empty;
        string tcDigitalprovider = string.Empty;
        string tcreportLoc = string.Empty;
        string textLine = string.Empty;
        string ReportLocation = string.Empty;
        string vXmlFileName = string.Empty;
        string criteria = string.Empty;
        string tcJustFileName = string.Empty;
        string tcFileName = string.Empty;
        string lcExchCnt = string.Empty;
        string lcFinanceBalFilePath = string.Empty;
        string FileName = string.Empty;
        string tcClientfilter = string.Empty;
        string tcScripfilter = string.Empty;
        string orCond = string.Empty;
        string tcCliinstfilter = string.Empty;
        string ReportName = string.Empty;
        string tcFirmnumber = string.Empty;
        string tcTelnoFen = string.Empty;
        string tcFinancialYear = string.Empty;
        string tcOfficeAddress = string.Empty;
        string tcTeleFaxNo = string.Empty;
        string tcWebsite = string.Empty;
        string tcEmailId = string.Empty;
        string tcDealingOfficeAddress = string.Empty;
        string tcPlace = string.Empty;
        string tcReportName = string.Empty;
        string tcRptNameStr = string.Empty;
        string tcContractNaming = string.Empty;
        string tcOutputType = string.Empty;
        string lcGSTCont = string.Empty;
        string OptionName = string.Empty;
        string lcAlternateColor = string.Empty;
        string tcSpecialMessage = string.Empty;
        #endregion

        #region Constructor and Constants
        /// <summary>
        /// InitializeComponent must come first so the named controls exist. ActionFunction wires
        /// the toolbar, GridSetup and OtherCriteria prepare the grid and combos, and getSettlement
        /// starts the only asynchronous load. The company start and end dates are strings parsed
        /// strictly as dd/MM/yyyy, so any other layout throws FormatException while the control is
        /// being built.
        /// </summary>
        public ContractFileGeneration()
        {
            this.InitializeComponent();
            _CurrActionControl = CRUD;
            ActionFunction();
            GridSetup();
            OtherCriteria();
            getSettlement();
            ShortCutBind();
            CRUD.EnableButton(ButtonType.Import, true);
            CRUD.EnableButton(ButtonType.Info, true);
            deStartDate.EditValue = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            deEndDate.EditValue = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }
        #endregion

        #region Actions

        /// <summary>
        /// Binds the toolbar's Import, Refresh, Export and Info buttons to this control's methods.
        /// Each of them returns true whatever happens inside.
        /// </summary>
        private void ActionFunction()
        {
            CRUD.ImportFunc = new Func<Boolean>(Import);
            CRUD.RefreshFunc = new Func<Boolean>(Refresh);
            CRUD.ExportFunc = new Func<Boolean>(Export);
            CRUD.InfoFunc = new Func<bool>(Info_Click);
        }
        private bool Info_Click()
        {
            ShowShortcutKeyInfo = true;
            return true;
        }
        /// <summary>
        /// Fills the shortcut help grid with four rows, then drops the local list. Only the Import
        /// row carries a fourth value.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data", STr4 = "CONTRACTREPORT" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }
        /// <summary>
        /// Validates dates, settlement selection and client selection in that order, stopping with
        /// a message at the first failure. It then picks CreateContract or getDerivativeContract
        /// from the commodity flag, the settlement exchanges and the criteria text.
        /// </summary>
        private Boolean Export()
        {
            liststr = new List<string>();
            // Contains is a substring test on the criteria text, a rule used throughout this
            // class. For example, "Merged Contract" also matches when only "Commodity Merged
            // Contract" is ticked.
            tnMutualFundContract = cboSelectionCriteria.Text.Contains("Mutual Fund Contract") ? 1 : 0;
            // The date is turned back into text in the current culture, and its first ten
            // characters are reparsed as dd/MM/yyyy, which drops the time part. This gives the
            // intended day only when that culture writes the date first in dd/MM/yyyy form.
            DateTime dtpBeg = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            DateTime dtpEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // Both combos must have a selected item, otherwise the cast yields null and reading
            // Str1 throws. OtherCriteria selects index 0 in each at startup.
            tcDigitalprovider = (ccboContractNaming.SelectedItem as tblld).Str1;
            tcreportLoc = (ccboSendOutput.SelectedItem as tblld).Str1;
            // Compares including time of day; a positive result means the start is after the end.
            Int32 i = DateTime.Compare(this.deStartDate.DateTime, this.deEndDate.DateTime);
            if (string.IsNullOrWhiteSpace(deStartDate.Text))
            {
                MessageHelper.Show("Transaction Start Date cannot be blank", "Transaction Start Date problem", deStartDate);
                deStartDate.Focus();
            }
            else if (string.IsNullOrWhiteSpace(deEndDate.Text))
            {
                MessageHelper.Show("Transaction Less Date cannot be blank", "Transaction End Date problem", deEndDate);
                deStartDate.Focus();
            }
            else if ((deStartDate.DateTime - DateTime.Now).Days > 0)
            {
                MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", deStartDate);
                deEndDate.Focus();
            }
            else if (i > 0)
            {
                MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", deEndDate);
                deStartDate.Focus();
            }
            else
            {
                // Only the exchange popup closing, the criteria box losing focus or the getDerSett
                // reply fill lstFinalSettle. The initial settlement load does not, so the default
                // ticks alone do not satisfy this check.
                if (lstFinalSettle == null || lstFinalSettle.Count == 0)
                {
                    MessageHelper.Show("Plese select at least one Exchange");
                }
                else
                {
                    temp = new List<ContractFileGenerationSc>();
                    if (grConAddonContract.ItemsSource != null)
                    {
                        // Every assignment of ItemsSource in this class uses lstClient, so the
                        // cast holds and temp is that same list. The filter takes ticked clients
                        // whether or not a grid filter shows them.
                        temp = (List<ContractFileGenerationSc>)grConAddonContract.ItemsSource;

                        lstFinalClient = temp.Where(p => p.NSelect.Equals(true)).ToList();

                        if (lstFinalClient == null || lstFinalClient.Count == 0)
                        {
                            MessageHelper.Show("Please select at least one client", "", grVwContractFileGeneration);
                        }
                        else
                        {
                            // Must run before either generation route, since both read the tn
                            // flags it sets.
                            SelectCriteria();
                            lstCALTATRASettle = new List<getSettlementMaster>();
                            // An all-commodity selection means every selected settlement is CALTATRA,
                            // NCDX, NMCE or ICEX. The extra check on element 0 is implied by the
                            // count match.
                            lstCALTATRASettle = lstFinalSettle.Where(p => p.EXCHCODE.Trim().Equals("CALTATRA") || p.EXCHCODE.Trim().Equals("NCDX") || p.EXCHCODE.Trim().Equals("NMCE") || p.EXCHCODE.Trim().Equals("ICEX")).ToList();
                            if (lstFinalSettle.Count() == lstCALTATRASettle.Count() && (lstFinalSettle[0].EXCHCODE == "CALTATRA" || lstFinalSettle[0].EXCHCODE == "NCDX" || lstFinalSettle[0].EXCHCODE == "NMCE" || lstFinalSettle[0].EXCHCODE == "ICEX"))
                            {
                                // Trace for the all-commodity case. With lnCommodity 1 and any
                                // text containing "Merged Contract", only CreateContract runs.
                                // With lnCommodity 0 and such text, also only CreateContract runs,
                                // because the derivative test below then fails. Text without it
                                // runs only getDerivativeContract. A value other than 0 or 1 with
                                // merged text runs neither.
                                if (lnCommodity == 1 && cboSelectionCriteria.Text.Contains("Merged Contract"))
                                {
                                    CreateContract(dtpBeg, dtpEnd, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract,
                                                        tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm);
                                }
                                else
                                {
                                    if (lnCommodity == 0 && cboSelectionCriteria.Text.Contains("Merged Contract"))
                                    {
                                        CreateContract(dtpBeg, dtpEnd, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract,
                                                       tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm);
                                    }
                                    if (lnCommodity == 1 || (cboSelectionCriteria.Text.Contains("Merged Contract") == false))
                                    {
                                        getDerivativeContract();
                                    }
                                }
                            }
                            else
                            {
                                // Mixed or non-commodity settlements. Mutual Fund Contract goes to
                                // the derivative route only when neither merged option nor Enable
                                // Clear Corp is ticked. Otherwise the first test sends any merged
                                // text to CreateContract. The second, separate test adds a
                                // CreateContract call for lnCommodity 1 with Commodity Merged
                                // Contract ticked. The else-if sends text without "Merged
                                // Contract" to getDerivativeContract.
                                if (cboSelectionCriteria.Text.Contains("Mutual Fund Contract") && !(cboSelectionCriteria.Text.Contains("Merged Contract")) && !(cboSelectionCriteria.Text.Contains("Commodity Merged Contract")) && !(cboSelectionCriteria.Text.Contains("Enable Clear Corp")))
                                {
                                    getDerivativeContract();
                                }
                                else
                                {
                                    if ((lnCommodity == 0 || lnCommodity == 1) && cboSelectionCriteria.Text.Contains("Merged Contract"))
                                    {
                                        CreateContract(dtpBeg, dtpEnd, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract,
                                                                        tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm);
                                    }
                                    if (lnCommodity == 1 && cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                                    {
                                        CreateContract(dtpBeg, dtpEnd, lstFinalSettle, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker, tnPrintbouncedcontract,
                                                       tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm);
                                    }
                                    else if ((lnCommodity == 0 || lnCommodity == 1) && (cboSelectionCriteria.Text.Contains("Merged Contract") == false))
                                    {
                                        getDerivativeContract();
                                    }
                                }
                            }
                        }
                        temp = null;
                    }
                }
            }
            // CreateContract received these values as arguments, and ReportStringGeneration reads
            // the naming combo itself. Clearing them after the calls therefore affects neither
            // route.
            tcDigitalprovider = null;
            tcreportLoc = null;
            i = 0;
            return true;
        }
        /// <summary>
        /// Ticks clients whose codes appear in the first column of a chosen CSV file. Only the
        /// extension is checked, case-insensitively. Lines are split on plain commas with no quote
        /// handling, lines with an empty first cell are skipped, and a header line is read like any
        /// other. Existing ticks are never cleared.
        /// </summary>
        private Boolean Import()
        {
            lstImportedClient = new List<ContractFileGenerationSc>();
            StreamReader streamreader = null;
            Stream s = null;
            try
            {
                diag = new Microsoft.Win32.OpenFileDialog();
                diag.Multiselect = false;
                diag.Filter = "All files (*.*)|*.*";
                if (diag.ShowDialog() == true)
                {
                    string[] columnValues;
                    // Any other extension, or cancelling the dialog, shows the format message and
                    // leaves lstImportedClient empty. The loop below then ticks nothing and simply
                    // rebinds the grid.
                    if (Path.GetExtension(diag.FileName).ToUpper() == ".CSV")
                    {
                        s = diag.OpenFile();
                        streamreader = new StreamReader(s, false);
                        textLine = streamreader.ReadLine();
                        while (textLine != null)
                        {
                            columnValues = textLine.Split(',');
                            if (columnValues[0] != String.Empty)
                            {
                                lstImportedClient.Add(new ContractFileGenerationSc { lcClientCode = Convert.ToString(columnValues[0]) });
                            }
                            textLine = streamreader.ReadLine();
                        }
                        textLine = null;
                    }
                    else
                    {
                        MessageHelper.Show("File is in an incorrect format", "", CRUD);
                    }
                }
                else
                {
                    MessageHelper.Show("File is in an incorrect format", "", CRUD);
                }
                // Matching is exact and case-sensitive, with no trimming: a file value " C01" or
                // "c01" does not tick client "C01". A code listed twice just ticks the same client
                // again. Before Refresh has loaded clients, nothing can match.
                foreach (ContractFileGenerationSc client in lstImportedClient)
                {
                    foreach (ContractFileGenerationSc _client in lstClient)
                    {
                        if (client.lcClientCode == _client.lcClientCode)
                        {
                            _client.NSelect = true;
                        }
                    }
                }
                // Clearing ItemsSource first makes the grid rebind even though the same list
                // instance is assigned again. The changed ticks are then shown, and
                // ItemsSourceChanged updates the row count.
                grConAddonContract.ItemsSource = null;
                grConAddonContract.ItemsSource = lstClient;
                lstImportedClient = null;
                streamreader = null;
                s = null;
                diag = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
            return true;
        }
        /// <summary>
        /// Reloads the client list for the chosen dates. It uses the editors' DateTime values as
        /// they are, with the same future-date and order checks as Export but no blank checks.
        /// </summary>
        private Boolean Refresh()
        {
            DateTime dtpBeg = deStartDate.DateTime;
            DateTime dtpEnd = deEndDate.DateTime;
            Int32 i = DateTime.Compare(this.deStartDate.DateTime, this.deEndDate.DateTime);
            if ((deStartDate.DateTime - DateTime.Now).Days > 0)
            {
                MessageHelper.Show("Current Transaction date cannot be greater than Today's date", "Transaction Date problem", deStartDate);
                deEndDate.Focus();
            }
            else if (i > 0)
            {
                MessageHelper.Show("Start Transaction date has to be Less than End Date", "Transaction Date problem", deEndDate);
                deStartDate.Focus();
            }
            else GetClient(dtpBeg, dtpEnd);
            i = 0;
            return true;
        }
        /// <summary>
        /// Places the status window at a fixed position and height and shows it only when it is
        /// collapsed or not visible. A window that is already shown keeps its current placement.
        /// </summary>
        private void showProgWindow()
        {
            if (wndEmailStatus.Visibility == Visibility.Collapsed || wndEmailStatus.IsVisible == false)
            {
                wndEmailStatus.Left = 450;
                wndEmailStatus.Top = 20;
                wndEmailStatus.Height = 650;
                wndEmailStatus.Show();
            }
        }
        #endregion
        #region Procedures
        /// <summary>
        /// Prepares the status grid. It hides the first five predefined columns, which must exist,
        /// then appends Client Code, Client Name, File Name (only when lnCommodity is 1 at call
        /// time) and Status. Status row objects must expose these field names for the columns to
        /// show values.
        /// </summary>
        public void GridSetup()
        {
            for (int i = 0; i < 5; i++)
            {
                DuplexExpStatus.grSendStatus.Columns[i].Visible = false;
            }
            var clientCode = new GridColumn
            {
                FieldName = "CCLIENTCODE",
                Header = "Client Code",
                Width = 100,
                AllowEditing = DevExpress.Utils.DefaultBoolean.False,
            };
            var clientName = new GridColumn
            {
                FieldName = "CCLIENTNAME",
                Header = "Client Name",
                Width = 250,
                AllowEditing = DevExpress.Utils.DefaultBoolean.False,
            };
            var fileName = new GridColumn
            {
                FieldName = "FILENAME",
                Header = "File Name",
                Width = 200,
                AllowEditing = DevExpress.Utils.DefaultBoolean.False,
            };
            var status = new GridColumn
            {
                FieldName = "CSENDSTATUS",
                Header = "Status",
                Width = 100,
                AllowEditing = DevExpress.Utils.DefaultBoolean.False,
            };
            DuplexExpStatus.grSendStatus.Columns.Add(clientCode);
            DuplexExpStatus.grSendStatus.Columns.Add(clientName);
            if (lnCommodity == 1)
                DuplexExpStatus.grSendStatus.Columns.Add(fileName);
            DuplexExpStatus.grSendStatus.Columns.Add(status);
            clientCode = null;
            clientName = null;
            fileName = null;
            status = null;
        }
        /// <summary>
        /// Builds the criteria list with its default ticks, plus the naming and output lists.
        /// Single Page Header, Enable Clear Corp and Mutual Fund Contract come after the
        /// conditional pairs, so their indices move by two for each pair added.
        /// </summary>
        public void OtherCriteria()
        {
            lstSlctOutput = new List<tblld>();
            lstCntrctNmg = new List<tblld>();
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor { Criteria = "GST Implementation" });//0
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Commodity Merged Contract" });//1
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Include B/F" });//2
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Original Copy" });//3
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Institutional Rate Update" });//4
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore E-Confirm Flag" });//5
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Only E-Confirm Flag" });//6
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Sub-Broker" });//7
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Family Group" });//8
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Ignore Institution" });//9
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Only Bounced Contracts" });//10
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Only Failures" });//11
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Contract Guidelines" });//12
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Alternate Colour" });//13
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Merged Contract" });//14
            // When Helper.MyCondition returns true, both conditional pairs are added whatever
            // app.lcLicVal holds.
            if (app.lcLicVal == "WELTEZA-000001" || Helper.MyCondition())
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Print Inland Letter" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "Britevan Cydatix Format" });
            }
            if (app.lcLicVal == "CSL-000001" || Helper.MyCondition())
            {
                SelCri.Add(new GetMarRiskMonitor { Criteria = "ObriRia Format (Detailed)" });
                SelCri.Add(new GetMarRiskMonitor { Criteria = "ObriRia Format (Summary)" });
                // Pre-selects Merged Contract, index 14, when this second condition holds.
                cboSelectionCriteria.SelectedItems.Add(SelCri[14]);
            }
            // Index trace: with no conditional pairs these three entries sit at 15, 16 and 17.
            // With both pairs added they sit at 19, 20 and 21, so index 20 below is Enable Clear
            // Corp.
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Single Page Header" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Enable Clear Corp" });
            SelCri.Add(new GetMarRiskMonitor { Criteria = "Mutual Fund Contract" });
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            // The default ticks are GST Implementation, Print Contract Guidelines and Alternate
            // Colour.
            cboSelectionCriteria.SelectedItems.Add(SelCri[0]);
            cboSelectionCriteria.SelectedItems.Add(SelCri[12]);
            cboSelectionCriteria.SelectedItems.Add(SelCri[13]);
            if (SelCri.Count >= 20)
            {
                cboSelectionCriteria.SelectedItems.Add(SelCri[20]);
            }
            // Flags are read from Text with Contains, not from SelectedItems. Appending these
            // names makes every later Contains check see GST Implementation, Merged Contract and
            // Enable Clear Corp.
            if (!cboSelectionCriteria.Text.Contains("GST Implementation"))
            {
                cboSelectionCriteria.Text = cboSelectionCriteria.Text + ";GST Implementation";
            }
            if (!cboSelectionCriteria.Text.Contains("Merged Contract"))
            {
                cboSelectionCriteria.Text = cboSelectionCriteria.Text + ";Merged Contract";
            }
            if (!cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
            {
                cboSelectionCriteria.Text = cboSelectionCriteria.Text + ";Enable Clear Corp";
            }
            // The selected entry's Str1 travels as tcDigitalprovider to GenerateContract and into
            // each derivative report string.
            lstCntrctNmg.Add(new tblld { Str1 = "Odyseey" });
            lstCntrctNmg.Add(new tblld { Str1 = "Ft-Terminal" });
            lstCntrctNmg.Add(new tblld { Str1 = "Ft-BO Code" });
            lstCntrctNmg.Add(new tblld { Str1 = "Nseit-Terminal" });
            lstCntrctNmg.Add(new tblld { Str1 = "NseIt" });
            lstCntrctNmg.Add(new tblld { Str1 = "Animon" });
            lstCntrctNmg.Add(new tblld { Str1 = "E-signer" });
            ccboContractNaming.DisplayMember = "Str1";
            ccboContractNaming.ValueMember = "Str1";
            ccboContractNaming.ItemsSource = lstCntrctNmg;
            ccboContractNaming.SelectedIndex = 0;
            // mClient_GenerateContractCompleted compares the exact strings "PDF" and "Entire PDF"
            // to choose the output route, so renaming them changes that branch.
            lstSlctOutput.Add(new tblld { Str1 = "PDF" });
            lstSlctOutput.Add(new tblld { Str1 = "Entire PDF" });
            ccboSendOutput.ItemsSource = lstSlctOutput;
            ccboSendOutput.SelectedIndex = 0;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            lstSlctOutput = null;
            lstCntrctNmg = null;
        }

        // to get whether the given exchnage require merged contract feature
        public void getCommodity(string tcMainString)
        {
            // The reply goes to mClient_GetCommodityCompleted, which sets lnCommodity and may drop
            // the commodity-only criteria. IsLoading stays on until that reply succeeds.
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.GetCommodityCompleted += new EventHandler<GetCommodityCompletedEventArgs>(mClient_GetCommodityCompleted);
            mClient.GetCommodityAsync(tcMainString);
        }
        #region WCF

        /// <summary>
        /// Requests the firm's settlements. The catch covers only failures while sending, since
        /// service errors arrive in mClient_getSettleCompleted.
        /// </summary>
        private void getSettlement()
        {
            try
            {
                IsLoading = true;
                mClient = ServiceFactory.CreateUtilityServiceClient();
                mClient.getSettleCompleted += new EventHandler<getSettleCompletedEventArgs>(mClient_getSettleCompleted);
                mClient.getSettleAsync(CurrentCompany.Firmnumber);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }
        }

        /// <summary>
        /// Sends the GenerateContract request. The parameters reuse the field names, so inside this
        /// method lstFinalSettle, lstFinalClient and the tn values are the arguments. Clearing
        /// lstFinalSettle at the end leaves the field intact for mClient_GenerateContractCompleted.
        /// </summary>
        public void CreateContract(DateTime startDate, DateTime endDate, List<getSettlementMaster> lstFinalSettle, List<ContractFileGenerationSc> lstFinalClient,
                                   int tnIgnoreinstitution, int tnIgnoresubbroker, int tnPrintbouncedcontract, int tnOnlyfailures,
                                   int tnIgnoreeconfirm, int tnIgnoreFamily, string tcDigitalprovider, string tcreportLoc, int tnOnlyEConfirm)
        {
            // With Only E-Confirm Flag, the status grid gains a Transaction Date column, matching
            // the per-date rows InitialiseChartGrid builds in that mode.
            if (tnOnlyEConfirm == 1)
            {
                var dtColumn = new GridColumn
                {
                    FieldName = "TRDATE",
                    Header = "Transaction Date",
                    Width = 100,
                    AllowEditing = DevExpress.Utils.DefaultBoolean.False,
                };
                DuplexExpStatus.grSendStatus.Columns.Add(dtColumn);
                dtColumn = null;
            }
            ReportLocation = txtRepLoc.Text;
            vXmlFileName = string.Empty;
            asyncCount = dateCount;
            IsLoading = true;
            // The orientation code passes through several tests, and a later match overrides an
            // earlier one. Example: a format from the second conditional pair together with
            // Commodity Merged Contract and Include B/F gives 53, then 4, then 5, and 5 is sent.
            int ORIENTATION = 2; //'landscape
            if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
            {
                ORIENTATION = 52;
            }
            if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") || cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
            {
                ORIENTATION = 53;
            }
            // Unlike the all-commodity test in Export, this applies only when exactly one
            // settlement is selected.
            if (lstFinalSettle.Count() == 1 && (lstFinalSettle[0].EXCHCODE == "CALTATRA" || lstFinalSettle[0].EXCHCODE == "NCDX" || lstFinalSettle[0].EXCHCODE == "NMCE" || lstFinalSettle[0].EXCHCODE == "ICEX"))
            {
                ORIENTATION = 4;
            }
            if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
            {
                ORIENTATION = 4;
                if (cboSelectionCriteria.Text.Contains("Include B/F"))
                {
                    ORIENTATION = 5;
                }
            }
            // Enable Clear Corp and GST Implementation are sent as 1/0 integers taken from the
            // criteria text.
            int IsClearingCRop = cboSelectionCriteria.Text.Contains("Enable Clear Corp") ? 1 : 0;
            DuplexExpStatus.myFlipper.StartTimer();
            // lstBookDet is empty when the exchange popup has not yet closed or closed with
            // nothing ticked. The current ticks are then used and stored in both the argument and
            // lstBookDet.
            if (lstBookDet.Count == 0)
                lstFinalSettle = lstBookDet = lstSettlement.Where(p => p.NSelect.Equals(true)).ToList();

            int insGst = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.GenerateContractCompleted += new EventHandler<GenerateContractCompletedEventArgs>(mClient_GenerateContractCompleted);
            // The settlements sent are lstBookDet, not the lstFinalSettle argument. The reply is
            // handled by mClient_GenerateContractCompleted.
            mClient.GenerateContractAsync(startDate, endDate, lstBookDet, lstFinalClient, tnIgnoreinstitution, tnIgnoresubbroker,
                                            tnPrintbouncedcontract, tnOnlyfailures, tnIgnoreeconfirm, tnIgnoreFamily, tcDigitalprovider, tcreportLoc, tnOnlyEConfirm,
                                            ReportLocation, ORIENTATION, insGst, IsClearingCRop);
            lstFinalSettle = null;
            lstFinalClient = null;
            ReportLocation = null;
            vXmlFileName = null;
            ORIENTATION = 0;
        }
        #endregion

        /// <summary>
        /// Builds one Pending status row per returned entry, then collapses duplicates. Without
        /// Only E-Confirm Flag the date is left out of the key, so a client appearing on three
        /// dates gives one row; with it, that client gives three rows. Every row starts as Pending,
        /// so the status part of the key never splits a group.
        /// </summary>
        public void InitialiseChartGrid(List<ContractFileGenerationSc> loCntrctLst)
        {
            lstEmailLogGrid = new List<EmailLogGrid>();
            loCntrctLst.ForEach(delegate(ContractFileGenerationSc X)
            {
                lstEmailLogGrid.Add(new EmailLogGrid
                                        {
                                            CCLIENTCODE = X.lcClientCode,
                                            CCLIENTNAME = X.lcClientName,
                                            TRDATE = X.dtStartDate,
                                            CSENDSTATUS = "Pending"
                                        });
            });
            // The four branches differ only in grouping key and sort: client code when
            // tnSortByCode is 1, client name otherwise.
            if (tnSortByCode == 1)
            {
                if (tnOnlyEConfirm == 0)
                {
                    // Grouping creates new EmailLogGrid objects, so mlist shares no rows with
                    // lstEmailLogGrid. The status handlers update only these new rows.
                    mlist = (from x in lstEmailLogGrid
                             group x by new { x.CCLIENTCODE, x.CCLIENTNAME, x.CSENDSTATUS } into y
                             select new EmailLogGrid()
                             {
                                 CCLIENTCODE = y.Key.CCLIENTCODE,
                                 CCLIENTNAME = y.Key.CCLIENTNAME,
                                 CSENDSTATUS = y.Key.CSENDSTATUS
                             }).OrderBy(x => x.CCLIENTCODE).ToList();
                    DuplexExpStatus.IntializeGrid(mlist);
                }
                else
                {
                    mlist = (from x in lstEmailLogGrid
                             group x by new { x.CCLIENTCODE, x.CCLIENTNAME, x.TRDATE, x.CSENDSTATUS } into y
                             select new EmailLogGrid()
                             {
                                 CCLIENTCODE = y.Key.CCLIENTCODE,
                                 CCLIENTNAME = y.Key.CCLIENTNAME,
                                 TRDATE = y.Key.TRDATE,
                                 CSENDSTATUS = y.Key.CSENDSTATUS
                             }).OrderBy(x => x.CCLIENTCODE).ToList();
                    DuplexExpStatus.IntializeGrid(mlist);
                }
            }
            else
            {
                if (tnOnlyEConfirm == 0)
                {
                    mlist = (from x in lstEmailLogGrid
                             group x by new { x.CCLIENTCODE, x.CCLIENTNAME, x.CSENDSTATUS } into y
                             select new EmailLogGrid()
                             {
                                 CCLIENTCODE = y.Key.CCLIENTCODE,
                                 CCLIENTNAME = y.Key.CCLIENTNAME,
                                 CSENDSTATUS = y.Key.CSENDSTATUS
                             }).OrderBy(x => x.CCLIENTNAME).ToList();
                    DuplexExpStatus.IntializeGrid(mlist);
                }
                else
                {
                    mlist = (from x in lstEmailLogGrid
                             group x by new { x.CCLIENTCODE, x.CCLIENTNAME, x.TRDATE, x.CSENDSTATUS } into y
                             select new EmailLogGrid()
                             {
                                 CCLIENTCODE = y.Key.CCLIENTCODE,
                                 CCLIENTNAME = y.Key.CCLIENTNAME,
                                 TRDATE = y.Key.TRDATE,
                                 CSENDSTATUS = y.Key.CSENDSTATUS
                             }).OrderBy(x => x.CCLIENTNAME).ToList();
                    DuplexExpStatus.IntializeGrid(mlist);
                }
            }
            lstEmailLogGrid = null;
        }
        /// <summary>
        /// Loads clients for the date range; the reply replaces lstClient in
        /// mClient_GetClientCompleted.
        /// </summary>
        private void GetClient(DateTime startDate, DateTime endDate)
        {
            IsLoading = true;
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.GetClientCompleted += new EventHandler<GetClientCompletedEventArgs>(mClient_GetClientCompleted);
            mClient.GetClientAsync(startDate, endDate);
        }
        /// <summary>
        /// Turns ticked criteria into 0/1 flags by substring search of the display text. The
        /// searched strings are full option names, so "Ignore E-Confirm Flag" and "Only E-Confirm
        /// Flag" do not trigger each other. "Institutional Rate Update" does not set the Ignore
        /// Institution flag.
        /// </summary>
        public void SelectCriteria()
        {

            //'To Ignore Industry and Institutional Rate
            criteria = cboSelectionCriteria.Text;
            tnIgnoreinstitution = criteria.Contains("Ignore Institution") ? 1 : 0;
            tnIgnoresubbroker = criteria.Contains("Ignore Sub-Broker") ? 1 : 0;
            tnPrintbouncedcontract = criteria.Contains("Print Only Bounced Contracts") ? 1 : 0;
            tnOnlyfailures = criteria.Contains("Print Only Failures") ? 1 : 0;
            tnIgnoreeconfirm = criteria.Contains("Ignore E-Confirm Flag") ? 1 : 0;
            tnOnlyEConfirm = criteria.Contains("Only E-Confirm Flag") ? 1 : 0;
            tnIgnoreFamily = criteria.Contains("Ignore Family Group") ? 1 : 0;
            criteria = null;
        }
        /// <summary>
        /// When Only E-Confirm Flag is set, adds datPath to the caller's own list, then asks the
        /// report service to zip every path. The reply goes to mRepClient_CreateZipCompleted.
        /// </summary>
        private void CreateZip(List<string> str)
        {
            if (tnOnlyEConfirm == 1)
                str.Add(datPath);
            StartLoadingPanel("Generating Zip");
            mRepClient = ServiceFactory.CreateMyReportsClient();
            mRepClient.CreateZipCompleted += new EventHandler<FenraTo.ReportDataProxy.CreateZipCompletedEventArgs>(mRepClient_CreateZipCompleted);
            mRepClient.CreateZipAsync(str);
        }
        #endregion

        #region Events
        /// <summary>
        /// Select-all for clients honours the grid filter: rows visible now become ticked, and
        /// every hidden row becomes unticked. Example: 100 clients with a filter showing 10 leaves
        /// exactly those 10 ticked.
        /// </summary>
        private void chkSelectAll_checked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (lstClient != null)
                {
                    var lstClientTemp = new List<ContractFileGenerationSc>();
                    for (int i = 0; i < grConAddonContract.VisibleRowCount; i++)
                    {
                        var row = grConAddonContract.GetRow(i) as ContractFileGenerationSc;
                        lstClientTemp.Add(row);
                    }
                    lstClient.Select(x => x).ToList().ForEach(y => y.NSelect = lstClientTemp.Contains(y));
                    grConAddonContract.ItemsSource = null;
                    grConAddonContract.ItemsSource = lstClient;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Select-all for exchanges honours the popup grid's filter by pulling the quoted literals
        /// out of its filter string.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            var filterString = cboExchangeBooktype.GetGridControl().FilterString;
            var filter = !string.IsNullOrWhiteSpace(filterString) ? filterString : "";
            // Splitting on single quotes puts each quoted literal at an odd index. A filter
            // [EXCHCODE] = 'AB' Or [EXCHCODE] = 'CD' gives "AB" at 1 and "CD" at 3. Up to fifteen
            // literals are read, and missing ones become empty strings. A literal compared against
            // any other column is also treated as an exchange code.
            var parts = filter.Split(new string[] { "'" }, StringSplitOptions.None);
            var exchCodes = new List<string>();
            for (int idx = 1; idx <= 29; idx += 2)
            {
                exchCodes.Add(parts.Length > idx ? parts[idx].Trim().ToUpper() : "");
            }
            if (lstSettlement != null)
            {
                // With literals present, settlements whose trimmed code equals one of them become
                // ticked, and the rest keep their state. Filter codes are upper-cased but EXCHCODE
                // is only trimmed, so a lower-case code in the data does not match. With no
                // filter, every settlement is ticked.
                if (!string.IsNullOrWhiteSpace(exchCodes[0]))
                {
                    foreach (var settlement in lstSettlement)
                    {
                        var exchCode = settlement.EXCHCODE.Trim();
                        if (exchCodes.Any(code => !string.IsNullOrWhiteSpace(code) && exchCode == code))
                            settlement.NSelect = true;
                    }
                }
                else
                {
                    foreach (var settlement in lstSettlement)
                        settlement.NSelect = true;
                }
                cboExchangeBooktype.ItemsSource = lstSettlement;
            }
        }
        /// <summary>
        /// Unticks every settlement, ignoring any popup filter. For clients it clears only the rows
        /// visible in the grid, so hidden clients keep their ticks.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                if (lstSettlement != null)
                {
                    foreach (var settlement in lstSettlement)
                        settlement.NSelect = false;
                    cboExchangeBooktype.ItemsSource = lstSettlement;
                }
                if (lstClient != null)
                {
                    var lstClientTemp = new List<ContractFileGenerationSc>();
                    for (int i = 0; i < grConAddonContract.VisibleRowCount; i++)
                    {
                        var row = grConAddonContract.GetRow(i) as ContractFileGenerationSc;
                        lstClientTemp.Add(row);
                    }
                    lstClient.Select(x => x).ToList().ForEach(y => y.NSelect = !lstClientTemp.Contains(y) && y.NSelect);
                    grConAddonContract.ItemsSource = null;
                    grConAddonContract.ItemsSource = lstClient;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// On closing the exchange popup, the ticks become both lstFinalSettle and lstBookDet. The
        /// editor text shows only the first ticked entry, or the first settlement when none is
        /// ticked.
        /// </summary>
        private void cboExchangeBooktype_PopupClosed_1(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lstSettlement != null && lstSettlement.Count > 0)
            {
                lstFinalSettle = new List<getSettlementMaster>();
                lstFinalSettle = lstBookDet = lstSettlement.Where(p => p.NSelect.Equals(true)).ToList();
                if (lstFinalSettle.Count > 0)
                    cboExchangeBooktype.Text = lstFinalSettle[0].EXCHCODE + "-" + lstFinalSettle[0].GROUPNAME;
                else
                    cboExchangeBooktype.Text = lstSettlement[0].EXCHCODE + "-" + lstSettlement[0].GROUPNAME;
                DateTime dtpBeg = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime dtpEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                // getDerSett runs only with a non-empty selection. Its reply replaces
                // lstFinalSettle with the service's list for the dates, while lstBookDet keeps the
                // ticks. GetDateRange always runs; with nothing ticked it uses the client left in
                // mClient by the previous call.
                if (lstFinalSettle.Count() > 0)
                {
                    mClient = ServiceFactory.CreateUtilityServiceClient();
                    mClient.getDerSettCompleted += new EventHandler<getDerSettCompletedEventArgs>(mClient_getDerSettCompleted);
                    mClient.getDerSettAsync(dtpBeg, dtpEnd, lstFinalSettle);
                }
                mClient.GetDateRangeCompleted += new EventHandler<GetDateRangeCompletedEventArgs>(mClient_GetDateRangeCompleted);
                mClient.GetDateRangeAsync(dtpBeg, dtpEnd);
            }
        }
        /// <summary>
        /// Works like the popup-closed handler, except lstBookDet is not updated and getDerSett is
        /// sent even when nothing is ticked.
        /// </summary>
        private void cboSelectionCriteria_LostFocus_1(object sender, RoutedEventArgs e)
        {
            if (lstSettlement != null && lstSettlement.Count > 0)
            {
                lstFinalSettle = new List<getSettlementMaster>();
                lstFinalSettle = lstSettlement.Where(p => p.NSelect.Equals(true)).ToList();
                if (lstFinalSettle.Count > 0)
                    cboExchangeBooktype.Text = lstFinalSettle[0].EXCHCODE + "-" + lstFinalSettle[0].GROUPNAME;
                else
                    cboExchangeBooktype.Text = lstSettlement[0].EXCHCODE + "-" + lstSettlement[0].GROUPNAME;
                DateTime dtpBeg = DateTime.ParseExact(Convert.ToString(deStartDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                DateTime dtpEnd = DateTime.ParseExact(Convert.ToString(deEndDate.DateTime).Substring(0, 10), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                mClient = ServiceFactory.CreateUtilityServiceClient();
                mClient.getDerSettCompleted += new EventHandler<getDerSettCompletedEventArgs>(mClient_getDerSettCompleted);
                mClient.getDerSettAsync(dtpBeg, dtpEnd, lstFinalSettle);
                mClient.GetDateRangeCompleted += new EventHandler<GetDateRangeCompletedEventArgs>(mClient_GetDateRangeCompleted);
                mClient.GetDateRangeAsync(dtpBeg, dtpEnd);
            }
        }
        /// <summary>
        /// Shows how many rows pass the current grid filter after each rebind.
        /// </summary>
        private void grConAddonContract_ItemsSourceChanged(object sender, ItemsSourceChangedEventArgs e)
        {
            int rowCount = grConAddonContract.VisibleRowCount;
            txtCount.Text = rowCount.ToString();
            rowCount = 0;
        }
        /// <summary>
        /// Space opens the naming list from the keyboard.
        /// </summary>
        private void ccboContractNaming_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }
        private void ctxtSpecialMessage_LostFocus(object sender, RoutedEventArgs e)
        {
            grVwContractFileGeneration.Focus();
        }
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }
        /// <summary>
        /// Space opens the criteria list from the keyboard, as for the naming combo.
        /// </summary>
        private void cboSelectionCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                ((DevExpress.Xpf.Editors.ComboBoxEdit)sender).ShowPopup();
            }
        }
        /// <summary>
        /// Reply for getCommodity. When the result is 0, tnMergecontract becomes 1, and Commodity
        /// Merged Contract and Include B/F are removed from the criteria list. IsLoading is cleared
        /// only when no error is reported.
        /// </summary>
        private void mClient_GetCommodityCompleted(object sender, GetCommodityCompletedEventArgs e)
        {
            mClient.GetCommodityCompleted -= new EventHandler<GetCommodityCompletedEventArgs>(mClient_GetCommodityCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                IsLoading = false;
                // Export and GridSetup test only the values 0 and 1 of this result.
                lnCommodity = Convert.ToInt32(e.Result);
                if (lnCommodity == 0)
                {
                    tnMergecontract = 1;
                    SelCri = SelCri.Where(x => x.Criteria != "Commodity Merged Contract").ToList();
                    SelCri = SelCri.Where(x => x.Criteria != "Commodity Merged Contract" && x.Criteria != "Include B/F").ToList();
                    cboSelectionCriteria.ItemsSource = SelCri;
                }

            }


        }

        /// <summary>
        /// Clears loading first, then replaces lstClient with an empty list before decoding. The
        /// previous client list and its ticks are therefore dropped even if the reply fails. The
        /// grid is rebound only after a successful decode.
        /// </summary>
        private void mClient_GetClientCompleted(object sender, GetClientCompletedEventArgs e)
        {
            IsLoading = false;
            mClient.GetClientCompleted -= new EventHandler<GetClientCompletedEventArgs>(mClient_GetClientCompleted);
            lstClient = new List<ContractFileGenerationSc>();
            if (DeCompressor.ErrorHandle(e.Error, "", deStartDate))
            {
                if (DeCompressor.Execute(e.Result, out lstClient, true))
                {
                    grConAddonContract.ItemsSource = null;
                    grConAddonContract.ItemsSource = lstClient;
                }
            }
        }

        /// <summary>
        /// Binds the settlements and ticks by default those whose group code is in the fixed list;
        /// the popup text shows the first settlement. IsLoading returns to false only after a
        /// non-empty list is bound or on an exception.
        /// </summary>
        private void mClient_getSettleCompleted(object sender, getSettleCompletedEventArgs e)
        {
            IsLoading = true;
            mClient.getSettleCompleted -= new EventHandler<getSettleCompletedEventArgs>(mClient_getSettleCompleted);
            try
            {
                if (e.Error == null)
                {
                    if (DeCompressor.ErrorHandle(e.Error, "", cboExchangeBooktype))
                    {
                        if (DeCompressor.Execute(e.Result, out lstSettlement, true))
                        {
                            if (lstSettlement != null && lstSettlement.Count > 0)
                            {
                                cboExchangeBooktype.ItemsSource = null;
                                lstSettlement.ForEach(delegate(getSettlementMaster x)
                                {
                                    // Group codes are compared exactly, without trimming.
                                    if ((x.GROUPCODE == "FU" || x.GROUPCODE == "NM" || x.GROUPCODE == "C" || x.GROUPCODE == "NW" || x.GROUPCODE == "RN" || x.GROUPCODE == "NN" || x.GROUPCODE == "OU" || x.GROUPCODE == "FS" || x.GROUPCODE == "FT" || x.GROUPCODE == "TM" || x.GROUPCODE == "O" || x.GROUPCODE == "TW" || x.GROUPCODE == "TN"))
                                    {
                                        x.NSelect = true;
                                    }
                                });
                                cboExchangeBooktype.ItemsSource = lstSettlement;
                                cboExchangeBooktype.Text = lstSettlement[0].EXCHCODE + "-" + lstSettlement[0].GROUPNAME;
                                IsLoading = false;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }

        }
        /// <summary>
        /// Handles the GenerateContract reply. It stores the returned file paths, builds the status
        /// grid, and starts PDF output by the chosen route, or reports that nothing matched.
        /// </summary>
        private void mClient_GenerateContractCompleted(object sender, GenerateContractCompletedEventArgs e)
        {
            mClient.GenerateContractCompleted -= new EventHandler<GenerateContractCompletedEventArgs>(mClient_GenerateContractCompleted);
            IsLoading = false;
            lcFinanceBalFilePath = string.Empty;
            loCntrctLst = new List<ContractFileGenerationSc>();
            lstStlemntMstr = null;
            lstFilePaths = null;
            grConAddonContract.ShowLoadingPanel = false;
            // ErrorHandle is evaluated first, so decoding is attempted only when the call reported
            // no error.
            if (DeCompressor.ErrorHandle(e.Error, "Error", deStartDate) && DeCompressor.Execute(e.Result, out lstStlemntMstr, true))
            {
                lcFinanceBalFilePath = e.VFinanceBalFile;
                lstFilePaths = e.VFilePaths.ToList();
                tcJustFileName = System.IO.Path.GetFileName(e.vXmlFilePath.ToString());
                tcFileName = e.vXmlFilePath.ToString();
                datPath = e.datPath.ToString();
                var isEmail = cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0;
                MainTab.SelectedTabIndex = 1;
                // The client list is packed in the ListItem of the first returned entry, so the
                // decoded list must hold at least one entry.
                loCntrctLst = DeCompressor.Execute<List<ContractFileGenerationSc>>(lstStlemntMstr[0].ListItem);
                // With clients: sort by code, build the status rows, then prepare the parameter
                // list and portrait code for the PDF request.
                if (loCntrctLst.Count > 0 && loCntrctLst != null)
                {
                    tnSortByCode = 1;
                    loCntrctLst = loCntrctLst.OrderBy(x => x.lcClientCode).ToList();
                    InitialiseChartGrid(loCntrctLst);
                    // Parameter order is fixed. It holds the only-e-confirm Y/N, the special
                    // message, then e.VOpenPosFile when one of the three conditional format
                    // options is ticked (else ""), then the trimmed txtRepLoc text or "", then
                    // "false".
                    Parameter = new List<string>();
                    Parameter.Add((cboSelectionCriteria.Text.Contains("Only E-Confirm Flag")) ? "Y" : "N");
                    Parameter.Add(ctxtSpecialMessage.Text);
                    if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format") || cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") || cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)"))
                    {
                        Parameter.Add(e.VOpenPosFile);
                    }
                    else
                    {
                        Parameter.Add("");
                    }
                    if (string.IsNullOrWhiteSpace(txtRepLoc.Text.Trim()))
                    {
                        Parameter.Add("");
                    }
                    else
                    {
                        Parameter.Add(txtRepLoc.Text.Trim());
                    }

                    Parameter.Add("false");
                    // The portrait code sent to the PDF service. Later branches override earlier
                    // ones: clear corp sets 10, the format options set 3, 4, 5, 11 or 12, a single
                    // CALTATRA, NCDX or NMCE sets 6, Commodity Merged sets 7, and Single Page Header
                    // resets it to 0 on the PDF path.
                    var portrait = 0;
                    if (cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
                        portrait = 10;
                    lcExchCnt = string.Empty;
                    if (cboSelectionCriteria.Text.Contains("Britevan Cydatix Format"))
                    {
                        portrait = 3;
                    }
                    else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") && cboSelectionCriteria.Text.Contains("Merged Contract") && !cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
                    {
                        portrait = 4;
                    }
                    else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)") && cboSelectionCriteria.Text.Contains("Merged Contract") && !cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
                    {
                        portrait = 5;
                    }
                    else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Detailed)") && cboSelectionCriteria.Text.Contains("Merged Contract") && cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
                    {
                        portrait = 11;
                    }
                    else if (cboSelectionCriteria.Text.Contains("ObriRia Format (Summary)") && cboSelectionCriteria.Text.Contains("Merged Contract") && cboSelectionCriteria.Text.Contains("Enable Clear Corp"))
                    {
                        portrait = 12;
                    }
                    // Reads the field lstFinalSettle, the selection as refined by getDerSett, not
                    // the list sent to GenerateContract. ICEX is not among the codes tested here.
                    if ((lstFinalSettle != null && lstFinalSettle.Count() == 1) && (lstFinalSettle[0].EXCHCODE == "CALTATRA" || lstFinalSettle[0].EXCHCODE == "NCDX" || lstFinalSettle[0].EXCHCODE == "NMCE"))
                    {
                        portrait = 6;
                        ccboContractNaming.Text = "E-signer";
                        lcExchCnt = lstFinalSettle[0].EXCHCODE.Trim().ToUpper();
                    }
                    // With Commodity Merged Contract ticked, lstFinalSettle must hold at least one
                    // entry, since its first exchange code is read. Both this branch and the one
                    // above also set the naming combo's text to E-signer.
                    if (cboSelectionCriteria.Text.Contains("Commodity Merged Contract"))
                    {
                        portrait = 7;
                        ccboContractNaming.Text = "E-signer";
                        lcExchCnt = lstFinalSettle[0].EXCHCODE.Trim().ToUpper();
                    }
                    // SelectedItem is read again here, so it must still be set when the reply
                    // arrives. The "PDF" route requests per-client files, with progress pushed to
                    // proxy_PdfGeneratedCountReceived, which zips once no row is Pending. The
                    // "Entire PDF" route sends one request, and its reply offers the result as a
                    // zip download.
                    if ((ccboSendOutput.SelectedItem as tblld).Str1 == "PDF")
                    {
                        var chkGST = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
                        var chkShowcontraexecute = cboSelectionCriteria.Text.Contains("Single Page Header") ? 1 : 0;
                        // The Entire PDF route below also passes the Single Page Header flag, but
                        // it keeps the portrait value chosen above.
                        if (chkShowcontraexecute == 1)
                            portrait = 0;
                        var isOrginalcopy = cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0;
                        var licVal = app.lcLicVal;
                        _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                        _ReportProgressDuplexProxy.GeneratePdfCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                        // The handler is attached to a static event before the request is sent. It
                        // is detached when DuplexExpStatus raises PDFCompleted or when
                        // proxy_PdfGeneratedCountReceived finds no Pending rows.
                        ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        DuplexExpStatus.PDFCompleted += (s1, e1) =>
                        {
                            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                        };

                        // The report date is today, written as dd/MMM/yyyy in the current culture,
                        // so the month text follows that culture. The empty strings fill
                        // positional arguments of the request.
                        _ReportProgressDuplexProxy.GeneratePdfAsync(tcFileName, System.DateTime.Today.ToString("dd/MMM/yyyy"), lstFilePaths, (cboSelectionCriteria.Text.Contains("Alternate Colour")) ? "Y" : "N", portrait, Parameter, lcFinanceBalFilePath, chkGST, "", isOrginalcopy, chkShowcontraexecute, "", "", "", "", licVal, "");
                    }

                    else if ((ccboSendOutput.SelectedItem as tblld).Str1 == "Entire PDF")
                    {
                        IsLoading = true;
                        var chkGST = cboSelectionCriteria.Text.Contains("GST Implementation") ? 1 : 0;
                        var isOrginalcopy = cboSelectionCriteria.Text.Contains("Original Copy") ? 1 : 0;
                        var chkShowcontraexecute = cboSelectionCriteria.Text.Contains("Single Page Header") ? 1 : 0;
                        mRepClient = ServiceFactory.CreateMyReportsClient();
                        mRepClient.GenerateEntirePdfCompleted += new EventHandler<GenerateEntirePdfCompletedEventArgs>(_ReportData_GenerateEntirePdfCompleted);
                        // Unlike the PDF route, this request carries the Print Inland Letter tick
                        // as a bool and no app.lcLicVal value.
                        mRepClient.GenerateEntirePdfAsync(tcFileName, System.DateTime.Today.ToString("dd/MMM/yyyy"), lstFilePaths, cboSelectionCriteria.Text.Contains("Print Inland Letter"),
                                                          (cboSelectionCriteria.Text.Contains("Alternate Colour")) ? "Y" : "N", portrait, Parameter, lcFinanceBalFilePath, chkGST, "",
                                                          isOrginalcopy, chkShowcontraexecute);

                    }
                    MainTab.SelectedTabIndex = 1;
                    DuplexExpStatus.IntializeValue();
                    Parameter = null;
                }
                else
                {
                    // Nothing matched: the empty list gives an empty status grid, the myFlipper
                    // timer starts, and the view returns to the selection tab with a message.
                    InitialiseChartGrid(loCntrctLst);
                    DuplexExpStatus.myFlipper.StartTimer();
                    MainTab.SelectedTabIndex = 0;
                    MessageHelper.Show("No Details Exist For this Criteria", "Message Box", deStartDate);
                }
            }
            // The local working lists are dropped, while mlist keeps the status rows for the
            // callbacks that follow.
            loCntrctLst = null;
            lstStlemntMstr = null;
            lstFilePaths = null;
        }

        /// <summary>
        /// Progress push for the derivative route. Each status entry updates every row whose
        /// trimmed client code matches, which covers all of that client's settlement rows, and then
        /// refreshes the grid. Entries that match no row still trigger a refresh.
        /// </summary>
        void loWebSrv_PdfStatusReceived(object sender, ServiceFactoryDuplex.PdfStatusReceivedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    DuplexStatusByte _status = e.ReportStatusn;
                    List<DuplexStatus> lstStatus = (List<DuplexStatus>)Serialization.Server.Deserialize(_status.ClientDetails);
                    if (mlist != null && mlist.Count > 0)
                    {
                        foreach (var item in lstStatus)  //clientcontractstatus
                        {
                            var tempEmail = mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientCode.Trim()).ToList();
                            if (tempEmail != null && tempEmail.Count() > 0)
                            {
                                mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientCode.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                                {
                                    Z.CSENDSTATUS = item.status;
                                });
                            }
                            DuplexExpStatus.StatusUpdate(mlist, item.status, "PDF File Generation Completed");
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Reply to the entire-PDF request: marks every status row Success, refreshing the grid
        /// once per row, then offers the returned name plus ".zip" for download.
        /// </summary>
        private void _ReportData_GenerateEntirePdfCompleted(object sender, GenerateEntirePdfCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                foreach (var item in mlist)  //clientcontractstatus
                {
                    item.CSENDSTATUS = "Success";
                    DuplexExpStatus.StatusUpdate(mlist, "Success", "PDF File Generation Completed");
                }
            }
            var boolResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
            if (boolResult == AppControls.ErrorWindow.Result.Ok)
            {
                try
                {
                    // Download steps shared by the zip and final-PDF replies. A new DownloadEngine
                    // gets the stream opened by the save dialog and the dialog itself, and
                    // DownloadEngine_DownloadFileCompleted handles the end of the transfer.
                    // Cancelling the save dialog downloads nothing.
                    DownloadEngine = new DownloadEngine();
                    DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                    FileName = e.Result + ".zip";
                    fileDialog = new SaveFileDialog();
                    fileDialog.FileName = FileName;
                    var boolResult1 = fileDialog.ShowDialog();
                    if (boolResult1 == true)
                    {
                        DownloadEngine.fileStream = fileDialog.OpenFile();
                        DownloadEngine.fileDialog = fileDialog;
                        DownloadEngine.DownloadReportFile(FileName, fileDialog.FileName);
                        StartLoadingPanel("Downloading Files..");
                    }
                }
                catch (Exception ex)
                {
                    MessageHelper.Show(ex.Message, "Error");
                }
            }
        }

        /// <summary>
        /// Progress push for the PDF route. It copies status, error text, file name, file location
        /// and date onto every row whose trimmed code matches ClientID, then refreshes the grid.
        /// Example: with three rows, a first push reporting two and a second reporting the third,
        /// zipping starts on the second push.
        /// </summary>
        private void proxy_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                StartLoadingPanel("Loading");
                Model.ReportStatusByre _status = e.ReportStatusn;
                List<ReportStatus> lst = (List<ReportStatus>)Serialization.Server.Deserialize(_status.ClientDetails);
                foreach (var item in lst)  //clientcontractstatus
                {
                    if (tnOnlyEConfirm == 0)
                        mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                        {
                            Z.CSENDSTATUS = item.Status;
                            Z.ErrorDescription = item.ErrorDescription;
                            Z.FILENAME = item.FileName;
                            Z.FILELOCATION = item.FileLocation;
                            Z.TRDATE = item.TRDATE;
                        });
                    else
                        mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).Select(Y => Y).ToList().ForEach(Z =>
                        {
                            Z.CSENDSTATUS = item.Status;
                            Z.ErrorDescription = item.ErrorDescription;
                            Z.FILENAME = item.FileName;
                            Z.FILELOCATION = item.FileLocation;
                            Z.TRDATE = item.TRDATE;
                        });
                    DuplexExpStatus.StatusUpdate(mlist, item.Status, "PDF File Generation Completed");
                }
                // Completion test: no row may still be Pending, whatever other status text the
                // service sends.
                if (mlist.Where(x => x.CSENDSTATUS == "Pending").Select(y => y).ToList().Count() == 0)
                {
                    StartLoadingPanel("Start Generating Zip");
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(proxy_PdfGeneratedCountReceived);
                    CRUD.EnableButton(ButtonType.Import, true);
                    CRUD.EnableButton(ButtonType.Info, true);
                    // Only rows with a file location are zipped. Export empties liststr at its
                    // start, so the list covers the current run only.
                    foreach (var item in mlist)  //clientcontractstatus
                    {
                        if (!string.IsNullOrWhiteSpace(item.FILELOCATION))
                            liststr.Add(item.FILELOCATION);
                    }
                    CreateZip(liststr);
                }
                lst = null;
                _status = null;
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message, "Error", DuplexExpStatus.grSendStatus);
            }
        }

        /// <summary>
        /// Zip reply: loading is cleared only when no error is reported. After OK, the returned
        /// name plus ".zip" is offered for download, and the myFlipper timer stops after the save
        /// dialog whether or not a file was chosen.
        /// </summary>
        private void mRepClient_CreateZipCompleted(object sender, FenraTo.ReportDataProxy.CreateZipCompletedEventArgs e)
        {
            mRepClient.CreateZipCompleted -= new EventHandler<FenraTo.ReportDataProxy.CreateZipCompletedEventArgs>(mRepClient_CreateZipCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                IsLoading = false;
                var boolResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                if (boolResult == AppControls.ErrorWindow.Result.Ok)
                {
                    try
                    {
                        DownloadEngine = new DownloadEngine();
                        DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                        var lsFilename = e.Result + ".zip";
                        fileDialog = new SaveFileDialog();
                        fileDialog.FileName = lsFilename;
                        var boolResult1 = fileDialog.ShowDialog();
                        if (boolResult1 == true)
                        {
                            DownloadEngine.fileStream = fileDialog.OpenFile();
                            DownloadEngine.fileDialog = fileDialog;
                            DownloadEngine.DownloadReportFile(lsFilename, fileDialog.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                        DuplexExpStatus.myFlipper.StopTimer();
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
        }

        /// <summary>
        /// Stores the dates the service returns for the range and warns when that list is empty.
        /// </summary>
        private void mClient_GetDateRangeCompleted(object sender, GetDateRangeCompletedEventArgs e)
        {
            mClient.GetDateRangeCompleted -= new EventHandler<GetDateRangeCompletedEventArgs>(mClient_GetDateRangeCompleted);
            lstDate = new List<ContractFileGenerationSc>();
            if (DeCompressor.ErrorHandle(e.Error, "", deStartDate))
            {
                if (DeCompressor.Execute(e.Result, out lstDate, true))
                {
                    if (lstDate.Count < 1)
                    {
                        MessageHelper.Show("No date exist for this criteria", "", deStartDate);
                    }
                }
            }
        }
        /// <summary>
        /// Replaces lstFinalSettle with the settlements returned for the dates and the selection
        /// sent, and warns when there are none. This is the list Export checks and
        /// getDerivativeContract walks.
        /// </summary>
        private void mClient_getDerSettCompleted(object sender, getDerSettCompletedEventArgs e)
        {
            lstFinalSettle = new List<getSettlementMaster>();
            if (DeCompressor.ErrorHandle(e.Error, "", cboExchangeBooktype))
            {
                if (DeCompressor.Execute(e.Result, out lstFinalSettle, true))
                {
                    if (lstFinalSettle.Count < 1)
                    {
                        MessageHelper.Show("No settlements exist for this criteria", "", cboExchangeBooktype);
                    }

                }
            }
        }
        /// <summary>
        /// The message offers OK and Cancel: Cancel opens the downloaded file through
        /// DeCompressor.UnZipFileOpen, and OK just closes the message.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
            IsLoading = false;
            var boolResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.OkCancel);
            if (boolResult == AppControls.ErrorWindow.Result.Cancel)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }
        }
        /// <summary>
        /// Clears loading and reports any error. Per-client results for this route arrive through
        /// proxy_PdfGeneratedCountReceived instead.
        /// </summary>
        void proxy_GeneratePdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
            }
        }
        #region Derivative Contract

        /// <summary>
        /// Starts the derivative route. It joins the ticked client codes into one filter, builds a
        /// report string per settlement, and sends both to the utility service. It reads the
        /// lstFinalClient and lstFinalSettle fields, which Export and the settlement handlers set.
        /// </summary>
        public void getDerivativeContract()
        {
            IsLoading = true;
            proxy = ServiceFactory.CreateMainReportsClient();
            int lnPageOrientation = 1;
            int lnDisp = 1;
            tcClientfilter = string.Empty;
            tcScripfilter = string.Empty;
            var IsFontsize = 1; //Size of font
            Double lnFaxnumber = 0.0;
            Double lnCaller = 0.0;
            // Codes are comma-joined with no trailing comma: A1, B2 and C3 give "A1,B2,C3", and an
            // empty client list gives "".
            for (int lnMainClient = 0; lnMainClient < lstFinalClient.Count; lnMainClient++)
            {
                orCond = string.Empty;
                orCond = (lnMainClient == lstFinalClient.Count - 1) ? string.Empty : ",";
                tcClientfilter = tcClientfilter + lstFinalClient[lnMainClient].lcClientCode + orCond;
                orCond = null;
            }
            DuplexExpStatus.IntializeValue();
            for (int intCount = 0; intCount < lstFinalSettle.Count(); intCount++)
            {
                tcCliinstfilter = string.Empty;
                // Each settlement's report string is stored in its ErrorFlag so it travels with
                // the list to the service. lcGlobalReportName is overwritten on each pass and ends
                // with the last settlement's string. lnPageOrientation, 1, fills the tnSortorder
                // slot.
                ReportName = ReportStringGeneration(lstFinalSettle[intCount].EXCHCODE, lstFinalSettle[intCount].GROUPNAME, lstFinalSettle[intCount].GROUPCODE, lstFinalSettle[intCount].VALLAN.ToString(), lstFinalSettle[intCount].OPERATION,
                                                        string.Empty, 0, lnPageOrientation, Convert.ToDateTime(lstFinalSettle[intCount].OP_DATE), txtRepLoc.Text, lstFinalSettle[intCount].WAPOPERATION);
                lstFinalSettle[intCount].ErrorFlag = ReportName;
                // DupExchStatus gains one exchange, book type and settlement entry per settlement,
                // each with zero records.
                DupExchStatus.Add(new DuplexExchangeStatus { Exchange = lstFinalSettle[intCount].EXCHCODE, BookType = lstFinalSettle[intCount].GROUPCODE, Settlement = lstFinalSettle[intCount].VALLAN.ToString(), TotalRecords = 0 });
            }
            mClient = ServiceFactory.CreateUtilityServiceClient();
            mClient.derivativescontractPDFCompleted += new EventHandler<FenraTo.UtilityServiceProxy.derivativescontractPDFCompletedEventArgs>(mClient_derivativescontractPDFCompleted);
            mClient.derivativescontractPDFAsync(lstFinalSettle, tcClientfilter, Convert.ToInt32(tnPrintbouncedcontract),
                                                        Convert.ToInt32(tnOnlyfailures),
                                                        Convert.ToInt32(lnDisp), true, tcScripfilter, lnPageOrientation, IsFontsize, lnFaxnumber, lnCaller, tnIgnoresubbroker, tnIgnoreeconfirm, tnIgnoreFamily, "", "", "");

            proxy = null;
            lnPageOrientation = 0;
            lnDisp = 0;
            tcClientfilter = null;
            tcScripfilter = null;
            IsFontsize = 0;
            lnFaxnumber = 0;
            lnCaller = 0;

        }
        /// <summary>
        /// Reply for the derivative request. It decodes the client list from the first entry's
        /// ListItem, sorts it by client name then settlement, and builds one status row per entry.
        /// It then asks the duplex service for the final PDF with lcGlobalReportName and the
        /// returned XML file name. When an error is reported, only the loading flag is cleared.
        /// </summary>
        private void mClient_derivativescontractPDFCompleted(object sender, FenraTo.UtilityServiceProxy.derivativescontractPDFCompletedEventArgs e)
        {
            IsLoading = false;
            loCntrctMast = new List<getContractClientMaster>();
            lstStlemntMstr = null;
            if (e.Error == null)
            {
                if (DeCompressor.Execute(e.Result, out lstStlemntMstr, true))
                {
                    loCntrctMast = DeCompressor.Execute<List<getContractClientMaster>>(lstStlemntMstr[0].ListItem);
                    loCntrctMast = loCntrctMast.OrderBy(x => x.CCLIENTNAME).ThenBy(x=>x.Settlement).ToList();
                    InitialiseChartGridDer(loCntrctMast);
                    MainTab.SelectedTabIndex = 1;
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.myFlipper.StartTimer();
                    loWebSrv = ServiceFactoryDuplex.CreateDuplex();
                    loWebSrv.derivativescontractFinalPDFCompleted += new System.EventHandler<FenraTo.DuplexProxy.derivativescontractFinalPDFCompletedEventArgs>(loWebSrv_derivativescontractFinalPDFCompleted);
                    loWebSrv.derivativescontractFinalPDFAsync(lcGlobalReportName, e.vXmlFileName);
                    // The static status event is attached after the final-PDF request is sent and
                    // detached when DuplexExpStatus raises PDFCompleted.
                    ServiceFactoryDuplex.PdfStatusReceived += new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                    DuplexExpStatus.PDFCompleted += (s1, e1) =>
                    {
                        ServiceFactoryDuplex.PdfStatusReceived -= new ServiceFactoryDuplex.PdfStatusRecd(loWebSrv_PdfStatusReceived);
                    };
                }
            }
            loCntrctMast = null;
            lstStlemntMstr = null;
        }
        /// <summary>
        /// Final-PDF reply: the first returned string is the file name offered for download. The
        /// myFlipper timer is stopped before the save dialog and again after it.
        /// </summary>
        private void loWebSrv_derivativescontractFinalPDFCompleted(object sender, FenraTo.DuplexProxy.derivativescontractFinalPDFCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                var boolResult = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed");
                if (boolResult == AppControls.ErrorWindow.Result.Ok)
                {
                    try
                    {
                        DuplexExpStatus.myFlipper.StopTimer();
                        DownloadEngine = new DownloadEngine();
                        DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                        FileName = e.Result[0];
                        fileDialog = new SaveFileDialog();
                        fileDialog.FileName = FileName;
                        var boolResult1 = fileDialog.ShowDialog();
                        if (boolResult1 == true)
                        {
                            DownloadEngine.fileStream = fileDialog.OpenFile();
                            DownloadEngine.fileDialog = fileDialog;
                            DownloadEngine.DownloadReportFile(FileName, fileDialog.FileName);
                            StartLoadingPanel("Downloading Files..");
                        }
                        DuplexExpStatus.myFlipper.StopTimer();
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
        }
        #endregion

        #endregion

        #region Utilities
        /// <summary>
        /// Builds status rows for the derivative route, one per client and settlement with no
        /// grouping. mlist is the same list passed to DuplexExpStatus.IntializeGrid, so status
        /// updates change these same objects.
        /// </summary>
        public void InitialiseChartGridDer(List<getContractClientMaster> loCntrctLst)
        {
            lstEmailLogGrid = new List<EmailLogGrid>();
            loCntrctLst.ForEach(delegate(getContractClientMaster X)
            {
                lstEmailLogGrid.Add(new EmailLogGrid
                {
                    CCLIENTCODE = X.CCLIENTCODE,
                    CCLIENTNAME = X.CCLIENTNAME,
                    CSENDSTATUS = "Pending",
                    CBRANCHCODE = X.CBRANCHCODE,
                    EXCHCODE = X.EXCHCODE,
                    BOOKTYPE = X.BOOKTYPE,
                    Settlement = X.Settlement
                });
            });
            mlist = lstEmailLogGrid;
            // The EXCHCODE, BOOKTYPE and Settlement columns are added once, guarded by a lookup on
            // the EXCHCODE column name, and placed at visible indices 2 to 4.
            if ((DuplexExpStatus != null) && (DuplexExpStatus.grSendStatus.Columns["EXCHCODE"] == null))
            {
                var exchgCode = new GridColumn();
                exchgCode.Width = 60;
                exchgCode.Header = "Exch";
                exchgCode.FieldName = "EXCHCODE";
                exchgCode.VisibleIndex = 2;
                DuplexExpStatus.grSendStatus.Columns.Add(exchgCode);
                var booktype = new GridColumn();
                booktype.Width = 120;
                booktype.Header = "Book Type";
                booktype.FieldName = "BOOKTYPE";
                booktype.VisibleIndex = 3;
                DuplexExpStatus.grSendStatus.Columns.Add(booktype);
                var settlement = new GridColumn();
                settlement.Width = 80;
                settlement.Header = "Settlement";
                settlement.FieldName = "Settlement";
                settlement.VisibleIndex = 4;
                DuplexExpStatus.grSendStatus.Columns.Add(settlement);
            }
            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
            lstEmailLogGrid = null;
        }

        /// <summary>
        /// Builds the pipe-separated string describing one settlement's contract report: 24 fields
        /// in a fixed order. Company details come from CurrentCompany and options from the combos.
        /// Slots that are always empty here, such as tcSpecialMessage, keep their place, so field
        /// positions never shift.
        /// </summary>
        private string ReportStringGeneration(string tcExchangecode, string tcGroupName, string tcBooktypecode, string tnSettlement,
                                              string tcExchangeOperation, string tcFileName,
                                              int tnRptTabCntr, double tnSortorder, DateTime dtpTranDate, string lcRepLoc, string tcWAPOperation)
        {
            tcFirmnumber = string.Empty;
            tcTelnoFen = string.Empty;
            tcFinancialYear = string.Empty;
            tcOfficeAddress = string.Empty;
            tcTeleFaxNo = string.Empty;
            tcWebsite = string.Empty;
            tcEmailId = string.Empty;
            tcDealingOfficeAddress = string.Empty;
            tcPlace = string.Empty;
            tcReportName = string.Empty;
            tcRptNameStr = string.Empty;
            tcContractNaming = ccboContractNaming.DisplayText;
            tcDigitalprovider = (ccboContractNaming.SelectedItem as tblld).Str1;
            tcOutputType = ccboSendOutput.DisplayText;
            lcGSTCont = cboSelectionCriteria.Text.Contains("GST Implementation") ? "GSTCONTRACT" : "";
            tcTelnoFen = CurrentCompany.Telnofen;
            tcFinancialYear = CurrentCompany.FinancialYear;
            tcOfficeAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;
            tcTeleFaxNo = CurrentCompany.telephone;
            tcWebsite = CurrentCompany.WebSite;
            tcEmailId = CurrentCompany.emailID;
            tcFirmnumber = CurrentCompany.Firmnumber;
            // The option is "Cash" unless the book type code is FU.
            OptionName = "Cash";
            if (tcBooktypecode == "FU")
            {
                OptionName = "Derivative";
            }

            // The first matching rule picks tcReportName, so order matters: book types LB, LA and
            // SR win over any operation code. Example: book type FU with operation N skips the
            // cash rules for N and reaches the Derivative-and-N rule. Operation X depends on the
            // firm number. When nothing matches, the report field stays empty.
            if (tcBooktypecode == "LB" || tcBooktypecode == "LA" || tcBooktypecode == "SR")
                tcReportName = "FenraTo.Web.Reports.SLBMContract";
            else if (tcExchangeOperation == "EZ")
                tcReportName = "FenraTo.Web.Reports.ACECommodity";
            else if (OptionName == "Cash" && tcExchangeOperation == "B" && tcWAPOperation == "B")
                tcReportName = "FenraTo.Web.Reports.BSECashContract";
            else if (OptionName == "Cash" && tcExchangeOperation == "B" && tcWAPOperation == "M")
                tcReportName = "FenraTo.Web.Reports.BSEM_MutualContract";
            else if (OptionName == "Derivative" && tcExchangeOperation == "B" && tcWAPOperation == "B")
                tcReportName = "FenraTo.Web.Reports.BSEFutureContract";
            else if (tcExchangeOperation == "E")
                tcReportName = "FenraTo.Web.Reports.ICEXContract";
            else if (tcExchangeOperation == "M")
                tcReportName = "FenraTo.Web.Reports.CALTATRAContract";
            else if (tcExchangeOperation == "MC")
                tcReportName = "FenraTo.Web.Reports.CALTATRACurrencyContractNew";
            else if (tcExchangeOperation == "SX")
                tcReportName = "FenraTo.Web.Reports.CALTATRADerivativesContract";
            else if (OptionName == "Cash" && tcExchangeOperation == "N" && (tcWAPOperation == "B" || tcWAPOperation == "N"))
                tcReportName = "FenraTo.Web.Reports.NSECashContract";
            else if (OptionName == "Cash" && tcExchangeOperation == "N" && tcWAPOperation == "M")
                tcReportName = "FenraTo.Web.Reports.NSEM_MutualContract";
            else if (tcExchangeOperation == "X" && (CurrentCompany.Firmnumber == "WELTEZA-000001" || CurrentCompany.Firmnumber == "WELTEZA-000002"))
                tcReportName = "FenraTo.Web.Reports.NCDXContract_Britevan";
            else if (tcExchangeOperation == "X")
                tcReportName = "FenraTo.Web.Reports.NCDXCommodities";
            else if (tcExchangeOperation == "Z")
                tcReportName = "FenraTo.Web.Reports.NMCEContract";
            else if (tcExchangeOperation == "XC")
                tcReportName = "FenraTo.Web.Reports.NSECurrencyContract";
            else if (OptionName == "Derivative" && tcExchangeOperation == "N")
                tcReportName = "FenraTo.Web.Reports.NSEFutureContract";
            else if (tcExchangeOperation == "MS")
                tcReportName = "FenraTo.Web.Reports.NSELSPOTContract";
            else if (tcExchangeOperation == "UC")
                tcReportName = "FenraTo.Web.Reports.USEContract";

            lcAlternateColor = cboSelectionCriteria.Text.Contains("Alternate Colour") ? "Y" : "N";
            ReportName = string.Empty;
            tcSpecialMessage = string.Empty;
            // Field order: tcFileName, tcTelnoFen, dtpTranDate in the current culture's default
            // format, tnSortorder, tcReportName, exchange code, group name, settlement,
            // tcExchangeOperation, book type, OptionName, firm number, naming display text,
            // financial year, alternate colour Y/N, lcRepLoc, tcDigitalprovider, bounced flag,
            // failures flag, tnMergecontract, tcWAPOperation, tcSpecialMessage, tcOutputType,
            // lcGSTCont.
            ReportName = tcFileName + "|" + tcTelnoFen + "|" + dtpTranDate + "|" + tnSortorder.ToString().Trim() + "|" + tcReportName +
                         "|" + tcExchangecode + "|" + tcGroupName + "|" + tnSettlement + "|" + tcExchangeOperation + "|" + tcBooktypecode +
                         "|" + OptionName + "|" + tcFirmnumber + "|" + tcContractNaming + "|" + tcFinancialYear + "|" + lcAlternateColor +
                         "|" + lcRepLoc + "|" + tcDigitalprovider + "|" + tnPrintbouncedcontract + "|" + tnOnlyfailures + "|" + tnMergecontract +
                         "|" + tcWAPOperation + "|" + tcSpecialMessage + "|" + tcOutputType + "|" + lcGSTCont;
            lcGlobalReportName = ReportName;
            tcFirmnumber = null;
            tcTelnoFen = null;
            tcFinancialYear = null;
            tcOfficeAddress = null;
            tcTeleFaxNo = null;
            tcWebsite = null;
            tcEmailId = null;
            tcDealingOfficeAddress = null;
            tcPlace = null;
            tcReportName = null;
            tcRptNameStr = null;
            tcContractNaming = null;
            tcDigitalprovider = null;
            OptionName = null;
            return ReportName;
        }

        #endregion

        #region IBaseControl
        public string GetTitle()
        {
            return "Contract File Generation";
        }

        /// <summary>
        /// The start date editor receives focus when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return deStartDate; }
        }

        /// <summary>
        /// Tears the screen down. It aborts each live service client before detaching its handlers,
        /// detaches control events, then clears fields and named controls.
        /// </summary>
        public void Dispose()
        {
            if (mClient != null)
            {
                mClient.Abort();
                mClient.GetCommodityCompleted -= new EventHandler<GetCommodityCompletedEventArgs>(mClient_GetCommodityCompleted);
                mClient.GetClientCompleted -= new EventHandler<GetClientCompletedEventArgs>(mClient_GetClientCompleted);
                mClient.getSettleCompleted -= new EventHandler<getSettleCompletedEventArgs>(mClient_getSettleCompleted);
                mClient.GenerateContractCompleted -= new EventHandler<GenerateContractCompletedEventArgs>(mClient_GenerateContractCompleted);
                mClient.GetDateRangeCompleted -= new EventHandler<GetDateRangeCompletedEventArgs>(mClient_GetDateRangeCompleted);
                mClient.getDerSettCompleted -= new EventHandler<getDerSettCompletedEventArgs>(mClient_getDerSettCompleted);
                mClient.derivativescontractPDFCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.derivativescontractPDFCompletedEventArgs>(mClient_derivativescontractPDFCompleted);
                mClient = null;
            }
            if (mRepClient != null)
            {
                mRepClient.Abort();
                mRepClient.GenerateEntirePdfCompleted -= new EventHandler<GenerateEntirePdfCompletedEventArgs>(_ReportData_GenerateEntirePdfCompleted);
                mRepClient.CreateZipCompleted -= new EventHandler<FenraTo.ReportDataProxy.CreateZipCompletedEventArgs>(mRepClient_CreateZipCompleted);
                mRepClient = null;
            }
            if (_ReportProgressDuplexProxy != null)
            {
                _ReportProgressDuplexProxy.Abort();
                _ReportProgressDuplexProxy.GeneratePdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(proxy_GeneratePdfCompleted);
                _ReportProgressDuplexProxy = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.derivativescontractFinalPDFCompleted -= new EventHandler<FenraTo.DuplexProxy.derivativescontractFinalPDFCompletedEventArgs>(loWebSrv_derivativescontractFinalPDFCompleted);
                loWebSrv = null;
            }
            proxy = null;
            // These control events must be detached before the controls themselves are set to null
            // further down.
            cboExchangeBooktype.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(cboExchangeBooktype_PopupClosed_1);
            grConAddonContract.ItemsSourceChanged -= new ItemsSourceChangedEventHandler(grConAddonContract_ItemsSourceChanged);
            ccboContractNaming.KeyDown -= new KeyEventHandler(ccboContractNaming_KeyDown);
            ctxtSpecialMessage.LostFocus -= new RoutedEventHandler(ctxtSpecialMessage_LostFocus);
            cboSelectionCriteria.KeyDown -= new KeyEventHandler(cboSelectionCriteria_KeyDown);
            if (DownloadEngine != null)
            {
                DownloadEngine.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                DownloadEngine = null;
            }
            cboSelectionCriteria.LostFocus -= new RoutedEventHandler(cboSelectionCriteria_LostFocus_1);

            lstSettlement = null;
            lstFinalSettle = null;
            lstClient = null;
            lstFinalClient = null;
            mlist = null;
            lstDate = null;
            liststr = null;
            dupStatus1 = null;
            DupStatus = null;
            DupExchStatus = null;
            lstShortcutInfo = null;
            temp = null;
            lstImportedClient = null;
            lstEmailLogGrid = null;
            lstSlctOutput = null;
            lstCntrctNmg = null;
            loCntrctLst = null;
            lstStlemntMstr = null;
            lstFilePaths = null;
            Parameter = null;
            loCntrctMast = null;
            _IsPageLoaded = false;
            dateCount = 0;
            asyncCount = 0;
            lnCommodity = 0;
            selAllClient = false;
            selAllExch = false;
            tnIgnoreinstitution = 0;
            tnIgnoresubbroker = 0;
            tnPrintbouncedcontract = 0;
            tnOnlyfailures = 0;
            tnIgnoreeconfirm = 0;
            tnIgnoreFamily = 0;
            tnOnlyEConfirm = 0;
            tnMergecontract = 0;
            datPath = null;
            lcGlobalReportName = null;
            tcDigitalprovider = null;
            tcreportLoc = null;
            textLine = null;
            ReportLocation = null;
            vXmlFileName = null;
            criteria = null;
            tcJustFileName = null;
            tcFileName = null;
            lcExchCnt = null;
            lcFinanceBalFilePath = null;
            FileName = null;
            tcClientfilter = null;
            tcScripfilter = null;
            orCond = null;
            tcCliinstfilter = null;
            ReportName = null;
            tcFirmnumber = null;
            tcTelnoFen = null;
            tcFinancialYear = null;
            tcOfficeAddress = null;
            tcTeleFaxNo = null;
            tcWebsite = null;
            tcEmailId = null;
            tcDealingOfficeAddress = null;
            tcPlace = null;
            tcReportName = null;
            tcRptNameStr = null;
            tcContractNaming = null;
            tcOutputType = null;
            lcGSTCont = null;
            OptionName = null;
            lcAlternateColor = null;
            tcSpecialMessage = null;
            app = null;
            DownloadEngine = null;
            diag = null;
            fileDialog = null;
            _CurrActionControl = null;
            this.DataContext = null;
            this.Content = null;
            deStartDate.EditValue = null;
            deEndDate.EditValue = null;
            // myFlipper is cleared through DuplexExpStatus, so this must stay before
            // DuplexExpStatus is set to null.
            DuplexExpStatus.myFlipper = null;

            MainLayout = null;
            MainTab = null;
            tabSelect = null;
            ContractDetails = null;
            CRUD = null;
            deStartDate = null;
            deEndDate = null;
            lblexchandbooktype = null;
            cboExchangeBooktype = null;
            lytGrpMdl = null;
            lytRepSlctn = null;
            ccboSendOutput = null;
            lytCntctNmg = null;
            ccboContractNaming = null;
            cboSelectionCriteria = null;
            txtRepLoc = null;
            lytSpecialMessage = null;
            ctxtSpecialMessage = null;
            grConAddonContract = null;
            Select = null;
            ClientName = null;
            BrCode = null;
            Family = null;
            DealerCode = null;
            TeamLeader = null;
            IntroducerCode = null;
            RelationshipCode = null;
            grVwContractFileGeneration = null;
            txtCount = null;
            tabExport = null;
            DuplexExpStatus = null;
            wndEmailStatus = null;
            grConExchangeStatus = null;
            grVwExchangeStatus = null;
            ExExchange = null;
            ExBookType = null;
            ExSettlement = null;
            ExCompletedRecords = null;
            lyoutEmailStautus = null;
            grConEmailStatus = null;
            grVwEmailStatus = null;
            ClExchange = null;
            ClBookType = null;
            ClSettlement = null;
            ClCode = null;
            CltName = null;
            clFileName = null;
            ClStatus = null;
        }
        #endregion

    }
}
