/*
 * Runs a client fund and securities settlement screen. It loads series, exchanges, banks and saved
 * settings, asks the MIS service for per-client ledger and stock balances, and shows them in an
 * editable grid. Users choose clients by ticking rows, by the header checkbox or from an imported
 * code list. Export then compresses the chosen rows together with the bank and pay-mode lists,
 * uploads them and asks the server to build vouchers. The export reply opens tabs in a fixed
 * order: stock request for the flagged licences, then payment import, then beneficiary-to-client
 * transfer, then the report; a step is skipped when it has no data. Most service calls share the
 * proxyMis field and attach a completion handler that detaches itself.
 */
using System;
using System.CodeDom.Compiler;
using System.IO;
using System.Linq;
using System.Windows;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.ServiceModel;
using System.Reflection;
using System.Windows.Interactivity;
using System.ComponentModel;
using System.Globalization;
using AppControls;
using TalteTra;
using FenraTo.Import;
using System.Windows.Controls.Primitives;
using Microsoft.Win32;
namespace FenraTo.MISReports.StatisticalInformation
{
    public partial class ClientLedgerAndStockClearance : BaseControl, IBaseControl
    {
        #region variable declearation

        /// <summary>
        /// Every MIS call puts a newly created client into this field before it attaches its
        /// completion handler. Handlers detach through this field, and Dispose aborts and unhooks
        /// only the client the field holds at that moment.
        /// </summary>
        FenraTo.MISReportProxy.MISReportsServiceClient proxyMis = null;
        /// <summary>
        /// Day-to-day client used only to fetch the last cheque numbers for the NEFT bank rows when
        /// the NEFT popup closes.
        /// </summary>
        FenraTo.DayToDayProxy.DayToDayServiceClient objService = null;
        /// <summary>
        /// Add-on client shared by the role check and the Excel click logging; CheckRole creates it
        /// when it does not exist yet.
        /// </summary>
        FenraTo.AddonProxy.AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Separate MIS client used only to save the settings layout, so that call does not replace
        /// the client held in proxyMis.
        /// </summary>
        FenraTo.MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        App app = (App)Application.Current;
        /// <summary>
        /// Adhoc charges tab that Export builds from the grid rows with an approved adhoc amount
        /// above zero.
        /// </summary>
        private FenraTo.DayToDay.HoldingTransactionCharges.HoldingTra2476 DpChargesZoom = null;
        private ClientTransfer oClientTrans = null;
        private FenraTo.Import.PaymentImport pymentImport = null;
        private ClStkZoom zoomDetails = null;
        private UploadControl objUploaderClient = null;
        /// <summary>
        /// Payment file bytes taken from slot [2] of the export reply. A non-empty array sends the
        /// flow through the payment import tab; null or empty skips that tab.
        /// </summary>
        private byte[] fileTobePickup = null;
        private CheckBox chkSelectAll = null;
        Uploader objUploader = null;
        /// <summary>
        /// Bytes of the last file read by UploadFile. The pay-mode import parses them and
        /// PaymentImport receives them; the field is null until some file has been read.
        /// </summary>
        private byte[] IFSCCodebyte = null;
        SearchBox grdColumnGenerate = null;
        private DevExpress.Xpf.Grid.GridControl _Grid = null;
        private string lcFileName = string.Empty;
        BindingProperties loProperty = null;
        string p_Error = string.Empty;
        /// <summary>
        /// Server file name from the last Refresh reply. Export uploads the selected rows under
        /// this name, findemexport receives it with ".txt" replaced by ".xml", and Save sends it
        /// with the report.
        /// </summary>
        string lcXmlFileName = string.Empty;
        Binding loBindingDocumentNo = null;
        Stream mStream = null;
        BinaryReader br = null;
        string tcSelect = string.Empty;
        string tcClientcode = string.Empty;
        string tcClientname = string.Empty;
        string tcBranchcode = string.Empty;
        /// <summary>
        /// Name that UploadFile returns for the pay-mode file. It is passed to findemexport and
        /// stays empty when no pay-mode file has been imported.
        /// </summary>
        string tcCliTransferfile = string.Empty;
        Microsoft.Win32.OpenFileDialog objOFD = null;
        string lcFieldHeader = string.Empty;
        string lcFieldName = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        string lcDateCriteria = string.Empty;
        string lcexchange = string.Empty;
        List<string> openForms = new List<string>();
        /// <summary>
        /// File names from slot [4] of the export reply. They are passed on to the stock request
        /// call and to each ClientTransfer tab.
        /// </summary>
        private List<string> bradeLinFiles = new List<string>();

        string tcMainString = string.Empty;
        string tcSubString = string.Empty;
        string tcLedgerFilter = string.Empty;
        string tcDbfalias = string.Empty;
        string tcCollateralFilter = string.Empty;
        string tcClientFilter = string.Empty;
        string bank = string.Empty;
        string sRepHdr = string.Empty;
        string lcColorField = string.Empty;
        string lcColor = string.Empty;
        string lcStr = string.Empty;
        string tcFinancialyear = string.Empty;
        string lcMenuName = string.Empty;
        string textLine = String.Empty;
        string selectedBank = string.Empty;
        /// <summary>
        /// Holds the result of the role check. It stays true until the role reply says otherwise,
        /// and setButtonsAccessebility forces buttons off while it is false.
        /// </summary>
        private bool IsRoleButtonEanble = true;
        /// <summary>
        /// Set once in the constructor and not changed afterwards; it also goes to findemexport as
        /// a plain argument.
        /// </summary>
        bool isBradeLin = false;

        #endregion
        /// <summary>
        /// Client breakup from slot [0] of the export reply, or the list the transfer tab hands
        /// back. The report window receives it as its retention details.
        /// </summary>
        private List<Model.ClientBreakUp> mListClientBreakup = new List<Model.ClientBreakUp>();
        private List<Model.StockPickup> listStockPickup = new List<Model.StockPickup>();
        /// <summary>
        /// Demat transfer rows from slot [3] of the export reply. Whether the list is null or empty
        /// decides whether a transfer tab opens or the flow skips ahead.
        /// </summary>
        private List<Model.BenTransfer> listDemat = new List<Model.BenTransfer>();
        /// <summary>
        /// Pay-mode rows, sent as the fourth export container. The error rows from slot [5] of the
        /// export reply replace them, so a later export sends that error list.
        /// </summary>
        List<Model.ClientPayMode> _ClientPayMode = new List<Model.ClientPayMode>();
        private List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Grid rows from the last Refresh reply; CallReportWindow overwrites the field with only
        /// the selected rows.
        /// </summary>
        private List<Model.ClientLedger> mList = new List<Model.ClientLedger>();
        /// <summary>
        /// Export's reference to the whole grid list, taken just before the selected rows are
        /// filtered out.
        /// </summary>
        private List<Model.ClientLedger> listClientLedgerSelect = null;
        /// <summary>
        /// The selected rows that Export compresses and uploads.
        /// </summary>
        private List<Model.ClientLedger> listClientLedger = null;
        private List<Model.ListContainer> mContainer = null;
        private List<string> mImportList = null;
        private List<Model.ClientLedger> chkclientledgerTemp = null;
        private List<Model.ListContainer> mListContainer = null;
        private List<Model.DefaultBankDetails> _Bank = null;
        /// <summary>
        /// Snapshot of the ticked options in listOther, taken by Refresh and by the zoom request;
        /// it is null when no option is ticked.
        /// </summary>
        private List<object> value = new List<object>();
        /// <summary>
        /// Grid list used by the two import paths; Export declares a local variable of the same
        /// name instead of using this field.
        /// </summary>
        private List<Model.ClientLedger> mGridList = new List<Model.ClientLedger>();
        /// <summary>
        /// Grid list used by the header select-all handlers. NSELECT is set through it on the same
        /// row objects the grid shows.
        /// </summary>
        private List<Model.ClientLedger> chkclientledger = new List<Model.ClientLedger>();
        private List<Model.BankDetails> listBank = new List<Model.BankDetails>();
        /// <summary>
        /// NEFT bank rows. The settings restore, the cheque number lookup and the NEFT popup read
        /// and change them.
        /// </summary>
        private List<Model.DefaultBankDetails> lotrfBank = new List<Model.DefaultBankDetails>();
        private List<Model.getSeriesmaster> listSearies = new List<Model.getSeriesmaster>();
        private List<Model.getClientlisttable> listCashBank = new List<Model.getClientlisttable>();
        private List<Model.GetMarRiskMonitor> SelCri = null;
        /// <summary>
        /// Saved screen settings. The field starts as an empty object, the stored settings from the
        /// master-data reply replace it, and CommandSaveSetting fills it from the controls.
        /// </summary>
        private Model.benoperation _benoperation = new Model.benoperation();
        private List<Model.ListContainer> mListSEBI = null;
        /// <summary>
        /// SMS rows from slot [1] of the Refresh reply. Each SMS click narrows this list to the
        /// clients that are currently selected.
        /// </summary>
        private List<Model.SMSFundRelease> mListSMS = new List<Model.SMSFundRelease>();
        private LDSendSMS gcSMS = null;
        #region constructor

