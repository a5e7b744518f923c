/*
 * Collects options for a margin status declaration report on a DevExpress WPF screen, checks them,
 * and sends them to several WCF service clients, then previews, prints, saves or mails what comes
 * back. The navigation bar callbacks wired in ButtonFuncCall start every flow. OK and WhatsApp go
 * through GetData, then either to Marginexcircall and LoadReportPreview or, for Email, PDF and
 * Digital, through the chained calls in PDFGeneration on the duplex client. Export runs the CSV
 * export, and Save and Settings serialize screen state, compress it and upload it before the
 * layout service stores it. Fields such as WhatsAppCall, ZipFileName, mlist and _benoperation
 * carry state from a request to its completion handler, and Dispose detaches the named handlers
 * and releases the clients and controls.
 */
using System;
using System.IO;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows;
using System.Xml.Linq;
using System.Windows.Input;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Windows.Markup;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using System.Globalization;
using Microsoft.Win32;
using AppControls;
using System.Windows.Threading;
using System.Reflection;
using Model;
using MargDecl = Model.GetMarRiskMonitor;
using FenraTo.AddonProxy;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.DayToDayProxy;
using FenraTo.ReportDataProxy;
using FenraTo.DuplexProxy;
using FenraTo.CustomControl;
using tblld = Model.tblld;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Editors.Validation.Native;
using AppControls.Helpers;
using DevExpress.Data.Extensions;
using DevExpress.Utils.Extensions;

using DevExpress.Xpf.Printing;
using Xceed.Wpf.Toolkit;
using System.Windows.Media.Effects;
namespace FenraTo
{
    public partial class MarginStatusDeclaration : BaseControl, IBaseControl
    {
        /// <summary>
        /// Cached application object. GetData and BasicButtons_ExportClick read its gcStartdate and
        /// gcEnddate strings, in dd/MM/yyyy form, to bound the selected dates. Dispose sets it to
        /// null, so no date check can run after disposal.
        /// </summary>
        private App app = (App)Application.Current;
        Boolean gcClose = false;
        /// <summary>
        /// Rows behind the send-output combo. The index comments in the constructor show their
        /// positions, but every branch in this class compares the Str1 text, not the index.
        /// Renaming an entry therefore changes which path IsReadOnlyControls, LoadReportPreview and
        /// BasicButtons_OkClick take.
        /// </summary>
        private List<tblld> lstSlctOutput = new List<tblld>();
        private ListContainerObj lstMarginStatusRptSrch = new ListContainerObj();
        /// <summary>
        /// Service client fields. Each is reassigned from ServiceFactory just before a call, so a
        /// field only holds the client of the latest request. Dispose detaches the named handlers
        /// from whatever client each field holds at that moment and aborts it.
        /// </summary>
        AddonProxy.AddonServiceClient mOptionHistory = null;
        FenraTo.MainReportProxy.MainReportsServiceClient _MainReportProxy = null;
        FenraTo.MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        FenraTo.DayToDayProxy.DayToDayServiceClient _DayToDayProxy = null;
        FenraTo.DuplexProxy.DuplexServiceClient _Duplex = null;
        /// <summary>
        /// Preview tab counter. mClient_MarginexcircallCompleted resets it to 0 and adds one per
        /// returned XML file, so the tabs opened by LoadReportPreview are titled "Margin Status-1",
        /// "Margin Status-2" and so on within one run.
        /// </summary>
        Int32 _RptTabCntr = 0;

        /// <summary>
        /// One client search window shared by the From, To and UDS pick buttons. Closed and
        /// SearchDone are attached once in the constructor. RadioButtonChecked is attached on every
        /// LoadUDSWindow call and removed in lo_UdsWnd_SearchDone after a completed pick.
        /// </summary>
        private LDSearchWindow lo_UdsWnd = new LDSearchWindow();

        /// <summary>
        /// Gate for the UI handlers. FloatingWindow_Loaded sets it. Until then the send-output,
        /// checkbox and range handlers and the OK and Export actions do nothing, so the values
        /// assigned in the constructor do not rerun the control-state cascade or start requests.
        /// </summary>
        Boolean _IsPageLoaded = false;
        /// <summary>
        /// Filter text assembled by GetClientData and passed to FillData as the client filter for
        /// the search window's list request.
        /// </summary>
        String _grdString = string.Empty;
        /// <summary>
        /// Account filter fragment shared between lo_UdsWnd_RadioButtonChecked, which sets it per
        /// first-letter button, and GetClientData, which reads it or rebuilds it in Report mode.
        /// GetData and DigitalDatFileGeneration declare locals with the same name, and those locals
        /// hide this field.
        /// </summary>
        String tcMainstring = "";
        String OptionName = string.Empty;
        /// <summary>
        /// Table prefix used when GetClientData builds the account-name range condition in Report
        /// mode, for example "and SAUDA.FIBSACCT &gt;='...'".
        /// </summary>
        String OraTableName = "SAUDA";
        String lcPreviousUDS = string.Empty;
        DateTime ldLastDate;
        Uploader objUploader;
        /// <summary>
        /// Set by the OK and WhatsApp callbacks just before BasicButtons_OkClick. It is read again
        /// much later by completion handlers. When true, LoadReportPreview skips the mail call, the
        /// PDF completions skip the zip downloads, and PDFGeneration forwards it to the duplex
        /// service.
        /// </summary>
        Boolean WhatsAppCall = false;
        List<DuplexStatus> DupStatus = new List<DuplexStatus>();
        /// <summary>
        /// Rows shown in the PDF and email status grid. PDFGeneration fills them with status
        /// "Pending", and loWebSrv_PdfStatusReceived updates the matching rows in place by trimmed
        /// client code.
        /// </summary>
        private List<EmailLogGrid> mlist
        {
            get { return oat; }
            set { oat = value; }
        }
        FenraTo.ReportDataProxy.MyServiceClient mDos = null;
        /// <summary>
        /// Counter and FileExt are reset in BasicButtons_OkClick before an entire-account Email,
        /// PDF or Digital run, with FileExt receiving a fresh GUID string.
        /// </summary>
        short Counter = 0;
        String FileExt = string.Empty;
        /// <summary>
        /// Names returned by the mail and PDF services. DigitalDatFileGeneration reads element 0,
        /// so the list must hold at least one entry before that call. BasicButtons_OkClick and
        /// mClient_MarginexcircallPDFCompleted make sure it does.
        /// </summary>
        List<string> ZipFileName = new List<string>();
        /// <summary>
        /// Default download location. IsReadOnlyControls shows it in the file-name box, relabelled
        /// "Location", whenever Digital or DigitalFile is selected. PDFGeneration and
        /// DigitalDatFileGeneration then pass that box's text to the services.
        /// </summary>
        String DigDownLocation = @"d:\ldoutput\";
        private List<GetOutputFormat> loOutputFormat = new List<GetOutputFormat>();
        private List<GetNamingConvention> loNamingConvention = new List<GetNamingConvention>();
        /// <summary>
        /// Single-property row for the naming-convention combo. The constructor binds ValueMember
        /// and DisplayMember to the NAMINGCONVENTION name, so renaming the property breaks that
        /// binding.
        /// </summary>
        public class GetNamingConvention
        {
            public string NAMINGCONVENTION { get; set; }
        }
        private List<GetExchangeSelection> loExchangeSelection = new List<GetExchangeSelection>();
        /// <summary>
        /// Settings object for the Settings tab. CommandSaveSetting fills and serializes it.
        /// _DayToDayProxy_bentoclientDetailsCompleted replaces it with the deserialized copy from
        /// the server, and AssignSetting copies it into the controls.
        /// </summary>
        private Model.benoperation _benoperation = new Model.benoperation();

        /// <summary>
        /// Column builder for the search window. UDSGridColumnGenerator hands it the pipe-separated
        /// specs and the window's GridControl.
        /// </summary>
        private AppControls.SearchBox _SearchGrid = new AppControls.SearchBox();
        /// <summary>
        /// Pipe-separated column specs for the search grid. Each string must hold the same number
        /// of fields in the same position order, one field per column. For example, the UDS set has
        /// eight entries in every string.
        /// </summary>
        String lcFieldHeader = string.Empty, lcFieldName = string.Empty, lnColumnWidth = string.Empty, lcDataType = string.Empty, lcColumnVisible = string.Empty, lcColumnSummary = string.Empty;
        /// <summary>
        /// Report values written by LoadReportPreview and EntirePdf. PDFGeneration declares locals
        /// with the same names, so its values never reach these fields.
        /// </summary>
        String ReportName = string.Empty; String lcOutputFormat = string.Empty; String tcTelnoFen = string.Empty; String tcOfficeAddress = string.Empty; String tcTeleFaxNo = string.Empty; String tcWebsite = string.Empty;
        String tcEmailId = string.Empty; String tcDealingOfficeAddress = string.Empty; String tcPlace = string.Empty; String tcReportName = string.Empty;
        String tcRptNameStr = string.Empty; string lcNamingConvention = string.Empty; List<string> lstFileName = new List<string>();
        private List<Model.EmailLogGrid> oat;

