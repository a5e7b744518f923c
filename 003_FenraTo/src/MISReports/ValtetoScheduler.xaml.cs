/*
 * Schedules server-side jobs for the current firm from a DevExpress grid. The constructor builds a
 * catalogue that maps display option names to server job names, the jobs tab lists the server rows
 * that match it, and double-clicking a ticked row opens that job's parameter window. Those windows
 * write settings into fields on this control and, for some jobs, a marker into the row's
 * JobParamFileName, which scheduledJob checks before it allows a save. On save or delete,
 * SetJobURL rewrites each ticked row's url and queryString from those fields; the list is then
 * serialized, compressed and uploaded as a randomly named file, and the iTrade service inserts or
 * deletes jobs from it, returning statuses that are copied back into the grid. The finished-job
 * log must have arrived before a "Live - " job is saved, because the re-run prompt reads it.
 */
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using Model;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.GeneralUtilities.Export.FTFrontEndFiles;
using FenraTo.iTradeProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReport.StatutoryReports;
using FenraTo.MISReportProxy;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports.NetPosition;
using FenraTo.UtilityServiceProxy;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Documents;
using System.Windows.Input;
using FenraTo.DayToDay.HoldingTransactionCharges;
using System.Data;
using DevExpress.Xpf.Grid;
using DefaultBoolean = DevExpress.Utils.DefaultBoolean;
using ComboBoxEditSettings = DevExpress.Xpf.Editors.Settings.ComboBoxEditSettings;

