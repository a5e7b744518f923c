/*
 * Builds account opening letters for clients in a date range and delivers them in the output mode
 * picked in ccboOutput. LoadData first fills the exchange and book type combos. OkClick then sends
 * the filters to the report service, whose result is a positional list of compressed row lists
 * stored in _listContainer. mReport_OpeningLetterCompleted branches on the output mode: a zip
 * download, a second print or preview call, server-side PDF or mail generation tracked by a
 * progress callback, or the in-app mail merge. For mail merge, LoadLetter fetches Word templates
 * into several RichEdit controls. Selecting the resulting tab merges one section per client, and
 * document variables are filled by nested merges of sub-templates whose rows are filtered by
 * client code.
 */
using System;
using System.IO;
using System.Linq;
using System.Windows;
using System.Reflection;
using AppControls;
using FenraTo;
using System.Collections;
using System.Windows.Input;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using DevExpress.XtraRichEdit;
using System.Collections.Generic;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Core.Native;
using FenraTo.MasterProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using SolvoRa.Report;
using SolvoRa.Report.Report.Master.ClientMasters;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.RichEdit;
using DevExpress.XtraRichEdit.API.Native;

namespace FenraTo.Master.ClientMaster
{
    using Model;

    public partial class AccountOpeningLetter : BaseControl, IBaseControl
    {
        #region properties
        /// <summary>
        /// Email log rows for the PDF and Send Mail status grid. They are set in
        /// mReport_OpeningLetterCompleted and updated in place by
        /// mDuplex_PdfGeneratedCountReceived, which skips the update while this is null.
        /// </summary>
        List<EmailLogGrid> mlist { get; set; }

        /// <summary>
        /// One row per client in the current PDF or mail request, all starting with status
        /// "Pending".
        /// </summary>
        List<EmailLogGrid> lstEmailLogGrid = null;
        /// <summary>
        /// Rows for the shortcut key grid: STr1 is the label, STr2 the key chord and STr3 the
        /// description.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Letter rows bound to richLetter when it loads, taken from position 0 of _listContainer.
        /// </summary>
        List<modOpeningLetter> _listOpeningLetter = null;
        List<modOpeningLetter> _listBankDetails = null;
        List<modOpeningLetter> _listDPDetails = null;

        /// <summary>
        /// Scratch lists that GetJobbingDetails replaces on every call, so they only reflect the
        /// most recent lookup.
        /// </summary>
        List<modOpeningLetter> query = null;
        List<modOpeningLetter> products = null;

        /// <summary>
        /// Positional result of the OpeningLetter call, decoded in GetJobbingDetails and
        /// masterRichEditControl_Loaded. Position 0 holds the letter rows, 1 the JobbingBrokerage
        /// rows, 2 DeliveryBrokerage, 3 DerivativeBrokerage, 4 the DP rows (split by CHOLDACCOUNT
        /// "N" and "Y"), 5 the bank rows and 6 the UCC rows. It must be filled before any merge or
        /// template control load runs.
        /// </summary>
        List<ListContainer> _listContainer = null;
        /// <summary>
        /// Positional result of getBrokergeDetails: position 0 holds the exchanges and position 1
        /// the book types.
        /// </summary>
        List<ListContainer> _listmContainer = null;

        List<getExchangemaster> _listExchanges = null;
        List<Booktype> _listBookType = null;

        List<modOpeningLetter> _listOpeningLetter1 = null;

        /// <summary>
        /// Status rows decoded from the latest progress callback. They are cleared after each
        /// callback is applied.
        /// </summary>
        List<ReportStatus> _ReportStatus = null;
        #endregion

        #region variable declaration

        /// <summary>
        /// Positional template list from getDocument. Positions 0 to 7 are Word templates (letter,
        /// bank details, DP, jobbing, delivery, derivative, CM, UCC), position 8 is the logo image
        /// and position 9 the BEN template.
        /// </summary>
        List<ListContainer> _list = new List<ListContainer>();

        /// <summary>
        /// Search popup shared by all filter buttons. CreateNameWise and CreateCodeWise replace it
        /// with a new instance whose columns suit the chosen mode.
        /// </summary>
        LDSearchWindow frmSearch = new LDSearchWindow();
        
        object dsLetter;

        SearchBox generateCol = null;
        CheckEdit chkEntire = null;
        /// <summary>
        /// Captured in chkAlphabeticalSelection_Loaded. chkEntireAccounts_EditValueChanged reads
        /// and sets it, so that Loaded must have run before the entire-accounts box changes.
        /// </summary>
        CheckEdit nAplhabetical = null;


        /// <summary>
        /// Tab instance compared against in dsTabCtrl_SelectionChanged, which returns early when it
        /// is the selected tab.
        /// </summary>
        TabItem dsTabBenTransfer = new TabItem();

        /// <summary>
        /// Shared document servers for the variable handlers: result holds a loaded sub-template
        /// and result1 receives its merged output. Every handler call replaces both fields with new
        /// instances.
        /// </summary>
        RichEditDocumentServer result = new RichEditDocumentServer();
        RichEditDocumentServer result1 = new RichEditDocumentServer();

        DownloadEngine DownloadEngine = new DownloadEngine();
        SaveFileDialog fileDialog = null;

        /// <summary>
        /// Letter filter from the search window's radio buttons: "0-9", "All" or a starting text
        /// for client names.
        /// </summary>
        string Filter = string.Empty;
        /// <summary>
        /// Name of the button that opened the search window. frmSearch_SearchDone uses it to choose
        /// which text box receives the selection.
        /// </summary>
        string SearchButtonName = string.Empty;
        /// <summary>
        /// Server-side zip name returned by OpeningLetter. It is passed to the print, preview and
        /// PDF follow-up calls.
        /// </summary>
        string FileName = string.Empty;

        /// <summary>
        /// Mail merge record index of richLetter. It is saved before templates are reloaded and
        /// restored when richLetter loads again, so the user stays on the same client.
        /// </summary>
        int activeRecord = 0;

        /// <summary>
        /// Group codes of the selected book types, reset to empty at the start of each OkClick.
        /// </summary>
        string JobbingBookType = string.Empty;
        string DeliveryBookType = string.Empty;
        string DerivativeBookType = string.Empty;
        string JobbingExchange = string.Empty;
        string DeliveryExchange = string.Empty;
        /// <summary>
        /// Pipe-separated column specs used by CreateNameWise; each pipe-delimited position
        /// describes one grid column.
        /// </summary>
        string FieldHeader = string.Empty;
        string FieldName = string.Empty;
        string ColumnVisible = string.Empty;
        string ColumnWidth = string.Empty;
        string DataType = string.Empty;
        string ColumnSummary = string.Empty;

        /// <summary>
        /// Template bytes from getDocument, kept open after loading. The variable handlers read
        /// them again with LoadDocument each time a nested merge runs.
        /// </summary>
        MemoryStream streamLetter = null;
        MemoryStream streamDetails = null;
        MemoryStream streamDPDetails = null;
        MemoryStream streamJobDetails = null;
        MemoryStream streamDelDetails = null;
        MemoryStream streamDerivDetails = null;
        MemoryStream streamCMDetails = null;
        MemoryStream streamUCCDetails = null;
        MemoryStream streamBENDetails = null;
        /// <summary>
        /// Logo image bytes from template position 8. GetLogoForMailMerge serves them to the merge.
        /// </summary>
        object imgLogo;

        FenraTo.QueryDataProxy.QuanevoDataServiceClient qobj = null;
        FenraTo.ReportDataProxy.MyServiceClient mReport = null;
        FenraTo.ReportProgressDuplexProxy.ReportProgressServiceClient mDuplex = null;
        FenraTo.MasterProxy.MasterServiceClient mobj = null;
        FenraTo.AddonProxy.AddonServiceClient _AddonProxy = null;

        /// <summary>
        /// Running application; its Current_Url gives the add-on service endpoint.
        /// </summary>
        App app = (App)System.Windows.Application.Current;
        #endregion

        #region Constructor

        /// <summary>
        /// Wires the toolbar's Ok and Info callbacks and sets both creation dates to now, so the
        /// default range is a single day. It then starts the async exchange and book type load,
        /// fills the shortcut grid and requests role rights. Any exception is logged, so the
        /// control is still created with whatever parts succeeded.
        /// </summary>
        public AccountOpeningLetter()
        {
            try
            {
                InitializeComponent();
                _CurrActionControl = navCrud;
                // Both callbacks return true unconditionally after running the action.
                navCrud.OkFunc = new Func<bool>(() => { OkClick(); return true; });
                navCrud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
                dtStartCreationDate.DateTime = dtEndCreationDate.DateTime = System.DateTime.Now;
                LoadData();
                ShortCutBind();
                CheckRole();
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Creates the add-on client only once, pointing it at app.Current_Url, then asks for the
        /// rights tied to the "ACCOUNTOPENINGLETTER" key. A new completion subscription is added
        /// per call; the handler removes it when the reply arrives.
        /// </summary>
        void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                var endPointAddress = new System.ServiceModel.EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = endPointAddress;
            }
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync("ACCOUNTOPENINGLETTER", "", "", null);
        }