        /// <summary>
        /// Downloader for the entire-PDF zip. mDos_MarginDeclEntirePDFCompleted gives it the opened
        /// stream and the dialog. DownloadEngine_DownloadFileCompleted finishes the flow and then
        /// unzips and opens the file.
        /// </summary>
        DownloadEngine DownloadEngine = new DownloadEngine();
        /// <summary>
        /// Save dialog shared by several completion handlers. Each handler sets the extension,
        /// filter, default name and filter index again before showing it, because the previous
        /// run's values remain on the object.
        /// </summary>
        private SaveFileDialog objSFD = new SaveFileDialog();

        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Reader and stream used only while Import walks the chosen CSV file. Import sets both to
        /// null when it finishes.
        /// </summary>
        StreamReader strm = null;
        Stream fileStream = null;
        String lcUDSValues = string.Empty;
        /// <summary>
        /// File dialog for Import. Import replaces it with a new instance after each run, so the
        /// next import starts with default dialog state.
        /// </summary>
        OpenFileDialog diag = new OpenFileDialog();
        /// <summary>
        /// Selection-criteria rows. Their positions matter because FillCombo preselects entries by
        /// index (3, 4, 7, 9, 14 and sometimes 11), so inserting an entry shifts every default.
        /// </summary>
        private List<MargDecl> SelCri = new List<MargDecl>();
        SaveFileDialog fileDialog = new SaveFileDialog();
        /// <summary>
        /// Status rows built from the client list in PDFGeneration. The same list object is also
        /// assigned to mlist.
        /// </summary>
        List<EmailLogGrid> lstEmailLogGrid = new List<EmailLogGrid>();

/// <summary>
/// Order matters in the constructor. InitializeComponent must run before any control is touched,
/// and the combos get their items before IsReadOnlyControls reads ccboSendOutput.SelectedItem.
/// FillCombo comes last because it starts the request for saved settings, and the reply overwrites
/// the defaults set here.
/// </summary>
public MarginStatusDeclaration()
        {
            base.AllowMultipleInstance = false;
            InitializeComponent();
            _CurrActionControl = navCrud;
            ShortCutBind();
            navCrud.ShowSettings = true;
            ButtonFuncCall();
            // Default file name. IsReadOnlyControls and ctxtFileName_LostFocus restore the same
            // text, so the three places must be changed together.
            ctxtFileName.Text = "MARCALL";
            // The range/UDS chooser raises its own event type. The handler reruns the
            // control-state cascade and clears the inputs once the page is loaded.
            chkRangeUDS.SelectedIndexChangedHandler += new CheckboxRangeUDS.RangeUDSChangedEventHandler(chkRangeUDS_SelectedIndexChangedHandler);
            lo_UdsWnd.Closed += lo_UdsWnd_Closed;
            lo_UdsWnd.SearchDone += lo_UdsWnd_SearchDone;

            // The output format's display text ("Summary Format" or "Detailed Format") is sent to
            // the report, mail and PDF paths as-is, so these strings are values the services
            // receive, not only labels.
            loOutputFormat.Add(new GetOutputFormat { OUTPUTFORMAT = "Summary Format" });
            loOutputFormat.Add(new GetOutputFormat { OUTPUTFORMAT = "Detailed Format" });
            ccboOutputFormat.ItemsSource = loOutputFormat;
            ccboOutputFormat.ValueMember = "OUTPUTFORMAT";
            ccboOutputFormat.DisplayMember = "OUTPUTFORMAT";
            ccboOutputFormat.SelectedIndex = 0;

            // The naming convention's display text is passed to PDFGeneration,
            // DigitalDatFileGeneration and the mail path, where it selects how generated files are
            // named.
            loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Ft" });
            loNamingConvention.Add(new GetNamingConvention { NAMINGCONVENTION = "Ld" });
            ccboNamingConvention.ItemsSource = loNamingConvention;
            ccboNamingConvention.ValueMember = "NAMINGCONVENTION";
            ccboNamingConvention.DisplayMember = "NAMINGCONVENTION";
            ccboNamingConvention.SelectedIndex = 0;

            // Exchange codes. GetData sends the combo's text as the exchange type, or an empty
            // string when the entire-exchange box is checked.
            loExchangeSelection.Add(new GetExchangeSelection { EXCHANGESELECTION = "B" });
            loExchangeSelection.Add(new GetExchangeSelection { EXCHANGESELECTION = "N" });
            loExchangeSelection.Add(new GetExchangeSelection { EXCHANGESELECTION = "U" });
            loExchangeSelection.Add(new GetExchangeSelection { EXCHANGESELECTION = "MC" });
            ccboExchangeSelection.ItemsSource = loExchangeSelection;
            ccboExchangeSelection.ValueMember = "EXCHANGESELECTION";
            ccboExchangeSelection.DisplayMember = "EXCHANGESELECTION";
            ccboExchangeSelection.SelectedIndex = 0;

            // Send-output choices. The default is index 2, "Preview", which falls to the
            // report-viewer branch of LoadReportPreview. It is set again at the end of the
            // constructor after the criteria and segment lists are built.
            lstSlctOutput.Add(new tblld { Str1 = "Printer" }); //0
            lstSlctOutput.Add(new tblld { Str1 = "File" });  // 1
            lstSlctOutput.Add(new tblld { Str1 = "Preview" }); //2
            lstSlctOutput.Add(new tblld { Str1 = "Digital" }); //3
            lstSlctOutput.Add(new tblld { Str1 = "DigitalFile" }); //4
            lstSlctOutput.Add(new tblld { Str1 = "Email" });   //5
            lstSlctOutput.Add(new tblld { Str1 = "PDF" });   //6
            lstSlctOutput.Add(new tblld { Str1 = "Dos Preview" });   //7
            lstSlctOutput.Add(new tblld { Str1 = "Entire PDF" }); //8
            // DisplayMember and ValueMember are assigned after ItemsSource and SelectedIndex here,
            // while the other combos set them before the index. All of them use the Str1 text.
            ccboSendOutput.ItemsSource = lstSlctOutput;
            ccboSendOutput.SelectedIndex = 2;
            ccboSendOutput.DisplayMember = "Str1";
            ccboSendOutput.ValueMember = "Str1";
            // Segment choices. GetData, FillData, PDFGeneration and DigitalDatFileGeneration send
            // cmbMargin.SelectedIndex, not the text, so list order is the code the services
            // receive: All Segment is 0, Cash Segment is 1, and so on up to DEBT Segment at 6.
            List<PledgeUnpledgeSC> GetMarMonitorSegment = new List<PledgeUnpledgeSC>
            { 
               new PledgeUnpledgeSC {CDPCODE = "All Segment"},
               new PledgeUnpledgeSC {CDPCODE = "Cash Segment"},
               new PledgeUnpledgeSC {CDPCODE = "Derivatives Segment"},
               new PledgeUnpledgeSC {CDPCODE = "Currency Segment"},
               new PledgeUnpledgeSC {CDPCODE = "SLB Segment"},
               new PledgeUnpledgeSC {CDPCODE = "Commodity Segment"},
               new PledgeUnpledgeSC {CDPCODE = "DEBT Segment"}
            };
            cmbMargin.ItemsSource = GetMarMonitorSegment;
            cmbMargin.ValueMember = "CDPCODE";
            cmbMargin.DisplayMember = "CDPCODE";
            cmbMargin.SelectedIndex = 0;
            // Traced with Preview selected: the "Printing" name enters the first block, which
            // enables the date and combo controls and checks and locks the entire-account box.
            // Because Str1 is not Printer, the next block unlocks that box again. Entire account
            // stays checked, which forces alphabetical selection on and disables the range, UDS
            // and name boxes, and the file name becomes "MARCALL".
            IsReadOnlyControls(true, "Printing");
            ccboSendOutput.SelectedIndex = 2;
            // The focus call is queued on the dispatcher rather than run now, so it happens after
            // the constructor returns and the control has been set up, instead of while the visual
            // tree is still being built.
            Dispatcher.BeginInvoke(() =>
            {
                ccboSendOutput.Focus();
            }
            );
            // Fills the criteria list, sets the default dates and asks the server for the saved
            // settings. The asynchronous reply may later replace those dates and criteria through
            // AssignSetting.
            FillCombo();
        }
        /// <summary>
        /// Copies the saved settings into the controls. When DisableCtrl is true, the date pickers,
        /// copies, file name, send output, naming, format, special message and page skip are
        /// disabled and the criteria become read-only. The transaction date picker is not in that
        /// list, so it stays editable. DateSetting is the pipe string CommandSaveSetting writes:
        /// field 0 is the transaction date, followed by ben-to-pool, market, VaR, T+1, T+1 receipt
        /// and ben-to-pool end, each in dd/MM/yyyy.
        /// </summary>
        private void AssignSetting()
        {
            cboSelectionCriteria.Text = _benoperation.tcselection;
            chkEntireAc.IsChecked = _benoperation.tchkEntireAc;
            chkPageSkip.IsChecked = _benoperation.tchkPageSkip;
            ctxtSpecialMessage.Text = _benoperation.tctxtSpecialMessage;
            ccboOutputFormat.Text = _benoperation.ccboOutputFormat;
            ccboNamingConvention.Text = _benoperation.ccboNamingConvention;
            // Chained assignment gives every listed control the same IsEnabled value, the inverse
            // of DisableCtrl.
            dtpVarDate.IsEnabled = dtpBenToPoolendDate.IsEnabled = dtpMarketDate.IsEnabled = dtpT1RecptDate.IsEnabled =
            dtpBenToPoolDate.IsEnabled = dtpT1Date.IsEnabled = ntxtNoOfCopies.IsEnabled = ctxtFileName.IsEnabled
            = ccboSendOutput.IsEnabled = ccboNamingConvention.IsEnabled = ccboOutputFormat.IsEnabled
            = ctxtSpecialMessage.IsEnabled = chkPageSkip.IsEnabled = !_benoperation.DisableCtrl;
            cboSelectionCriteria.IsReadOnly = _benoperation.DisableCtrl;
            // Only a non-blank setting containing '|' is split. Older or empty settings leave the
            // default dates from FillCombo in place. Field 0, the transaction date, is
            // deliberately not restored.
            if (!string.IsNullOrWhiteSpace(_benoperation.DateSetting) && _benoperation.DateSetting.Contains("|"))
            {
                string[] _loDatesetting = _benoperation.DateSetting.Split('|');
                if (_loDatesetting.Length >= 6)
                {
                    dtpBenToPoolDate.DateTime = DateTime.ParseExact(_loDatesetting[1], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpMarketDate.DateTime = DateTime.ParseExact(_loDatesetting[2], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpVarDate.DateTime = DateTime.ParseExact(_loDatesetting[3], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpT1Date.DateTime = DateTime.ParseExact(_loDatesetting[4], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpT1RecptDate.DateTime = DateTime.ParseExact(_loDatesetting[5], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    dtpBenToPoolendDate.DateTime = DateTime.ParseExact(_loDatesetting[6], "dd/MM/yyyy", new CultureInfo("en-GB"));
                }
            }
        }
        /// <summary>
        /// Wires the navigation bar actions. Each callback returns true to the bar. OK and WhatsApp
        /// share BasicButtons_OkClick and differ only in WhatsAppCall, which must be set first
        /// because later completion handlers read it long after this call returns. Save is bound
        /// directly to CommandSave, which already returns bool.
        /// </summary>
        private void ButtonFuncCall()
        {
            navCrud.ShowWhatsApp = true;
            navCrud.OkFunc = () =>
            {
                WhatsAppCall = false;
                BasicButtons_OkClick();
                return true;
            };
            navCrud.WhatsAppFunc = () =>
            {
                WhatsAppCall = true;
                BasicButtons_OkClick();
                return true;
            };
            navCrud.ExportFunc = () =>
            {
                BasicButtons_ExportClick();
                return true;
            };
            navCrud.BrowseFunc = () =>
            {
                BrowseEmailDtls();
                return true;
            };
            navCrud.ImportFunc = () =>
            {
                Import();
                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            navCrud.SaveFunc = CommandSave;
            navCrud.SettingsFunc = () =>
            {
                CommandSaveSetting();
                return true;
            };
        }
        /// <summary>
        /// Yes serializes the Settings tab and uploads it. No deletes the stored default setting
        /// for this screen, and Cancel does nothing. The method returns true in every case, so the
        /// bar never treats it as failed.
        /// </summary>
        private bool CommandSaveSetting()
        {
            ErrorWindow.Result result = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel);
            if (result == ErrorWindow.Result.Yes)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                // Logs the action with the same menu name and numeric code used by the other
                // actions of this screen. Only the description text differs between them.
                mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Status Declaration - Save Settings Click", 1541);
                base.IsLoading = true;
                _benoperation.tchkEntireAc = chkEntireAc.IsChecked == true ? true : false;
                _benoperation.tchkPageSkip = chkPageSkip.IsChecked == true ? true : false;
                _benoperation.ccboOutputFormat = ccboOutputFormat.Text;
                _benoperation.ccboNamingConvention = ccboNamingConvention.Text;

                var allItems = (List<GetMarRiskMonitor>)cboSelectionCriteria.ItemsSource;
                System.Collections.IList allValues = cboSelectionCriteria.SelectedItems;
                string lcValues = string.Empty;
                // Joins the selected criteria, each followed by ';'. For example, Hair-Cut Apply
                // and Include POA Stocks selected give "Hair-Cut Apply;Include POA Stocks;", which
                // AssignSetting later assigns back to the combo's Text.
                foreach (var i in allValues)
                    lcValues += ((GetMarRiskMonitor)i).Criteria + ";";
                if (lcValues != "")
                    lcValues = lcValues.Substring(0, lcValues.Length);
                _benoperation.tcselection = lcValues;
                // Each date is read from the picker's display text, widened to a four-digit year
                // by Helper.year4Dig and parsed as dd/MM/yyyy. Text in any other shape throws
                // FormatException, which this method does not catch.
                DateTime uldtT1BusinessDate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime uldtTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime lPledgeDate = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime lPledgeDateEnd = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolendDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime uldtT1ReceiptsDate = DateTime.ParseExact(Helper.year4Dig(dtpT1RecptDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime uldtMarketDate = DateTime.ParseExact(Helper.year4Dig(dtpMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime uldtVarDate = DateTime.ParseExact(Helper.year4Dig(dtpVarDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Field order is transaction, ben-to-pool, market, VaR, T+1, T+1 receipt,
                // ben-to-pool end. AssignSetting and the Date_change branch read indexes 1 to 6 in
                // exactly this order, so the three places must stay aligned.
                string lcDateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}|{6}", Helper.DateTimeFormat(uldtTransactionDate), Helper.DateTimeFormat(lPledgeDate), Helper.DateTimeFormat(uldtMarketDate), Helper.DateTimeFormat(uldtVarDate), Helper.DateTimeFormat(uldtT1BusinessDate), Helper.DateTimeFormat(uldtT1ReceiptsDate), Helper.DateTimeFormat(lPledgeDateEnd.Date));
                _benoperation.DateSetting = lcDateSetting;

                // Settings are stored as report code 1 under "MarginStatusDeclaration", while
                // CommandSave stores report code 2 under a different layout name. Keeping them
                // distinct keeps the two saved records separate.
                Model.LayoutSC LayoutTemplate = new Model.LayoutSC();
                LayoutTemplate.cSoftwaretype = "AS";
                LayoutTemplate.gcUserName = ((App)(System.Windows.Application.Current)).gcUserid;
                LayoutTemplate.NReportCode = 1;
                LayoutTemplate.LayoutName = "MarginStatusDeclaration";
                LayoutTemplate.Status = "S";//Settings tab
                // The settings object is serialized into the template, the whole template is
                // serialized again and then compressed. The result is the byte array handed to the
                // uploader.
                LayoutTemplate.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);
                byte[] LayoutData = ServerSerialization.Client.Serialize(LayoutTemplate);
                byte[] wcfLayoutStream = DeCompressor.GetCompressedByteArray(LayoutData);
                Random RandomNum = new Random();
                // Upload file name: a random number from 1 to 999999 followed by the UTC time of
                // day with ':' and '.' removed, plus ".txt". For example, 4821 at 10:15:30.1234567
                // gives "48211015301234567.txt".
                String FileName = String.Format("{0}{1}", RandomNum.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                // A new uploader is created per save. Both handlers are attached before
                // StartUpload so no event is missed. The completion handler then asks the layout
                // service to store the uploaded file by name.
                objUploader = new Uploader(FileName, wcfLayoutStream);
                objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.StartUpload();
            }
            else if (result == ErrorWindow.Result.No)
            {
                // Answering No removes the stored default setting for this screen rather than
                // saving anything.
                new CommonAsyncMethods().DeleteeDefSetting("MarginStatusDeclaration");
            }
            return true;
        }
        /// <summary>
        /// Saves a layout record of five ASCII strings in fixed order: criteria text, output
        /// format, special message, naming convention and a date string. Dates are stored as day
        /// offsets from the transaction date, not as absolute dates.
        /// </summary>
        private bool CommandSave()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Status Declaration - Save LayOut Grid Click", 1541);
            Model.LayoutSC LayoutTemplate = new Model.LayoutSC();
            LayoutTemplate.cSoftwaretype = "AS";
            LayoutTemplate.gcUserName = ((App)(System.Windows.Application.Current)).gcUserid;
            LayoutTemplate.NReportCode = 2;
            LayoutTemplate.LayoutName = "MarStatDicl";
            LayoutTemplate.Status = "S";//Layout Tab
            DateTime uldtT1BusinessDate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime uldtTransactionDate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lPledgeDate = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime lPledgeDateEnd = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolendDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime uldtT1ReceiptsDate = DateTime.ParseExact(Helper.year4Dig(dtpT1RecptDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime uldtMarketDate = DateTime.ParseExact(Helper.year4Dig(dtpMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime uldtVarDate = DateTime.ParseExact(Helper.year4Dig(dtpVarDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            // Offsets are transaction minus ben-to-pool, market, VaR and T+1, then T+1 receipt
            // minus transaction, and ben-to-pool end minus transaction. For example, transaction
            // 10 June, T+1 9 June, receipt 11 June and the other dates all 10 June give
            // "0|0|0|1|1|0".
            string lcDateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}", (uldtTransactionDate - lPledgeDate).Days, (uldtTransactionDate - uldtMarketDate).Days, (uldtTransactionDate - uldtVarDate).Days, (uldtTransactionDate - uldtT1BusinessDate).Days, (uldtT1ReceiptsDate - uldtTransactionDate).Days, (lPledgeDateEnd - uldtTransactionDate).Days);
            List<ListContainer> objData = new List<ListContainer>();
            // Encoding.ASCII replaces any character outside ASCII with '?', so non-ASCII text in
            // these fields is not stored unchanged.
            objData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(cboSelectionCriteria.Text) });
            objData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ccboOutputFormat.Text) });
            objData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ctxtSpecialMessage.Text) });
            objData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(ccboNamingConvention.Text) });
            objData.Add(new ListContainer { ListItem = System.Text.Encoding.ASCII.GetBytes(lcDateSetting) });
            LayoutTemplate.LayoutStream = ServerSerialization.Client.Serialize(objData);
            byte[] LayoutData = ServerSerialization.Client.Serialize(LayoutTemplate);
            byte[] wcfLayoutStream = DeCompressor.GetCompressedByteArray(LayoutData);
            // IsLoading is raised only after the bytes are built. loSvc1_SaveLayoutGridCompleted
            // lowers it once the layout service answers.
            base.IsLoading = true;
            Random RandomNum = new Random();
            String FileName = String.Format("{0}{1}", RandomNum.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
            objUploader = new Uploader(FileName, wcfLayoutStream);
            objUploader.UploadError += new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
            objUploader.StartUpload();

            return true;
        }

        /// <summary>
        /// Shows the upload error text and detaches this handler from the uploader currently held
        /// in objUploader.
        /// </summary>
        void objUploader_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            MessageHelper.Show(e.Message);
            objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
        }
        /// <summary>
        /// Acts only when the item state's text is "Uploaded". It then detaches itself and asks the
        /// MIS report service to save the layout from the uploaded file's name. For any other state
        /// it stays attached.
        /// </summary>
        void objUploader_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs>(loSvc1_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString(), null);

            }
        }
        /// <summary>
        /// Lowers IsLoading and unhooks the handler from the proxy that raised it. When ErrorHandle
        /// passes e.Error, it shows the service's result text under the "Layout Window" caption.
        /// </summary>
        private void loSvc1_SaveLayoutGridCompleted(object sender, FenraTo.MISReportProxy.SaveLayoutGridCompletedEventArgs e)
        {
            base.IsLoading = false;
            FenraTo.MISReportProxy.MISReportsServiceClient Proxy = (FenraTo.MISReportProxy.MISReportsServiceClient)sender;
            if (Proxy != null) Proxy.SaveLayoutGridCompleted -= loSvc1_SaveLayoutGridCompleted;
            Proxy = null;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                MessageHelper.Show(e.Result, "Layout Window");
            }
        }
        /// <summary>
        /// Needs a transaction date. It shows and focuses the email-details tab, raises IsLoading
        /// and requests the email details for that date. If the date text is blank, it shows a
        /// message and makes no request.
        /// </summary>
        private Boolean BrowseEmailDtls()
        {
            try
            {
                if (!string.IsNullOrWhiteSpace(dtpTranDate.Text))
                {
                    tbEmailDetails.Visibility = Visibility.Visible;
                    tbEmailDetails.Focus();
                    base.IsLoading = true;
                    DateTime fromDateValue = dtpTranDate.DateTime;
                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                    _MainReportProxy.GetMarginEmailDetailsAsync(fromDateValue);
                    _MainReportProxy.GetMarginEmailDetailsCompleted += mClient_GetMarginEmailDetailsCompleted;
                }
                else
                    MessageHelper.Show("Transaction Date Cannot be Left Empty", "", navCrud);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
            return true;
        }
        /// <summary>
        /// Lowers IsLoading. On a valid reply, the first container in the result holds the
        /// serialized list bound to the email-details grid.
        /// </summary>
        private void mClient_GetMarginEmailDetailsCompleted(object sender, FenraTo.MainReportProxy.GetMarginEmailDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            List<ListContainer> _lo_wcfListCont;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out _lo_wcfListCont))
            {

                GrConEmailDtlsPage.ItemsSource = (DeCompressor.Execute<List<getMarginEmailDetails>>(_lo_wcfListCont[0].ListItem, ""));
            }
        }