        /// <summary>
        /// Builds the screen in this order: control defaults and the master-data request, then the
        /// toolbar wiring, then the role check. An exception only shows a message, so a partly
        /// built screen still appears.
        /// </summary>
        public ClientLedgerAndStockClearance()
        {
            try
            {
                InitializeComponent();
                _CurrActionControl = myActionCtrl;
                // Starting options are set as ';'-separated text, which must match SeparatorString
                // in the XAML. Several names here are not declared as items in the XAML, so they
                // exist only as text.
                listOther.Text = "Clear Balance;Apply Haircut to Release Stocks;Ignore DP Inactive;Print Financial Statement;Print Demat Statement;Include Cash Turnover;Ignore Pledge Quantity";
                 
                // Sets the default dates, builds the columns and requests master data. It also
                // disables the toolbar buttons, which the master-data reply enables again.
                setDetails();
                myActionCtrl.ShowSettings = true;
                myActionCtrl.ShowSMS = true;
                // Turns on the alternative export flow for the listed licence values; the flag is
                // read again after findemexport.
                isBradeLin = app.lcLicVal == "WELTEZA-000001" || app.lcLicVal == "IFC-000001" || app.lcLicVal == "SSL-000001" || app.lcLicVal == "CSL-000001" || app.lcLicVal == "NSB-000001" || app.lcLicVal == "LKP-000001" || app.lcLicVal == "PCS-000001" || app.lcLicVal == "BPL-000004" || app.lcLicVal == "ACML-00001";
                // Each action wrapper returns true whatever the method did. Save is the only
                // action whose own result is returned.
                myActionCtrl.RefreshFunc = () => { Refresh(); return true; };
                myActionCtrl.ExportToExcelFunc = () => { ExportExcel(); return true; };
                myActionCtrl.ExportFunc = () => { Export(); return true; };
                myActionCtrl.ImportFunc = () => { ImportFunc(); return true; };
                myActionCtrl.InfoFunc = () => { InfoClick(); return true; };
                myActionCtrl.SettingsFunc = () => { CommandSaveSetting(); return true; };
                // Save is a Func<bool> and starts disabled; it is enabled only after a successful
                // export and is also switched by the role check.
                myActionCtrl.SaveFunc = new Func<bool>(CommandSave);
                myActionCtrl.SMSFunc = () => { SendSMSFundRelease(); return true; };
                
                // SMS stays off until a Refresh reply yields its SMS list.
                myActionCtrl.EnableButton(ButtonType.Save, false);
                myActionCtrl.EnableButton(ButtonType.SMS, false);
                // CheckRole finishes asynchronously and may set Import/Export/Save after
                // setDetails has already changed button states.
                CheckRole();
                // Fills the shortcut table that the Info action shows.
                ShortCutBind();
            }
            catch (Exception ex)
            {
                MessageHelper.Show("Error : " + ex.Message + "Method :" + MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region commands
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// The fourth value on the Import, Export and Save rows is the same key that CheckRole
        /// sends to the role service.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import", STr4 = "LDADDONCLIENTSEBICOMPLIANCE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export", STr4 = "LDADDONCLIENTSEBICOMPLIANCE" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Record", STr4 = "LDADDONCLIENTSEBICOMPLIANCE" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }
        /// <summary>
        /// Returns true once the save request has been sent, not once it succeeds. The completion
        /// handler writes the returned batch number into ctxtBatNo and shows it.
        /// </summary>
        private bool CommandSave()
        {
            if (!CheckRefresh())
                return false;
            proxyMis = ServiceFactory.CreateMISReportsClient();
            proxyMis.SebiReportSaveCompleted += new EventHandler<FenraTo.MISReportProxy.SebiReportSaveCompletedEventArgs>(proxyMis_SebiReportSaveCompleted);
            // The record count sent is the whole grid list, not only the selected rows.
            // ItemsSource must be a List<ClientLedger>, or Count throws.
            proxyMis.SebiReportSaveAsync(dtpStartDate.DateTime, dtpPayinDate.DateTime, cboDataCriteria.Text, (grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>).Count(), lcXmlFileName,dtpVouchertDate.DateTime,ctxtBatNo.Text,null);

            return true;
        }
        #endregion
        #region Procedures

        void CallPaymentWindow()
        {
            // A non-empty payment file opens the payment import first; its importSaved event then
            // continues with CallStackClearance, so stock clearance always runs after payments.
            if (fileTobePickup != null && fileTobePickup.Length > 0)
            {
                // The payment bytes travel with the "SEBICOMP" tag and IFSCCodebyte. IFSCCodebyte
                // holds whatever file UploadFile read last, or null when no file was read.
                pymentImport = new FenraTo.Import.PaymentImport(fileTobePickup, "SEBICOMP", false, IFSCCodebyte, "", "");
               
                // The handler detaches itself before it continues, so each payment tab moves the
                // flow forward once.
                pymentImport.importSaved += new EventHandler(pymentImport_importSaved);
                this.AddTabItem(pymentImport, "Payment Import");
            }
            else
                CallStackClearance();
        }
        /// <summary>
        /// Flow for the licences flagged in the constructor. The option flags are read here in the
        /// same way as in CallStackClearance, so an option added to one list must also be added to
        /// the other.
        /// </summary>
        void CallStackForBradeLinClearance()
        {
            // A null listOther.EditValue (nothing ticked) throws on the casts below; every option
            // read in this class assumes at least one option is ticked.
            int lcBenToClientRelease = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Clear Stocks"));
            int lcCollstk = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Collateral Stocks"));
            int lcHaircut = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Apply Haircut to Release Stocks"));
            int lcScriptVarMargin = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Scrip Var Margin"));
            lcDateCriteria = cboDataCriteria.Text;
            short lcConsiderAllSettled = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Consider All settled"));
            int lcPrintFinancialStatement = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Financial Statement"));
            int lcPrintDematStatement = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Demat Statement"));
            int lcIncludeCashTurnover = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Include Cash Turnover"));
            int lcIgnoreMTF = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
            int lcIgnorePledgeQty = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Pledge Quantity"));
            int lcExcludeFutOffMkt = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Exclude Future Offmarket"));
            int lcIgnoreCUSA = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore CUSA Account"));

            // With no demat rows the server is asked to build them; its completion returns to the
            // payment or report step, not back here.
            if (listDemat == null || listDemat.Count == 0)
            {
                proxyMis = ServiceFactory.CreateMISReportsClient();
                proxyMis.BradeLinfindemexportCompleted += new EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs>(proxyMis_BradeLinfindemexportCompleted);

                // The exchange lookup must have a selection, because its CODE is read with no null
                // check. The start date is passed in three separate positions of this call.
                proxyMis.BradeLinfindemexportAsync("", dtpStartDate.DateTime, string.Empty, (cboExchange.SelectedItem as Model.getExchangemaster).CODE, dtpVouchertDate.DateTime, dtpStartDate.DateTime, dtpStartDate.DateTime, dtpMarketDate.DateTime, lcDateCriteria, lcBenToClientRelease, lcCollstk, lcHaircut, lcConsiderAllSettled, lcScriptVarMargin, bradeLinFiles, dtpVarDate.DateTime, lcIgnoreMTF, lcIgnorePledgeQty, dtpledgedate.DateTime, lcExcludeFutOffMkt, lcIgnoreCUSA, dtpPayinDate.DateTime, null);
            }
            else
            {
                // The first argument is true on this path and false in CallStackClearance; this
                // path raises stockChanged, the other stockSaved.
                oClientTrans = new ClientTransfer(true, bradeLinFiles, dtpStartDate.DateTime, dtpVouchertDate.DateTime, dtpMarketDate.DateTime, lcDateCriteria, lcBenToClientRelease, lcCollstk, lcHaircut, lcConsiderAllSettled, lcScriptVarMargin, lcPrintFinancialStatement, lcPrintDematStatement, dtpVarDate.DateTime, lcIgnoreMTF, lcIgnorePledgeQty, dtpledgedate.DateTime, lcExcludeFutOffMkt, lcIgnoreCUSA, dtpPayinDate.DateTime);
                // Later, stockChanged reads BenTransferSource and listClientBreakup back from this
                // tab into the screen's own fields.
                oClientTrans.BenTransferSource = listDemat;
                oClientTrans.oExchange = cboExchange.SelectedItem as Model.getExchangemaster;
                oClientTrans.stockChanged += new EventHandler(oClientTrans_stockChanged);
                this.AddTabItem(oClientTrans, "Requested Stock");
            }
        }
        /// <summary>
        /// Last step before the report. It opens the beneficiary-to-client transfer tab for the
        /// current demat rows, and the tab's stockSaved event opens the report with the transfer
        /// date picked there.
        /// </summary>
        void CallStackClearance()
        {
            // With no demat transfers there is nothing to move, so the report opens straight away
            // using the current time as its transfer date.
            if (listDemat == null || listDemat.Count == 0)
            {
                CallReportWindow(DateTime.Now);
            }
            else
            {
                // These flags come from the same option names as in the stock request path and
                // ClientTransfer receives them in the same order; keep both paths matching when
                // options change.
                int lcBenToClientRelease = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Clear Stocks"));
                int lcCollstk = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Collateral Stocks"));
                int lcHaircut = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Apply Haircut to Release Stocks"));
                lcDateCriteria = cboDataCriteria.Text;
                short lcConsiderAllSettled = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Consider All settled"));
                int lcScriptVarMargin = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Scrip Var Margin"));
                int lcPrintFinancialStatement = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Financial Statement"));
                int lcPrintDematStatement = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Demat Statement"));
                int lcIgnoreMTF = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
                int lcIgnorePledgeQty = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Pledge Quantity"));
                int lcExcludeFutOffMkt = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Exclude Future Offmarket"));
                int lcIgnoreCUSA = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore CUSA Account"));
                oClientTrans = new ClientTransfer(false, bradeLinFiles, dtpStartDate.DateTime, dtpVouchertDate.DateTime, dtpMarketDate.DateTime, lcDateCriteria, lcBenToClientRelease, lcCollstk, lcHaircut, lcConsiderAllSettled, lcScriptVarMargin, lcPrintFinancialStatement, lcPrintDematStatement, dtpVarDate.DateTime, lcIgnoreMTF, lcIgnorePledgeQty, dtpledgedate.DateTime, lcExcludeFutOffMkt, lcIgnoreCUSA, dtpPayinDate.DateTime);
                oClientTrans.BenTransferSource = listDemat;
                oClientTrans.oExchange = cboExchange.SelectedItem as Model.getExchangemaster;
                oClientTrans.stockSaved += new EventHandler(oClientTrans_stockSaved);
                this.AddTabItem(oClientTrans, "Beneficiary to client transfer");
            }
        }
      int GetSelectVal(string OptName)
        {
            // Matches on substring of the joined text, so an option name inside a longer one also
            // counts; "Ignore Haircut" would match any option that contains it.
            if (listOther.Text.Contains(OptName)) return 1;
            return 0;
        }
        /// <summary>
        /// Builds the report tab from the selected rows, many option flags, field values and
        /// _DateTime. _DateTime is the transfer tab's date, or the current time when no transfer
        /// ran.
        /// </summary>
        void CallReportWindow(DateTime _DateTime)
        {
            // Only selected rows go to the report; demat rows with zero stock pickup are dropped.
            mList = (grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>).Where(x => x.NSELECT).ToList();
            short lcConsiderSettledOnly = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Consider All settled"));
            // The additional margin text must parse as a double. Its LostFocus handler, shared
            // with the close-out box, turns an empty or "." text into "0".
            double lcclientaddmargin = Convert.ToDouble(ntxtAddlMargin.Text);
            int lcCollaterals = System.Convert.ToInt32((listOther.EditValue as List<object>).Contains("Collateral Stocks"));
            int lcScrips = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ben holding on demat confirmation"));
            bool lcClubbal = (listOther.EditValue as List<object>).Contains("Club balance in annexure");
            int lcLMR = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Lowest Market Rate"));
            bool lcIncludeMarginAccount = (listOther.EditValue as List<object>).Contains("Include Margin Account");
            int tnscripvar = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Scrip Var Margin"));
            int lcHairCut = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Apply Haircut to Release Stocks"));
            int lcFinRepPrint = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Financial Statement"));
            int lcDPRepPrint = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Print Demat Statement"));
            // Batch number text must be a valid int here, or the conversion throws.
            int lcChequeNoGenForNEFT = Convert.ToInt32(ctxtBatNo.Text);
            int lcIgnoreMTF = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
            int lcINBTransfer = Convert.ToInt32(chkAccruedInterest.IsChecked);
            // These flags come from GetSelectVal, which searches the text, while the flags around
            // them use EditValue.Contains, which needs an exact item. An option name that sits
            // inside a longer one can therefore give different answers.
            int lcClBalance = GetSelectVal("Clear Balance");
            int lcillquid = GetSelectVal("Ignore Illiquid Scrips");
            // The close-out and interest-above amounts must be numeric text here; the close-out
            // box is reset to "0" when it is left empty.
            double lcabove = Convert.ToDouble(ntxtCloseOut.Text);
            int lcintrest = Convert.ToInt32(chkCrBalInt.IsChecked);
            DateTime frmDate = dtpIntStartDate.DateTime;
            DateTime todate = dtpIntEndDate.DateTime;
            int lcbal = GetSelectVal("Include Margin Account");
            int lcexcl = Convert.ToInt32(chkExclFO.IsChecked);
            int lcsetoffbal = Convert.ToInt32(chkSetOffBal.IsChecked);
            double lcintabove = Convert.ToDouble(ntxtIntAbove.Text);
            int lcHairForAll = GetSelectVal("Ignore Haircut");
            int lcPreYr = GetSelectVal("Include Previous Year Ledger");
            int lcSpanMasterIgno = GetSelectVal("Ignore Master Span");
            int lcIgnoreAdhoc = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Adhoc Amount"));
            // The arguments must follow the ReportWindow constructor's order exactly. Many of the
            // values next to each other are ints or doubles, so swapping two of them still
            // compiles.
            ReportWindow rw = new ReportWindow(mList, dtpStartDate.DateTime, dtpPayinDate.DateTime, cboDataCriteria.Text, dtpVouchertDate.DateTime, lcConsiderSettledOnly, dtpMarketDate.DateTime, lcclientaddmargin, lcCollaterals, lcScrips, _DateTime, lcClubbal, lcLMR, lcIncludeMarginAccount, tnscripvar, lcHairCut, lcFinRepPrint, lcDPRepPrint, lcChequeNoGenForNEFT, dtpVarDate.DateTime, lcIgnoreMTF, lcINBTransfer, lcClBalance, lcillquid, lcabove, lcintrest, frmDate, todate, lcbal, lcexcl, lcsetoffbal, lcintabove, lcHairForAll, lcPreYr, lcIgnoreAdhoc, dtpSettDate.DateTime, lcSpanMasterIgno);
            rw.mBenTransfer = listDemat.Where(c => c.NSTOCKPICKUP > 0).ToList();
            rw.dsRetentionDetails = mListClientBreakup;
            this.AddTabItem(rw, "Report Window");
        }

        /// <summary>
        /// The document number binds SERIESCODE of the DataContext (the chosen series) through
        /// NumberGenerator, with the given number as converter parameter. The caller must set
        /// ctxtDocument.DataContext for the text to show.
        /// </summary>
        private void DoDocumentNoBinding(string ConverterParemeter)
        {
            try
            {
                // Each call builds a new binding that replaces the previous one on the text
                // editor, so the last converter parameter given is the one in use.
                loBindingDocumentNo = new Binding();
                loBindingDocumentNo.Path = new PropertyPath("SERIESCODE");
                loBindingDocumentNo.Converter = new NumberGenerator();
                loBindingDocumentNo.ConverterParameter = ConverterParemeter;
                ctxtDocument.SetBinding(DevExpress.Xpf.Editors.TextEdit.TextProperty, loBindingDocumentNo);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Shared check for Refresh and the row double-click. Example: a stock time of 9 passes and
        /// 9.5 is refused; the interest dates are compared in the same way as the start and payin
        /// dates.
        /// </summary>
        private bool DoRefresh()
        {
            try
            {
                // Equal dates are allowed; only a start date after the payin date is refused.
                if (dtpStartDate.DateTime > dtpPayinDate.DateTime)
                {
                    MessageHelper.Show("Start Date Should be less than Payin Date");
                    dtpStartDate.Focus();
                    return false;
                }
                if (dtpIntStartDate.DateTime > dtpIntEndDate.DateTime)
                {
                    MessageHelper.Show("Start Interest Date Should be less than End Interest Date");
                    dtpIntStartDate.Focus();
                    return false;
                }
                // Stock Time must be numeric and between 0 and 9 inclusive; text that is not a
                // number throws and returns false through the catch.
                if ((Convert.ToDouble(spnStockTime.EditValue) < 0) || (Convert.ToDouble(spnStockTime.EditValue) > 9))
                {
                    MessageHelper.Show("Stock Time should be between 0 to 9");
                    spnStockTime.Focus();
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        /// <summary>
        /// Guards Save, Excel export and Export so they cannot run against a grid that has no list
        /// bound.
        /// </summary>
        private bool CheckRefresh()
        {
            try
            {
                if (grLedgerStockClearanceDetails.ItemsSource == null)
                {
                    MessageHelper.Show("Data Not Found. Please Click Refresh first");
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        /// <summary>
        /// Switches only Refresh, Excel, Export and Import. Save and SMS are switched separately by
        /// the export, refresh and role replies.
        /// </summary>
        private void setButtonsAccessebility(bool setEnable)
        {
            // Without role permission the buttons stay disabled whatever is asked for.
            if (!IsRoleButtonEanble)
                setEnable = false;

            myActionCtrl.EnableButton(ButtonType.Refresh, setEnable);
            myActionCtrl.EnableButton(ButtonType.Excel, setEnable);
            myActionCtrl.EnableButton(ButtonType.Export, setEnable);
            myActionCtrl.EnableButton(ButtonType.Import, setEnable); 
        }
        /// <summary>
        /// Sends only for ledger rows currently selected; SMS rows for clients that are not
        /// selected are dropped.
        /// </summary>
        private void SendSMSFundRelease()
        {
            if (mListSMS != null && mListSMS.Count > 0)
            {
                List<Model.SMSSEND> mSourceSMSSend = null;
                gcSMS = new LDSendSMS();
                // The dialog opens with report code 1, confirm and cancel enabled and confirm
                // unticked, and only then are rows bound.
                gcSMS.Width = 1060; gcSMS.Height = 600;
                gcSMS.nReportCode = 1;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                // Selection is read from NSELECT on the bound rows, which CellValueChanging
                // commits as soon as a tick changes.
                var mList55 = (grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>).Where(x => x.NSELECT).ToList();
                // Cross-join of SMS rows with selected rows, matched on trimmed client code;
                // duplicate codes in either list give duplicate messages.
                var mListSMS2 = mListSMS.SelectMany(oT => mList55, (oT, oI) => new
                {
                    Sms = oT,
                    Ledger = oI
                }).Where(oc => oc.Sms.CCLIENTCODE.Trim() == oc.Ledger.CCLIENTCODE.Trim()).Select(x => new Model.SMSFundRelease
                {
                    CCLIENTCODE = x.Sms.CCLIENTCODE,
                    CCLIENTNAME = x.Sms.CCLIENTNAME,
                    CMOBILE = x.Sms.CMOBILE,
                    CMESSAGE = x.Sms.CMESSAGE.PadRight(65000).Substring(0, 65000),
                    CMESSAGE1 = x.Sms.CMESSAGE.PadRight(130000).Substring(65000, 65000),
                    CSENDSMS = "Y"
                }).OrderBy(x => x.CCLIENTCODE).ToList();
                // The filtered list replaces mListSMS, so a second SMS click before the next
                // Refresh works only with the clients already kept.
                mListSMS = mListSMS2;
                mSourceSMSSend = null;
                // CMESSAGE is always padded at line 571, so the empty-message test never removes a
                // row here.
                mSourceSMSSend = mListSMS.Where(a => a.CMOBILE != "" && a.CSENDSMS == "Y" && a.CMESSAGE != "").Select(a => new Model.SMSSEND { CCLIENTCODE = a.CCLIENTCODE, CCLIENTNAME = a.CCLIENTNAME, CMOBILE = a.CMOBILE, CMESSAGE = a.CMESSAGE.PadRight(65000).Substring(0, 65000), CMESSAGE1 = a.CMESSAGE.PadRight(130000).Substring(65000, 65000) ,CSTATUS = "" ,NSelect = true  }).ToList();
                gcSMS.GridControl.ItemsSource = mSourceSMSSend;
                gcSMS.GridControl.ShowLoadingPanel = false;
                // ShowDialog blocks until the SMS window closes, and then the local row list is
                // released.
                gcSMS.ShowDialog(); mSourceSMSSend = null;
            }
        }
        /// <summary>
        /// Checks the inputs, clears the grid and sends the full-list request.
        /// loWebSrv1_fundsecflushoutCompleted then fills the grid, the SMS list and the server file
        /// name. If anything fails before the call is sent, the catch restores the buttons and
        /// stops the flipper.
        /// </summary>
        private void Refresh()
        {
            try
            {
                if (DoRefresh())
                {
                    // The buttons stay off and the flipper keeps running until the completion
                    // handler or the catch below undoes both.
                    setButtonsAccessebility(false);
                    IsLoading = true;
                    // chkSelectAll is set only when the grid header loads; if Refresh runs before
                    // that, this line throws and the catch below restores the buttons.
                    chkSelectAll.IsEnabled = true;
                    chkSelectAll.IsChecked = false;
                    myFlipper.StartTimer();

                    // lnWhere and lcWhich are fixed at 1 and 0; the zoom request sends the same
                    // two values.
                    int lnWhere = 1;
                    int lcWhich = 0;

                    lcexchange = cboExchange.Text;
                    lcDateCriteria = cboDataCriteria.Text;

                    // Every filter string is sent empty, so the request is not narrowed to one
                    // client. The zoom request narrows it by passing client and branch codes as
                    // separate arguments.
                    tcMainString = string.Empty;
                    tcSubString = string.Empty;
                    tcLedgerFilter = string.Empty;
                    // tcDbfalias names the server table used: tblCldata for the full list here,
                    // tblCldataZoom for the single-client view on double-click.
                    tcDbfalias = "tblCldata";
                    tcCollateralFilter = String.Empty;
                    tcClientFilter = string.Empty;
                    int lcClearBalance = 0;
                    int lcValueMargin = 0;
                    int lcIlliquid = 0;
                    int lcTrue = 1;
                    int lcHairCut = 0;
                    int lcClearStocks = 0;
                    int lcOptionSelected = 0;
                    short lcIgnoreMulSpan = 0;
                    short lcIgnoreInstitution = 0;
                    int lcIgnoreInactive = 0;
                    int lcProcessAllClients = 0;
                    // Cash turnover is included by default and only becomes 0 when options are set
                    // but "Include Cash Turnover" is not among them.
                    int lcIncludeCashTurnover = 1;
                    int OnlyZeroAcct = 0;
                    // value is null when no option is ticked; line 637 then calls Contains on it,
                    // and the catch ends the refresh.
                    value = listOther.EditValue as List<object>;
                    if (value != null && value.Count > 0)
                    {
                        lcClearBalance = Convert.ToInt32(value.Contains("Clear Balance"));
                        lcValueMargin = Convert.ToInt32(value.Contains("Scrip Var Margin"));
                        lcIlliquid = Convert.ToInt32(value.Contains("Ignore Illiquid Scrips"));
                        lcHairCut = Convert.ToInt32(value.Contains("Ignore Haircut"));
                        lcClearStocks = Convert.ToInt32(value.Contains("Clear Stocks"));
                        // lcOptionSelected becomes 1 whenever at least one option is ticked, and
                        // stays 0 otherwise.
                        lcOptionSelected = 1;
                        lcIgnoreMulSpan = Convert.ToInt16(value.Contains("Ignore Master Span"));
                        lcIgnoreInstitution = Convert.ToInt16(value.Contains("Ignore Institution"));
                        lcIgnoreInactive = Convert.ToInt16(value.Contains("Ignore Inactive Clients"));
                        lcProcessAllClients = Convert.ToInt16(value.Contains("Process All Clients"));
                        lcIncludeCashTurnover = Convert.ToInt16(value.Contains("Include Cash Turnover"));
                        OnlyZeroAcct = Convert.ToInt16(value.Contains("Only Zero Accounts"));
                    }
                    // Gives 1 when the option is ticked and 0 when it is not; both branches of the
                    // condition lead to the same value.
                    int lcIgnoreMins = value.Contains("Ignore SEBI MTF Client") ? Convert.ToInt16(value.Contains("Ignore SEBI MTF Client")) : 0;
                    // A blank day count is sent as 0; any other text must parse as an int.
                    int lcAccts = string.IsNullOrWhiteSpace(spnTotDays.Text) ? 0 : Convert.ToInt32(spnTotDays.Text);
                    int lcintrest = Convert.ToInt32(chkCrBalInt.IsChecked);
                    int lcbal = GetSelectVal("Include Margin Account");
                    int lcsetoffbal = Convert.ToInt32(chkSetOffBal.IsChecked);
                    int lcexcl = Convert.ToInt32(chkExclFO.IsChecked);
                    int lcIncludeProAccounts = System.Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Pro Accounts"));
                    int lcIgnoreMTF = System.Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
                    int lcIgnorePledgeQty = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Pledge Quantity"));
                    int lcINBTransfer = Convert.ToInt32(chkAccruedInterest.IsChecked);
                    double lcStockTime = Convert.ToDouble(spnStockTime.EditValue);
                    int lcEntireBank = Convert.ToInt16(chkEntireBank.IsChecked);
                    // bank holds the comma-joined codes that lookupBank_PopupClosed wrote into the
                    // text, or an empty text when Entire Bank is on.
                    bank = lookupBank.Text;
                    short ClientSettle = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Consider All settled"));
                    int lcExcludeFutOffMkt = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Exclude Future Offmarket"));
                    int lcIgnoreAdhoc = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Adhoc Amount"));
                    int lcIgnoreCUSA = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore CUSA Account"));
                    int lcSettle30DaysCredit = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Settle 30 Days Credit"));
                    // A blank maximum retain amount is sent as 0; any other text must parse as a
                    // double.
                    double lcMaxRetainAmt = string.IsNullOrWhiteSpace(ntxtMaxRetAmt.Text) ? 0 : Convert.ToDouble(ntxtMaxRetAmt.Text);
                    DateTime lcSettDate = dtpSettDate.DateTime;

                    // The grid is emptied before the call, so until the reply arrives CheckRefresh
                    // treats the screen as not refreshed.
                    grLedgerStockClearanceDetails.ItemsSource = null;
                    // A new client is created for each refresh, and its handler is attached before
                    // the call so the reply always finds it.
                    proxyMis = ServiceFactory.CreateMISReportsClient();

                    proxyMis.fundsecflushoutCompleted += new EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs>(loWebSrv1_fundsecflushoutCompleted);

                    // Many option flags are sent as 0/1 ints taken from the ticked text in
                    // listOther. Option names come from both the editor items and the text set in
                    // the constructor, and must match server-side meaning exactly as written.
                    proxyMis.fundsecflushoutAsync(lcWhich, CurrentCompany.BackEnd, tcMainString, tcSubString, tcLedgerFilter, dtpStartDate.DateTime, lnWhere, tcClientFilter, tcCollateralFilter, tcDbfalias, lcValueMargin, lcClearBalance, lcTrue, dtpMarketDate.DateTime, dtpoa.DateTime, dtpPayinDate.DateTime, lcIlliquid, Convert.ToDouble(ntxtCloseOut.Text), Convert.ToDouble(ntxtAddlMargin.Text), lcDateCriteria, lcINBTransfer, lcintrest, dtpIntStartDate.DateTime, dtpIntEndDate.DateTime, lcbal, lcexcl,
                        lcsetoffbal, lcexchange, Convert.ToDouble(ntxtIntAbove.Text), lcHairCut, lcClearStocks, lcOptionSelected, lcStockTime, lcEntireBank, bank, lcIgnoreMulSpan, lcIgnoreInstitution, lcIgnoreInactive, ClientSettle, lcProcessAllClients, lcIncludeCashTurnover, dtpVarDate.DateTime, lcIgnoreMins, lcAccts, lcIncludeProAccounts, lcIgnoreMTF, lcIgnorePledgeQty, dtpledgedate.DateTime, lcExcludeFutOffMkt, lcIgnoreAdhoc, lcMaxRetainAmt, lcIgnoreCUSA, OnlyZeroAcct, lcSettDate, lcSettle30DaysCredit, Convert.ToDouble(ntxtAddlPer.Text), dtpPayinDate.DateTime, null);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                setButtonsAccessebility(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                myFlipper.StopTimer();
            }
        }

        /// <summary>
        /// Logs the click to option history, exports the grid to Excel XML with the header built
        /// after the last Refresh, and shows the text the export returns.
        /// </summary>
        private void ExportExcel()
        {
            try
            {
                if (CheckRefresh())
                {
                    setButtonsAccessebility(false);
                    this.Cursor = Cursors.Wait;

                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    lcMenuName = "Client Statistical Information - Clien SEBI Compliance - Excel Click";
                    mOptionHistory.OptionHistoryCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                    // The option-history reply only detaches its own handler, and the export does
                    // not wait for it.
                    mOptionHistory.OptionHistoryAsync("MISReports", lcMenuName, 1471, null);

                    DevExpress.Xpf.Grid.GridControl tcGrid = grLedgerStockClearanceDetails;
                    // The export helper receives the client-name field as the colour field, with
                    // Cyan as the colour.
                    lcColorField = "CCLIENTNAME";
                    lcColor = "Cyan";

                    lcStr = ExportToExcel.ExportDataGrid(tcGrid, "ClientLedger.xml", "ClientLedger and Stock Clearance", sRepHdr, CurrentCompany.Telnofen, lcColorField, lcColor, AppResources.XLVersion,0,null);

          
                    // An empty result shows no message.
                    if (lcStr != "")
                    {
                        // The "99~" and "01~" markers are removed from the export result before it
                        // is shown.
                        MessageHelper.Show(lcStr.Replace("99~", "").Replace("01~", ""), "Excel Generated");
                    }

                    this.Cursor = Cursors.Arrow;
                }
                // The buttons come back whether or not the grid had data.
                setButtonsAccessebility(true);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sends the selected rows for voucher generation. It can first open the adhoc charges tab,
        /// then packs four lists into containers, compresses them and uploads them under the
        /// Refresh file name; the upload handler then calls findemexport.
        /// </summary>
        private void Export()
        {
            try
            {
                // The voucher date must be on or after the start date; the same date passes.
                if (dtpVouchertDate.DateTime >= dtpStartDate.DateTime)
                {
                    if (CheckRefresh())
                    {
                        // Adhoc charges open only for the named licence or when Helper.MyCondition
                        // holds. An existing "DP Charges" tab triggers removal of every tab except
                        // "Auto Payment Voucher Generation".
                        if ((app.lcLicVal == "SSL-000001" || Helper.MyCondition()) && GetSelectVal("Adhoc JV Charges") == 1)
                        {
                            // This local variable hides the field of the same name. Only rows with
                            // an approved adhoc amount above zero go to the charges tab.
                            var mGridList = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;
                            var mListAdhoc = mGridList.Where(p => p.NAPPROVEDADHOC > 0).ToList();
                            if (mListAdhoc != null && mListAdhoc.Count > 0)
                            {
                                DpChargesZoom = new FenraTo.DayToDay.HoldingTransactionCharges.HoldingTra2476("ClientSebiZoom", null, mListAdhoc);
                                DpChargesZoom.dtEntryDt.EditValue = dtpStartDate.DateTime;
                                if (this.ContainsTab("DP Charges"))
                                {
                                    // Items are removed while looping over a ToList copy, because
                                    // changing TabControl.Items while enumerating it directly
                                    // throws.
                                    var ItemsAdhoc = TabControl.Items.Cast<DevExpress.Xpf.Core.DXTabItem>().Where(x => !x.Header.Equals("Auto Payment Voucher Generation"));
                                    foreach (DevExpress.Xpf.Core.DXTabItem Item in ItemsAdhoc.ToList())
                                        TabControl.Items.Remove(Item);
                                }
                                this.AddTabItem(DpChargesZoom, "DP Charges");
                            }
                        }
                        listClientLedgerSelect = new List<Model.ClientLedger>();
                        listClientLedger = new List<Model.ClientLedger>();
                        listClientLedgerSelect = (List<Model.ClientLedger>)grLedgerStockClearanceDetails.ItemsSource;

                        // Example: with 50 grid rows and 3 ticked, only those 3 are compressed;
                        // with none ticked the method stops here and shows a message.
                        listClientLedger = listClientLedgerSelect.Where(TempObj => TempObj.NSELECT).ToList();
                        if (listClientLedger.Count <= 0)
                        {
                            MessageHelper.Show("No Data Selected to Export");
                            return;
                        }
                        mContainer = new List<Model.ListContainer>();
                        // The container order (ledger rows, default banks, NEFT banks, pay modes)
                        // is what the server reads; do not reorder.
                        mContainer.Add(new Model.ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(listClientLedger) });
                        mContainer.Add(new Model.ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(leBank.ItemsSource as List<Model.DefaultBankDetails>) });
                        mContainer.Add(new Model.ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(leBankNEFT.ItemsSource as List<Model.DefaultBankDetails>) });
                        mContainer.Add(new Model.ListContainer() { ListItem = DeCompressor.ExecuteCompressInByte(_ClientPayMode) });
                        // Each list is compressed on its own, then the whole container list is
                        // serialised and compressed once more.
                        byte[] serializedByteArray = ServerSerialization.Client.Serialize(mContainer);
                        byte[] buffer4 = DeCompressor.GetCompressedByteArray(serializedByteArray);
                        // The upload reuses lcXmlFileName from the last Refresh; the completion
                        // handler then starts findemexport.
                        objUploader = new Uploader(lcXmlFileName, buffer4);
                        objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                        objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                        objUploader.StartUpload();
                        // The upload error handler or the findemexport reply clears IsLoading; the
                        // buttons come back only with that reply.
                        IsLoading = true;
                        setButtonsAccessebility(false);
                    }
                }
                else
                    MessageHelper.Show("Voucher date cannot be less than Transaction Date");
            }
            catch (Exception ex)
            {
                setButtonsAccessebility(true);
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                IsLoading = false;
            }

        }

        #region Uploader code

        /// <summary>
        /// Reads the file into IFSCCodebyte, queues it on the given upload control and starts the
        /// upload. It returns the file's own name, or null after showing an error.
        /// </summary>
        public string UploadFile(FileInfo vFileInfo, string FileName, UploadControl UploadProgressBar)
        {
            try
            {
                UploadProgressBar.Items.Clear();
                // Disposing the reader also closes this stream, so mStream is closed once the
                // using block ends.
                mStream = vFileInfo.OpenRead();
                using ((br = new BinaryReader(mStream)))
                {
                    // The whole file is held in memory and the int cast limits it to 2 GB.
                    // IFSCCodebyte is reused later, both when the import file is parsed and by
                    // PaymentImport.
                    IFSCCodebyte = br.ReadBytes((int)mStream.Length);
                }
                // The upload item reads from a new MemoryStream over the bytes, so the file on
                // disk is not read a second time.
                UploadProgressBar.Items.Add(new DevExpress.Xpf.Controls.ItemInfo(vFileInfo.Name, new MemoryStream(IFSCCodebyte), null));
                // The upload endpoint is derived by swapping "/service1.svc" for
                // "/UploadHandler.ashx" in the service URL; another service path would leave the
                // URL unchanged.
                UploadProgressBar.WebHandlerUri = new Uri(((App)Application.Current).Current_Url.Replace("/service1.svc", "/UploadHandler.ashx"));
                UploadProgressBar.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(UploadProgressBar_UploadError);
                UploadProgressBar.StartUpload();
                return vFileInfo.Name;
            }
            catch (Exception loException)
            {
                MessageHelper.Show(loException);
                return null;
            }
        }
        #endregion

        /// <summary>
        /// Chooses between the plain client-list import and the pay-mode file import. Only the
        /// listed licence values or Helper.MyCondition get that choice; every other case goes
        /// straight to Import.
        /// </summary>
        private void ImportFunc()
        {
            mGridList = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;
            if (mGridList == null || mGridList.Count == 0)
            {
                MessageHelper.Show("Details does not exist for Import");
            }
            else if (app.lcLicVal == "FOR-000001" || Helper.MyCondition() || app.lcLicVal == "UPS-000001")
            {              

                // OK handling here stands for the Yes button (client list import), and Yes stands
                // for the No button (pay-mode file), following the prompt text.
                var message = MessageHelper.Show("would you like to Import Client (Yes) Import Payment Mode file (No)", "Import Type", MsgBoxBtnType.YesNo);

                if (message == ErrorWindow.Result.OK)
                {
                    Import();
                }
                else if (message == ErrorWindow.Result.Yes)
                {
                    // Pay-mode path: the file is uploaded for findemexport and also parsed from
                    // memory to select clients.
                    objOFD = new Microsoft.Win32.OpenFileDialog();
                    objOFD.Multiselect = false;
                    objOFD.Filter = "All files (*.*)|*.*";
                    if (objOFD.ShowDialog() == true)
                    {
                        objUploaderClient = new UploadControl();
                        // tcCliTransferfile keeps the uploaded name, which findemexport later
                        // sends to the server.
                        this.tcCliTransferfile = UploadFile(new FileInfo(objOFD.FileName), "CliTrMode_" + bllBase.getFileName(), objUploaderClient);
                        mImportList = new List<string>();
                        mGridList = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;
                        Stream astreamImport = new MemoryStream(IFSCCodebyte);
                        StreamReader aStreamReader = new StreamReader(astreamImport, false);
                        string[] lsParamlist;
                        string[] lsTocheck;
                        textLine = aStreamReader.ReadLine();
                        while (textLine != null)
                        {
                            lsParamlist = textLine.Split(new string[] { "|" }, StringSplitOptions.None);
                            lsTocheck = textLine.Split(new char[] { '|' });
                            // Only lines with at least four '|' fields count; the first field is
                            // taken as client code and is not trimmed, unlike the plain import.
                            if (lsParamlist != null && lsParamlist.Length >= 4)
                            {
                                // Example: the line "C001|A|B|C" adds "C001", while "C001|A|B" has
                                // only three fields and is skipped.
                                mImportList.Add(lsParamlist[0]);
                            }
                            textLine = aStreamReader.ReadLine();

                        }
                        // Selection follows the same rules as the select-all handler; clients
                        // missing from the file are unselected, not left as they were.
                        bool considerAll = ((listOther.EditValue as List<object>).Contains("Consider All settled") ? 1 : 0) == 1 ? true : false;
                        mGridList.ForEach(X =>
                        {
                            if (considerAll)
                            {
                                // && binds tighter than ||, so the DP-ID test reads CIDEXIST "Y",
                                // or CIDEXIST "N" with NSECSETTLE zero. Example: a listed client
                                // with "N" and NSECSETTLE 5 ends up unselected.
                                X.NSELECT = mImportList.Contains(X.CCLIENTCODE) && (X.CIDEXIST == "Y" || X.CIDEXIST == "N" && X.NSECSETTLE == 0) ? true : false;
                            }
                            else
                            {
                                // Without "Consider All settled" the row also needs NFUNDSETTLE
                                // above zero. CACTIVE is not checked on this path.
                                X.NSELECT = mImportList.Contains(X.CCLIENTCODE) && X.NFUNDSETTLE > 0 && (X.CIDEXIST == "Y" || X.CIDEXIST == "N" && X.NSECSETTLE == 0) ? true : false;
                            }
                        });

                        // ItemsSource is cleared and then set again so the grid redraws the
                        // NSELECT values changed on the same list.
                        grLedgerStockClearanceDetails.ItemsSource = null;
                        grLedgerStockClearanceDetails.ItemsSource = mGridList;
                    }
                }
            }
            else
                Import();
        }

        /// <summary>
        /// Plain import with one client code per line. Rows are selected by the same rules as the
        /// pay-mode path and, when the option is ticked, have their fund settlement set to zero.
        /// </summary>
        private void Import()
        {
            try
            {

                objOFD = new Microsoft.Win32.OpenFileDialog();
                objOFD.Multiselect = false;
                objOFD.Filter = "All files (*.*)|*.*";
                if (objOFD.ShowDialog() == true)
                {
                    mImportList = new List<string>();
                    mGridList = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;
                    // The stream comes from the dialog and nothing is uploaded on this path, so
                    // tcCliTransferfile keeps its earlier value.
                    Stream astreamImport = objOFD.OpenFile();
                    StreamReader aStreamReader = new StreamReader(astreamImport, false);
                    textLine = aStreamReader.ReadLine();
                    while (textLine != null)
                    {
                        // One trimmed client code per line; comparison with CCLIENTCODE is exact
                        // and case-sensitive.
                        mImportList.Add(textLine.Trim());
                        textLine = aStreamReader.ReadLine();
                    }
                    bool considerAll = ((listOther.EditValue as List<object>).Contains("Consider All settled") ? 1 : 0) == 1 ? true : false;
                    mGridList.ForEach(X =>
                    {
                        if (considerAll)
                        {
                            X.NSELECT = mImportList.Contains(X.CCLIENTCODE) && (X.CIDEXIST == "Y" || X.CIDEXIST == "N" && X.NSECSETTLE == 0) ? true : false;
                        }
                        else
                        {
                            X.NSELECT = mImportList.Contains(X.CCLIENTCODE) && X.NFUNDSETTLE > 0 && (X.CIDEXIST == "Y" || X.CIDEXIST == "N" && X.NSECSETTLE == 0) ? true : false;
                        }
                        // With this option every row gets NFUNDSETTLE set to 0, selected or not,
                        // after its selection has been decided.
                        if ((listOther.EditValue as List<object>).Contains("Mark Zero Fund Settle on Import")) X.NFUNDSETTLE = 0;
                    });                    

                    grLedgerStockClearanceDetails.ItemsSource = null;
                    grLedgerStockClearanceDetails.ItemsSource = mGridList;
                }
            }
            catch (Exception aoException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(aoException.Message, aoException.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
           
        }

        /// <summary>
        /// Shows the pay-mode error rows from the export reply in a new grid tab.
        /// </summary>
        private void ClientPayModeError(List<Model.ClientPayMode> _ClientPayMode)
        {

            _Grid = new DevExpress.Xpf.Grid.GridControl();
            _Grid.View = new AppControls.EvraNex();
            grdColumnGenerate = new SearchBox();
            // The six pipe-separated lists are read by position, so each one must keep six entries
            // in the same column order.
            lcFieldHeader = "Client Code|Bank Code|Bank Account No|Mode of Transfer|IFSC Code|Error Message";
            lcFieldName = "cClientcode|cBankcod|cClibankacctno|cModeofTransfer|cIfsccode|cErrormessage";
            lnColumnWidth = "100|100|150|100|120|250";
            lcDataType = "C|C|C|C|C|C";
            lcColumnVisible = "Y|Y|Y|Y|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N";
            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, _Grid, "");
            _Grid.ItemsSource = _ClientPayMode;
           this.AddTabItem(_Grid, "Client Paymode Error");
            MessageHelper.Show("Issue in Client Paymode Please check the status");

        }
        #endregion

        #region SaveSetting

        /// <summary>
        /// Copies the screen's values into _benoperation, wraps it in a layout record and uploads
        /// it. objUploader_FileUploadCompleted_1 then asks the server to save the layout under the
        /// uploaded file name.
        /// </summary>
        private bool CommandSaveSetting()
        {
            // OK is the Yes answer, which saves; Cancel deletes the stored default settings; No
            // does nothing.
            ErrorWindow.Result r = MessageHelper.Show("Do you want to Save ?", "", AppControls.MsgBoxBtnType.YesNoCancel);
            if (r == ErrorWindow.Result.OK)
            {         
                // Blank fields are skipped, so they keep whatever value _benoperation already held
                // from the loaded settings.
                if (!string.IsNullOrWhiteSpace(cboDataCriteria.Text))
                    _benoperation.tcCriteria = cboDataCriteria.Text;
                if (!string.IsNullOrWhiteSpace(ntxtCloseOut.Text))
                    _benoperation.tcCloseout = Convert.ToDouble(ntxtCloseOut.Text);
                if (!string.IsNullOrWhiteSpace(leSeries.Text))
                    _benoperation.tcseries1 = leSeries.Text;
                if (!string.IsNullOrWhiteSpace(cboExchange.Text))
                    _benoperation.tcexchange = cboExchange.Text;
                if (!string.IsNullOrWhiteSpace(ctxtVoucher.Text))
                    _benoperation.tcVoucherNo = Convert.ToInt32(ctxtVoucher.Text);
                if (!string.IsNullOrWhiteSpace(leCashBank.Text))
                    _benoperation.tcCashBank = leCashBank.Text;
                if (!string.IsNullOrWhiteSpace(leNarration.Text))
                    _benoperation.tcNarration = leNarration.Text;
                if (!string.IsNullOrWhiteSpace(ctxtDocument.Text))
                    _benoperation.tcDocument = Convert.ToString(ctxtDocument.Text);
                if (!string.IsNullOrWhiteSpace(ctxtBatNo.Text))
                    _benoperation.tcBatNo = Convert.ToString(ctxtBatNo.Text);
                if (!string.IsNullOrWhiteSpace(ctxtBankName.Text))
                    _benoperation.ctxtBankName = Convert.ToString(ctxtBankName.Text);
                if (!string.IsNullOrWhiteSpace(spnStockTime.Text))
                    _benoperation.spnStockTime = Convert.ToDouble(spnStockTime.Text);
                if (!string.IsNullOrWhiteSpace(leBank.Text))
                    _benoperation.lcBank = (leBank.ItemsSource as List<Model.DefaultBankDetails>).Where(obj => obj.SERIESCODE != null).ToList();
                if (leBankNEFT.ItemsSource != null)
                {
                    // Only NEFT rows that have a bank code are stored.
                    _benoperation.lcBankNEFT = (leBankNEFT.ItemsSource as List<Model.DefaultBankDetails>).Where(obj => obj.Bankcode != null).ToList();

                    foreach (Model.DefaultBankDetails lsBankNEFT in _benoperation.lcBankNEFT)
                    {
                       // Cheque numbers are reset to 0 on saved NEFT rows. These are the same
                       // objects as the editor's items, so the open editor shows zeros too, and
                       // the NEFT popup fetches fresh numbers when the cheque count is zero.
                       lsBankNEFT.chequeno = 0;
                    }
                }
                if (!string.IsNullOrWhiteSpace(ntxtAddlMargin.Text))
                    _benoperation.ntxtAddlMargin = Convert.ToInt32(ntxtAddlMargin.Text);
                if (!string.IsNullOrWhiteSpace(ctxtChequeDD.Text))
                    _benoperation.ctxtChequeDD = Convert.ToInt64(ctxtChequeDD.Text);
                if (!string.IsNullOrWhiteSpace(txtCashBankBalance.Text))
                    _benoperation.tntCashBankBalance = Convert.ToDouble(txtCashBankBalance.Text);
                if (!string.IsNullOrWhiteSpace(spnTotDays.Text))
                    _benoperation.spnTotDays = Convert.ToInt32(spnTotDays.Text);
                // The accrued-interest state is written on every save, false included, unlike some
                // of the interest flags below it.
                _benoperation.chkAccruedInterest = Convert.ToBoolean(chkAccruedInterest.IsChecked == true);

                // When interest is on, all interest flags are stored as they are; when off, only
                // ticked flags are written, so earlier true values are never cleared.
                if (_benoperation.chkAccruedInterest)
                {
                    _benoperation.tcchkCrBalInt = Convert.ToBoolean(chkCrBalInt.IsChecked == true);
                    _benoperation.tcchkSetoffBal = Convert.ToBoolean(chkSetOffBal.IsChecked == true);
                    _benoperation.ntxtIntAbove = Convert.ToDouble(ntxtIntAbove.Text);
                    _benoperation.tcchkExclFO = Convert.ToBoolean(chkExclFO.IsChecked == true);
                    _benoperation.tcchkSetOffCash = Convert.ToBoolean(chkSetOffCash.IsChecked == true);
                }
                else
                {
                    if (chkCrBalInt.IsChecked == true)
                        _benoperation.tcchkCrBalInt = Convert.ToBoolean(chkCrBalInt.IsChecked == true);
                    if (chkSetOffBal.IsChecked == true)
                        _benoperation.tcchkSetoffBal = Convert.ToBoolean(chkSetOffBal.IsChecked == true);
                    _benoperation.ntxtIntAbove = Convert.ToDouble(ntxtIntAbove.Text);
                    if (chkExclFO.IsChecked == true)
                        _benoperation.tcchkExclFO = Convert.ToBoolean(chkExclFO.IsChecked == true);
                    if (chkSetOffCash.IsChecked == true)
                        _benoperation.tcchkSetOffCash = Convert.ToBoolean(chkSetOffCash.IsChecked == true);
                }

                // The Entire Bank state is written on every save. When it is off, the lookup's
                // bank list must be bound, because it is read with no null check.
                _benoperation.chkEntireBank = Convert.ToBoolean(chkEntireBank.IsChecked == true);
                if (_benoperation.chkEntireBank == false)
                {
                    listBank = lookupBank.ItemsSource as List<Model.BankDetails>;
                    // Bank selection is stored only when "Entire Bank" is off.
                    _benoperation.tcchkEntireBank = listBank.Where(x => x.NSelect).ToList();
                }

                if (!string.IsNullOrWhiteSpace(ntxtMaxRetAmt.Text))
                    _benoperation.ntxtMaxRetAmt = Convert.ToDouble(ntxtMaxRetAmt.Text);

                if (listOther.Text != null)
                {
                    _benoperation.listselection = listOther.Text;
                }

                // The layout record uses the name "ClientSEBIComplience", the same name the Cancel
                // branch deletes. The settings object travels serialised inside LayoutStream.
                Model.LayoutSC Layout = new Model.LayoutSC();
                Layout.cSoftwaretype = "AS";
                Layout.gcUserName = ((App)Application.Current).gcUserid;
                Layout.NReportCode = 1;
                Layout.LayoutName = "ClientSEBIComplience";
                Layout.Status = "S";
                Layout.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);
                byte[] ByteArray = ServerSerialization.Client.Serialize(Layout);
                byte[] Serialize = DeCompressor.GetCompressedByteArray(ByteArray);
                Random loRandom = new Random();
                // A random number plus the UTC time of day gives the upload file a name unlikely
                // to clash; clashes are still possible.
                string fileName = String.Format("{0}{1}", loRandom.Next(1, 1000000), System.Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(fileName, Serialize);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted_1);
                objUploader.StartUpload();
                // True means the upload has started; the save result arrives later as a message
                // from the layout reply.
                return true;
            }
            else if (r == ErrorWindow.Result.Cancel)
            {
                // Cancel removes the stored settings under the same layout name and leaves the
                // current screen values as they are.
                CommonAsyncMethods lcmisservice = new CommonAsyncMethods();
                lcmisservice.DeleteeDefSetting("ClientSEBIComplience");
            }
            return false;
        }

        /// <summary>
        /// Puts saved settings back into the controls once the master lists are bound. Banks are
        /// matched against the rows the lookups already hold.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (_benoperation.tcCriteria != null)
                    cboDataCriteria.Text = _benoperation.tcCriteria;
                // Applied whenever settings arrive; several fields below are gated on tcCriteria
                // being present rather than on their own values.
                ntxtCloseOut.Text = _benoperation.tcCloseout.ToString();
                ctxtVoucher.Text = _benoperation.tcVoucherNo.ToString();
                if (_benoperation.tcseries1 != null)
                    leSeries.Text = _benoperation.tcseries1;
                if (_benoperation.tcexchange != null)
                    cboExchange.Text = _benoperation.tcexchange;
                if (!string.IsNullOrWhiteSpace(leCashBank.Text))
                    leCashBank.Text = _benoperation.tcCashBank;
                if (!string.IsNullOrWhiteSpace(leNarration.Text))
                    _benoperation.tcNarration = leNarration.Text;
                if (_benoperation.tcCriteria != null)
                    ctxtBatNo.Text = _benoperation.tcBatNo;
                if (_benoperation.tcCriteria != null)
                    ctxtBankName.Text = _benoperation.ctxtBankName;
                if (_benoperation.lcBank != null)
                {
                    if (leBank.ItemsSource != null)
                    {
                        
                        // Matching rows are changed in place inside leBank's own list, and the
                        // lookup is not rebound.
                        List<Model.DefaultBankDetails> ltBankSel = (List<Model.DefaultBankDetails>)leBank.ItemsSource;
                        foreach (var item in _benoperation.lcBank)
                        {
                                // Settings are matched to current banks by Bankcode for default
                                // banks and by BankName for NEFT banks; saved entries without a
                                // match are ignored.
                                var Tempsearchsource = ltBankSel.Where(x => x.Bankcode == item.Bankcode).FirstOrDefault();
                                if (Tempsearchsource !=null)
                                {
                                    Tempsearchsource.ChangeFlag = item.ChangeFlag;
                                    Tempsearchsource.SERIESCODE = item.SERIESCODE;
                                    Tempsearchsource.chequeno = item.chequeno;
                                }
                        }
                    }
                }
                if (_benoperation.lcBankNEFT != null)
                {
                    if (leBankNEFT.ItemsSource != null)
                    {
                        // When called from the master-data reply, that handler assigns the NEFT
                        // list after this call returns, and it uses the saved NEFT list directly
                        // when that list has rows.
                        lotrfBank = (List<Model.DefaultBankDetails>)leBankNEFT.ItemsSource;
                        foreach (var item in _benoperation.lcBankNEFT)
                        {
                                var Tempsearchsource = lotrfBank.Where(x=>x.BankName == item.BankName).FirstOrDefault();
                                if (Tempsearchsource != null)
                                {
                                    Tempsearchsource.Bankcode = item.Bankcode;
                                    Tempsearchsource.ChangeFlag = item.ChangeFlag;
                                    Tempsearchsource.SERIESCODE = item.SERIESCODE;
                                    Tempsearchsource.chequeno = item.chequeno;
                                }
                        }
                    }
                }
                if (_benoperation.tcCriteria != null)
                    spnStockTime.Text = _benoperation.spnStockTime.ToString();
                if (_benoperation.tcCriteria != null)
                    leSeries.Text = _benoperation.tcseries1;
                if (_benoperation.tcCriteria != null)
                    ntxtAddlMargin.Text = _benoperation.ntxtAddlMargin.ToString();
                if (_benoperation.tcCriteria != null)
                    ctxtChequeDD.Text = _benoperation.ctxtChequeDD.ToString();
                if (_benoperation.tcCriteria != null)
                    txtCashBankBalance.Text = _benoperation.tntCashBankBalance.ToString();
                if (_benoperation.tcCriteria != null)
                    spnTotDays.Text = _benoperation.spnTotDays.ToString();
                // The accrued-interest checkbox is set first, because the branches below depend on
                // its state.
                chkAccruedInterest.IsChecked = _benoperation.chkAccruedInterest ? true : false;

                if (chkAccruedInterest.IsChecked == true)
                {
                    chkCrBalInt.IsChecked = _benoperation.tcchkCrBalInt ? true : false;
                    chkSetOffBal.IsChecked = _benoperation.tcchkSetoffBal ? true : false;
                    ntxtIntAbove.Text = _benoperation.ntxtIntAbove.ToString();
                    chkExclFO.IsChecked = _benoperation.tcchkExclFO ? true : false;
                    chkSetOffCash.IsChecked = _benoperation.tcchkSetOffCash ? true : false;
                }
                else
                {
                    if (_benoperation.tcchkCrBalInt == true)
                        chkCrBalInt.IsChecked = _benoperation.tcchkCrBalInt ? true : false;
                    if (_benoperation.tcchkSetoffBal == true)
                        chkSetOffBal.IsChecked = _benoperation.tcchkSetoffBal ? true : false;
                    _benoperation.ntxtIntAbove = Convert.ToDouble(ntxtIntAbove.Text);
                    if (_benoperation.tcchkExclFO == true)
                        chkExclFO.IsChecked = _benoperation.tcchkExclFO ? true : false;
                    if (_benoperation.tcchkSetOffCash == true)
                        chkSetOffCash.IsChecked = _benoperation.tcchkSetOffCash ? true : false;
                }
                if (_benoperation.tcCriteria != null)
                    ntxtMaxRetAmt.Text = _benoperation.ntxtMaxRetAmt.ToString();
                chkEntireBank.IsChecked = _benoperation.chkEntireBank ? true : false;
                if (chkEntireBank.IsChecked == false)
                {
                    if (_benoperation.tcchkEntireBank != null)
                    {
                        listBank = lookupBank.ItemsSource as List<Model.BankDetails>;
                        // Restoring an "Entire Bank" off state clears every bank selection instead
                        // of reapplying the saved ones.
                        listBank.Where(x => x.NSelect).ToList().ForEach(y => y.NSelect = false);
                    }
                }

                // The option text is restored as the same ';'-joined text that the save took from
                // listOther.Text.
                if (_benoperation.listselection != null)
                {
                    listOther.Text = _benoperation.listselection;
                }
            }
        }

        /// <summary>
        /// Asks the role service about the LDADDONCLIENTSEBICOMPLIANCE key. The reply can switch
        /// Import, Export and Save at any later moment.
        /// </summary>
        private void CheckRole()
        {
            if (mOptionHistory == null)
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();

            mOptionHistory.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            mOptionHistory.GetRolesDetailsAsync("LDADDONCLIENTSEBICOMPLIANCE", "", "");
        }
        #endregion

        #region event

        /// <summary>
        /// Sets the starting dates, builds the grid columns and requests master data. IsLoading and
        /// the disabled buttons last until that reply is handled.
        /// </summary>
        private void setDetails()
        {

            try
            {
                IsLoading = true;
                setButtonsAccessebility(false);

                // Dates go through dd/MM/yyyy text to drop the time of day. Payin defaults to
                // today plus two calendar days.
                dtpStartDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpPayinDate.EditValue = DateTime.ParseExact(DateTime.Now.AddDays(2).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpMarketDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpoa.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpVouchertDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpIntStartDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpIntEndDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpVarDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpSettDate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                dtpledgedate.EditValue = DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // The columns must exist before the header template is attached and before any
                // Refresh data is bound.
                GridColumnGenerator();

                loProperty = new BindingProperties();
                loProperty.setAccruedInt= true;
                chkAccruedInterest.DataContext = loProperty;

                proxyMis = ServiceFactory.CreateMISReportsClient();
                proxyMis.getClientLedgerAndStockClearanceDetailsCompleted += new EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs>(proxyMis_getClientLedgerAndStockClearanceDetailsCompleted);
                proxyMis.getClientLedgerAndStockClearanceDetailsAsync(null);
                // The labels are made visible before the reply is handled, because the reply fills
                // leBank and leBankNEFT only while these labels are visible.
                lblDefBank.Visibility = Visibility.Visible;
                lblBankNEFT.Visibility = Visibility.Visible;
            }
            catch (Exception ex)
            {
                MessageHelper.Show("Error : " + ex.Message + "Method :" + MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Six parallel pipe lists describe the columns position by position: header, field, width,
        /// type, visibility and summary. Example: position one is "Selection", NSELECT, 70, K, Y,
        /// N, and position two is "Client Code", CCLIENTCODE, 100, C, Y, N. Adding a column means
        /// inserting one entry at the same position in all six lists.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                grLedgerStockClearanceDetails.Columns.Clear();
                grdColumnGenerate = new SearchBox();
                lcFieldHeader = "Selection|Client Code|Client Name|Opening Date|Family Code|Branch Code|Active|LAS Client|UCC Category|Authorization Type|Financial Balance|Adhoc Amount|Current Balance (A)|Settement Payout|Pledge Value|Collateral Value (A1)|Securities Value (B)|Ben Stock Value(B1)|Accrued Interest|Total Balance of Funds and Securities on Settlement (C=A+A1+B)|Derivative Margin Obligation as on Settlement Day EOD(D)|Cash margin to be retained (50% of EOD Margin)|Credit margin for previous day|O/S Settlement Obligation of 2 day cash and 1 day derivatives (E)|Stock whose Payin Pending (F)|Turnover in Cash Segment on Settlement Day(G)|Funds allowed to be retained H=G+F+E+(D+D*125%)|225 % of EOD margin minus cash margin as computed|225% of EOD margin to be retained from funds if available after adjusting securities pledged/repledged or commodities|Amount required to be settled I=C-H|Securities Settle J=Minimum of (B-F)I|Funds Settled (K)=(I-J)|Securities Settled|Funds Released|Dealer Code|Introducer Code|Term Code|SubFamily Code|RelationShip Code|Team Leader|Future Balance|UnReconciled|Clear Balance|OS purchases|Security Logic code|Fund Logic Code|Transaction Done|Last Trade date|Sebi10000 retain Flag|Last Fin. Settle Date|Last Stk. Settle Date|E-Confirmation|ID Exist|Pay Out Status|Branch Name|Region Code|Region Name|Zone Code|Zone Name|DP Id|Dp Code|Mobile No|Default Bank|Default Bank Name|Default Bank A/C No|Branch Mobile No|Finance Settle No of Days|Stock Settle No of Days|Remarks|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Finance Settle|Stock Settle|Approved Amount|Address 1|Address 2|Address 3|State|City|Pincode|Country|Corr. Address 1|Corr. Address 2|Corr. Address 3|City|Corr. Pincode|Corr. Country|Corr. State|Margin After Pledge|NSE FO Margin|BSE FO Margin|CALTATRA FO Margin|NCDX FO Margin|CALTATRA Currency Margin|NSE Currency Margin|BSE Currency Margin|Other FO Margin|NSE Cash Margin|BSE Cash Margin|Other Cash Margin";
                lcFieldName = "NSELECT|CCLIENTCODE|CCLIENTNAME|DOPENINGDATE|CFAMILYCODE|CBRANCHCODE|CACTIVE|CLASCLIENT|CUCCCLIENTCATEGORY|CAUTHORIZATIONTYPE|NFINBALANCE|NADHOCAMOUNT|NCURBALANCE|NSETTLEMENTPAYOUT|NPLEDGEVALUE|NCOLLATERAL|NSECURITYVALUE|NBENSTOCKVALUE|NINTERESTAMOUNT|NTOTALBALANCE|NDERMARBALANCE|nDermar50perbalance|NCREDITMARGIN|NOSOBL|NSTOCKPAYIN|NTURNOVER|NFUNDRETAIN|nMarginafter50per|nBalancemargin|NSETTLEAMT|NSECSETTLE|NFUNDSETTLE|NDEMBEFORE|NSECBEFORE|CDEALERCODE|CINTRODUCERCODE|CTERMCODE|CSUBFAMILY|CRELATIONSHIPCODE|CTEAMLEADER|NFUTUREBALANCE|NUNRECONCILED|NCLEARBALANCE|NOSPURCHASES|CSECSETTLE|CFUNDSETTLE|nDoneTransaction|dTradedate|nSebi10000retain|DFINSETTLEDATE|DSTOCKSETTLEDATE|CECONFIRMATION|CIDEXIST|cPayoutstatusquo|cBranchname|cRocode|cRoname|cZocode|cZoname|cDpid|cDpcode|cMobile|cDefaultbank|cDefaultbankname|cDefaultbankacctno|cBranchmobile|NFINNOOFDAYS|NSTOCKNOOFDAYS|CREMARKS|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|nFincursettle|nStkcursettle|NAPPROVEDADHOC|Address1|Address2|Address3|cState|City|Pincode|Country|cCorrAddress1|cCorrAddress2|cCorrAddress3|City|nCorrPincode|cCorrCountry|cCorrstate|NMARGINAFTERPLEDGE|nNseMarginamount|nBseMarginamount|nCaltatraMarginamount|nNcdxMarginamount|nMcxcurMarginamount|nNsecurMarginamount|nBsecurMarginamount|nOtherfoMarginamount|nNseCashMarginamount|nBseCashMarginamount|nOthercashMarginamount";
                lnColumnWidth = "70|100|200|90|100|70|50|50|120|120|120|120|120|100|120|120|120|120|120|120|120|110|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|120|80|80|80|80|80|90|90|70|40|70|120|50|120|60|120|80|80|110|90|150|110|110|80|80|120|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|50|50|100|120|120|120|100|100|80|80|120|120|120|100|100|80|80|80|120|120|120|120|120|120|120|120|120|120|120";
                lcDataType = "K|C|C|D|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|C|C|C|C|C|N2|N2|N2|N2|C|C|C|D|C|D|D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|N|N2|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                // Generate builds the grid's columns from these lists, so the NSELECT and CREMARKS
                // columns used below exist only after this call.
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, grLedgerStockClearanceDetails, "");
                // The select-all checkbox becomes the header of NSELECT; CREMARKS is the only
                // column editable before data loads.
                grLedgerStockClearanceDetails.Columns["NSELECT"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
                grLedgerStockClearanceDetails.Columns["CREMARKS"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            catch (Exception loException)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(loException.Message, loException.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fetches the last cheque number and the balance for the chosen account under the chosen
        /// series; both lookups must have a selection.
        /// </summary>
        private void leCashBank_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {

                if (leCashBank.ItemsSource == null || leCashBank.SelectedItem == null || leSeries.SelectedItem == null)
                    return;
                IsLoading = true;
                proxyMis = ServiceFactory.CreateMISReportsClient();
                proxyMis.lastchequenoAndShowCashCompleted += new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(loWebSrv1_lastchequenoAndShowCashCompleted);
                // The bank-name box binds to the chosen account row.
                ctxtBankName.DataContext = leCashBank.SelectedItem;

                // The voucher number must parse as int; the reply fills the cheque number and the
                // cash/bank balance.
                proxyMis.lastchequenoAndShowCashAsync((leCashBank.SelectedItem as Model.getClientlisttable).FIBSTYPE, (leCashBank.SelectedItem as Model.getClientlisttable).OOWNCODE, (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE, Convert.ToInt32(ctxtVoucher.Text));

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Sets the next voucher number and the document number from the chosen series. For a
        /// correlated series it also locks the bank and exchange to the series' own values.
        /// </summary>
        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {

                if (leSeries.ItemsSource == null || leSeries.SelectedItem == null)
                    return;

                // The next voucher number is the series' last number plus one. Example:
                // LASTSERIESNO "120" gives 121.
                ctxtVoucher.Text = (Convert.ToInt32((leSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO) + 1).ToString();
                // The document binding receives the last number itself. ctxtVoucher's change
                // handler passes voucher minus one, which comes to the same value.
                DoDocumentNoBinding((leSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO);
                ctxtDocument.DataContext = leSeries.SelectedItem;
                if ((leSeries.SelectedItem as Model.getSeriesmaster).NCORRELATE == "Y")
                {
                    // "> 0" skips a match at index 0, so a correlated bank or exchange in the
                    // first position is not selected automatically.
                    if (leCashBank.GetIndexByKeyValue((leSeries.SelectedItem as Model.getSeriesmaster).BANKCODE.Trim().ToString()) > 0)
                    {
                        leCashBank.SelectedIndex = leCashBank.GetIndexByKeyValue((leSeries.SelectedItem as Model.getSeriesmaster).BANKCODE.Trim().ToString());
                    }
                    // The bank lookup is locked even when no match was found, so it then keeps its
                    // current choice.
                    leCashBank.IsEnabled = false;
                    if (cboExchange.GetIndexByKeyValue((leSeries.SelectedItem as Model.getSeriesmaster).EXCHCODE.ToString()) > 0)
                        cboExchange.SelectedIndex = cboExchange.GetIndexByKeyValue((leSeries.SelectedItem as Model.getSeriesmaster).EXCHCODE.ToString());
                    cboExchange.IsEnabled = false;
                }
                else
                {
                    leCashBank.IsEnabled = true;
                    cboExchange.IsEnabled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            MessageHelper.Show(e.Message);
            IsLoading = false;
        }
        /// <summary>
        /// Runs after the Export upload. It collects the option flags, series and narration, then
        /// starts findemexport, whose reply drives the rest of the flow.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            try
            {
                // Only an item whose state reads "Uploaded" goes on; any other state ends here
                // without a message.
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    int lcBenToClientRelease = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Clear Stocks"));
                    int lcCollstk = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Collateral Stocks"));
                    int lcHaircut = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Apply Haircut to Release Stocks"));
                    int lcLowestMarketRate = Convert.ToInt32((listOther.EditValue as List<object>).Contains("Lowest Market Rate"));
                    lcDateCriteria = cboDataCriteria.Text;
                    proxyMis = ServiceFactory.CreateMISReportsClient();
                    proxyMis.findemexportCompleted += new EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs>(loWebSrv1_findemexportCompleted);
                    int lcConsiderSettledOnly = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Consider All settled"));
                    int lcScrips = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Scrip Var Margin"));
                    // This cheque-number option is the same one that decides whether closing the
                    // NEFT popup fetches cheque numbers.
                    int lcDraftChqNo = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Generate Cheque No for RTGS"));
                    int lcIgnoreDPInactive = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore DP Inactive"));
                    int lcIgnoreMTF = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
                    int lcIgnorePledgeQty = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore Pledge Quantity"));
                    int lcExcludeFutOffMkt = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Exclude Future Offmarket"));
                    int lcUpperSideQty = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Upper Side Quantity"));
                    int TransferToDefault = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Transfer To Default"));
                    int lcIgnoreCUSA = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore CUSA Account"));
                    int lcUseCommonSequence = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Use Common Sequence"));
                    // Both series values stay empty strings when no series is selected.
                    string lcserieCode = string.Empty;
                    string lcserieTag = string.Empty;
                    if ((leSeries.SelectedItem as Model.getSeriesmaster) != null)
                    {
                        lcserieCode = (leSeries.SelectedItem as Model.getSeriesmaster).SERIESCODE;
                        lcserieTag = (leSeries.SelectedItem as Model.getSeriesmaster).SERIESTAG;
                    }

                    Model.getNarrationmaster lanarration = new Model.getNarrationmaster();
                    lanarration = leNarration.SelectedItem as Model.getNarrationmaster;

                    string lcNarration1 = string.Empty;
                    string lcNarration2 = string.Empty;
                    string lcNarration3 = string.Empty;
                    string lcNarration4 = string.Empty;
                    // When no narration is selected, four empty strings are sent.
                    if (lanarration != null)
                    {
                        lcNarration1 = lanarration.NARRATION1;
                        lcNarration2 = lanarration.NARRATION2;
                        lcNarration3 = lanarration.NARRATION3;
                        lcNarration4 = lanarration.NARRATION4;
                    }
                    // Hands the voucher/transfer export to the server once the selected rows have
                    // been uploaded; the XML file name is the uploaded ".txt" name with the
                    // extension swapped, so lcXmlFileName must still hold the name set by the last
                    // Refresh. leCashBank.SelectedItem is cast without a null check, so a
                    // cash/bank account must be selected before Export.
                    proxyMis.findemexportAsync(dtpVouchertDate.DateTime, dtpStartDate.DateTime, lcXmlFileName.Replace(".txt", ".xml"), lcserieCode, lcserieTag, lcNarration1, lcNarration2, lcNarration3, lcNarration4, (leCashBank.SelectedItem as Model.getClientlisttable).OOWNCODE, cboExchange.DisplayText, Convert.ToInt32(ctxtChequeDD.Text), dtpStartDate.DateTime, dtpoa.DateTime, dtpMarketDate.DateTime, lcDateCriteria, lcBenToClientRelease, lcCollstk, lcHaircut, isBradeLin, lcLowestMarketRate, lcConsiderSettledOnly, lcScrips, lcDraftChqNo, lcIgnoreDPInactive, tcCliTransferfile, dtpVarDate.DateTime, lcIgnoreMTF, lcIgnorePledgeQty, dtpledgedate.DateTime, lcExcludeFutOffMkt, lcUpperSideQty, TransferToDefault, lcIgnoreCUSA, dtpPayinDate.DateTime, lcUseCommonSequence,null);
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The Space key opens the criteria list from the keyboard.
        /// </summary>
        private void cboDataCriteria_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboDataCriteria.ShowPopup();
            }
        }
        /// <summary>
        /// Example: typing 121 binds the document number with parameter "120". The new value must
        /// convert to an int.
        /// </summary>
        private void ctxtVoucher_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (ctxtVoucher.Text != "")
            {
                // The document number is recomputed as voucher number minus one, matching the
                // last-number parameter used on series change.
                DoDocumentNoBinding((Convert.ToInt32(e.NewValue) - 1).ToString());
            }
        }
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                cboExchange.ShowPopup();
            }
        }

        #region gridevents
        /// <summary>
        /// Decides for each cell whether editing may start: NSELECT by client status and settlement
        /// amounts, NFUNDSETTLE only when its value is above zero.
        /// </summary>
        private void grViewStockClearanceDetails_ShowingEditor(object sender, DevExpress.Xpf.Grid.ShowingEditorEventArgs e)
        {
            try
            {
                // Negative handles are not data rows, so no per-client rules apply to them.
                if (e.RowHandle < 0) return;
                if (e.Row != null)
                {
                    Model.ClientLedger lsrow = e.Row as Model.ClientLedger;
                    if (e.Column.FieldName == "NSELECT")
                    {
                        // The checks below do not return early, so one click can show several
                        // messages; each one cancels the editor.
                        if (lsrow.CACTIVE != "Y")
                        {
                            e.Cancel = true;
                            MessageHelper.Show("It is not Active Client.");
                        }

                        // CIDEXIST "N" with securities to settle blocks selection. The same rule
                        // appears in the select-all handler and both import paths, so a change
                        // here must be made in all of them.
                        if (lsrow.CIDEXIST == "N" && lsrow.NSECSETTLE > 0)
                        {
                            e.Cancel = true;
                            MessageHelper.Show("DP Id is restricted for this Client");
                        }

                        // With "Consider All settled" a row can be selected even when both fund
                        // and securities settle are zero or less.
                        if (!(listOther.EditValue as List<object>).Contains("Consider All settled"))
                        {
                            // Single & on two bools evaluates both sides and gives the same result
                            // as &&.
                            if (lsrow.NFUNDSETTLE <= 0 & lsrow.NSECSETTLE <= 0)
                            {
                                e.Cancel = true;
                                MessageHelper.Show("Funds are not available for this Client");
                            }
                        }
                    }

                    if (e.Column.FieldName == "NFUNDSETTLE")
                    {
                        // A row with nothing to settle in funds cannot have a fund amount typed
                        // in.
                        if (lsrow.NFUNDSETTLE <= 0)
                        {
                            e.Cancel = true;
                            MessageHelper.Show("You cannot modify data for this cell");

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
        /// Checks a typed fund amount before it is kept, and commits selection ticks at once.
        /// </summary>
        private void grViewStockClearanceDetails_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    Model.ClientLedger lsrow = e.Row as Model.ClientLedger;
                    // The checks run in this order: zero on a selected row, then a negative value,
                    // then a value above the limit. Zero on an unselected row passes all three.
                    if (e.Column.FieldName == "NFUNDSETTLE")
                    {
                        // Upper bound for a manual fund settlement is settle amount minus
                        // securities settled. Example: NSETTLEAMT 10000 and NSECSETTLE 4000 allow
                        // at most 6000; 6500 is rejected and the row edit is cancelled.
                        double lcMaxAllowedval = lsrow.NSETTLEAMT - lsrow.NSECSETTLE;

                        // Zero is refused on a selected row so a row cannot stay selected with
                        // nothing to release; the user has to untick it first.
                        if (Convert.ToDouble(e.Value) == 0 && lsrow.NSELECT)
                        {
                            MessageHelper.Show("Please Unchecked the Record to put zero");
                            grViewStockClearanceDetails.CancelRowEdit();
                        }
                        else
                             if (Convert.ToDouble(e.Value) < 0)
                        {
                            MessageHelper.Show("You cannot enter less than zero");
                            grViewStockClearanceDetails.CancelRowEdit();
                        }
                        else
                              if (Convert.ToDouble(e.Value) > lcMaxAllowedval)
                        {
                            MessageHelper.Show("You cannot enter the more than Fund settled value");
                            grViewStockClearanceDetails.CancelRowEdit();
                        }
                    }

                    if (e.Column.FieldName == "NSELECT")
                    {
                        // Committing at once means NSELECT reaches the bound object straight away,
                        // which matters because Export, the report and SMS filter on NSELECT
                        // rather than on the grid's edit state.
                        grViewStockClearanceDetails.CommitEditing();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Commits the fund amount after CellValueChanging has accepted it, so the bound row holds
        /// it before any export.
        /// </summary>
        private void grViewStockClearanceDetails_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Row != null)
                {
                    if (e.Column.FieldName == "NFUNDSETTLE")
                    {
                        grViewStockClearanceDetails.CommitEditing();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens a zoom for one client. It uses the same checks and option flags as Refresh, but
        /// the tblCldataZoom table plus the client and branch codes; the reply opens a Zoom Details
        /// tab.
        /// </summary>
        private void grViewStockClearanceDetails_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                // Uses the grid's current item and does nothing when there is none.
                Model.ClientLedger lscurrentitem = grLedgerStockClearanceDetails.CurrentItem as Model.ClientLedger;
                if (lscurrentitem == null)
                    return;
                if (this.DoRefresh())
                {
                    tcClientcode = lscurrentitem.CCLIENTCODE;
                    tcClientname = lscurrentitem.CCLIENTNAME;
                    tcBranchcode = lscurrentitem.CBRANCHCODE;

                    setButtonsAccessebility(false);

                    IsLoading = true;
                    myFlipper.StartTimer();
                    int lnWhere = 1;
                    int lcWhich = 0;

                    lcexchange = cboExchange.Text;
                    lcDateCriteria = cboDataCriteria.Text;

                    tcMainString = string.Empty;
                    tcSubString = string.Empty;
                    tcLedgerFilter = string.Empty;
                    tcDbfalias = "tblCldataZoom";
                    tcCollateralFilter = String.Empty;
                    tcClientFilter = string.Empty;
                    int lcClearBalance = 0;
                    int lcValueMargin = 0;
                    int lcIlliquid = 0;
                    int lcTrue = 1;
                    int lcHairCut = 0;
                    int lcintrest = Convert.ToInt32(chkCrBalInt.IsChecked);
                    int lcsetoffbal = Convert.ToInt32(chkSetOffBal.IsChecked);
                    int lcSetOffCash = Convert.ToInt32(chkSetOffCash.IsChecked);
                    int lcexcl = Convert.ToInt32(chkExclFO.IsChecked);
                    int lcAccruedInt = Convert.ToInt32(chkAccruedInterest.IsChecked);
                    int lcIgnoreMTF = Convert.ToInt16((listOther.EditValue as List<object>).Contains("Ignore SEBIMTF Product"));
                    value = listOther.EditValue as List<object>;
                    if (value != null && value.Count > 0)
                    {
                        lcClearBalance = Convert.ToInt32(value.Contains("Clear Balance"));
                        lcValueMargin = Convert.ToInt32(value.Contains("Scrip Var Margin"));
                        lcIlliquid = Convert.ToInt32(value.Contains("Ignore Illiquid Scrips"));
                        lcHairCut = Convert.ToInt32(value.Contains("Ignore Haircut"));
                    }

                    // The financial year is sent empty.
                    tcFinancialyear = string.Empty;
                    proxyMis = ServiceFactory.CreateMISReportsClient();
                    proxyMis.clifundsecflushoutCompleted += new EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs>(loWebSrv1_clifundsecflushoutCompleted);

                    proxyMis.clifundsecflushoutAsync(lcWhich, CurrentCompany.BackEnd, tcMainString, tcSubString, tcLedgerFilter, dtpStartDate.DateTime, lnWhere, tcClientFilter, tcCollateralFilter, tcDbfalias, lcValueMargin, lcClearBalance, lcTrue, dtpMarketDate.DateTime, dtpoa.DateTime, dtpPayinDate.DateTime, lcIlliquid, Convert.ToDouble(ntxtCloseOut.Text), Convert.ToDouble(ntxtAddlMargin.Text), lcDateCriteria, tcFinancialyear, lcAccruedInt, lcintrest, dtpIntStartDate.DateTime, dtpIntEndDate.DateTime, lcSetOffCash, lcexcl, lcsetoffbal, lcexchange, Convert.ToDouble(ntxtIntAbove.Text), tcClientcode, tcBranchcode, lcHairCut, dtpVarDate.DateTime, lcIgnoreMTF, dtpPayinDate.DateTime, null);
                }
            }
            catch (Exception ex)
            {
                setButtonsAccessebility(true);
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                myFlipper.StopTimer();
            }
        }

        /// <summary>
        /// Clears the tick on the rows the grid currently shows.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            try
            {
                chkclientledger = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;

                if (chkclientledger != null)
                {
                    chkclientledgerTemp = new List<Model.ClientLedger>();

                    // Only rows the grid currently shows, after filtering or sorting, are
                    // collected. Unticking the header clears NSELECT just for those rows and keeps
                    // selections on rows hidden by a filter.
                    for (int i = 0; i < grLedgerStockClearanceDetails.VisibleRowCount; i++)
                    {
                        Model.ClientLedger clientrow = grLedgerStockClearanceDetails.GetRow(i) as Model.ClientLedger;
                        chkclientledgerTemp.Add(clientrow);
                    }
                    // The copy is shallow, so NSELECT is set on the same objects the grid is bound
                    // to; resetting ItemsSource afterwards makes the grid show the change.
                    List<Model.ClientLedger> tempclientledger = chkclientledger.Select(x => x).ToList();
                    // Example: visible rows A and B and hidden row C are all ticked; unticking the
                    // header clears A and B and leaves C ticked.
                    tempclientledger.ForEach(y => y.NSELECT = !chkclientledgerTemp.Contains(y) && y.NSELECT);
                    grLedgerStockClearanceDetails.ItemsSource = null;
                    grLedgerStockClearanceDetails.ItemsSource = chkclientledger;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Ticks the visible rows that pass the same rules as a manual tick; this handler never
        /// clears a tick.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            try
            {
                chkclientledger = grLedgerStockClearanceDetails.ItemsSource as List<Model.ClientLedger>;

                if (chkclientledger != null)
                {
                    chkclientledgerTemp = new List<Model.ClientLedger>();

                    for (int i = 0; i < grLedgerStockClearanceDetails.VisibleRowCount; i++)
                    {
                        Model.ClientLedger clientrow = grLedgerStockClearanceDetails.GetRow(i) as Model.ClientLedger;
                        chkclientledgerTemp.Add(clientrow);
                    }
                    if ((listOther.EditValue as List<object>).Contains("Consider All settled"))
                    {
                        // With "Consider All settled", CACTIVE and the settlement amounts are not
                        // checked; only the DP-ID rule applies.
                        List<Model.ClientLedger> tempclientledger = chkclientledger.Select(x => x).ToList();
                        // Visible rows that pass the DP-ID rule become selected; rows that fail,
                        // or are hidden, keep their current NSELECT rather than being cleared.
                        tempclientledger.ForEach(y => y.NSELECT = chkclientledgerTemp.Contains(y) && (y.CIDEXIST == "Y" || (y.CIDEXIST == "N" && y.NSECSETTLE == 0)) ? true : y.NSELECT);
                    }
                    else
                    {
                        List<Model.ClientLedger> tempclientledger = chkclientledger.Select(x => x).ToList();
                        // Without "Consider All settled" a row must also be active and have
                        // something to settle in funds or securities. This matches the
                        // ShowingEditor rules, so header selection cannot pick a row the cell
                        // editor would refuse.
                        tempclientledger.ForEach(y => y.NSELECT = chkclientledgerTemp.Contains(y) && (y.NFUNDSETTLE > 0 || y.NSECSETTLE > 0) && y.CACTIVE == "Y" && (y.CIDEXIST == "Y" || (y.CIDEXIST == "N" && y.NSECSETTLE == 0)) ? true : y.NSELECT);
                    }
                    grLedgerStockClearanceDetails.ItemsSource = null;
                    grLedgerStockClearanceDetails.ItemsSource = chkclientledger;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #endregion

        /// <summary>
        /// A blank voucher becomes "0", so later int conversions of the voucher text succeed.
        /// </summary>
        private void ctxtVoucher_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ctxtVoucher.EditValue.ToString() == "")
            {
                ctxtVoucher.Text = "0";
            }
        }

        private void cboDataCriteria_LostFocus(object sender, RoutedEventArgs e)
        {
            if (cboDataCriteria.SelectedIndex < 0)
            {
                // With no valid choice the criteria falls back to the second entry.
                cboDataCriteria.SelectedIndex = 1;
            }
        }

        private void ntxtCloseOut_LostFocus(object sender, RoutedEventArgs e)
        {
            var text = sender as DevExpress.Xpf.Editors.TextEdit;
            if (text.Text == "" || text.Text == ".")
                text.Text = "0";
        }

        /// <summary>
        /// A blank cheque number becomes "1"; findemexport converts this text to an int.
        /// </summary>
        private void ctxtChequeDD_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ctxtChequeDD.Text == "")
            {
                ctxtChequeDD.Text = "1";
            }
        }

        private void lookupBank_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (lookupBank.ItemsSource == null)
                return;
            listBank = lookupBank.ItemsSource as List<Model.BankDetails>;
            selectedBank = string.Empty;
               // Selected bank codes are joined with commas and the trailing comma is removed;
               // selecting none switches "Entire Bank" back on.
               listBank.Where(X => X.NSelect).ToList().ForEach(x => selectedBank = selectedBank + x.Bankcode + ",");
            
            if (!string.IsNullOrEmpty(selectedBank))
            {
                // Example: ticking banks B1 and B2 builds "B1,B2,", which is shown as "B1,B2".
                lookupBank.Text = selectedBank.Remove(selectedBank.LastIndexOf(','));
            }
            else
            {
                lookupBank.Text = selectedBank;
                chkEntireBank.IsChecked = true;
            }
        }

        /// <summary>
        /// Turning Entire Bank on clears both the lookup's own selection and the NSelect flags on
        /// its rows; turning it off changes nothing here.
        /// </summary>
        private void chkEntireBank_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (Convert.ToBoolean(e.NewValue))
            {
                lookupBank.UnselectAllItems();
                listBank = lookupBank.ItemsSource as List<Model.BankDetails>;
                listBank.Where(x => x.NSelect).ToList().ForEach(y => y.NSelect = false);
                lookupBank.Text = string.Empty;
            }
        }

        /// <summary>
        /// Only the first added item is examined. GetItemByKeyValue must find each partner name, or
        /// setting IsSelected on the result throws.
        /// </summary>
        private void listOther_PopupContentSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            // Option pairs that cannot be used together: ticking one side unticks the other, for
            // Ignore Haircut versus Scrip Var Margin or Apply Haircut, and for the two Collateral
            // options.
            if (e.AddedItems.Count != 0 && (e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Ignore Haircut")
            {
                var item1 = listOther.GetItemByKeyValue("Scrip Var Margin");
                var item2 = listOther.GetItemByKeyValue("Apply Haircut to Release Stocks");
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item1).IsSelected = false;
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item2).IsSelected = false;
            }
            if (e.AddedItems.Count != 0 && ((e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Scrip Var Margin" || (e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Apply Haircut to Release Stocks"))
            {
                var item3 = listOther.GetItemByKeyValue("Ignore Haircut");
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item3).IsSelected = false;
            }
            if (e.AddedItems.Count != 0 && (e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Collateral Stocks")
            {
                var item4 = listOther.GetItemByKeyValue("Collateral Without Stocks");
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item4).IsSelected = false;
            }
            if (e.AddedItems.Count != 0 && (e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Collateral Without Stocks")
            {
                var item5 = listOther.GetItemByKeyValue("Collateral Stocks");
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item5).IsSelected = false;
            }
            if (e.AddedItems.Count != 0 && (e.AddedItems[0] as DevExpress.Xpf.Editors.ComboBoxEditItem).Content.ToString() == "Apply Haircut to Release Stocks")
            {
                var item6 = listOther.GetItemByKeyValue("Ignore Haircut");
                ((DevExpress.Xpf.Editors.ComboBoxEditItem)item6).IsSelected = false;
            }
        }

        private void listOther_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                listOther.ShowPopup();
            }
        }

        /// <summary>
        /// Detaches before it goes on, so a second save from the same tab does not open another
        /// report.
        /// </summary>
        private void oClientTrans_stockSaved(object sender, EventArgs e)
        {
            oClientTrans.stockSaved -= new EventHandler(oClientTrans_stockSaved);

            DateTime dttransferdt = (sender as ClientTransfer).dtpTransferDate.DateTime;
            CallReportWindow(dttransferdt);

        }
        /// <summary>
        /// Continues after payments with the transfer step.
        /// </summary>
        void pymentImport_importSaved(object sender, EventArgs e)
        {
            pymentImport.importSaved -= new EventHandler(pymentImport_importSaved);
            CallStackClearance();
        }
        /// <summary>
        /// Continues the flagged-licence path. It takes the demat list, client breakup and batch
        /// number from the tab, then moves on to payments. From there CallStackClearance opens a
        /// transfer tab again, this time raising stockSaved.
        /// </summary>
        void oClientTrans_stockChanged(object sender, EventArgs e)
        {
            oClientTrans.stockChanged -= new EventHandler(oClientTrans_stockChanged);
            listDemat = oClientTrans.BenTransferSource;
            mListClientBreakup = oClientTrans.listClientBreakup;

            DateTime dttransferdt = (sender as ClientTransfer).dtpTransferDate.DateTime;
            ctxtBatNo.Text = (sender as ClientTransfer).tnBatchnumber.ToString();
            CallPaymentWindow();

        }
        private void chkSelectAll_Loaded(object sender, RoutedEventArgs e)
        {
            // The header checkbox lives inside a DataTemplate and cannot be named in XAML, so its
            // reference is kept from the Loaded event. It stays disabled until a Refresh, which is
            // the first thing that enables it.
            chkSelectAll = (CheckBox)sender;
            chkSelectAll.IsEnabled = false;
        }

        /// <summary>
        /// Example: a NEFT row with a bank code and a series but cheque number 0 starts a fetch;
        /// the reply replaces the rows and opens the popup again.
        /// </summary>
        private void leBankNEFT_PopupClosed(object sender, DevExpress.Xpf.Editors.ClosePopupEventArgs e)
        {
            if (listOther.EditValue == null || leBankNEFT.ItemsSource == null)
                return;
            // Cheque numbers are fetched only when RTGS cheque generation is off and some bank
            // with a code and series has cheque number 0.
            if (Convert.ToInt16((listOther.EditValue as List<object>).Contains("Generate Cheque No for RTGS")) == 0)
            {
                lotrfBank = (List<Model.DefaultBankDetails>)leBankNEFT.ItemsSource;
                if (lotrfBank.Where(x => x.chequeno == 0 && !string.IsNullOrWhiteSpace(x.Bankcode) && !string.IsNullOrWhiteSpace(x.SERIESCODE)).ToList().Count > 0)
                {
                    IsLoading = true;
                    objService = ServiceFactory.CreateDayToDayClient();
                    objService.getLastChqNoCompleted += new EventHandler<FenraTo.DayToDayProxy.getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
                    objService.getLastChqNoAsync(lotrfBank);
                }

            }
        }
        /// <summary>
        /// Shows errors from the pay-mode file upload control; this handler stays attached.
        /// </summary>
        private void UploadProgressBar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// The option-history reply carries nothing that this screen uses.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Reply to the stock request. It stores the batch number, then continues to payments when
        /// a payment file exists and otherwise straight to the report with the current time.
        /// </summary>
        private void proxyMis_BradeLinfindemexportCompleted(object sender, FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ctxtBatNo.Text = e.tnBatchnumber.ToString();
                if (fileTobePickup != null && fileTobePickup.Length > 0)
                    CallPaymentWindow();
                else
                    CallReportWindow(DateTime.Now);
            }
        }
        /// <summary>
        /// The fetched rows replace the NEFT list, and the popup opens again so they can be
        /// checked.
        /// </summary>
        void objService_getLastChqNoCompleted(object sender, FenraTo.DayToDayProxy.getLastChqNoCompletedEventArgs e)
        {
            IsLoading = false;
            objService.getLastChqNoCompleted -= new EventHandler<FenraTo.DayToDayProxy.getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                leBankNEFT.ItemsSource = e.Result;
                leBankNEFT.IsPopupOpen = true;
            }
        }

        /// <summary>
        /// The saved batch number replaces the text in the batch box.
        /// </summary>
        private void proxyMis_SebiReportSaveCompleted(object sender, FenraTo.MISReportProxy.SebiReportSaveCompletedEventArgs e)
        {
            proxyMis.SebiReportSaveCompleted -= new EventHandler<FenraTo.MISReportProxy.SebiReportSaveCompletedEventArgs>(proxyMis_SebiReportSaveCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                ctxtBatNo.Text = e.Result;
                MessageHelper.Show("SEBI details had been saved on this " + e.Result + " Batch No");
            }
        }
        /// <summary>
        /// Export reply. It stops when there are pay-mode errors; otherwise it stores each result
        /// list and starts the next step.
        /// </summary>
        private void loWebSrv1_findemexportCompleted(object sender, FenraTo.MISReportProxy.findemexportCompletedEventArgs e)
        {
            proxyMis.findemexportCompleted -= new EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs>(loWebSrv1_findemexportCompleted);
            try
            {
                // Loading ends and the buttons return before the reply is checked, so a failed
                // export still unblocks the screen.
                IsLoading = false;
                setButtonsAccessebility(true);
                mListContainer = new List<Model.ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, e.Error, out mListContainer))
                {
                    // The export result is read by fixed position: [0] client breakup, [1] stock
                    // pickup, [2] raw payment file bytes, [3] demat transfers, [4] file names, [5]
                    // pay-mode errors. Any pay-mode error row stops the flow here and shows the
                    // error grid instead of continuing to payments.
                    _ClientPayMode = DeCompressor.Execute<List<Model.ClientPayMode>>(mListContainer[5].ListItem);
                    if (_ClientPayMode != null && _ClientPayMode.Count > 0)
                    {
                        ClientPayModeError(_ClientPayMode);
                        return;
                    }
                    // The server's batch number replaces the batch box text before the next step
                    // starts.
                    ctxtBatNo.Text = e.tnBatchnumber.ToString();
                    myActionCtrl.EnableButton(ButtonType.Save, true);
                    mListClientBreakup = DeCompressor.Execute<List<Model.ClientBreakUp>>(mListContainer[0].ListItem);
                    listStockPickup = DeCompressor.Execute<List<Model.StockPickup>>(mListContainer[1].ListItem);
                    listDemat = DeCompressor.Execute<List<Model.BenTransfer>>(mListContainer[3].ListItem);
                    bradeLinFiles = DeCompressor.Execute<List<string>>(mListContainer[4].ListItem);
                    // fileTobePickup decides the next step in CallPaymentWindow: non-empty bytes
                    // open the payment import tab, empty or null skips straight to the stock
                    // clearance step.
                    fileTobePickup = mListContainer[2].ListItem;
                    // Licences listed in the constructor take a separate path that requests stock
                    // first and only then goes to payments and the report.
                    if (!isBradeLin)
                        CallPaymentWindow();
                    else
                        CallStackForBradeLinClearance();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Cheque number reply for the chosen cash/bank account.
        /// </summary>
        void loWebSrv1_lastchequenoAndShowCashCompleted(object sender, FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs e)
        {
            IsLoading = false;
            proxyMis.lastchequenoAndShowCashCompleted -= new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(loWebSrv1_lastchequenoAndShowCashCompleted);

            if (DeCompressor.ErrorHandle(e.Error))
            {
                string[] val = e.Result.ToArray();
                // val[1] is read whenever val[0] exists, so the reply must have both values.
                if (val.Length > 0)
                {
                    ctxtChequeDD.Text = val[0];
                    txtCashBankBalance.Text = val[1];
                }
            }
        }
        /// <summary>
        /// Refresh reply. It fills the grid and the SMS list, keeps the server file name, allows
        /// fund edits and collapses the criteria group.
        /// </summary>
        void loWebSrv1_fundsecflushoutCompleted(object sender, FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs e)
        {
            proxyMis.fundsecflushoutCompleted -= new EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs>(loWebSrv1_fundsecflushoutCompleted);

            try
            {
                // Buttons, flipper and loading are reset before the result is checked, so an error
                // reply also ends the wait.
                setButtonsAccessebility(true);
                myFlipper.StopTimer();
                IsLoading = false;
                mList = new List<Model.ClientLedger>();
                // The refresh result is a container list: [0] ledger rows for the grid, [1] SMS
                // messages. ZipName becomes the file name that later Export and Save calls send
                // back to the server.
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mListSEBI))
                {
                    mList = DeCompressor.Execute<List<Model.ClientLedger>>(mListSEBI[0].ListItem);
                    mListSMS = DeCompressor.Execute<List<Model.SMSFundRelease>>(mListSEBI[1].ListItem);
                    // Count >= 0 holds for any non-null list, so SMS is enabled whenever the list
                    // deserialised, even when it is empty.
                    if (mListSMS != null && mListSMS.Count >= 0) myActionCtrl.EnableButton(ButtonType.SMS, true);
                    lcFileName = e.Result.ZipName;
                    lcXmlFileName = lcFileName;
                    grLedgerStockClearanceDetails.ItemsSource = null;
                    grLedgerStockClearanceDetails.ItemsSource = mList;
                    // NFUNDSETTLE is editable only once data has loaded; ShowingEditor and
                    // CellValueChanging then limit which rows may change and to what value.
                    grLedgerStockClearanceDetails.Columns["NFUNDSETTLE"].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // The criteria group collapses only after a successful reply.
                    mainGroupBox.IsCollapsed = true;
                    // The header is rebuilt from the controls as they stand when the reply
                    // arrives, not as they stood when Refresh was clicked.
                    GenReportHed();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Builds the grid's report header from the dates, the criteria, five option flags and the
        /// stock time. "|" separates header parts and " -:- " separates items within a part; the
        /// interest range appears only when accrued interest is ticked.
        /// </summary>
        void GenReportHed()
        {
            sRepHdr = "Financial & Stock Balances Clearance for the Period: " + dtpStartDate.DateTime.ToString("dd/MM/yyyy") + "|Criteria : " + cboDataCriteria.DisplayText;
            sRepHdr += " -:- Payin Date: " + dtpPayinDate.DateTime.ToString("dd/MM/yyyy");
            if (chkAccruedInterest.IsChecked == true)
            {
            sRepHdr += "|Interest Date: " + dtpIntStartDate.DateTime.ToString("dd/MM/yyyy") + " To " + dtpIntEndDate.DateTime.ToString("dd/MM/yyyy");
            }
            // Each flag prints Y or N from the options ticked at this moment.
            sRepHdr += "|Ignore Illiquid Scrips:" + ((listOther.EditValue as List<object>).Contains("Ignore Illiquid Scrips") ? "Y" : "N");
            sRepHdr += " -:- Ignore Haircut:" + ((listOther.EditValue as List<object>).Contains("Ignore Haircut") ? "Y" : "N");
            sRepHdr += " -:- Scrip Var Margin:" + ((listOther.EditValue as List<object>).Contains("Scrip Var Margin") ? "Y" : "N");
            sRepHdr += " -:- Clear Balance:" + ((listOther.EditValue as List<object>).Contains("Clear Balance") ? "Y" : "N");
            sRepHdr += " -:- Ignore Master Span:" + ((listOther.EditValue as List<object>).Contains("Ignore Master Span") ? "Y" : "N");
            sRepHdr += " -:- Stock Time:" + spnStockTime.Text;
            grViewStockClearanceDetails.CustomReportHeader = sRepHdr;
        }
        /// <summary>
        /// Zoom reply. It fills nine sources of a new ClStkZoom from container positions [0] to
        /// [8].
        /// </summary>
        private void loWebSrv1_clifundsecflushoutCompleted(object sender, FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs e)
        {
            proxyMis.clifundsecflushoutCompleted -= new EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs>(loWebSrv1_clifundsecflushoutCompleted);
            try
            {
                setButtonsAccessebility(true);

                myFlipper.StopTimer();

                IsLoading = false;
                grLedgerStockClearanceDetails.ShowLoadingPanel = false;
                // The zoom tab is added even when the reply fails, and then it has no sources set.
                zoomDetails = new ClStkZoom();

                mListContainer = new List<Model.ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mListContainer))
                {
                    zoomDetails.turnOverSource = DeCompressor.Execute<List<Model.Turnover>>(mListContainer[0].ListItem);
                    zoomDetails.interestSource = DeCompressor.Execute<List<Model.Interest>>(mListContainer[1].ListItem);
                    zoomDetails.netStockSource = DeCompressor.Execute<List<Model.Netstock>>(mListContainer[2].ListItem);
                    zoomDetails.RelDateSource = DeCompressor.Execute<List<Model.Reldate>>(mListContainer[3].ListItem);
                    zoomDetails.spanBreakSource = DeCompressor.Execute<List<Model.Spanbreak>>(mListContainer[4].ListItem);
                    zoomDetails.chargeMarginSource = DeCompressor.Execute<List<Model.Chargemargin>>(mListContainer[5].ListItem);
                    zoomDetails.otherThanSharesSource = DeCompressor.Execute<List<Model.OtherthanShares>>(mListContainer[6].ListItem);
                    zoomDetails.collateralSharesSource = DeCompressor.Execute<List<Model.Collshares>>(mListContainer[7].ListItem);
                    zoomDetails.ledgerBalSource = DeCompressor.Execute<List<Model.Ledgerbal>>(mListContainer[8].ListItem);
                }

                this.AddTabItem(zoomDetails, "Zoom Details");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Master-data reply. It binds the lookups by fixed container position, applies saved
        /// settings, builds the NEFT defaults, sets the document number and enables the buttons.
        /// </summary>
        private void proxyMis_getClientLedgerAndStockClearanceDetailsCompleted(object sender, FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            proxyMis.getClientLedgerAndStockClearanceDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs>(proxyMis_getClientLedgerAndStockClearanceDetailsCompleted);
            mListContainer = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, e.Error, out mListContainer))
            {
                listSearies = DeCompressor.Execute<List<Model.getSeriesmaster>>(mListContainer[0].ListItem);
                leSeries.ItemsSource = listSearies;
                // Result positions [0] to [7]: series, exchanges, narrations, cash/bank accounts,
                // banks, default banks, a flag row, saved settings.
                leSeries.SelectedIndex = 0;
                cboExchange.ItemsSource = DeCompressor.Execute<List<Model.getExchangemaster>>(mListContainer[1].ListItem);
                leNarration.ItemsSource = DeCompressor.Execute<List<Model.getNarrationmaster>>(mListContainer[2].ListItem);
                leNarration.SelectedIndex = 0;
                listCashBank = DeCompressor.Execute<List<Model.getClientlisttable>>(mListContainer[3].ListItem);
                // Cash/bank accounts are sorted by OOWNCODE, so index 0 holds the lowest code.
                leCashBank.ItemsSource = listCashBank.OrderBy(c => c.OOWNCODE).ToList();
                leCashBank.SelectedIndex = 0;
                lookupBank.ItemsSource = DeCompressor.Execute<List<Model.BankDetails>>(mListContainer[4].ListItem);
                if (lblDefBank.Visibility == Visibility.Visible)
                {   
                    leBank.ItemsSource = DeCompressor.Execute<List<Model.DefaultBankDetails>>(mListContainer[5].ListItem);
                    leBank.SelectedIndex = 0;
                }
                // Only the first row's NINT16 is looked at; an empty or missing list leaves the
                // retain amount box as it was.
                List<Model.tblld> lstTblld = DeCompressor.Execute<List<Model.tblld>>(mListContainer[6].ListItem);
                if (lstTblld != null && lstTblld.Count > 0 && lstTblld[0].NINT16 == 1)
                {
                    // A flag of 1 in the first row presets Max Retain Amount to 50000.00.
                    ntxtMaxRetAmt.Text = "50000.00";
                }

                if (mListContainer[7].ListItem != null && mListContainer[7].ListItem.Length > 0)
                {
                    // Saved settings are applied only when slot [7] holds bytes; otherwise
                    // _benoperation keeps its empty defaults.
                    _benoperation = ServerSerialization.Client.Deserialize(mListContainer[7].ListItem) as Model.benoperation;
                    AssignSetting();
                }
                if (lblBankNEFT.Visibility == Visibility.Visible)
                {
                    _Bank = new List<Model.DefaultBankDetails>();
                    // Both NEFT entries take the first series, so at least one series must exist;
                    // saved NEFT settings replace these defaults.
                    _Bank.Add(new Model.DefaultBankDetails { BankName = "NEFT/RTGS Bank", SERIESCODE = listSearies[0].SERIESCODE });
                    _Bank.Add(new Model.DefaultBankDetails { BankName = "Cheque Bank", SERIESCODE = listSearies[0].SERIESCODE });
                    leBankNEFT.ItemsSource = _Bank;
                    if (_benoperation.lcBankNEFT != null && _benoperation.lcBankNEFT.Count > 0)
                    {
                        leBankNEFT.ItemsSource = _benoperation.lcBankNEFT;
                    }
                    (this.Resources["CollSeries"] as CollectionViewSource).Source = listSearies;
                }

                if (leSeries.SelectedItem!=null)
                {
                    // Binds the document number from the selected series' last number, as a series
                    // change would.
                    DoDocumentNoBinding((leSeries.SelectedItem as Model.getSeriesmaster).LASTSERIESNO);
                }
                setButtonsAccessebility(true);
            }
        }
        private void objUploader_FileUploadCompleted_1(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
                if (e.ItemInfo.State.ToString() == "Uploaded")
                {
                    // This removes the export handler, not this one, so the settings handler stays
                    // attached to the uploader.
                    objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                        _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                        // The server saves the layout from the uploaded file, named here, and its
                        // reply text is shown as a message.
                        _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
                }

        }

        /// <summary>
        /// Shows the server's reply text once the layout save finishes.
        /// </summary>
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        /// <summary>
        /// An error is shown and the buttons are left as they were; an empty result keeps the role
        /// flag true.
        /// </summary>
        private void mOptionHistory_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else
                if (e.Result != null && e.Result.Count > 0)
                {
                    // The first result value enables or disables Import, Export and Save, and
                    // later calls to setButtonsAccessebility keep to it.
                    IsRoleButtonEanble = Convert.ToBoolean(e.Result[0]);
                    myActionCtrl.EnableButton(ButtonType.Import, IsRoleButtonEanble);
                    myActionCtrl.EnableButton(ButtonType.Export, IsRoleButtonEanble);
                    myActionCtrl.EnableButton(ButtonType.Save, IsRoleButtonEanble);
                }
        }

        #region IBaseControl Members
        /// <summary>
        /// Title text returned through IBaseControl.
        /// </summary>
        public string GetTitle()
        {
            return "Client SEBI Compliance";
        }

        /// <summary>
        /// Focus starts on the start date box.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return dtpStartDate; }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Tears the screen down in this order: aborts and unhooks the service clients, clears and
        /// drops the lists, unbinds lookups and resources, unhooks control events, then drops the
        /// control references.
        /// </summary>
        public void Dispose()
        {
            if (mOptionHistory != null)
            {
                // Proxies are aborted, not closed, so calls still running are dropped without
                // their completion handlers.
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(mOptionHistory_GetRolesDetailsCompleted);
                mOptionHistory = null;
            }
            if (objService != null)
            {
                objService.Abort(); objService.getLastChqNoCompleted -= new EventHandler<FenraTo.DayToDayProxy.getLastChqNoCompletedEventArgs>(objService_getLastChqNoCompleted);
                objService = null;
            }
            if (proxyMis != null)
            {
                proxyMis.Abort();
                proxyMis.SebiReportSaveCompleted -= new EventHandler<FenraTo.MISReportProxy.SebiReportSaveCompletedEventArgs>(proxyMis_SebiReportSaveCompleted); 
                proxyMis.fundsecflushoutCompleted -= new EventHandler<FenraTo.MISReportProxy.fundsecflushoutCompletedEventArgs>(loWebSrv1_fundsecflushoutCompleted);
                proxyMis.findemexportCompleted -= new EventHandler<FenraTo.MISReportProxy.findemexportCompletedEventArgs>(loWebSrv1_findemexportCompleted);
                proxyMis.lastchequenoAndShowCashCompleted -= new EventHandler<FenraTo.MISReportProxy.lastchequenoAndShowCashCompletedEventArgs>(loWebSrv1_lastchequenoAndShowCashCompleted);
                proxyMis.clifundsecflushoutCompleted -= new EventHandler<FenraTo.MISReportProxy.clifundsecflushoutCompletedEventArgs>(loWebSrv1_clifundsecflushoutCompleted);
                proxyMis.getClientLedgerAndStockClearanceDetailsCompleted -= new EventHandler<FenraTo.MISReportProxy.getClientLedgerAndStockClearanceDetailsCompletedEventArgs>(proxyMis_getClientLedgerAndStockClearanceDetailsCompleted);
                proxyMis.BradeLinfindemexportCompleted -= new EventHandler<FenraTo.MISReportProxy.BradeLinfindemexportCompletedEventArgs>(proxyMis_BradeLinfindemexportCompleted);
                proxyMis = null;
            }

            lcFileName = null;
            p_Error = null;
            lcXmlFileName = null;
            tcClientcode = null;
            tcClientname = null;
            tcBranchcode = null;
            tcCliTransferfile = null;
            lcFieldHeader = null;
            lcFieldName = null;
            lnColumnWidth = null;
            lcDataType = null;
            lcColumnVisible = null;
            lcColumnSummary = null;
            lcDateCriteria = null;
            lcexchange = null;
            tcMainString = null;
            tcSubString = null;
            tcLedgerFilter = null;
            tcDbfalias = null;
            tcCollateralFilter = null;
            tcClientFilter = null;
            bank = null;
            sRepHdr = null;
            lcColorField = null;
            lcColor = null;
            lcStr = null;
            tcFinancialyear = null;
            lcMenuName = null;
            textLine = null;
            selectedBank = null;
            DpChargesZoom = null;
            ntxtMaxRetAmt = null;

            if (openForms != null)
                openForms.Clear();
            openForms = null;
            if (bradeLinFiles != null)
                bradeLinFiles.Clear();
            bradeLinFiles = null;
            if (mListClientBreakup != null)
                mListClientBreakup.Clear();
            mListClientBreakup = null;
            if (listStockPickup != null)
                listStockPickup.Clear();
            listStockPickup = null;
            if (listDemat != null)
                listDemat.Clear();
            listDemat = null;
            if (_ClientPayMode != null)
                _ClientPayMode.Clear();
            _ClientPayMode = null;
            if (lstShortcutInfo != null)
                lstShortcutInfo.Clear();
            lstShortcutInfo = null;
            if (mList != null)
                mList.Clear();
            mList = null;
            if (listClientLedgerSelect != null)
                listClientLedgerSelect.Clear();
            listClientLedgerSelect = null;
            if (listClientLedger != null)
                listClientLedger.Clear();
            listClientLedger = null;
            if (mContainer != null)
                mContainer.Clear();
            mContainer = null;
            if (mImportList != null)
                mImportList.Clear();
            mImportList = null;
            if (chkclientledgerTemp != null)
                chkclientledgerTemp.Clear();
            chkclientledgerTemp = null;
            if (mListContainer != null)
                mListContainer.Clear();
            mListContainer = null;
            if (_Bank != null)
                _Bank.Clear();
            _Bank = null;
            if (value != null)
                value.Clear();
            value = null;
            if (mGridList != null)
                mGridList.Clear();
            mGridList = null;
            if (chkclientledger != null)
                chkclientledger.Clear();
            chkclientledger = null;
            if (listBank != null)
                listBank.Clear();
            listBank = null;
            if (lotrfBank != null)
                lotrfBank.Clear();
            lotrfBank = null;
            if (listSearies != null)
                listSearies.Clear();
            listSearies = null;
            if (listCashBank != null)
                listCashBank.Clear();
            listCashBank = null;
            // The grid is unbound and its columns are cleared before its reference is dropped.
            grLedgerStockClearanceDetails.DataContext = null;
            grLedgerStockClearanceDetails.Columns.Clear();
            grLedgerStockClearanceDetails.ItemsSource = null;
            leBank.ItemsSource = null;
            leBankNEFT.ItemsSource = null;
            if (_Grid != null)
                _Grid.ItemsSource = null;
            lookupBank.ItemsSource = null;
            leSeries.ItemsSource = null;
            cboExchange.DataContext = null; cboExchange.DisplayMember = null; cboExchange.ValueMember = null; cboExchange.ItemsSource = null;
            cboDataCriteria.DataContext = null; cboDataCriteria.ItemsSource = null;
            leNarration.ItemsSource = null;
            leCashBank.ItemsSource = null;
            lookupBank.ItemsSource = null;
            listOther.DataContext = null; listOther.DisplayMember = null; listOther.ValueMember = null; listOther.ItemsSource = null;
            // Each resource entry is set to null by its key.
            this.Resources["GetReversBoolValue"] = null;
            this.Resources["CollSeries"] = null;
            this.Resources["gridHeaderTemplate"] = null;
            this.Resources["NumberGenerator"] = null;
            this.Resources["GetCorrelateValue"] = null;
            this.Resources["GetCheckBoxValue"] = null;
            leCashBank.SelectedIndexChanged -= new RoutedEventHandler(leCashBank_SelectedIndexChanged);
            leSeries.SelectedIndexChanged -= new RoutedEventHandler(leSeries_SelectedIndexChanged);
            ctxtVoucher.LostFocus -= new RoutedEventHandler(ctxtVoucher_LostFocus);
            cboDataCriteria.LostFocus -= new RoutedEventHandler(cboDataCriteria_LostFocus);
            ntxtCloseOut.LostFocus -= new RoutedEventHandler(ntxtCloseOut_LostFocus);
            // ntxtAddlMargin shares ntxtCloseOut_LostFocus, so both boxes are unhooked with that
            // one handler.
            ntxtAddlMargin.LostFocus -= new RoutedEventHandler(ntxtCloseOut_LostFocus);
            ctxtChequeDD.LostFocus -= new RoutedEventHandler(ctxtChequeDD_LostFocus);
            lookupBank.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(lookupBank_PopupClosed);
            chkEntireBank.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkEntireBank_EditValueChanged);
            listOther.PopupContentSelectionChanged -= new System.Windows.Controls.SelectionChangedEventHandler(listOther_PopupContentSelectionChanged);
            listOther.KeyDown -= new KeyEventHandler(listOther_KeyDown);
            grViewStockClearanceDetails.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grViewStockClearanceDetails_CellValueChanging);
            grViewStockClearanceDetails.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(grViewStockClearanceDetails_ShowingEditor);
            grViewStockClearanceDetails.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grViewStockClearanceDetails_CellValueChanged);
            grViewStockClearanceDetails.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(grViewStockClearanceDetails_RowDoubleClick);
            cboDataCriteria.KeyDown -= new KeyEventHandler(cboDataCriteria_KeyDown);
            ctxtVoucher.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(ctxtVoucher_EditValueChanged);
            cboExchange.KeyDown -= new KeyEventHandler(cboExchange_KeyDown);
            // chkSelectAll is null when the grid header never loaded.
            if (chkSelectAll != null)
            {
                chkSelectAll.Checked -= new RoutedEventHandler(chkSelectAll_Checked);
                chkSelectAll.Loaded -= new RoutedEventHandler(chkSelectAll_Loaded);
                chkSelectAll.Unchecked -= new RoutedEventHandler(chkSelectAll_Unchecked);
            }
            if (oClientTrans != null)
            {
                oClientTrans.stockChanged -= new EventHandler(oClientTrans_stockChanged);
                oClientTrans.stockSaved -= new EventHandler(oClientTrans_stockSaved);
            }
            if (pymentImport != null)
                pymentImport.importSaved -= new EventHandler(pymentImport_importSaved);
            leBankNEFT.PopupClosed -= new DevExpress.Xpf.Editors.ClosePopupEventHandler(leBankNEFT_PopupClosed);
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                // Everything below clears references only; the control is not meant to be used
                // again after Dispose.
                objUploader.Dispose();
            }
            app = null;
            oClientTrans = null;
            SelCri = null;
            pymentImport = null;                        
            zoomDetails = null;
            objUploaderClient = null;
            fileTobePickup = null;
            chkSelectAll = null; objUploader = null;
            IFSCCodebyte = null; grdColumnGenerate = null; _Grid = null;
            loProperty = null; objOFD = null;
            mStream = null;
            br = null;
            loBindingDocumentNo = null;
            layOutMain.DataContext = null;
            layOutMain.Children.Clear();
            layOutMain = null;
            mainGroupBox = null;
            lyoutCtrl = null;
            ly = null;
            lyOutGrpDateCriteria = null;
            dtpStartDate = null;
            cboDataCriteria = null;
            dtpPayinDate = null;
            ntxtCloseOut = null; leSeries = null;
            dtpVouchertDate = null;
            cboExchange = null;
            dtpMarketDate = null;
            dtpoa = null; ctxtVoucher = null; leCashBank = null; leNarration = null; listOther = null; ntxtAddlMargin = null;
            dtpVarDate = null;
            ctxtDocument = null; ctxtBatNo = null;
            ctxtChequeDD = null;
            spnTotDays = null; ctxtBankName = null;
            txtCashBankBalance = null; spnStockTime = null;
            lblDefBank = null; leBank = null;
            lblBankNEFT = null; leBankNEFT = null;
            chkAccruedInterest = null; chkCrBalInt = null; chkSetOffBal = null; ntxtIntAbove = null; chkExclFO = null; chkSetOffCash = null;
            dtpIntStartDate = null; dtpIntEndDate = null; chkEntireBank = null; lookupBank = null; layOutBtn = null; myActionCtrl = null; layoutFlip = layFliper = null;
            chkClearBalance = null; chkCollateralStock = null; chkCollateralWithoutStock = null; chkIgnoreHairCut = null; chkIgnoreIlliquid = null; chkIgnoreSpan = null;
            chkVarMargin = null;
            dtpledgedate = null;
            myFlipper = null; grLedgerStockClearanceDetails = null; grViewStockClearanceDetails = null;
        }
        #endregion
    }
}