namespace FenraTo.MISReports
{
    /// <summary>
    /// Interaction logic for ValtetoScheduler.xaml
    /// </summary>
    public partial class ValtetoScheduler : BaseControl, IBaseControl
    {
        #region Variable
        /// <summary>
        /// Addon service client, created only in the brPersonalAd2031 mode to record option history
        /// on refresh; Dispose aborts it if it is set.
        /// </summary>
        AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// Application object; its gcUserid names layout saves and its Current_Url is the base from
        /// which SetJobURL derives every job page address.
        /// </summary>
        App app = (App)Application.Current;
        double Current_PageWidth;
        List<ModelValtetoScheduler> pics = new List<ModelValtetoScheduler>();
        /// <summary>
        /// Rows added here are appended after the server's rows each time the scheduled-log reply
        /// is shown, so they appear at the end of the running-jobs grid.
        /// </summary>
        List<ValtetoJobSchedulerLog> manuallyScheduledJob = new List<ValtetoJobSchedulerLog>();
        /// <summary>
        /// Finished-job log from the last GetFinishJobDetails reply. It stays null until the first
        /// reply, and scheduledJob reads it for every ticked "Live - " row, so a refresh must have
        /// completed before such a save.
        /// </summary>
        List<ValtetoFinishJobLog> _FinishJobLog = null;
        /// <summary>
        /// Settings object shared by the Client Master Transmission and Manual Position panels. It
        /// is filled from the server in the bentoclientDetails reply and written back by
        /// btnsavesetting, and tcopt decides which checkboxes its fields mean, so tcchkCrBalInt
        /// holds different checkboxes in the two modes.
        /// </summary>
        benoperation _benoperation = new benoperation();
        public MenuPage loMainPage;
        /// <summary>
        /// Each service call creates a fresh client and stores it here, replacing the earlier
        /// reference; Dispose only unhooks and aborts whichever instance is stored last.
        /// </summary>
        DayToDayServiceClient _daytodaypro = null;
        UtilityServiceClient _proxyUtility = null;
        iTradeServiceClient _proxyItrade = null;
        MISReportsServiceClient _MISReportProxy = null;
        string p_Error;
        /// <summary>
        /// Either "brPersonalAd2031" or "brLdEquateOp2087"; it selects the job catalogue, the
        /// argument sent to getjobs and GetFinishJobDetails, and the title from GetTitle.
        /// </summary>
        string OptionType;
        /// <summary>
        /// The tc, tn and ln fields below receive the FT Position File Export window's settings
        /// through AssignFTPositionDetails; the ExecuteValteto branch of SetJobURL joins tdPOADate,
        /// the stock and POA fields and the tn and ln flags with '|' in a fixed order.
        /// </summary>
        string tcDataString = string.Empty;
        string tcUserid = string.Empty;
        string tcUserpass = string.Empty;
        string tcFirmFilter = string.Empty;
        string tcStockFile = string.Empty;
        string tcPOAFile = string.Empty;
        string tcFilePath = string.Empty;
        string tcFinancialyear = string.Empty;
        string tcExportDataFor = string.Empty;
        int tnPOASeprateFile = 0;
        int tnDeliverBenefit = 0;
        int tnIgnoreOutstandingSales = 0;
        int tnVarMargin = 0;
        double tnCreditforSaleHairCut = 0;
        string tcVersionControl = string.Empty;
        string tcGlobShortLongTerm = string.Empty;
        string tcSTTAnnexurePrintOut = string.Empty;
        int tnBranchSort = 0;
        /// <summary>
        /// Set to 1 or 0 from the Modified checkbox when the Client Master Transmission panel's OK
        /// is pressed; it is sent as its own field in the ExecuteValteto query.
        /// </summary>
        int tnModified = 0;
        int tnEntireStock = 0;
        int tnExtPoaQty = 0;
        int tnDeducttodayqty = 0;
        int tnStockLoginCal = 0;
        int tnCFSHairCut0 = 0;
        /// <summary>
        /// Both dates default to 1 January of year 100, parsed with the en-GB culture, so until the
        /// Client Master Transmission OK runs, SetJobURL sends that default date formatted as
        /// dd/MM/yyyy.
        /// </summary>
        DateTime tdStartdate = DateTime.ParseExact("01/01/0100", "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        DateTime tdEnddate = DateTime.ParseExact("01/01/0100", "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
        int lnIpaddress = 0;
        int lnActiveclients = 0;
        int lnHasindicator = 0;
        int lnNriclearstocks = 0;
        int lnIgnorePoabenefitflag = 0;
        int lnIgnoreswprovider = 0;
        int lnNricfs = 0;
        /// <summary>
        /// Manual Position parameters. AssignParameters fills them once when the exchange list
        /// arrives and again on that panel's Save, and SetJobURL joins every field with commas into
        /// the ExecuteValteto query.
        /// </summary>
        FTPositionExportParam vParam = new FTPositionExportParam();
        /// <summary>
        /// Text taken from the Span Interest Calculation window's event sender; it is appended
        /// unchanged to the SpanInterestCal.aspx query and stays empty until that window raises its
        /// event.
        /// </summary>
        public string SpanIntCalCharges = string.Empty;
        List<ModFTPositionExport> mPositionExport = new List<ModFTPositionExport>();
        List<FTPositionExportGrid> mPositionExportGrid = new List<FTPositionExportGrid>();
        Uploader objUploader = null;
        List<ExportStatus> mExportStatus = new List<ExportStatus>();
        Dictionary<string, List<FTPositionExportGrid>> dictPositionExportGrid = new Dictionary<string, List<FTPositionExportGrid>>();
        Dictionary<string, List<ModFTPositionExport>> dictPositionExport = new Dictionary<string, List<ModFTPositionExport>>();
        /// <summary>
        /// Catalogue from display option name to server job name, filled in the constructor by mode
        /// and firm. FillGrid matches keys ignoring case, but the indexer in SetJobURL uses the
        /// dictionary's default comparer, so a ticked row must carry the exact key text or the
        /// lookup throws KeyNotFoundException.
        /// </summary>
        Dictionary<string, string> dictjobName = new Dictionary<string, string>();
        int lnRowid = 0;
        /// <summary>
        /// Created when Dp Holding is double-clicked. Once it is non-null, AssignParameters and
        /// SetJobURL take the version control text and the extra comma fields from its controls
        /// instead of this control's panel.
        /// </summary>
        FTPositionFileExport objFTPositionFileExport = null;
        FTOdinMarginUpload objFTOdinMarginUpload = null;
        /// <summary>
        /// Modal host window, recreated on each double-click that needs one; the OK and Save
        /// handlers of the hosted panel close it.
        /// </summary>
        BaseDXWindow loBaseDx = null;
        /// <summary>
        /// "ClientMasterTrans" or "ManualPosDer", set on double-click before the saved settings are
        /// requested; AssignSetting, btnsavesetting and the layout name all branch on it.
        /// </summary>
        string tcopt = string.Empty;
        BeneficaryCharges _objBenCharges = null;
        SpanInterestCalculation _objSpanInterestCalculation = null;
        Uploader oUploader;
        /// <summary>
        /// Online/Offline Brokerage parameters copied from that panel by
        /// AssignOnlineOfflineParameter. An empty branch or product filter means every item was
        /// selected.
        /// </summary>
        string lcFirmFilter = string.Empty;
        string lcProdFilter = string.Empty;
        string lcBranchFilter = string.Empty;
        DateTime ldStartDateOnOff;
        DateTime ldEndDateOnOff;
        /// <summary>
        /// T-Day and Difference start as "0" and are sent as text in the ExecuteONOFFJob query.
        /// </summary>
        string TDay = "0";
        string Difference = "0";
        /// <summary>
        /// One e-mail field shared by several jobs: the Online Offline save sets it from txtEmail
        /// and the Collateral save from txtCollEmailID, so whichever ran last is sent for the PASM,
        /// ONOFF, Collateral and Equate margin queries.
        /// </summary>
        string emailAddress = string.Empty;
        List<getFirmDetails> _FirmDetails = new List<getFirmDetails>();
        List<ProductDetails> _ProductDetails = new List<ProductDetails>();
        List<BranchDetails> _BranchDetails = new List<BranchDetails>();
        CashSegCumulative _CashSegCumulative = null;
        STTAnnexurePrintOut _STTAnnexurePrintOut = null;
        /// <summary>
        /// Non-modal parameter window that is currently open. The double-click cases that use it do
        /// nothing while it is non-null, and their Closed handlers set it back to null so the next
        /// double-click can open another.
        /// </summary>
        DXWindow frmWindow = null;
        /// <summary>
        /// Set by deleteJob or insertJob just before scheduledJob. When true, the Live re-run
        /// prompt and the parameter-marker checks are skipped, and the value is passed to
        /// InsertJobDetailsAsync.
        /// </summary>
        bool isDelete = false;
        DateTime tdPOADate;
        /// <summary>
        /// Beneficiary charge parameters. An empty object is created in the Personal Addon mode and
        /// replaced by the window's own object when it raises BeneChrgAutoScheduler; SetJobURL
        /// reads 26 of its fields for BenCharges.aspx rows.
        /// </summary>
        public BenCharParam BenParam;
        #endregion

        #region Constructor
        public ValtetoScheduler(string OptionType)
        {
            // Only one instance of this screen is allowed; InitializeComponent must run before any
            // named control below is touched, and the toolbar becomes the current action control.
            this.AllowMultipleInstance = false;
            this.OptionType = OptionType;
            InitializeComponent();
            _CurrActionControl = myOperation;
            ShortCutBind();

            // Schedule types offered in the job type column. The strings "Hourly", "Minutely" and
            // "Daily" are compared literally in the cell and focus handlers, so renaming one here
            // changes which interval rules apply.
            List<SchedulerJobType> jtype = new List<SchedulerJobType>()
            {
                new SchedulerJobType(){jobtype1="Daily"},
                new SchedulerJobType(){jobtype1="Quartely"},
                new SchedulerJobType(){jobtype1="Minutely"},
                new SchedulerJobType(){jobtype1="Hourly"},
                new SchedulerJobType(){jobtype1="Monthly"},
                new SchedulerJobType(){jobtype1="Yearly"}
            };

            // ValueMember and DisplayMember are both jobtype1, so the cell stores the same text it
            // shows, and that text is what the handlers compare.
            var editFindNext = new ComboBoxEditSettings
            {
                ValueMember = "jobtype1",
                DisplayMember = "jobtype1",
                ItemsSource = jtype
            };
            this.colJobType.EditSettings = editFindNext;
            // The settings object is already attached to the column, so these flags set afterwards
            // still take effect on it.
            editFindNext.AutoComplete = true;
            editFindNext.ImmediatePopup = true;

            LayoutRoot.KeyUp += new KeyEventHandler(LayoutRoot_KeyUp);
            // Formatting as dd/MM/yyyy and parsing back with en-GB strips the time of day. The
            // Client Master start date defaults to yesterday and its end date to today.
            dtxtStartDate.EditValue = System.DateTime.ParseExact(System.DateTime.Today.AddDays(-1).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtxtEndDate.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dteTranDate.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            nchkEntireClient.IsChecked = true;
            // Fixed single-entry lists. AssignParameters casts SelectedItem to ExportData,
            // WriterExposure and VersionControl, so each combo needs a selection, and
            // combo_LostFocus picks index 0 when none is chosen.
            var exportfor = new List<ExportData>() { 
                                new ExportData() { ExportDataFor = "Equate" } };

            cboExportDataFor.ItemsSource = exportfor;

            var version = new List<VersionControl>() { 
                                             new VersionControl() { version = "3.0.44-A" } };

            cboVersionControl.ItemsSource = version;
            cboVersionControl.IsEnabled = false;
            // Five writer exposure methods for the Manual Position panel; the chosen text is saved
            // as tcCrSaleHairCut and sent as tcOptionwriterexposure.
            var expo = new List<WriterExposure>() { 
                                             new WriterExposure() { exposer = "Ex-As Method" } ,
                                             new WriterExposure() { exposer = "Strike Price Method" } ,
                                             new WriterExposure() { exposer = "Global OS Method" } ,
                                             new WriterExposure() { exposer = "Zero Method" } ,
                                             new WriterExposure() { exposer = "Closing Market" } };

            cboWriterExposer.ItemsSource = expo;

            // Toolbar wiring: Save schedules, ClearData deletes and Refresh reloads the current
            // tab. Each lambda returns true whatever the outcome, because the results are reported
            // by message boxes.
            myOperation.SaveFunc = () => { insertJob(); return true; };
            myOperation.RefreshFunc = () => { RefreshData(); return true; };
            myOperation.ClearDataFunc = () => { deleteJob(); return true; };
            myOperation.InfoFunc = () => { InfoClick(); return true; };
            btnSave.SaveFunc = () => { btnSave_SaveClick(); return true; };
            BtnClTransOk.OkFunc = () => { BasicButtons_OkClick(); return true; };
            btnSave.SettingsFunc = () => { btnsavesetting(); return true; };
            // The Online Offline and Collateral save buttons both call btnSaveOnOff_SaveClick,
            // which tells them apart by the focused row's option name.
            btnSaveOnOff.SaveFunc = () => { btnSaveOnOff_SaveClick(); return true; };
            btnEmailSaveColl.SaveFunc = () => { btnSaveOnOff_SaveClick(); return true; };
            // The settings buttons of both the Client Master and the Manual Position panels call
            // btnsavesetting, which tells them apart by tcopt.
            BtnClTransOk.SettingsFunc = () => { btnsavesetting(); return true; };

            // Personal Addon - I (Auto Scheduler)
            if (this.OptionType == "brPersonalAd2031")
            {
                // An empty parameter object exists from the start, so a Beneficary Charges row has
                // values to read even before its window is used.
                BenParam = new BenCharParam();

                // The catalogue depends on the firm number; Helper.MyCondition also selects the
                // first group. Each job name is a prefix plus the firm number with every '0'
                // removed, for example "ABC-000001" becomes "ABC-1" and "A0B-000010" becomes
                // "AB-1".
                if (CurrentCompany.Firmnumber == "UTI-000001" || CurrentCompany.Firmnumber == "MAG-000001" || Helper.MyCondition())
                {
                    dictjobName.Add("PASM Login-Logout Details", "LD_AD_IE_PASM_LOGINOUT_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("PASM Audit History Details", "LD_AD_IE_PASM_AUDITHIS_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("PASM ID Management Details", "LD_AD_IE_PASM_IDMANAGE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("PASM PROFILE Details", "LD_AD_IE_PASM_PROFILE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Global Short-Long Term Details", "LD_AD_GLOB_SHORTLONG_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Global Net OS Cash Segment Details", "LD_AD_GLOB_NETOS_DET_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Global Transaction PL Derivative Segment", "LD_AD_GLOB_TRANPLDRV_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("STT Client Breakup", "LD_AD_STTCLBREAKUP_" + CurrentCompany.Firmnumber.Replace("0", ""));
                }
                else if (CurrentCompany.Firmnumber == "GLT-000001")
                {
                    // For this firm only one job appears in the catalogue, so FillGrid drops every
                    // other server row.
                    dictjobName.Add("Global Short-Long Term Details", "LD_AD_GLOB_SHORTLONG_" + CurrentCompany.Firmnumber.Replace("0", ""));
                }
                else if (CurrentCompany.Firmnumber == "WFL-000001")
                {
                    dictjobName.Add("Kotak API", "LD_AD_KOTAKAPI_" + CurrentCompany.Firmnumber.Replace("0", ""));
                }
                else
                {
                    // Default catalogue for other firms in this mode; these five names select the
                    // Online Offline, BenCharges, SpanInterestCal, Collateral and Import Receipt
                    // branches of SetJobURL through the row's url.
                    dictjobName.Add("Online Offline Brokerage", "LD_AD_IE_ONOFF_BROK_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Beneficary Charges", "LD_AD_IE_BENCHARGES_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Span Interest Calculation", "LD_AD_IE_SpanIntCal_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Collateral Demat Details", "LD_AD_IE_CollDemat_" + CurrentCompany.Firmnumber.Replace("0", ""));
                    dictjobName.Add("Import Receipt Entries", "LD_AD_IE_ReceiptEntity_" + CurrentCompany.Firmnumber.Replace("0", ""));
                }
            }
            // Valteto Scheduler
            else if (this.OptionType == "brLdEquateOp2087")
            {
                // Catalogue for the brLdEquateOp2087 mode. Dictionary.Add throws ArgumentException
                // on a repeated key, so every display name here must be unique or the constructor
                // fails.
                dictjobName.Add("Client Master Transmission", "LD_AD_IE_CLMASTTRANS_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Dp Holding", "LD_AD_IE_DPHOLDING_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Manual Position (Derivatives Segment)", "LD_AD_IE_MANUALPOS_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Equate Margin Upload", "LD_AD_IE_MarginUpload_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span Margin for NSEF", "LD_AD_IE_SPAN_NSEF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span Margin for NSEC", "LD_AD_IE_SPAN_NSEC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span Margin for CALTATRA", "LD_AD_IE_SPAN_CALTATRA_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span Margin for MCXC", "LD_AD_IE_SPAN_MCXC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span Margin for NCDX", "LD_AD_IE_SPAN_NCDX_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Var Margin for BSE", "LD_AD_IE_VAR_BSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Var Margin for NSE", "LD_AD_IE_VAR_NSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Var Margin for MCXSX", "LD_AD_IE_VAR_MCXSX_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("MVM Margin for NSEF", "LD_AD_IE_MVM_NSEF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("MVM Margin for NSEC", "LD_AD_IE_MVM_NSEC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("MVM Margin for MCXC", "LD_AD_IE_MVM_MCXC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for NSE", "LD_AD_IE_SCRIP_NSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for BSE", "LD_AD_IE_SCRIP_BSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for NSEF", "LD_AD_IE_SCRIP_NSEF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for NSEC", "LD_AD_IE_SCRIP_NSEC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for MCXC", "LD_AD_IE_SCRIP_MCXC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for CALTATRA", "LD_AD_IE_SCRIP_CALTATRA_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for NCDX", "LD_AD_IE_SCRIP_NCDX_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Scrip Master for NSECO", "LD_AD_IE_SCRIP_NSECO_" + CurrentCompany.Firmnumber.Replace("0", ""));
                // The "Live - " entries are the rows that scheduledJob checks against today's
                // finished log before saving.
                dictjobName.Add("Live - Span Margin", "LD_AD_IE_SPAN_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Scrip Master", "LD_AD_IE_SCRIP_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Client Master Transmission", "LD_AD_IE_CLIENT_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Dp Holding", "LD_AD_IE_DPHG_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Manual Position (Derivatives Segment)", "LD_AD_IE_Deriv_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Equate Margin Upload", "LD_AD_IE_Equate_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Var Margin", "LD_AD_IE_VAR_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - MVM Margin", "LD_AD_IE_MVM_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Spread Instrument", "LD_AD_IE_SPRINST_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Spread Instrument NSEF", "LD_AD_IE_SpreadInstrF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Spread Instrument NSEC", "LD_AD_IE_SpreadInstrC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("MVM Margin for CALTATRA", "LD_AD_IE_MVM_CALTATRA_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("MVM Margin for NCDX", "LD_AD_IE_MVM_NCDX_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Span_1 Margin for NSEF", "LD_AD_IE_Span_1_NSEF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Import NSE PS03 B/F Position", "LD_AD_IE_IMPS_NSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Live - Template Instrument", "LD_AD_IE_TEMPINST_Live_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Closing Rate for BSE", "LD_AD_IE_CLRATE_BSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Closing Rate for NSEC", "LD_AD_IE_CLRATE_NSEC_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Closing Rate for NSECO", "LD_AD_IE_CLRATE_NSECO_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Closing Rate for NSEF", "LD_AD_IE_CLRATE_NSEF_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Closing Rate for NCDX", "LD_AD_IE_CLRATE_NCDX_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Participant Master", "LD_AD_IE_Participant_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Sector Master for NSE", "LD_AD_IE_SecMast_NSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
                dictjobName.Add("Sector Master for BSE", "LD_AD_IE_SecMast_BSE_" + CurrentCompany.Firmnumber.Replace("0", ""));
            }

            // Requests exchange details at start-up; the reply fills lookupExchange and seeds
            // vParam with this screen's defaults.
            _proxyUtility = ServiceFactory.CreateUtilityServiceClient();
            _proxyUtility.getExchangeDetailsCompleted += new EventHandler<FenraTo.UtilityServiceProxy.getExchangeDetailsCompletedEventArgs>(webSrv_getExchangeDetailsCompleted);
            _proxyUtility.getExchangeDetailsAsync(" ");
            // Sets the Online Offline defaults and requests branches and products, whose reply
            // also runs AssignOnlineOfflineParameter.
            callOnlineOfflineData();
        }
        #endregion

        #region Event
        /// <summary>
        /// Reply to the saved-settings request made when Client Master Transmission or Manual
        /// Position is double-clicked. A new client and handler are created for each double-click.
        /// </summary>
        private void _daytodaypro_bentoclientDetailsCompleted(object sender, bentoclientDetailsCompletedEventArgs e)
        {
            try
            {
                List<ListContainer> lCont;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out lCont))
                    {
                        // Only the fifth container carries the settings. If it is empty,
                        // _benoperation and the panel keep their earlier values; fewer than five
                        // containers throw, and the catch below logs it.
                        if (lCont[4].ListItem != null && lCont[4].ListItem.Length > 0)
                        {
                            _benoperation = ServerSerialization.Client.Deserialize(lCont[4].ListItem) as benoperation;
                            AssignSetting();
                        }
                    }
                }
            }
            catch(Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Copies _benoperation onto the panel selected by tcopt; btnsavesetting does the reverse
        /// with the same field mapping.
        /// </summary>
        private void AssignSetting()
        {
            if (_benoperation != null)
            {
                if (tcopt == "ManualPosDer")
                {
                    // Needs the exchange list from the start-up reply. If it has not arrived, the
                    // Where call below throws and the calling handler's catch logs it.
                    var result = ((List<getExchangemaster>)lookupExchange.ItemsSource);

                    // Saved exchanges are matched by CODE and OPERATION together. Saved entries
                    // with no match are ignored, and rows absent from the saved list keep their
                    // current selection.
                    foreach (var exch in _benoperation.tcExchange)
                    {
                        var obj1 = result.Where(x => x.CODE == exch.CODE && x.OPERATION == exch.OPERATION).FirstOrDefault();
                        if (obj1 != null)
                        {
                            obj1.SegmentType = exch.SegmentType;
                            obj1.NSelect = exch.NSelect;
                        }
                    }

                    // The lookup text becomes the comma-joined codes of selected rows, for example
                    // "NSE,BSE" when those two rows are selected.
                    lookupExchange.Text = String.Join(",", result.Where(x => x.NSelect == true || x.NSelect==true).Select(y => y.CODE));
                    cboWriterExposer.Text = _benoperation.tcCrSaleHairCut;
                    chkDealerMaseter.IsChecked = _benoperation.TCCLBAL;
                    chkDealerFECode.IsChecked = _benoperation.tcchkCrBalInt;
                    chkDealerExcSelection.IsChecked = _benoperation.tcchkSetoffBal;
                    chkProductClassification.IsChecked = _benoperation.TCDISLEDBAL;
                    chkLowestDealer.IsChecked = _benoperation.TCEXCLSPANTIMES;
                    chkIgnoreProv.IsChecked = _benoperation.TCHIGHVALFIRST;
                    cboExportDataFor.Text = _benoperation.tcExportDataFor;
                    // The client code is restored only when Entire Client is unchecked; otherwise
                    // the checkbox is set again and the saved code is left out.
                    if (!nchkEntireClient.IsChecked == true)
                    {
                        txtClientCode.Text = _benoperation.tcChngIntAbove;
                    }
                    else
                    {
                        nchkEntireClient.IsChecked = true;
                    }
                }
                else
                {
                    // In Client Master mode the same two boolean fields are reused for the
                    // Modified and Ignore Provider checkboxes.
                    nchkModified.IsChecked = _benoperation.tcchkCrBalInt;
                    nchkIgnPro.IsChecked = _benoperation.tcchkSetoffBal;
                }
            }
        }

        /// <summary>
        /// Saves the panel's settings as a server layout. The settings are serialized into a
        /// LayoutSC, which is serialized and compressed, uploaded under a random name, and then
        /// registered by SaveLayoutGridAsync in the upload handler.
        /// </summary>
        private bool btnsavesetting()
        {
            if (tcopt == "ManualPosDer")
            {
                // Only the selected exchange rows are stored, which is the set AssignSetting later
                // marks as selected again.
                _benoperation.tcExchange = ((List<getExchangemaster>)lookupExchange.ItemsSource).Where(obj => obj.NSelect == true).ToList();
                _benoperation.tcCrSaleHairCut = cboWriterExposer.Text;
                _benoperation.TCCLBAL = chkDealerMaseter.IsChecked == true ? true : false;
                _benoperation.TCDISLEDBAL = chkProductClassification.IsChecked == true ? true : false;
                _benoperation.TCEXCLSPANTIMES = chkLowestDealer.IsChecked == true ? true : false;
                _benoperation.TCHIGHVALFIRST = chkIgnoreProv.IsChecked == true ? true : false;
                _benoperation.tcExportDataFor = cboExportDataFor.Text;
                _benoperation.tcchkCrBalInt = chkDealerFECode.IsChecked == true ? true : false;
                _benoperation.tcchkSetoffBal = chkDealerExcSelection.IsChecked == true ? true : false;
                // With Entire Client unchecked, only the client code is written. With it checked,
                // only the entire-client flag is set, so a client code saved earlier stays in the
                // stream.
                if (!nchkEntireClient.IsChecked == true)
                {
                    _benoperation.tcChngIntAbove = txtClientCode.Text;
                }
                else
                {
                    _benoperation.tcchkentireclients = nchkEntireClient.IsChecked == true ? true : false;
                }
            }
            else
            {
                _benoperation.tcchkCrBalInt = nchkModified.IsChecked == true ? true : false;
                _benoperation.tcchkSetoffBal = nchkIgnPro.IsChecked == true ? true : false;
            }
            LayoutSC objLayoutSC = new LayoutSC();

            // The layout is keyed by software type "AS", the user id, report code 1 and a layout
            // name. Any tcopt other than ClientMasterTrans is saved under "ManualPosDer".
            objLayoutSC.cSoftwaretype = "AS";
            objLayoutSC.gcUserName = app.gcUserid;
            objLayoutSC.NReportCode = 1;
            if (tcopt == "ClientMasterTrans")
                objLayoutSC.LayoutName = "ClientMasterTrans";
            else
                objLayoutSC.LayoutName = "ManualPosDer";
            objLayoutSC.Status = "S";
            objLayoutSC.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);

            byte[] data = ServerSerialization.Client.Serialize(objLayoutSC);
            byte[] bytes = DeCompressor.GetCompressedByteArray(data);

            // Create a random number for the file name.
            Random random = new Random();
            // The name is a random number from 1 to 999999 plus the UTC time of day with ':' and
            // '.' removed, for example 4821 at 09:15:30.1234567 gives "48210915301234567.txt".
            // When the fraction is zero, TimeSpan omits it and the name is shorter.
            string randomFileName =
                string.Format("{0}{1}",
                    random.Next(1, 1000000),
                    Convert.ToString(
                        DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";

            // A new uploader is created on each save, so its handlers are attached to that
            // instance only.
            objUploader = new Uploader(randomFileName, bytes);
            objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);

            // Uploading the file to the web server.
            objUploader.StartUpload();
            return true;
        }

        /// <summary>
        /// The state is compared by its enum name. The handler unhooks itself only after a
        /// successful upload, then asks the MIS service to register the uploaded file by name.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                _MISReportProxy.SaveLayoutGridCompleted += new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());
            }
        }

        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            // Unhooked before the result is checked, so each client instance handles one reply;
            // the service's result text is shown as the message.
            _MISReportProxy.SaveLayoutGridCompleted -= new EventHandler<SaveLayoutGridCompletedEventArgs>(_MISReportProxy_SaveLayoutGridCompleted);
            if (DeCompressor.ErrorHandle(e.Error))
            {
                AppControls.MessageHelper.Show(e.Result, "Layout Window");
            }
        }

        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            // Only the error handler is detached here; the loading indicator is cleared and the
            // upload message is shown.
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            IsLoading = false;
            MessageHelper.Show(e.Message);
        }
        /// <summary>
        /// Splits the firm number on '-', left-pads the first part to three characters with '0' and
        /// removes every '0' from the second, for example "AB-000012" becomes "0AB-12". A firm
        /// number without '-' makes frmdetails[1] throw.
        /// </summary>
        string SplitFirmnumb()
        {
            string[] frmdetails = CurrentCompany.Firmnumber.Split('-');

            return String.Format("{0}-{1}", frmdetails[0].PadLeft(3, '0'), frmdetails[1].Replace("0", ""));
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick. Only the Save entry carries the fourth
        /// value, "AUTOSCHEDULE".
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> Actionlist = new List<tbllds>();
            Actionlist.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            Actionlist.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data" });
            Actionlist.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "AUTOSCHEDULE" });
            Actionlist.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            ShortcutKeyInfo.FillGrid(Actionlist, true);
        }
        void cancelJob()
        {

        }
        /// <summary>
        /// Keeps only server rows whose OptionName equals a catalogue key, ignoring case. Rows come
        /// out grouped by the dictionary's enumeration order, server rows without a key are
        /// dropped, and repeated server rows are all kept.
        /// </summary>
        private void FillGrid(List<ModelValtetoScheduler> mlist)
        {
            List<ModelValtetoScheduler> mJobNames = new List<ModelValtetoScheduler>();
            foreach (var item in dictjobName)
                mJobNames.AddRange(mlist.Where(x => x.OptionName.ToLower() == item.Key.ToLower()));

            // Clearing ItemsSource first makes the grid rebind even when the same list type is
            // assigned.
            grdIeqScheduler.ItemsSource = null;
            grdIeqScheduler.ItemsSource = mJobNames;
        }
        /// <summary>
        /// The finished log is requested first, so _FinishJobLog is loaded for the re-run check.
        /// getjobs then receives 1 in the brPersonalAd2031 mode and 9 in the brLdEquateOp2087 mode.
        /// </summary>
        private void refreshJobs()
        {
            callFinishJob();

            IsLoading = true;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            _proxyItrade.getjobsCompleted += new EventHandler<getjobsCompletedEventArgs>(_proxyItrade_getjobsCompleted);
            if (OptionType == "brPersonalAd2031")  // Personal Addon - I (Auto Scheduler)
                _proxyItrade.getjobsAsync(1);
            else if (OptionType == "brLdEquateOp2087") // Valteto Scheduler
                _proxyItrade.getjobsAsync(9);
        }
        /// <summary>
        /// In the Personal Addon mode, the refresh is first recorded through the addon service; the
        /// scheduled-log request itself takes no mode argument.
        /// </summary>
        private void callSchdeuledJob()
        {
            IsLoading = true;
            if (OptionType == "brPersonalAd2031")
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Auto Scheduler - Refresh Click", 2031);
            }

            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            _proxyItrade.getScheduledJobLogCompleted += new EventHandler<getScheduledJobLogCompletedEventArgs>(webSrv_getScheduledJobLogCompleted);
            _proxyItrade.getScheduledJobLogAsync();
        }
        /// <summary>
        /// Loads the finished-job log for the current mode, passing the same 1 or 9 as refreshJobs.
        /// For any other OptionType no request is sent and IsLoading stays true.
        /// </summary>
        private void callFinishJob()
        {
            IsLoading = true;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            _proxyItrade.GetFinishJobDetailsCompleted += new EventHandler<GetFinishJobDetailsCompletedEventArgs>(iTradeSrv_GetFinishJobDetailsCompleted);
            if (OptionType == "brPersonalAd2031")
            {
                _proxyaddon = ServiceFactory.CreateAddonServiceClient();
                _proxyaddon.OptionHistoryAsync("Personal Addon I", "Auto Scheduler - Refresh Click", 2031);
                _proxyItrade.GetFinishJobDetailsAsync(1);
            }
            else if (OptionType == "brLdEquateOp2087")
            {
                _proxyItrade.GetFinishJobDetailsAsync(9);
            }
        }
        private void deleteJob()
        {
            isDelete = true;
            scheduledJob();
        }
        private void insertJob()
        {
            isDelete = false;
            scheduledJob();
        }
        /// <summary>
        /// Checks run in a fixed order: commit the grid edit, confirm re-runs of Live jobs already
        /// done today, require parameter markers, build URLs, then upload. Any early return cancels
        /// the whole save, and any exception is shown in a message box.
        /// </summary>
        private void scheduledJob()
        {
            try
            {
                // Commits a tick that is still in the cell editor, so it counts as IsRunJob == 1
                // in the filters below.
                grvwIeqScheduler.CommitEditing();

                // Only "Live - " rows ticked for scheduling are checked; a delete skips this
                // prompt.
                List<ModelValtetoScheduler> selecteditem = (((List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource).Where(x => x.OptionName.Contains("Live - ") && x.IsRunJob == 1 && !isDelete).ToList());
                if (selecteditem.Count > 0)
                {
                    foreach (var item in selecteditem)
                    {
                        // A log row matches when OptionNamenew equals the option name, Status is
                        // the literal "Succeded" and the start date's dd/MM/yyyy text equals
                        // today's. If _FinishJobLog is still null, this throws and the catch shows
                        // the message.
                        List<ValtetoFinishJobLog> li = _FinishJobLog.Where(x => x.OptionNamenew.Equals(item.OptionName) && x.Status == "Succeded" && x.StartDate.Date.ToString("dd/MM/yyyy").Equals(DateTime.Today.Date.ToString("dd/MM/yyyy"))).ToList();
                        if (li.Count > 0)
                        {
                            // Answering No cancels the entire save, not only this job; Yes moves
                            // on to the next Live row.
                            var er = MessageHelper.Show(item.OptionName + " Job already Succeded Do You want Re-schedule?", "Reschedule Job", AppControls.MsgBoxBtnType.YesNo);
                            if (er == ErrorWindow.Result.No) return;
                        }
                    }
                }
                // Each parameter check below reads JobParamFileName from the matched rows.
                // The marker it compares against is written by the
                // closing handler of that job's parameter window.
                List<ModelValtetoScheduler> selectLiveSpanMarginItem = ((List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource).Where(x => x.OptionName == "Dp Holding" && x.IsRunJob == 1 && !isDelete).ToList();
                // If any ticked Dp Holding row lacks the "DP" marker, the whole save stops until
                // its parameter window has been closed at least once.
                if (selectLiveSpanMarginItem.Count > 0)
                {
                    if (selectLiveSpanMarginItem.Any(x => x.JobParamFileName != "DP"))
                    {
                        MessageHelper.Show("Please double click on job and fill the Parameters for DP Holding and Sa", "Parameters Empty");
                        return;
                    }
                }
                List<ModelValtetoScheduler> selectMarginUploadItem = ((List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource).Where(x => x.OptionName == "Client Master Transmission" && x.IsRunJob == 1 && !isDelete).ToList();
                if (selectMarginUploadItem.Count > 0)
                {
                    if (selectMarginUploadItem.Any(x => x.JobParamFileName != "CM"))
                    {
                        MessageHelper.Show("Please double click on job and fill the Parameters for Client Master Transmission", "Parameters Empty");
                        return;
                    }
                }
                List<ModelValtetoScheduler> selectMarginUploadItem1 = ((List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource).Where(x => x.OptionName == "Manual Position (Derivatives Segment)" && x.IsRunJob == 1 && !isDelete).ToList();
                if (selectMarginUploadItem1.Count > 0)
                {
                    if (selectMarginUploadItem1.Any(x => x.JobParamFileName != "MA"))
                    {
                        MessageHelper.Show("Please double click on job and fill the Parameters for Manual Position (Derivatives Segment)", "Parameters Empty");
                        return;
                    }
                }
                // All ticked rows, for scheduling or deleting, go to the server in one file.
                List<ModelValtetoScheduler> schedulerJobItem = ((List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource).Where(x => x.IsRunJob == 1).ToList();
                if (schedulerJobItem.Count > 0)
                {
                    // SetJobURL edits the rows in place, so the grid's own row objects are the
                    // ones serialized below.
                    if (!SetJobURL(schedulerJobItem))
                    {
                        setNewGridStatus(schedulerJobItem);
                        return;
                    }
                    Random random = new Random();
                    // Same naming scheme as the layout upload: random number, then the UTC time of
                    // day without separators, then ".txt".
                    string randomFileName = string.Format("{0}{1}", random.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                    // The server receives only the uploaded file name, so the whole row list,
                    // including the rewritten url and queryString, travels inside this compressed
                    // payload.
                    byte[] data = ServerSerialization.Client.Serialize(schedulerJobItem);
                    byte[] bytes = DeCompressor.GetCompressedByteArray(data);
                    oUploader = new Uploader(randomFileName, bytes);
                    oUploader.UploadError += new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);
                    oUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                    oUploader.StartUpload();
                    // The loading state stays on until the InsertJobDetails reply clears it.
                    IsLoading = true;
                }
                else
                    MessageHelper.Show("No Job Selected", "Not Selected");
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// For each ticked row: sets JobName from the catalogue, clears queryString, picks a branch
        /// by which page name the row's server-given url contains, and rewrites url by lower-casing
        /// Current_Url and replacing "service1.svc" with that page's path. The first matching
        /// branch wins, and because the page name stays in the rewritten url, a later save picks
        /// the same branch again.
        /// </summary>
        private bool SetJobURL(List<ModelValtetoScheduler> mValtetoScheduler)
        {
            bool isgood = true;
            mValtetoScheduler.ForEach(x =>
            {
                x.JobName = dictjobName[x.OptionName];
                x.queryString = string.Empty;
                // Live jobs get "OptionName~JobName~jobFor", for example "Live - Var
                // Margin~LD_AD_IE_VAR_Live_ABC-1~" followed by jobFor.
                if (x.url.Contains("Live.aspx"))
                {
                    // Only the part taken from Current_Url is lower-cased; the inserted page path
                    // keeps its own case.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/Live.aspx?lcString=");
                    x.queryString = x.queryString + x.OptionName + "~";
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("ExecutePASMjob.aspx"))
                {
                    // PASM jobs get firm filter|firm number|financial year|JobName|e-mail|jobFor.
                    // eem_id is empty, so the financial year is followed directly by '|'.
                    string eem_id = "";
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "ExecutePASMjob.aspx?srvSendVal=");
                    x.queryString = x.queryString + lcFirmFilter + "|" + CurrentCompany.Firmnumber + "|" + CurrentCompany.FinancialYear + eem_id;
                    x.queryString = x.queryString + "|" + x.JobName;
                    x.queryString = x.queryString + "|" + emailAddress;
                    x.queryString = x.queryString + "|" + x.jobFor;
                }
                else if (x.url.Contains("ExecuteValteto.aspx"))
                {
                    // ExecuteValteto queries start with '|', so the first field is empty. Next
                    // come the POA date in the default DateTime text form, the FT export settings,
                    // the row's FileLocation, OptionName, tnModified, the two dd/MM/yyyy dates and
                    // the seven ln flags.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "ExecuteValteto.aspx?srvSendVal=");
                    x.queryString = x.queryString + "|";
                    x.queryString = x.queryString + tdPOADate + "|" + tcStockFile + "|" + tcPOAFile + "|" + tcFilePath + "|" + tcFinancialyear + "|" + tcExportDataFor + "|" + tnPOASeprateFile + "|" + tnDeliverBenefit + "|" + tnIgnoreOutstandingSales + "|" + tnVarMargin + "|" + tnCreditforSaleHairCut + "|" + tnBranchSort + "|" + tnEntireStock + "|" + tnExtPoaQty + "|" + tnDeducttodayqty + "|" + tnStockLoginCal + "|" + tnCFSHairCut0 + "|" + x.FileLocation;
                    x.queryString = x.queryString + "|" + x.OptionName;
                    x.queryString = x.queryString + "|" + tnModified;
                    x.queryString = x.queryString + "|" + tdStartdate.ToString("dd/MM/yyyy");
                    x.queryString = x.queryString + "|" + tdEnddate.ToString("dd/MM/yyyy");
                    x.queryString = x.queryString + "|" + lnIpaddress;
                    x.queryString = x.queryString + "|" + lnActiveclients;
                    x.queryString = x.queryString + "|" + lnHasindicator;
                    x.queryString = x.queryString + "|" + lnNriclearstocks;
                    x.queryString = x.queryString + "|" + lnIgnorePoabenefitflag;
                    x.queryString = x.queryString + "|" + lnIgnoreswprovider;
                    x.queryString = x.queryString + "|" + lnNricfs;
                    // A trailing '|' opens the comma-separated Manual Position block that follows.
                    x.queryString = x.queryString + "|";

                    // When the FT Position File Export window has never been created, the extra
                    // block is a single ",". Otherwise it holds the age value, bank POA haircut
                    // text, the exchange's Str3 and the selection criteria with ';' turned into
                    // ',' and quotes removed, so "A;B" adds two fields.
                    string SpanIntCalCharges1 = ",";
                    if (objFTPositionFileExport != null)
                    {
                        // The version control text in vParam is replaced from the export window
                        // before joining, overriding the value AssignParameters took.
                        vParam.tcVersioncontrol = objFTPositionFileExport.cboVersionControl.DisplayText;
                        SpanIntCalCharges1 = (objFTPositionFileExport.spinage.Value).ToString() + "," + objFTPositionFileExport.txtBankPOAHrCut.Text + "," + ((FTPositionFileExport.tblld)(objFTPositionFileExport.cboExchange.SelectedItem)).Str3 + "," + (objFTPositionFileExport.cboSelectionCriteria.Text).Replace(";", ",").Replace("'", "");
                    }

                    // The vParam fields are comma-joined in a fixed order. The transaction date
                    // uses the default DateTime text form and the flags appear as 0 or 1; the
                    // multi-exchange fields stay ';'-joined inside one comma field.
                    x.queryString = x.queryString + vParam.tcClientcode + "," + vParam.tcExchangecode + "," + vParam.tcExportdatafor + "," + vParam.tcOperation + "," + vParam.tcOptionwriterexposure + "," + vParam.tcVersioncontrol + "," + vParam.tdTransactiondate + "," + vParam.tnDealerexchangeselection + "," + vParam.tnDealerfrontendcode + "," + vParam.tnDealermaster + "," + vParam.tnEntireclients + "," + vParam.tnOptionselected + "," + vParam.tnProductclassification + "," + vParam.segmentType + "," + vParam.tnLowestDealer + "," + vParam.tnIgnoreprovider + "," + SpanIntCalCharges1;

                    x.queryString = x.queryString + "|" + x.JobName;
                    x.queryString = x.queryString + "|" + x.jobFor;
                    // This suffix is appended to queryString and not to url, so the page receives
                    // "&srvOption=ValtetoScheduler" only if the two are joined downstream.
                    x.queryString = x.queryString + "&srvOption=" + "ValtetoScheduler";

                }
                else if (x.url.Contains("SpanSplit.aspx"))
                {
                    // SpanSplit queries are "tag~JobName~jobFor", for example "Span Margin for
                    // MCXC" gives "MCXC~" plus the job name. An option name not listed adds no
                    // tag, so its query starts with the job name.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/SpanSplit.aspx?lcString=");
                    if (x.OptionName == "Span_1 Margin for NSEF")
                    {
                        x.queryString = x.queryString + "NSEF_1" + "~";
                    }
                    else if (x.OptionName == "Span Margin for NSEF")
                    {
                        x.queryString = x.queryString + "NSEF" + "~";
                    }
                    else if (x.OptionName == "Span Margin for NSEC")
                    {
                        x.queryString = x.queryString + "NSEC" + "~";
                    }
                    else if (x.OptionName == "Span Margin for CALTATRA")
                    {
                        x.queryString = x.queryString + "CALTATRA" + "~";
                    }
                    else if (x.OptionName == "Span Margin for MCXC")
                    {
                        x.queryString = x.queryString + "MCXC" + "~";
                    }
                    else if (x.OptionName == "Span Margin for NCDX")
                    {
                        x.queryString = x.queryString + "NCDX" + "~";
                    }
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("VarMargin.aspx"))
                {
                    // VarMargin.aspx handles both Var and MVM options with the same
                    // "tag~JobName~jobFor" layout; the MVM tags carry only the exchange code, just
                    // like the Var tags.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/VarMargin.aspx?lcString=");
                    if (x.OptionName == "Var Margin for BSE")
                    {
                        x.queryString = x.queryString + "BSE" + "~";
                    }
                    else if (x.OptionName == "Var Margin for NSE")
                    {
                        x.queryString = x.queryString + "NSE" + "~";
                    }
                    else if (x.OptionName == "Var Margin for MCXSX")
                    {
                        x.queryString = x.queryString + "MCXSX" + "~";
                    }
                    else if (x.OptionName == "MVM Margin for NSEF")
                    {
                        x.queryString = x.queryString + "NSEF" + "~";
                    }
                    else if (x.OptionName == "MVM Margin for NSEC")
                    {
                        x.queryString = x.queryString + "NSEC" + "~";
                    }
                    else if (x.OptionName == "MVM Margin for MCXC")
                    {
                        x.queryString = x.queryString + "MCXC" + "~";
                    }
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("ScripMaster.aspx"))
                {
                    // ScripMaster.aspx also serves the closing rate, participant and sector master
                    // options, each of which has its own tag before the job name.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/ScripMaster.aspx?lcString=");
                    if (x.OptionName == "Scrip Master for NSE")
                    {
                        x.queryString = x.queryString + "NSE" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for BSE")
                    {
                        x.queryString = x.queryString + "BSE" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for NSEF")
                    {
                        x.queryString = x.queryString + "NSEF" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for NSEC")
                    {
                        x.queryString = x.queryString + "NSEC" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for MCXC")
                    {
                        x.queryString = x.queryString + "MCXC" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for CALTATRA")
                    {
                        x.queryString = x.queryString + "CALTATRA" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for NCDX")
                    {
                        x.queryString = x.queryString + "NCDX" + "~";
                    }
                    else if (x.OptionName == "Scrip Master for NSECO")
                    {
                        x.queryString = x.queryString + "NSECO" + "~";
                    }
                    else if (x.OptionName == "Closing Rate for BSE")
                    {
                        x.queryString = x.queryString + "CLOSEBSE" + "~";
                    }
                    else if (x.OptionName == "Closing Rate for NSEC")
                    {
                        x.queryString = x.queryString + "CLOSENSEC" + "~";
                    }
                    else if (x.OptionName == "Closing Rate for NSECO")
                    {
                        x.queryString = x.queryString + "CLOSENSECO" + "~";
                    }
                    else if (x.OptionName == "Closing Rate for NSEF")
                    {
                        x.queryString = x.queryString + "CLOSENSEF" + "~";
                    }
                    else if (x.OptionName == "Closing Rate for NCDX")
                    {
                        x.queryString = x.queryString + "CLOSENCDX" + "~";
                    }
                    else if (x.OptionName == "Participant Master")
                    {
                        x.queryString = x.queryString + "PARTICIPANT" + "~";
                    }
                    else if (x.OptionName == "Sector Master for NSE")
                    {
                        x.queryString = x.queryString + "SECMSTNSE" + "~";
                    }
                    else if (x.OptionName == "Sector Master for BSE")
                    {
                        x.queryString = x.queryString + "SECMSTBSE" + "~";
                    }
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("ExecuteONOFFJob.aspx"))
                {
                    // ONOFF queries carry firm filter|start|end|branch filter|product
                    // filter|firm|financial year|T-Day|Difference|"Save", then JobName, e-mail and
                    // jobFor. The dates use the default DateTime text form, and empty filters mean
                    // all items were selected.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "ExecuteONOFFJob.aspx?srvSendVal=");
                    string user = "Save";
                    x.queryString = x.queryString + lcFirmFilter + "|" + ldStartDateOnOff + "|" + ldEndDateOnOff + "|" + lcBranchFilter + "|" + lcProdFilter + "|" + CurrentCompany.Firmnumber + "|" + CurrentCompany.FinancialYear + "|" + TDay + "|" + Difference + "|" + user;
                    x.queryString = x.queryString + "|" + x.JobName;
                    x.queryString = x.queryString + "|" + emailAddress;
                    x.queryString = x.queryString + "|" + x.jobFor;
                }
                else if (x.url.Contains("BenCharges.aspx"))
                {
                    // The 26 BenParam values are joined with '|' in this order, with dates as
                    // dd/MM/yyyy, and then "~JobName~brBenChgScheduler~jobFor" is appended, so '|'
                    // separates fields inside a part and '~' separates the parts.
                    string pdata1 = BenParam.tdStartdate.ToString("dd/MM/yyyy");
                    string pdata2 = BenParam.tdEnddate.ToString("dd/MM/yyyy");
                    string pdata3 = BenParam.tnBentopoolcharge.ToString();
                    string pdata4 = BenParam.tnIntercharge.ToString();
                    string pdata5 = BenParam.tnOffmarket.ToString();
                    string pdata6 = BenParam.tdMarketdate.ToString("dd/MM/yyyy");
                    string pdata7 = BenParam.tnInpercentage.ToString();
                    string pdata8 = BenParam.tcSeriescode;
                    string pdata9 = BenParam.tcSeriestag;
                    string pdata10 = BenParam.tcExchcode;
                    string pdata11 = BenParam.tcNarrationline1;
                    string pdata12 = BenParam.tcNarrationline2;
                    string pdata13 = BenParam.tcNarrationline3;
                    string pdata14 = BenParam.tcNarrationline4;
                    string pdata15 = BenParam.tcSpecialjv;
                    string pdata16 = BenParam.tcOffsetaccount;
                    string pdata17 = BenParam.tdJournaldate.ToString("dd/MM/yyyy");
                    string pdata18 = BenParam.tcSpecialbooktypecode;
                    string pdata19 = BenParam.tnSpecialvallan.ToString();
                    string pdata20 = BenParam.tnBothside.ToString();
                    string pdata21 = BenParam.tnPerscriponlyonce.ToString();
                    string pdata22 = BenParam.tcDematfilter;
                    string pdata23 = BenParam.tcFileGenerate;
                    string pdata24 = BenParam.tcBroksetoffacc;
                    string pdata25 = BenParam.tnExcludePOA.ToString();
                    string pdata26 = BenParam.tnActiveclients.ToString();
                    string benchrgscheduler = pdata1 + "|" + pdata2 + "|" + pdata3 + "|" + pdata4 + "|" + pdata5 + "|" + pdata6 + "|" + pdata7 + "|" + pdata8 + "|" + pdata9 + "|"
                                           + pdata10 + "|" + pdata11 + "|" + pdata12 + "|" + pdata13 + "|" + pdata14 + "|" + pdata15 + "|" + pdata16 + "|" + pdata17 + "|" + pdata18 + "|"
                                            + pdata19 + "|" + pdata20 + "|" + pdata21 + "|" + pdata22 + "|" + pdata23 + "|" + pdata24 + "|" + pdata25 + "|" + pdata26;
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/BenCharges.aspx?srvSendVal=");
                    x.queryString = x.queryString + benchrgscheduler;
                    x.queryString = x.queryString + "~" + x.JobName;
                    x.queryString = x.queryString + "~brBenChgScheduler";
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("SpanInterestCal.aspx"))
                {
                    // The span interest text is sent as given by the window, followed by
                    // "~JobName~brSpanInterestCal~jobFor".
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/SpanInterestCal.aspx?srvSendVal=");
                    x.queryString = x.queryString + SpanIntCalCharges;
                    x.queryString = x.queryString + "~" + x.JobName;
                    x.queryString = x.queryString + "~brSpanInterestCal";
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("CollateralDematDetails.aspx"))
                {
                    // Collateral queries are JobName~jobFor~e-mail~OptionName. The e-mail is the
                    // shared emailAddress, set last by either the Collateral or the Online Offline
                    // save.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/CollateralDematDetails.aspx?srvSendVal=");
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                    x.queryString = x.queryString + "~" + emailAddress;
                    x.queryString = x.queryString + "~" + x.OptionName;
                }
                else if (x.url.Contains("EquateMarginUpload.aspx"))
                {
                    // Equate margin upload queries are JobName~jobFor~e-mail. The uploaded file
                    // chosen in its window travels in the row's JobParamFileName, not in this
                    // string.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/EquateMarginUpload.aspx?srvSendVal=");
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                    x.queryString = x.queryString + "~" + emailAddress;
                }
                else if (x.url.Contains("impNsepos.aspx"))
                {
                    // The NSE position import always uses the fixed tag "NSE~" before the job name
                    // and jobFor.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/impNsepos.aspx?lcString=");
                    x.queryString = x.queryString + "NSE" + "~";
                    x.queryString = x.queryString + x.JobName;
                    x.queryString = x.queryString + "~" + x.jobFor;
                }
                else if (x.url.Contains("ExecuteAutoJob.aspx"))
                {
                    // These two pages get only a fixed option word in the query; no job name or
                    // jobFor is added.
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "ExecuteAutoJob.aspx?srvOption=");
                    x.queryString = x.queryString + "Import Receipt Entries";
                }
                else if (x.url.Contains("KotakApi.aspx"))
                {
                    x.url = app.Current_Url.ToLower().Replace("service1.svc", "AutoJob/KotakApi.aspx?srvOption=");
                    x.queryString = x.queryString + "KotakApi";
                }
                else if (x.url.Contains("AutoScheduler.aspx"))
                {
                    // The replace target is the literal "solvora.web//service1.svc", double
                    // slash included, matched against the lower-cased URL. If the address has no
                    // such segment, the url passes through unchanged apart from lower-casing.
                    x.url = app.Current_Url.ToLower().Replace("solvora.web//service1.svc", "SolvoRa.Report/AutoScheduler.aspx?srvOption=");
                    // AutoScheduler queries are "OptionName~" plus the text returned by the last
                    // closed window. All three Global options share tcGlobShortLongTerm, so
                    // whichever Global window closed last supplies the text for each of them.
                    x.queryString = x.queryString + x.OptionName + "~";
                    if (x.OptionName == "STT Client Breakup")
                        x.queryString = x.queryString + tcSTTAnnexurePrintOut;
                    else
                        x.queryString = x.queryString + tcGlobShortLongTerm;
                }
            });
            // The flag starts true and the loop does not change it, so this returns true.
            return isgood;
        }


        /// <summary>
        /// The window passes its parameter object as the sender. Closing the window also runs
        /// frmWindow_Closed, which marks the selected row and clears frmWindow.
        /// </summary>
        private void _objBenCharges_BeneChrgAutoScheduler(object sender, EventArgs e)
        {
            BenParam = (BenCharParam)sender;
            frmWindow.Content = null;
            frmWindow.Close();
        }

        private void _objSpanInterestCalculation_SpanIntCalAutoScheduler(object sender, EventArgs e)
        {
            // The sender's string form becomes the span interest parameter text before the window
            // is closed.
            SpanIntCalCharges = sender.ToString();
            frmWindow.Content = null;
            frmWindow.Close();
        }
        /// <summary>
        /// After the job file uploads, the iTrade service inserts or deletes the jobs it lists,
        /// depending on isDelete. The third argument is 2031 in both modes.
        /// </summary>
        private void oUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            if (e.ItemInfo.State == UploadDataState.Uploaded)
            {
                oUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(oUploader_FileUploadCompleted);
                _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
                _proxyItrade.InsertJobDetailsCompleted += new EventHandler<InsertJobDetailsCompletedEventArgs>(webSrv_InsertJobDetailsCompleted);
                _proxyItrade.InsertJobDetailsAsync(e.ItemInfo.Name.ToString(), isDelete, 2031);
            }
        }
        /// <summary>
        /// Copies Status and IsRunJob from the first returned row with the same JobName onto each
        /// grid row; grid rows with no match keep their values. Rebinding refreshes the displayed
        /// cells.
        /// </summary>
        private void setNewGridStatus(List<ModelValtetoScheduler> mNewJobStatus)
        {
            List<ModelValtetoScheduler> mGridItemValue;
            mGridItemValue = (List<ModelValtetoScheduler>)grdIeqScheduler.ItemsSource;
            mGridItemValue.ForEach(x =>
            {
                List<ModelValtetoScheduler> mSelectItem = mNewJobStatus.Where(y => y.JobName == x.JobName).ToList();
                if (mSelectItem.Count > 0)
                {
                    x.Status = mSelectItem[0].Status;
                    x.IsRunJob = mSelectItem[0].IsRunJob;
                }
            });
            grdIeqScheduler.ItemsSource = null;
            grdIeqScheduler.ItemsSource = mGridItemValue;
        }
        /// <summary>
        /// Only the error handler is detached; the grid's loading panel is hidden and the upload
        /// message is shown.
        /// </summary>
        private void oUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            oUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(oUploader_UploadError);

            MessageHelper.Show(e.Message, "Error");
            this.grdIeqScheduler.ShowLoadingPanel = false;
        }
        /// <summary>
        /// Builds vParam from the Manual Position panel. The selected exchanges' codes, operations
        /// and segment types are joined with ';' in list order, for example rows NSE and BSE give
        /// "NSE;BSE".
        /// </summary>
        private void AssignParameters(ref FTPositionExportParam vParam)
        {
            List<getExchangemaster> lst = ((List<getExchangemaster>)lookupExchange.ItemsSource).Where(x => x.NSelect == true).ToList();
            vParam.tcExchangecode = string.Empty;
            vParam.tcOperation = string.Empty;
            vParam.segmentType = string.Empty;

            foreach (getExchangemaster obj in lst)
            {
                // The separator is added only when the text so far is non-empty, so a first row
                // with an empty code makes the next code start the text without ';'.
                vParam.tcExchangecode = vParam.tcExchangecode + (string.IsNullOrEmpty(vParam.tcExchangecode) ? obj.CODE : ";" + obj.CODE);
                vParam.tcOperation = vParam.tcOperation + (string.IsNullOrEmpty(vParam.tcOperation) ? obj.OPERATION : ";" + obj.OPERATION);
                vParam.segmentType = vParam.segmentType + (string.IsNullOrEmpty(vParam.segmentType) ? obj.SegmentType : ";" + obj.SegmentType);
            }

            vParam.tcClientcode = txtClientCode.Text;
            // These casts need a selected item in each combo; combo_LostFocus supplies index 0
            // when none is chosen.
            vParam.tcExportdatafor = ((ExportData)cboExportDataFor.SelectedItem).ExportDataFor;
            vParam.tcOptionwriterexposure = ((WriterExposure)cboWriterExposer.SelectedItem).exposer;
            vParam.tcVersioncontrol = objFTPositionFileExport != null ? objFTPositionFileExport.cboVersionControl.DisplayText : ((VersionControl)cboVersionControl.SelectedItem).version;
            vParam.tdTransactiondate = dteTranDate.DateTime;
            // Convert.ToInt16 of the nullable checkbox state gives 1 for checked and 0 for
            // unchecked or null.
            vParam.tnDealerexchangeselection = Convert.ToInt16(chkDealerExcSelection.IsChecked);
            vParam.tnDealerfrontendcode = Convert.ToInt16(chkDealerFECode.IsChecked);
            vParam.tnDealermaster = Convert.ToInt16(chkDealerMaseter.IsChecked);
            vParam.tnEntireclients = Convert.ToInt16(nchkEntireClient.IsChecked);
            // Always sent as 1.
            vParam.tnOptionselected = 1;
            vParam.tnProductclassification = Convert.ToInt16(chkProductClassification.IsChecked);
            vParam.tnLowestDealer = Convert.ToInt16(chkLowestDealer.IsChecked);
            vParam.tnIgnoreprovider = Convert.ToInt16(chkIgnoreProv.IsChecked);
        }
        /// <summary>
        /// This is called by the FT Position File Export window, which receives this control. It
        /// copies that window's settings into fields that SetJobURL later sends for ExecuteValteto
        /// jobs. Any exception is only logged, so earlier values may stay.
        /// </summary>
        public void AssignFTPositionDetails(string lcDataString, string lcUserid, string lcUserpass, string lcFirmFilter, DateTime ldPOADate, string lcStockFile, string lcPOAFile, string lcFilePath, string lcFinancialyear, string lcExportDataFor, int lnPOASeprateFile, int lnDeliverBenefit, int lnIgnoreOutstandingSales, int lnVarMargin, double lnCreditforSaleHairCut, string lcVersionControl, int lnBranchSort, int lnEntireStock, int lnExtPoaQty, int lnDeducttodayqty, int lnStockLoginCal, int lnCFSHairCut0, int tnIpaddress, int tnActiveclients, int tnHasindicator, int tnNriclearstocks, int tnIgnorePoabenefitflag, int tnIgnoreswprovider, int tnNricfs)
        {
            try
            {
                // Clearing frmWindow here lets the next non-modal parameter window open after the
                // FT export window hands its values over.
                frmWindow = null;
                this.tcDataString = lcDataString;
                this.tcUserid = lcUserid;
                this.tcUserpass = lcUserpass;
                this.tcFirmFilter = lcFirmFilter;
                this.tdPOADate = ldPOADate;
                this.tcStockFile = lcStockFile;
                this.tcPOAFile = lcPOAFile;
                this.tcFilePath = lcFilePath;
                this.tcFinancialyear = lcFinancialyear;
                this.tcExportDataFor = lcExportDataFor;
                this.tnPOASeprateFile = lnPOASeprateFile;
                this.tnDeliverBenefit = lnDeliverBenefit;
                this.tnIgnoreOutstandingSales = lnIgnoreOutstandingSales;
                this.tnVarMargin = lnVarMargin;
                this.tnCreditforSaleHairCut = lnCreditforSaleHairCut;
                this.tcVersionControl = lcVersionControl;
                this.tnBranchSort = lnBranchSort;
                this.tnEntireStock = lnEntireStock;
                this.tnExtPoaQty = lnExtPoaQty;
                this.tnDeducttodayqty = lnDeducttodayqty;
                this.tnStockLoginCal = lnStockLoginCal;
                this.tnCFSHairCut0 = lnCFSHairCut0;
                this.lnIpaddress = tnIpaddress;
                this.lnActiveclients = tnActiveclients;
                this.lnHasindicator = tnHasindicator;
                this.lnNriclearstocks = tnNriclearstocks;
                this.lnIgnorePoabenefitflag = tnIgnorePoabenefitflag;
                this.lnIgnoreswprovider = tnIgnoreswprovider;
                this.lnNricfs = tnNricfs;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        private void AddData()
        {
            RefreshData();
        }

        /// <summary>
        /// Opens the Equate margin window modally in "Scheduler" mode. Its Closed handler stores
        /// the uploaded file name as the row's marker and marks the row as needing FTP details.
        /// </summary>
        private void JobEquateMarginUpload()
        {
            loBaseDx = new BaseDXWindow();
            loBaseDx.Closed += new EventHandler(frmWindowEquate_Closed);
            objFTOdinMarginUpload = new FTOdinMarginUpload("Equate", loBaseDx, "Scheduler");
            objFTOdinMarginUpload.Width = 1250; objFTOdinMarginUpload.Height = 600;
            loBaseDx.Content = objFTOdinMarginUpload;
            loBaseDx.Title = "Equate Margin Upload";
            loBaseDx.ShowDialog();
        }
        void webSrv_getExchangeDetailsCompleted(object sender, FenraTo.UtilityServiceProxy.getExchangeDetailsCompletedEventArgs e)
        {
            // Unhooked on arrival, so this start-up reply is handled once.
            _proxyUtility.getExchangeDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getExchangeDetailsCompletedEventArgs>(webSrv_getExchangeDetailsCompleted);
            List<ListContainer> lCont;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (DeCompressor.Execute(e.Result, out lCont))
                {
                    // The exchange list comes from the first container, and AssignSetting,
                    // AssignParameters and LookUpEdit_PopupClosed all cast
                    // lookupExchange.ItemsSource back to this list type.
                    var source = DeCompressor.Execute<List<getExchangemaster>>(lCont[0].ListItem);
                    lookupExchange.ItemsSource = source;
                    // vParam is prefilled from this screen's defaults as soon as exchanges arrive,
                    // so ExecuteValteto jobs carry values even if the Manual Position window is
                    // never opened.
                    AssignParameters(ref vParam);

                    // Segment choices for the exchange lookup, fed to the "MyColl" collection
                    // resource.
                    var expotype = new List<exchangeType>(){ 
                                             new exchangeType() { ExchType = "Capital"},
                                             new exchangeType() { ExchType = "Commodity" },
                                             new exchangeType() { ExchType = "Currency" },
                                             new exchangeType() { ExchType = "Spot" }
                                         };

                    ((CollectionViewSource)(this.Resources["MyColl"])).Source = expotype;
                }
            }
            // Focus moves to the exchange lookup even when the reply carried an error.
            lookupExchange.Focus();
        }

        void iTradeSrv_GetFinishJobDetailsCompleted(object sender, GetFinishJobDetailsCompletedEventArgs e)
        {
            // A new list is assigned before decoding, and the grid is emptied when the reply has
            // an error or does not decode.
            IsLoading = false;
            _FinishJobLog = new List<ValtetoFinishJobLog>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ValtetoFinishJobLog>>(e.Result, out _FinishJobLog))
            {
                grdFinishLog.ItemsSource = null;
                grdFinishLog.ItemsSource = _FinishJobLog;
            }
            else
            {
                grdFinishLog.ItemsSource = null;
            }
        }

        void webSrv_getOnlineOfflineDataCompleted(object sender, getOnlineOfflineDataCompletedEventArgs e)
        {
            try
            {
                // Expects at least three containers; products and branches are read by index, and
                // an index or decode failure is shown by the catch.
                List<ListContainer> lCont = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out lCont))
                {
                    // lCont[1] holds products and lCont[2] holds branches. The Distinct call and
                    // the ItemsSource assignments below run on copies of the loaded lists.
                    _ProductDetails = DeCompressor.Execute<List<ProductDetails>>(lCont[1].ListItem);
                    _BranchDetails = DeCompressor.Execute<List<BranchDetails>>(lCont[2].ListItem);
                    List<BranchDetails> _DistinctBranch = new List<BranchDetails>(_BranchDetails);
                    List<ProductDetails> _DistinctProdut = new List<ProductDetails>(_ProductDetails);
                    _DistinctProdut = _DistinctProdut.Distinct(new ListComparerProduct()).ToList();

                    // Every branch and product starts selected, so AssignOnlineOfflineParameter
                    // then leaves both filters empty.
                    cboBranch.ItemsSource = _DistinctBranch;
                    cboProduct.ItemsSource = _DistinctProdut;
                    cboProduct.SelectAllItems();
                    cboBranch.SelectAllItems();
                    AssignOnlineOfflineParameter();
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// After the insert or delete, the returned rows' statuses are merged into the grid by
        /// JobName. When the reply fails, IsLoading is still cleared but no message is shown.
        /// </summary>
        void webSrv_InsertJobDetailsCompleted(object sender, InsertJobDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ModelValtetoScheduler> mValtetoScheduler = new List<ModelValtetoScheduler>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModelValtetoScheduler>>(e.Result, out mValtetoScheduler))
            {
                setNewGridStatus(mValtetoScheduler);
                MessageHelper.Show("Job Scheduled Process Completed. Please check status.", "Completed");
            }
        }
        /// <summary>
        /// Fills the jobs grid only when the reply decodes; on failure the grid keeps its earlier
        /// rows.
        /// </summary>
        void _proxyItrade_getjobsCompleted(object sender, getjobsCompletedEventArgs e)
        {
            IsLoading = false;
            List<ModelValtetoScheduler> mValtetoScheduler = new List<ModelValtetoScheduler>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ModelValtetoScheduler>>(e.Result, out mValtetoScheduler))
                FillGrid(mValtetoScheduler);
        }
        /// <summary>
        /// Double-click acts only on a ticked row and opens the parameter window for its option
        /// name. Cases using loBaseDx block in ShowDialog; the others open non-modal windows
        /// guarded by frmWindow.
        /// </summary>
        private void grvwIeqScheduler_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (Convert.ToInt16(grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["IsRunJob"])) == 1)
            {
                string optionname = grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["OptionName"]).ToString();
                switch (optionname)
                {
                    // The export window receives this control so it can call
                    // AssignFTPositionDetails. Its host's Closed handler writes the "DP" marker
                    // that scheduledJob requires.
                    case "Dp Holding":
                        grdIeqScheduler.ShowLoadingPanel = true;
                        loBaseDx = new BaseDXWindow();
                        loBaseDx.Closed += new EventHandler(frmWindow_Closed);
                        objFTPositionFileExport = new FTPositionFileExport(loBaseDx, this);
                        objFTPositionFileExport.Height = 600;
                        loBaseDx.Content = objFTPositionFileExport;
                        loBaseDx.Title = "FT Position File Export";
                        grdIeqScheduler.ShowLoadingPanel = false;
                        loBaseDx.ShowDialog();
                        break;
                    case "Equate Margin Upload":
                        JobEquateMarginUpload();
                        break;
                    // Hosts the Client Master panel from this control's own XAML. Saved settings
                    // are requested before ShowDialog, so the reply fills the panel while it is
                    // open, and OK writes the "CM" marker.
                    case "Client Master Transmission":
                        loBaseDx = new BaseDXWindow();
                        BtnClTransOk.ShowSettings = true;
                        loBaseDx.Title = "Client Master Transmission";
                        loBaseDx._CurrActionControl = BtnClTransOk;
                        tcopt = "ClientMasterTrans";
                        loBaseDx.Content = wndClMastTransmission;
                        _daytodaypro = ServiceFactory.CreateDayToDayClient();
                        _daytodaypro.bentoclientDetailsCompleted += new EventHandler<bentoclientDetailsCompletedEventArgs>(_daytodaypro_bentoclientDetailsCompleted);
                        _daytodaypro.bentoclientDetailsAsync(DateTime.Now, tcopt);
                        loBaseDx.ShowDialog();
                        break;
                    // Hosts the Manual Position group box. Saved settings load the same way, and
                    // its Save writes vParam and the "MA" marker.
                    case "Manual Position (Derivatives Segment)":
                        loBaseDx = new BaseDXWindow();
                        loBaseDx._CurrActionControl = btnSave;
                        btnSave.ShowSettings = true;
                        loBaseDx.Title = "Manual Position (Derivatives Segment)";
                        loBaseDx.Content = mainGroupBox;
                        tcopt = "ManualPosDer";
                        _daytodaypro = ServiceFactory.CreateDayToDayClient();
                        _daytodaypro.bentoclientDetailsCompleted += new EventHandler<bentoclientDetailsCompletedEventArgs>(_daytodaypro_bentoclientDetailsCompleted);
                        _daytodaypro.bentoclientDetailsAsync(DateTime.Now, tcopt);
                        loBaseDx.ShowDialog();
                        break;
                    // No marker is written for these two options and scheduledJob does not check
                    // one; their Save stores the filter or e-mail fields instead.
                    case "Online Offline Brokerage":
                        loBaseDx = new BaseDXWindow();
                        loBaseDx._CurrActionControl = btnSaveOnOff;
                        loBaseDx.Title = "Online Offline Brokerage";
                        loBaseDx.Content = lygOnlineoffline;
                        loBaseDx.ShowDialog();
                        break;
                    case "Collateral Demat Details":
                        loBaseDx = new BaseDXWindow();
                        loBaseDx._CurrActionControl = btnEmailSaveColl;
                        loBaseDx.Title = "Collateral Demat Details";
                        loBaseDx.Content = lygCollateral;
                        loBaseDx.ShowDialog();
                        break;
                    // The window's event closes it, and frmWindow_Closed then writes "DP" into the
                    // selected row's JobParamFileName and clears frmWindow.
                    case "Beneficary Charges":
                        if (frmWindow == null)
                        {
                            grdIeqScheduler.ShowLoadingPanel = true;
                            frmWindow = new DXWindow();
                            frmWindow.Closed += new EventHandler(frmWindow_Closed);
                            _objBenCharges = new BeneficaryCharges("brBenChgScheduler");
                            frmWindow.Content = _objBenCharges;
                            frmWindow.Title = "Beneficary Charges Scheduler";
                            _objBenCharges.BeneChrgAutoScheduler += new EventHandler(_objBenCharges_BeneChrgAutoScheduler);
                            grdIeqScheduler.ShowLoadingPanel = false;
                            ShowDXWindow.Show(frmWindow);
                        }
                        break;
                    case "Span Interest Calculation":
                        if (frmWindow == null)
                        {
                            grdIeqScheduler.ShowLoadingPanel = true;
                            frmWindow = new DXWindow();
                            frmWindow.Closed += new EventHandler(frmWindow_Closed);
                            _objSpanInterestCalculation = new SpanInterestCalculation(SpanInterest.Scheduler);
                            frmWindow.Content = _objSpanInterestCalculation;
                            frmWindow.Title = "Span Interest Calculation";
                            _objSpanInterestCalculation.SpanIntCalAutoScheduler += new EventHandler(_objSpanInterestCalculation_SpanIntCalAutoScheduler);
                            grdIeqScheduler.ShowLoadingPanel = false;
                            ShowDXWindow.Show(frmWindow);
                        }
                        break;
                    // The three Global options share one report window, which is given a different
                    // child node code per option; its Closed handler stores the returned text for
                    // the AutoScheduler query.
                    case "Global Short-Long Term Details":
                    case "Global Net OS Cash Segment Details":
                    case "Global Transaction PL Derivative Segment":
                        if (frmWindow == null)
                        {
                            string ChildNodeReport = "ShortTermL2559";
                            if (optionname == "Global Net OS Cash Segment Details") 
                                ChildNodeReport = "glnocade237";
                            else if (optionname == "Global Transaction PL Derivative Segment") 
                                ChildNodeReport = "gltrcader1336"; 
                            grdIeqScheduler.ShowLoadingPanel = true;
                            frmWindow = new DXWindow();
                            frmWindow.Closed += new EventHandler(frmWindow_CashSegCumulative_Closed);
                            _CashSegCumulative = new CashSegCumulative(ChildNodeReport, true);
                            frmWindow.Height = 170;
                            frmWindow.Width = 1400;
                            frmWindow.Content = _CashSegCumulative;
                            frmWindow.Title = optionname;
                             grdIeqScheduler.ShowLoadingPanel = false;
                             ShowDXWindow.Show(frmWindow);
                        }
                        break;
                    // The STT window's Closed handler stores its returned text in
                    // tcSTTAnnexurePrintOut, which only the "STT Client Breakup" query uses.
                    case "STT Client Breakup":
                        if (frmWindow == null)
                        {
                            string ChildNodeReport = "ConsentNot1206";
                            grdIeqScheduler.ShowLoadingPanel = true;
                            frmWindow = new DXWindow();
                            frmWindow.Closed += new EventHandler(frmWindow_STTAnnexurePrintOut_Closed);
                            _STTAnnexurePrintOut = new STTAnnexurePrintOut(ChildNodeReport);
                            frmWindow.Height = 800;
                            frmWindow.Width = 700;
                            frmWindow.Content = _STTAnnexurePrintOut;
                            frmWindow.Title = optionname;
                            grdIeqScheduler.ShowLoadingPanel = false;
                            ShowDXWindow.Show(frmWindow);
                        }
                        break;
                }
            }
        }
        /// <summary>
        /// WinClose returns the text that SetJobURL appends after "OptionName~"; frmWindow is
        /// cleared so another window can open.
        /// </summary>
        private void frmWindow_CashSegCumulative_Closed(object sender, EventArgs e)
        {
            tcGlobShortLongTerm = _CashSegCumulative.WinClose();
            frmWindow = null;
        }
        private void frmWindow_STTAnnexurePrintOut_Closed(object sender, EventArgs e)
        {
            tcSTTAnnexurePrintOut = _STTAnnexurePrintOut.WinClose();
            frmWindow = null;
        }
        /// <summary>
        /// Shared by the Dp Holding host and the Beneficary and Span windows: it writes "DP" into
        /// the selected row's JobParamFileName and clears frmWindow.
        /// </summary>
        private void frmWindow_Closed(object sender, EventArgs e)
        {
            ((ModelValtetoScheduler)grdIeqScheduler.SelectedItem).JobParamFileName = "DP";
            frmWindow = null;
        }
        /// <summary>
        /// The uploaded file name becomes the row's marker and isFTPNeeded turns on the FTP columns
        /// for that row in the cell and focus handlers.
        /// </summary>
        private void frmWindowEquate_Closed(object sender, EventArgs e)
        {
            ((ModelValtetoScheduler)grdIeqScheduler.SelectedItem).JobParamFileName = objFTOdinMarginUpload.UploadedFile;
            ((ModelValtetoScheduler)grdIeqScheduler.SelectedItem).isFTPNeeded = true;
            loBaseDx.Close();
            loBaseDx = null;
        }
        /// <summary>
        /// Keeps column editability in step with the focused row when its tick, job type or
        /// interval changes; errors are logged, not shown.
        /// </summary>
        private void grvwScheduler_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            try
            {
                if (e.Column == null) return;
                ModelValtetoScheduler itm = (e.Row as ModelValtetoScheduler);
                string optionname = grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["OptionName"]).ToString();

                if (e.Column.FieldName == "IsRunJob")
                {
                    if (Convert.ToInt16(grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["IsRunJob"])) == 1)
                    {
                        colJobStartDate.AllowEditing = DefaultBoolean.True;
                        colJobStartTime.AllowEditing = DefaultBoolean.True;
                        colEmailFrom.AllowEditing = colEmailTo.AllowEditing = colMobile.AllowEditing = colEmailSMSSendOn.AllowEditing = DefaultBoolean.True;
                        if (optionname == "Client Master Transmission" || optionname == "Manual Position (Derivatives Segment)" || optionname == "Dp Holding" || optionname == "Online Offline Brokerage")
                        {
                            colFileLocation.AllowEditing = DefaultBoolean.True;
                            colJobType.AllowEditing = DefaultBoolean.False;
                        }
                        if (optionname == "Collateral Demat Details")
                        {
                            colFileLocation.AllowEditing = colJobType.AllowEditing = DefaultBoolean.False;
                        }
                        else
                        {
                            colFileLocation.AllowEditing = DefaultBoolean.False;
                            colJobType.AllowEditing = DefaultBoolean.True;
                        }
                        // FTP columns open only for rows flagged by the Equate margin window.
                        if (itm.isFTPNeeded)
                        {
                            colFtpLocation.AllowEditing = DefaultBoolean.True;
                            colFtpPassword.AllowEditing = DefaultBoolean.True;
                            colFtpUserName.AllowEditing = DefaultBoolean.True;
                        }
                    }
                    else
                    {
                        // Unticking blanks FileLocation and Status with two spaces and locks the
                        // schedule, file, FTP and notification columns.
                        grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["FileLocation"], "  ");
                        grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["Status"], "  ");
                        colJobStartDate.AllowEditing = DefaultBoolean.False;
                        colJobStartTime.AllowEditing = DefaultBoolean.False;
                        colFileLocation.AllowEditing = DefaultBoolean.False;
                        colStatus.AllowEditing = DefaultBoolean.False;
                        colFtpLocation.AllowEditing = DefaultBoolean.False;
                        colFtpPassword.AllowEditing = DefaultBoolean.False;
                        colFtpUserName.AllowEditing = DefaultBoolean.False;
                        colEmailFrom.AllowEditing = colEmailTo.AllowEditing = colMobile.AllowEditing = colEmailSMSSendOn.AllowEditing = DefaultBoolean.False;
                    }
                }

                // Hourly and Minutely open the interval column with a numeric mask. Any other type
                // commits the edit, sets JobInterval to 0 and locks the column.
                if (e.Column.Name == "colJobType")
                {
                    string jtype1 = ((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "jobtype"))).ToString();
                    if (jtype1 == "Hourly" || jtype1 == "Minutely")
                    {
                        colInterval.AllowEditing = DefaultBoolean.True;
                        txtIntervalTime.Mask = "#0";
                        txtIntervalTime.MaskType = MaskType.Numeric;
                    }
                    else
                    {
                        grvwIeqScheduler.CommitEditing();
                        grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 0);
                        colInterval.AllowEditing = DefaultBoolean.False;
                    }
                }