        /// <summary>
        /// Reads a CSV file and keeps only the first column of each line. For example, lines
        /// "A001,X" and "B002,Y" yield "A001,B002,". lcUDSValues is a field that is not cleared
        /// here, so a second import adds to what the first one collected. Whatever the outcome, the
        /// screen then switches to UDS mode and shows the collected values.
        /// </summary>
        private Boolean Import()
        {
            try
            {
                if (diag != null)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Status Declaration - Import UDS File Click", 1541);
                    diag.Multiselect = false;
                    diag.Filter = "All files (*.*)|*.*";
                    if (diag.ShowDialog() == true)
                    {
                        // Only a ".CSV" extension, in any case, is read. Other files, and
                        // cancelling the dialog, both show the same format message.
                        if (Path.GetExtension(diag.FileName).ToUpper() == ".CSV")
                        {
                            fileStream = diag.OpenFile();
                            strm = new StreamReader(fileStream, false);
                            string StrLine = strm.ReadLine();
                            while (StrLine != null)
                            {
                                string[] Barr;
                                // A plain split on commas with no quote handling, so a quoted
                                // first field containing a comma is cut at that comma. Lines whose
                                // first field is empty are skipped.
                                Barr = StrLine.Split(',');
                                if (Barr[0] != string.Empty)
                                    lcUDSValues = lcUDSValues + Convert.ToString(Barr[0]) + ",";
                                StrLine = strm.ReadLine();
                            }
                            StrLine = null;
                        }
                        else
                            MessageHelper.Show("File is in an incorrect format", "", navCrud);
                    }
                    else
                    {
                        MessageHelper.Show("File is in an incorrect format", "", navCrud);
                    }
                    // Runs after the dialog in every case: it unchecks entire account, selects UDS
                    // mode, enables the selection controls and puts the collected codes into the
                    // UDS box.
                    chkEntireAc.IsChecked = false;
                    chkRangeUDS.SelectedItem = "UDS";
                    chkRangeUDS.IsCheckedRangeUDS = true;
                    chkAlphSlctn.IsEnabled = true;
                    chkEntireAc.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = true;
                    txtUdsSelection.IsEnabled = true;
                    txtUdsSelection.Text = lcUDSValues;
                    txtUdsSelection.Focus();
                }
                strm = null;
                fileStream = null;
                diag = new OpenFileDialog();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                base.IsLoading = false;
            }
            return true;
        }

        /// <summary>
        /// Raises the base flag that shows the shortcut-key list filled by ShortCutBind.
        /// </summary>
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The rest of the class detects criteria with cboSelectionCriteria.Text.Contains(name). No
        /// criterion name may therefore contain another as a substring, or selecting one would also
        /// switch on the other. The names here currently avoid that.
        /// </summary>
        private void FillCombo()
        {
            SelCri.Add(new MargDecl { Criteria = "Print Only Bounced" });//0
            SelCri.Add(new MargDecl { Criteria = "Print Only Failures" });//1
            SelCri.Add(new MargDecl { Criteria = "Custom Report" });//2
            SelCri.Add(new MargDecl { Criteria = "Hair-Cut Apply" });//3
            SelCri.Add(new MargDecl { Criteria = "Include POA Stocks" });//4
            SelCri.Add(new MargDecl { Criteria = "Exclude E-Confirmation" });//5
            SelCri.Add(new MargDecl { Criteria = "Only E-Confirmation" });//6
            SelCri.Add(new MargDecl { Criteria = "Scrip Var Margin" });//7
            SelCri.Add(new MargDecl { Criteria = "P-POA" });//8
            SelCri.Add(new MargDecl { Criteria = "Latest Circular" });//9
            SelCri.Add(new MargDecl { Criteria = "T+1 Clear Balance" });//10
            SelCri.Add(new MargDecl { Criteria = "Ignore Institution Trade" });//11
            SelCri.Add(new MargDecl { Criteria = "Exposure Margin as Additional" });//12
            SelCri.Add(new MargDecl { Criteria = "Master Stock Position" });//13
            SelCri.Add(new MargDecl { Criteria = "Report Header Colour" });//14
            SelCri.Add(new MargDecl { Criteria = "Master as Additional" });//15
            SelCri.Add(new MargDecl { Criteria = "Ben to Pool Actual" });//16
            SelCri.Add(new MargDecl { Criteria = "Ignore CUSA Account" });//17
            SelCri.Add(new MargDecl { Criteria = "Include LAS Client" });//18
            SelCri.Add(new MargDecl { Criteria = "Personal Val. Factor" });//19
            SelCri.Add(new MargDecl { Criteria = "Use Agreement Number" });
            cboSelectionCriteria.DisplayMember = "Criteria";
            cboSelectionCriteria.ValueMember = "Criteria";
            cboSelectionCriteria.ItemsSource = SelCri;
            // Default criteria by index: Hair-Cut Apply, Include POA Stocks, Scrip Var Margin,
            // Latest Circular and Report Header Colour.
            cboSelectionCriteria.SelectedItems.Add(SelCri[3]); //hair cut
            cboSelectionCriteria.SelectedItems.Add(SelCri[4]); //include poa stock
            cboSelectionCriteria.SelectedItems.Add(SelCri[7]); //scrip var margin
            cboSelectionCriteria.SelectedItems.Add(SelCri[9]); //latest circular
            cboSelectionCriteria.SelectedItems.Add(SelCri[14]);
            // For two specific licence values only, Ignore Institution Trade is also preselected.
            if (((App)(System.Windows.Application.Current)).lcLicVal == "INF-000001" || ((App)(System.Windows.Application.Current)).lcLicVal == "ISF-000001")
            {
                cboSelectionCriteria.SelectedItems.Add(SelCri[11]); //ignore-institution-trade
            }
            // Default dates. For example, on 10 June the T+1 date is 9 June, the T+1 receipt is 11
            // June, and the transaction, market, VaR and both ben-to-pool dates are 10 June. This
            // satisfies the rule in GetData that the receipt date is later than the transaction
            // date.
            dtpT1Date.DateTime = DateTime.Today.AddDays(-1);
            dtpTranDate.DateTime = DateTime.Now;
            dtpT1RecptDate.DateTime = DateTime.Today.AddDays(1);
            dtpMarketDate.DateTime = DateTime.Now;
            dtpVarDate.DateTime = DateTime.Now;
            dtpBenToPoolDate.DateTime = dtpBenToPoolendDate.DateTime = DateTime.Now;
            // Requests the saved settings without a user state, so the completion handler takes
            // the AssignSetting branch and applies the whole setting rather than only its dates.
            _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
            _DayToDayProxy.bentoclientDetailsCompleted +=
                new EventHandler<FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
            _DayToDayProxy.bentoclientDetailsAsync(dtpTranDate.DateTime, "MarginStatusDeclaration");
        }
        /// <summary>
        /// The fifth container (index 4) carries the serialized settings. An empty or missing
        /// payload leaves the screen as it is. With user state "Date_change", sent by
        /// dtpTranDate_LostFocus, only the six dependent dates are applied; otherwise AssignSetting
        /// applies everything.
        /// </summary>
        private void _DayToDayProxy_bentoclientDetailsCompleted(object sender, FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs e)
        {
            base.IsLoading = false;
            // Detaches from the proxy currently in the field. dtpTranDate_LostFocus puts a new
            // proxy there before each request, so this removes the handler from the latest client.
            _DayToDayProxy.bentoclientDetailsCompleted -= _DayToDayProxy_bentoclientDetailsCompleted;
            List<ListContainer> loListCont;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loListCont))
            {
                if (loListCont[4].ListItem != null && loListCont[4].ListItem.Length > 0)
                {
                    _benoperation = ServerSerialization.Client.Deserialize(loListCont[4].ListItem) as Model.benoperation;
                    if (e.UserState == "Date_change")
                    {
                        string[] _lcDatesetting = _benoperation.DateSetting.Split('|');
                        dtpBenToPoolDate.DateTime = DateTime.ParseExact(_lcDatesetting[1], "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpMarketDate.DateTime = DateTime.ParseExact(_lcDatesetting[2], "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpVarDate.DateTime = DateTime.ParseExact(_lcDatesetting[3], "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpT1Date.DateTime = DateTime.ParseExact(_lcDatesetting[4], "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpT1RecptDate.DateTime = DateTime.ParseExact(_lcDatesetting[5], "dd/MM/yyyy", new CultureInfo("en-GB"));
                        dtpBenToPoolendDate.DateTime = DateTime.ParseExact(_lcDatesetting[6], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    }
                    else
                    {
                        AssignSetting();
                    }
                }
            }
        }
        /// <summary>
        /// Enables and disables the input controls in a fixed cascade: send output, then entire
        /// account, then alphabetical selection, then the range/UDS chooser, then the file-name
        /// label. Each stage reads the checkbox values left by the stage before, so reordering the
        /// blocks changes the result. Any exception, for example no selected output, is logged and
        /// swallowed.
        /// </summary>
        public void IsReadOnlyControls(Boolean cStatus, String vControlName = "MyControl")
        {
            try
            {
                Boolean OpControlValue = cStatus == true ? false : true;

                // Runs when Printer is selected or the caller passes "Printing", as the
                // constructor and the send-output handler do. It enables the format, naming,
                // exchange, output and date controls and checks and locks entire account.
                if (((tblld)ccboSendOutput.SelectedItem).Str1 == "Printer" | vControlName == "Printing")
                {
                    // File name and copies are disabled only for Digital and DigitalFile. Inside
                    // this block Str1 is normally Printer or the constructor's Preview, so both
                    // usually end up enabled.
                    ctxtFileName.IsEnabled = (((tblld)ccboSendOutput.SelectedItem).Str1 == "Digital" | ((tblld)ccboSendOutput.SelectedItem).Str1 == "DigitalFile") == true ? false : true;
                    ntxtNoOfCopies.IsEnabled = (((tblld)ccboSendOutput.SelectedItem).Str1 == "Digital" | ((tblld)ccboSendOutput.SelectedItem).Str1 == "DigitalFile") == true ? false : true;
                    lytFileName.Label = "File Name";
                    chkPageSkip.IsEnabled = true;
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                    chkAlphSlctn.IsEnabled = true;
                    ccboOutputFormat.IsReadOnly = false;
                    ccboOutputFormat.IsEnabled = true;
                    ccboNamingConvention.IsReadOnly = false;
                    ccboNamingConvention.IsEnabled = true;
                    ccboExchangeSelection.IsReadOnly = false;
                    ccboExchangeSelection.IsEnabled = true;
                    ccboSendOutput.IsReadOnly = false;
                    ccboSendOutput.IsEnabled = true;
                    dtpT1Date.IsEnabled = true;
                    dtpTranDate.IsEnabled = true;
                    dtpBenToPoolDate.IsEnabled = true;
                    dtpT1RecptDate.IsEnabled = true;
                    dtpMarketDate.IsEnabled = true;
                    dtpVarDate.IsEnabled = true;
                    chkEntireExchange.IsEnabled = true;
                    // The exchange combo stays usable only while the entire-exchange box is
                    // unchecked, the same rule the two exchange checkbox handlers keep.
                    ccboExchangeSelection.IsEnabled = !(chkEntireExchange.IsChecked == true ? true : false);
                }
                // Printer always forces a whole-account run. Every other output unlocks the box
                // but keeps its current checked state.
                if (((tblld)ccboSendOutput.SelectedItem).Str1 == "Printer")
                {
                    chkEntireAc.IsChecked = true;
                    chkEntireAc.IsEnabled = false;
                }
                else
                {
                    chkEntireAc.IsEnabled = true;
                }

                // A checked entire-account box forces alphabetical selection on and locks it, and
                // turns off the range/UDS chooser. When unchecked, both are unlocked and focus
                // moves to the alphabetical box.
                if (chkEntireAc.IsChecked == true ? true : false)
                {
                    chkAlphSlctn.IsChecked = true;
                    chkAlphSlctn.IsEnabled = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                }
                else
                {
                    chkAlphSlctn.IsEnabled = true;
                    chkRangeUDS.IsEnabledRangeUDS = true;
                    chkAlphSlctn.Focus();
                }

                // With alphabetical selection on, the code range boxes are read-only, and the
                // range/UDS chooser is enabled only if entire account is off. With it off, the
                // code range boxes become editable and the chooser is disabled.
                if (chkAlphSlctn.IsChecked == true ? true : false)
                {
                    txtFrom.IsReadOnly = true;
                    txtTo.IsReadOnly = true;
                    if (chkEntireAc.IsChecked == true ? true : false)
                        chkRangeUDS.IsEnabledRangeUDS = false;
                    else
                    {
                        chkRangeUDS.IsEnabledRangeUDS = true;
                        chkRangeUDS.Focus();
                    }
                }
                else
                {
                    txtFrom.IsReadOnly = false;
                    txtTo.IsReadOnly = false;
                    chkRangeUDS.IsEnabledRangeUDS = false;
                    txtFrom.Focus();
                }

                // A disabled chooser disables the UDS list and both name boxes. Otherwise UDS mode
                // enables only the UDS list and Range mode enables only the two name boxes.
                if (!chkRangeUDS.IsEnabledRangeUDS)
                {
                    txtUdsSelection.IsEnabled = false;
                    txtFromName.IsEnabled = false;
                    txtToName.IsEnabled = false;
                }
                else
                {
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        txtUdsSelection.IsEnabled = true;
                        txtFromName.IsEnabled = false;
                        txtToName.IsEnabled = false;
                    }
                    else
                    {
                        txtUdsSelection.IsEnabled = false;
                        txtFromName.IsEnabled = true;
                        txtToName.IsEnabled = true;
                    }
                }

                // Digital and DigitalFile relabel the box as "Location" and fill it with the
                // download path. Every other output resets it to "MARCALL", so a typed file name
                // is overwritten each time the cascade runs.
                if (((tblld)ccboSendOutput.SelectedItem).Str1 == "Digital" | ((tblld)ccboSendOutput.SelectedItem).Str1 == "DigitalFile")
                {
                    ctxtFileName.IsEnabled = true;
                    lytFileName.Label = "Location";
                    ctxtFileName.Text = DigDownLocation;
                }
                else
                {
                    lytFileName.Label = "File Name";
                    ctxtFileName.Text = "MARCALL";
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Clears the code, name and UDS inputs, sets copies to 1 and checks page skip. Dates are
        /// reset to the FillCombo defaults only when the transaction date text is empty, so dates
        /// the user chose survive a checkbox change.
        /// </summary>
        public void ClearControls(Boolean IsPrinting = false)
        {
            try
            {
                txtFrom.Text = string.Empty;
                txtFrom.Text = string.Empty;
                txtTo.Text = string.Empty;
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
                txtUdsSelection.Text = string.Empty;
                ntxtNoOfCopies.Text = "1";
                chkPageSkip.IsChecked = true;
                if (dtpTranDate.Text == string.Empty)
                {
                    dtpT1Date.DateTime = DateTime.Today.AddDays(-1);
                    dtpTranDate.DateTime = DateTime.Now;
                    dtpT1RecptDate.DateTime = DateTime.Today.AddDays(1);
                    dtpMarketDate.DateTime = DateTime.Now;
                    dtpVarDate.DateTime = DateTime.Now;
                    dtpBenToPoolDate.DateTime = DateTime.Now;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// UDS mode builds eight columns with a leading "Select" column of type "K" bound to
        /// NSelect, which lo_UdsWnd_SearchDone reads to collect the picked codes. Range mode builds
        /// the same seven data columns without it. Existing columns are cleared first.
        /// </summary>
        public void UDSGridColumnGenerator()
        {
            try
            {
                lo_UdsWnd.Columns.Clear();
                lo_UdsWnd.Title = "Margin Status Declaration Client Master Window";
                _SearchGrid.GridView.ShowGroupPanel = false;
                if (chkRangeUDS.SelectedItem == "UDS")
                {
                    lcFieldHeader = "Select|Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                    lnColumnWidth = "70|90|300|100|100|100|100|100";
                    lcFieldName = "NSelect|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N|N";
                    lcDataType = "K|C|C|C|C|C|C|C";
                }
                if (chkRangeUDS.SelectedItem == "Range")
                {
                    lcFieldHeader = "Client Code|Client Name|Branch Code|Terminal Code|Family Code|Remissier|Sub Family";
                    lnColumnWidth = "90|300|100|100|100|100|100";
                    lcFieldName = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CTERMCODE|CFAMILY|CSUBCODE|CSUBFAMILY";
                    lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y";
                    lcColumnSummary = "N|N|N|N|N|N|N";
                    lcDataType = "C|C|C|C|C|C|C";
                }
                _SearchGrid.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, lo_UdsWnd.GridControl, "");
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        
        /// <summary>
        /// Called once per XML file from mClient_MarginexcircallCompleted, and splits by send
        /// output. File and Dos Preview go to the text-report service. Email, PDF and Digital go to
        /// the duplex mail service. Every other output opens a report viewer tab. The file name is
        /// added to lstFileName each time, and each criterion flag is 1 or 0 by substring match on
        /// the criteria text.
        /// </summary>
        public void LoadReportPreview(string tcFileName, int tnRptTabCntr, List<string> EntirFile, string loCompDetails)
        {
            try
            {
                lcOutputFormat = ccboOutputFormat.DisplayText;
                lcNamingConvention = ccboNamingConvention.DisplayText;
                lstFileName.Add(tcFileName);
                tcTelnoFen = CurrentCompany.Telnofen;
                tcOfficeAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;
                tcTeleFaxNo = CurrentCompany.telephone;
                tcWebsite = CurrentCompany.WebSite;
                tcEmailId = CurrentCompany.emailID;
                DateTime loTransactionDate = dtpTranDate.DateTime;
                Int32 tcPOA = cboSelectionCriteria.Text.Contains("Include POA Stocks") ? 1 : 0;
                Int32 tcPPOA = cboSelectionCriteria.Text.Contains("P-POA") ? 1 : 0;
                Int32 tcExposureMargin = cboSelectionCriteria.Text.Contains("Exposure Margin as Additional") ? 1 : 0;
                Int32 tcHairCutApply = cboSelectionCriteria.Text.Contains("Hair-Cut Apply") ? 1 : 0;
                Int32 tcScripVarMargin = cboSelectionCriteria.Text.Contains("Scrip Var Margin") ? 1 : 0;
                Int32 tcCustomFormat = cboSelectionCriteria.Text.Contains("Custom Report") ? 1 : 0;
                Int32 tcMasterAsAddition = cboSelectionCriteria.Text.Contains("Master as Additional") ? 1 : 0;
                string tcReportHeader = cboSelectionCriteria.Text.Contains("Report Header Colour") == true ? "N" : "Y";
                string tcOutputFormat = ccboOutputFormat.DisplayText;
                string tcSpecialMessage = string.IsNullOrWhiteSpace(ctxtSpecialMessage.Text) ? " " : ctxtSpecialMessage.Text;
                Int32 tcLatestCircular = cboSelectionCriteria.Text.Contains("Latest Circular") ? 1 : 0;
                Int32 tcReport = 1;
                if (ccboSendOutput.DisplayText == "File" || ccboSendOutput.DisplayText == "Dos Preview")
                {
                    // File sends 1 and Dos Preview sends 2. The output's display text is passed as
                    // the user state, which mDos_GetMarginDosDeclarationCompleted reads back to
                    // choose the print mode.
                    Int32 tnPreviewFile = ccboSendOutput.DisplayText == "File" ? 1 : 2;
                    mDos = ServiceFactory.CreateMyReportsClient();
                    mDos.GetMarginDosDeclarationAsync(tcFileName, "", ctxtFileName.Text, 1, tnPreviewFile, "", "", loTransactionDate,
                        tcCustomFormat, tcHairCutApply, tcPOA, tcPPOA, tcExposureMargin, tcMasterAsAddition, tcOutputFormat, tcReport, tcSpecialMessage,tcLatestCircular, ccboSendOutput.DisplayText);
                    mDos.GetMarginDosDeclarationCompleted += mDos_GetMarginDosDeclarationCompleted;
                }
                else if (ccboSendOutput.DisplayText == "Email" || ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Digital")
                {
                    // Pipe-separated request string: file, phone, date, output format, POA, PPOA,
                    // exposure, hair-cut, naming, scrip VaR, custom, output, header and special
                    // message. PDFGeneration builds a longer variant that adds a location field
                    // and a latest-circular field.
                    ReportName = tcFileName + "|" + tcTelnoFen + "|" + dtpTranDate.DisplayText + "|" + lcOutputFormat + "|"
                     + tcPOA.ToString().Trim() + "|" + tcPPOA.ToString().Trim() + "|" + tcExposureMargin.ToString().Trim()
                    + "|" + tcHairCutApply.ToString().Trim() + "|" + lcNamingConvention + "|" + tcScripVarMargin.ToString().Trim() + "|" + tcCustomFormat.ToString().Trim() + "|" + ccboSendOutput.DisplayText
                    + "|" + tcReportHeader+"|"+ tcSpecialMessage;
                    _Duplex = ServiceFactoryDuplex.CreateDuplex();
                    // A WhatsApp run skips the mail call but still subscribes to PDF status
                    // updates. The PDFCompleted lambda removes that subscription when the status
                    // panel reports completion.
                    if (!WhatsAppCall)
                    {
                        _Duplex.SendMarginStatusMailCompleted += loWebSrv_SendMarginStatusMailCompleted;
                        _Duplex.SendMarginStatusMailAsync(ReportName, "", tcFileName);
                    }
                    ServiceFactoryDuplex.PdfStatusReceived += loWebSrv_PdfStatusReceived;
                    DuplexExpStatus.PDFCompleted += (s1, e1) => { ServiceFactoryDuplex.PdfStatusReceived -= loWebSrv_PdfStatusReceived; };
                }
                else
                {
                    // One licence value selects a variant report class. Both branches set the same
                    // parameters, except that the variant trims the phone text, and both open a
                    // tab titled with the running counter.
                    if (((App)(System.Windows.Application.Current)).lcLicVal == "FIN-000001")
                    {
                        FenraTo.Web.Reports.MarginDeclStatus_GALVINIA rep = new FenraTo.Web.Reports.MarginDeclStatus_GALVINIA();
                        rep.Parameters["pcXmlFileName"].Value = tcFileName;
                        rep.Parameters["tcTelnoFen"].Value = tcTelnoFen.Trim();
                        // The transaction date is passed as dd/MM/yyyy text, and the client filter
                        // parameter is a single space rather than an empty string.
                        rep.Parameters["tdTransactionDate"].Value = loTransactionDate.ToString("dd/MM/yyyy");
                        rep.Parameters["tcOutputFormat"].Value = lcOutputFormat;
                        rep.Parameters["tnPOA_Value"].Value = tcPOA;
                        rep.Parameters["tnPPOA_Value"].Value = tcPPOA;
                        rep.Parameters["tnExposureMargin_Value"].Value = tcExposureMargin;
                        rep.Parameters["tnHairCutApply"].Value = tcHairCutApply;
                        rep.Parameters["tcClientFilterPDF"].Value = " ";
                        rep.Parameters["tnScripVarMargin"].Value = tcScripVarMargin;
                        rep.Parameters["tnCustomFormat"].Value = tcCustomFormat;
                        rep.Parameters["tnMasterAsAddition"].Value = tcMasterAsAddition;
                        rep.Parameters["tcBlackColour"].Value = cboSelectionCriteria.Text.Contains("Report Header Colour") == true ? "N" : "Y";
                        rep.Parameters["tcSpecialMessage"].Value = tcSpecialMessage;
                        rep.Parameters["tnLatestCircular"].Value = tcLatestCircular;
                        rep.Parameters["tcCompDetails"].Value = loCompDetails;
                        new ReportModel(rep, this, "Margin Status-" + tnRptTabCntr);
                    }
                    else
                    {
                        FenraTo.Web.Reports.MarginDeclStatus rep = new FenraTo.Web.Reports.MarginDeclStatus();
                        rep.Parameters["pcXmlFileName"].Value = tcFileName;
                        rep.Parameters["tcTelnoFen"].Value = tcTelnoFen;
                        rep.Parameters["tdTransactionDate"].Value = loTransactionDate.ToString("dd/MM/yyyy");
                        rep.Parameters["tcOutputFormat"].Value = lcOutputFormat;
                        rep.Parameters["tnPOA_Value"].Value = tcPOA;
                        rep.Parameters["tnPPOA_Value"].Value = tcPPOA;
                        rep.Parameters["tnExposureMargin_Value"].Value = tcExposureMargin;
                        rep.Parameters["tnHairCutApply"].Value = tcHairCutApply;
                        rep.Parameters["tcClientFilterPDF"].Value = " ";
                        rep.Parameters["tnScripVarMargin"].Value = tcScripVarMargin;
                        rep.Parameters["tnCustomFormat"].Value = tcCustomFormat;
                        rep.Parameters["tnMasterAsAddition"].Value = tcMasterAsAddition;
                        rep.Parameters["tcBlackColour"].Value = cboSelectionCriteria.Text.Contains("Report Header Colour") == true ? "N" : "Y";
                        rep.Parameters["tcSpecialMessage"].Value = tcSpecialMessage;
                        rep.Parameters["tnLatestCircular"].Value = tcLatestCircular;
                        rep.Parameters["tcCompDetails"].Value = loCompDetails;
                        new ReportModel(rep, this, "Margin Status-" + tnRptTabCntr);
                    }
                 }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On success it offers a save dialog with the returned name plus ".zip". If the user
        /// accepts, the opened stream and the dialog go to DownloadEngine and the download starts
        /// behind a loading panel. Errors while saving are shown in a message, not logged.
        /// </summary>
        private void mDos_MarginDeclEntirePDFCompleted(object sender, FenraTo.ReportDataProxy.MarginDeclEntirePDFCompletedEventArgs e)
        {
            base.IsLoading = false;
            mDos.MarginDeclEntirePDFCompleted -= mDos_MarginDeclEntirePDFCompleted;

            if (DeCompressor.ErrorHandle(e.Error))
            {
                ErrorWindow.Result res = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OkCancel);

                try
                {
                    this.DownloadEngine.DownloadFileCompleted += DownloadEngine_DownloadFileCompleted;
                    String FileName = e.Result + ".zip";

                    fileDialog.DefaultFileName = FileName;

                    if (fileDialog.ShowDialog() == true)
                    {
                        this.DownloadEngine.fileStream = fileDialog.OpenFile();
                        this.DownloadEngine.fileDialog = fileDialog;
                        this.DownloadEngine.DownloadReportFile(FileName, fileDialog.FileName);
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
        /// Lowers IsLoading. Pressing OK on the confirmation unzips and opens the downloaded file.
        /// </summary>
        private void DownloadEngine_DownloadFileCompleted(string DownloadFile)
        {
            base.IsLoading = false;
            ErrorWindow.Result msgResult = MessageHelper.Show("File Downloaded Successfully", "Export Completed", MsgBoxBtnType.Ok);
            if (msgResult == ErrorWindow.Result.Ok)
                DeCompressor.UnZipFileOpen(DownloadFile);
        }
        /// <summary>
        /// Detaches itself and lowers IsLoading. For the Dos Preview, File and Printer user states
        /// it prints the returned zip, with mode 2 for File, 1 for Printer and 4 for Dos Preview.
        /// </summary>
        private void mDos_GetMarginDosDeclarationCompleted(object sender, FenraTo.ReportDataProxy.GetMarginDosDeclarationCompletedEventArgs e)
        {
            mDos.GetMarginDosDeclarationCompleted -= mDos_GetMarginDosDeclarationCompleted;
            base.IsLoading = false;
            if (e.UserState.Equals("Dos Preview") | e.UserState.Equals("File") | e.UserState.Equals("Printer"))
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    int PF_Chk = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(e.Result.ZipName, e.Result.ZipStream, PF_Chk);
                }
            }
        }

        /// <summary>
        /// For each status item from the duplex channel, it finds the status rows whose trimmed
        /// client code matches and copies the item's status and file location into them. For
        /// example, item code "A001 " updates row "A001". The status panel is then refreshed with
        /// the whole list. Nothing happens while mlist is empty.
        /// </summary>
        private void loWebSrv_PdfStatusReceived(object sender, ServiceFactoryDuplex.PdfStatusReceivedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error) && e.ReportStatusn != null && mlist != null && mlist.Count > 0)
                {
                    DuplexStatusByte StatusBytes = e.ReportStatusn;
                    var ReportStatus = (List<DuplexStatus>)Serialization.Server.Deserialize(StatusBytes.ClientDetails);
                    foreach (var item in ReportStatus)
                    {
                        var _newList = (mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientCode.Trim()).ToList());
                        if (_newList != null && _newList.Count > 0)
                        {
                            var mlistSaveStatus = mlist.Where(X => X.CCLIENTCODE.Trim() == item.ClientCode.Trim()).Select(Y => Y).ToList();
                            mlistSaveStatus.ForEach(Z =>
                            {
                                Z.CSENDSTATUS = item.status;
                                Z.FILELOCATION = item.FileLocation;
                            }
                            );
                            if (DuplexExpStatus != null) DuplexExpStatus.StatusUpdate(mlist, item.status, "PDF File Generation Completed");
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
        /// Stores the returned names in ZipFileName. Digital then builds the dat files from
        /// ZipFileName[0], Email shows a confirmation, and any other output (PDF) downloads each
        /// non-null name unless this is a WhatsApp run.
        /// </summary>
        private void loWebSrv_SendMarginStatusMailCompleted(object sender, FenraTo.DuplexProxy.SendMarginStatusMailCompletedEventArgs e)
        {
            try
            {
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    ZipFileName = e.Result;
                    if (ccboSendOutput.DisplayText == "Digital")
                    {
                        DigitalDatFileGeneration();
                    }
                    else if (ccboSendOutput.DisplayText == "Email")
                    {
                        MessageHelper.Show("Email Send Successfully", "Email");
                    }
                    else
                    {
                        if (!WhatsAppCall)
                        {
                            _Duplex = ServiceFactoryDuplex.CreateDuplex();
                            _Duplex.DownloadFileCompleted += new EventHandler<FenraTo.DuplexProxy.DownloadFileCompletedEventArgs>(loWebSrv_DownloadFileCompleted);
                            for (int i = 0; i < ZipFileName.Count; i++)
                            {
                                if (ZipFileName[i] != null) _Duplex.DownloadFileAsync(ZipFileName[i].ToString());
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
        /// Only Email and PDF outputs offer to save the received zip. After the bytes are written,
        /// pressing OK opens it through the unzip helper.
        /// </summary>
        private void loWebSrv_DownloadFileCompleted(object sender, FenraTo.DuplexProxy.DownloadFileCompletedEventArgs e1)
        {
            if (DeCompressor.ErrorHandle(e1.Error) && e1.Result != null)
            {
                byte[] wcfzipFile = e1.Result.ZipStream;
                if (ccboSendOutput.DisplayText == "Email" || ccboSendOutput.DisplayText == "PDF")
                {
                    ErrorWindow.Result msgResult = MessageHelper.Show("Client Wise PDF File Generated Sucessfully. Click OK to Save Files.", "PDF Export Completed", MsgBoxBtnType.OkCancel);
                    try
                    {
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        objSFD.DefaultFileName = e1.Result.ZipName;
                        objSFD.FilterIndex = 1;

                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(wcfzipFile);
                            writer.Close();
                            ErrorWindow.Result SaveresultOpen = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            if (SaveresultOpen == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
        }

        /// <summary>
        /// Completion of the digital dat-file request. It offers the returned zip for saving and
        /// opens it when OK is pressed. Save errors are shown to the user, other errors are logged.
        /// </summary>
        private void mClient_MarginclientdigitallistCompleted(object sender, FenraTo.DuplexProxy.MarginclientdigitallistCompletedEventArgs e1)
        {
            base.IsLoading = false;
            try
            {
                if (DeCompressor.ErrorHandle(e1.Error))
                {
                    byte[] wcfzipFile = e1.Result.ZipStream;
                    ErrorWindow.Result msgResult = MessageHelper.Show("PDF File Generated Sucessfully. Click OK to Save Dat Files.", "PDF Export Completed", MsgBoxBtnType.OkCancel);
                    try
                    {
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        objSFD.DefaultFileName = e1.Result.ZipName;
                        objSFD.FilterIndex = 1;

                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(wcfzipFile);
                            writer.Close();
                            ErrorWindow.Result SaveresultOpen = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            if (SaveresultOpen == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Opens the _IsPageLoaded gate once the control has loaded, after the constructor's
        /// initial values are set.
        /// </summary>
        private void FloatingWindow_Loaded(object sender, RoutedEventArgs e)
        {
            _IsPageLoaded = true;
        }

        /// <summary>
        /// Printer, Digital and DigitalFile pass their own names, and only Printer (or "Printing")
        /// enters the first block of the cascade. Every other output passes "MyControl" and skips
        /// that block.
        /// </summary>
        private void ccboSendOutput_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            try
            {
                if (_IsPageLoaded)
                {
                    if (((tblld)ccboSendOutput.SelectedItem).Str1 == "Printer")
                        IsReadOnlyControls(true, "Printing");
                    else if (((tblld)ccboSendOutput.SelectedItem).Str1 == "Digital")
                        IsReadOnlyControls(true, "Digital");
                    else if (((tblld)ccboSendOutput.SelectedItem).Str1 == "DigitalFile")
                        IsReadOnlyControls(true, "DigitalFile");
                    else
                        IsReadOnlyControls(false, "MyControl");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Reruns the cascade for the current output, then clears the code, name and UDS inputs so
        /// no range from the previous mode is carried over.
        /// </summary>
        private void chkEntireAc_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, ((tblld)ccboSendOutput.SelectedItem).Str1);
                ClearControls(true);
            }
        }
        /// <summary>
        /// Same as checking the box, plus focus moves to alphabetical selection, which is the next
        /// choice the user has to make.
        /// </summary>
        private void chkEntireAc_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false, ((tblld)ccboSendOutput.SelectedItem).Str1);
                ClearControls(true);
                chkAlphSlctn.Focus();
            }
        }
        /// <summary>
        /// Reruns the cascade with the default control name, so the send-output block runs only if
        /// Printer is selected, then clears the inputs.
        /// </summary>
        private void chkAlphSlctn_Checked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }


        private void chkAlphSlctn_Unchecked(object sender, RoutedEventArgs e)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        /// <summary>
        /// Switching between Range and UDS reruns the cascade so the matching text boxes are
        /// enabled, then clears the inputs.
        /// </summary>
        void chkRangeUDS_SelectedIndexChangedHandler(object SelectedOption)
        {
            if (_IsPageLoaded)
            {
                IsReadOnlyControls(false);
                ClearControls(true);
            }
        }

        private void btnFromName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("From");
        }
        private void btnToName_Click(object sender, RoutedEventArgs e)
        {
            LoadUDSWindow("To");
        }
        /// <summary>
        /// The current UDS text is kept in lcPreviousUDS before LoadUDSWindow clears the box.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            lcPreviousUDS = txtUdsSelection.Text.Trim();
            LoadUDSWindow("UDS");
        }

        /// <summary>
        /// Opens the shared search window modally. From clears both name boxes, and every call
        /// clears the UDS box and resets the selected-items dictionary keyed by CCLIENTCODE.
        /// RadioButtonChecked is attached here and removed in lo_UdsWnd_SearchDone.
        /// </summary>
        private void LoadUDSWindow(String vButtonName)
        {
            if (vButtonName == "From")
            {
                txtFromName.Text = string.Empty;
                txtToName.Text = string.Empty;
            }
            txtUdsSelection.Text = string.Empty;
            lo_UdsWnd.msUniqueColumn = "CCLIENTCODE";
            lo_UdsWnd.molSelectedItems = new Dictionary<string, object>();
            lo_UdsWnd.RadioButtonChecked += new EventHandler(lo_UdsWnd_RadioButtonChecked);
            UDSGridColumnGenerator();
            lo_UdsWnd.ShowDialog();
        }
        /// <summary>
        /// Range mode: the first pick fills From. A later pick fills To unless it sorts before From
        /// by string.Compare; for example, From "BETA" and pick "ALPHA" gives a positive result, so
        /// a message is shown and To is cleared. UDS mode gathers the selected rows from every
        /// dictionary entry, keeps those with NSelect set and appends their codes to the UDS box
        /// with single commas. For example, box "A001," plus picks B002 and C003 gives
        /// "A001,B002,C003".
        /// </summary>
        private void lo_UdsWnd_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    if (chkRangeUDS.SelectedItem == "Range")
                    {
                        getMarginClientMaster x = lo_UdsWnd.GridControl.SelectedItem as getMarginClientMaster;
                        if (txtFromName.Text == string.Empty)
                        {
                            txtFromName.Text = x.CCLIENTNAME;
                        }
                        else if (txtFromName.Text != null)
                        {
                            if (string.Compare(txtFromName.Text, x.CCLIENTNAME) > 0)
                            {
                                MessageHelper.Show("End Account Name Should be greater than Start Account Name");
                                txtToName.Text = string.Empty;
                            }
                            else
                            {
                                txtToName.Text = x.CCLIENTNAME;
                            }
                        }
                    }
                    else if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        string tcMarginState = "";
                        IList<getMarginClientMaster> listall = new List<getMarginClientMaster>();
                        // Each dictionary value is expected to be a list of grid rows. All of them
                        // are flattened into one list before the NSelect filter is applied.
                        for (short i = 0; i < lo_UdsWnd.molSelectedItems.Count; i++)
                        {
                            KeyValuePair<string, object> value = lo_UdsWnd.molSelectedItems.ElementAt(i);
                            foreach (var item in (IList<object>)value.Value)
                            {
                                listall.Add(item as getMarginClientMaster);
                            }
                        }
                        foreach (var item in listall)
                        {
                            if (item.NSelect == true)
                            {
                                tcMarginState = tcMarginState + item.CCLIENTCODE + ",";
                            }
                        }
                        if (tcMarginState.Length > 0)
                        {
                            if (txtUdsSelection.Text == string.Empty)
                            {
                                txtUdsSelection.Text = tcMarginState.Substring(0, tcMarginState.Length - 1);
                            }
                            else
                            {
                                if (txtUdsSelection.Text.EndsWith(","))
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + tcMarginState.Substring(0, tcMarginState.Length - 1);
                                }
                                else
                                {
                                    txtUdsSelection.Text = txtUdsSelection.Text + "," + tcMarginState.Substring(0, tcMarginState.Length - 1);
                                }
                            }
                        }
                    }
                    // After a completed pick, the window is hidden, its data context cleared and
                    // the letter-button handler detached. The next LoadUDSWindow call attaches it
                    // again.
                    lo_UdsWnd.Hide();
                    completedWork = false;
                    lo_UdsWnd.DataContext = null;
                    lo_UdsWnd.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// The clicked button's content is its label. "Refresh" and "Confirm" do not start a
        /// search. "All" sends no filter, and "0-9" keeps accounts whose first character is outside
        /// the uppercase A to Z ASCII range. Any other label becomes a LIKE prefix, for example "M"
        /// gives "And Ldfibs.Fibsacct like 'M%'". GetClientData("UDS") then passes that field on to
        /// FillData.
        /// </summary>
        private void lo_UdsWnd_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                tcMainstring = string.Empty;
                lo_UdsWnd.DataContext = null;
                string result = ((ContentControl)sender).Content.ToString();
                if (result != "Refresh" && result != "Confirm")
                {
                    if (result == "All")
                        tcMainstring = string.Empty;
                    else if (result == "0-9")
                        tcMainstring = " And (ascii(substr(Ldfibs.Fibsacct, 1,1)) < 65 or ascii(substr(Ldfibs.Fibsacct, 1,1)) > 90) ";
                    else
                        tcMainstring = tcMainstring + "And Ldfibs.Fibsacct like '" + SqlText(result.Trim()) + "%'";
                    GetClientData("UDS");
                }
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Closing only hides the window, so the same instance and its handlers stay available for
        /// the next LoadUDSWindow call.
        /// </summary>
        private void lo_UdsWnd_Closed(object sender, EventArgs e)
        {
            lo_UdsWnd.Hide();
        }
        /// <summary>
        /// Entire-account Email, PDF or Digital runs start with a fresh FileExt GUID and an empty
        /// ZipFileName, then go to GetData. DigitalFile skips GetData's checks and builds the dat
        /// files directly. Every other case, including non-entire Email, PDF or Digital runs, goes
        /// to GetData without that reset.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (_IsPageLoaded)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (WhatsAppCall)
                    mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Status Declaration - WhatsApps - " + ccboSendOutput.DisplayText + " Click", 1541);
                else
                    mOptionHistory.OptionHistoryAsync("Main Reports", "Margin Status Declaration - Ok - " + ccboSendOutput.DisplayText + " Click", 1541);

                if ((ccboSendOutput.DisplayText == "Email" || ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Digital") && chkEntireAc.IsChecked == true)
                {
                    FileExt = System.Guid.NewGuid().ToString();
                    Counter = 0;
                    ZipFileName = new List<string>();
                    GetData();
                }
                else if (ccboSendOutput.DisplayText == "DigitalFile")
                {
                    // Makes sure index 0 exists and holds "MarginDeclDatFile", because
                    // DigitalDatFileGeneration passes ZipFileName[0] as the file name.
                    if (ZipFileName != null && ZipFileName.Count == 0)
                        ZipFileName.Add("MarginDeclDatFile");
                    if (ZipFileName != null && ZipFileName.Count >= 1)
                        ZipFileName[0] = "MarginDeclDatFile";
                    DigitalDatFileGeneration();
                }
                else
                    GetData();
            }
        }
        /// <summary>
        /// Runs the same input checks as GetData, then requests the margin CSV export. It uses a
        /// fixed exchange value of "Oracle" and 0 for the exchange number, and sets the Scrip Var
        /// Margin flag from the criteria.
        /// </summary>
        private void BasicButtons_ExportClick()
        {
            if (_IsPageLoaded)
            {
                // Without entire account or alphabetical selection, both account codes are needed,
                // and To must not sort before From. For example, From "A100" and To "A050" give a
                // negative CompareTo and stop the export.
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == false)
                {
                    if (string.IsNullOrWhiteSpace(txtFrom.Text.Trim()))
                    {
                        MessageHelper.Show("Account From Code cannot be Left Empty." + System.Environment.NewLine);
                        return;
                    }
                    else if (string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                    {
                        MessageHelper.Show("Account To Code cannot be Left Empty." + System.Environment.NewLine);
                        return;
                    }
                    int lnResult = txtTo.Text.Trim().CompareTo(txtFrom.Text.Trim());
                    if (lnResult < 0)
                    {
                        MessageHelper.Show("Account To Code cannot be Less than the Account From Code");
                        return;
                    }
                }
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "UDS")
                {
                    if (string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                    {
                        MessageHelper.Show("UDS Selection Range cannot be Left Empty");
                        return;
                    }
                }
                if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range")
                {
                    if (string.IsNullOrWhiteSpace(txtFromName.Text.Trim()))
                    {
                        MessageHelper.Show("Account Name From cannot be Left Empty." + System.Environment.NewLine);
                        return;
                    }
                    else if (string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                    {
                        MessageHelper.Show("Account Name To cannot be Left Empty." + System.Environment.NewLine);
                        return;
                    }
                    int lnResult = txtToName.Text.Trim().CompareTo(txtFromName.Text.Trim());
                    if (lnResult < 0)
                    {
                        MessageHelper.Show("Account Name To cannot be Less than the Account Name From");
                        return;
                    }
                }
                string tcMessageStr = "";
                // The T+1, transaction and ben-to-pool dates must lie within the application's
                // start and end dates, and the T+1 receipt date must be strictly later than the
                // transaction date. Only the first failing check is reported. For example, a
                // transaction and receipt both on 10 June fail the last check.
                tcMessageStr = " Transaction date does not fall within the dates Specified in the Range ( " + app.gcStartdate.ToString() + " - " + app.gcEnddate.ToString() + " ) ";
                /*Check T date W.r.t Financial year date */
                if (Convert.ToDateTime(dtpT1Date.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")) ||
                    Convert.ToDateTime(dtpT1Date.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    MessageHelper.Show(tcMessageStr);
                }
                else if (Convert.ToDateTime(dtpTranDate.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                     || Convert.ToDateTime(dtpTranDate.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    MessageHelper.Show(tcMessageStr);
                }
                else if (Convert.ToDateTime(dtpBenToPoolDate.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                    || Convert.ToDateTime(dtpBenToPoolDate.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
                {
                    MessageHelper.Show(tcMessageStr);
                }
                else if (Convert.ToDateTime(dtpT1RecptDate.EditValue) <= Convert.ToDateTime(dtpTranDate.EditValue))
                {
                    MessageHelper.Show("T+1 Ledger Date should be Greater than Transaction date");
                }
                else
                {
                    base.IsLoading = true;
                    Int32 lcBseNseCaltatra = 0;//For Bse ,Nse,Caltatra,Comit,Ncdex
                    String lcExchange = "Oracle";
                    // lcTdate is read from the T+1 date picker and lcT1Date from the transaction
                    // date picker. The service receives them in that order.
                    DateTime lcTdate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lcT1Date = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lcPrdFrdt = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lcT1RecptDt = DateTime.ParseExact(Helper.year4Dig(dtpT1RecptDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lcMarkdtDt = DateTime.ParseExact(Helper.year4Dig(dtpMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    DateTime lcVarDt = DateTime.ParseExact(Helper.year4Dig(dtpVarDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                    Int32 lcScripVar = cboSelectionCriteria.Text.Contains("Scrip Var Margin") ? 1 : 0;

                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                    _MainReportProxy.MargincsvexportCompleted += new EventHandler<FenraTo.MainReportProxy.MargincsvexportCompletedEventArgs>(mClient_MargincsvexportCompleted);
                    _MainReportProxy.MargincsvexportAsync(lcBseNseCaltatra, lcExchange, lcTdate, lcT1Date, lcPrdFrdt, lcMarkdtDt, lcVarDt, "", lcScripVar);
                }
            }
        }

        /// <summary>
        /// Lowers IsLoading. The first container holds the rows bound to the export grid and the
        /// second holds the zip offered for saving. Save errors are shown to the user, and any
        /// other error is logged.
        /// </summary>
        private void mClient_MargincsvexportCompleted(object sender, FenraTo.MainReportProxy.MargincsvexportCompletedEventArgs ex)
        {
            try
            {
                base.IsLoading = false;
                List<ListContainer> _lo_wcfListCont;
                if (DeCompressor.ErrorHandle(ex.Error) && DeCompressor.Execute(ex.Result, out _lo_wcfListCont))
                {
                    GrConExportPage.ItemsSource = (DeCompressor.Execute<List<getMargincsvexport>>(_lo_wcfListCont[0].ListItem, ""));
                    ErrorWindow.Result msgResult = MessageHelper.Show("Margin CSV File Generated Sucessfully. Click OK to Save Files.", "PDF Export Completed", MsgBoxBtnType.OkCancel);
                    try
                    {
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        clsZipFile loZipFile = DeCompressor.Execute<clsZipFile>(_lo_wcfListCont[1].ListItem, "");
                        objSFD.DefaultFileName = loZipFile.ZipName;
                        byte[] wcfzipFile = loZipFile.ZipStream;
                        objSFD.FilterIndex = 1;

                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(wcfzipFile);
                            writer.Close();
                            ErrorWindow.Result SaveresultOpen = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            if (SaveresultOpen == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    catch (Exception exp1)
                    {
                        MessageHelper.Show(exp1.Message, "Error");
                    }
                }
            }
            catch (Exception exc)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }
        /// <summary>
        /// Validates the account inputs the same way as the export, then checks the date rules. It
        /// then reads every criterion flag and either starts the PDF chain for Email, PDF or
        /// Digital, or requests the report data for the other outputs. Each failed check shows one
        /// message and sends no request.
        /// </summary>
        private void GetData()
        {
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == false)
            {
                if (string.IsNullOrWhiteSpace(txtFrom.Text.Trim()))
                {
                    MessageHelper.Show("Account From Code cannot be Left Empty." + System.Environment.NewLine);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(txtTo.Text.Trim()))
                {
                    MessageHelper.Show("Account To Code cannot be Left Empty." + System.Environment.NewLine);
                    return;
                }
                int lnResult = txtTo.Text.Trim().CompareTo(txtFrom.Text.Trim());
                if (lnResult < 0)
                {
                    MessageHelper.Show("Account To Code cannot be Less than the Account From Code");
                    return;
                }
            }
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "UDS")
            {
                if (string.IsNullOrWhiteSpace(txtUdsSelection.Text.Trim()))
                {
                    MessageHelper.Show("UDS Selection Range cannot be Left Empty");
                    return;
                }
            }
            if (chkEntireAc.IsChecked == false && chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range")
            {
                if (string.IsNullOrWhiteSpace(txtFromName.Text.Trim()))
                {
                    MessageHelper.Show("Account Name From cannot be Left Empty." + System.Environment.NewLine);
                    return;
                }
                else if (string.IsNullOrWhiteSpace(txtToName.Text.Trim()))
                {
                    MessageHelper.Show("Account Name To cannot be Left Empty." + System.Environment.NewLine);
                    return;
                }
                int lnResult = txtToName.Text.Trim().CompareTo(txtFromName.Text.Trim());
                if (lnResult < 0)
                {
                    MessageHelper.Show("Account Name To cannot be Less than the Account Name From");
                    return;
                }
            }
            String tcMessageStr = "";
            tcMessageStr = " Transaction date does not fall within the dates Specified in the Range ( " + app.gcStartdate.ToString() + " - " + app.gcEnddate.ToString() + " ) ";

            if (Convert.ToDateTime(dtpT1Date.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")) ||
                    Convert.ToDateTime(dtpT1Date.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                MessageHelper.Show(tcMessageStr);
            }
            else if (Convert.ToDateTime(dtpTranDate.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                    || Convert.ToDateTime(dtpTranDate.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                MessageHelper.Show(tcMessageStr);
            }
            else if (Convert.ToDateTime(dtpBenToPoolDate.EditValue) < DateTime.ParseExact(app.gcStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"))
                || Convert.ToDateTime(dtpBenToPoolDate.EditValue) > DateTime.ParseExact(app.gcEnddate, "dd/MM/yyyy", new CultureInfo("en-GB")))
            {
                MessageHelper.Show(tcMessageStr);
            }
            else if (Convert.ToDateTime(dtpT1RecptDate.EditValue) <= Convert.ToDateTime(dtpTranDate.EditValue))
            {
                MessageHelper.Show("T+1 Ledger Date should be Greater than Transaction date");
            }
            else
            {
                base.IsLoading = true;
                Int32 tnLatestcircular = cboSelectionCriteria.Text.Contains("Latest Circular") ? 1 : 0;
                DateTime tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdTodaydate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdBentopooldate = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdBentopoolenddate = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolendDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdT1receiptsdate = DateTime.ParseExact(Helper.year4Dig(dtpT1RecptDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdMarketdate = DateTime.ParseExact(Helper.year4Dig(dtpMarketDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdVardate = DateTime.ParseExact(Helper.year4Dig(dtpVarDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                // Locals that hide the tcMainstring field. The two filter fragments are always
                // sent empty from here, and the client filter is the raw UDS text.
                String tcMainstring = "";
                String tcSubstring = "";
                String tcClispecfilter = "";
                Int32 tnAngleselection = 1;
                String tcClientfilter = txtUdsSelection.Text;
                Int32 tnIncludePoastocks = cboSelectionCriteria.Text.Contains("Include POA Stocks") ? 1 : 0;
                Int32 tnScripvarmargin = cboSelectionCriteria.Text.Contains("Scrip Var Margin") ? 1 : 0;
                Int32 tnPPOA = cboSelectionCriteria.Text.Contains("P-POA") ? 1 : 0;
                Int32 tnClearbalance = cboSelectionCriteria.Text.Contains("T+1 Clear Balance") ? 1 : 0;
                Int32 tnEntireexchange = chkEntireExchange.IsChecked == true ? 1 : 0;
                string tcExchangetype = chkEntireExchange.IsChecked == true ? "" : ccboExchangeSelection.Text;
                Int32 tnMasterstock = cboSelectionCriteria.Text.Contains("Master Stock Position") ? 1 : 0;
                Int32 tnExcludeEConfirmation = cboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 1 : 0;
                // The E-confirmation flag is 0, 1 for Exclude or 2 for Only. If both are selected,
                // Only wins because it is tested last.
                if (cboSelectionCriteria.Text.Contains("Only E-Confirmation"))
                    tnExcludeEConfirmation = 2;
                Int32 tnCustomreport = cboSelectionCriteria.Text.Contains("Custom Report") ? 1 : 0;
                Int32 tnPrintonlybounced = cboSelectionCriteria.Text.Contains("Print Only Bounced") ? 1 : 0;
                Int32 tnPrintonlyFailures = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
                Int32 tnIgnoreinstitution = cboSelectionCriteria.Text.Contains("Ignore Institution Trade") ? 1 : 0;
                Int32 tnMasterAsAddition = cboSelectionCriteria.Text.Contains("Master as Additional") ? 1 : 0;
                Int32 tntnBenToPoolActual = cboSelectionCriteria.Text.Contains("Ben to Pool Actual") ? 1 : 0;
                Int32 tnIgnorecusaaccount = cboSelectionCriteria.Text.Contains("Ignore CUSA Account") ? 1 : 0;
                Int32 tnIncludelasclient = cboSelectionCriteria.Text.Contains("Include LAS Client") ? 1 : 0;
                Int32 tnPersonalvalfactor = cboSelectionCriteria.Text.Contains("Personal Val. Factor") ? 1 : 0;
                Int32 tnUseAgreementNumber = cboSelectionCriteria.Text.Contains("Use Agreement Number") ? 1 : 0;
                String tcClientNameFilter = "";
                // A code From value ending in '%' becomes a LIKE on From alone and ignores To. For
                // example, "A%" gives "And Ldfibs.Oowncode like 'A%'". Otherwise an inclusive
                // range between the two codes is built, with quotes doubled by SqlText.
                if (chkAlphSlctn.IsChecked == false && txtFrom.Text.Trim() != string.Empty && txtTo.Text.Trim() != string.Empty)
                {
                    if (txtFrom.Text.Substring(txtFrom.Text.Length - 1, 1) == "%")
                        tcClientNameFilter = " And Ldfibs.Oowncode like '" + SqlText(txtFrom.Text) + "'";
                    else
                        tcClientNameFilter = " And Ldfibs.Oowncode >= '" + SqlText(txtFrom.Text) + "' and Ldfibs.Oowncode <= '" + SqlText(txtTo.Text) + "'";
                }
                // An alphabetical Range selection replaces any code filter with an inclusive
                // account-name range, so only one of the two conditions is ever sent.
                if (chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range" && txtFromName.Text.Trim() != string.Empty && txtToName.Text.Trim() != string.Empty)
                {
                    tcClientNameFilter = " And Ldfibs.Fibsacct >= '" + SqlText(txtFromName.Text) + "' and Ldfibs.Fibsacct <= '" + SqlText(txtToName.Text) + "'";
                }

                base.IsLoading = true;
                // The segment sent is the combo's index, 0 for All Segment up to 6 for DEBT
                // Segment, following the constructor's list order.
                var tnSegment = cmbMargin.SelectedIndex;
                if (ccboSendOutput.DisplayText == "Email" || ccboSendOutput.DisplayText == "PDF" || ccboSendOutput.DisplayText == "Digital")
                {
                    PDFGeneration(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate,
                    tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPPOA, tdT1receiptsdate, tnClearbalance
                    , tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, "",
                    tnCustomreport,"");
                }
                else
                {

                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                    _MainReportProxy.MarginexcircallCompleted += mClient_MarginexcircallCompleted;
                    _MainReportProxy.MarginexcircallAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate,
                    tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPPOA, tdT1receiptsdate, tnClearbalance
                    , tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, "", tnCustomreport,
                    tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tntnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclient, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                }
            }
        }
        /// <summary>
        /// Runs three requests in sequence: the client list for the status grid, then the report
        /// data, then the duplex PDF job, each started from the previous reply. A fresh GUID names
        /// this run's files. Most flags are recomputed here from the controls rather than taken
        /// from GetData, and tnPersonalstocks receives GetData's P-POA flag.
        /// </summary>
        private void PDFGeneration(Int32 tnLatestcircular, DateTime tdEnddate, String tcMainstring, String tcSubstring, String tcClispecfilter, DateTime tdTodaydate,
                    DateTime tdBentopooldate, Int32 tnAngleselection, String tcClientfilter, Int32 tnIncludePoastocks, Int32 tnScripvarmargin, Int32 tnPersonalstocks, DateTime tdT1receiptsdate, Int32 tnClearbalance
                    , Int32 tnEntireexchange, String tcExchangetype, DateTime tdMarketdate, DateTime tdVardate, Int32 tnMasterstock, String tcClientNameFilter, Int32 tnExcludeEConfirmation, String FileMiddleName, Int32 tnCustomreport,
                    String reportTypeName)
        {
            String ReportName = string.Empty;

            string lcOutputFormat = string.Empty;
            string tcTelnoFen = string.Empty;
            string tcOfficeAddress = string.Empty;
            string tcTeleFaxNo = string.Empty;
            string tcWebsite = string.Empty;
            string tcEmailId = string.Empty;
            string tcDealingOfficeAddress = string.Empty;
            string tcPlace = string.Empty;
            string tcReportName = string.Empty;
            string tcRptNameStr = string.Empty;
            string lcNamingConvention = ccboNamingConvention.DisplayText;
            Int32 tnPrintonlybounced = 0;
            Int32 tnPrintonlyFailures = 0;
            Int32 tnIgnoreinstitution = 0;
            Int32 tnMasterAsAddition = 0;
            Int32 tntnBenToPoolActual = 0;
            Int32 tnIgnorecusaaccount = 0;
            Int32 tnIncludelasclient = 0;
            Int32 tnSegment = 0;
            String tcFileName = System.Guid.NewGuid().ToString();
            Int32 tnPersonalvalfactor = 0;
            Int32 tnUseAgreementNumber = 0;
            DateTime tdBentopoolenddate = DateTime.ParseExact(Helper.year4Dig(dtpBenToPoolendDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));

            lcOutputFormat = ccboOutputFormat.DisplayText;
            tcTelnoFen = CurrentCompany.Telnofen;
            tcOfficeAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;
            tcTeleFaxNo = CurrentCompany.telephone;
            tcWebsite = CurrentCompany.WebSite;
            tcEmailId = CurrentCompany.emailID;
            DateTime loTransactionDate = dtpTranDate.DateTime;
            Int32 tcPOA = cboSelectionCriteria.Text.Contains("Include POA Stocks") ? 1 : 0;
            Int32 tcPPOA = cboSelectionCriteria.Text.Contains("P-POA") ? 1 : 0;
            Int32 tcExposureMargin = cboSelectionCriteria.Text.Contains("Exposure Margin as Additional") ? 1 : 0;
            Int32 tcHairCutApply = cboSelectionCriteria.Text.Contains("Hair-Cut Apply") ? 1 : 0;
            Int32 tcScripVarMargin = cboSelectionCriteria.Text.Contains("Scrip Var Margin") ? 1 : 0;
            Int32 tcCustomReport = cboSelectionCriteria.Text.Contains("Custom Report") ? 1 : 0;
            tnPrintonlybounced = cboSelectionCriteria.Text.Contains("Print Only Bounced") ? 1 : 0;
            tnPrintonlyFailures = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
            tnIgnoreinstitution = cboSelectionCriteria.Text.Contains("Ignore Institution Trade") ? 1 : 0;
            tnMasterAsAddition = cboSelectionCriteria.Text.Contains("Master as Additional") ? 1 : 0;
            tntnBenToPoolActual = cboSelectionCriteria.Text.Contains("Ben to Pool Actual") ? 1 : 0;
            tnIgnorecusaaccount = cboSelectionCriteria.Text.Contains("Ignore CUSA Account") ? 1 : 0;
            tnIncludelasclient = cboSelectionCriteria.Text.Contains("Include LAS Client") ? 1 : 0;
            string tcSpecialMessage = string.IsNullOrWhiteSpace(ctxtSpecialMessage.Text) ? " " : ctxtSpecialMessage.Text;
            tnSegment = cmbMargin.SelectedIndex;
            string tcReportHeader = cboSelectionCriteria.Text.Contains("Report Header Colour") == true ? "N" : "Y";
            // Pipe-separated job string with sixteen fields: GUID, phone, date, output format,
            // POA, PPOA, exposure, hair-cut, naming, scrip VaR, custom, output, header, location
            // (filled only for Digital), special message and latest circular.
            ReportName = tcFileName + "|" + tcTelnoFen + "|" + dtpTranDate.DateTime.ToString("dd/MM/yyyy") + "|" + lcOutputFormat + "|"
                     + tcPOA.ToString().Trim() + "|";
            ReportName += tcPPOA.ToString().Trim() + "|" + tcExposureMargin.ToString().Trim() + "|" + tcHairCutApply.ToString().Trim() + "|";
            ReportName += lcNamingConvention + "|" + tcScripVarMargin.ToString().Trim() + "|" + tcCustomReport.ToString().Trim() + "|";
            ReportName = ReportName + ccboSendOutput.DisplayText + "|" + tcReportHeader + "|" + (ccboSendOutput.DisplayText == "Digital" ? ctxtFileName.Text : "") + "|" + tcSpecialMessage + "|" + tnLatestcircular.ToString().Trim();

            tnPersonalvalfactor = cboSelectionCriteria.Text.Contains("Personal Val. Factor") ? 1 : 0;
            tnUseAgreementNumber = cboSelectionCriteria.Text.Contains("Use Agreement Number") ? 1 : 0;

             // The duplex client is created up front, and the nested reply handler uses whatever
             // is in the _Duplex field when the report-data reply arrives.
             _Duplex = ServiceFactoryDuplex.CreateDuplex();
            _MainReportProxy = ServiceFactory.CreateMainReportsClient();
            _MainReportProxy.MarginClientListCompleted += (src, e) =>
            {
                IsLoading = false;
                List<getMarginClientMaster> p_mDataList = null;
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out p_mDataList))
                {
                    // Every listed client starts as "Pending". Status updates later change these
                    // rows in place through mlist, which refers to the same list.
                    lstEmailLogGrid = new List<EmailLogGrid>();
                    p_mDataList.ForEach(X =>
                    lstEmailLogGrid.Add(
                        new EmailLogGrid
                        {
                            CCLIENTCODE = X.CCLIENTCODE,
                            CCLIENTNAME = X.CCLIENTNAME,
                            CSENDSTATUS = "Pending",
                            CBRANCHCODE = X.CBRANCHCODE
                        }
                    ));
                    mlist = lstEmailLogGrid;
                    // Switches the main tab control to its third tab (index 2), fills the status
                    // panel and starts its timer before the PDF job is sent.
                    // mClient_MarginexcircallPDFCompleted stops that timer.
                    tbCntlMain.SelectedIndex = 2;
                    DuplexExpStatus.IntializeGrid(lstEmailLogGrid);
                    DuplexExpStatus.IntializeValue();
                    DuplexExpStatus.myFlipper.StartTimer();
                    _MainReportProxy = ServiceFactory.CreateMainReportsClient();

                    // Removing the status handler before adding it again stops repeated runs from
                    // attaching it twice. The PDFCompleted lambda removes it once the panel
                    // reports completion.
                    ServiceFactoryDuplex.PdfStatusReceived -= loWebSrv_PdfStatusReceived;
                    _MainReportProxy.GetDataMarginexcircallPDFCompleted += (s2, e2) =>
                    {
                        if (DeCompressor.ErrorHandle(e2.Error))
                        {
                            _Duplex.MarginexcircallPDFCompleted += new EventHandler<FenraTo.DuplexProxy.MarginexcircallPDFCompletedEventArgs>(mClient_MarginexcircallPDFCompleted);
                            _Duplex.MarginexcircallPDFAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate,
                                   tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance
                                   , tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, tcFileName, tnCustomreport,
                                   ReportName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition, tntnBenToPoolActual, tnSegment, e2.Result, WhatsAppCall);
                            ServiceFactoryDuplex.PdfStatusReceived += loWebSrv_PdfStatusReceived;
                            DuplexExpStatus.PDFCompleted += (s1, e1) =>
                            {
                                ServiceFactoryDuplex.PdfStatusReceived -= loWebSrv_PdfStatusReceived;
                            };
                        }
                    };
                    // The report-data reply's result is forwarded unchanged as an argument of the
                    // duplex PDF job, together with WhatsAppCall, so the job follows on from that
                    // data.
                    _MainReportProxy.GetDataMarginexcircallPDFAsync(tnLatestcircular, tdEnddate, tcMainstring, tcSubstring, tcClispecfilter, tdTodaydate,
                    tdBentopooldate, tnAngleselection, tcClientfilter, tnIncludePoastocks, tnScripvarmargin, tnPersonalstocks, tdT1receiptsdate, tnClearbalance
                    , tnEntireexchange, tcExchangetype, tdMarketdate, tdVardate, tnMasterstock, tcClientNameFilter, tnExcludeEConfirmation, tcFileName,
                    tnCustomreport, ReportName, tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, tnMasterAsAddition,
                    tntnBenToPoolActual, tnIgnorecusaaccount, tdBentopoolenddate, tnIncludelasclient, tnSegment, tnPersonalvalfactor, tnUseAgreementNumber);
                }
            };
            _MainReportProxy.MarginClientListAsync(tdTodaydate, tdEnddate, 2, tcClientfilter, tcClientNameFilter, tnExcludeEConfirmation,
                tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, dtpVarDate.DateTime, tnSegment);
        }
        /// <summary>
        /// Rebuilds the client filters from the controls, using the same LIKE or range rules as
        /// GetData, and requests the digital dat-file list. ZipFileName[0] is sent as the file name
        /// and the location box text as the target path. Its completion offers the returned zip for
        /// saving.
        /// </summary>
        private void DigitalDatFileGeneration()
        {
            DateTime tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime tdTodaydate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            String tcClientfilter = txtUdsSelection.Text;
            String lcNamingConvention = ccboNamingConvention.DisplayText;
            Int32 tnExcludeEConfirmation = cboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 1 : 0;
            if (cboSelectionCriteria.Text.Contains("Only E-Confirmation"))
                tnExcludeEConfirmation = 2;
            Int32 angleselection = 1;
            String tcMainstring = "";
            Int32 tnPrintonlybounced = cboSelectionCriteria.Text.Contains("Print Only Bounced") ? 1 : 0;
            Int32 tnPrintonlyFailures = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
            var tnSegment = cmbMargin.SelectedIndex;
            if (chkAlphSlctn.IsChecked == false && txtFrom.Text.Trim() != string.Empty && txtTo.Text.Trim() != string.Empty)
            {
                if (txtFrom.Text.Substring(txtFrom.Text.Length - 1, 1) == "%")
                    tcMainstring = " And Ldfibs.Oowncode like '" + SqlText(txtFrom.Text) + "'";
                else
                    tcMainstring = " And Ldfibs.Oowncode >= '" + SqlText(txtFrom.Text) + "' and Ldfibs.Oowncode <= '" + SqlText(txtTo.Text) + "'";
            }
            if (chkAlphSlctn.IsChecked == true && chkRangeUDS.SelectedItem == "Range" && txtFromName.Text.Trim() != string.Empty && txtToName.Text.Trim() != string.Empty)
            {
                tcMainstring = " And Ldfibs.Fibsacct >= '" + SqlText(txtFromName.Text) + "' and Ldfibs.Fibsacct <= '" + SqlText(txtToName.Text) + "'";
            }
            Int32 tnIgnoreinstitution = cboSelectionCriteria.Text.Contains("Ignore Institution Trade") ? 1 : 0;

            _Duplex = ServiceFactoryDuplex.CreateDuplex();
            base.IsLoading = true;
            _Duplex.MarginclientdigitallistCompleted += new EventHandler<FenraTo.DuplexProxy.MarginclientdigitallistCompletedEventArgs>(mClient_MarginclientdigitallistCompleted);
            _Duplex.MarginclientdigitallistAsync(tdTodaydate, tdEnddate, angleselection, 0, tcClientfilter, tcMainstring, tnExcludeEConfirmation, lcNamingConvention, ctxtFileName.Text,
                Convert.ToString(ZipFileName[0]), tnPrintonlybounced, tnPrintonlyFailures, tnIgnoreinstitution, dtpVarDate.DateTime, tnSegment);
        }
        /// <summary>
        /// Stops the status timer and stores the returned names. Digital renames the first entry to
        /// "MarginDeclDatFile" and builds the dat files, and Email shows a confirmation. Otherwise,
        /// a non-blank name whose first two characters are not "99" is shown as a message, and the
        /// remaining entries are downloaded, unless this is a WhatsApp run.
        /// </summary>
        private void mClient_MarginexcircallPDFCompleted(object sender, FenraTo.DuplexProxy.MarginexcircallPDFCompletedEventArgs e)
        {
            try
            {
                base.IsLoading = false;
                DuplexExpStatus.myFlipper.StopTimer();
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    ZipFileName = e.Result;
                    if (ccboSendOutput.DisplayText == "Digital")
                    {
                        if (ZipFileName != null && ZipFileName.Count == 0)
                            ZipFileName.Add("MarginDeclDatFile");
                        if (ZipFileName != null && ZipFileName.Count >= 1)
                            ZipFileName[0] = "MarginDeclDatFile";
                        DigitalDatFileGeneration();
                    }
                    else if (ccboSendOutput.DisplayText == "Email")
                        MessageHelper.Show("Email done Sucessfully", "Email");

                    else
                    {
                        if (!WhatsAppCall)
                        {
                            _Duplex = ServiceFactoryDuplex.CreateDuplex();
                            _Duplex.DownloadFileCompleted += new EventHandler<FenraTo.DuplexProxy.DownloadFileCompletedEventArgs>(loWebSrv_DownloadFileCompleted);
                            for (int i = 0; i < ZipFileName.Count; i++)
                            {
                                if (ZipFileName[i] != null)
                                {
                                    if (!string.IsNullOrWhiteSpace(ZipFileName[i]) && ZipFileName[i].Substring(0, 2) != "99")
                                        MessageHelper.Show(ZipFileName[i]);
                                    else
                                        _Duplex.DownloadFileAsync(ZipFileName[i].ToString());
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Combines every XML file collected in lstFileName into one PDF request. The company
        /// details are appended to the phone text after a '~', and the header flag is fixed at "N".
        /// </summary>
        private void EntirePdf(string tcCompdetails)
        {
            lcOutputFormat = ccboOutputFormat.DisplayText;
            tcTelnoFen = CurrentCompany.Telnofen;
            tcOfficeAddress = CurrentCompany.address1 + " " + CurrentCompany.address2;
            tcTeleFaxNo = CurrentCompany.telephone;
            tcWebsite = CurrentCompany.WebSite;
            tcEmailId = CurrentCompany.emailID;
            DateTime loTransactionDate = dtpTranDate.DateTime;
            Int32 tcPOA = cboSelectionCriteria.Text.Contains("Include POA Stocks") ? 1 : 0;
            Int32 tcPPOA = cboSelectionCriteria.Text.Contains("P-POA") ? 1 : 0;
            Int32 tcExposureMargin = cboSelectionCriteria.Text.Contains("Exposure Margin as Additional") ? 1 : 0;
            Int32 tcHairCutApply = cboSelectionCriteria.Text.Contains("Hair-Cut Apply") ? 1 : 0;
            Int32 tcScripVarMargin = cboSelectionCriteria.Text.Contains("Scrip Var Margin") ? 1 : 0;
            Int32 tcCustomFormat = cboSelectionCriteria.Text.Contains("Custom Report") ? 1 : 0;
            Int32 tcMasterAsAddition = cboSelectionCriteria.Text.Contains("Master as Additional") ? 1 : 0;
            string tcReportHeader = cboSelectionCriteria.Text.Contains("Report Header Colour") == true ? "N" : "Y";
            string tcOutputFormat = ccboOutputFormat.DisplayText;
            string tcSpecialMessage = string.IsNullOrWhiteSpace(ctxtSpecialMessage.Text) ? " " : ctxtSpecialMessage.Text;
            Int32 tcLatestCircular = cboSelectionCriteria.Text.Contains("Latest Circular") ? 1 : 0;
            tcTelnoFen = tcTelnoFen + "~" + tcCompdetails;
            mDos = ServiceFactory.CreateMyReportsClient();
            mDos.MarginDeclEntirePDFCompleted += mDos_MarginDeclEntirePDFCompleted;
            mDos.MarginDeclEntirePDFAsync(lstFileName, tcTelnoFen, loTransactionDate, lcOutputFormat, tcPOA, tcPPOA,
                tcExposureMargin, tcHairCutApply, tcScripVarMargin, tcCustomFormat, tcMasterAsAddition, "N", tcSpecialMessage, tcLatestCircular);
        }
        /// <summary>
        /// Resets the tab counter and offers the client-details zip for saving. Entire PDF with
        /// returned files goes to EntirePdf. Otherwise each XML file is fetched, unzipped and
        /// opened in its own preview through LoadReportPreview, so files "a.xml" and "b.xml" give
        /// tabs 1 and 2.
        /// </summary>
        private void mClient_MarginexcircallCompleted(object sender, FenraTo.MainReportProxy.MarginexcircallCompletedEventArgs ex)
        {
            try
            {
                base.IsLoading = false;
                _RptTabCntr = 0;
                string loCompanyDetails = ex.loCompanyDetails;
                if (DeCompressor.ErrorHandle(ex.Error))
                {
                    byte[] wcfzipFile = ex.ClientDet.ZipStream;
                    ErrorWindow.Result msgResult = MessageHelper.Show("Client Details File Would you like to save. Click OK to Save Files.", "Client List", MsgBoxBtnType.OkCancel);
                    try
                    {
                        objSFD.DefaultExt = "*.zip";
                        objSFD.Filter = "zip File (*.zip)|*.txt|All files (*.*)|*.*";
                        objSFD.DefaultFileName = ex.ClientDet.ZipName;
                        objSFD.FilterIndex = 1;

                        if (objSFD.ShowDialog() == true)
                        {
                            BinaryWriter writer = new BinaryWriter(objSFD.OpenFile());
                            writer.Write(wcfzipFile);
                            writer.Close();
                            ErrorWindow.Result SaveresultOpen = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.Ok);
                            if (SaveresultOpen == ErrorWindow.Result.Ok)
                                DeCompressor.UnZipFileOpen(objSFD.FileName);
                        }
                    }
                    catch (Exception exp1)
                    {
                        MessageHelper.Show(exp1.Message, "Error");
                    }
                    if (ccboSendOutput.DisplayText == "Entire PDF" && ex.vXmlFileName != null && ex.vXmlFileName.Count > 0)
                    {
                        lstFileName = ex.vXmlFileName;
                        EntirePdf(loCompanyDetails);
                    }
                    else
                    {
                        mDos = ServiceFactory.CreateMyReportsClient();
                        foreach (string file in ex.vXmlFileName)
                        {
                            string RptFile = Path.GetFileNameWithoutExtension(file).Trim();
                            if (!string.IsNullOrWhiteSpace(RptFile))
                            {
                                // Old copies are deleted first because File.Move throws when the
                                // destination already exists.
                                if (File.Exists(bllBase.getDownloadPath() + RptFile + ".zip")) File.Delete(bllBase.getDownloadPath() + RptFile + ".zip");
                                if (File.Exists(bllBase.getDownloadPath() + RptFile + ".xml")) File.Delete(bllBase.getDownloadPath() + RptFile + ".xml");
                                // DownloadFileWeb is a blocking call made once per file on the UI
                                // thread, so the screen waits for each download in turn.
                                Model.clsZipFile zipFileLNB = mDos.DownloadFileWeb(RptFile + ".xml");

                                if (zipFileLNB != null)
                                {
                                    DeCompressor.UnZipFile(zipFileLNB, ".xml", false);
                                    // After unzipping, the extracted file has the ZipName with
                                    // ".xml" replaced by ".zip". It is moved to the report's own
                                    // name with ".xml", which is the name LoadReportPreview passes
                                    // to the report.
                                    File.Move(bllBase.getDownloadPath() + zipFileLNB.ZipName.Replace(".xml", ".zip"), bllBase.getDownloadPath() + RptFile + ".xml");
                                }
                            }
                            _RptTabCntr = _RptTabCntr + 1;
                            LoadReportPreview(RptFile, _RptTabCntr, ex.vXmlFileName, loCompanyDetails);
                        }
                    }
                }

            }
            catch (Exception exc)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exc.Message, exc.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void BasicButtons_CancelClick(object sender, BasicButtonArgs e)
        {
        }
        /// <summary>
        /// Builds the client filter. _grdString starts as " And (" and nothing here changes it, so
        /// the first branch below always runs and the filter becomes tcMainstring. In Report mode
        /// tcMainstring is rebuilt: UDS mode copies the comma list unchanged (for example
        /// "A001,B002"), and Range mode builds an account-name range or collects empty-name errors.
        /// Only UDS and SEARCH go on to FillData.
        /// </summary>
        public void GetClientData(String cGoFor = "Report")
        {
            try
            {
                _grdString = string.Empty;
                _grdString = _grdString + " And (";
                String CompositeErrorMsg = string.Empty;
                if (cGoFor == "Report")
                {
                    tcMainstring = string.Empty;
                    if (chkRangeUDS.SelectedItem == "UDS")
                    {
                        if (!string.IsNullOrWhiteSpace(txtUdsSelection.Text))
                        {
                            List<string> lcUDS = txtUdsSelection.Text.Split(',').ToList();
                            List<string> lstValuesWithQuotes = lcUDS.Select(x => string.Format("{0}", x)).ToList();
                            tcMainstring += string.Join(",", lstValuesWithQuotes);
                        }
                    }
                    else
                    {
                        if (chkEntireAc.IsChecked == false)
                        {
                            if (string.IsNullOrWhiteSpace(txtFromName.Text))
                            {
                                CompositeErrorMsg = "Account From Name cannot be Left Empty..." + System.Environment.NewLine;
                            }
                            if (string.IsNullOrWhiteSpace(txtToName.Text))
                            {
                                CompositeErrorMsg = CompositeErrorMsg + "Account To Name cannot be Left Empty..." + System.Environment.NewLine;
                            }
                        }
                        // The name range is built only when no error text was collected and both
                        // names are non-blank, with quotes doubled by SqlText.
                        if (string.IsNullOrWhiteSpace(CompositeErrorMsg))
                        {
                            if (txtFromName.Text.Trim() != string.Empty && txtToName.Text.Trim() != string.Empty)
                            {
                                tcMainstring = "and " + OraTableName + ".FIBSACCT >='" + SqlText(txtFromName.Text) + "' and " + OraTableName + ".FIBSACCT<='" + SqlText(txtToName.Text) + "'";
                            }
                        }
                    }
                }
                // Any collected error message is shown here and the method returns before
                // FillData, so no search runs with an empty name.
                if (_grdString == " And (")
                {
                    _grdString = string.Empty + tcMainstring;
                    if (CompositeErrorMsg != string.Empty)
                    {
                        MessageHelper.Show(CompositeErrorMsg);
                        return;
                    }
                }
                else
                {
                    _grdString = _grdString + ") " + tcMainstring;
                }
                if (cGoFor == "UDS" | cGoFor == "SEARCH")
                    FillData(_grdString, cGoFor);
            }
            catch (Exception ex)
            {
                lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Doubles each single quote so the value stays inside a quoted SQL literal. For example,
        /// "AB'C" becomes "AB''C", and null stays null.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }
        /// <summary>
        /// Loads the client list into the search window with selection mode 2 and the given filter.
        /// The ninth argument carries the Ignore Institution Trade flag. An empty result leaves the
        /// previous rows in the grid.
        /// </summary>
        public void FillData(String tcClientNamefilter, String vUserState = "Report")
        {
            try
            {
                if (vUserState == "SEARCH")
                {
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                }
                else if (vUserState == "UDS")
                {
                    lo_UdsWnd.GridControl.ShowLoadingPanel = true;
                }

                Int32 tnAngleselection = 2;
                Int32 tnExcludeEConfirmation = cboSelectionCriteria.Text.Contains("Exclude E-Confirmation") ? 1 : 0;
                if (cboSelectionCriteria.Text.Contains("Only E-Confirmation"))
                    tnExcludeEConfirmation = 2;
                Int32 tntnBenToPoolActual = cboSelectionCriteria.Text.Contains("Ignore Institution Trade") ? 1 : 0;

                DateTime tdTodaydate = DateTime.ParseExact(Helper.year4Dig(dtpTranDate.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                DateTime tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtpT1Date.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
                string tcExchangetype = "";
                var tnSegment = cmbMargin.SelectedIndex;
                Int32 tnPrintonlybounced = cboSelectionCriteria.Text.Contains("Print Only Bounced") ? 1 : 0;
                Int32 tnPrintonlyFailures = cboSelectionCriteria.Text.Contains("Print Only Failures") ? 1 : 0;
                _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                // A new proxy gets its own lambda, which hides the loading panel whether or not
                // the reply is valid, then binds the rows.
                _MainReportProxy.MarginClientListCompleted += (src, e) =>
                {
                    lo_UdsWnd.GridControl.ShowLoadingPanel = false;
                    List<getMarginClientMaster> p_mDataList = null;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out p_mDataList))
                    {
                        if (p_mDataList.Count() > 0)
                            lo_UdsWnd.ItemsSource = p_mDataList;
                    }
                };
                _MainReportProxy.MarginClientListAsync(tdTodaydate, tdEnddate, tnAngleselection, tcExchangetype, tcClientNamefilter, tnExcludeEConfirmation,
                tnPrintonlybounced, tnPrintonlyFailures, tntnBenToPoolActual, dtpVarDate.DateTime, tnSegment);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Space opens the combo's drop-down, so the list can be opened from the keyboard. The
        /// three handlers below do the same for their combos.
        /// </summary>
        private void ccboSendOutput_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void ccboOutputFormat_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void ccboNamingConvention_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        private void ccboExchangeSelection_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                (sender as ComboBoxEdit).ShowPopup();
            }
        }

        /// <summary>
        /// Checking entire exchange locks the exchange combo, and GetData then sends an empty
        /// exchange type.
        /// </summary>
        private void chkEntireExchange_Checked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == true)
            {
                ccboExchangeSelection.IsEnabled = false;
            }
        }

        /// <summary>
        /// Unchecking entire exchange unlocks the exchange combo so its text is sent again.
        /// </summary>
        private void chkEntireExchange_Unchecked(object sender, RoutedEventArgs e)
        {
            if (chkEntireExchange.IsChecked == false)
            {
                ccboExchangeSelection.IsEnabled = true;
            }
        }

        /// <summary>
        /// With File output, a blank file name is restored to "MARCALL" when the box loses focus.
        /// </summary>
        private void ctxtFileName_LostFocus(object sender, RoutedEventArgs e)
        {
            if (ccboSendOutput.DisplayText == "File" & ctxtFileName.Text.Trim() == string.Empty)
            {
                ctxtFileName.Text = "MARCALL";
            }
        }

        /// <summary>
        /// Attached to the transaction picker's Validate event, as Dispose shows, and acts only
        /// when validation comes from losing focus. The settings request is tagged "Date_change",
        /// so the reply moves only the dependent dates to the stored values.
        /// </summary>
        private void dtpTranDate_LostFocus(object sender, ValidationEventArgs e)
        {
            try
            {
                if (e != null && e.UpdateSource == UpdateEditorSource.LostFocus)
                {
                    _DayToDayProxy = ServiceFactory.CreateDayToDayClient();
                    _DayToDayProxy.bentoclientDetailsCompleted +=
                        new EventHandler<FenraTo.DayToDayProxy.bentoclientDetailsCompletedEventArgs>(_DayToDayProxy_bentoclientDetailsCompleted);
                    _DayToDayProxy.bentoclientDetailsAsync(dtpTranDate.DateTime, "MarginStatusDeclaration", "Date_change");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Hides the email status window.
        /// </summary>
        private void btnOkStatus_Click(object sender, RoutedEventArgs e)
        {
            this.wndEmailStatus.Hide();
        }

        /// <summary>
        /// Moves focus from the special message back to the send-output combo.
        /// </summary>
        private void ctxtSpecialMessage_LostFocus(object sender, RoutedEventArgs e)
        {
            ccboSendOutput.Focus();
        }

        /// <summary>
        /// With alphabetical selection checked, leaving it moves focus to the range/UDS chooser.
        /// </summary>
        private void chkAlphSlctn_LostFocus(object sender, RoutedEventArgs e)
        {
            if (chkAlphSlctn.IsChecked == true)
            {
                chkRangeUDS.Focus();
            }
        }

        /// <summary>
        /// Keeps a read-only combo's drop-down closed and lets the others open.
        /// </summary>
        private void ccboBox_PopupOpened(object sender, RoutedEventArgs e)
        {
            if ((sender as ComboBoxEdit).IsReadOnly)
                (sender as ComboBoxEdit).IsPopupOpen = false;
            else
                (sender as ComboBoxEdit).IsPopupOpen = true;
        }
        /// <summary>
        /// Rows for the shortcut-key list shown by InfoClick: the action, its key and a description
        /// for OK, Export, Import and Browse.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo.Add(new tbllds { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok to Proceed" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Import", STr2 = "Alt + I", STr3 = "Import Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Browse Data", STr2 = "Alt + B", STr3 = "Browse Data" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo,true);
        }
        public string GetTitle() { return "Margin Status Declaration"; }
        /// <summary>
        /// No control is named for initial focus. The constructor's dispatcher call focuses the
        /// send-output combo instead.
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }

        /// <summary>
        /// Detaches named handlers, aborts the service clients and clears every field and control
        /// reference. Several controls are used without null checks, so it must run only once. Each
        /// detach must also come before the reference it uses is set to null.
        /// </summary>
        public void Dispose()
        {
            if (mDos != null)
            {
                mDos.GetMarginDosDeclarationCompleted -= mDos_GetMarginDosDeclarationCompleted;
                mDos.MarginDeclEntirePDFCompleted -= mDos_MarginDeclEntirePDFCompleted;
                mDos.Abort();
                mDos = null;
            }   
            if (wndEmailStatus != null) wndEmailStatus = null;
            if (chkRangeUDS != null)
            {
                chkRangeUDS.SelectedIndexChangedHandler -= chkRangeUDS_SelectedIndexChangedHandler; chkRangeUDS = null;
            }
            if (lo_UdsWnd != null)
            {
                lo_UdsWnd.Closed -= lo_UdsWnd_Closed;
                lo_UdsWnd.RadioButtonChecked -= lo_UdsWnd_RadioButtonChecked;
                lo_UdsWnd.SearchDone -= lo_UdsWnd_SearchDone;
                lo_UdsWnd = null;
            }
            if (_MainReportProxy != null)
            {
                _MainReportProxy.GetMarginEmailDetailsCompleted -= mClient_GetMarginEmailDetailsCompleted;
                _MainReportProxy.MargincsvexportCompleted -= mClient_MargincsvexportCompleted;
                _MainReportProxy.MarginexcircallCompleted -= mClient_MarginexcircallCompleted;
                _MainReportProxy.Abort();
                _MainReportProxy = null;
            }
            if (_Duplex != null)
            {
                _Duplex.SendMarginStatusMailCompleted -= loWebSrv_SendMarginStatusMailCompleted;
                _Duplex.DownloadFileCompleted -= loWebSrv_DownloadFileCompleted;
                _Duplex.MarginexcircallPDFCompleted -= mClient_MarginexcircallPDFCompleted;
                _Duplex.MarginclientdigitallistCompleted -= mClient_MarginclientdigitallistCompleted;
                _Duplex.Abort();
                _Duplex = null;
            }
            if (mOptionHistory != null)
            {
            mOptionHistory.Abort();
            mOptionHistory = null;
            }
            if (_MISReportProxy != null)
            {
                _MISReportProxy.SaveLayoutGridCompleted -= loSvc1_SaveLayoutGridCompleted;
                _MISReportProxy.Abort();
                _MISReportProxy = null;
            }
            // The download handler is removed before DownloadEngine is set to null further down.
            if (this.DownloadEngine != null) this.DownloadEngine.DownloadFileCompleted -= DownloadEngine_DownloadFileCompleted;
            if (chkAlphSlctn != null)
            {
                chkAlphSlctn.Checked -= new RoutedEventHandler(chkAlphSlctn_Checked);
                chkAlphSlctn = null;
            }
            if (chkEntireAc != null)
            {
                chkEntireAc.Checked -= new RoutedEventHandler(chkEntireAc_Checked);
                chkEntireAc.Unchecked -= new RoutedEventHandler(chkEntireAc_Unchecked);
                chkEntireAc = null;
            }
            if (chkAlphSlctn != null)
            {
                chkAlphSlctn.LostFocus -= new RoutedEventHandler(chkAlphSlctn_LostFocus);
                chkAlphSlctn.Checked -= new RoutedEventHandler(chkAlphSlctn_Checked);
                chkAlphSlctn.Unchecked -= new RoutedEventHandler(chkAlphSlctn_Unchecked);
                chkAlphSlctn = null;
            }
            if (btnFromName != null)
            {
                btnFromName.Click -= new RoutedEventHandler(btnFromName_Click);
                btnFromName = null;
            }
            if (btnToName != null)
            {
                btnToName.Click -= new RoutedEventHandler(btnToName_Click);
                btnToName = null;
            }
            if (btnUDS != null)
            {
                btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
                btnUDS = null;
            }
            if (ccboOutputFormat != null)
            {
                ccboOutputFormat.KeyDown -= new KeyEventHandler(ccboOutputFormat_KeyDown);
                ccboOutputFormat = null;
            }
            if (ccboNamingConvention != null)
            {
                ccboNamingConvention.KeyDown -= new KeyEventHandler(ccboNamingConvention_KeyDown);
                ccboNamingConvention = null;
            }
            if (ccboExchangeSelection != null)
            {
                ccboExchangeSelection.KeyDown -= new KeyEventHandler(ccboExchangeSelection_KeyDown);
                ccboExchangeSelection = null;

            }
            if (chkEntireExchange != null)
            {
                chkEntireExchange.Checked -= new RoutedEventHandler(chkEntireExchange_Checked);
                chkEntireExchange.Unchecked -= new RoutedEventHandler(chkEntireExchange_Unchecked);
                chkEntireExchange = null;
            }
            app = null;
            _IsPageLoaded = false;
            WhatsAppCall = false;
            lstSlctOutput = null;
            lstMarginStatusRptSrch = null;
            _RptTabCntr = 0;
            _grdString = null;
            tcMainstring = null;
            OptionName = null;
            OraTableName = null;
            lcPreviousUDS = null;
            Counter = 0;
            FileExt = null;
            DigDownLocation = null;
            // The transaction picker's Validate handler is removed here, before the pickers are
            // set to null below, because detaching afterwards would throw NullReferenceException.
            dtpTranDate.Validate -= dtpTranDate_LostFocus;
            loOutputFormat = null;
            loNamingConvention = null;
            loExchangeSelection = null;
            _SearchGrid = null;
            lcFieldHeader = null; lcFieldName = null; lnColumnWidth = null; lcDataType = null; lcColumnVisible = null; lcColumnSummary = null;
            ReportName = null; lcOutputFormat = null; tcTelnoFen = null; tcOfficeAddress = null; tcTeleFaxNo = null; tcWebsite = null;
            tcEmailId = null; tcDealingOfficeAddress = null; tcPlace = null; tcReportName = null;
            tcRptNameStr = null; lcNamingConvention = null; lstFileName = null;
            this.DownloadEngine = null;
            objSFD = null;
            lstShortcutInfo = null;
            strm = null;//stream reader
            fileStream = null;//File Stream;
            lcUDSValues = null;
            diag = null;
            SelCri = null;
            fileDialog = null;
            lstEmailLogGrid = null;
            navCrud = null;
            ntxtNoOfCopies = null;
            objSFD = null;
            prgrBarPrint = null;
            // The button is accessed without a null check, so this step depends on the control
            // still being present when Dispose runs.
            btnOkStatus.Click -= new RoutedEventHandler(btnOkStatus_Click);
            btnOkStatus = null;
            cboSelectionCriteria.ValueMember = cboSelectionCriteria.DisplayMember = null;
            cboSelectionCriteria.ItemsSource = null;
            cboSelectionCriteria.StyleSettings = null;
            cboSelectionCriteria = null;
            if (ccboSendOutput != null)
            {
                ccboSendOutput.KeyDown -= new KeyEventHandler(ccboSendOutput_KeyDown);
                ccboSendOutput.PopupOpened -= new RoutedEventHandler(ccboBox_PopupOpened);
                ccboSendOutput.SelectedIndexChanged -= new RoutedEventHandler(ccboSendOutput_SelectedIndexChanged);
                ccboSendOutput.ItemsSource = null;
                ccboSendOutput = null;
            }
            chkPageSkip = null;
            ClCode = CltName = ClStatus = null;
            ctxtFileName.LostFocus -= new RoutedEventHandler(ctxtFileName_LostFocus);
            ctxtFileName = null;
            ctxtSpecialMessage.LostFocus -= new RoutedEventHandler(ctxtSpecialMessage_LostFocus);
            ctxtSpecialMessage = null;
            dtpBenToPoolendDate = dtpBenToPoolDate = dtpVarDate = dtpTranDate = dtpT1RecptDate = dtpT1Date = dtpMarketDate = null;
            DuplexExpStatus = null;
            if (DupStatus != null)
            {
                DupStatus.Clear();
                DupStatus = null;
            }
            if (GrConEmailDtlsPage != null)
            {
                GrConEmailDtlsPage.Columns.Clear();
                GrConEmailDtlsPage.ItemsSource = null;
                GrConEmailDtlsPage = null;
            }
            if (grConEmailStatus != null)
            {
                grConEmailStatus.Columns.Clear();
                grConEmailStatus.ItemsSource = null;
                grConEmailStatus = null;
            }
            if (GrConExportPage != null)
            {
                GrConExportPage.Columns.Clear();
                GrConExportPage.ItemsSource = null;
                GrConExportPage = null;
            }
            grpExportPage = grpEmailDtlsPage = null;
            if (grVwEmailDtlsPage != null)
            {
                grVwEmailDtlsPage.DataContext = null;
                grVwEmailDtlsPage = null;
            }
            if (grVwEmailStatus != null)
            {
                grVwEmailStatus.DataContext = null;
                grVwEmailStatus = null;
            }
            if (grVwExportPage != null)
            {
                grVwExportPage.DataContext = null;
                grVwExportPage = null;
            }
            if (objUploader != null)
            {
                objUploader.UploadError -= new EventHandler<DevExpress.Xpf.Controls.UploadErrorEventArgs>(objUploader_UploadError);
                objUploader.FileUploadCompleted -= new EventHandler<DevExpress.Xpf.Controls.UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader = null;
            }
            lytGrpTop = lytGrpMain = lyoutEmailStautus = null;
            lytUdsRange = lytToName = lytTo = lytSpecialMessage = lytRepSlctn = lytRangeUDS = lytFromName = lytFrom = lytFileName = lytEntireAc = lytAlphSlctn = null;
            tbItmPage = tbExportStatus = tbExportPage = tbEmailDetails = null;
            // The tab items are cleared and the data contexts released before the references are
            // dropped.
            tbCntlMain.Items.Clear(); tbCntlMain.DataContext = null; tbCntlMain = null;
            txtFrom = txtTo = null;
            txtFromName = txtToName = txtUdsSelection = null;
            if (ZipFileName != null)
            {
                ZipFileName.Clear();
                ZipFileName = null;
            }
            dtpBenToPoolDate = null;
            LayoutRoot.DataContext = null; LayoutRoot = null;
            this.DataContext = null; this.Content = null;
        }
    }
}