        private void InfoClick()
        {
            // Setting this base-class flag shows the panel filled by ShortCutBind.
            ShowShortcutKeyInfo = true;
        }

        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            // Only the Ok row carries the screen key in STr4.
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok", STr4 = "ACCOUNTOPENINGLETTER" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Email", STr2 = "Alt + A", STr3 = "Send Email" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, false);
        }

        #endregion

        #region Methods

        /// <summary>
        /// Creates a new query client per call and requests exchanges and book types.
        /// qobj_getBrokergeDetailsCompleted binds them to the six combos.
        /// </summary>
        private void LoadData()
        {
            qobj = ServiceFactory.CreateQuanevoDataClient();
            qobj.getBrokergeDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getBrokergeDetailsCompletedEventArgs>(qobj_getBrokergeDetailsCompleted);
            qobj.getBrokergeDetailsAsync(null);
        }

        /// <summary>
        /// Collects the filters and starts the report call that produces _listContainer. Blank
        /// exchange and client fields are sent as empty strings. Book type codes come from the
        /// selected Booktype's GroupCode, not from the combo text. The client code text may hold
        /// the comma-separated list built by frmSearch_SearchDone, for example "C1,C2,". A new
        /// report client is created per click, and its completion handler removes itself.
        /// </summary>
        private void OkClick()
        {
            IsLoading = true;
            mReport = ServiceFactory.CreateMyReportsClient();
            JobbingBookType = string.Empty;
            DeliveryBookType = string.Empty;
            DerivativeBookType = string.Empty;
            JobbingExchange = !string.IsNullOrWhiteSpace(ccboJobbingExchange.Text) ? ccboJobbingExchange.Text : string.Empty;
            if (ccboJobbingBookType.SelectedItem != null)
                JobbingBookType = (ccboJobbingBookType.SelectedItem as Booktype).GroupCode;
            string deliveryExchange = !string.IsNullOrWhiteSpace(ccboDeliveryExchange.Text) ? ccboDeliveryExchange.Text : string.Empty;
            if (ccboDeliveryBookType.SelectedItem != null)
                DeliveryBookType = (ccboDeliveryBookType.SelectedItem as Booktype).GroupCode;
            string derivativeExchange = !string.IsNullOrWhiteSpace(ccboDerivativesExchange.Text) ? ccboDerivativesExchange.Text : string.Empty;
            if (ccboDerivativesBookType.SelectedItem != null)
                DerivativeBookType = (ccboDerivativesBookType.SelectedItem as Booktype).GroupCode;
            mReport.OpeningLetterCompleted += new EventHandler<OpeningLetterCompletedEventArgs>(mReport_OpeningLetterCompleted);
            // ccboOutput.Text travels to the service as the output mode, and the completion
            // handler branches on the same text.
            mReport.OpeningLetterAsync(dtStartCreationDate.DateTime, dtEndCreationDate.DateTime, JobbingExchange, JobbingBookType, deliveryExchange, DeliveryBookType, derivativeExchange, DerivativeBookType, string.IsNullOrWhiteSpace(ctxtClientCode.Text) ? string.Empty : ctxtClientCode.Text, string.IsNullOrEmpty(ctxtAccountNameFrom.Text) ? "" : ctxtAccountNameFrom.Text, string.IsNullOrEmpty(ctxtAccountNameTo.Text) ? "" : ctxtAccountNameTo.Text, ccboOutput.Text, null);
        }

        /// <summary>
        /// Requests the full template set from the master service with a fresh client.
        /// mobj_getDocumentCompleted loads the templates into the editors and clears the loading
        /// flag.
        /// </summary>
        public void LoadLetter()
        {
            IsLoading = true;
            mobj = ServiceFactory.CreateMasterClient();
            mobj.getDocumentCompleted += new EventHandler<FenraTo.MasterProxy.getDocumentCompletedEventArgs>(mobj_getDocumentCompleted);
            mobj.getDocumentAsync(null);
        }

        /// <summary>
        /// Clears any earlier binding, binds ds as the mail merge source and switches the control
        /// to show merged values instead of field codes. Exceptions are logged and leave the
        /// control unbound.
        /// </summary>
        private void InitializeRichEdit(object ds, RichEditControl rControl)
        {
            try
            {
                var options = rControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = ds;
                options.ViewMergedData = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps the selected tab to its editor; any unlisted tab yields resultingRichEditControl.
        /// Every template tab calls LoadLetter, so switching tabs reloads all templates from the
        /// server. The detail tabs first save richLetter's current record so the reload can restore
        /// it, then enable the field code and field result buttons. On an exception it logs and
        /// returns null, which dsTabCtrl_SelectionChanged treats as nothing to show.
        /// </summary>
        protected internal virtual RichEditControl GetSelectedRichEditControl()
        {
            try
            {
                object selectedTab = dataTabCtrl.SelectedItem;

                if (selectedTab == dxTabLetter)
                {
                    LoadLetter();
                    return richLetter;
                }
                else if (selectedTab == dxTabDetails)
                {
                    activeRecord = richLetter.Options.MailMerge.ActiveRecord;
                    LoadLetter();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return richDetail;
                }
                else if (selectedTab == dxTabDpDetails)
                {
                    activeRecord = richLetter.Options.MailMerge.ActiveRecord;
                    LoadLetter();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return richDpDetail;
                }
                else if (selectedTab == dxTabJobDetails)
                {
                    activeRecord = richLetter.Options.MailMerge.ActiveRecord;
                    LoadLetter();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return richJobDetail;
                }
                else if (selectedTab == dxTabDelDetails)
                {
                    activeRecord = richLetter.Options.MailMerge.ActiveRecord;
                    LoadLetter();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return richDelDetail;
                }
                else if (selectedTab == dxTabDerivDetails)
                {
                    activeRecord = richLetter.Options.MailMerge.ActiveRecord;
                    LoadLetter();
                    biMailMergeShowAllFieldCodes.IsEnabled = true;
                    biMailMergeShowAllFieldResults.IsEnabled = true;
                    return richDerivDetail;
                }
                else
                    return resultingRichEditControl;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return null;
            }
        }

        /// <summary>
        /// Has an empty body. dsTabCtrl_SelectionChanged calls it before re-attaching the ribbon,
        /// and as a virtual method it can be overridden.
        /// </summary>
        protected internal virtual void ResetBarManagers()
        {
            try
            {
              
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Like LoadLetter but reuses the existing mobj, so LoadLetter or SearchClick must have
        /// created it first. Otherwise the null dereference is caught and logged.
        /// </summary>
        protected internal virtual void LoadStatementToMerge()
        {
            try
            {
                IsLoading = true;
                mobj.getDocumentCompleted += new EventHandler<FenraTo.MasterProxy.getDocumentCompletedEventArgs>(mobj_getDocumentCompleted);
                mobj.getDocumentAsync(null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Merges the letter template once per client into resultingRichEditControl. Each template
        /// control has its visual template applied before the merge. Document variables met during
        /// the merge are filled by resultingRichEditControl_CalculateDocumentVariable. When
        /// _listContainer is null or empty, nothing is merged.
        /// </summary>
        protected internal virtual void LoadResultingDocToMerge()
        {
            try
            {
                richLetter.ApplyTemplate();
                richDetail.ApplyTemplate();
                richDpDetail.ApplyTemplate();
                richJobDetail.ApplyTemplate();
                richDelDetail.ApplyTemplate();
                richDerivDetail.ApplyTemplate();
                resultingRichEditControl.ApplyTemplate();
                resultingRichEditControl.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(resultingRichEditControl_CalculateDocumentVariable);
                if (_listContainer != null && _listContainer.Count > 0)
                {
                    List<modOpeningLetter> CompressResultL = new List<modOpeningLetter>();
                    // A fresh decoded copy of container 0, so the values set below do not touch
                    // _listOpeningLetter or _listOpeningLetter1.
                    CompressResultL = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                    // An empty special message becomes a single space rather than an empty value.
                    CompressResultL.ForEach(p => p.SPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text) ? " " : ctxtSpecialMsg.Text);
                    // Depository text: "BOTH" gives the combined phrase, "NSDL" gives "Notional
                    // Depository", and any other value, including an empty one, gives "CDSL
                    // Depository".
                    CompressResultL.ForEach(p => p.NSDLCDSLDepo = ccboNSDLCDSLDepo.Text == "BOTH" ? "Notional Depository and CDSL Depository" : (ccboNSDLCDSLDepo.Text == "NSDL" ? "Notional Depository" : "CDSL Depository"));
                    MailMergeOptions options = richLetter.CreateMailMergeOptions();
                    // NewSection puts each client's letter in its own section of the resulting
                    // document. With 3 client rows, the output holds 3 sections.
                    options.MergeMode = MergeMode.NewSection;
                    richLetter.Options.MailMerge.DataSource = CompressResultL;
                    richLetter.MailMerge(options, resultingRichEditControl);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills document variables in the merged letter with nested merges. The first argument is
        /// the current client code. It is skipped while it still reads as the literal CLIENTCODE
        /// field name, meaning no record value has been substituted. For each known variable name,
        /// a fresh server loads the matching template stream, gets that client's rows from
        /// GetJobbingDetails, merges them with JoinTables, and returns the merged server as the
        /// variable's value. The names are distinct, so at most one block runs per call.
        /// </summary>
        void resultingRichEditControl_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;
                if (e.VariableName == "CBANKACCOUNTNUMBER")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    // CBANKACCOUNTNUMBER pairs the bank template (template position 1) with
                    // container position 5 through index 5.
                    result.LoadDocument(streamDetails, DocumentFormat.Doc);
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 5);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    // JoinTables makes the merged rows continue one table instead of repeating the
                    // whole sub-template per row.
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDetail_CalculateDocumentVariable);

                    result.MailMerge(options, result1);

                    // Setting e.Value to a document server embeds that document's content in place
                    // of the variable, and Handled stops further processing of it.
                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "DPDETAILS")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamDPDetails, DocumentFormat.Doc);
                    // Index 4 returns only DP rows whose CHOLDACCOUNT is "N", with client names
                    // copied from the letter rows. For client "A01", only A01's "N" rows from
                    // container 4 appear.
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 4);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDpDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richDpDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "JobbingBrokerage")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamJobDetails, DocumentFormat.Doc);
                    // JobbingBrokerage, DeliveryBrokerage and DerivativeBrokerage map to container
                    // positions 1, 2 and 3 through indexes 1, 2 and 3.
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 1);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richJobDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richJobDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "DeliveryBrokerage")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamDelDetails, DocumentFormat.Doc);
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 2);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDelDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richDelDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "DerivativeBrokerage")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamDerivDetails, DocumentFormat.Doc);
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 3);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDerivDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richDerivDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "BENDETAILS")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamBENDetails, DocumentFormat.Doc);
                    // BENDETAILS reads the same container position 4 as DPDETAILS, but index 6
                    // keeps the CHOLDACCOUNT "Y" rows instead.
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 6);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richBenDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richBenDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "CMDETAILS")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();
                    result.LoadDocument(streamCMDetails, DocumentFormat.Doc);
                    // CMDETAILS uses index 7, which filters the letter rows themselves (container
                    // 0). UCCDETAILS uses index 8, which reads container position 6.
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 7);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richCMDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richCMDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
                if (e.VariableName == "UCCDETAILS")
                {
                    result = new RichEditDocumentServer();
                    result1 = new RichEditDocumentServer();

                    result.LoadDocument(streamUCCDetails, DocumentFormat.Doc);
                    result.Options.MailMerge.DataSource = GetJobbingDetails(e.Arguments[0].Value, 8);

                    MailMergeOptions options = result.CreateMailMergeOptions();
                    options.MergeMode = MergeMode.JoinTables;
                    result.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richUCCDetail_CalculateDocumentVariable);
                    result.MailMerge(options, result1);

                    e.Value = result1;
                    result1.CalculateDocumentVariable -= richUCCDetail_CalculateDocumentVariable;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                // Exceptions from any block, including nested handlers, are logged here. The
                // variable then keeps whatever value was set before the failure.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nested variable handler for UCCDETAILS, attached to the sub-template server in
        /// resultingRichEditControl_CalculateDocumentVariable. It uses the same CLIENTCODE guard.
        /// It loads the UCC template into new shared servers, puts the filtered rows in e.Value,
        /// then replaces e.Value with the merged server. It has no try block, so failures reach the
        /// logging catch of the merge that raised the event.
        /// </summary>
        void richUCCDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            if (e.Arguments.Count == 0)
                return;
            if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

            result = new RichEditDocumentServer();
            result1 = new RichEditDocumentServer();

            MailMergeOptions options = result.CreateMailMergeOptions();
            options.MergeMode = MergeMode.JoinTables;

            if (e.VariableName == "UCCDETAILS")
            {
                result.LoadDocument(streamUCCDetails, DocumentFormat.Doc);
                e.Value = GetJobbingDetails(e.Arguments[0].Value, 8);

                result.MailMerge(options, result1);
                e.Value = result1;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Same pattern as the UCC handler, for CMDETAILS with the CM template and index 7.
        /// </summary>
        void richCMDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            if (e.Arguments.Count == 0)
                return;
            if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

            result = new RichEditDocumentServer();
            result1 = new RichEditDocumentServer();

            MailMergeOptions options = result.CreateMailMergeOptions();
            options.MergeMode = MergeMode.JoinTables;

            if (e.VariableName == "CMDETAILS")
            {
                result.LoadDocument(streamCMDetails, DocumentFormat.Doc);
                e.Value = GetJobbingDetails(e.Arguments[0].Value, 7);

                result.MailMerge(options, result1);
                e.Value = result1;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Same pattern as the UCC handler, for BENDETAILS with the BEN template and index 6, which
        /// keeps the DP rows flagged "Y".
        /// </summary>
        void richBenDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            if (e.Arguments.Count == 0)
                return;
            if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

            result = new RichEditDocumentServer();
            result1 = new RichEditDocumentServer();

            MailMergeOptions options = result.CreateMailMergeOptions();
            options.MergeMode = MergeMode.JoinTables;

            if (e.VariableName == "BENDETAILS")
            {
                result.LoadDocument(streamBENDetails, DocumentFormat.Doc);
                e.Value = GetJobbingDetails(e.Arguments[0].Value, 6);

                result.MailMerge(options, result1);
                e.Value = result1;
                e.Handled = true;
            }
        }

        /// <summary>
        /// Returns the rows of one detail list that belong to the client code in arguments.
        /// Matching uses string.Equals, so it is exact and case-sensitive. Each call decodes the
        /// container again, so returned lists are independent copies. Indexes 1, 2, 3, 5 and 8 read
        /// container positions 1, 2, 3, 5 and 6; index 7 reads position 0. Any other index returns
        /// an empty list. A missing container position throws.
        /// </summary>
        protected internal virtual List<modOpeningLetter> GetJobbingDetails(string arguments, int index)
        {
            query = new List<modOpeningLetter>();
            products = new List<modOpeningLetter>();

            switch (index)
            {
                case 1:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[1].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                case 2:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[2].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                case 3:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[3].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                case 4:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[4].ListItem, "");
                    List<modOpeningLetter> CompressResult = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                    // Index 4 keeps DP rows flagged "N" and index 6 keeps rows flagged "Y". Both
                    // replace each row's client name with the one from the letter rows, so every
                    // matched client code must also be present in container 0, or name[0] throws.
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments) && product.CHOLDACCOUNT.Equals("N")).ToList();
                    if (query.Count > 0)
                    {
                        foreach (var dp in query)
                        {
                            var name = CompressResult.Where(p => p.CLIENTCODE.Equals(dp.CLIENTCODE)).Select(p => p.CLIENTNAME).ToList();
                            dp.CLIENTNAME = name[0];
                        }
                    }
                    return query;
                case 5:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[5].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                case 6:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[4].ListItem, "");
                    List<modOpeningLetter> CompressResultBen = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments) && product.CHOLDACCOUNT.Equals("Y")).ToList();
                    if (query.Count > 0)
                    {
                        foreach (var dp in query)
                        {
                            var name = CompressResultBen.Where(p => p.CLIENTCODE.Equals(dp.CLIENTCODE)).Select(p => p.CLIENTNAME).ToList();
                            dp.CLIENTNAME = name[0];
                        }
                    }
                    return query;
                case 7:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                case 8:
                    products = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[6].ListItem, "");
                    query = products.Where(product => product.CLIENTCODE.Equals(arguments)).ToList();
                    return query;
                default:
                    return query;
            }
        }

        /// <summary>
        /// Nested handler for DPDETAILS, following the UCC handler's pattern with the DP template
        /// and index 4. Its exceptions are logged locally, so the outer merge continues.
        /// </summary>
        void richDpDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

                result = new RichEditDocumentServer();
                result1 = new RichEditDocumentServer();

                MailMergeOptions options = result.CreateMailMergeOptions();
                options.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "DPDETAILS")
                {
                    result.LoadDocument(streamDPDetails, DocumentFormat.Doc);
                    e.Value = GetJobbingDetails(e.Arguments[0].Value, 4);

                    result.MailMerge(options, result1);
                    e.Value = result1;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nested handler for JobbingBrokerage with the jobbing template and index 1; exceptions
        /// are logged locally.
        /// </summary>
        void richJobDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

                result = new RichEditDocumentServer();
                result1 = new RichEditDocumentServer();

                MailMergeOptions options = result.CreateMailMergeOptions();
                options.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "JobbingBrokerage")
                {
                    result.LoadDocument(streamJobDetails, DocumentFormat.Doc);
                    e.Value = GetJobbingDetails(e.Arguments[0].Value, 1);

                    result.MailMerge(options, result1);
                    e.Value = result1;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nested handler for DeliveryBrokerage with the delivery template and index 2; exceptions
        /// are logged locally.
        /// </summary>
        void richDelDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

                result = new RichEditDocumentServer();
                result1 = new RichEditDocumentServer();

                MailMergeOptions options = result.CreateMailMergeOptions();
                options.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "DeliveryBrokerage")
                {
                    result.LoadDocument(streamDelDetails, DocumentFormat.Doc);
                    e.Value = GetJobbingDetails(e.Arguments[0].Value, 2);

                    result.MailMerge(options, result1);
                    e.Value = result1;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nested handler for DerivativeBrokerage with the derivative template and index 3;
        /// exceptions are logged locally.
        /// </summary>
        void richDerivDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

                result = new RichEditDocumentServer();
                result1 = new RichEditDocumentServer();

                MailMergeOptions options = result.CreateMailMergeOptions();
                options.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "DerivativeBrokerage")
                {
                    result.LoadDocument(streamDerivDetails, DocumentFormat.Doc);
                    e.Value = GetJobbingDetails(e.Arguments[0].Value, 3);

                    result.MailMerge(options, result1);
                    e.Value = result1;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Nested handler for CBANKACCOUNTNUMBER with the bank template and index 5; exceptions are
        /// logged locally.
        /// </summary>
        void richDetail_CalculateDocumentVariable(object sender, CalculateDocumentVariableEventArgs e)
        {
            try
            {
                if (e.Arguments.Count == 0)
                    return;
                if (e.Arguments[0].Value.Contains("CLIENTCODE")) return;

                result = new RichEditDocumentServer();
                result1 = new RichEditDocumentServer();

                MailMergeOptions options = result.CreateMailMergeOptions();
                options.MergeMode = MergeMode.JoinTables;

                if (e.VariableName == "CBANKACCOUNTNUMBER")
                {
                    result.LoadDocument(streamDetails, DocumentFormat.Doc);
                    e.Value = GetJobbingDetails(e.Arguments[0].Value, 5);

                    result.MailMerge(options, result1);
                    e.Value = result1;
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds each template editor, picked by its Name, to its rows from _listContainer and
        /// switches it to merged view. There is no try block, so _listContainer must already hold
        /// the OpeningLetter result when this runs. Mapping: richLetter uses position 0 (with the
        /// special message and depository text applied), richDetail 5, richDpDetail 4,
        /// richJobDetail 1, richDelDetail 2 and richDerivDetail 3.
        /// </summary>
        private void masterRichEditControl_Loaded(object sender, RoutedEventArgs e)
        {
            RichEditControl richEditControl = sender as RichEditControl;

            if (richEditControl.Name == "richLetter")
            {
                _listOpeningLetter = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                // Here an empty special message becomes two spaces.
                _listOpeningLetter.ForEach(p => p.SPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text) ? "  " : ctxtSpecialMsg.Text);
                _listOpeningLetter.ForEach(p => p.NSDLCDSLDepo = ccboNSDLCDSLDepo.Text == "BOTH" ? "Notional Depository and CDSL Depository" : (ccboNSDLCDSLDepo.Text == "NSDL" ? "Notional Depository" : "CDSL Depository"));
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listOpeningLetter;
                options.ViewMergedData = true;
            }
            if (richEditControl.Name == "richDetail")
            {
                _listBankDetails = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[5].ListItem, "");
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listBankDetails;
                options.ViewMergedData = true;
            }
            if (richEditControl.Name == "richDpDetail")
            {
                _listDPDetails = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[4].ListItem, "");
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listDPDetails;
                options.ViewMergedData = true;
            }
            if (richEditControl.Name == "richJobDetail")
            {
                // The jobbing, delivery and derivative branches all store their rows in
                // _listDPDetails, so after loading it holds whichever of these controls loaded
                // last.
                _listDPDetails = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[1].ListItem, "");
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listDPDetails;
                options.ViewMergedData = true;
            }
            if (richEditControl.Name == "richDelDetail")
            {
                _listDPDetails = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[2].ListItem, "");
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listDPDetails;
                options.ViewMergedData = true;
            }
            if (richEditControl.Name == "richDerivDetail")
            {
                _listDPDetails = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[3].ListItem, "");
                var options = richEditControl.Options.MailMerge;
                options.DataSource = null;
                options.DataSource = _listDPDetails;
                options.ViewMergedData = true;
            }
        }

        #endregion

        #region Events

        /// <summary>
        /// Shared by the three brokerage check boxes and dispatched by sender name; any name other
        /// than the derivative or delivery box falls to the jobbing pair. Checking a box disables
        /// its exchange and book type combos, and unchecking enables them.
        /// </summary>
        private void chkDerivativesBrokerage_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            CheckEdit chkEditEventContainer = (CheckEdit)sender;
            if (chkEditEventContainer.Name == "chkDerivativesBrokerage")
                ccboDerivativesExchange.IsEnabled = ccboDerivativesBookType.IsEnabled = !chkEditEventContainer.IsChecked.Value;
            else if (chkEditEventContainer.Name == "chkDeliveryBrokerage")
                ccboDeliveryExchange.IsEnabled = ccboDeliveryBookType.IsEnabled = !chkEditEventContainer.IsChecked.Value;
            else
                ccboJobbingExchange.IsEnabled = ccboJobbingBookType.IsEnabled = !chkEditEventContainer.IsChecked.Value;
        }

        private void ccboDerivativesBookType_PreviewLostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)    
        {
           
        }

        #region Datactrl Selection Changed

        /// <summary>
        /// Attaches the shared ribbon and bar manager to the editor for the newly selected tab. It
        /// returns early when the tab control or provider is null, as after Dispose, or when
        /// dsTabBenTransfer is selected.
        /// </summary>
        private void dsTabCtrl_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            try
            {
                if (dataTabCtrl == null || richEditControlProvider == null) return;

                if (dataTabCtrl.SelectedItem == dsTabBenTransfer) return;

                // For template tabs, this call also starts a template reload through LoadLetter.
                RichEditControl activeControl = GetSelectedRichEditControl();
                if (activeControl == null) return;

                ResetBarManagers();

                activeControl.BarManager = barManager2;
                activeControl.Ribbon = ribbonControl2;

                richEditControlProvider.RichEditControl = activeControl;
                // Template tabs show the Mailings page and the resulting tab shows its own
                // Mailings page, each hiding the other.
                bool isResultedView = object.ReferenceEquals(activeControl, resultingRichEditControl);
                pageMailings.IsVisible = !isResultedView;
                pageMailings.IsSelected = !isResultedView;
                pageMailingsForResult.IsVisible = isResultedView;
                pageMailingsForResult.IsSelected = isResultedView;

                // The merge reruns every time the resulting tab is selected, so it reflects the
                // latest templates and data.
                if (isResultedView) LoadResultingDocToMerge();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Ribbon Header DataRecord Click

        private void biMailMergeDataRecord_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            try
            {
                // Saves richLetter's current record after a record navigation click so a later
                // template reload can restore it.
                activeRecord = richLetter.Options.MailMerge.ActiveRecord;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Rich Edit Loaded

        /// <summary>
        /// Shared Loaded handler for the template editors, dispatched by Name, and removed from the
        /// control it fires on. For richLetter it binds dsLetter, restores the saved record index
        /// and shows the insert-fields group. For the detail editors it only manages their variable
        /// handler subscriptions. Editors created in code in mobj_getDocumentCompleted have no
        /// Name, so no branch matches them.
        /// </summary>
        private void richLetter_Loaded(object sender, RoutedEventArgs e)
        {
            RichEditControl richEditControl = sender as RichEditControl;
            try
            {
                if (richEditControl.Name.Equals("richLetter"))
                {
                    richLetter.Loaded -= richLetter_Loaded;
                    InitializeRichEdit(dsLetter, richLetter);
                    richLetter.Options.MailMerge.ActiveRecord = activeRecord;
                    grpWriteInsertFields.IsVisible = true;
                }
                else if (richEditControl.Name.Equals("richDpDetail"))
                {
                    var options = richEditControl.Options.MailMerge;

                    richDpDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDpDetail_CalculateDocumentVariable);
                    richDpDetail.Loaded -= richLetter_Loaded;
                    richDpDetail.CalculateDocumentVariable -= richDpDetail_CalculateDocumentVariable;
                }
                else if (richEditControl.Name.Equals("richJobDetail"))
                {
                    var options = richEditControl.Options.MailMerge;

                    richJobDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richJobDetail_CalculateDocumentVariable);
                    richJobDetail.Loaded -= richLetter_Loaded;
                    richJobDetail.CalculateDocumentVariable -= richJobDetail_CalculateDocumentVariable;
                }
                else if (richEditControl.Name.Equals("richDelDetail"))
                {
                    var options = richEditControl.Options.MailMerge;

                    richDelDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDelDetail_CalculateDocumentVariable);
                    richDelDetail.Loaded -= richLetter_Loaded;
                    richDelDetail.CalculateDocumentVariable -= richDelDetail_CalculateDocumentVariable;
                }
                else if (richEditControl.Name.Equals("richDerivDetail"))
                {
                    var options = richEditControl.Options.MailMerge;

                    richDerivDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDerivDetail_CalculateDocumentVariable);
                    richDerivDetail.Loaded -= richLetter_Loaded;
                    richDerivDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDerivDetail_CalculateDocumentVariable);
                }
                else if (richEditControl.Name.Equals("richDetail"))
                {
                    var options = richEditControl.Options.MailMerge;

                    richDetail.CalculateDocumentVariable += new CalculateDocumentVariableEventHandler(richDetail_CalculateDocumentVariable);
                    richDetail.Loaded -= richLetter_Loaded;
                    richDetail.CalculateDocumentVariable -= richDetail_CalculateDocumentVariable;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        #region Load ActionEvents

        /// <summary>
        /// Keeps a reference to the alphabetical check box for chkEntireAccounts_EditValueChanged.
        /// </summary>
        private void chkAlphabeticalSelection_Loaded(object sender, RoutedEventArgs e)
        {
            nAplhabetical = (CheckEdit)sender;
        }

        #endregion

        private void chkDepositoryParti_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // A checked box disables the depository combo; unchecked or null enables it.
            if (chkDepositoryParti.IsChecked == true)
                ccboNSDLCDSLDepo.IsEnabled = false;
            else
                ccboNSDLCDSLDepo.IsEnabled = true;
        }

        #region Select Nearest Class Changed Event

        /// <summary>
        /// Shared by the entire-accounts box and the alphabetical box. chkEntire is reassigned to
        /// whichever box raised the event, so in the outer else branch it refers to the
        /// alphabetical box. All three filter texts are cleared each time. Entire checked disables
        /// every client filter and forces alphabetical on. Entire unchecked enables the code box
        /// and, if alphabetical is on, rebuilds the search window in code-wise mode. For the
        /// alphabetical box, checked selects code-wise search and unchecked selects name-wise,
        /// which enables the from-to name range.
        /// </summary>
        private void chkEntireAccounts_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            chkEntire = (CheckEdit)sender;
            if (chkEntire.Name == "chkEntireAccounts")
            {
                if (chkEntire.IsChecked == false)
                {
                    ctxtClientCode.Text = ctxtAccountNameTo.Text = ctxtAccountNameFrom.Text = string.Empty;
                    ctxtClientCode.IsEnabled = true;
                    ctxtAccountNameFrom.IsEnabled = ctxtAccountNameTo.IsEnabled = false;
                    if (nAplhabetical.IsChecked == true)
                    {
                        CreateCodeWise();
                        ctxtAccountNameFrom.IsEnabled = ctxtAccountNameTo.IsEnabled = false;
                        ctxtClientCode.IsEnabled = true;
                    }
                }
                else
                {
                    ctxtClientCode.Text = ctxtAccountNameTo.Text = ctxtAccountNameFrom.Text = string.Empty;
                    nAplhabetical.IsChecked = true;
                    ctxtAccountNameFrom.IsEnabled = ctxtAccountNameTo.IsEnabled = false;
                    ctxtClientCode.IsEnabled = false;
                }
            }
            else
            {
                ctxtClientCode.Text = ctxtAccountNameTo.Text = ctxtAccountNameFrom.Text = string.Empty;
                if (chkEntire.IsChecked == true)
                {
                    nAplhabetical.IsChecked = true;
                    CreateCodeWise();
                    ctxtClientCode.IsEnabled = true;
                    ctxtAccountNameFrom.IsEnabled = ctxtAccountNameTo.IsEnabled = false;
                }
                else
                {
                    CreateNameWise();
                    ctxtClientCode.IsEnabled = false;
                    ctxtAccountNameFrom.IsEnabled = ctxtAccountNameTo.IsEnabled = true;
                }
            }
        }

        #endregion

        #region Filter Selection Events

        /// <summary>
        /// The clicked element's DataContext is cast to a FrameworkContentElement, and its Name
        /// selects the target text box in frmSearch_SearchDone. The three handlers added here are
        /// removed in frmSearch_Closed. ShowDialog blocks until the window is dismissed.
        /// </summary>
        private void btnClientCode_Click(object sender, RoutedEventArgs e)
        {
            SearchButtonName = (((FrameworkElement)e.Source).DataContext as FrameworkContentElement).Name;
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.ShowDialog();
        }

        /// <summary>
        /// Runs when the search window reports completion, and only acts when it completed and a
        /// row is selected. The name buttons copy the selected client name. The code button
        /// collects rows from every group in molSelectedItems, keeps those with NSelect set and
        /// joins their codes with a trailing comma: selecting C1 and C3 gives "C1,C3,". The window
        /// is then hidden.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            if (completedWork)
            {
                modOpeningLetter seleFields = frmSearch.GridControl.SelectedItem as modOpeningLetter;
                if (seleFields != null)
                {
                    switch (SearchButtonName)
                    {
                        case "btnClientNameFrom":
                            ctxtAccountNameFrom.Text = seleFields.CLIENTNAME;
                            break;
                        case "btnClientNameTo":
                            ctxtAccountNameTo.Text = seleFields.CLIENTNAME;
                            break;
                        case "btnClientCodeFrom":
                            string ClientCode = string.Empty;
                            List<modOpeningLetter> Clients = new List<modOpeningLetter>();
                            for (short x = 0; x < frmSearch.molSelectedItems.Count(); x++)
                            {
                                KeyValuePair<string, Object> changedFilterItem2 = frmSearch.molSelectedItems.ElementAt(x);
                                foreach (object molSelecteFields in (changedFilterItem2.Value as IList<object>))
                                    Clients.Add(molSelecteFields as modOpeningLetter);
                            }
                            foreach (modOpeningLetter data in Clients)
                            {
                                if (data.NSelect)
                                    ClientCode = ClientCode + data.CLIENTCODE + ",";
                            }
                            ctxtClientCode.Text = ClientCode;
                            break;
                    }
                    frmSearch.Hide();
                }
            }
        }

        /// <summary>
        /// The subscription is removed and added again so the count stays unchanged. The radio
        /// button's content becomes the letter filter passed to SearchClick.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            string FilterString = ((ContentControl)sender).Content.ToString();
            SearchClick(FilterString);
        }

        private void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.Closed -= frmSearch_Closed;
            frmSearch.SearchDone -= frmSearch_SearchDone;
            frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
        }

        /// <summary>
        /// An empty filter only hides the grid's loading panel. Otherwise it stores the filter,
        /// clears the grid filter and fetches every client created in the date range. Filtering by
        /// letter happens after the reply, in mobj_GetClientListTableAccountCompleted.
        /// </summary>
        void SearchClick(string FilterString)
        {
            if (FilterString != "")
            {
                Filter = FilterString;
                frmSearch.GridControl.ShowLoadingPanel = true;
                frmSearch.GridControl.FilterString = string.Empty;
                IsLoading = true;
                mobj = ServiceFactory.CreateMasterClient();
                mobj.GetClientListTableAccountCompleted += new EventHandler<GetClientListTableAccountCompletedEventArgs>(mobj_GetClientListTableAccountCompleted);
                mobj.GetClientListTableAccountAsync(dtStartCreationDate.DateTime, dtEndCreationDate.DateTime, null);
            }
            else
                frmSearch.GridControl.ShowLoadingPanel = false;
        }

        #endregion

        #region Creation of grid

        /// <summary>
        /// Replaces the search window with a new one that has Client Code (150 wide) and Client
        /// Name (250 wide) columns. Each pipe-separated position in the spec strings describes one
        /// column. This mode has no NSelect column, so only the single selected row is used.
        /// </summary>
        private void CreateNameWise()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.Columns.Clear();
            frmSearch.GridControl.FilterString = string.Empty;
            generateCol = new SearchBox();
            frmSearch.Title = "Search Window";
            FieldHeader = "Client Code|Client Name";
            FieldName = "CLIENTCODE|CLIENTNAME";
            ColumnVisible = "Y|Y";
            ColumnWidth = "150|250";
            DataType = "C|C";
            ColumnSummary = "N|N";
            generateCol.Generate(FieldHeader, FieldName, ColumnVisible, ColumnWidth, DataType, ColumnSummary, frmSearch.GridControl, "", false, "", "");
        }

        /// <summary>
        /// Same as CreateNameWise but adds a leading 50-wide NSelect column, whose values
        /// frmSearch_SearchDone reads to build the multi-client code list. The specs are kept in
        /// locals instead of the shared fields.
        /// </summary>
        private void CreateCodeWise()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.Columns.Clear();
            frmSearch.GridControl.FilterString = string.Empty;
            generateCol = new SearchBox();
            frmSearch.Title = "Search Window";
            string fieldHeader = "Select|Client Code|Client Name";
            string fieldName = "NSelect|CLIENTCODE|CLIENTNAME";
            string columnVisible = "Y|Y|Y";
            string columnWidth = "50|150|250";
            string dataType = "K|C|C";
            string columnSummary = "N|N|N";
            generateCol.Generate(fieldHeader, fieldName, columnVisible, columnWidth, dataType, columnSummary, frmSearch.GridControl, "", false, "", "");
        }

        #endregion

        #region WCF Service Events

        /// <summary>
        /// Filters the fetched clients by the stored letter filter and shows them sorted by name.
        /// The handler removes itself; a new delegate instance matches because delegate equality
        /// compares target and method. When the reply has an error, fails to decode or is empty,
        /// the grid keeps its previous items.
        /// </summary>
        private void mobj_GetClientListTableAccountCompleted(object sender, GetClientListTableAccountCompletedEventArgs e)
        {
            frmSearch.GridControl.ShowLoadingPanel = false;
            IsLoading = false;
            List<modOpeningLetter> _FieldsList = new List<modOpeningLetter>();
            mobj.GetClientListTableAccountCompleted -= new EventHandler<GetClientListTableAccountCompletedEventArgs>(mobj_GetClientListTableAccountCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _FieldsList, true))
                {
                    if (_FieldsList.Count > 0)
                    {
                        List<modOpeningLetter> _Fields = _FieldsList.Select(p => p).ToList();
                        // "0-9" keeps names whose first character code is outside 65 to 90 (the
                        // uppercase ASCII letters A to Z). A name starting with "7" (code 55) or
                        // lowercase "a" (code 97) is kept, while "Zeta" (code 90) is dropped. An
                        // empty client name makes Substring throw.
                        if (Filter == "0-9")
                            _Fields = _FieldsList.Select(p => new { p, i = (int)p.CLIENTNAME.Substring(0, 1).ToCharArray().First() })
                                          .Where(a => a.i < 65 || a.i > 90)
                                          .OrderBy(a => a.p.CLIENTNAME)
                                          .Select(a => a.p).ToList();
                        else
                            if (Filter != "All")
                                _Fields = _FieldsList.Where(p => p.CLIENTNAME.StartsWith(Filter)).ToList();
                        frmSearch.ItemsSource = _Fields.OrderBy(p => p.CLIENTNAME);
                    }
                }
            }
        }

        /// <summary>
        /// Binds the same exchange list to all three exchange combos and the same book type list to
        /// all three book type combos, selecting the first entry in each. The handler removes
        /// itself. Both container positions are decoded before either count check, so a missing
        /// position throws out of the handler.
        /// </summary>
        private void qobj_getBrokergeDetailsCompleted(object sender, FenraTo.QueryDataProxy.getBrokergeDetailsCompletedEventArgs e)
        {
            _listmContainer = new List<ListContainer>();
            qobj.getBrokergeDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBrokergeDetailsCompletedEventArgs>(qobj_getBrokergeDetailsCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _listmContainer, true))
                {
                    _listExchanges = DeCompressor.Execute<List<getExchangemaster>>(_listmContainer[0].ListItem, "");
                    _listBookType = DeCompressor.Execute<List<Booktype>>(_listmContainer[1].ListItem, "");

                    if (_listExchanges.Count > 0)
                    {
                        ccboJobbingExchange.ItemsSource = ccboDerivativesExchange.ItemsSource = ccboDeliveryExchange.ItemsSource = _listExchanges;
                        ccboDeliveryExchange.DisplayMember = ccboDerivativesExchange.DisplayMember = ccboJobbingExchange.DisplayMember = "CODE";
                        ccboDeliveryExchange.ValueMember = ccboDerivativesExchange.ValueMember = ccboJobbingExchange.ValueMember = "CODE";
                        ccboJobbingExchange.SelectedIndex = ccboDerivativesExchange.SelectedIndex = ccboDeliveryExchange.SelectedIndex = 0;
                    }

                    if (_listBookType.Count > 0)
                    {
                        ccboJobbingBookType.ItemsSource = ccboDerivativesBookType.ItemsSource = ccboDeliveryBookType.ItemsSource = _listBookType;
                        // Display and value use BookType, while OkClick sends the item's
                        // GroupCode.
                        ccboDeliveryBookType.ValueMember = ccboDerivativesBookType.ValueMember = ccboJobbingBookType.ValueMember = "BookType";
                        ccboDeliveryBookType.DisplayMember = ccboDerivativesBookType.DisplayMember = ccboJobbingBookType.DisplayMember = "BookType";
                        ccboJobbingBookType.SelectedIndex = ccboDerivativesBookType.SelectedIndex = ccboDeliveryBookType.SelectedIndex = 0;
                    }
                }
            }
        }

        /// <summary>
        /// Branches on the output mode once the letter data arrives. "Dat File" offers to save the
        /// returned zip bytes. Any other mode decodes the result into _listContainer, the shared
        /// state the merge code reads. "Window Preview", "Dos Preview", "File" and "Printer"
        /// request a print file. "Mail Merge" switches to the editor tabs. "PDF" and "Send Mail"
        /// start tracked server generation, and "Entire PDF" starts it without the status grid.
        /// With no letter rows, none of these branches run.
        /// </summary>
        private void mReport_OpeningLetterCompleted(object sender, OpeningLetterCompletedEventArgs e)
        {
            IsLoading = false;
            int isJobbingBrok = 0;
            int isDeliveryBrok = 0;
            int isDerivativesBrok = 0;
            int isDPCApplied = 0;

            mReport.OpeningLetterCompleted -= new EventHandler<OpeningLetterCompletedEventArgs>(mReport_OpeningLetterCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error) && ccboOutput.Text == "Dat File")
                {
                    if (DeCompressor.ErrorHandle(e.Error))
                    {
                        byte[] Resultcrl = e.Result.ZipStream;
                        AppControls.ErrorWindow.Result Alert = AppControls.MessageHelper.Show("Would you like to Download File ?", "File Download", MsgBoxBtnType.YesNo);
                        if (Alert == ErrorWindow.Result.Yes)
                        {
                            SaveFileDialog Savefile = new SaveFileDialog();
                            // The save dialog accepts only zip files and defaults to the server's
                            // zip name.
                            Savefile.DefaultExt = "*.zip";
                            Savefile.Filter = "All files (*.Zip)|*.Zip";
                            Savefile.DefaultFileName = e.Result.ZipName;
                            Savefile.FilterIndex = 1;

                            if (Savefile.ShowDialog() == true)
                            {
                                BinaryWriter writer = new BinaryWriter(Savefile.OpenFile());
                                writer.Write(Resultcrl);
                                writer.Close();
                                AppControls.MessageHelper.Show("File Saved Successfully", "File Saved");
                            }
                        }
                    }
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _listContainer, true))
                {
                    FileName = e.Result.ZipName;
                    // The message and depository values set here only change this decoded copy;
                    // the service receives them separately through the joined text argument.
                    _listOpeningLetter1 = DeCompressor.Execute<List<modOpeningLetter>>(_listContainer[0].ListItem, "");
                    _listOpeningLetter1.ForEach(p => p.SPECIALMESSAGE = string.IsNullOrEmpty(ctxtSpecialMsg.Text) ? " " : ctxtSpecialMsg.Text);
                    _listOpeningLetter1.ForEach(p => p.NSDLCDSLDepo = ccboNSDLCDSLDepo.Text == "BOTH" ? "Notional Depository and CDSL Depository" : (ccboNSDLCDSLDepo.Text == "NSDL" ? "Notional Depository" : "CDSL Depository"));
                    string NSEText = ccboNSDLCDSLDepo.Text == "BOTH" ? "Notional Depository and CDSL Depository" : (ccboNSDLCDSLDepo.Text == "NSDL" ? "Notional Depository" : "CDSL Depository");
                  
                    if (_listOpeningLetter1.Count > 0)
                    {
                        if (ccboOutput.Text == "Window Preview" || ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer")
                        {
                            mReport = ServiceFactory.CreateMyReportsClient();
                            mReport.OpeningLetterDosFileCompleted += new EventHandler<OpeningLetterDosFileCompletedEventArgs>(mReport_OpeningLetterDosFileCompleted);
                            // Convert.ToInt32 throws on a non-numeric copies value, and the catch
                            // below logs it. The company run date and time are sent as strings.
                            mReport.OpeningLetterDosFileAsync(FileName, ctxtFileName.Text, Convert.ToInt32(spnNosCopy.Text), CurrentCompany.Telnofen, ccboOutput.Text, Convert.ToString(CurrentCompany.CRUNDATE), Convert.ToString(CurrentCompany.CRUNTIME), null);
                        }
                        else if (ccboOutput.Text == "Mail Merge")
                        {
                            // Selects the editor tab and the letter template tab. Template loading
                            // follows from the tab selection handler.
                            tabControl.SelectedIndex = 1;
                            dataTabCtrl.SelectedIndex = 0;
                        }
                        else if (ccboOutput.Text == "PDF" || ccboOutput.Text == "Send Mail")
                        {
                            DuplexExpStatus.IntializeValue();
                            lstEmailLogGrid = new List<EmailLogGrid>();
                            _listOpeningLetter1.ForEach(X => lstEmailLogGrid.Add(new EmailLogGrid
                            {
                                CCLIENTCODE = X.CLIENTCODE,
                                CCLIENTNAME = X.CLIENTNAME,
                                CSENDSTATUS = "Pending",
                                CBRANCHCODE = X.BRANCHCODE
                            }));
                            mlist = lstEmailLogGrid;
                            // The grid starts with one "Pending" row per client; progress
                            // callbacks update these rows.
                            DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                            // The check boxes become 0 or 1 flags for the service; an unchecked or
                            // null box sends 0.
                            if (chkJobbingBrok.IsChecked == true)
                                isJobbingBrok = 1;
                            if (chkDeliveryBrok.IsChecked == true)
                                isDeliveryBrok = 1;
                            if (chkDerivativesBrok.IsChecked == true)
                                isDerivativesBrok = 1;
                            if (chkDepositoryParti.IsChecked == true)
                                isDPCApplied = 1;
                            IsLoading = true;
                            mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                            mDuplex.getDocumentCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getDocumentCompletedEventArgs>(mDuplex_getDocumentCompleted);
                            // Special message and depository text are joined with "~", for example
                            // "Welcome~CDSL Depository", and an empty message gives "~CDSL
                            // Depository". The output mode is passed in two argument positions.
                            mDuplex.getDocumentAsync(FileName, ccboOutput.Text, ctxtSpecialMsg.Text + "~" + NSEText, isJobbingBrok, isDeliveryBrok, isDerivativesBrok, isDPCApplied, ccboOutput.Text, Convert.ToString(txtMemo.Text));
                            // Progress callbacks update the status grid until DuplexExpStatus
                            // raises PDFCompleted, which removes this subscription.
                            ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(mDuplex_PdfGeneratedCountReceived);
                            DuplexExpStatus.PDFCompleted += delegate
                            {
                                ServiceFactory.PdfGeneratedCountReceived -= mDuplex_PdfGeneratedCountReceived;
                            };
                            // Switches to the export status tab so the progress is visible.
                            tabControl.SelectedIndex = 2;
                        }
                        else if (ccboOutput.Text == "Entire PDF")
                        {
                            IsLoading = true;
                            if (chkJobbingBrok.IsChecked == true)
                                isJobbingBrok = 1;
                            if (chkDeliveryBrok.IsChecked == true)
                                isDeliveryBrok = 1;
                            if (chkDerivativesBrok.IsChecked == true)
                                isDerivativesBrok = 1;
                            if (chkDepositoryParti.IsChecked == true)
                                isDPCApplied = 1;
                            mDuplex = ServiceFactory.CreateReportProgressServiceClient();
                            mDuplex.getDocumentCompleted += new EventHandler<FenraTo.ReportProgressDuplexProxy.getDocumentCompletedEventArgs>(mDuplex_getDocumentCompleted);
                            mDuplex.getDocumentAsync(FileName, ccboOutput.Text, ctxtSpecialMsg.Text + "~" + NSEText, isJobbingBrok, isDeliveryBrok, isDerivativesBrok, isDPCApplied, ccboOutput.Text, Convert.ToString(txtMemo.Text));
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
        /// Shows the error if the role request failed. Otherwise the first returned value,
        /// converted to a boolean, enables or disables the Auto button. An empty or null result
        /// leaves the button as it was.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                AppControls.MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                navCrud.EnableButton(ButtonType.Auto, Convert.ToBoolean(e.Result[0]));
        }

        /// <summary>
        /// Clears the loading flag and passes any error to the shared error handler.
        /// </summary>
        void mDuplex_GeneratePdfCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            IsLoading = false;
            DeCompressor.ErrorHandle(e.Error);
        }

        /// <summary>
        /// Applies one batch of server progress to the status grid. Each status row updates every
        /// grid row whose trimmed client code equals its trimmed client id, for example status "C1
        /// " updates row "C1". DuplexExpStatus.StatusUpdate is then called once per status row with
        /// the whole grid. The message is "Send Mail Successfully" in Send Mail mode and the PDF
        /// completion text otherwise. Errors, such as a payload that is not a status list, are
        /// logged.
        /// </summary>
        void mDuplex_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            try
            {
                ReportStatusByre enCryptClient = e.ReportStatusn;
                _ReportStatus = (List<ReportStatus>)Serialization.Server.Deserialize(enCryptClient.ClientDetails);
                string data = "PDF File Generation Completed";
                if (ccboOutput != null)
                {
                    if (ccboOutput.Text == "Send Mail")
                        data = "Send Mail Successfully";
                }
                foreach (var item in _ReportStatus)
                {
                    if (mlist != null)
                    {
                        mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientID.Trim()).ToList().Select(Y => Y).ToList()
                            .ForEach(Z => { Z.CSENDSTATUS = item.Status; Z.ErrorDescription = item.ErrorDescription; Z.FILENAME = item.FileName; Z.FILELOCATION = item.FileLocation; Z.TRDATE = item.TRDATE; });
                        DuplexExpStatus.StatusUpdate(mlist, item.Status, data);
                    }
                }
                _ReportStatus = null;
            }
            catch (Exception ex)
            { LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name); }
        }

        /// <summary>
        /// After server generation ends, Send Mail only clears the loading flag. Other modes offer
        /// to download the produced file. Its name is the server result with ".zip" appended, and
        /// it is streamed into the file the user picks. The loading state stays on until
        /// DownloadEngine_DownloadFileCompleted. Declining, an error, or a failed call clears it.
        /// </summary>
        void mDuplex_getDocumentCompleted(object sender, FenraTo.ReportProgressDuplexProxy.getDocumentCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (ccboOutput.Text == "Send Mail")
                {
                    IsLoading = false;
                }
                else
                {
                    AppControls.ErrorWindow.Result Alert = AppControls.MessageHelper.Show("PDF Exported successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);
                    if (Alert == ErrorWindow.Result.Yes)
                    {
                        try
                        {
                            string DownloadFile = e.Result;
                            DownloadEngine = new DownloadEngine();
                            DownloadEngine.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DownloadEngine_DownloadFileCompleted);
                            string SaveFile = e.Result + ".zip";                          
                            fileDialog = new SaveFileDialog();
                            fileDialog.DefaultFileName = SaveFile;
                            if (fileDialog.ShowDialog() == true)
                            {
                                DownloadEngine.fileStream =   fileDialog.OpenFile();                               
                                DownloadEngine.fileDialog = fileDialog;
                              
                                DownloadEngine.DownloadReportFile(SaveFile, fileDialog.FileName);
                                StartLoadingPanel("Downloading Files..");
                            }
                        }
                        catch (Exception ex)
                        {
                            IsLoading = false;
                            AppControls.MessageHelper.Show(ex.Message, "Error");
                        }
                    }
                    else
                        IsLoading = false;
                }
            }
            else
            {
                IsLoading = false;
            }
        }

        /// <summary>
        /// Ends the download's loading state and, once the user confirms, unpacks and opens the
        /// saved file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            IsLoading = false;
            AppControls.ErrorWindow.Result Alert = AppControls.MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
            if (Alert == ErrorWindow.Result.Ok)
            {
                DeCompressor.UnZipFileOpen(DownloadFile);
            }
        }

        /// <summary>
        /// Loads the positional template set into the editors and keeps each template's bytes in a
        /// stream for the variable handlers. Positions 0 to 9 must all exist, and the logo at 8 is
        /// read first so RegisterUriStreamService can serve it. Each Loaded subscription is added
        /// before its LoadDocument call. The CM, UCC and BEN editors are local and not placed in
        /// the layout; only their streams are used later. Finally it shows the editor tab.
        /// </summary>
        void mobj_getDocumentCompleted(object sender, FenraTo.MasterProxy.getDocumentCompletedEventArgs e)
        {
            IsLoading = false;
            mobj.getDocumentCompleted -= new EventHandler<FenraTo.MasterProxy.getDocumentCompletedEventArgs>(mobj_getDocumentCompleted);
            _list = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out _list, true))
                {
                    // A null logo entry leaves imgLogo as it was, so an earlier logo stays in use.
                    if (_list[8].ListItem != null) imgLogo = _list[8].ListItem;

                    byte[] data = _list[0].ListItem;
                    streamLetter = new MemoryStream(data);
                    richLetter.LoadDocument(streamLetter, DocumentFormat.Doc);

                    data = _list[1].ListItem;
                    streamDetails = new MemoryStream(data);
                    richDetail.Loaded += new RoutedEventHandler(richLetter_Loaded);
                    richDetail.LoadDocument(streamDetails, DocumentFormat.Doc);

                    data = _list[2].ListItem;
                    streamDPDetails = new MemoryStream(data);
                    this.richDpDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richDpDetail.LoadDocument(streamDPDetails, DocumentFormat.Doc);

                    data = _list[3].ListItem;
                    streamJobDetails = new MemoryStream(data);
                    this.richJobDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richJobDetail.LoadDocument(streamJobDetails, DocumentFormat.Doc);

                    data = _list[4].ListItem;
                    streamDelDetails = new MemoryStream(data);
                    this.richDelDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richDelDetail.LoadDocument(streamDelDetails, DocumentFormat.Doc);

                    data = _list[5].ListItem;
                    streamDerivDetails = new MemoryStream(data);
                    this.richDerivDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richDerivDetail.LoadDocument(streamDerivDetails, DocumentFormat.Doc);

                    RichEditControl richCMDetail= new RichEditControl();
                    data = _list[6].ListItem;
                    streamCMDetails = new MemoryStream(data);
                    richCMDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richCMDetail.LoadDocument(streamCMDetails, DocumentFormat.Doc);

                    RichEditControl richUCCDetail= new RichEditControl();
                    data = _list[7].ListItem;
                    streamUCCDetails = new MemoryStream(data);
                    richUCCDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richUCCDetail.LoadDocument(streamUCCDetails, DocumentFormat.Doc);

                    RichEditControl richBenDetail= new RichEditControl();
                    data = _list[9].ListItem;
                    streamBENDetails = new MemoryStream(data);
                    richBenDetail.Loaded += new RoutedEventHandler(this.richLetter_Loaded);
                    richBenDetail.LoadDocument(streamBENDetails, DocumentFormat.Doc);
                    

                    #region Register URI Stream Service (To get Image for Mail Merge)

                    // Images that the letter requests by URI during the merge are resolved through
                    // the logo provider.
                    RegisterUriStreamService(richLetter);

                    #endregion

                    tabControl.SelectedIndex = 1;
                }
            }
        }

        /// <summary>
        /// Registers a provider that answers every URI request on the given editor with the logo
        /// bytes. A missing service is caught and logged.
        /// </summary>
        private void RegisterUriStreamService(RichEditControl richEditControl)
        {
            try
            {
                DevExpress.Office.Services.IUriStreamService uriStreamService = richEditControl.GetService<DevExpress.Office.Services.IUriStreamService>();
                uriStreamService.RegisterProvider(new GetLogoForMailMerge(imgLogo));
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// "Window Preview" unpacks the returned XML and opens the report with the financial year,
        /// file name and firm name parameters. The other three modes send the zip to PrintFactory
        /// with a mode number: "File" gives 2, "Printer" gives 1 and "Dos Preview" gives 4.
        /// </summary>
        void mReport_OpeningLetterDosFileCompleted(object sender, OpeningLetterDosFileCompletedEventArgs e)
        {
            if (ccboOutput.Text == "Window Preview")
            {
                DeCompressor.UnZipFile(e.Result, ".xml", false);
                AccountOpeningLetterRPT ReportGeneral = new AccountOpeningLetterRPT();
                ReportGeneral.Parameters["lcFinancialYear"].Value = CurrentCompany.FinancialYear;
                ReportGeneral.Parameters["FileName"].Value = FileName;
                ReportGeneral.Parameters["FirmName"].Value = CurrentCompany.Telnofen;
                new ReportModel(ReportGeneral, this, null);
            }
            else if (ccboOutput.Text == "Dos Preview" || ccboOutput.Text == "File" || ccboOutput.Text == "Printer")
            {
                int PrintOption = ccboOutput.Text == "File" ? 2 : ccboOutput.Text == "Printer" ? 1 : 4;
                PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PrintOption);
            }
        }

        #endregion

        #endregion

        #region Dispose Method

        /// <summary>
        /// Detaches the variable handlers and service completion handlers, aborts each live service
        /// client, and releases data, streams and named layout elements. After this the control
        /// cannot be used again; dsTabCtrl_SelectionChanged returns early because dataTabCtrl is
        /// null.
        /// </summary>
        public void Dispose()
        {
            mlist = null;
            lstEmailLogGrid = null;
            lstShortcutInfo = null;
            _listOpeningLetter = null;
            _listBankDetails = null;
            _listDPDetails = null; 

            query = null;
            products = null;

            _listContainer = _listmContainer = null;

            _listExchanges = null;
            _listBookType = null;

            _listOpeningLetter1 = null;

            _ReportStatus = null;

            _list = null;

            imgLogo = null;

            resultingRichEditControl.CalculateDocumentVariable -= resultingRichEditControl_CalculateDocumentVariable;

            result.CalculateDocumentVariable -= richCMDetail_CalculateDocumentVariable;
            result1.CalculateDocumentVariable -= richCMDetail_CalculateDocumentVariable;

            result.CalculateDocumentVariable -= richBenDetail_CalculateDocumentVariable;
            result1.CalculateDocumentVariable -= richBenDetail_CalculateDocumentVariable;

            richDpDetail.CalculateDocumentVariable -= richDpDetail_CalculateDocumentVariable;
            richJobDetail.CalculateDocumentVariable -= richJobDetail_CalculateDocumentVariable;
            richDelDetail.CalculateDocumentVariable -= richDelDetail_CalculateDocumentVariable;
            richDerivDetail.CalculateDocumentVariable -= richDerivDetail_CalculateDocumentVariable;
            richDetail.CalculateDocumentVariable -= richDetail_CalculateDocumentVariable;
                       
            frmSearch = null;
            generateCol = null;
            chkEntire = null;
            nAplhabetical = null;
            dsTabBenTransfer = null;
            dsLetter = null;
            result = null;
            result1 = null;
            DownloadEngine = null;
            fileDialog = null;
            streamDerivDetails = streamDelDetails = streamJobDetails = streamDPDetails = streamDetails = streamLetter = null;

            Filter = null;
            SearchButtonName = null;
            FileName = null;

            JobbingBookType = null;
            DeliveryBookType = null;
            DerivativeBookType = null;
            JobbingExchange = null;
            DeliveryExchange = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;

            if (qobj != null)
            {
                // Abort closes the WCF channel at once without waiting for pending calls, and the
                // completion handler is detached afterwards.
                qobj.Abort();
                qobj.getBrokergeDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getBrokergeDetailsCompletedEventArgs>(qobj_getBrokergeDetailsCompleted);
                qobj = null;
            }

            if (mReport != null)
            {
                mReport.Abort();
                mReport.OpeningLetterCompleted -= new EventHandler<OpeningLetterCompletedEventArgs>(mReport_OpeningLetterCompleted);
                mReport.OpeningLetterDosFileCompleted -= new EventHandler<OpeningLetterDosFileCompletedEventArgs>(mReport_OpeningLetterDosFileCompleted);
                mReport = null;
            }

            if (mDuplex != null)
            {
                mDuplex.Abort();
                mDuplex.GeneratePdfCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mDuplex_GeneratePdfCompleted);
                mDuplex.getDocumentCompleted -= new EventHandler<FenraTo.ReportProgressDuplexProxy.getDocumentCompletedEventArgs>(mDuplex_getDocumentCompleted);
                mDuplex = null;
            }

            if (mobj != null)
            {
                mobj.Abort();
                mobj.GetClientListTableAccountCompleted -= new EventHandler<GetClientListTableAccountCompletedEventArgs>(mobj_GetClientListTableAccountCompleted);
                mobj.getDocumentCompleted -= new EventHandler<FenraTo.MasterProxy.getDocumentCompletedEventArgs>(mobj_getDocumentCompleted);
                mobj = null;
            }

            // Item sources are cleared before the combo references are dropped, so the lists are
            // no longer bound to the combos.
            ccboOutput.ItemsSource = ccboDeliveryBookType.ItemsSource = ccboDeliveryExchange.ItemsSource = ccboDerivativesBookType.ItemsSource = ccboDerivativesExchange.ItemsSource = ccboJobbingBookType.ItemsSource = ccboJobbingExchange.ItemsSource = ccboNSDLCDSLDepo.ItemsSource = null;
            ccboOutput = null;
            ccboDeliveryBookType = ccboDeliveryExchange = ccboDerivativesBookType = ccboDerivativesExchange = ccboJobbingBookType = ccboJobbingExchange = ccboNSDLCDSLDepo = null;

            Resources = null;
            layoutMain = null;
            DataContext = null;
            Content = null;
            tabControl = null;
            TabSelection = null;
            lytRepSlctn = null;
            ctxtFileName = null;
            spnNosCopy = null;
            dtStartCreationDate = null;
            dtEndCreationDate = null;
            ctxtClientCode = null;
            btnClientCodeFrom = null;
            ctxtAccountNameFrom = null;
            btnClientNameFrom = null;
            ctxtAccountNameTo = null;
            btnClientNameTo = null;
            chkFilterSelection = null;
            chkDepositoryParti = null;
            ctxtSpecialMsg = null;
            navCrud = null;
            barManager2 = null;
            biEditPaste = null;
            biEditCut = null;
            biEditCopy = null;
            biEditPasteSpecial = null;
            biFont = null;
            biFormatFontName = null;
            biFormatFontSize = null;
            biFontSize = null;
            biFormatIncreaseFontSize = null;
            biFormatDecreaseFontSize = null;
            biClearFormatting = null;
            biFormatClearFormatting = null;
            biFontShape = null;
            biFormatFontBold = null;
            biFormatFontItalic = null;
            biFormatFontUnderline = null;
            biFormatFontDoubleUnderline = null;
            biFormatFontStrikeout = null;
            biFormatFontDoubleStrikeout = null;
            biFormatFontSuperscript = null;
            biFormatFontSubscript = null;
            biEditChangeCase = null;
            biEditMakeUpperCase = null;
            biEditMakeLowerCase = null;
            biEditToggleCase = null;
            biFontColor = null;
            biFormatFontBackColor = null;
            biFormatFontForeColor = null;
            biNumberingList = null;
            biFormatBulletedList = null;
            biFormatNumberingList = null;
            biFormatMultilevelList = null;
            biParagraphIndent = null;
            biFormatDecreaseIndent = null;
            biFormatIncreaseIndent = null;
            biShowWhitespace = null;
            biViewShowWhitespace = null;
            biParagraphAlignment = null;
            biFormatParagraphAlignLeft = null;
            biFormatParagraphAlignCenter = null;
            biFormatParagraphAlignRight = null;
            biFormatParagraphAlignJustify = null;
            biLineSpacing = null;
            biFormatParagraphLineSpacing = null;
            biFormatParagraphLineSpacingSingle = null;
            biFormatParagraphLineSpacingSesquialteral = null;
            biFormatParagraphLineSpacingDouble = null;
            biFormatParagraphLineSpacingCustomize = null;
            biFormatParagraphAddSpacingBefore = null;
            biFormatParagraphRemoveSpacingBefore = null;
            biFormatParagraphAddSpacingAfter = null;
            biFormatParagraphRemoveSpacingAfter = null;
            biFormatParagraphBackColor = null;
            biParagraph = null;
            biGalleryStyle = null;
            biEditFind = null;
            biEditReplace = null;
            biFileNew = null;
            biFileOpen = null;
            biFileSaveAs = null;
            biFilePrint = null;
            biFilePrintPreview = null;
            biFileBrowserPrint = null;
            biFileBrowserPrintPreview = null;
            biEditUndo = null;
            biEditRedo = null;
            biMailMergeInsertFieldPlaceholder = null;
            biMailMergeViewMergedData = null;
            biMailMergeShowAllFieldCodes = null;
            biMailMergeShowAllFieldResults = null;
            biMailMergeFirstDataRecord = null;
            biMailMergePreviousDataRecord = null;
            biMailMergeNextDataRecord = null;
            biMailMergeLastDataRecord = null;
            biPictureShapeFillColor = null;
            biPictureShapeOutlineColor = null;
            biPictureWrapText = null;
            biPictureWrapTextSquare = null;
            biPictureWrapTextTight = null;
            biPictureWrapTextThrough = null;
            biPictureWrapTextTopAndBottom = null;
            biPictureWrapTextBehind = null;
            biPictureWrapTextInFrontOf = null;
            biPicturePosition = null;
            biPictureTopLeftAlignment = null;
            biPictureTopCenterAlignment = null;
            biPictureTopRightAlignment = null;
            biPictureMiddleLeftAlignment = null;
            biPictureMiddleCenterAlignment = null;
            biPictureMiddleRightAlignment = null;
            biPictureBottomLeftAlignment = null;
            biPictureBottomCenterAlignment = null;
            biPictureBottomRightAlignment = null;
            biPictureBringForwardPlaceholder = null;
            biPictureBringForward = null;
            biPictureBringToFront = null;
            biPictureBringInFrontOfText = null;
            biPictureSendBackwardPlaceholder = null;
            biPictureSendBackward = null;
            biPictureSendToBack = null;
            biPictureSendBehindText = null;
            biTableChangeCellsShading = null;
            biTableChangeBorders = null;
            biTableToggleBottomBorder = null;
            biTableToggleTopBorder = null;
            biTableToggleLeftBorder = null;
            biTableToggleRightBorder = null;
            biTableResetAllBorders = null;
            biTableToggleAllBorders = null;
            biTableToggleOutsideBorder = null;
            biTableToggleInsideBorder = null;
            biTableToggleInsideHorizontalBorder = null;
            biTableToggleInsideVerticalBorder = null;
            biTableChangeCellsBorderColor = null;
            biTableSelectElement = null;
            biTableSelectCell = null;
            biTableSelectColumn = null;
            biTableSelectRow = null;
            biTableSelect = null;
            biTableToggleShowGridlines = null;
            biTableProperties = null;
            biTableDeleteElement = null;
            biTableDeleteCell = null;
            biTableDeleteColumn = null;
            biTableDeleteRow = null;
            biTableDelete = null;
            biTableInsertRowAbove = null;
            biTableInsertRowBelow = null;
            biTableInsertColumnToLeft = null;
            biTableInsertColumnToRight = null;
            biTableInsertCells = null;
            biTableMergeCells = null;
            biTableSplitCells = null;
            biTableSplit = null;
            biToggleTableAutoFit = null;
            biToggleTableAutoFitContents = null;
            biToggleTableAutoFitWindow = null;
            biToggleTableFixedColumnWidth = null;
            biTableToggleCellsTopLeftAlignment = null;
            biTableToggleCellsMiddleLeftAlignment = null;
            biTableToggleCellsBottomLeftAlignment = null;
            biTableToggleCellsTopCenterAlignment = null;
            biTableToggleCellsMiddleCenterAlignment = null;
            biTableToggleCellsBottomCenterAlignment = null;
            biTableToggleCellsTopRightAlignment = null;
            biTableToggleCellsMiddleRightAlignment = null;
            biTableToggleCellsBottomRightAlignment = null;
            biTableOptions = null;
            ribbonControl2 = null;
            pageFile = null;
            grpCommon = null;
            grpSaveLayout = null;
            pageHome = null;
            grpClipboard = null;
            grpFont = null;
            grpParagraph = null;
            grpStyles = null;
            grpEditing = null;
            pageMailings = null;
            grpWriteInsertFields = null;
            grpPreviewResults = null;
            pageMailingsForResult = null;
            catPictureTools = null;
            pagePictureToolsFormat = null;
            grpPictureToolsFormatShapeStyles = null;
            grpPictureToolsFormatArrange = null;
            catTableTools = null;
            pageTableToolsDesign = null;
            grpTableToolsDesignTableStyles = null;
            grpTableToolsDesignDrawBorders = null;
            pageTableToolsLayout = null;
            grpTableToolsLayoutTable = null;
            grpTableToolsLayoutRowsColumns = null;
            grpTableToolsLayoutMerge = null;
            grpTableToolsLayoutCellSize = null;
            grpTableToolsLayoutAlignment = null;
            SearchPanel = null;
            transGrid = null;
            imgchart = null;
            rotateImg = null;
            imgMagni = null;
            grSearchPanel = null;
            gcClientCode = null;
            gcClientName = null;
            gcBranchCode = null;
            gcFamilyCode = null;
            gcSubGroup = null;
            gcTermCode = null;
            gcSubFamily = null;
            gcDealerCode = null;
            gcTeamLeader = null;
            gcIntroducerCode = null;
            gcRelationshipCode = null;
            grViewSearchPanel = null;
            dataTabCtrl = null;
            dxTabLetter = null;
            richLetter = null;
            dxTabDetails = null;
            richDetail = null;
            dxTabDpDetails = null;
            richDpDetail = null;
            dxTabJobDetails = null;
            richJobDetail = null;
            dxTabDelDetails = null;
            richDelDetail = null;
            dxTabDerivDetails = null;
            richDerivDetail = null;
            resultingDocumentTabItem = null;
            resultingRichEditControl = null;
            richEditControlProvider = null;
            ExportDetailTabItem = null;
            DuplexExpStatus = null;
        }
        #endregion

        public string GetTitle() { return "Account Opening Letter"; }

        /// <summary>
        /// Focus goes to the output mode combo, which decides every later branch; this becomes null
        /// after Dispose.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl { get { return ccboOutput; } }

        /// <summary>
        /// Serves the mail merge logo: GetStream ignores the requested URI and returns a new
        /// MemoryStream over the stored bytes on every call, or null when the stored object is not
        /// a byte array.
        /// </summary>
        public class GetLogoForMailMerge : DevExpress.Office.Services.IUriStreamProvider
        {
            object dsImage;
            public GetLogoForMailMerge(object ds)
            {
                dsImage = ds;
            }

            public Stream GetStream(string imgString)
            {

                byte[] rtfBytes = dsImage as byte[];
                if (rtfBytes == null)
                    return null;
                Stream streamImage = new MemoryStream(rtfBytes); return streamImage;
            }
        }
    }
}