                // Hourly intervals must be 1 to 24 and Minutely 15 to 60; an out-of-range value is
                // reset, for example 90 minutes becomes 15 and 30 hours becomes 1. A cell that is
                // not a number throws, and the catch logs it.
                if (e.Column.Name == "colInterval")
                {
                    string jtype1 = ((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "jobtype"))).ToString();
                    int int1 = Convert.ToInt32(((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval"))).ToString());
                    if (jtype1 == "Hourly")
                    {
                        if (int1 > 24 || int1 < 1)
                        {
                            MessageHelper.Show("The Hour(s) interval should be between from 1 to 24");
                            grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 1);
                        }
                    }
                    else if (jtype1 == "Minutely")
                    {
                        if (int1 > 60 || int1 < 15)
                        {
                            MessageHelper.Show("The Minutes(s) interval should be between from 15 to 60");
                            grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 15);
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
        /// Moving into the job type, interval or FTP location column re-applies the same job type
        /// and interval rules as the cell handler.
        /// </summary>
        private void grvwIeqScheduler_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            if (e.NewColumn != null)
                if (e.NewColumn.FieldName == "jobtype" || e.NewColumn.FieldName == "JobInterval" || e.NewColumn.FieldName == "FTPLocation")
                {
                    if (e.Source.FocusedRowData.Row != null)
                    {
                        string jtype1 = ((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "jobtype"))).ToString();
                        if (jtype1 == "Hourly" || jtype1 == "Minutely")
                        {
                            colInterval.AllowEditing = DefaultBoolean.True;
                            txtIntervalTime.Mask = "#0";
                            txtIntervalTime.MaskType = MaskType.Numeric;
                        }
                        else
                        {
                            grvwIeqScheduler.CommitEditing();
                            grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 0);
                            colInterval.AllowEditing = DefaultBoolean.False;
                        }
                        string jtype2 = ((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "jobtype"))).ToString();
                        int int1 = Convert.ToInt32(((grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval"))).ToString());
                        if (jtype2 == "Hourly")
                        {
                            if (int1 > 24 || int1 < 1)
                            {
                                MessageHelper.Show("The Hour(s) interval should be between from 1 to 24");
                                grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 1);
                            }
                        }
                        else if (jtype2 == "Minutely")
                        {
                            if (int1 > 60 || int1 < 15)
                            {
                                MessageHelper.Show("The Minutes(s) interval should be between from 15 to 60");
                                grdIeqScheduler.SetCellValue(grdIeqScheduler.View.FocusedRowHandle, "JobInterval", 15);
                            }
                        }
                    }
                }
        }
        /// <summary>
        /// Recomputes which columns can be edited from the newly focused row. A ticked file-based
        /// option opens FileLocation and locks job type and interval; other ticked rows lock the
        /// interval only for "Daily".
        /// </summary>
        private void grvwIeqScheduler_FocusedRowChanged(object sender, FocusedRowChangedEventArgs e)
        {
            ModelValtetoScheduler itm = (e.NewRow as ModelValtetoScheduler);
            if (itm == null)
                return;
            if (itm.IsRunJob == 1)
            {
                colJobStartDate.AllowEditing = DefaultBoolean.True;
                colJobStartTime.AllowEditing = DefaultBoolean.True;
                colEmailFrom.AllowEditing = colEmailTo.AllowEditing = colMobile.AllowEditing = colEmailSMSSendOn.AllowEditing = DefaultBoolean.True;
                if (itm.OptionName == "Client Master Transmission" || itm.OptionName == "Manual Position (Derivatives Segment)" || itm.OptionName == "Dp Holding" || itm.OptionName == "Online Offline Brokerage")
                {
                    colFileLocation.AllowEditing = DefaultBoolean.True;
                    colJobType.AllowEditing = DefaultBoolean.False;
                    colInterval.AllowEditing = DefaultBoolean.False;
                }
                else
                {
                    colFileLocation.AllowEditing = DefaultBoolean.False;
                    colJobType.AllowEditing = DefaultBoolean.True;
                    colInterval.AllowEditing = itm.jobtype == "Daily" ? DefaultBoolean.False : DefaultBoolean.True;
                }
                if (itm.isFTPNeeded)
                {
                    colFtpLocation.AllowEditing = DefaultBoolean.True;
                    colFtpPassword.AllowEditing = DefaultBoolean.True;
                    colFtpUserName.AllowEditing = DefaultBoolean.True;
                }
            }
            else
            {
                colJobStartDate.AllowEditing = DefaultBoolean.False;
                colJobStartTime.AllowEditing = DefaultBoolean.False;
                colFileLocation.AllowEditing = DefaultBoolean.False;
                colJobType.AllowEditing = DefaultBoolean.False;
                colInterval.AllowEditing = DefaultBoolean.False;
                colFtpLocation.AllowEditing = DefaultBoolean.False;
                colFtpPassword.AllowEditing = DefaultBoolean.False;
                colFtpUserName.AllowEditing = DefaultBoolean.False;
                colEmailFrom.AllowEditing = colEmailTo.AllowEditing = colMobile.AllowEditing = colEmailSMSSendOn.AllowEditing = DefaultBoolean.False;
            }
        }

        #endregion

        #region KeyEvents

        private void LayoutRoot_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.R && Keyboard2.IsControlPressed && Keyboard2.IsShiftPressed)
            {
            }
        }
        #endregion

