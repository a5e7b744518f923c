/*
 * A print/export options window for cumulative cash-segment and related reports, whose behaviour
 * is chosen by the OptionType string passed in. The first constructor copies the client list and
 * filter criteria from a CashSegCumulative screen and condenses that screen's exchange, book type
 * and settlement choices into the criteria. It then runs DefaultSettings, which sets the title,
 * file name, labels and OK/Save/Import actions for each option type. The second constructor serves
 * a SubFinStatement screen and wires OK to OkClickFinStmt, which requests the financial-statement
 * data asynchronously. loMain_getSubFinClientlisttableCompleted then previews or prints the
 * returned zip. SaveClick records printing charges through the same service client.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using Model;
using System.IO;
using DevExpress.XtraReports.UI;
using FenraTo.MainReport;
using FenraTo.ReportDataProxy;
using FenraTo.LDErrorWriter;
using AppControls;
using FenraTo.QuanevoData;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using FenraTo.Web.Reports;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition
{
    /// <summary>
    /// Interaction logic for CashSegmentCumulativeFile.xaml
    /// </summary>
    public partial class CashSegmentCumulativeFile : BaseDXWindow
    {
        #region  [ Variables ]

        /// <summary>
        /// Option code that selects titles, visible layout items and which OK, Save and Import
        /// actions get wired; it is compared only against exact literal strings.
        /// </summary>
        public string OptionType = string.Empty;

        private List<ReoprtOutputType> _listReoprtOutputType = null;
        private List<getClientlisttable> _listClients = null;
        /// <summary>
        /// Output-type state kept for the report run.
        /// </summary>
        private string tnReportOutput = string.Empty;

        /// <summary>
        /// Second client list for the search window; the first constructor fills it through its own
        /// ListHelper.copy call, and GetClientList later points it at the same object as
        /// _listClients.
        /// </summary>
        public List<getClientlisttable> _listClientsAdd = null;
        protected internal List<EmailLogGrid> lstClientsPDF = null;
        /// <summary>
        /// Source screen of the first constructor; OkClick reads its _ClientFilter when no clients
        /// are loaded. It stays null when the second constructor is used.
        /// </summary>
        private CashSegCumulative _TransactionsScreen = null;

        /// <summary>
        /// Created fresh for each request in OkClickFinStmt and SaveClick; a new request replaces
        /// the previous instance.
        /// </summary>
        private FenraTo.MainReportProxy.MainReportsServiceClient loMain = null;
        private FenraTo.ReportDataProxy.MyServiceClient objservice = null;
        private FenraTo.QueryDataProxy.QuanevoDataServiceClient objquery = null;

        private string lcPrnFirm = string.Empty;
        private string lcPrnExchange = string.Empty;
        private string lcPrnBookType = string.Empty;
        private string lcPrnSettlementFrom = string.Empty;
        private string lcPrnSettlementTo = string.Empty;
        private string lcPrnProduct = string.Empty;
        /// <summary>
        /// Owner-code filter, set only when the copied criteria carry a non-blank OOWNCODE.
        /// </summary>
        private string lcClientFilter = string.Empty;
        private DateTime ldPrnFromDate;
        private DateTime ldPrnDateTo;
        private Uploader objUploader;
        private string lcBookTypeCode = string.Empty;
        /// <summary>
        /// Report code sent with printing charges: PPT-000003 for ShortTermL2561, PPT-000004 for
        /// glnocade235/1575, PPT-000005 for glnocade239/2936 and PPT-000006 for Cglobal255. It
        /// stays empty for every other option type, so SaveClick records nothing.
        /// </summary>
        private string tcReportcode = string.Empty;
        private string lcClientcode = string.Empty;
        private string lcUDShugeStr = string.Empty;

        /// <summary>
        /// These check boxes start null; OkClickFinStmt reads chkEntireAccounts and chkUDS, so they
        /// must be assigned before it runs.
        /// </summary>
        private DevExpress.Xpf.Editors.CheckEdit chkAlphabeticalSelect = null;
        private DevExpress.Xpf.Editors.CheckEdit chkRange = null;
        private DevExpress.Xpf.Editors.CheckEdit chkUDS = null;
        private DevExpress.Xpf.Editors.CheckEdit chkEntireAccounts = null;

        /// <summary>
        /// Pending-trade flag sent as 1 or 0; only gltrcader1334 (selection text containing
        /// "Include Pending Trades") and gltrcader1336 (portfolio pickup checked) can set it to 1.
        /// </summary>
        private int tnTradePending = 0;
        private bool loSearchClicked = false;
        private CashSegListParam _listParam = null;

        /// <summary>
        /// Search window created at the end of DefaultSettings, so it stays null when only the
        /// second constructor runs.
        /// </summary>
        public LDSearchWindow frmSearch = null;

        private bool IsRangeFromSelected
        {
            get;
            set;
        }

        private bool IsClosing = false;

        /// <summary>
        /// True when _listClients is null or has no entries; DefaultSettings sets it at the same
        /// moment it disables chkSelectedClient.
        /// </summary>
        private bool IsClientListEmpty
        {
            get;
            set;
        }

        /// <summary>
        /// Filter criteria copied from the source screen; the constructor overwrites
        /// SelectedExchange, SelectedBookType and SelectedSettlement with printable summaries.
        /// </summary>
        private CashSegmentClientEntitySC _objCashSegmentFilterCriteria = null;
        private ModTurnoverSC _objSpecParam = null;

        private List<ListContainer> mListContainer = null;
        private List<getSubFinClientlisttable> _listAccounts = null;
        /// <summary>
        /// Statement screen used by the second constructor; OkClickFinStmt, getProductFilter and
        /// the completion handler read its controls and toggle its IsLoading flag.
        /// </summary>
        private SubFinStatement _SubFinStatement = null;

        #endregion [ Variables ]

        #region  [ Constructor ]

        public CashSegmentCumulativeFile(string _OptionType, CashSegCumulative objCashSegmentScreen, string tcPrnFirm,
            string tcPrnExchange, string tcPrnBookType, string tcPrnProduct, string tcPrnSettlementFrom,
            string tcPrnSettlementTo,
            DateTime tdPrnFromDate, DateTime tdPrnDateTo, string tcprnBookTypeCode = "", string tcClientcode = "")
        {
            InitializeComponent();
            OptionType = _OptionType;
            // Set here and again further down; both assignments use the same control.
            _CurrActionControl = navCrudOK;

            this.Closing += new CancelEventHandler(CashSegmentCumulativeFile_Closing);

            _TransactionsScreen = objCashSegmentScreen;

            // The client list and criteria go through ListHelper calls, so later edits in this
            // window work on what those calls return rather than on the screen's own fields
            // directly.
            _listClients = ListHelper.copy(objCashSegmentScreen.listClients);
            _listClientsAdd = ListHelper.copy(objCashSegmentScreen.listClients);
            _objCashSegmentFilterCriteria = ListHelper.copyListObject(objCashSegmentScreen.objClientListCriteria);

            if (OptionType == "gltrcader1334")
                tnTradePending = objCashSegmentScreen.cboselection.Text.Contains("Include Pending Trades") ? 1 : 0;

            if (OptionType == "gltrcader1336")
                tnTradePending = (objCashSegmentScreen.chkPortfoliopickup.IsChecked ?? false) ? 1 : 0;

            _CurrActionControl = navCrudOK;

            lcPrnFirm = tcPrnFirm;
            lcPrnExchange = tcPrnExchange;
            lcPrnBookType = tcPrnBookType;
            lcPrnSettlementFrom = tcPrnSettlementFrom;
            lcPrnSettlementTo = tcPrnSettlementTo;
            lcPrnProduct = tcPrnProduct;
            ldPrnFromDate = tdPrnFromDate;
            ldPrnDateTo = tdPrnDateTo;
            lcBookTypeCode = tcprnBookTypeCode;
            lcClientcode = tcClientcode;

            // The cast requires the exchange combo's ItemsSource to implement
            // IList<getExchangemaster>; the count is used to detect an "all selected" state.
            int llTotcnt = ((IList<getExchangemaster>)objCashSegmentScreen.cbcExchange.ItemsSource).Count;

            if (!string.IsNullOrWhiteSpace(_objCashSegmentFilterCriteria.OOWNCODE))
                lcClientFilter = _objCashSegmentFilterCriteria.OOWNCODE;

            // When every exchange is selected, the criteria store the word "ALL" instead of the
            // combo's joined text.
            if ((llTotcnt == objCashSegmentScreen.cbcExchange.SelectedItems.Count))
            {
                _objCashSegmentFilterCriteria.SelectedExchange = "ALL";
            }
            else
            {
                _objCashSegmentFilterCriteria.SelectedExchange = objCashSegmentScreen.cbcExchange.Text;
            }

            // Book types follow the same rule, except a partial selection stores GroupCodes rather
            // than display text.
            int tnNoofBookTypes = ((IList<Booktype>)objCashSegmentScreen.cbcBookType.ItemsSource).Count;

            if (tnNoofBookTypes == objCashSegmentScreen.cbcBookType.SelectedItems.Count)
            {
                _objCashSegmentFilterCriteria.SelectedBookType = "ALL";
            }
            else
            {
                string tcBookTypeCodestr = string.Empty;
                string tcBookTypeCodes = string.Empty;

                for (int i = 0; i <= objCashSegmentScreen.cbcBookType.SelectedItems.Count - 1; i++)
                {
                    string tcBookTypeCode = ((Booktype)objCashSegmentScreen.cbcBookType.SelectedItems[i]).GroupCode;
                    // Builds a comma-terminated list: selected GroupCodes A and B give "A,B,", and
                    // the trim below gives "A,B".
                    tcBookTypeCodestr = tcBookTypeCodestr + tcBookTypeCode + ",";
                }

                // The length check keeps Substring from receiving -1 when nothing was selected; in
                // that case SelectedBookType becomes an empty string.
                if (tcBookTypeCodestr.Length > 0)
                {
                    tcBookTypeCodes = tcBookTypeCodestr.Substring(0, tcBookTypeCodestr.Length - 1);
                }

                _objCashSegmentFilterCriteria.SelectedBookType = tcBookTypeCodes;
            }

            // Trimmed spinner texts joined with " To "; for example, 10 and 12 give "10 To 12".
            _objCashSegmentFilterCriteria.SelectedSettlement = objCashSegmentScreen.spnSettlement.Text.Trim() + " To " + objCashSegmentScreen.spnSettleTo.Text.Trim();

            // DefaultSettings must run after the client list is copied, because it disables the
            // selected-client option when that list is null or empty.
            DefaultSettings();

            if (OptionType == "alcader251")
                lytRprtFormat.Visibility = Visibility.Visible;

            if (OptionType == "Cglobal229")
                lcTransType.Visibility = Visibility.Visible;

            if (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade1453" || OptionType == "Famgobnet383")
                lytSpecialMsg.Visibility = Visibility.Visible;
        }

        /// <summary>
        /// Only brInspection2758 is configured here; for any other option type the window just
        /// initializes its components and stores the statement screen, with no OK action assigned.
        /// DefaultSettings is not called from this path.
        /// </summary>
        public CashSegmentCumulativeFile(string _OptionType, SubFinStatement objSubFinStatement, string tcPrnFirm,
            string tcPrnExchange, string tcPrnBookType, string tcPrnProduct, string tcPrnSettlementFrom,
            string tcPrnSettlementTo,
            DateTime tdPrnFromDate, DateTime tdPrnDateTo, string tcprnBookTypeCode = "", string tcClientcode = "")
        {
            InitializeComponent();
            OptionType = _OptionType;
            _CurrActionControl = navCrudOK;
            _SubFinStatement = objSubFinStatement;

            if (OptionType == "brInspection2758")
            {
                AddPrintSelection();

                // The lookup list of the statement screen becomes the client list; the Selected
                // Client box is checked by default below.
                _listClients = ListHelper.copy(objSubFinStatement._lstLookup);

                txtFileName.Text = "INSFINST";
                lcSelectedClient.Label = "Selected Client";

                chkSelectedClient.IsChecked = true;

                ldPrnFromDate = tdPrnFromDate;
                ldPrnDateTo = tdPrnDateTo;

                // OK is bound to OkClickFinStmt instead of OkClick; the lambda always returns true
                // regardless of how the request turns out.
                navCrudOK.OkFunc = () =>
                {
                    OkClickFinStmt();
                    return true;
                };     
            }
        }

        #endregion  [ Constructor ]

        #region  [ Client List ]

        /// <summary>
        /// Feeds _listClients into the search grid and turns off its loading panel. The "No Data
        /// Found" message does not stop the method, so the grid still receives the null list. Any
        /// exception is logged, not rethrown.
        /// </summary>
        private void GetClientList()
        {
            try
            {
                if (_listClients == null)
                {
                    MessageHelper.Show("No Data Found.");
                }

                frmSearch.ItemsSource = _listClients;
                _listClientsAdd = _listClients;
                frmSearch.GridControl.ShowLoadingPanel = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region  [ Methods ]

        /// <summary>
        /// Configures the window from OptionType in several passes: title and file name first, then
        /// the OK action, default entry and empty-list handling, then labels and Save actions
        /// through the switch. Finally it creates the search window and disables the controls. A
        /// later pass can override an earlier one; for example, SubBrokerW431 gets its label only
        /// after the chain.
        /// </summary>
        private void DefaultSettings()
        {
            if (OptionType == "SubBrokerW431")
            {
                Title = "Sub-Broker Wise Sub-Brokerage Details Printout";
                txtFileName.Text = "SUBBROK";
            }
            else if (this.OptionType == "glnocade235" || this.OptionType == "glnocade1575" || this.OptionType == "glnocade239" ||
                this.OptionType == "glnocade2936" || this.OptionType == "glnocade1453" ||
                this.OptionType == "Famgobnet383" || this.OptionType == "Famgobnet385")
            {
                navCrudOK.ShowImport = true;
                navCrudOK.ImportFunc = () =>
                {
                    Import();
                    return true;
                };
            }
            else if (OptionType == "Sglobal290")
            {
                Title = "Scrip Wise Delivery + Speculation Details Printout";
                txtFileName.Text = "SCDELSPE";
            }
            else if (OptionType == "ShortTermL2559" || OptionType == "ShortTermL2561")
            {
                Title = "Short Term + Long Term Capital Gains";
                txtFileName.Text = "GLSHLOPL";

                if (OptionType == "ShortTermL2561")
                {
                    navCrudOK.ShowSave = true;
                    navCrudOK.SaveFunc = () =>
                    {
                        SaveClick();
                        return true;
                    };

                    tcReportcode = "PPT-000003";
                }
            }
            else if (OptionType == "ClientWise226")
            {
                Title = "Bill Summary (Client Wise)";
                txtFileName.Text = "CLBILLSUM";
            }
            else if (OptionType == "Cglobal255")
            {
                Title = "Portfolio Position (Client Wise)";
                layoutItem4.Visibility = Visibility.Visible;
                txtFileName.Text = "PORTPLLO";

                navCrudOK.ShowSave = true;
                navCrudOK.SaveFunc = () =>
                {
                    SaveClick();
                    return true;
                };

                tcReportcode = "PPT-000006";
            }
            else if (OptionType == "Sglobal1006")
            {
                Title = "Portfolio Position (Scrip Wise)";
                layoutItem4.Visibility = Visibility.Visible;
                lcSelectedClient.Label = "Selected Scrip";
                txtFileName.Text = "SCPRTLLO";
            }
            else if (OptionType == "Scgcade276")
            {
                Title = "Scrip wise Transaction Details";
                lcSelectedClient.Label = "Selected Scrip";
                txtFileName.Text = "SCGLSAU";
            }
            else if (OptionType == "Sglobal290")
            {
                txtFileName.Text = "SCDELSPE";
            }

            if (OptionType.Equals("Sglobal290") || OptionType.Equals("glnocade1338"))
            {
                layoutItem5.Visibility = System.Windows.Visibility.Collapsed;
            }

            // Every path through this method binds OK to OkClick, which replaces any earlier
            // OkFunc on the control.
            navCrudOK.OkFunc = () =>
            {
                OkClick();
                return true;
            };

            AddDefaultEntry();

            // A null list and an empty list are handled the same way: the selected-client choice
            // is unchecked and disabled.
            if (_listClients != null)
            {
                if (_listClients.Count == 0)
                {
                    chkSelectedClient.IsEnabled = false;
                    chkSelectedClient.IsChecked = false;
                    IsClientListEmpty = true;
                }
                else
                {
                    IsClientListEmpty = false;
                }
            }
            else
            {
                chkSelectedClient.IsEnabled = false;
                chkSelectedClient.IsChecked = false;
                IsClientListEmpty = true;
            }

            if (OptionType == "SubBrokerW431")
                lcSelectedClient.Label = "Selected Sub-Broker";

            // Options not listed here keep any label set above; for example, Sglobal1006 and
            // Scgcade276 keep "Selected Scrip".
            switch (OptionType)
            {
                case "glnocade235":
                case "glnocade1575":
                case "Famgobnet383":
                case "glnocade237":
                case "glnocade1577":
                case "PersonalAd2764":
                case "Famgobnet2742":
                case "Cglobal229":
                case "glnocade1315":
                case "PersonalAd2566":
                case "glnocade1338":
                case "alcader251":
                case "alcader1375":
                case "alcader253":
                case "Sglobal290":
                case "gltrcader1334":
                case "gltrcader1336":
                case "ShortTermL2559":
                case "ShortTermL2561":
                case "ClientWise226":
                case "Cglobal255":
                case "glnocade239":
                case "glnocade2936":
                case "Famgobnet385":
                case "glnocade2594":
                case "glnocade1453":
                case "glnocade1498":
                case "ArbitrageO1251":
                case "ArbitrageO1253":
                case "glnocade241":
                case "ArbitrageO1672":
                    lcSelectedClient.Label = "Selected Client";

                    if (OptionType == "glnocade239" || OptionType == "glnocade2936")
                    {
                        navCrudOK.ShowSave = true;
                        navCrudOK.SaveFunc = () =>
                        {
                            SaveClick();
                            return true;
                        };

                        tcReportcode = "PPT-000005";
                    }
                    else if (OptionType == "glnocade235" || OptionType == "glnocade1575")
                    {
                        navCrudOK.ShowSave = true;
                        navCrudOK.SaveFunc = () =>
                        {
                            SaveClick();
                            return true;
                        };

                        tcReportcode = "PPT-000004";
                    }

                    break;
                case "scnofo285":
                case "scnofo283":
                case "scnofo281":
                case "scnofo2485":
                case "scnofo2483":
                case "scnofo287":
                    lcSelectedClient.Label = "Selected Scrip";
                    break;
                default:
                    break;
            }

            // Both handlers are attached once, at creation, so each search window event reaches
            // this form a single time.
            frmSearch = new LDSearchWindow();

            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

            EnabledControls(false);
        }

        /// <summary>
        /// Completion of the request made by OkClickFinStmt. It detaches itself first so that only
        /// one reply is handled, then clears the loading state on the statement screen. Only
        /// brInspection2758 replies are rendered. The UserState string is the print-target text
        /// sent with the request, and it selects between a report preview and PrintFactory output.
        /// </summary>
        void loMain_getSubFinClientlisttableCompleted(object sender, FenraTo.MainReportProxy.getSubFinClientlisttableCompletedEventArgs e)
        {
            try
            {
                loMain.getSubFinClientlisttableCompleted -= new EventHandler<FenraTo.MainReportProxy.getSubFinClientlisttableCompletedEventArgs>(loMain_getSubFinClientlisttableCompleted);
                _SubFinStatement.IsLoading = false;
                mListContainer = null;

                // When the call fails, the user sees only "No Data Found"; the error itself is not
                // logged here.
                if (e.Error != null)
                    MessageHelper.Show("No Data Found");
                else
                {
                    if (OptionType == "brInspection2758")
                    {
                        if (e.UserState.Equals("Window Preview"))
                        {
                            // The zip is unpacked as XML before the report object is built, so the
                            // report has its data source ready when ReportModel opens it.
                            DeCompressor.UnZipFile(e.Result, ".xml", false);
                            RptSubFinLedger objRptLedger = new RptSubFinLedger();
                            objRptLedger.Parameters["tcTelnofen"].Value = CurrentCompany.Telnofen;
                            objRptLedger.Parameters["tcfinanceyear"].Value = CurrentCompany.FinancialYear;
                            objRptLedger.Parameters["tdfromdate"].Value = ldPrnFromDate;
                            objRptLedger.Parameters["tdtodate"].Value = ldPrnDateTo;
                            objRptLedger.Parameters["tcProduct"].Value = _SubFinStatement.leProduct.Text;
                            objRptLedger.Parameters["tcCompanyAddress"].Value = CurrentCompany.address1 + " " + CurrentCompany.address2;
                            objRptLedger.Parameters["ExchangeSebiNo"].Value = "";
                            objRptLedger.Parameters["tcFromDate"].Value = "From : " + ldPrnFromDate.ToString("dd/MM/yyyy") + " To : " + ldPrnDateTo.ToString("dd/MM/yyyy") + " For the Financial Year " + CurrentCompany.FinancialYear;
                            objRptLedger.Parameters["tcCINNo"].Value = CurrentCompany.CiNumber;
                            // The file-name parameter is the zip name without ".zip"; for example,
                            // "ABC.zip" gives "ABC".
                            objRptLedger.Parameters["tcFileName"].Value = e.Result.ZipName.Replace(".zip", "");

                            new ReportModel(objRptLedger, _SubFinStatement, "Financial Statement", true);
                        }
                        else if (e.UserState.Equals("DOS Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
                        {
                            if (DeCompressor.ErrorHandle(e.Error))
                            {
                                // Maps the target to a print type: File gives 2, Printer gives 1,
                                // and DOS Preview falls through to 4.
                                int tnPrintType = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;

                                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, tnPrintType);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Collects the filters from the statement screen and this window, hides the window, marks
        /// the statement screen as loading and starts the async request. The result is handled
        /// later in loMain_getSubFinClientlisttableCompleted, which clears the loading flag again.
        /// </summary>
        private void OkClickFinStmt()
        {
            string fcProductFilter = getProductFilter();

            string tcFinyear = _SubFinStatement.cboFinyear.DisplayText;
            int tnDrCrBal = _SubFinStatement.chkVirLed.IsChecked == true ? 1 : 0;

            // The zoomed account code takes priority; the typed code is used only when the zoom
            // box is blank.
            string tcAccCode = string.IsNullOrWhiteSpace(_SubFinStatement.txtAccCodeZoom.Text) ?
                _SubFinStatement.txtAccCode.Text : _SubFinStatement.txtAccCodeZoom.Text;
            string tcUDSRange = "";
            string tcPrintTo = cboSendOutputto.DisplayText;

            // The selected index of the output combo goes to the service as a number, and its
            // display text goes as the user state.
            int tcPrintToInd = cboSendOutputto.SelectedIndex;

            // These rules apply only when Selected Client is unchecked. If both boxes are checked,
            // the UDS block runs second, so its range from butNameFrom is the one sent.
            if (chkSelectedClient.IsChecked == false)
            {
                if (chkEntireAccounts.IsChecked == true)
                {
                    tcUDSRange = "";
                    if (OptionType == "brInspection2758")
                        tcAccCode = "";
                }

                if (chkUDS.IsChecked == true)
                {
                    tcUDSRange = butNameFrom.Text.Trim();
                    if (OptionType == "brInspection2758")
                        tcAccCode = "";
                }
            }

            // Hidden before the call, so the user cannot start a second request while this one is
            // pending.
            Hide();
            _SubFinStatement.IsLoading = true;
            loMain = ServiceFactory.CreateMainReportsClient();
            loMain.getSubFinClientlisttableCompleted += new EventHandler<FenraTo.MainReportProxy.getSubFinClientlisttableCompletedEventArgs>(loMain_getSubFinClientlisttableCompleted);
            loMain.getSubFinClientlisttableAsync(ldPrnFromDate, ldPrnDateTo, tcAccCode, tcUDSRange, null, tcFinyear, fcProductFilter,
              tnDrCrBal, 0, 0, ldPrnFromDate, tcPrintToInd, "brInspection2758", tcPrintTo);
        }


        /// <summary>
        /// Builds an SQL fragment that ORs the selected product codes, or returns "" when the
        /// product box is blank. For codes 5 and 7 the loop gives " Ledger.nProductcode=5 Or
        /// Ledger.nProductcode=7 Or ". Cutting the last three characters removes the final "Or ",
        /// and the result is wrapped as " And ( ... ) ".
        /// </summary>
        private string getProductFilter()
        {
            if (!string.IsNullOrWhiteSpace(_SubFinStatement.leProduct.Text))
            {
                string lcOR = "";

                foreach (ProductMaster item in _SubFinStatement.leProduct.SelectedItems)
                    lcOR += " Ledger.nProductcode=" + item.NPRODUCTCODE + " Or ";

                lcOR = " And (" + lcOR.Substring(0, lcOR.Length - 3) + ") ";

                return lcOR;
            }
            else
                return "";
        }

        /// <summary>
        /// SetDefaultSettings runs first. With no clients loaded (null or empty), the list is
        /// fetched using the source screen's client filter; otherwise the report preview runs at
        /// once.
        /// </summary>
        private void OkClick()
        {
            SetDefaultSettings();

            if (_listClients == null || _listClients.Count == 0)
            {
                LoadClientList(_TransactionsScreen._ClientFilter);
            }
            else
            {
                ReportPreview();
            }
        }
        /// <summary>
        /// Acts only when the output target reads "Printer", a report code is set and the option
        /// type is one of the six listed. It then posts an async printing-charge record with the
        /// client code, report code, current time and the copy count from spNoOfCopies.
        /// </summary>
        private void SaveClick()
        {
            if (cboSendOutputto.DisplayText == "Printer")
            {
                if (!string.IsNullOrWhiteSpace(tcReportcode) && (OptionType == "glnocade235" || OptionType == "glnocade1575" || OptionType == "glnocade239" || OptionType == "glnocade2936" || OptionType == "Famgobnet385" || OptionType == "ShortTermL2561"))
                {
                    DateTime PrintedDate = DateTime.Now;

                    loMain = ServiceFactory.CreateMainReportsClient();
                    loMain.InsertPrintingChargesCompleted += new EventHandler<FenraTo.MainReportProxy.InsertPrintingChargesCompletedEventArgs>(loMain_InsertPrintingChargesCompleted);
                    // Convert.ToInt32 rounds the spinner value to the nearest integer, and the
                    // completion handler is attached before the async call starts.
                    loMain.InsertPrintingChargesAsync(lcClientcode, tcReportcode, PrintedDate, Convert.ToInt32(spNoOfCopies.Value), null);
                }
            }
        }

        #endregion

    }


}
