/*
 * Builds client ledger letters by mail merge, shows the letter, the per-client statement and the
 * merged result in rich edit tabs, and sends the letters for server-side PDF export and mailing
 * while tracking each client's send status in a grid and a pie chart. The constructor starts
 * getLetterThemeAsync, and its completion handler decompresses the templates and data lists, joins
 * ledger rows to client details into dsLetter, and loads the Word templates into the editors and
 * five memory streams. Nested statement and detail tables are produced through
 * CalculateDocumentVariable handlers, which fill DOCVARIABLE fields with separately merged
 * documents. Most of this depends on the shared activeRecord index into dsLetter. Sending uploads
 * the template bytes, then the data lists, then calls MailMergeAsync on a duplex client whose
 * pushed status messages update the grid and chart.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using AppControls;
using DevExpress.Office.Services;
using DevExpress.Xpf.Grid;
using DevExpress.XtraPrinting;
using DevExpress.XtraRichEdit;
using DevExpress.XtraRichEdit.API.Native;
using Model;
using FenraTo.MISReportProxy;
using DevExpress.XtraReports.UI;
using Serialization;
using System.IO;
using DevExpress.XtraReports;
using System.Windows.Threading;
using Microsoft.Win32;
using DevExpress.XtraRichEdit.Export;
using ServerSerialization;
using System.ComponentModel;
using System.IO.Compression;
using System.Windows.Media.Animation;
using System.Windows.Interop;
using DevExpress.Xpf.Ribbon;
using DevExpress.Xpf.Bars;
using DevExpress.XtraRichEdit.Services;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraReports.Parameters;
using DevExpress.Xpf.Editors;
using DevExpress.XtraRichEdit.Commands;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Bars.Native;
using System.Windows.Markup;
using System.ServiceModel;
using FenraTo.DuplexServiceProxy;
using FenraTo.LDErrorWriter;


namespace FenraTo.MISReports.StatisticalInformation
{
    /// <summary>
    /// Interaction logic for ReportWindow.xaml
    /// </summary>
    public partial class ReportWindow : BaseControl, IBaseControl
    {
        #region UserVariables
        /// <summary>
        /// Threshold used by IsClick. A mouse-up on the chart counts as a click only when it comes
        /// less than 200 ms after the recorded mouse-down.
        /// </summary>
        private const int clickDelta = 200; //milliseconds
        /// <summary>
        /// Transfer rows read only by FillPayoutDetails, which turns each one into a PayoutDetails
        /// with computed values.
        /// </summary>
        public List<BenTransfer> mBenTransfer { get; set; }

        /// <summary>
        /// Gate for ReportWindow_Closing. While false, every close request is cancelled and a
        /// confirmation window is shown. A positive answer only sets the flag, so the close request
        /// after that one passes through.
        /// </summary>
        private bool _docClose = false;
        private Random RandomNumber = new Random();
        /// <summary>
        /// Annexure rows for all clients, taken from lst[2] of the theme response.
        /// getStatementDetail filters them to the active client through ListHelper.copy before it
        /// writes computed totals.
        /// </summary>
        List<SebiAnnexure> mListSebAnnex = new List<SebiAnnexure>();
        /// <summary>
        /// Payout rows for all clients from lst[3]. getData filters them per client for the
        /// Collshares table and for the payout totals.
        /// </summary>
        private List<PayoutDetails> mListPayoutDetails = new List<PayoutDetails>();
        private List<tblInterest> mInterestDetails = new List<tblInterest>();
        private List<ExchangeSetup> listExchangeSetup = new List<ExchangeSetup>();
        private List<tblCollateralDet> listtblCollateralDet = new List<tblCollateralDet>();
        private List<Adhoc> mAdhocDetails = new List<Adhoc>();
        private List<BankGuarantee> mBankGuarantee = new List<BankGuarantee>();
        /// <summary>
        /// Taken from the constructor's isClubAnnaxure flag. When true, getStatementDetail folds
        /// the obligation and T+1 balances into NSTOCKPAYIN and zeroes them. The flag is also
        /// forwarded to MailMergeAsync.
        /// </summary>
        private bool IsClubBalance = false;

        /// <summary>
        /// Ledger rows passed in by the caller and cast to List&lt;ClientLedger&gt; wherever they
        /// are read: the join in FillClientReport, the per-client lookup in getStatementDetail, and
        /// the upload payloads.
        /// </summary>
        private object ds;
        /// <summary>
        /// Retention breakdown rows, cast to List&lt;ClientBreakUp&gt; on use. When it is null,
        /// getRetentionData returns a one-row placeholder instead of filtering.
        /// </summary>
        public object dsRetentionDetails { get; set; }

        /// <summary>
        /// List&lt;ClientLedgerLetter&gt; built by FillClientReport. It is the letter's mail-merge
        /// source, the search grid's ItemsSource and the list that activeRecord indexes.
        /// </summary>
        private object dsLetter;
        /// <summary>
        /// Set by getStatementDetail only in the branch where the client has annexure rows.
        /// rchStatement_Loaded declares a local of the same name, which shadows this field there.
        /// </summary>
        private object dsStatement;
        /// <summary>
        /// Payout rows of the client last processed by getStatementDetail. It is null only when
        /// getData fails, and in that case the payout totals become 0.
        /// </summary>
        private object dsPayout;
        /// <summary>
        /// Logo bytes, taken from the second entry of the theme response when that entry exists.
        /// Its value at registration time is handed to GetLogoForMailMerge.
        /// </summary>
        private object imgLogo;
        /// <summary>
        /// Last non-empty retention list produced by getRetentionData.
        /// calculateMarketValue_CalculateDocumentVariable looks scrip codes up in it, so it
        /// reflects whichever client was filtered most recently.
        /// </summary>
        private List<ClientBreakUp> dsRetention;
        private DateTime dtpVarDate;

        public DateTime dtTransactionDate { get; set; }
        public DateTime dtMaxDate { get; set; }
        public DateTime dtMarketDate { get; set; }
        /// <summary>
        /// The five template streams hold the letter, the statement and three detail tables, in
        /// this order. sendEmail and biSaveLayout_ItemClick serialize them in this order, and
        /// objLetter_RestoredLayout reads them back by index 0 to 4.
        /// </summary>
        MemoryStream streamLetter = null;
        MemoryStream streamStatement = null;
        MemoryStream streamDetails = null;
        /// <summary>
        /// Detail template used for the "Collshares" variable, merged with payout rows.
        /// </summary>
        MemoryStream streamDetails2 = null;
        /// <summary>
        /// Detail template used for the "tblCollsharesDet" variable, merged with collateral rows.
        /// </summary>
        MemoryStream streamDetails3 = null;
        /// <summary>
        /// The exact value "Monthly" selects month-end wording and dates. Any other value selects
        /// the quarter forms in FreqDesc and getQuarterDate.
        /// </summary>
        public string dataCriteria { get; set; }
        public short Consideralldone { get; set; }
        private bool isHolding = false;

        public DateTime VoucherDate { get; set; }

        /// <summary>
        /// Index into dsLetter of the client currently shown. It is set from the letter editor when
        /// its tab is left, from the merge-record button and from the search grid.
        /// LoadResultingDocToMerge and getStatementDetail read it.
        /// </summary>
        int activeRecord = 0;

        /// <summary>
        /// Copied from the constructor's batch number onto every ExchangeSetup row when the theme
        /// response arrives.
        /// </summary>
        int nBatchNumber = 0;
        /// <summary>
        /// Exchange code and SEBI registration text, five 30-character entries per line. It is
        /// built once in the theme completion handler and copied into every letter's exchangeReg
        /// field.
        /// </summary>
        string exchangeRegSebi = string.Empty;

        /// <summary>
        /// Holds the most recently created duplex client. Button_Click1 and both upload completion
        /// handlers replace it, and Dispose detaches its handlers and aborts it.
        /// </summary>
        private DuplexServiceClient _proxyDuplex = null;
        /// <summary>
        /// Uploaded file name and timestamp suffix from the last MailMergeAsync call. Button_Click1
        /// sends them back to check the file counts in the zip.
        /// </summary>
        private string lcLstFileName = string.Empty;
        private string FileNameSurfix = string.Empty;
        int tnIgnoreSebimtfproduct = 0;
        int tnIncludepreviousyear = 0;
        /// <summary>
        /// A tab created in code. dsTabCtrl_SelectionChanged returns early when it is the selected
        /// item.
        /// </summary>
        private TabItem dsTabBenTransfer = new TabItem();

        /// <summary>
        /// Printed in each letter with a "%" appended. For example, 50 becomes "50%".
        /// </summary>
        public double Closeout { get; set; }

        /// <summary>
        /// The only entry placed in the status grid's column-header menu by
        /// grViewSendStatus_ShowGridMenu.
        /// </summary>
        private DevExpress.Xpf.Bars.BarButtonItem BarItmExportToExcel;
        /// <summary>
        /// Shared by every upload chain. Each stage replaces it with a new Uploader, and the
        /// completion handlers detach themselves through this field, so it always refers to the
        /// latest stage started.
        /// </summary>
        private Uploader objUploader;
        /// <summary>
        /// When digital signature is checked, these bytes are inserted right after the letter in
        /// the uploaded template list. If it is null, sending stops with "Please Select
        /// Certificate".
        /// </summary>
        private byte[] certificate = null;
        #endregion

        #region Letter Designer Send Email

        /// <summary>
        /// Toggled on each click of the chart image while the letter tab is selected. It picks the
        /// open or the collapse storyboards.
        /// </summary>
        bool butttonState = false;
        /// <summary>
        /// Set when the mail body is edited. Button_Click then offers to save the body before
        /// exporting when the first export option is selected.
        /// </summary>
        bool isMailBodyChange = false;
        /// <summary>
        /// Zip name returned by the non-e-confirmation merge pass. It is passed into the next
        /// MailMergeAsync call and cleared on failure and on final completion.
        /// </summary>
        string oldZipFile = string.Empty;
        #endregion

        bool mChartState = false;
        /// <summary>
        /// Stores the dates and flags used later and forwards most of the options unchanged to
        /// getLetterThemeAsync. The letter data arrives asynchronously in
        /// loWebSrv1_getLetterThemeCompleted, and IsLoading stays true until then. That handler
        /// reads this.ds and IsClubBalance through the methods it calls, so both must be set before
        /// it runs. Any exception here is only logged, which leaves the window open with empty
        /// editors.
        /// </summary>
        public ReportWindow(object dSource, DateTime dtTransactionDate, DateTime dtMaxDate, string dataCriteria, DateTime voucherDate, short tnConsideralldone, DateTime dtMarketDate, double additionalMargin, int collateralAdd, int benHolding, DateTime DematTranDate, bool isClubAnnaxure
            ,int lowestMarketRate
            ,bool tlFinanceIncludemarginaccount
            ,int tnScripvarmargin
            ,int tnApplyhaircuttorelstock
            ,int tnPrintFinStat
            ,int tnPrintDematStat
            ,int tnBatchnumber
            ,DateTime dtpVarDate
            ,int tnIgnoreSebimtfproduct
            ,int tnChargeInterest
            ,int tnClearbalance
            ,int tnIgnoreIlliquid
            ,double tnCloseout 
            ,int tnCreditInterest
            ,DateTime tdIntstartdate
            ,DateTime tdIntenddate
            ,int tnIncludemargin
            ,int tnExcludefo
            ,int tnSetoff
            ,double interestAbove
            ,int tnIgnoreHaircut
            ,int tnIncludepreviousyear
            ,int tnIgnoreAdhoc
            ,DateTime tdSettlementdate
            ,int tnIgnorespanmaster
        )
        {
            try
            {
                InitializeComponent();
                // Dropping files onto the letter editor is turned off.
                richLetter.AllowDrop = false;
                IsLoading = true;
                MISReportsServiceClient loWebSrv1 = ServiceFactory.CreateMISReportsClient();
                this.dtTransactionDate = dtTransactionDate;
                this.dtMaxDate = dtMaxDate;
                this.dtpVarDate = dtpVarDate;
                this.dataCriteria = dataCriteria;
                this.VoucherDate = voucherDate;
                this.Consideralldone = tnConsideralldone;
                this.tnIncludepreviousyear = tnIncludepreviousyear;
                // Any non-zero value gives true. The int itself is also sent to the server, while
                // the bool is kept for MailMergeAsync.
                isHolding = Convert.ToBoolean(benHolding);
                nBatchNumber = tnBatchnumber;
                // The handler is attached before the async call starts, so the completion cannot
                // be raised with no subscriber.
                loWebSrv1.getLetterThemeCompleted += new EventHandler<getLetterThemeCompletedEventArgs>(loWebSrv1_getLetterThemeCompleted);

                this.dtMarketDate = dtMarketDate;
                // The proxy takes its arguments by position, so this order must match the proxy
                // signature exactly. Several positions carry fixed literals, and the trailing null
                // is the async user state.
                loWebSrv1.getLetterThemeAsync(0, CurrentCompany.BackEnd, "", "", "", dtTransactionDate, 1, "", "", "", tnScripvarmargin, tnClearbalance, 1, dtMarketDate, dtTransactionDate, dtMaxDate, tnIgnoreIlliquid, tnCloseout, additionalMargin,dataCriteria,tnChargeInterest,tnCreditInterest,tdIntstartdate,tdIntenddate,tnIncludemargin,tnExcludefo,tnSetoff,"",interestAbove,tnIgnoreHaircut,VoucherDate,Consideralldone,collateralAdd,benHolding,DematTranDate,lowestMarketRate,tlFinanceIncludemarginaccount
                    ,tnApplyhaircuttorelstock,
                    tnPrintFinStat
                    , tnPrintDematStat
                    , tnBatchnumber
                    , dtpVarDate
                    , tnIgnoreSebimtfproduct
                    , tnIncludepreviousyear
                    ,tnIgnoreAdhoc
                    ,tdSettlementdate
                    , tnIgnorespanmaster
                    , null
                );
                this.ds = dSource;
                // Attached in code so the letter editor's active record can be captured before its
                // tab is left.
                dsTabCtrl.SelectionChanging += new DevExpress.Xpf.Core.TabControlSelectionChangingEventHandler(dsTabCtrl_SelectionChanging);
               this.IsClubBalance = isClubAnnaxure;

            }
            catch (Exception ex)
            {
                // Exceptions throughout this class are written to the error log with the method
                // name and stack trace instead of being rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Toggling e-confirmation rebuilds the grid and chart, because getEmailLog marks clients
        /// with no e-confirmation differently while the box is checked.
        /// </summary>
        private void chkIsConfirmation_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            initializeChart("Status: Idle");
        }
        #region Export Status Grid
        /// <summary>
        /// Exports the send-status grid to Excel under a header whose parts are separated by "|".
        /// The wait cursor is set first and set back to the arrow after the export call returns.
        /// </summary>
        private void BarItmExportToExcel_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Mouse Cursor Setting
            Cursor = System.Windows.Input.Cursors.Wait;

            DevExpress.Xpf.Grid.GridControl objPva = grSendStatus;

            string lcHeader = "ClientLedger and Stock Clearance Email Status";
            lcHeader += "|Transaction Date: " + dtTransactionDate.ToString("dd/MM/yyyy");
            lcHeader += "|Payin Date:" + dtMaxDate.ToString("dd/MM/yyyy") + " -:- Market Date:" + dtMarketDate.ToString("dd/MM/yyyy");
            lcHeader += " -:- Voucher Date:" + VoucherDate.ToString("dd/MM/yyyy");

            string lcBranchColumn = "CCLIENTCODE";
            string lcColor = "Cyan";
            // The returned path carries a status prefix that is stripped before the path is shown.
            // An empty string means nothing is shown.
            string lcPath = TalteTra.ExportToExcel.ExportDataGrid(objPva, "ClientLedgerEmail.xml", "Email Status", lcHeader, CurrentCompany.Telnofen, lcBranchColumn, lcColor, AppResources.XLVersion,0,null);
            if (lcPath != "")
            {
                MessageHelper.Show(lcPath.Replace("99~", "").Replace("01~", ""), "Excel Generated");
            }
            Cursor = System.Windows.Input.Cursors.Arrow;
        }
        private void grViewSendStatus_ShowGridMenu(object sender, DevExpress.Xpf.Grid.GridMenuEventArgs e)
        {
            try
            {
                // Only the column-header menu is replaced. Its default items are cleared, so the
                // export command is the only entry left.
                if (e.MenuType != DevExpress.Xpf.Grid.GridMenuType.Column) return;
                e.Customizations.Clear();
                e.Customizations.Add(BarItmExportToExcel);
            }
            catch (Exception objException)
            {
                AppControls.MessageHelper.Show(objException.Message, "Error");
            }
        }  
        #endregion
        /// <summary>
        /// Cancels every close while _docClose is false and asks for confirmation. The window is
        /// not closed by the confirmation itself.
        /// </summary>
        private void ReportWindow_Closing(object sender, CancelEventArgs e)
        {
            if (!_docClose)
            {
                e.Cancel = true;
                FenraTo.Common.ConfirmationWindow objFrm = new FenraTo.Common.ConfirmationWindow("Do You Wish To Close the Window ?", "Confirmation Window");
                objFrm.WorkDone += (paraFlag) =>
                {
                    if (paraFlag)
                    {
                        _docClose = true;
                    }
                };
                objFrm.Show();
            }
        }
        /// <summary>
        /// When the letter tab is the one being left, the editor's active mail-merge record is
        /// saved into activeRecord so the result tab merges the same client.
        /// </summary>
        private void dsTabCtrl_SelectionChanging(object sender, DevExpress.Xpf.Core.TabControlSelectionChangingEventArgs e)
        {
            try
            {
                Object name = e.OldSelectedItem;
                if (name == dxTabLetter)
                {
                    activeRecord = (richLetter.Options as RichEditControlOptionsBase).MailMerge.ActiveRecord;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs every merge field name through ChangeDisplayName. That method has an empty body, so
        /// the names are left as they are.
        /// </summary>
        private void richLetter_CustomizeMergeFields(object sender, CustomizeMergeFieldsEventArgs e)
        {
            try
            {
                List<MergeFieldName> names = new List<MergeFieldName>(e.MergeFieldsNames);
                names.ForEach(mfn => ChangeDisplayName(mfn));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        private static void ChangeDisplayName(MergeFieldName mfn)
        {
        }
        /// <summary>
        /// Called each time the letter tab is selected, through GetSelectedRichEditControl. The
        /// Loaded handler is attached before LoadDocument so that it can rebind dsLetter and
        /// restore activeRecord once the document is in place.
        /// </summary>
        protected internal virtual void LoadLetter()
        {
            try
            {
                richLetter.Loaded += new RoutedEventHandler(richLetter_Loaded);
                richLetter.LoadDocument(streamLetter, DocumentFormat.Doc);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reloads the statement template from streamStatement when the statement tab is selected.
        /// rchStatement_Loaded then binds the active client's annexure row.
        /// </summary>
        protected internal virtual void LoadStatementToMerge()
        {
            try
            {
                rchStatement.Loaded += new RoutedEventHandler(rchStatement_Loaded);
                rchStatement.LoadDocument(streamStatement, DocumentFormat.Doc);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Produces the result tab's document by merging only the active client's letter into
        /// resultingRichEditControl. The document-variable handler is attached only for the
        /// duration of MailMerge, and it inserts the statement where the letter holds its variable
        /// field. For example, activeRecord 3 merges GetRange(3, 1), which is the fourth letter. A
        /// null or empty letter list is passed through unchanged.
        /// </summary>
        protected internal virtual void LoadResultingDocToMerge()
        {
            MailMergeOptions mailMergeOptions = null;

            try
            {
                // Applying the control templates before merging ensures the three editors have
                // built their templates even if their tabs have not been shown yet.
                richLetter.ApplyTemplate();
                rchStatement.ApplyTemplate();
                resultingRichEditControl.ApplyTemplate();
                List<ClientLedgerLetter> lst = (List<ClientLedgerLetter>)dsLetter;

                resultingRichEditControl.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(resultingRichEditControl_CalculateDocumentVariable);
                richLetter.Options.MailMerge.DataSource = (lst == null || lst.Count == 0) ? lst : lst.GetRange(activeRecord, 1);
                mailMergeOptions = richLetter.CreateMailMergeOptions();
                // Each record is placed in its own section, and headers and footers are not linked
                // to the previous section.
                mailMergeOptions.MergeMode = MergeMode.NewSection;
                mailMergeOptions.HeaderFooterLinkToPrevious = false;

                richLetter.MailMerge(mailMergeOptions, resultingRichEditControl.Document);
                // Detached right after the merge, so later field updates in the result editor do
                // not rebuild the statement.
                resultingRichEditControl.CalculateDocumentVariable -= new CalculateDocumentVariableEventHandler(resultingRichEditControl_CalculateDocumentVariable);
                // When this is called from SelectionChanged, the result tab is already selected
                // and this assignment changes nothing.
                dsTabCtrl.SelectedItem = resultingDocumentTabItem;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the letter's "LD.Model.ClientLedgerLetter" variable with a whole statement
        /// document. It loads the statement template into a fresh document server, binds
        /// getStatementDetail() for the active client, and merges into a second server. The handler
        /// for nested tables is hooked on that second server so its detail fields resolve too.
        /// Fields with no arguments, or whose first argument contains "ClientCode", are left
        /// unhandled, and so are other variable names.
        /// </summary>
        private void resultingRichEditControl_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0) return;
                if (e.Arguments[0].Value.Contains("ClientCode")) return;
                if (e.VariableName == "LD.Model.ClientLedgerLetter")
                {
                    RichEditDocumentServer servSerchild = new RichEditDocumentServer();
                    RichEditDocumentServer servSer = new RichEditDocumentServer();
                    servSerchild.LoadDocument(streamStatement, DocumentFormat.Doc);
                    servSerchild.Options.MailMerge.DataSource = null;
                    // The statement data comes from activeRecord rather than from the field
                    // argument. This matches the result document, which holds only the active
                    // client's letter.
                    servSerchild.Options.MailMerge.DataSource = getStatementDetail();
                    MailMergeOptions options1 = servSerchild.CreateMailMergeOptions();
                    options1.MergeMode = MergeMode.NewSection;
                    servSer.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(rchStatement_CalculateDocumentVariable);
                    servSerchild.MailMerge(options1, servSer.Document);
                    // Returning the document server as the value inserts its whole merged document
                    // in place of the field.
                    e.Value = servSer;
                    servSer.CalculateDocumentVariable -= new CalculateDocumentVariableEventHandler(rchStatement_CalculateDocumentVariable);
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Fills the statement's nested tables. Each variable name selects a template stream and a
        /// data list filtered by the client code in the first argument: "LD.Model.Collshares" uses
        /// streamDetails and retention rows, "Collshares" uses streamDetails2 and payout rows, and
        /// "tblCollsharesDet" uses streamDetails3 and collateral rows. JoinTables mode joins the
        /// records' rows into one table. Names other than these three leave the field unhandled.
        /// </summary>
        private void rchStatement_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0) return;
                if (e.Arguments[0].Value.Contains("ClientCode")) return;
                RichEditDocumentServer servSerchild = new RichEditDocumentServer();
                RichEditDocumentServer servSer = new RichEditDocumentServer();
                MailMergeOptions options1 = servSerchild.CreateMailMergeOptions();
                options1.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "LD.Model.Collshares")
                {
                    servSerchild.LoadDocument(streamDetails, DocumentFormat.Doc);
                    // Only the retention table gets the MarketValue handler, because its rows are
                    // the ones looked up in dsRetention.
                    servSer.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(calculateMarketValue_CalculateDocumentVariable);
                    // getRetentionData also stores the matched rows in dsRetention, which the
                    // MarketValue handler searches, so it has to run before this merge.
                    servSerchild.Options.MailMerge.DataSource = getRetentionData(e.Arguments[0].Value, dsRetentionDetails as List<ClientBreakUp>);
                    servSerchild.MailMerge(options1, servSer as IRichEditDocumentServer);
                    e.Value = servSer;
                    e.Handled = true;
                }
                if (e.VariableName == "Collshares")
                {
                    servSerchild.LoadDocument(streamDetails2, DocumentFormat.Doc);
                    servSerchild.Options.MailMerge.DataSource = getData(e.Arguments[0].Value, mListPayoutDetails);
                    servSerchild.MailMerge(options1, servSer as IRichEditDocumentServer);
                    e.Value = servSer;
                    e.Handled = true;
                }
                if (e.VariableName == "tblCollsharesDet")
                {
                    servSerchild.LoadDocument(streamDetails3, DocumentFormat.Doc);
                    servSerchild.Options.MailMerge.DataSource = getCollaData(e.Arguments[0].Value, listtblCollateralDet);
                    servSerchild.MailMerge(options1, servSer as IRichEditDocumentServer);
                    e.Value = servSer;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Computes a retention row's market value for the "MarketValue" variable from the scrip
        /// code in the first argument. The value is rate × (quantity to deliver + pledged quantity)
        /// × valuation factor. For example, rate 100, NTODEL 40, NPLEDGEQTY 10 and NVALFACTOR 0.8
        /// give 100 × 50 × 0.8 = 4000. A scrip not found in dsRetention gives 0, and the first
        /// match is used if codes repeat.
        /// </summary>
        private void calculateMarketValue_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0) return;
                if (e.Arguments[0].Value.Contains("CSCRIPCODE")) return;
                if (e.VariableName == "MarketValue")
                {
                    ClientBreakUp clientbk = dsRetention.Where(c => c.CSCRIPCODE == e.Arguments[0].Value).FirstOrDefault();
                    if (clientbk != null)
                    {
                        double _MarketValue = clientbk.NMARKETRATE * (clientbk.NTODEL + clientbk.NPLEDGEQTY) * clientbk.NVALFACTOR;
                        e.Value = _MarketValue;
                    }
                    else
                    {
                        e.Value = 0;
                    }
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Points the shared ribbon and bar manager at the editor of the newly selected tab. It
        /// returns early for the send-email tab and the code-created tab. The Mailings page is
        /// shown for the letter and statement editors, and the result-only Mailings page for the
        /// result editor. Selecting the result tab also rebuilds the merged document.
        /// </summary>
        private void dsTabCtrl_SelectionChanged(object sender, DevExpress.Xpf.Core.TabControlSelectionChangedEventArgs e)
        {
            try
            {
                if(dsTabCtrl == null || richEditControlProvider == null) return;
                if(dsTabCtrl.SelectedItem == sendEmailTabItem)
                {
                    return;
                }

                if (dsTabCtrl.SelectedItem == dsTabBenTransfer) return;
                // For the letter and statement tabs this call also reloads their templates from
                // the streams.
                RichEditControl ctrl = GetSelectedRichEditControl();
                
                // All three editors are cleared first, so only the selected one stays linked to
                // the ribbon.
                ResetBarManagers();
                ctrl.BarManager = this.barManager2;
                ctrl.Ribbon = this.ribbonControl2;

                richEditControlProvider.RichEditControl = ctrl;
                bool isResultDoc = Object.ReferenceEquals(ctrl, resultingRichEditControl);
                pageMailings.IsVisible = !isResultDoc;
                pageMailings.IsSelected = !isResultDoc;
                pageMailingsForResult.IsVisible = isResultDoc;
                pageMailingsForResult.IsSelected = isResultDoc;
                if (isResultDoc)
                    LoadResultingDocToMerge();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Records the record the user navigated to with the merge record control, so the result
        /// tab and the statement follow it.
        /// </summary>
        private void biMailMergeDataRecord_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                activeRecord = (richLetter.Options as RichEditControlOptionsBase).MailMerge.ActiveRecord;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs once per LoadLetter, because it detaches itself. It rebinds dsLetter with
        /// merged-data view on, then reapplies the saved activeRecord so the editor shows the same
        /// client after the reload. It also shows the insert-field group.
        /// </summary>
        private void richLetter_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                richLetter.Loaded -= new RoutedEventHandler(richLetter_Loaded);
                InitializeRichEdit(dsLetter, richLetter);
                (richLetter.Options as RichEditControlOptionsBase).MailMerge.ActiveRecord = activeRecord;
                grpWriteInsertFields.IsVisible = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds the active client's annexure row to the statement editor. The nested-table handler
        /// is attached only while binding, so the detail tables render at that moment. The
        /// insert-field group is hidden because the statement editor is read-only.
        /// </summary>
        private void rchStatement_Loaded(object sender, RoutedEventArgs e)
        {
            try
            {
                rchStatement.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(rchStatement_CalculateDocumentVariable);
                rchStatement.Loaded -= new RoutedEventHandler(rchStatement_Loaded);
                object dsStatement = getStatementDetail();
                InitializeRichEdit(dsStatement, rchStatement);
                grpWriteInsertFields.IsVisible = false;
                rchStatement.CalculateDocumentVariable -= new CalculateDocumentVariableEventHandler(rchStatement_CalculateDocumentVariable);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            
        }
        /// <summary>
        /// Keeps the letter editor on the client focused in the search grid. Negative row handles
        /// are ignored. The grid's ItemsSource is dsLetter itself, so the focused row is found in
        /// that list. getStatementDetail is called for its side effects on dsStatement, dsPayout
        /// and dsRetention, and its return value is not used.
        /// </summary>
        private void grViewSearchPanel_FocusedRowChanged(object sender, DevExpress.Xpf.Grid.FocusedRowChangedEventArgs e)
        {
            try
            {
                if (grViewSearchPanel.FocusedRowHandle < 0) return;
                ClientLedgerLetter lsLedgerLetter = new ClientLedgerLetter();
                List<ClientLedgerLetter> list = (List<ClientLedgerLetter>)dsLetter;
                lsLedgerLetter = (ClientLedgerLetter)e.NewRow;
                activeRecord = list.IndexOf(lsLedgerLetter);
                if (activeRecord != (richLetter.Options as RichEditControlOptionsBase).MailMerge.ActiveRecord)
                {
                    (richLetter.Options as RichEditControlOptionsBase).MailMerge.ActiveRecord = activeRecord;
                    getStatementDetail();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Unpacks the theme response. List index 0 holds the serialized templates plus an optional
        /// logo, 1 holds client details, and 2 to 8 hold annexure, payout, interest, adhoc, bank
        /// guarantee, exchange setup and collateral lists. From these it builds dsLetter and loads
        /// the letter editor and the five template streams. Nothing happens if the call failed or
        /// the payload does not decompress.
        /// </summary>
        private void loWebSrv1_getLetterThemeCompleted(object sender, getLetterThemeCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                List<byte[]> lstReqResult = new List<byte[]>();
                List<ListContainer> lst = new List<ListContainer>();

                if (DeCompressor.ErrorHandle(e.Error, "", null, "")
                 && DeCompressor.Execute(e.Result, out lst))
                {
                    // Entry 0 is itself a serialized list of the five template documents. It is
                    // deserialized just below into lst1.
                    lstReqResult = DeCompressor.Execute<List<byte[]>>(lst[0].ListItem);
                    // A missing template payload stops the whole load, so no letters are built.
                    if (lstReqResult[0] == null)
                    {
                        MessageHelper.Show("File Stream not Found!!", "Not Found");
                        return;
                    }
                    object res = Server.Deserialize(lstReqResult[0]);
                    List<byte[]> lst1 = res as List<byte[]>;
                    if (lstReqResult.Count > 1)
                        imgLogo = lstReqResult[1];
                    mListPayoutDetails = DeCompressor.Execute<List<PayoutDetails>>(lst[3].ListItem);
                    mListSebAnnex = DeCompressor.Execute<List<SebiAnnexure>>(lst[2].ListItem);
                    mInterestDetails = DeCompressor.Execute<List<tblInterest>>(lst[4].ListItem);
                    mAdhocDetails = DeCompressor.Execute<List<Adhoc>>(lst[5].ListItem);
                    mBankGuarantee = DeCompressor.Execute<List<BankGuarantee>>(lst[6].ListItem);
                    listExchangeSetup = DeCompressor.Execute<List<ExchangeSetup>>(lst[7].ListItem);
                    listtblCollateralDet = DeCompressor.Execute<List<tblCollateralDet>>(lst[8].ListItem);

                    int i = 1;
                    // Each "exchange:registration" entry is padded to 20 characters, cut to 19 and
                    // padded to 30, and a newline follows every fifth entry. For example,
                    // "NSE:ABC" becomes those 7 characters plus 23 spaces, and seven exchanges
                    // give five entries on the first line and two on the second.
                    foreach (ExchangeSetup mList in listExchangeSetup)
                    {
                        mList.nBatchNumber = nBatchNumber;
                        exchangeRegSebi += (mList.CEXCHCODE + ":" + mList.CSEBIREGISTRATIONNUMBER).PadRight(20, ' ').Remove(19).PadRight(30, ' ');
                        if (i == 5) exchangeRegSebi += Environment.NewLine;
                        i++;
                        if (i > 5) i = 1;
                    }

                    // Must follow the exchange loop, because each letter copies exchangeRegSebi
                    // when it is built.
                    dsLetter = FillClientReport(ds, DeCompressor.Execute<List<ClientDetails>>(lst[1].ListItem));
                    grSearchPanel.ItemsSource = dsLetter;

                    streamLetter = new MemoryStream(lst1[0]);
                    // The Loaded handler is attached before LoadDocument so that dsLetter gets
                    // bound to the new document.
                    richLetter.Loaded += new RoutedEventHandler(richLetter_Loaded);
                    richLetter.LoadDocument(streamLetter, DocumentFormat.Doc);

                    streamStatement = new MemoryStream(lst1[1]);
                    streamDetails = new MemoryStream(lst1[2]);
                    streamDetails2 = new MemoryStream(lst1[3]);
                    streamDetails3 = new MemoryStream(lst1[4]);
                    rchStatement.ReadOnly = true;
                    // The body text is set before its change handler is attached, so loading the
                    // saved body does not mark it as edited.
                    meEmailBody.Text = e.messageBody;

                    meEmailBody.EditValueChanged += new DevExpress.Xpf.Editors.EditValueChangedEventHandler(meEmailBody_EditValueChanged);
                    // Registered after imgLogo is set, because the provider keeps the value it is
                    // given here.
                    RegisterUriStreamService(richLetter);
                    // Prepares the statement, payout and retention state for record 0 before any
                    // tab is opened.
                    getStatementDetail();
                    initializeChart("Status: Idle");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Privatemethods
        /// <summary>
        /// Converts each transfer into a payout row with value = quantity × rate × valuation factor
        /// and release value = quantity × rate. For example, quantity 10, rate 250 and factor 0.5
        /// give NVALUE 1250 and NRELEASEVALUE 2500. A null or empty transfer list gives an empty
        /// list.
        /// </summary>
        private List<PayoutDetails> FillPayoutDetails()
        {
            try
            {
                List<PayoutDetails> lstSTP = new List<PayoutDetails>();
                if (mBenTransfer != null)
                {
                    if (mBenTransfer.Count == 0)
                        return lstSTP;

                    lstSTP = mBenTransfer.Select(element => new PayoutDetails()
                        {
                            CISINCODE = element.CISINCODE,
                            ClientCode = element.CLIENTOCODE,
                            CSCRIPNAME = element.CSCRIPNAME,
                            NMARKET = element.NMARKETRATE,
                            NQUANTITY = element.QUANTITY,
                            NVALFACTOR = element.NVALFACTOR,
                            NVALUE = element.QUANTITY * element.NMARKETRATE * element.NVALFACTOR,
                            NRELEASEVALUE = element.QUANTITY * element.NMARKETRATE
                        }).ToList();

                }

                return lstSTP;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Builds the period wording printed in the letters. "Monthly" gives the last day of the
        /// transaction month, found as the first of the next month minus one day, with December
        /// rolling into January of the next year. For example, a February date in a leap year
        /// yields day 29. Any other criterion names the quarter-end month: months 1 to 3 give
        /// March, 4 to 6 June, 7 to 9 September and 10 to 12 December, followed by the date's year.
        /// </summary>
        private string FreqDesc(DateTime pDate, string Criteria)
        {
            if (Criteria == "Monthly")
            {
                int y, m;

                y = pDate.Year;
                m = pDate.Month + 1;
                if (m == 13) { y += 1; m = 1; }
                DateTime ldT2 = new DateTime(y, m, 1).AddDays(-1);

             
                return "monthly ended " + ldT2.ToString("dd/MM/yyyy");
            }
            else
            {
                int m;
                m = pDate.Month;
                String TQ = "December";
                if (m >= 1 && m <= 3) TQ = "March";
                if (m >= 4 && m <= 6) TQ = "June";
                if (m >= 7 && m <= 9) TQ = "September";

                return "quarter ended " + TQ + " " + pDate.Year;
            }
        }
        /// <summary>
        /// Inner-joins the ledger rows to the client details on client code, so a client missing
        /// from either side gets no letter. Each joined pair becomes one merge record that holds
        /// the client's fields plus company, exchange and period fields. Distinct with ListComparer
        /// keeps the first record for each client code when the ledger has several rows for one
        /// client. An empty result shows "Data not Found!!" but is still returned.
        /// </summary>
        private object FillClientReport(object dSource, object Src)
        {
            List<ClientLedger> lstrep = (List<ClientLedger>)dSource;
            List<ClientDetails> client = (List<ClientDetails>)Src;

            string lcFreqDesc = FreqDesc(dtTransactionDate, dataCriteria);
            try
            {
                IEqualityComparer<ClientLedgerLetter> comparer = new ListComparer();
                List<ClientLedgerLetter> Output = lstrep.Join(client, a => a.CCLIENTCODE, b => b.ClientCode, (a, b) => new ClientLedgerLetter
                {
                    ClientCode = b.ClientCode,
                    ClientName = b.ClientName,
                    BranchCode = a.CBRANCHCODE,
                    DealerCode = a.CDEALERCODE,
                    TelnoFen = CurrentCompany.Telnofen,
                    CompanyAddress = CurrentCompany.address1 + " " + CurrentCompany.address2,
                    CompanyTelephone = CurrentCompany.telephone,
                    CompanyEmail = CurrentCompany.emailID,
                    complianceEmail = CurrentCompany.CCOMPLIANCEEMAILID,
                    complianceOfficer = CurrentCompany.CCOMPLIANCEOFFICER,
                    complianceTelephone = CurrentCompany.CCOMPLIANCECONTACT,
                    CiNumber = CurrentCompany.CiNumber,
                    Address1 = b.Address1,
                    Address2 = b.Address2,
                    Address3 = b.Address3,
                    City = b.City,
                    Country = b.Country,
                    Fax = b.Fax,
                    Mobile = b.Mobile,
                    PinCode = b.PinCode,
                    Telephone1 = b.Telephone1,
                    Email = b.Email,
                    CloseOut = Closeout.ToString() + "%",
                    DematAccountNo = string.IsNullOrEmpty(b.CDPCode) ? "-" : b.CDPCode,
                    CorrespondenceAddress1 = b.CorrespondenceAddress1,
                    CorrespondenceAddress2 = b.CorrespondenceAddress2,
                    CorrespondenceAddress3 = b.CorrespondenceAddress3,
                    CorrespondenceCity = b.CorrespondenceCity,
                    CorrespondenceCountry = b.CorrespondenceCountry,
                    CorrespondencePincode = b.CorrespondencePincode,
                    CorrespondenceState = b.CorrespondenceState,
                    FamilyCode = b.FamilyCode,
                    IntroducerCode = b.IntroducerCode,
                    ISDNo = b.ISDNo,
                    RelationshipCode = b.RelationshipCode,
                    State = b.State,
                    STDNo = b.STDNo,
                    SubFamily = b.SubFamily,
                    SubGroup = b.SubGroup,
                    TeamLeader = b.TeamLeader,
                    Telephone2 = b.Telephone2,
                    Telephone3 = b.Telephone3,
                    TermCode = b.TermCode,
                    PanGir = b.PanGir,
                    Prefix = b.Prefix,
                    ReferredBy = b.ReferredBy,
                    isEconfirmation = b.isEconfirmation,
                    isPanAsPassWord = b.isPanAsPassWord,
                    exchangeReg = exchangeRegSebi,
                    transactionDate = dtTransactionDate.ToString("dd/MM/yyyy"),
                    nDoneTransaction = a.nDoneTransaction,
                    nSebi10000retain = a.nSebi10000retain,
                    FrequencyDesc = lcFreqDesc,
                    CFINITYFISDOMFLAG = b.CFINITYFISDOMFLAG
                }).Distinct(comparer).ToList();

                if (Output.Count == 0)
                    MessageHelper.Show("Data not Found!!", "Not Found");

                return Output;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Returns the active client's statement row with every derived total filled in. If the
        /// client has annexure rows, the first one is overwritten with ledger values. Otherwise a
        /// new row is built with all obligation, span and turnover fields at zero and VoucherDate
        /// as its date. Signed ledger values are split into debit and credit fields. The first
        /// ledger row for the client is required in both branches. Errors are shown in a message
        /// box and give null.
        /// </summary>
        private List<SebiAnnexure> getStatementDetail()
        {
            try
            {
                List<ClientLedgerLetter> mListClientLetter = dsLetter as List<ClientLedgerLetter>;

                // Without letters there is no client to look up, so null is returned before
                // activeRecord is used.
                if (mListClientLetter == null || mListClientLetter.Count == 0) return null;

                List<SebiAnnexure> lstSDet = Model.ListHelper.copy(mListSebAnnex.Where(c => c.ClientCode == mListClientLetter[activeRecord].ClientCode).ToList());
                List<ClientLedger> lstAnnexClient = (ds as List<ClientLedger>).Where(c => c.CCLIENTCODE == mListClientLetter[activeRecord].ClientCode).ToList();
                List<tblInterest> lstAnnexInterest = mInterestDetails.Where(c => c.CCLIENTCODE == mListClientLetter[activeRecord].ClientCode).ToList();
                List<Adhoc> lstAnnexAdhoc = mAdhocDetails.Where(c => c.CCLIENTCODE == mListClientLetter[activeRecord].ClientCode).ToList();
                List<BankGuarantee> lstAnnexBankGuarantee = mBankGuarantee.Where(c => c.CCLIENTCODE == mListClientLetter[activeRecord].ClientCode).ToList();


                
                if (lstSDet != null && lstSDet.Count > 0)
                {
                    lstSDet[0].NFUNDRETAIN = lstAnnexClient[0].NFUNDRETAIN;
                    lstSDet[0].nBalancemargin = lstAnnexClient[0].nBalancemargin;
                    lstSDet[0].NSECBEFORE = lstAnnexClient[0].NSECBEFORE;
                    lstSDet[0].NFUNDSETTLE = lstAnnexClient[0].NFUNDSETTLE;
                    lstSDet[0].NSECSETTLE = lstAnnexClient[0].NSECSETTLE;
                    lstSDet[0].NTOTALBALANCE = lstAnnexClient[0].NTOTALBALANCE;
                    // Security value uses negative as debit: -500 gives NSECURITYVALUE 500 and
                    // NSECURITYVALUECR 0, while +500 gives the reverse.
                    lstSDet[0].NSECURITYVALUE = lstAnnexClient[0].NSECURITYVALUE < 0 ? Math.Abs(lstAnnexClient[0].NSECURITYVALUE) : 0;
                    lstSDet[0].NSECURITYVALUECR = lstAnnexClient[0].NSECURITYVALUE > 0 ? Math.Abs(lstAnnexClient[0].NSECURITYVALUE) : 0;
                    lstSDet[0].UNENCUMBEDR = lstAnnexClient[0].NCREDITMARGIN < 0 ? Math.Abs(lstAnnexClient[0].NCREDITMARGIN) : 0;
                    lstSDet[0].UNENCUMBECR = lstAnnexClient[0].NCREDITMARGIN > 0 ? Math.Abs(lstAnnexClient[0].NCREDITMARGIN) : 0;
                    // Current balance uses the opposite convention: a positive balance is the
                    // debit side (NCURBALANCE) and a negative one the credit side (NCURBALANCECR).
                    lstSDet[0].NCURBALANCE = lstAnnexClient[0].NCURBALANCE > 0 ?Math.Abs( lstAnnexClient[0].NCURBALANCE) : 0;
                    lstSDet[0].NCURBALANCECR = lstAnnexClient[0].NCURBALANCE < 0 ? Math.Abs(lstAnnexClient[0].NCURBALANCE) : 0;
                    lstSDet[0].BranchCode = lstAnnexClient[0].CBRANCHCODE;
                    lstSDet[0].DematAccountNo = mListClientLetter[activeRecord].DematAccountNo;
                    // Collateral and pledge value are summed first, and the sum's sign picks the
                    // debit or credit field.
                    lstSDet[0].NCOLATERALDR = (lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE) < 0 ? Math.Abs((lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE)) : 0;
                    lstSDet[0].NCOLATERALCR = (lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE) > 0 ? Math.Abs((lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE)) : 0;
                    // Stock pay-in is stored as an absolute value whatever its sign.
                    lstSDet[0].NSTOCKPAYIN = lstAnnexClient[0].NSTOCKPAYIN < 0 ? Math.Abs(lstAnnexClient[0].NSTOCKPAYIN) : lstAnnexClient[0].NSTOCKPAYIN;
                    lstSDet[0].NMARGINAFTERPLEDGE = lstAnnexClient[0].NMARGINAFTERPLEDGE;
                    // Club mode folds every obligation and T+1 balance into stock pay-in and then
                    // zeroes them. For example, NSTOCKPAYIN 1000 with obligations summing to 300
                    // and T+1 balances summing to 200 becomes 1500.
                    if (IsClubBalance)
                    {

                        lstSDet[0].NSTOCKPAYIN += (lstSDet[0].NNSEOSOBL + lstSDet[0].NNSEFOSOBL + lstSDet[0].NNSECUROSOBL) + (lstSDet[0].NOTHEROSOBL)
                            + (lstSDet[0].NNSET1BAL + lstSDet[0].NNSEFT1BAL + lstSDet[0].NNSECURT1BAL) + (lstSDet[0].NOTHERT1BAL);
                        lstSDet[0].NNSEOSOBL = lstSDet[0].NNSEFOSOBL = lstSDet[0].NNSECUROSOBL = lstSDet[0].NOTHEROSOBL = lstSDet[0].NNSET1BAL = lstSDet[0].NNSEFT1BAL = lstSDet[0].NNSECURT1BAL = lstSDet[0].NOTHERT1BAL = 0;
                    }
                    if (lstAnnexBankGuarantee != null && lstAnnexBankGuarantee.Count > 0)
                    {
                        lstSDet[0].NBANKGUARANTEE = lstAnnexBankGuarantee[0].NBANKGUARANTEE;
                        lstSDet[0].NFDRVALUE = lstAnnexBankGuarantee[0].NFDRVALUE;
                    }

                    // Clients without interest or adhoc rows get 0, so the totals below never add
                    // values left over from earlier runs.
                    if (lstAnnexInterest != null && lstAnnexInterest.Count > 0)
                    {
                        lstSDet[0].NINTEREST = lstAnnexInterest[0].NINTEREST;
                       
                    }
                    else
                    {
                        lstSDet[0].NINTEREST = 0;
                    }
                    if (lstAnnexAdhoc != null && lstAnnexAdhoc.Count > 0)
                    {
                        lstSDet[0].NCHARGEAMOUNT = lstAnnexAdhoc[0].NCHARGEAMOUNT;

                    }
                    else
                    {
                        lstSDet[0].NCHARGEAMOUNT = 0;
                    }

                    // The fund total is debit minus credit, and its sign picks the output field.
                    // For example, a credit balance of 5000 with interest 200, charges 100 and no
                    // other amounts gives 300 - 5000 = -4700, so NTOTALCR is 4700 and the retained
                    // fund is then worked out for the client.
                    double TotalCR = Math.Abs(lstSDet[0].NCURBALANCECR) + Math.Abs(lstSDet[0].UNENCUMBECR);
                    double TotalDR = Math.Abs(lstSDet[0].NCURBALANCE) + Math.Abs(lstSDet[0].NINTEREST) + Math.Abs(lstSDet[0].NCHARGEAMOUNT)
                        + Math.Abs(lstSDet[0].UNENCUMBEDR) + Math.Abs(lstSDet[0].NFUTURESETTLE);
                    double Total = TotalDR - TotalCR;
                    if (Total >= 0) lstSDet[0].NTOTALDR = Total; else
                    {
                        lstSDet[0].NTOTALCR = Math.Abs(Total);
                        // The client's retained fund is 0 when the balance is a debit. Otherwise
                        // it is the credit balance if that is below NFUNDRETAIN, else
                        // FundRetainCalc's value.
                        lstSDet[0].NFUNDRETAINCLIENT = lstSDet[0].NCURBALANCE > 0 ? 0 : ((Math.Abs(lstSDet[0].NCURBALANCECR) < lstSDet[0].NFUNDRETAIN) ? (Math.Abs(lstSDet[0].NCURBALANCECR)) : (FundRetainCalc(lstAnnexClient[0], lstSDet[0].NFUNDRETAIN)));
                    }
                    // Securities are netted the same way: debit is collateral debit plus security
                    // debit, credit is security credit plus collateral credit, and the sign picks
                    // NTOTALSECDR or NTOTALSECCR.
                    double TotalSecCR = Math.Abs(lstSDet[0].NSECURITYVALUECR) + Math.Abs(lstSDet[0].NCOLATERALCR);
                    double TotalSecDR = Math.Abs(lstSDet[0].NCOLATERALDR) + Math.Abs(lstSDet[0].NSECURITYVALUE);
                    double TotalSec = TotalSecDR - TotalSecCR;
                    if (TotalSec >= 0) lstSDet[0].NTOTALSECDR = TotalSec; else lstSDet[0].NTOTALSECCR = Math.Abs(TotalSec);
                    // dsPayout is set here for the current client, as it is in the branch with no
                    // annexure row.
                    dsPayout = getData(lstSDet[0].ClientCode, mListPayoutDetails);
                    // Release total is the client's payout value plus the ledger's settled fund. A
                    // client without payouts gets the zero-valued placeholder row from getData, so
                    // only the fund part remains.
                    lstSDet[0].NTOTSECRELEASE = dsPayout != null ? (dsPayout as List<PayoutDetails>).Sum(x => x.NVALUE) + lstAnnexClient[0].NFUNDSETTLE : 0;
                    lstSDet[0].NPAYOUT = dsPayout != null ? (dsPayout as List<PayoutDetails>).Sum(x => x.NVALUE) : 0;
                    // This call also updates dsRetention for the MarketValue handler when the
                    // client has retention rows.
                    List<ClientBreakUp> retetionData = getRetentionData(lstSDet[0].ClientCode, dsRetentionDetails as List<ClientBreakUp>) as List<ClientBreakUp>;
                    // Retention total adds the fund retained for the client to the securities
                    // retention value.
                    lstSDet[0].NTOTRETENTION = retetionData != null ? retetionData.Sum(x => x.NVALUE) + lstSDet[0].NFUNDRETAINCLIENT : 0;
                    lstSDet[0].NRETENTION = retetionData != null ? retetionData.Sum(x => x.NVALUE) : 0;

                    // Delayed-payment and adhoc charges are shown as one sum.
                    lstSDet[0].NDELAYPAY_ADOC_CHG = lstSDet[0].NINTEREST + lstSDet[0].NCHARGEAMOUNT;
                    dsStatement = lstSDet;
                }
                else
                {
                    // Built for clients that have a ledger row but no annexure row, so the
                    // statement still prints with zero obligations.
                    SebiAnnexure loNoStatment = new SebiAnnexure();

                    loNoStatment.BranchCode = lstAnnexClient[0].CBRANCHCODE;
                    loNoStatment.NFUNDSETTLE = lstAnnexClient[0].NFUNDSETTLE;
                    loNoStatment.ClientCode = mListClientLetter[activeRecord].ClientCode;
                    loNoStatment.NFUNDRETAIN = lstAnnexClient[0].NFUNDRETAIN;
                    loNoStatment.nBalancemargin = lstAnnexClient[0].nBalancemargin;
                    loNoStatment.NSECBEFORE = lstAnnexClient[0].NSECBEFORE;
                    loNoStatment.NSECSETTLE = lstAnnexClient[0].NSECSETTLE;
                    loNoStatment.NTOTALBALANCE = lstAnnexClient[0].NTOTALBALANCE;
                    loNoStatment.NSECURITYVALUE = lstAnnexClient[0].NSECURITYVALUE < 0 ? Math.Abs(lstAnnexClient[0].NSECURITYVALUE) : 0;
                    loNoStatment.NSECURITYVALUECR = lstAnnexClient[0].NSECURITYVALUE > 0 ? Math.Abs(lstAnnexClient[0].NSECURITYVALUE) : 0;
                    loNoStatment.UNENCUMBEDR = lstAnnexClient[0].NCREDITMARGIN < 0 ? Math.Abs(lstAnnexClient[0].NCREDITMARGIN) : 0;
                    loNoStatment.UNENCUMBECR = lstAnnexClient[0].NCREDITMARGIN > 0 ? Math.Abs(lstAnnexClient[0].NCREDITMARGIN) : 0;
                    loNoStatment.NCURBALANCE = lstAnnexClient[0].NCURBALANCE > 0 ? Math.Abs(lstAnnexClient[0].NCURBALANCE) : 0;
                    loNoStatment.NCURBALANCECR = lstAnnexClient[0].NCURBALANCE < 0 ?Math.Abs( lstAnnexClient[0].NCURBALANCE) : 0;
                    loNoStatment.BranchCode = lstAnnexClient[0].CBRANCHCODE;
                    loNoStatment.DematAccountNo = mListClientLetter[activeRecord].DematAccountNo;
                    loNoStatment.NCOLATERALDR = (lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE) < 0 ? Math.Abs((lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE)) : 0;
                    loNoStatment.NCOLATERALCR = (lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE) > 0 ? Math.Abs((lstAnnexClient[0].NCOLLATERAL + lstAnnexClient[0].NPLEDGEVALUE)) : 0;
                    loNoStatment.NSTOCKPAYIN = lstAnnexClient[0].NSTOCKPAYIN < 0 ? Math.Abs(lstAnnexClient[0].NSTOCKPAYIN) : lstAnnexClient[0].NSTOCKPAYIN;
                    loNoStatment.NMARGINAFTERPLEDGE = lstAnnexClient[0].NMARGINAFTERPLEDGE;
                    loNoStatment.NNSECUROSOBL = 0;
                    loNoStatment.NNSECURSPAN = 0;
                    loNoStatment.NNSECURT1BAL = 0;
                    loNoStatment.NNSEFOSOBL = 0;
                    loNoStatment.NNSEFSPAN = 0;
                    loNoStatment.NNSEFT1BAL = 0;
                    loNoStatment.NNSEFTURN = 0;
                    loNoStatment.NNSEOSOBL = 0;
                    loNoStatment.NNSESPAN = 0;
                    loNoStatment.NNSET1BAL = 0;
                    loNoStatment.NNSETURN = 0;
                    loNoStatment.NOTHEROSOBL = 0;
                    loNoStatment.NOTHERSPAN = 0;
                    loNoStatment.NOTHERT1BAL = 0;
                    loNoStatment.NOTHERTURN = 0;
                    loNoStatment.NSECURTURN = 0;

                    // This branch stamps the row with the voucher date in dd/MM/yyyy.
                    loNoStatment.transactionDate =  VoucherDate.ToString("dd/MM/yyyy");
                    if (lstAnnexBankGuarantee != null && lstAnnexBankGuarantee.Count > 0)
                    {
                        loNoStatment.NBANKGUARANTEE = lstAnnexBankGuarantee[0].NBANKGUARANTEE;
                        loNoStatment.NFDRVALUE = lstAnnexBankGuarantee[0].NFDRVALUE;
                    }

                    if (lstAnnexInterest != null && lstAnnexInterest.Count > 0)
                    {
                        loNoStatment.NINTEREST = lstAnnexInterest[0].NINTEREST;
                    }
                    else
                    {
                        loNoStatment.NINTEREST = 0;
                    }
                    if (lstAnnexAdhoc != null && lstAnnexAdhoc.Count > 0)
                    {
                        loNoStatment.NCHARGEAMOUNT = lstAnnexAdhoc[0].NCHARGEAMOUNT;
                    }
                    else
                    {
                        loNoStatment.NCHARGEAMOUNT = 0;
                    }

                    double TotalCR = Math.Abs(loNoStatment.NCURBALANCECR) + Math.Abs(loNoStatment.UNENCUMBECR);
                    double TotalDR = Math.Abs(loNoStatment.NCURBALANCE) + Math.Abs(loNoStatment.NINTEREST) + Math.Abs(loNoStatment.NCHARGEAMOUNT)
                        + Math.Abs(loNoStatment.UNENCUMBEDR) + Math.Abs(loNoStatment.NFUTURESETTLE);
                    double Total = TotalDR - TotalCR;
                    if (Total >= 0) loNoStatment.NTOTALDR = Total; else
                    {
                        loNoStatment.NTOTALCR = Math.Abs(Total);
                        loNoStatment.NFUNDRETAINCLIENT = loNoStatment.NCURBALANCE > 0 ? 0 : ((Math.Abs(loNoStatment.NCURBALANCECR) < loNoStatment.NFUNDRETAIN) ? (Math.Abs(loNoStatment.NCURBALANCECR)) : (FundRetainCalc(lstAnnexClient[0], loNoStatment.NFUNDRETAIN)));
                    }

                    double TotalSecCR = Math.Abs(loNoStatment.NSECURITYVALUECR) + Math.Abs(loNoStatment.NCOLATERALCR);
                    double TotalSecDR = Math.Abs(loNoStatment.NCOLATERALDR) + Math.Abs(loNoStatment.NSECURITYVALUE);
                    double TotalSec = TotalSecDR - TotalSecCR;
                    if (TotalSec >= 0) loNoStatment.NTOTALSECDR = TotalSec; else loNoStatment.NTOTALSECCR = Math.Abs(TotalSec);

                    // Fills dsPayout for this client in the same way as the other branch.
                    dsPayout = getData(loNoStatment.ClientCode, mListPayoutDetails);
                    loNoStatment.NTOTSECRELEASE = dsPayout != null ? (dsPayout as List<PayoutDetails>).Sum(x => x.NVALUE) + lstAnnexClient[0].NFUNDSETTLE : 0;
                    loNoStatment.NPAYOUT = dsPayout != null ? (dsPayout as List<PayoutDetails>).Sum(x => x.NVALUE) : 0;
                    List<ClientBreakUp> retetionData = getRetentionData(mListClientLetter[activeRecord].ClientCode, dsRetentionDetails as List<ClientBreakUp>) as List<ClientBreakUp>;
                    loNoStatment.NTOTRETENTION = retetionData != null ? retetionData.Sum(x => x.NVALUE) + loNoStatment.NFUNDRETAINCLIENT : 0;
                    loNoStatment.NRETENTION = retetionData != null ? retetionData.Sum(x => x.NVALUE) : 0;
                    loNoStatment.NDELAYPAY_ADOC_CHG = loNoStatment.NINTEREST + loNoStatment.NCHARGEAMOUNT;

                    // The new row is added to the filtered list, which is empty in this branch, so
                    // it becomes lstSDet[0].
                    lstSDet.Add(loNoStatment);
                    lstSDet[0].NDELAYPAY_ADOC_CHG = lstSDet[0].NINTEREST + lstSDet[0].NCHARGEAMOUNT;
                 

                }
                return lstSDet;
            }
            catch (Exception ex)
            {
                AppControls.MessageHelper.Show(ex.Message.ToString(), "Error");
                return null;
            }

        }
        /// <summary>
        /// Adds the shortfall when the settled fund is below its check amount. For example,
        /// NFUNDRETAIN 1000, NFUNDSETTLE 300 and NFUNDSETTLECHECK 500 give 1000 + 200 = 1200.
        /// Otherwise NFUNDRETAIN is returned unchanged.
        /// </summary>
        private double FundRetainCalc(ClientLedger mListClient, double NFUNDRETAIN)
        {

            if (mListClient.NFUNDSETTLE < mListClient.NFUNDSETTLECHECK)
                return NFUNDRETAIN + (mListClient.NFUNDSETTLECHECK - mListClient.NFUNDSETTLE);
            else
                return NFUNDRETAIN;
        }
        private double CalculateMarketValue()
        {
            return 0;



        }
        /// <summary>
        /// One row of dashes and zeros tagged with the client code, which gives the payout merge a
        /// row to print when the client has no payouts.
        /// </summary>
        private List<PayoutDetails> getFakePayoutDetail(string ClientCode)
        {
            try
            {
                return new List<PayoutDetails>() { new PayoutDetails() { ClientCode =ClientCode, CISINCODE = "-", CSCRIPNAME = "-", NVALFACTOR =0, NMARKET =0,NQUANTITY=0,NVALUE=0 } };
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Rewinds the stream to the start and writes the editor's document into it in Word format.
        /// A null stream is not rewound, and the save call still receives it.
        /// </summary>
        protected void SaveStream(Stream mStream, RichEditControl rControl)
        {
            try
            {
                if (mStream != null) { mStream.Flush(); mStream.Position = 0; };
                rControl.SaveDocument(mStream, DocumentFormat.Doc);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Binds a merge source to an editor. The source is cleared first and then set, and
        /// ViewMergedData shows field values of the active record instead of field codes.
        /// </summary>
        private void InitializeRichEdit(object ds, RichEditControl rControl)
        {
            try
            {
                RichEditMailMergeOptions mailMergeOptions = rControl.Options.MailMerge;
                mailMergeOptions.DataSource = null;
                mailMergeOptions.DataSource = ds;
                mailMergeOptions.ViewMergedData = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            
        }
        #region Getdata for designer
        /// <summary>
        /// Returns the editor that belongs to the selected tab and reloads its template for the
        /// letter and statement tabs, so each visit starts from the template stream. The result
        /// tab, and any other tab, falls through to resultingRichEditControl. An exception gives
        /// null.
        /// </summary>
        protected internal virtual RichEditControl GetSelectedRichEditControl()
        {
            try
            {
                object selectedItem = dsTabCtrl.SelectedItem;
                if (selectedItem == dxTabLetter)
                {
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    LoadLetter();
                    return richLetter;
                }
                else if (selectedItem == dxTabStatement)
                {
                    LoadStatementToMerge();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return rchStatement;
                }
                else if (selectedItem == resultingDocumentTabItem)
                {
                    grpWriteInsertFields.IsVisible = false;
                }

                return resultingRichEditControl;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Unlinks the ribbon and bar manager from all three editors before one of them is linked
        /// again.
        /// </summary>
        protected internal virtual void ResetBarManagers()
        {
            try
            {
                richLetter.BarManager = null;
                rchStatement.BarManager = null;
                resultingRichEditControl.BarManager = null;

                richLetter.Ribbon = null;
                rchStatement.Ribbon = null;
                resultingRichEditControl.Ribbon = null;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Returns the client's payout rows sorted by scrip name, matching codes exactly. If there
        /// are none, it returns the one-row placeholder. A failure, such as a null list, is logged
        /// and gives null, which getStatementDetail treats as zero payout.
        /// </summary>
        protected object getData(string ClientCode, List<PayoutDetails> mList)
        {
            try
            {
                List<PayoutDetails> lst = mList.Where(x => x.ClientCode == ClientCode).OrderBy(x => x.CSCRIPNAME).ToList();
                lst = (lst.Count == 0) ? getFakePayoutDetail(ClientCode) : lst;
                return lst;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Returns the client's collateral rows with no placeholder, so a client without collateral
        /// merges an empty table.
        /// </summary>
        protected object getCollaData(string ClientCode, List<tblCollateralDet> mList)
        {
            try
            {
                return mList.Where(x => x.ClientCode == ClientCode).ToList();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Filters retention rows by client code, trimming the stored code but not the argument,
        /// and sorts them by scrip name. A null list or no match gives a one-row placeholder of
        /// dashes and zeros, and dsRetention is left as it was. Only a real match replaces
        /// dsRetention.
        /// </summary>
        protected object getRetentionData(string ClientCode, List<ClientBreakUp> mList)
        {
            try
            {
                if (mList == null)
                {
                    return new List<ClientBreakUp>() { new ClientBreakUp() { CCLIENTCODE = ClientCode, CSCRIPNAME = "-", NTODEL = 0, NMARKETRATE=0,NVALFACTOR =0,CISINCODE ="-" } };
                }
                else
                {
                    List<ClientBreakUp> lst = mList.Where(c=>c.CCLIENTCODE.Trim()==ClientCode).OrderBy(x => x.CSCRIPNAME).ToList();
                    if (lst.Count == 0)
                    {
                        return new List<ClientBreakUp>() { new ClientBreakUp() { CCLIENTCODE = ClientCode, CSCRIPNAME = "-", NTODEL = 0, NMARKETRATE = 0, NVALFACTOR = 0, CISINCODE = "-" } };
                    }
                    else
                    {
                        dsRetention = lst;
                        return lst;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        #endregion
        #endregion
        /// <summary>
        /// Works only on the letter tab. Each click alternates between the open and collapse
        /// storyboards and the matching image rotation. The open and collapse storyboards are
        /// looked up by key and skipped if missing.
        /// </summary>
        private void imgchart_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (dsTabCtrl.SelectedItem == dxTabLetter)
                {
                    butttonState = !(butttonState);
                    if (butttonState)
                    {
                        Storyboard sbOpen = this.Resources["OpenStoryboard"] as Storyboard;
                        Storyboard RotatImageIn = this.Resources["RotatImageIn"] as Storyboard;
                        if (sbOpen != null)
                            sbOpen.Begin();
                        RotatImageIn.Begin();
                    }
                    else
                    {
                        Storyboard sbCollapse = this.Resources["CollapseStoryboard"] as Storyboard;
                        Storyboard RotatImageOut = this.Resources["RotatImageOut"] as Storyboard;
                        if (sbCollapse != null)
                            sbCollapse.Begin();
                        RotatImageOut.Begin();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Asks the duplex service to compare the file counts in the zip of the last merge, using
        /// the file name and suffix saved before MailMergeAsync. A new duplex client replaces
        /// _proxyDuplex on each click.
        /// </summary>
        private void Button_Click1(object sender, RoutedEventArgs e)
        {
            _proxyDuplex = ServiceFactorySEBI.CreateDuplexServiceClient();

            _proxyDuplex.FileCountChkOnZipAsync(lcLstFileName, FileNameSurfix);
            _proxyDuplex.FileCountChkOnZipCompleted += new EventHandler<FileCountChkOnZipCompletedEventArgs>(_proxyDuplex_FileCountChkOnZipCompleted);
            IsLoading = true;

        }
        /// <summary>
        /// Copies the zip count, the actual count and their difference onto the grid rows with the
        /// same client code. Rows the service did not return keep their old values.
        /// </summary>
        private void _proxyDuplex_FileCountChkOnZipCompleted(object sender, FileCountChkOnZipCompletedEventArgs e)
        {
            IsLoading = false;
            List<EmailLogGrid> lst = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "")
               && DeCompressor.Execute<List<EmailLogGrid>>(e.Result, out lst))
            {
                List<EmailLogGrid> listLog = this.grSendStatus.ItemsSource as List<EmailLogGrid>;
                EmailLogGrid item;
                foreach (var lo in listLog)
                {
                    item = lst.Where(x => x.CCLIENTCODE == lo.CCLIENTCODE).FirstOrDefault();

                    if (item != null)
                    {
                        lo.NZIPFILECNT = item.NZIPFILECNT;
                        lo.NACTUALCNT = item.NACTUALCNT;
                        lo.NDIFF = item.NDIFF;
                    }
                }
                this.grSendStatus.ItemsSource = listLog;
                this.grSendStatus.RefreshData();
            }
        }
        /// <summary>
        /// Starts an export once Validate passes. If the mail body was edited and the first export
        /// option is selected, the user is asked whether to save it first. Saving continues in
        /// loWebSrv1_SaveMailBodyCompleted, and declining exports right away. With e-confirmation
        /// checked, ExportNonEClient runs first and chains into sendEmail. Otherwise only sendEmail
        /// runs.
        /// </summary>
        private void Button_Click(object sender, RoutedEventArgs e)
        {
            try
            {
                // A null IsChecked counts as checked here.
                bool isEConfirmation = chkIsConfirmation.IsChecked == false ? false : true;
                if (Validate())
                {
                    if (isMailBodyChange && cboExportCriteria.SelectedIndex == 0)
                    {
                        FenraTo.Common.ConfirmationWindow objFrm = new FenraTo.Common.ConfirmationWindow("Do You Wish To Save the Mail Body ?", "Confirmation Window");
                        objFrm.WorkDone += (paraFlag) =>
                        {
                            if (paraFlag)
                            {
                                FenraTo.MISReportProxy.MISReportsServiceClient loWebSrv1 = ServiceFactory.CreateMISReportsClient();
                                loWebSrv1.SaveMailBodyCompleted += new EventHandler<FenraTo.MISReportProxy.SaveMailBodyCompletedEventArgs>(loWebSrv1_SaveMailBodyCompleted);
                                loWebSrv1.SaveMailBodyAsync(meEmailBody.Text, "RPT-000024");
                            }
                            else
                            {
                                if (isEConfirmation) ExportNonEClient(); else sendEmail();
                            }
                        };
                        objFrm.Show();
                    }
                    else
                    {
                        if (isEConfirmation) ExportNonEClient(); else sendEmail();
                    }
                }
            }

            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Checks run only when the second export option is selected. A blank mail body then blocks
        /// sending. Any exception makes the result false.
        /// </summary>
        private bool Validate()
        {
            try
            {
                if (cboExportCriteria.SelectedIndex == 1)
                {
                    if (string.IsNullOrWhiteSpace(meEmailBody.Text))
                    {
                        MessageHelper.Show("Mail body should not be empty","Required Field");
                        return false;
                    }
                    if (txtEmail.HasValidationError || string.IsNullOrWhiteSpace(txtEmail.Text))
                    {
                        if (cboExportCriteria.SelectedIndex == 0)
                        {
                            MessageHelper.Show("Please enter valid Email ID","Required Field");
                            return false;
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return false;
            }
        }
        /// <summary>
        /// The export starts only after the body is saved without error. If the save fails, nothing
        /// more happens.
        /// </summary>
        private void loWebSrv1_SaveMailBodyCompleted(object sender, SaveMailBodyCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                if (chkIsConfirmation.IsChecked == false ? false : true) ExportNonEClient(); else sendEmail();
            }
        }
        /// <summary>
        /// Sends the e-confirmation clients, or every client when the box is unchecked, in two
        /// uploads. The first upload is the template list in a .dat file: the letter as currently
        /// edited, then the certificate if signing, then the four template streams. When it
        /// completes, the data lists are uploaded as .txt, and objUploader_FileUploadCompleted then
        /// calls MailMergeAsync. Controls are disabled at the start and re-enabled by the
        /// completion or error handlers.
        /// </summary>
        protected void sendEmail()
        {
            try
            {
                disableControls(false);

                List<byte[]> lstFile = new List<byte[]>();
                MemoryStream myStream = new MemoryStream();
                richLetter.SaveDocument(myStream, DocumentFormat.Doc);

                byte[] bytesLetter = myStream.ToArray();//Conversion of stream to byte
                lstFile.Add(bytesLetter);

                if (chkDigitalSignature.IsChecked == true)
                {
                    // Leaving early re-enables the controls this method just disabled.
                    if (certificate == null) { MessageHelper.Show("Please Select Certificate"); disableControls(true); return; }

                    lstFile.Add(certificate);
                }

                
                bytesLetter = streamStatement.ToArray();
                lstFile.Add(bytesLetter);

                
                bytesLetter = streamDetails.ToArray();
                lstFile.Add(bytesLetter);

                
                bytesLetter = streamDetails2.ToArray();
                lstFile.Add(bytesLetter);

                bytesLetter = streamDetails3.ToArray();
                lstFile.Add(bytesLetter);

                // Name is a random number from 1 to 999999 followed by the UTC time of day with
                // ':' and '.' removed. For example, 4821 at 10:15:30.1234567 gives
                // "48211015301234567.txt". The first upload uses the same name with ".dat".
                string fileName = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt");
                
                ListContainerObj mLists = new ListContainerObj();
                List<ClientLedger> mClientLedger = (List<ClientLedger>)ds;
                bool isEConfirmation = chkIsConfirmation.IsChecked == false ? false : true;
                List<ClientLedgerLetter> mClientLetter = null;
                // With e-confirmation on, this pass covers only letters flagged isEconfirmation,
                // because ExportNonEClient has already sent the others.
                if (isEConfirmation)
                {
                    mClientLetter = (List<ClientLedgerLetter>)dsLetter;
                    mClientLetter = mClientLetter.Where(o => o.isEconfirmation == true).ToList();
                }
                else mClientLetter = (List<ClientLedgerLetter>)dsLetter;
                List<ClientBreakUp> mBreakUp = dsRetentionDetails as List<ClientBreakUp>;
                List<SebiAnnexure> mAnnexureDetails = mListSebAnnex;
                List<PayoutDetails> mPayoutDetails = mListPayoutDetails;
                List<tblInterest> mInterest = mInterestDetails;
                List<Adhoc> mAdhoc = mAdhocDetails;

                objUploader = new Uploader(fileName.Replace(".txt", ".dat"), DeCompressor.GetCompressedByteArray(ServerSerialization.Client.Serialize(lstFile)));
                objUploader.StartUpload();

                // Runs when the template upload finishes. Eleven collections are packed in the
                // fixed order of this array, with an empty byte list in first position, and
                // uploaded under the .txt name.
                objUploader.FileUploadCompleted += (s1, e1) =>
                {
                    try
                    {
                    // The upload state is compared by its name, "Uploaded".
                    if (((object)e1.ItemInfo.State).ToString() == "Uploaded")
                    {
                        mLists.AddCollection(new object[]{new List<byte[]>(),mClientLedger, mClientLetter,mBreakUp,
                        mAnnexureDetails,mPayoutDetails,mInterest,
                        mAdhoc,mBankGuarantee,listExchangeSetup,listtblCollateralDet});

                        byte[] byteStream = ServerSerialization.Client.Serialize(mLists);
                        byte[] byteStreamCompressed = DeCompressor.GetCompressedByteArray(byteStream);

                        // Replacing objUploader here is what lets the next handler detach itself
                        // through the field.
                        objUploader = new Uploader(fileName, byteStreamCompressed);

                        objUploader.UploadError += objUploader_UploadError;
                        objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                        objUploader.StartUpload();
                    }
                } catch (Exception ex)
                   { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

                };

                chart.Titles.Clear();
                Title Title = new Title();
                Title.Content = "Status: Exporting E Clients";
                Title.Dock = System.Windows.Controls.Dock.Top;
                Title.HorizontalAlignment = HorizontalAlignment.Center;
                Title.FontSize = 14;
                chart.Titles.Add(Title);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Runs the first pass when e-confirmation is on: it exports the clients whose letters are
        /// not flagged isEconfirmation. If there are none, it goes straight to sendEmail. It
        /// uploads like sendEmail, but its completion handler passes user state "Econfirm", so
        /// proxy_MailMergeCompleted keeps the returned zip name and then calls sendEmail for the
        /// remaining clients.
        /// </summary>
        protected void ExportNonEClient()
        {
            ListContainerObj mLists = new ListContainerObj();
            List<byte[]> lstFile = new List<byte[]>();

            // Resets the grid and chart to their starting counts before the first pass begins.
            initializeChart("Status: Exporting Non E Clients");
            List<ClientLedgerLetter> mClientLetter = (List<ClientLedgerLetter>)dsLetter;
            mClientLetter = mClientLetter.Where(o => o.isEconfirmation == false).ToList();
            if (mClientLetter != null && mClientLetter.Count == 0)
            {
                sendEmail();
                return;
            }
            MemoryStream myStream = new MemoryStream();
            richLetter.SaveDocument(myStream, DocumentFormat.Doc);
            var bytesLetter = myStream.ToArray();
            lstFile.Add(bytesLetter);
            
            if (chkDigitalSignature.IsChecked == true)
            {
                // Returns without sending anything and without changing control state.
                if (certificate == null) { MessageHelper.Show("Please Select Certificate"); return; }
                lstFile.Add(certificate);
            }

            bytesLetter = streamStatement.ToArray();
            lstFile.Add(bytesLetter);
            bytesLetter = streamDetails.ToArray();
            lstFile.Add(bytesLetter);
            bytesLetter = streamDetails2.ToArray();
            lstFile.Add(bytesLetter);

            bytesLetter = streamDetails3.ToArray();
            lstFile.Add(bytesLetter);

            string fileName = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt");
            
            List<ClientLedger> mClientLedger = (List<ClientLedger>)ds;
            
            bool isEConfirmation = chkIsConfirmation.IsChecked == false ? false : true;
            
            List<ClientBreakUp> mBreakUp = dsRetentionDetails as List<ClientBreakUp>;
            List<SebiAnnexure> mAnnexureDetails = mListSebAnnex;
            List<PayoutDetails> mPayoutDetails = mListPayoutDetails;
            List<tblInterest> mInterest = mInterestDetails;
            List<Adhoc> mAdhoc = mAdhocDetails;

            objUploader = new Uploader(fileName.Replace(".txt", ".dat"), DeCompressor.GetCompressedByteArray(ServerSerialization.Client.Serialize(lstFile)));
            objUploader.StartUpload();

            // Second upload stage for this pass. Its final handler is
            // objUploader_FileUploadCompletedForNonEClient.
            objUploader.FileUploadCompleted += (s1, e1) =>
            {
                try
                {
                    if (((object)e1.ItemInfo.State).ToString() == "Uploaded")
                    {
                        mLists.AddCollection(new object[]{new List<byte[]>(),mClientLedger, mClientLetter,mBreakUp,
                        mAnnexureDetails,mPayoutDetails,mInterest,
                        mAdhoc,mBankGuarantee,listExchangeSetup,listtblCollateralDet});

                        byte[] byteStream = ServerSerialization.Client.Serialize(mLists);
                        byte[] byteStreamCompressed = DeCompressor.GetCompressedByteArray(byteStream);

                        objUploader = new Uploader(fileName, byteStreamCompressed);

                        objUploader.UploadError += objUploader_UploadError;
                        objUploader.FileUploadCompleted += objUploader_FileUploadCompletedForNonEClient;
                        objUploader.StartUpload();
                    }
                }
                catch (Exception ex) { FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name); }

            };
           
            
        }
        /// <summary>
        /// Shows the upload error, detaches itself from the current uploader and re-enables only
        /// the Send button.
        /// </summary>
        private void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            IsLoading = false;
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            btnSend.IsEnabled = true;
        }

        /// <summary>
        /// Starts the server merge for the e-confirmation pass, or for the only pass when the box
        /// is unchecked, once the data upload has finished. It subscribes to pushed per-client
        /// status, derives the period end date, the signature type and the PDF split mode, and
        /// passes oldZipFile so the server has the first pass's zip. User state "Completed" makes
        /// proxy_MailMergeCompleted finish the run.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (((object)e.ItemInfo.State).ToString() == "Uploaded")
                {
                    objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;


                    _proxyDuplex = ServiceFactorySEBI.CreateDuplexServiceClient();
                    ServiceFactorySEBI.SendMailMergeStatusReceived += new ServiceFactorySEBI.SendMailMergeStatusRecd(proxy_SendMailMergeStatusReceived);

                    

                    DateTime date = DateTime.Now;
                    // Monthly runs use the last day of the transaction month. For example, month 2
                    // of a leap year gives "29/02/" plus the year, parsed with en-GB day-first
                    // format. Other runs use getQuarterDate.
                    if (dataCriteria == "Monthly")
                        date = DateTime.ParseExact(string.Format("{0}/{1}/{2}", DateTime.DaysInMonth(dtTransactionDate.Year, dtTransactionDate.Month), (dtTransactionDate.Month < 10 ? "0" + dtTransactionDate.Month : dtTransactionDate.Month.ToString()), dtTransactionDate.Year), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    else
                        date = getQuarterDate(dtTransactionDate);

                    string certificate = "";
                    // Signing off gives NONE. With signing on, the type list's index 0, 1 and 2
                    // map to Organization, Personal and Both, and any other index gives NONE.
                    SignatureType signType = chkDigitalSignature.IsChecked == true ? (cboType.SelectedIndex == 0 ? SignatureType.Organization : cboType.SelectedIndex == 1 ? SignatureType.Personal : cboType.SelectedIndex == 2 ? SignatureType.Both : SignatureType.NONE) : SignatureType.NONE;
                    
                    PDFExportCriteria exportCri = PDFExportCriteria.Split_PDF_File;
                    // The second export option produces a single PDF. Every other option produces
                    // split files.
                    if (cboExportCriteria.SelectedIndex == 1) exportCri = PDFExportCriteria.Single_PDF_File;

                    this._proxyDuplex.MailMergeCompleted += new EventHandler<MailMergeCompletedEventArgs>(proxy_MailMergeCompleted);

                    bool isEConfirmation = chkIsConfirmation.IsChecked == false ? false : true;
                    bool isPwdProtection = chkIsPwdProtected.IsChecked == false ? false : true;


                    string altPath = isEConfirmation ? "NonEconfirm" : "Econfirm";
                    lcLstFileName = e.ItemInfo.Name;
                    // The "hh" format gives the 12-hour clock hour, so the suffix has no AM/PM
                    // marker.
                    FileNameSurfix = System.DateTime.Now.ToString("dd-MM-yyyy-hhmmss");
                    _proxyDuplex.MailMergeAsync(e.ItemInfo.Name, meEmailBody.Text, txtEmail.Text, dtTransactionDate, dtMaxDate, signType, certificate, CurrentCompany.Telnofen, CurrentCompany.FinStartdate, date.ToString("dd/MM/yyyy"),
                        CurrentCompany.address1 + " " + CurrentCompany.address2, exportCri, true, isPwdProtection, this.isHolding, this.IsClubBalance,
                        this.VoucherDate, oldZipFile, FileNameSurfix, "Completed");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Starts the server merge for the non-e-confirmation pass. It differs from
        /// objUploader_FileUploadCompleted in passing false instead of true, in the user state
        /// "Econfirm" that triggers the second pass, and in not subscribing to pushed status.
        /// </summary>
        private void objUploader_FileUploadCompletedForNonEClient(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            try
            {
                if (((object)e.ItemInfo.State).ToString() == "Uploaded")
                {
                    objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;

                    _proxyDuplex = ServiceFactorySEBI.CreateDuplexServiceClient();


                    DateTime date = DateTime.Now;
                    if (dataCriteria == "Monthly")
                        date = DateTime.ParseExact(string.Format("{0}/{1}/{2}", DateTime.DaysInMonth(dtTransactionDate.Year, dtTransactionDate.Month), (dtTransactionDate.Month < 10 ? "0" + dtTransactionDate.Month : dtTransactionDate.Month.ToString()), dtTransactionDate.Year), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                    else
                        date = getQuarterDate(dtTransactionDate);

                    MessageHelper.Show("Non Econfirm PDF Started");

                    string certificate = "";

                    SignatureType signType = chkDigitalSignature.IsChecked == true ? (cboType.SelectedIndex == 0 ? SignatureType.Organization : cboType.SelectedIndex == 1 ? SignatureType.Personal : cboType.SelectedIndex == 2 ? SignatureType.Both : SignatureType.NONE) : SignatureType.NONE;

                    PDFExportCriteria exportCri = PDFExportCriteria.Split_PDF_File;
                    if (cboExportCriteria.SelectedIndex == 1) exportCri = PDFExportCriteria.Single_PDF_File;

                    this._proxyDuplex.MailMergeCompleted += new EventHandler<MailMergeCompletedEventArgs>(proxy_MailMergeCompleted);

                    bool isEConfirmation = chkIsConfirmation.IsChecked == false ? false : true;
                    bool isPwdProtection = chkIsPwdProtected.IsChecked == false ? false : true;

                    lcLstFileName = e.ItemInfo.Name;
                    FileNameSurfix = System.DateTime.Now.ToString("dd-MM-yyyy-hhmmss");
                    _proxyDuplex.MailMergeAsync(e.ItemInfo.Name, meEmailBody.Text, txtEmail.Text, dtTransactionDate, dtMaxDate, signType, certificate, CurrentCompany.Telnofen, CurrentCompany.FinStartdate, date.ToString("dd/MM/yyyy"),
                        CurrentCompany.address1 + " " + CurrentCompany.address2, exportCri, false, isPwdProtection, this.isHolding, this.IsClubBalance,
                        this.VoucherDate, oldZipFile, FileNameSurfix, "Econfirm");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Handles the end of either merge pass. On error it re-enables the controls, clears
        /// oldZipFile, marks every pending or non-e-confirmation row as failed and shows the
        /// service's fault detail or error message. User state "Econfirm" means the first pass
        /// ended. Its zip name is kept, its rows and chart count move to Success, and sendEmail
        /// starts the second pass. Any other state ends the run and offers to download the zip.
        /// </summary>
        private void proxy_MailMergeCompleted(object sender, MailMergeCompletedEventArgs e)
        {
            try
            {
                _proxyDuplex.MailMergeCompleted -= this.proxy_MailMergeCompleted;

                if (e.Error != null)
                {
                    disableControls(true);
                    btnZipChk.IsEnabled = true;
                    oldZipFile = string.Empty;
                    FaultException<string> exFault = e.Error as FaultException<string>;
                    chart.Titles.Clear();
                    Title Title = new Title();
                    Title.Content = "Status: Exporting Failed";
                    Title.Dock = System.Windows.Controls.Dock.Top;
                    Title.HorizontalAlignment = HorizontalAlignment.Center;
                    Title.FontSize = 14;
                    chart.Titles.Add(Title);
                    getEmailStatusOnError();
                    EndpointNotFoundException endpointNotFoundException = e.Error as EndpointNotFoundException;
                    if (exFault != null)
                        MessageHelper.Show(exFault.Detail);
                    else
                    {
                        MessageHelper.Show(e.Error.Message, "Error in Service");
                    }

                }
                else
                {
                    // In the chart, the Non Econfirmation count is subtracted from Pending, added
                    // to Success, and the Non Econfirmation slice is set to 0.
                    if (e.UserState.ToString() == "Econfirm")
                    {
                        oldZipFile = e.Result;
                        List<EmailCount> chartSource = chart.DataSource as List<EmailCount>;
                        int nonEclient = chartSource.Where(x => x.Status == "Non Econfirmation").FirstOrDefault().Count;

                        List<EmailLogGrid> listEmailLog = this.grSendStatus.ItemsSource as List<EmailLogGrid>;
                        List<EmailLogGrid> failedClient = listEmailLog.Where(x => x.CSENDSTATUS == "Non Econfirmation").ToList();

                        failedClient.ForEach(x=>
                        {
                            x.CSENDSTATUS = "Success";
                            x.ErrorDescription = "Exported Successfully";
                        });
                        // List<T> raises no change notifications, so ItemsSource is cleared and
                        // set again to make the grid re-read the edited rows. The chart's
                        // DataSource is reset the same way.
                        grSendStatus.ItemsSource = null;
                        grSendStatus.ItemsSource = listEmailLog;
                        chartSource.ForEach(item =>
                        {
                            if (item.Status == "Pending")
                            {
                                item.Count -= nonEclient;
                            }
                            if (item.Status == "Success")
                            {
                                item.Count += nonEclient;
                            }
                            if (item.Status == "Non Econfirmation")
                            {
                                item.Count = 0;
                            }
                        });
                        chart.DataSource = null;
                        chart.DataSource = chartSource;
                        sendEmail();
                     }
                    else
                    {
                        btnZipChk.IsEnabled = true;
                        disableControls(true);
                        chart.Titles.Clear();
                        Title Title = new Title();
                        Title.Content = "Status: Export Completed";
                        Title.Dock = System.Windows.Controls.Dock.Top;
                        Title.HorizontalAlignment = HorizontalAlignment.Center;
                        Title.FontSize = 14;
                        chart.Titles.Add(Title);
                        IsLoading = false;
                        oldZipFile = string.Empty;
                        AppControls.ErrorWindow.Result result = AppControls.MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
                        if (result == AppControls.ErrorWindow.Result.OK)
                        {
                            try
                            {
                                // The service result is the zip's base name. The file chosen in
                                // the dialog is opened for writing, and the download engine fills
                                // it and then calls DownloadEngine_DownloadFileCompleted.
                                DownloadEngine objDwnlengine = new DownloadEngine();
                                objDwnlengine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);

                                String downloadFile = e.Result + ".zip";

                                SaveFileDialog objSaveFileDialog = new SaveFileDialog();
                                objSaveFileDialog.FileName = downloadFile;
                                Nullable<bool> result1 = objSaveFileDialog.ShowDialog();
                                if (result1 == true)
                                {
                                    objDwnlengine.fileStream = objSaveFileDialog.OpenFile();
                                    objDwnlengine.fileDialog = objSaveFileDialog;
                                    objDwnlengine.DownloadFile(downloadFile, objSaveFileDialog.FileName);

                                    StartLoadingPanel("Downloading Files..");
                                }
                            }
                            catch (Exception ex)
                            {
                                AppControls.MessageHelper.Show(ex.Message, "Error");
                            }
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
        /// Turns every row still Pending or Non Econfirmation into Failed, then recounts the chart:
        /// Failed is the number of failed rows, Success is all rows minus that, and Pending and Non
        /// Econfirmation become 0. For example, 12 rows with 4 Success, 3 Failed and 5 Pending give
        /// Failed 8 and Success 4.
        /// </summary>
        private void getEmailStatusOnError()
        {
            try
            {
                List<EmailLogGrid> mlist = this.grSendStatus.ItemsSource as List<EmailLogGrid>;
                mlist.ForEach(item =>
                {
                    if (item.CSENDSTATUS == "Pending" || item.CSENDSTATUS == "Non Econfirmation")
                        item.CSENDSTATUS = "Failed";
                });

                this.grSendStatus.ItemsSource = null;
                this.grSendStatus.ItemsSource = mlist;
                List<EmailCount> chartSource = chart.DataSource as List<EmailCount>;
                int failedCount = mlist.Where(x => x.CSENDSTATUS == "Failed").Count();

                chartSource.ForEach(item =>
                {
                    if (item.Status == "Failed")
                    {
                        item.Count = failedCount;
                    }
                    if(item.Status=="Pending")
                    {
                        item.Count = 0;
                    }
                    if (item.Status == "Non Econfirmation")
                    {
                        item.Count = 0;
                    }
                    if (item.Status == "Success")
                    {
                        item.Count = mlist.Count - failedCount;
                    }
                });
                chart.DataSource = null;
                chart.DataSource = chartSource;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Inner-joins log entries to letters on client code to add name and branch. A client
        /// without a letter is dropped, and a null log makes the method log the error and return
        /// null.
        /// </summary>
        private List<EmailLogGrid> getEmailLogGrid(List<EmailLogStatus> listEmailLog)
        {
            try
            {
                List<EmailLogGrid> emailsend = new List<EmailLogGrid>();
                List<ClientLedgerLetter> letterList = dsLetter as List<ClientLedgerLetter>;
                emailsend = listEmailLog.Join(letterList,
                    a => a.CCLIENTCODE,
                    b => b.ClientCode,
                    (a, b)
                    => new EmailLogGrid { CCLIENTCODE = a.CCLIENTCODE, CCLIENTNAME = b.ClientName, CBRANCHCODE = b.BranchCode,CSENDSTATUS=a.CSENDSTATUS,ErrorDescription=a.ErrorDescription }).ToList();
                return emailsend;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        /// <summary>
        /// Rebuilds the grid and the chart from dsLetter. The chart has five slices in a fixed
        /// order: Pending and Non Econfirmation are counted from the log, while Failed, Success and
        /// Cancelled start at 0. The status handlers later adjust these counts by status name.
        /// Errors are shown in a message box.
        /// </summary>
        private void initializeChart(string chartTitle)
        {
            try
            {
                
                List<EmailLogStatus> listEmailLog = getEmailLog();
                this.grSendStatus.ItemsSource = null;
                this.grSendStatus.ItemsSource = getEmailLogGrid(listEmailLog);

                List<EmailCount> chartSource = new List<EmailCount>();
                chartSource.Add(new EmailCount()
                {
                    Count = listEmailLog.Where(x => x.CSENDSTATUS == "Pending").ToList().Count,
                    Status = "Pending"
                });
                chartSource.Add(new EmailCount()
                {
                    Count = 0,
                    Status = "Failed"
                });
                chartSource.Add(new EmailCount()
                {
                    Count = 0,
                    Status = "Success"
                });
                chartSource.Add(new EmailCount()
                {
                    Count = 0,
                    Status = "Cancelled"
                });
                chartSource.Add(new EmailCount()
                {
                    Count = listEmailLog.Where(x => x.CSENDSTATUS == "Non Econfirmation").ToList().Count,
                    Status = "Non Econfirmation"
                });
                chart.Titles.Clear();
                Title Title = new Title();
                Title.Content = chartTitle;
                Title.Dock = System.Windows.Controls.Dock.Top;
                Title.HorizontalAlignment = HorizontalAlignment.Center;
                Title.FontSize = 14;
                chart.Titles.Add(Title);
                chart.DataSource = chartSource;
                chart.Animate();
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Gives one log entry per letter. A client shows "Non Econfirmation" only when the
        /// e-confirmation box is checked and the letter is not flagged isEconfirmation. Every other
        /// client shows "Pending".
        /// </summary>
        public List<EmailLogStatus> getEmailLog()
        {
            try
            {
                List<EmailLogStatus> listEmailLog = new List<EmailLogStatus>();
                List<ClientLedgerLetter> letterList = (List<ClientLedgerLetter>)dsLetter;
                listEmailLog = letterList.Select(a => new EmailLogStatus()
                {
                    CCLIENTCODE = a.ClientCode,
                    CFIRMNUMBER = CurrentCompany.Firmnumber,
                    CSENDSTATUS = chkIsConfirmation.IsChecked == true ? a.isEconfirmation == false ? "Non Econfirmation" : "Pending" : "Pending"
                }).ToList();

                return listEmailLog;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Applies status messages pushed during the merge. A message carries either a serialized
        /// batch in ClientDetails or a single client code. For each matching grid row, it sets the
        /// status and error, moves the row to the end of the list, takes 1 from Pending and adds 1
        /// to the slice named by the new status. For example, Pending 10 with a batch of three
        /// Success rows gives Pending 7 and Success 3.
        /// </summary>
        private void proxy_SendMailMergeStatusReceived(object sender, ServiceFactorySEBI.SendMailMergeStatusReceivedEventArgs e)
        {
            try
            {
                if (e.Error == null && e.logStatus != null)
                {
                    EmailLogStatus oLog = new EmailLogStatus();
                    oLog = e.logStatus;

                    if (!String.IsNullOrEmpty(oLog.CCLIENTCODE) || (oLog.ClientDetails!=null && oLog.ClientDetails.Length>0))
                    {
                        List<EmailCount> chartSource = chart.DataSource as List<EmailCount>;
                        List<EmailLogStatus> listItems = new List<EmailLogStatus>();
                        if (oLog.ClientDetails!=null && oLog.ClientDetails.Length>0)
                        {
                            // The batch arrives as serialized bytes and is deserialized into a
                            // list of log entries.
                            listItems = (List<EmailLogStatus>)Serialization.Server.Deserialize(oLog.ClientDetails);
                        }

                        EmailLogGrid item1 = new EmailLogGrid();

                        List<EmailLogGrid> mlist = this.grSendStatus.ItemsSource as List<EmailLogGrid>;

                        if (listItems.Count > 0)
                        {
                            foreach (EmailLogStatus item in listItems)
                            {
                                // Batch matching trims the client codes on both sides, so codes
                                // padded with spaces still match.
                                List<EmailLogGrid> selItem = mlist.Where(c => c.CCLIENTCODE.Trim() == item.CCLIENTCODE.Trim()).ToList();
                                var selectedIndex = -1;
                                if (selItem != null && selItem.Count > 0) selectedIndex = mlist.IndexOf(selItem[0]);
                                if (selectedIndex >= 0)
                                {
                                    item1 = new EmailLogGrid();
                                    item1 = mlist.ElementAt(selectedIndex);
                                    item1.CSENDSTATUS = item.CSENDSTATUS;
                                    item1.ErrorDescription = item.ErrorDescription;
                                    mlist.RemoveAt(selectedIndex);
                                    mlist.Add(item1);
                                    mlist.OrderByDescending(c => c.CSENDSTATUS);
                                    chartSource.ForEach(countItem =>
                                    {
                                        if (countItem.Status == "Pending")
                                        {
                                            countItem.Count = countItem.Count - 1;
                                        }
                                        if (item.CSENDSTATUS == "Failed" && countItem.Status == "Failed")
                                        {
                                            countItem.Count = countItem.Count + 1;
                                        }
                                        if (item.CSENDSTATUS == "Success" && countItem.Status == "Success")
                                        {
                                            countItem.Count = countItem.Count + 1;
                                        }
                                        if (item.CSENDSTATUS == "Cancelled" && countItem.Status == "Cancelled")
                                        {
                                            countItem.Count = countItem.Count + 1;
                                        }
                                    });
                                }
                            }

                            this.grSendStatus.ItemsSource = null;
                            this.grSendStatus.ItemsSource = mlist;
                            chart.DataSource = null;
                            chart.DataSource = chartSource;
                        }
                        else
                        {
                            var selectedIndex = mlist.IndexOf(mlist.Where(c => c.CCLIENTCODE == oLog.CCLIENTCODE.Trim()).First());
                            if (selectedIndex >= 0)
                            {
                                item1 = mlist.ElementAt(selectedIndex);
                                item1.CSENDSTATUS = oLog.CSENDSTATUS;
                                item1.ErrorDescription = oLog.ErrorDescription;
                                mlist.RemoveAt(selectedIndex);
                                mlist.Add(item1);
                                mlist.OrderByDescending(c => c.CSENDSTATUS);
                                this.grSendStatus.ItemsSource = null;
                                this.grSendStatus.ItemsSource = mlist;
                            }

                            chartSource.ForEach(countItem =>
                            {
                                if (countItem.Status == "Pending")
                                {
                                    countItem.Count = countItem.Count - 1;
                                }
                                if (oLog.CSENDSTATUS == "Failed" && countItem.Status == "Failed")
                                {
                                    countItem.Count = countItem.Count + 1;
                                }
                                if (oLog.CSENDSTATUS == "Success" && countItem.Status == "Success")
                                {
                                    countItem.Count = countItem.Count + 1;
                                }
                                if (oLog.CSENDSTATUS == "Cancelled" && countItem.Status == "Cancelled")
                                {
                                    countItem.Count = countItem.Count + 1;
                                }
                            });
                            chart.DataSource = null;
                            chart.DataSource = chartSource;
                        }
                    }
                    // After the service reports Completed, the handler unsubscribes, so later
                    // messages are not applied.
                    if (oLog.Status == Model.EmailSendingStatus.Completed)
                    {
                        ServiceFactorySEBI.SendMailMergeStatusReceived -= this.proxy_SendMailMergeStatusReceived;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Collects the letter as currently edited plus the four template streams, in load order,
        /// and opens the layout-saving window with them. If a layout is restored there,
        /// objLetter_RestoredLayout reloads the editors.
        /// </summary>
        private void biSaveLayout_ItemClick(object sender, ItemClickEventArgs e)
        {
            try
            {
                List<byte[]> test = new List<byte[]>();
                MemoryStream myStream = new MemoryStream();
                richLetter.SaveDocument(myStream, DocumentFormat.Doc);
                test.Add(myStream.ToArray());
                test.Add(streamStatement.ToArray());
                test.Add(streamDetails.ToArray());
                test.Add(streamDetails2.ToArray());
                test.Add(streamDetails3.ToArray());
                SaveLetterLayout objLetter = new SaveLetterLayout(test, "2");
                objLetter.RestoredLayout += new EventHandler(objLetter_RestoredLayout);
                objLetter.Show();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Replaces all five template streams with the restored layout's documents, by position 0
        /// to 4. It reloads the letter with the Loaded handler attached so dsLetter is rebound, and
        /// then selects the letter tab.
        /// </summary>
        private void objLetter_RestoredLayout(object sender, EventArgs e)
        {
            try
            {
                SaveLetterLayout objLt = (SaveLetterLayout)sender;

                streamLetter = new MemoryStream(objLt.testStream[0]);

                richLetter.Loaded += new RoutedEventHandler(richLetter_Loaded);

                richLetter.LoadDocument(streamLetter, DocumentFormat.Doc);
                

                streamStatement = new MemoryStream(objLt.testStream[1]);
                streamDetails = new MemoryStream(objLt.testStream[2]);
                streamDetails2 = new MemoryStream(objLt.testStream[3]);
                streamDetails3 = new MemoryStream(objLt.testStream[4]);

                dsTabCtrl.SelectedItem = dxTabLetter;

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #region Obsolete-For Binding Statement
        /// <summary>
        /// Needs a stream that supports Length, because the returned buffer is sized from it before
        /// reading.
        /// </summary>
        public byte[] getBytes(Stream myStream)
        {
            try
            {
                byte[] buffer = new byte[myStream.Length];
                using (MemoryStream ms = new MemoryStream())
                {
                    int read;
                    while ((read = myStream.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        ms.Capacity = Convert.ToInt32(buffer.Length + ms.Length);
                        ms.Position = ms.Length;
                        ms.Write(buffer, 0, read);
                    }
                }
                return buffer;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }
        #endregion
        /// <summary>
        /// Marks the body as edited so Button_Click can offer to save it.
        /// </summary>
        private void meEmailBody_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            isMailBodyChange = true;
        }

        #region DataClick
        /// <summary>
        /// Explodes or retracts the clicked pie slice only when the button was released within
        /// clickDelta of the press. Longer presses are ignored.
        /// </summary>
        private void chart_MouseUp(object sender, MouseButtonEventArgs e)
        {
            try
            {
                // Obtain the hit-test information for the point over which a click has been performed.
                ChartHitInfo hi = chart.CalcHitInfo(e.GetPosition(chart));
                // Check whether a point in a pie series has been clicked.
                rotate = false;
                if (hi != null && hi.SeriesPoint != null && IsClick(DateTime.Now))
                {
                    // Obtain the explosion distance to specify whether to explode
                    // a pie slice (if the distance is 0) or to return it to its initial
                    // position (if the exploded distance is greater than 0).
                    double explodedDistance = (double)hi.SeriesPoint.GetValue(PieSeries.ExplodedDistanceProperty);
                    Storyboard story = new Storyboard();
                    DoubleAnimation anim = new DoubleAnimation();
                    anim.Duration = new Duration(TimeSpan.FromMilliseconds(300));
                    // A slice already out returns to 0, and a slice at rest moves out to 0.3.
                    anim.To = explodedDistance > 0 ? 0 : 0.3;
                    story.Children.Add(anim);
                    // Specify the object whose property to animate.
                    Storyboard.SetTarget(anim, hi.SeriesPoint);
                    // Specify the property to animate.
                    Storyboard.SetTargetProperty(anim, new PropertyPath(PieSeries.ExplodedDistanceProperty));
                    story.Begin();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Records the press time that IsClick compares against, and the press position when it
        /// lands on a slice.
        /// </summary>
        private void chart_MouseDown(object sender, MouseButtonEventArgs e)
        {
            try
            {
                mouseDownTime = DateTime.Now;
                Point mouseDownPos = e.GetPosition(chart);
                ChartHitInfo hi = chart.CalcHitInfo(mouseDownPos);
                if (hi != null && hi.SeriesPoint != null)
                {
                    rotate = true;
                    startPosition = mouseDownPos;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// For example, a release 150 ms after the press counts as a click, and one 250 ms after
        /// does not.
        /// </summary>
        bool IsClick(DateTime mouseUpTime)
        {
            return (mouseUpTime - mouseDownTime).TotalMilliseconds < clickDelta;
        }
        DateTime mouseDownTime;

        /// <summary>
        /// Shows the hand cursor only while the pointer is over a pie slice.
        /// </summary>
        private void chart_QueryChartCursor(object sender, DevExpress.Xpf.Charts.QueryChartCursorEventArgs e)
        {
            // Obtain the hit-test information for the mouse pointer position.
            ChartHitInfo hi = chart.CalcHitInfo(e.Position);
            // Check whether the mouse pointer is over a pie slice.
            if (hi != null && hi.SeriesPoint != null) e.Cursor = System.Windows.Input.Cursors.Hand;
        }
        #endregion

        #region Hyperlink
        /// <summary>
        /// Lets the letter resolve image URIs through GetLogoForMailMerge, so pictures linked in
        /// the template come from the logo bytes returned by the service.
        /// </summary>
        private void RegisterUriStreamService(DevExpress.Xpf.RichEdit.RichEditControl richEditControl)
        {
            try
            {
                IUriStreamService uriStreamService = (IUriStreamService)richEditControl.GetService(typeof(IUriStreamService));
                uriStreamService.RegisterProvider(new GetLogoForMailMerge(imgLogo));
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Stream provider that ignores the requested URI and returns a new stream over the same
        /// logo bytes on every call. With no logo bytes it returns null.
        /// </summary>
        public class GetLogoForMailMerge : IUriStreamProvider
        {
            object dsImage;
            public GetLogoForMailMerge(object ds)
            {
                dsImage = ds;
            }
            public Stream GetStream(string imgString)
            {
                byte[] data = dsImage as byte[];
                if (data == null)
                    return null;
                return new MemoryStream(data);
            }
        }
        #endregion

        private bool rotate;
        private Point startPosition;

        #region Button
        /// <summary>
        /// Asks the duplex service for the available signing certificates. This uses a local
        /// client, not the shared _proxyDuplex field, and the result fills the certificate list.
        /// </summary>
        private void getCertificates()
        {
            try
            {
                DuplexServiceClient _proxyDuplex = ServiceFactorySEBI.CreateDuplexServiceClient();
                _proxyDuplex.getCertificateCompleted += new EventHandler<getCertificateCompletedEventArgs>(obj_getCertificateCompleted);
                _proxyDuplex.getCertificateAsync();
                IsLoading = true;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// A failed call or a null result disables the digital-signature checkbox, so a signed
        /// export cannot be chosen.
        /// </summary>
        private void obj_getCertificateCompleted(object sender, getCertificateCompletedEventArgs e)
        {
            try
            {
                List<DigitalCertificate> lst = new List<DigitalCertificate>();
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
                {
                    lst = e.Result;
                    cboCertificate.ItemsSource = lst;
                }
                else
                {
                    MessageHelper.Show("Digital Certificates Not Found", "Not Found");
                    chkDigitalSignature.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Uploads one email-log row per grid row, then records them through InsertEmailLogAsync.
        /// Status "Sent" maps to "Y", "Failed" maps to "N", and any other status maps to "C". Both
        /// dates are today in dd/MM/yyyy.
        /// </summary>
        private void InsertEmailLog(List<EmailLogGrid> mList)
        {
            List<EmailLogger> lstLogger = new List<EmailLogger>();
            lstLogger = mList.Select(a => new EmailLogger()
            {
                CCATEGORY = "",
                CCLIENTCODE = a.CCLIENTCODE,
                CENTRYID = "",
                CFILENAME = "",
                CFIRMNUMBER = CurrentCompany.Firmnumber,
                CREADSTATUS = "N",
                CREADTIME = "",
                CREPORTCODE = "RPT-000024",
                CSENDER = CurrentUser.Userid,
                CSENDSTATUS = a.CSENDSTATUS == "Sent" ? "Y" : a.CSENDSTATUS == "Failed" ? "N" : "C",
                CVERIFY = "",
                DMAILERDATE = DateTime.Today.ToString("dd/MM/yyyy"),
                DREADDATE = "",
                DSENDDATE = "",
                DTRANSACTIONDATE = DateTime.Today.ToString("dd/MM/yyyy")
            }).ToList();
            string fileName = string.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "") + ".txt");
            byte[] byteStream = ServerSerialization.Client.Serialize(lstLogger);
            byte[] byteStreamCompressed = DeCompressor.GetCompressedByteArray(byteStream);

            objUploader = new Uploader(fileName, byteStreamCompressed);

            objUploader.UploadError += objUploader_UploadError;
            objUploader.FileUploadCompleted += objUploader_FileUploadCompletedForInsertMail;
            objUploader.StartUpload();
        }
        /// <summary>
        /// Detaches itself, then passes the uploaded file name to the service that inserts the log
        /// rows.
        /// </summary>
        private void objUploader_FileUploadCompletedForInsertMail(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (((object)e.ItemInfo.State).ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompletedForInsertMail;
                FenraTo.DuplexServiceProxy.DuplexServiceClient loWebSrv3 = ServiceFactorySEBI.CreateDuplexServiceClient();
                loWebSrv3.InsertEmailLogCompleted += new EventHandler<FenraTo.DuplexServiceProxy.InsertEmailLogCompletedEventArgs>(proxy_InsertEmailLogCompleted);
                loWebSrv3.InsertEmailLogAsync(e.ItemInfo.Name);
            }
        }
        private void proxy_InsertEmailLogCompleted(object sender, FenraTo.DuplexServiceProxy.InsertEmailLogCompletedEventArgs e)
        {
        }
        /// <summary>
        /// Opens a single-file picker limited to .cer/.crt and .pfx/.p12 certificate files.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            OpenFileDialog oFileD = new OpenFileDialog();
            oFileD.Filter = "X.509 Certificate (*.cer,*.crt)|*.cer;*.crt|Personal Information Exchange (*.pfx,*.p12)|*.pfx;*.p12";
            oFileD.Multiselect = false;
            Nullable<bool> result=oFileD.ShowDialog();
            if(result==true)
            {
            }
        }
        /// <summary>
        /// Offers to open the downloaded zip. Only Yes unzips and opens it.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            ErrorWindow.Result objresult = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Yes);
            if (objresult == ErrorWindow.Result.Yes) DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// Finds the quarter-end month from month / 3.0: months 1 to 3 give 3, 4 to 6 give 6, 7 to
        /// 9 give 9 and 10 to 12 give 12. It returns that month's last day. For example, month 5
        /// gives 1.67, which selects month 6 and day 30.
        /// </summary>
        private DateTime getQuarterDate(DateTime currDate)
        {
            double nMonth = currDate.Month / 3.0;
            int userMonth = 3;
            if (nMonth > 1 && nMonth <= 2) userMonth = 6;
            if (nMonth > 2 && nMonth <= 3) userMonth = 9;
            if (nMonth > 3 && nMonth <= 4) userMonth = 12;

            return DateTime.ParseExact(string.Format("{0}/{1}/{2}", DateTime.DaysInMonth(currDate.Year, userMonth), (userMonth < 10 ? "0" + userMonth : userMonth.ToString()), currDate.Year), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        }
        private void cboExportCriteria_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // The second export option disables the mail body, the email address and the signature
            // checkbox. Other options re-enable the first two only.
            if (cboExportCriteria.SelectedIndex == 1)
            {
                meEmailBody.IsEnabled = false;
                txtEmail.IsEnabled = false;
                chkDigitalSignature.IsEnabled = false;
            }
            else
            {
                meEmailBody.IsEnabled = true;
                txtEmail.IsEnabled = true;
            }
        }
        /// <summary>
        /// A true argument enables the export controls and tabs, and a false argument disables them
        /// while an export is running.
        /// </summary>
        private void disableControls(bool isEnable)
        {
            cboExportCriteria.IsEnabled = isEnable;
            meEmailBody.IsEnabled = isEnable;
            txtEmail.IsEnabled = isEnable;
            btnSend.IsEnabled = isEnable;
            ribbonControl2.IsEnabled = isEnable;
            dxTabLetter.IsEnabled = isEnable;
            dxTabStatement.IsEnabled = isEnable;
            resultingDocumentTabItem.IsEnabled = isEnable;
        }
        #endregion

        #region IBaseControl Members
        public string GetTitle()
        {
            return string.Empty;
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }
        #endregion

        #region IDisposable Members
        /// <summary>
        /// Detaches the event handlers, aborts the duplex channel without waiting for pending calls
        /// and drops the editor and stream references. A window disposed this way cannot reload its
        /// templates.
        /// </summary>
        public void Dispose()
        {
            if (_proxyDuplex != null)
            {
                _proxyDuplex.FileCountChkOnZipCompleted -=
                    new EventHandler<FileCountChkOnZipCompletedEventArgs>(_proxyDuplex_FileCountChkOnZipCompleted);
                _proxyDuplex.MailMergeCompleted -= this.proxy_MailMergeCompleted;
                _proxyDuplex.Abort();
                _proxyDuplex = null;
            }
            
            if (rchStatement != null)
            {
                rchStatement.CalculateDocumentVariable -= new CalculateDocumentVariableEventHandler(rchStatement_CalculateDocumentVariable);
                rchStatement.Loaded -= new RoutedEventHandler(rchStatement_Loaded);
                rchStatement = null;
            }            
            resultingRichEditControl.CalculateDocumentVariable -= new CalculateDocumentVariableEventHandler(resultingRichEditControl_CalculateDocumentVariable);
            chkIsConfirmation.EditValueChanged -= new DevExpress.Xpf.Editors.EditValueChangedEventHandler(chkIsConfirmation_EditValueChanged);

            dsTabCtrl.SelectionChanging -= new DevExpress.Xpf.Core.TabControlSelectionChangingEventHandler(dsTabCtrl_SelectionChanging);
            richLetter.Loaded -= new RoutedEventHandler(richLetter_Loaded);
            grViewSearchPanel.FocusedRowChanged -= new DevExpress.Xpf.Grid.FocusedRowChangedEventHandler(grViewSearchPanel_FocusedRowChanged);

            IsClubBalance = false;
            dsRetention = null;
            streamLetter = null;
            streamStatement = null;
            streamDetails = null;
            streamDetails2 = null;
            streamDetails3 = null;
        }
        #endregion

        /// <summary>
        /// Treats two letters as equal when their client codes match, which is what lets Distinct
        /// in FillClientReport keep one letter per client. A null ClientCode makes GetHashCode
        /// throw.
        /// </summary>
        public class ListComparer : System.Collections.Generic.IEqualityComparer<ClientLedgerLetter>
        {
            public bool Equals(ClientLedgerLetter obj1, ClientLedgerLetter obj2)
            {
                if (obj1.ClientCode == obj2.ClientCode)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }

            public int GetHashCode(ClientLedgerLetter obj1)
            {
                return obj1.ClientCode.GetHashCode();
            }
        }
    }
}