        /// <summary>
        /// Space opens the combo's popup.
        /// </summary>
        void combo_KeyDown(object sender, KeyEventArgs e)
        {
            ComboBoxEdit txt = sender as ComboBoxEdit;
            if (e.Key == Key.Space)
            {
                txt.ShowPopup();
            }
        }

        /// <summary>
        /// Leaving a combo with nothing selected picks its first item, which keeps the SelectedItem
        /// casts in AssignParameters supplied.
        /// </summary>
        void combo_LostFocus(object sender, RoutedEventArgs e)
        {
            ComboBoxEdit txt = sender as ComboBoxEdit;
            if (txt.SelectedIndex < 0)
            {
                txt.SelectedIndex = 0;
            }
        }

        void webSrv_getScheduledJobLogCompleted(object sender, getScheduledJobLogCompletedEventArgs e)
        {
            // The server log comes first and manuallyScheduledJob rows are appended after it; on
            // failure the grid is emptied.
            IsLoading = false;
            List<ValtetoJobSchedulerLog> mValtetoScheduler = new List<ValtetoJobSchedulerLog>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ValtetoJobSchedulerLog>>(e.Result, out mValtetoScheduler))
            {
                grdScheduledLog.ItemsSource = null;
                mValtetoScheduler.AddRange(manuallyScheduledJob);
                grdScheduledLog.ItemsSource = mValtetoScheduler;
            }
            else
            {
                grdScheduledLog.ItemsSource = null;
            }
        }

        /// <summary>
        /// Committing on the changing event applies a tick at once, so CellValueChanged sees the
        /// new IsRunJob value without the cell losing focus.
        /// </summary>
        private void grvwIeqScheduler_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column == colIsRunJob)
            {
                grvwIeqScheduler.CommitEditing();
            }
        }
        /// <summary>
        /// Reloads the data for the selected tab. Add and Delete are enabled only on the scheduler
        /// tab, since the two log tabs are read-only.
        /// </summary>
        private void RefreshData()
        {
            if (dxTabSchedular.SelectedTabItem == dxTabItemRunningJob)
            {
                callSchdeuledJob();
                myOperation.EnableButton(AppControls.ButtonType.Add, false);
                myOperation.EnableButton(AppControls.ButtonType.Delete, false);
            }
            else if (dxTabSchedular.SelectedTabItem == dxTabItemFinishedJob)
            {
                callFinishJob();
                myOperation.EnableButton(AppControls.ButtonType.Add, false);
                myOperation.EnableButton(AppControls.ButtonType.Delete, false);
            }
            else
            {
                refreshJobs();
                myOperation.EnableButton(AppControls.ButtonType.Add, true);
                myOperation.EnableButton(AppControls.ButtonType.Delete, true);
            }
        }
        /// <summary>
        /// Both branches parse the same dates; only tnModified differs. Helper.year4Dig runs on the
        /// displayed text before ParseExact with dd/MM/yyyy, and any other layout throws
        /// FormatException. OK then writes the "CM" marker and closes the host.
        /// </summary>
        private void BasicButtons_OkClick()
        {
            if (nchkModified.IsChecked == true)
            {
                tnModified = 1;
                tdStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
            else
            {
                tnModified = 0;
                tdStartdate = DateTime.ParseExact(Helper.year4Dig(dtxtStartDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
                tdEnddate = DateTime.ParseExact(Helper.year4Dig(dtxtEndDate.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            }
            lnIgnoreswprovider = nchkIgnPro.IsChecked == true ? 1 : 0;
            ((ModelValtetoScheduler)grdIeqScheduler.SelectedItem).JobParamFileName = "CM";
            loBaseDx.Close();
        }

        /// <summary>
        /// An empty client code checks Entire Client again.
        /// </summary>
        private void txt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (string.IsNullOrEmpty(txtClientCode.Text))
            {
                nchkEntireClient.IsChecked = true;
            }
        }
        /// <summary>
        /// Reads the Manual Position panel into vParam, then writes the "MA" marker that
        /// scheduledJob requires before closing the host.
        /// </summary>
        private void btnSave_SaveClick()
        {
            AssignParameters(ref vParam);
            ((ModelValtetoScheduler)grdIeqScheduler.SelectedItem).JobParamFileName = "MA";
            loBaseDx.Close();
        }
        private void dxTabSchedular_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            // Skips the refresh while the tab control field is unset.
            if (dxTabSchedular != null) RefreshData();
        }
        /// <summary>
        /// Rebuilds the lookup text from the selected exchange codes, comma-joined, or clears it
        /// when none is selected.
        /// </summary>
        private void LookUpEdit_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (lookupExchange.ItemsSource == null) return;
            List<getExchangemaster> resmArr = lookupExchange.ItemsSource as List<getExchangemaster>;
            var val = String.Join(",", resmArr.Where(x => x.NSelect == true).Select(y => y.CODE));
            if (!String.IsNullOrEmpty(val))
                lookupExchange.Text = val;
            else
                lookupExchange.Text = "";
        }
        /// <summary>
        /// The Collateral option saves only its e-mail address. The Online Offline option must pass
        /// validation before its fields are copied, and the host closes only on success.
        /// </summary>
        private void btnSaveOnOff_SaveClick()
        {
            try
            {
                string optionname = grdIeqScheduler.GetCellValue(grdIeqScheduler.View.FocusedRowHandle, grdIeqScheduler.Columns["OptionName"]).ToString();
                if (optionname == "Collateral Demat Details")
                {
                    emailAddress = txtCollEmailID.Text;
                    loBaseDx.Close();
                }
                else
                {
                    if (validateOnlineOfflineDetails())
                    {
                        AssignOnlineOfflineParameter();
                        loBaseDx.Close();
                    }
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }
        /// <summary>
        /// Both brokerage dates default to today and the firm filter to the current firm number
        /// before the branch and product request.
        /// </summary>
        private void callOnlineOfflineData()
        {
            dtpStartDateOnOff.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpEndDateOnOff.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            txtFirmNumber.EditValue = CurrentCompany.Firmnumber;
            _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
            _proxyItrade.getOnlineOfflineDataCompleted += new EventHandler<getOnlineOfflineDataCompletedEventArgs>(webSrv_getOnlineOfflineDataCompleted);
            _proxyItrade.getOnlineOfflineDataAsync();
        }
        /// <summary>
        /// Collects every failing rule into one message instead of stopping at the first. A
        /// non-numeric T-Day or Difference makes Convert.ToInt32 throw, which the save handler's
        /// catch shows.
        /// </summary>
        private bool validateOnlineOfflineDetails()
        {
            bool isValid = true;
            string msg = "";

            if (dtpStartDateOnOff.Text.ToString().Trim() == string.Empty)
            {
                msg = msg + "Start Date Cannot be Empty" + Environment.NewLine;
                isValid = false;
            }

            if (dtpEndDateOnOff.Text.ToString().Trim() == string.Empty)
            {
                msg = msg + "End Date Cannot be Empty" + Environment.NewLine;
                isValid = false;
            }

            if (Convert.ToDateTime(dtpEndDateOnOff.EditValue) < Convert.ToDateTime(dtpStartDateOnOff.EditValue))
            {
                msg = msg + "End Date Cannot be Less then Start Date" + Environment.NewLine;
                isValid = false;
            }

            // Only the end date is checked against the company's start and end dates, both parsed
            // as dd/MM/yyyy; the same range text is added for either bound.
            if (CurrentCompany.Startdate != null)
            {
                string rangetitle = "";
                rangetitle = " From Date/To Date Should be in the Range ( " + CurrentCompany.Startdate + " - " + CurrentCompany.Enddate + " ) ";
                if (Convert.ToDateTime(dtpEndDateOnOff.EditValue) < DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                {
                    msg = msg + rangetitle + Environment.NewLine;
                    isValid = false;
                }
                if (Convert.ToDateTime(dtpEndDateOnOff.EditValue) > DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB")))
                {
                    msg = msg + rangetitle + Environment.NewLine;
                    isValid = false;
                }
            }

            if (string.IsNullOrWhiteSpace(ntxtTDay.DisplayText))
            {
                msg = msg + "T-Day must be valid." + Environment.NewLine;
                isValid = false;
            }

            // T-Day may not be smaller than Difference, for example T-Day 3 with Difference 5
            // fails.
            if (Convert.ToInt32(ntxtTDay.DisplayText) < Convert.ToInt32(ntxtDifference.DisplayText))
            {
                msg += "T-Day can not be Less than Difference.";
                isValid = false;
            }

            if (!string.IsNullOrEmpty(msg))
                MessageHelper.Show(msg);

            return isValid;
        }
        private void AssignOnlineOfflineParameter()
        {
            lcFirmFilter = txtFirmNumber.Text;
            ldStartDateOnOff = dtpStartDateOnOff.DateTime;
            ldEndDateOnOff = dtpEndDateOnOff.DateTime;
            // A filter is empty when every item is selected. For example, 4 of 4 branches gives
            // "", while 2 of 4 gives the combo's text; products are joined by productCode with
            // commas and compared against the distinct product list.
            lcBranchFilter = ((List<BranchDetails>)cboBranch.ItemsSource).Count == cboBranch.SelectedItems.Count ? string.Empty : cboBranch.Text;
            List<ProductDetails> lstProduct = cboProduct.SelectedItems.Cast<ProductDetails>().ToList();
            lcProdFilter = ((List<ProductDetails>)cboProduct.ItemsSource).Count == cboProduct.SelectedItems.Count ? string.Empty : string.Join(",", lstProduct.Select(x => x.productCode));
            TDay = ntxtTDay.Text;
            Difference = ntxtDifference.Text;
            emailAddress = txtEmail.Text;
        }

        /// <summary>
        /// Start becomes today minus T-Day, and end becomes today minus T-Day plus Difference. For
        /// example, T-Day 3 with Difference 2 gives today-3 to today-1. A blank sender field is set
        /// to "0" first.
        /// </summary>
        private void ntxtTDay_LostFocus(object sender, RoutedEventArgs e)
        {
            var ntxtDay = (sender as TextEdit);
            if (string.IsNullOrWhiteSpace(ntxtDay.Text))
            {
                ntxtDay.Text = "0";
            }
            dtpStartDateOnOff.DateTime = System.DateTime.Today.AddDays(Convert.ToDouble(ntxtTDay.Text) * -1);
            dtpEndDateOnOff.DateTime = System.DateTime.Today.AddDays(Convert.ToDouble(ntxtDifference.Text) + Convert.ToDouble(ntxtTDay.Text) * -1);
        }

        /// <summary>
        /// Returns "Valteto Scheduler" or "Auto Scheduler" by mode, or an empty string for any
        /// other option type.
        /// </summary>
        public string GetTitle()
        {
            string strTitle = string.Empty;
            if (OptionType == "brLdEquateOp2087")
                strTitle = "Valteto Scheduler";
            else if (OptionType == "brPersonalAd2031")
                strTitle = "Auto Scheduler";
            return strTitle;
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        /// <summary>
        /// Aborts the stored service clients, detaches the event handlers this control attached,
        /// and drops references to lists, windows and named controls. Only the last stored client
        /// instance of each kind is unhooked.
        /// </summary>
        public void Dispose()
        {
            if (_proxyaddon != null) { _proxyaddon.Abort(); _proxyaddon = null; }
            pics = null;
            manuallyScheduledJob = null;
            if (objFTPositionFileExport != null) objFTPositionFileExport = null;
            objFTOdinMarginUpload = null;
            mPositionExport = null;
            mPositionExportGrid = null;
            mExportStatus = null;
            dictPositionExportGrid = null;
            dictPositionExport = null;
            dictjobName = null;
            loBaseDx = null;
            _BranchDetails = null;
            _FinishJobLog = null;
            _FirmDetails = null;
            if (_objBenCharges != null)
            {
                this._objBenCharges.BeneChrgAutoScheduler -= _objBenCharges_BeneChrgAutoScheduler;
                _objBenCharges = null;
            }
            if (_objSpanInterestCalculation != null)
            {
                this._objSpanInterestCalculation.SpanIntCalAutoScheduler -= _objSpanInterestCalculation_SpanIntCalAutoScheduler;
                _objSpanInterestCalculation = null;
            }

            if (_ProductDetails != null)
            {
                _ProductDetails.Clear();
                _ProductDetails = null;
            }
            if (_proxyItrade != null)
            {
                _proxyItrade.getjobsCompleted -= new EventHandler<getjobsCompletedEventArgs>(_proxyItrade_getjobsCompleted);
                _proxyItrade.InsertJobDetailsCompleted -= new EventHandler<InsertJobDetailsCompletedEventArgs>(webSrv_InsertJobDetailsCompleted);
                _proxyItrade.getScheduledJobLogCompleted -= new EventHandler<getScheduledJobLogCompletedEventArgs>(webSrv_getScheduledJobLogCompleted);
                _proxyItrade.GetFinishJobDetailsCompleted -= new EventHandler<GetFinishJobDetailsCompletedEventArgs>(iTradeSrv_GetFinishJobDetailsCompleted);
                _proxyItrade.Abort();
                _proxyItrade = null;
            }
            if (_proxyUtility != null)
            {
                _proxyUtility.getExchangeDetailsCompleted -= new EventHandler<FenraTo.UtilityServiceProxy.getExchangeDetailsCompletedEventArgs>(webSrv_getExchangeDetailsCompleted);
                _proxyUtility.Abort();
                _proxyUtility = null;
            }

            cboExportDataFor.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboExportDataFor.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboVersionControl.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboVersionControl.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboWriterExposer.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboWriterExposer.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboBranch.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboBranch.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboBranch.ItemsSource = null;
            cboProduct.KeyDown -= new KeyEventHandler(combo_KeyDown);
            cboProduct.LostFocus -= new RoutedEventHandler(combo_LostFocus);
            cboExportDataFor.ItemsSource = cboVersionControl.ItemsSource = cboWriterExposer.ItemsSource = cboProduct.ItemsSource = null; cboExportDataFor = cboVersionControl = cboWriterExposer = cboBranch = cboProduct = null;
            txtClientCode.LostFocus -= new RoutedEventHandler(txt_LostFocus);
            txtClientCode = null;
            grdFinishLog.Columns.Clear();
            grdFinishLog.ItemsSource = null;
            grdFinishLog = null;
            grdIeqScheduler.Columns.Clear();
            grdIeqScheduler.ItemsSource = null;
            grdIeqScheduler = null;
            grdScheduledLog.Columns.Clear();
            grdScheduledLog.ItemsSource = null;
            grdScheduledLog = null;
            grvwFinishLog = null;
            grvwIeqScheduler.CellValueChanging -= new CellValueChangedEventHandler(grvwIeqScheduler_CellValueChanging);
            grvwIeqScheduler.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(grvwIeqScheduler_FocusedColumnChanged);
            grvwIeqScheduler.FocusedRowChanged -= new FocusedRowChangedEventHandler(grvwIeqScheduler_FocusedRowChanged);
            grvwIeqScheduler.RowDoubleClick -= new RowDoubleClickEventHandler(grvwIeqScheduler_RowDoubleClick);
            grvwIeqScheduler = null;
            grvwScheduleLog = null;
            ntxtDifference.LostFocus -= new RoutedEventHandler(ntxtTDay_LostFocus);
            ntxtTDay.LostFocus -= new RoutedEventHandler(ntxtTDay_LostFocus);
            ntxtDifference = ntxtTDay = txtEmail = txtCollEmailID = txtFirmNumber = null;
            txtEmailFrom = txtEmailTo = txtFtpLocation = txtFtpUserName = txtIntervalTime = txtMobile = null;
            txtFtpPassword = null;
            txtEmailSMSSendOn.ItemsSource = null;
            txtEmailSMSSendOn = null;
            dtpEndDateOnOff = dtpStartDateOnOff = dtxtEndDate = dtxtStartDate = dteTranDate = null;
            dxTabItemFinishedJob = dxTabItemRunningJob = dxTabItemSchedular = null;
            dxTabSchedular.SelectionChanged -= new TabControlSelectionChangedEventHandler(dxTabSchedular_SelectionChanged);
            dxTabSchedular.Items.Clear();
            dxTabSchedular.DataContext = null;
            dxTabSchedular = null;
            liLowestDealer = lblFirmNumber = lblBranch = lblDateFrom = lblDateTo = lblDifference = lblEndDate = lblIgnProv = lblJobDateSetting = lblModified = lblProduct = lblStartDate = null;
            OnlineOffline = layoutItems = null;
            myOperation = null;
            nchkEntireClient = nchkIgnPro = nchkModified = null;
            lyoutGrid = mainGroupBox = null;
            textEdit1 = null;
            TDay = tcVersionControl = tcUserpass = tcUserid = tcStockFile = tcPOAFile = tcFirmFilter = tcFinancialyear = tcFilePath = tcExportDataFor = tcDataString = SpanIntCalCharges = OptionType = lcProdFilter = lcFirmFilter = lcBranchFilter = emailAddress = Difference = null;
            BtnClTransOk = btnEmailSaveColl = btnSave = btnSaveOnOff = myOperation = null;
            chkDealerExcSelection.DataContext = chkDealerFECode.DataContext = chkDealerMaseter.DataContext = chkIgnoreProv.DataContext = chkProductClassification.DataContext = null;
            chkDealerExcSelection = chkDealerFECode = chkDealerMaseter = chkIgnoreProv = chkProductClassification = null;
            colEmailFrom = colEmailSMSSendOn = colEmailTo = colFileLocation = colFinEndDate = colFinEndTime = colFinExchangCode = colFinFileName = colFinJobName = colFinJobRemarks = colFinLogStatus = colFinStartDate = colFinStartTime = colFtpLocation = colFtpPassword = colFtpUserName = colInterval = colIsRunJob = colJobName = colJobStartDate = colJobStartTime = colJobType = colLastRunDate = colLogInterval = colLogJobEndDate = colLogJobStartDate = colLogStatus = colMobile = colNextRunDate = colOptionbName = colOptionName = colOptName = colStatus = null;
            lookupExchange.PopupClosed -= new ClosePopupEventHandler(LookUpEdit_PopupClosed);
            lookupExchange.ItemsSource = null;
            lookupExchange = null;
            wndClMastTransmission = null;
            wndCollatral = null;
            wndMannualPosition = null;
            wndOnlineOffline = null;
            chkLowestDealer.DataContext = null;
            chkLowestDealer = null;
            app = null;
            LayoutRoot.KeyUp -= new KeyEventHandler(LayoutRoot_KeyUp);
            LayoutRoot.DataContext = null;
            LayoutRoot = null;
            this.DataContext = null;
            this.Content = null;
        }

    }
}
