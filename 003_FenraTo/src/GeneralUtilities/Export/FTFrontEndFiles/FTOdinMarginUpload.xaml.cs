/*
 * Builds a settings screen for a margin limit export whose behaviour switches on the loadedForm
 * value "FT" or "Equate". On construction it fills defaults and starts two requests: one for the
 * saved global settings of this option and one for the exchange, firm and periodicity masters.
 * Each reply copies values into the editors, the periodicity grid and the OdinMarginUpload object
 * that serves as the selection panel's DataContext. Export serializes, compresses and uploads that
 * object, starts the export on the report progress service, waits on a static progress event for
 * the result file, then downloads a zip the user can save; when grid display is on, four result
 * tabs load their rows on first view. Save copies the editors into the shared benoperation object
 * and uploads it as a layout stored under the form's option key, and Dispose detaches handlers and
 * releases the controls.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.ServiceModel;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Controls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Core.Native;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Helpers;
using DevExpress.Xpf.Grid;
using TalteTra;
using FenraTo;
using FenraTo.DayToDayProxy;
using FenraTo.iTradeProxy;
using FenraTo.MainReportProxy;
using FenraTo.MISReportProxy;
using FenraTo.Master.ClientMaster.FrontEndLimits;
using FenraTo.QuanevoData.MultiCombineFirmDetails;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.UtilityServiceProxy;
using Model;
using GridControl = DevExpress.Xpf.Grid.GridControl;

namespace FenraTo.GeneralUtilities.Export.FTFrontEndFiles
{
    /// <summary>
    /// Interaction logic for FTOdinMarginUpload.xaml
    /// </summary>
    public partial class FTOdinMarginUpload : BaseControl, IBaseControl
    {
        #region Global Members
        /// <summary>
        /// Utility service client. setDetails creates it for the masters request, and callGridData
        /// replaces it with a new client before each tab data request, attaching its handler each
        /// time.
        /// </summary>
        UtilityServiceProxy.UtilityServiceClient proxy = null;
        private iTradeProxy.iTradeServiceClient _proxyItrade = null;
        private MISReportProxy.MISReportsServiceClient _MISReportProxy = null;
        DayToDayServiceClient _daytodaypro = null;
        MainReportsServiceClient _MainReportProxy = null;
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        MyServiceClient _ReportDataProxy = null;

        GlobalSettingHelper oGSHelper = new GlobalSettingHelper();
        /// <summary>
        /// Demat charges editor hosted inside dxWindow. setDetails seeds the parameter object from
        /// its controls at startup, and btnBasic_OkClick copies them again each time the user
        /// confirms that window.
        /// </summary>
        DematCharges sDelayedPayCharges = new DematCharges();
        /// <summary>
        /// Saved global settings for this option. It starts as an empty instance and is replaced by
        /// the deserialized settings from the day-to-day reply or the settlement master reply.
        /// SaveClick writes the editors back into it, and chkEdit_EditValueChanged reads its
        /// tcexchange to restore the exchange text when Entire Exchange is cleared.
        /// </summary>
        private benoperation _benoperation = new benoperation();
        /// <summary>
        /// Window that hosts sDelayedPayCharges. listOther_EditValueChanged shows it while "Demat
        /// Charges" is among the selected options, and btnBasic_OkClick hides it once the dates are
        /// valid.
        /// </summary>
        DXWindow dxWindow = new DXWindow();
        /// <summary>
        /// Uploader for the current transfer. Export, save and scheduling each create a new one,
        /// and the completion and error handlers detach themselves through this field, so it has to
        /// refer to the uploader that raised the event.
        /// </summary>
        Uploader objUploader = null;
        Random RandomNumber = new Random();
        /// <summary>
        /// The five result panels below stay null until AddTab creates them, after an export that
        /// ran with grid display on. callGridData and the grid data reply dereference them, so
        /// those paths expect the tabs to exist already.
        /// </summary>
        OdinMarginClient _OdinMarginClient = null;
        EquateMargin _EquateMargin = null;
        RiskMonitoring _RiskMonitoring = null;
        ErrorStatus _ErrorStatus = null;
        Ageing _Ageing = null;
        /// <summary>
        /// Parameter object sent on export. setDetails creates it as the first DataContext, and
        /// ExportClick reads it again from the DataContext before serializing. The zip download
        /// reply then reads its isDataShowInGrid and ignoreMaxFlag to decide which tabs to build.
        /// </summary>
        OdinMarginUpload o = null;
        /// <summary>
        /// Option key chosen by form type. It is sent with the settings request, stored as the
        /// LayoutName by SaveClick, and passed to the delete call when the user answers No to
        /// saving.
        /// </summary>
        String lcoption = string.Empty;
        /// <summary>
        /// Points at the DataContext object while listOther_EditValueChanged writes its option
        /// flags.
        /// </summary>
        OdinMarginUpload loRow = null;
        /// <summary>
        /// Labels offered in listOther. Their positions matter: setDetails preselects entries 19,
        /// 22 and 40, and listOther_EditValueChanged removes entries 24 and 45 by index.
        /// </summary>
        List<tblld> _Selectioncrit = null;
        /// <summary>
        /// Exchange master rows from container 0 of the masters reply. They feed cboExchange, and
        /// FillDefaultLayout matches saved codes against their CODE.
        /// </summary>
        List<getExchangemaster> listExchange = null;
        /// <summary>
        /// Firm master rows from container 1 of the masters reply, with selection carried in each
        /// row's NSelect flag rather than in the lookup's selection.
        /// </summary>
        List<GetFirmMaster> listFirm = null;
        /// <summary>
        /// Compared against "FT" and "Equate" throughout. With any other value setDetails fills no
        /// version list and sends no masters request, and GetTitle returns the Equate title.
        /// </summary>
        string _loadedForm = "FT";//or Equate
        /// <summary>
        /// Non-empty when another option opens this control to collect parameters. Export then only
        /// uploads the parameter file, stores its name in UploadedFile and closes the host window
        /// instead of running the export.
        /// </summary>
        string _CalledFrom = string.Empty;
        /// <summary>
        /// Name of the uploaded parameter file, set only on the path where another option opened
        /// this control, just before the host window is closed.
        /// </summary>
        public string UploadedFile = string.Empty;
        /// <summary>
        /// Serialized parameter object of the first scheduler entry built in ScheduleJob, held in a
        /// public field.
        /// </summary>
        public byte[] bJobParam = null;
        string _title = string.Empty;
        string fileName = String.Empty;
        /// <summary>
        /// Closed after an upload when another option opened this control, and after a scheduled
        /// job is inserted; both paths expect it to have been passed to the constructor.
        /// </summary>
        private BaseDXWindow objWindowOpen = null;//Used to store the LDNavigationWindow instance in which this Control is hosted
        /// <summary>
        /// File name lists for each result tab, taken from the report status lcList. callGridData
        /// reads index 0 for Margin Client Details, 1 for Risk Monitoring, 2 for Ageing and 3 for
        /// Error Status.
        /// </summary>
        List<List<string>> gridFileName;
        string lcDelayOption = string.Empty;//used to store the option name of which delay parameter pressed
        /// <summary>
        /// Comma-joined CUSERFIRMCODE values of the firms whose NSelect is set; firms A and C
        /// selected give "A,C". It is shown as the lookup text, and export copies that text into
        /// firmFilter.
        /// </summary>
        private string selectedFirm = string.Empty;
        #endregion

        #region Control Constructor

        /// <summary>
        /// Control constructor to initialize the Container window
        /// </summary>
        /// <param name="loadedForm">Form option FT or Equate</param>
        /// <param name="objDXWindow">LD Navigation Window</param>
        /// <param name="CalledFrom">Called from another options</param>
        public FTOdinMarginUpload(string loadedForm, BaseDXWindow objDXWindow = null, string CalledFrom = "")
        {
            // InitializeComponent has to run first, because every later step uses named XAML
            // controls such as navCrud, the grid and the date editors.
            InitializeComponent();
            //to initialize the open window in which this control is hosted
            _CurrActionControl = navCrud;

            _loadedForm = loadedForm;
            _CalledFrom = CalledFrom;
            objWindowOpen = objDXWindow;

            lgMarginParam.loadedForm = _loadedForm;
            // Tracks the focused periodicity row so the margin parameter panel always shows that
            // row's values; Dispose detaches this handler again.
            gvExchangeSegment.Grid.CurrentItemChanged += Grid_CurrentItemChanged;

            // setDetails fills the defaults and sends both startup requests, whose replies arrive
            // later and in no fixed order. ShortCutBind depends only on _loadedForm, which has
            // already been set.
            setDetails();

            ShortCutBind();
        }

        private string message = string.Empty;
        private string defaultName = string.Empty;

        /// <summary>
        /// Full periodicity list from the masters reply, including rows whose cPeriodicity is "$$$"
        /// that the grid does not show. The grid rows are the same objects, so ticking IsSelected
        /// in the grid also marks them here, and ExportClick reads the ticks from this list.
        /// </summary>
        List<MarginParameterLimits> _exchangeSegment = null;
        private List<tbllds> lstShortcutInfo = null;
        private List<VersionControl> mVersion = null;
        /// <summary>
        /// Working reference to the periodicity rows, reassigned by AssignSetting, SaveClick,
        /// ExportClick and ScheduleJob before each use.
        /// </summary>
        private List<MarginParameterLimits> mParamLimits = null;
        List<string> gridfile = null;
        private List<ModelValtetoScheduler> oScheduler = null;
        List<ListContainer> mList = null;
        #endregion Control Constructor

        #region Load Functions

        //Fill Default Pject Saved at last time
        void FillDefaultLayout(byte[] e)
        {
            // Restores the last saved selection carried in the masters reply. The payload is a
            // ListContainer list: entry 0 holds the chosen option labels, and entry 1 holds a list
            // whose first OdinMarginUpload carries the parameters. It needs _Selectioncrit, the
            // grid source, listExchange and listFirm, all of which the masters reply handler fills
            // before calling it. Any exception, such as a missing container, is logged, and the
            // rest of the restore is skipped.
            try
            {
                List<ListContainer> lstObject;
                lstObject = Serialization.Server.Deserialize(e) as List<ListContainer>;
                List<OdinMarginUpload> lstParam = new List<OdinMarginUpload>();
                lstParam = Serialization.Server.Deserialize(lstObject[1].ListItem) as List<OdinMarginUpload>;
                List<object> lstString = Serialization.Server.Deserialize(lstObject[0].ListItem) as List<object>;
                foreach (var item in lstString)
                {
                    // Each saved label is matched back to the instance in _Selectioncrit by Str1,
                    // because the deserialized tblld objects are separate instances from the ones
                    // listOther displays.
                    listOther.SelectedItems.Add(_Selectioncrit.Where(x => x.Str1 == ((tblld)item).Str1).FirstOrDefault());
                }
                if (lstParam != null && lstParam.Count > 0)
                {

                    // Periodicities saved as selected are ticked on the live grid rows, matched by
                    // cPeriodicity. Saved rows that were not selected leave the grid unchanged.
                    if (lstParam[0].toPeriodicity != null)
                    {
                        foreach(var item in lstParam[0].toPeriodicity)
                        {
                            if (item.IsSelected)
                            {
                                ((List<MarginParameterLimits>)grExchangeSegment.ItemsSource).Where(c => c.cPeriodicity == item.cPeriodicity).ToList().ForEach(x => x.IsSelected = true);
                            }

                        }
                    }

                    // After this assignment the saved object is the one that export serializes and
                    // that listOther_EditValueChanged writes its flags into.
                    layGrpSelectionCriteria.DataContext = lstParam[0];
                    //To enable the check boxes as they weren't binded
                    string[] psAccru = new string[0];
                    // Each of the five 0/1 flags that is 1 appends its label, and the array grows
                    // by one slot each time. For example, Delaypaycharges 1 and ExcludefO 1 give {
                    // "Delayed Payment Charges", "Excl. F&O" }. These labels have to match the
                    // ones that ExportClick and SaveClick look for with Contains.
                    if (lstParam[0].Delaypaycharges == 1)
                    {
                        Array.Resize(ref psAccru, psAccru.Length + 1);
                        psAccru[psAccru.Length - 1] = "Delayed Payment Charges";
                    }
                    if (lstParam[0].CreditInterest == 1)
                    {
                        Array.Resize(ref psAccru, psAccru.Length + 1);
                        psAccru[psAccru.Length - 1] = "Cr. Bal. Int.";
                    }
                    if (lstParam[0].SetOffBalance == 1)
                    {
                        Array.Resize(ref psAccru, psAccru.Length + 1);
                        psAccru[psAccru.Length - 1] = "Set Off Bal";
                    }
                    if (lstParam[0].ExcludefO == 1)
                    {
                        Array.Resize(ref psAccru, psAccru.Length + 1);
                        psAccru[psAccru.Length - 1] = "Excl. F&O";
                    }
                    if (lstParam[0].IncludeMargin == 1)
                    {
                        Array.Resize(ref psAccru, psAccru.Length + 1);
                        psAccru[psAccru.Length - 1] = "Set Off Cash";
                    }

                    cboAccruedCriteria.EditValue = psAccru;
                    // entireExchange 0 means a specific list is used: exchangeFilter is split on
                    // ';', and each trimmed code is matched against listExchange by CODE and added
                    // to the combo's selection.
                    if (lstParam[0].entireExchange == 0)
                    {
                        foreach (var item in lstParam[0].exchangeFilter.Split(';'))
                        {
                            cboExchange.SelectedItems.Add(listExchange.Where(x => x.CODE.Trim() == item.Trim()).FirstOrDefault());
                        }
                    }
                    // Firm codes are split on ',', matching the comma-joined lookup text that
                    // export stores in firmFilter. Matching firms get NSelect set, then the lookup
                    // source and its text are rebuilt from all selected firms.
                    if (lstParam[0].entireFirm == 0 || lstParam[0].entireFirm == 1)
                    {
                        foreach (var item in lstParam[0].firmFilter.Split(','))
                        {
                            listFirm.Where(x => x.CUSERFIRMCODE.Trim() == item.Trim()).ToList().ForEach(x => x.NSelect = true);
                        }
                        lookupFirm.ItemsSource = listFirm;
                        selectedFirm = string.Join(",", listFirm.Where(x => x.NSelect).Select(y => y.CUSERFIRMCODE));
                        lookupFirm.Text = selectedFirm;
                    }
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region Information Function

        //to display upload and short cut key information page.
        private void InfoClick()
        {
            // Shows the shortcut key panel that ShortCutBind filled.
            base.ShowShortcutKeyInfo = true;
        }
        #endregion Information Function

        #region Shortcut key binding
        //FillGrid assigned some shortcut keys
        /// <summary>
        /// Fills the list with control shortcut keys
        /// </summary>
        private void ShortCutBind()
        {
            // Builds rows of name, key combination and description for the shortcut panel. The
            // Save row is added only for the FT form. The local list is released once FillGrid has
            // been given it.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Short cut key", STr2 = "shift + forward", STr3 = "Switch over another panel" });
            if (_loadedForm == "FT")
                lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
            lstShortcutInfo = null;
        }

        #endregion

        /// <summary>
        /// calculates the Date by 1 day
        /// </summary>
        /// <returns></returns>
        DateTime CashPayInDate()
        {
            if (DateTime.Today.DayOfWeek == DayOfWeek.Friday)
                return DateTime.Today.AddDays(3);
            else if (DateTime.Today.DayOfWeek == DayOfWeek.Saturday)
                return DateTime.Today.AddDays(2);
            else
                return DateTime.Today.AddDays(1);
        }

        /// <summary>
        /// Binds the class OdinMarginUpload to the UI
        /// </summary>
        void setDetails()
        {
            // Prepares every default before any reply arrives and marks the control busy until a
            // reply clears IsLoading. For FT the ODIN export section is made visible.
            IsLoading = true;
            allowTabIndexChanged = false;
            navCrud.ShowSettings = true;
            lgMarginParam.loadedForm = _loadedForm;
            if (_loadedForm == "FT")
            {
                lgMarginParam.lgodinexport.Visibility = Visibility.Visible;
                navCrud.ShowSave = true;
            }
            // The mask accepts an optional minus sign followed by at most one digit, so "-1" and
            // "5" are valid and "12" is not.
            lgMarginParam.txtGrossCheck1.Mask = @"(-)?\d?";

            #region Initialize Dates
            // Each date editor starts at today's date at 00:00, because formatting Now as
            // dd/MM/yyyy and parsing it back with the en-GB culture drops the time of day.
            dteTranDate.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dteFinancialDate.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dteCashPayin.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dteCommodity.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpIntStartDate.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtpIntEndDate.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtSpan.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtPOA.EditValue = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            #endregion

            o = new OdinMarginUpload();

            // The parameter object mirrors those dates, except cashPayinDate, which is set to
            // tomorrow at 00:00.
            o.transactionDate = o.financialDate = o.tdCommoditydate = o.intStartDate = o.intEndDate
                = o.tdSpandate = o.tdPoadate = System.DateTime.ParseExact(DateTime.Now.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            o.cashPayinDate = System.DateTime.ParseExact(DateTime.Now.AddDays(1).ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));

            o.tdDpstartdate = sDelayedPayCharges.dtStartDt.DateTime;
            o.tdDpenddate = sDelayedPayCharges.dtToDate.DateTime;
            o.tdMarketdate = sDelayedPayCharges.dtMktRateDt.DateTime;
            o.tnBentopoolcharge = Convert.ToDouble(sDelayedPayCharges.txtBenToPool.Text);
            o.tnIntercharge = Convert.ToDouble(sDelayedPayCharges.txtInterSettle.Text);
            o.tnOffmarket = Convert.ToDouble(sDelayedPayCharges.txtOffmarket.Text);
            o.tnInpercentage = 0;
            o.tnBothside = 0;
            o.tnPerscriponlyonce = 0;
            o.tcDematfilter = sDelayedPayCharges.tcTempSettlement;
            // entireExchange and entireFirm set to 1 mean no filter list applies.
            // FillDefaultLayout splits exchangeFilter only when entireExchange is 0.
            o.entireExchange = 1;
            o.entireFirm = 1;
          
            o.tcFilepath = string.Empty;
             // ignoreMaxFlag 1, tnIgnorebounced 1 and restrictNegativeMarginFlag 1 agree with the
             // three options preselected in listOther further down.
             o.ignoreMaxFlag = 1;
            o.ignoreMaxFlag1 = true;
            o.grossExposerMultiplier = 1.0;
            o.grossCheck = 0;
            o.tnIgnorebounced = 1;
            o.restrictNegativeMarginFlag = 1;
            if (layGrpSelectionCriteria.DataContext == null)
            {
                layGrpSelectionCriteria.DataContext = o;
            }
            // listOther_EditValueChanged turns each change of the selected labels into 0/1 flags
            // on the current DataContext object.
            listOther.EditValueChanged += listOther_EditValueChanged;

            // Each label here is also a literal searched for in listOther_EditValueChanged and
            // stored in saved listselection strings, and some are referenced by index. Renaming or
            // reordering a label therefore has to be matched in those places.
            _Selectioncrit = new List<tblld>();

            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Client Master Settings" });
            _Selectioncrit.Add(new tblld() { Str1 = "Region Wise File Creation" });
            _Selectioncrit.Add(new tblld() { Str1 = "Client Segment Activation" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Institutional Clients" });
            _Selectioncrit.Add(new tblld() { Str1 = "Clear Beneficiary Stocks" });
            _Selectioncrit.Add(new tblld() { Str1 = "Restrict Exposure When PAN is not Given" });
            _Selectioncrit.Add(new tblld() { Str1 = "Combined Limit Only to be Considered" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Inactive Client" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Hair-Cut" });
            _Selectioncrit.Add(new tblld() { Str1 = "Stock 2 times Ledger Credit" });
            _Selectioncrit.Add(new tblld() { Str1 = "Restrict Net Exposure When Net Available Margin is Negative" });
            _Selectioncrit.Add(new tblld() { Str1 = "Daily Limit to be Exported" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Span Margin" });
            _Selectioncrit.Add(new tblld() { Str1 = "Only LAS Client Details" });
            _Selectioncrit.Add(new tblld() { Str1 = "Direct Deposit File" });
            _Selectioncrit.Add(new tblld() { Str1 = "Clear Financial Balance" });
            _Selectioncrit.Add(new tblld() { Str1 = "Seperate Internet Trading File" });
            _Selectioncrit.Add(new tblld() { Str1 = "Incremental File Since Last Export" });
            _Selectioncrit.Add(new tblld() { Str1 = "Dealer Front End Code" });
            _Selectioncrit.Add(new tblld() { Str1 = "Restrict Net Available Margin to 1 in case of Negative Margin" });
            _Selectioncrit.Add(new tblld() { Str1 = "IP Address File" });
            _Selectioncrit.Add(new tblld() { Str1 = "Only Finance" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Max Position" });
            _Selectioncrit.Add(new tblld() { Str1 = "Finance + BG" });
            _Selectioncrit.Add(new tblld() { Str1 = "Product Group" });
            _Selectioncrit.Add(new tblld() { Str1 = "Categorized Clients" });
            _Selectioncrit.Add(new tblld() { Str1 = "Balance Margin" });
            _Selectioncrit.Add(new tblld() { Str1 = "Demat Charges" });
            _Selectioncrit.Add(new tblld() { Str1 = "Exclude POA" });
            _Selectioncrit.Add(new tblld() { Str1 = "Show Data in Grid" });
            _Selectioncrit.Add(new tblld() { Str1 = "Login Firm Setting" });
            _Selectioncrit.Add(new tblld() { Str1 = "Master Span Pickup" });
            _Selectioncrit.Add(new tblld() { Str1 = "Future Receipt" });
            _Selectioncrit.Add(new tblld() { Str1 = "Finance + Collateral" });
            _Selectioncrit.Add(new tblld() { Str1 = "Exclude Suspended Scrip" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ageing buy Block" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Software provider" });
            _Selectioncrit.Add(new tblld() { Str1 = "Limit Segregate" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ageing Running Balance" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore POA Margin Benefit" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Bounced Cheques" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ageing as per ledger" });
            _Selectioncrit.Add(new tblld() { Str1 = "Till Date Finance" });
            _Selectioncrit.Add(new tblld() { Str1 = "Transfer Mode Clearance" });

            _Selectioncrit.Add(new tblld() { Str1 = "Branch Segregation" });
            _Selectioncrit.Add(new tblld() { Str1 = "Include POA stock in Branch-Segregation" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore CUSA Account" });
            _Selectioncrit.Add(new tblld() { Str1 = "Use Frontend Template" });
            _Selectioncrit.Add(new tblld() { Str1 = "Exclude Branch Limit Master" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore POA Valuation" });
            _Selectioncrit.Add(new tblld() { Str1 = "Deduct Today VAR" });
            _Selectioncrit.Add(new tblld() { Str1 = "Direct Deposit as Per Var" });
            _Selectioncrit.Add(new tblld() { Str1 = "Exclude Pledge From VAR" });
            _Selectioncrit.Add(new tblld() { Str1 = "Add Cusa Stocks to Deposit as per VAR" });
            _Selectioncrit.Add(new tblld() { Str1 = "Multi Periodicity Different Margin" });
            _Selectioncrit.Add(new tblld() { Str1 = "Ignore Funded Stocks" });
            _Selectioncrit.Add(new tblld() { Str1 = "Adhoc Deposit File" });
            listOther.DisplayMember = "Str1";
            listOther.ItemsSource = _Selectioncrit;
            // Default selections by index: 19 is "Restrict Net Available Margin to 1 in case of
            // Negative Margin", 22 is "Ignore Max Position", and 40 is "Ignore Bounced Cheques".
            listOther.SelectedItems.Add(_Selectioncrit[19]); // Restrict Net Available Margin to 1 in case of Negative Margin
            listOther.SelectedItems.Add(_Selectioncrit[22]); //Ignore Max Position
            listOther.SelectedItems.Add(_Selectioncrit[40]);//Multi Periodicty

            // The option key decides which saved settings the day-to-day request returns, and
            // SaveClick uses the same key as the layout name.
            lcoption = _loadedForm == "FT" ? lcoption = "ftmenu1169" : lcoption = "ValteToFro2098";
            // The settings reply goes to _daytodaypro_bentoclientDetailsCompleted, which unpacks
            // benoperation and applies it through AssignSetting.
            _daytodaypro = ServiceFactory.CreateDayToDayClient();
            _daytodaypro.bentoclientDetailsCompleted += _daytodaypro_bentoclientDetailsCompleted;
            _daytodaypro.bentoclientDetailsAsync(dteTranDate.DateTime, lcoption);

            // The masters reply handler detaches itself on its first call, so any further masters
            // request on this client would need the handler attached again.
            proxy = ServiceFactory.CreateUtilityServiceClient();
            proxy.getFtOdinMarginDetailsCompleted += proxy_getFtOdinMarginDetailsCompleted;
            ////To show Export progress prograssbar
            navCrud.ExportFunc = () =>
            {
                // Export always reports true at once; the real work finishes later, in the upload
                // callbacks and the service callbacks.
                ExportClick();

                return true;
            };
            navCrud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            // Saving is reached through the settings command instead of the save button, and
            // SaveClick's result is returned to the navigation control.
            navCrud.ShowSave = false; // For ODIN as for Version Control set the save settings
            navCrud.SettingsFunc = () =>
            {
                return SaveClick();
            };
            // The version choices differ by form. FT lists ten entries, preselects index 1 and
            // puts the same text in o.versionControl. Equate lists two entries and preselects
            // index 0. Each branch also sends the masters request with its own argument.
            mVersion = new List<VersionControl>();
            if (_loadedForm == "FT")
            {
                mVersion.Add(new VersionControl() { version = "6.0.0.1" });
                mVersion.Add(new VersionControl() { version = "7.8.0.1" });
                mVersion.Add(new VersionControl() { version = "7.9.0.1" });
                mVersion.Add(new VersionControl() { version = "7.10.0.1" });
                mVersion.Add(new VersionControl() { version = "9.0.0.0" });
                mVersion.Add(new VersionControl() { version = "9.1.0.5" });
                mVersion.Add(new VersionControl() { version = "9.1.0.5L" });
                mVersion.Add(new VersionControl() { version = "SP16" });
                mVersion.Add(new VersionControl() { version = "10XP" });
                mVersion.Add(new VersionControl() { version = "10XPN" });
                cboVersionControl.ItemsSource = mVersion;
                //To Set the Default Value to cbo
                cboVersionControl.SelectedIndex = 1;
                proxy.getFtOdinMarginDetailsAsync(2);
                o.versionControl = "7.8.0.1";
                lygMarginParameters.Height = 190;
            }
            else if (_loadedForm == "Equate")
            {
                mVersion.Add(new VersionControl() { version = "3.0.44-A" });
                mVersion.Add(new VersionControl() { version = "3.0.44-M" });
                cboVersionControl.ItemsSource = mVersion;
                cboVersionControl.SelectedIndex = 0;
                o.versionControl = "3.0.44-A";
                proxy.getFtOdinMarginDetailsAsync(9);
                // For Equate, the grid's third column is made visible.
                grExchangeSegment.Columns[2].Visible = true;
            }

            //To Display the Window

            dxWindow.Title = "Demat Charges";
            // The demat editor is placed in dxWindow here. listOther_EditValueChanged shows the
            // window, and btnBasic_OkClick hides it.
            dxWindow.Content = sDelayedPayCharges;
            // Tab changes go to callGridData, which loads a result tab's rows from the server when
            // that tab is opened with no data.
            TabControl.SelectionChanged += TabControl_SelectionChanged;

        }



        /// <summary>
        /// Retrieves Globalsetting operation values and displays to the UI
        /// </summary>
        private void _daytodaypro_bentoclientDetailsCompleted(object sender, bentoclientDetailsCompletedEventArgs e)
        {
            // The reply is a compressed ListContainer list that DeCompressor checks for service
            // errors and unpacks. At least five containers are required, and container 4 holds the
            // serialized benoperation. An empty container leaves the current settings untouched,
            // and any exception is logged.
            try
            {
                List<ListContainer> lListContainer = null;
                //For Error Handling
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out lListContainer, true))
                {
                    if (lListContainer.Count >= 5)
                    {
                        //Get benoperation Details
                        if (lListContainer[4].ListItem != null && lListContainer[4].ListItem.Length > 0)
                        {
                            _benoperation = ServerSerialization.Client.Deserialize(lListContainer[4].ListItem) as benoperation;

                            if (_benoperation != null)
                               AssignSetting();
                        }
                    }
                }
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Assigns Global Setting values to UI Elements
        /// </summary>
        private bool AssignSetting()
        {
            // Copies the saved settings into the editors and always returns true. The periodicity
            // ticks need the grid source and the firm choices need the lookup source; both are
            // filled by the masters reply, which can arrive before or after this call. While the
            // grid source is still null, the periodicity loop is skipped.
            if (_benoperation != null)
            {
                //get MarginParameterLimits Values
                mParamLimits = new List<MarginParameterLimits>();
                mParamLimits = grExchangeSegment.ItemsSource as List<MarginParameterLimits>;

                //Validation for parameterLimits
                if (_benoperation.tcgrdexchange != null && mParamLimits != null)
                {
                    foreach (MarginParameterLimits item in _benoperation.tcgrdexchange)
                    {
                        // Saved periodicities are matched to grid rows by cPeriodicity, and only
                        // IsSelected is copied here. The multipliers are copied afterwards by
                        // UpdateMarginValues.
                        MarginParameterLimits itemFinded = mParamLimits.Where(c => c.cPeriodicity == item.cPeriodicity).FirstOrDefault();
                        if (itemFinded != null)
                            itemFinded.IsSelected = item.IsSelected;

                        grExchangeSegment.Resources["IsSelected"] = item.IsSelected;
                    }
                }

                // Each saved text goes to its editor. A null or blank value becomes a single
                // space, which txt_LostFocus leaves in place because it replaces only null or
                // empty text with "0".
                if (_benoperation.tcGrossMultiplier != null && !string.IsNullOrWhiteSpace(_benoperation.tcGrossMultiplier))
                    lgMarginParam.txtGrossMultiplier.Text = _benoperation.tcGrossMultiplier;
                else
                    lgMarginParam.txtGrossMultiplier.Text = " ";
                if (_benoperation.tcNetExposer != null && !string.IsNullOrWhiteSpace(_benoperation.tcNetExposer))
                    lgMarginParam.txtNetExposer.Text = _benoperation.tcNetExposer;
                else
                    lgMarginParam.txtNetExposer.Text = " ";

                if (_benoperation.tcNetSale != null && !string.IsNullOrWhiteSpace(_benoperation.tcNetSale))
                    lgMarginParam.txtNetSale.Text = _benoperation.tcNetSale;
                else
                    lgMarginParam.txtNetSale.Text = " ";
                if (_benoperation.tcTurnOver != null && !string.IsNullOrWhiteSpace(_benoperation.tcTurnOver))
                    lgMarginParam.txtTurnOver.Text = _benoperation.tcTurnOver;
                else
                    lgMarginParam.txtTurnOver.Text = " ";

                if (_benoperation.tcPendingOrder != null && !string.IsNullOrWhiteSpace(_benoperation.tcPendingOrder))
                    lgMarginParam.txtPendingOrder.Text = _benoperation.tcPendingOrder;
                else
                    lgMarginParam.txtPendingOrder.Text = " ";

                if (_benoperation.tcMTMOrder != null && !string.IsNullOrWhiteSpace(_benoperation.tcMTMOrder))
                    lgMarginParam.txtMTMOrder.Text = _benoperation.tcMTMOrder;
                else
                    lgMarginParam.txtMTMOrder.Text = " ";
                if (_benoperation.tcNetPosition != null && !string.IsNullOrWhiteSpace(_benoperation.tcNetPosition))
                    lgMarginParam.txtNetPosition.Text = _benoperation.tcNetPosition;
                else
                    lgMarginParam.txtNetPosition.Text = " ";

                if (_benoperation.tcNetQuantity != null && !string.IsNullOrWhiteSpace(_benoperation.tcNetQuantity))
                    lgMarginParam.txtNetQuantity.Text = _benoperation.tcNetQuantity;
                else
                    lgMarginParam.txtNetQuantity.Text = " ";

                if (_benoperation.tcSingleLimit != null && !string.IsNullOrWhiteSpace(_benoperation.tcSingleLimit))
                    lgMarginParam.txtSingleLimit.Text = _benoperation.tcSingleLimit;
                else
                    lgMarginParam.txtSingleLimit.Text = " ";

                if (_benoperation.tcSingleQty != null && !string.IsNullOrWhiteSpace(_benoperation.tcSingleQty))
                    lgMarginParam.txtSingleQty.Text = _benoperation.tcSingleQty;
                else
                    lgMarginParam.txtSingleQty.Text = " ";

                if (_benoperation.tcRetain != null && !string.IsNullOrWhiteSpace(_benoperation.tcRetain))
                    lgMarginParam.txtRetain.Text = _benoperation.tcRetain;
                else
                    lgMarginParam.txtRetain.Text = " ";

                if (_benoperation.tcIncludeMTMP != null && !string.IsNullOrWhiteSpace(_benoperation.tcIncludeMTMP))
                    lgMarginParam.txtIncludeMTMP.Text = _benoperation.tcIncludeMTMP;
                else
                    lgMarginParam.txtIncludeMTMP.Text = " ";
                if (_benoperation.tcInitialMargin != null && !string.IsNullOrWhiteSpace(_benoperation.tcInitialMargin))
                    lgMarginParam.txtInitialMargin.Text = _benoperation.tcInitialMargin;
                else
                    lgMarginParam.txtInitialMargin.Text = " ";

                if (_benoperation.tcMinimumOrderQty != null && !string.IsNullOrWhiteSpace(_benoperation.tcMinimumOrderQty))
                    lgMarginParam.txtMinimumOrderQty.Text = _benoperation.tcMinimumOrderQty;
                else
                    lgMarginParam.txtMinimumOrderQty.Text = " ";

                if (_benoperation.tcMinimumOrderValue != null && !string.IsNullOrWhiteSpace(_benoperation.tcMinimumOrderValue))
                    lgMarginParam.txtMinimumOrderValue.Text = _benoperation.tcMinimumOrderValue;
                else
                    lgMarginParam.txtMinimumOrderValue.Text = " ";

                if (_benoperation.tcIncludeNetPremium != null && !string.IsNullOrWhiteSpace(_benoperation.tcIncludeNetPremium))
                    lgMarginParam.txtIncludeNetPremium.Text = _benoperation.tcIncludeNetPremium;
                else
                    lgMarginParam.txtIncludeNetPremium.Text = " ";

                if (_benoperation.tcIncludeExpMargin != null && !string.IsNullOrWhiteSpace(_benoperation.tcIncludeExpMargin))
                    lgMarginParam.txtIncludeExpMargin.Text = _benoperation.tcIncludeExpMargin;
                else
                    lgMarginParam.txtIncludeExpMargin.Text = " ";

                if (_benoperation.tcPOValue != null && !string.IsNullOrWhiteSpace(_benoperation.tcPOValue))
                    lgMarginParam.txtPOValue.Text = _benoperation.tcPOValue;
                else
                    lgMarginParam.txtPOValue.Text = " ";
                if (_benoperation.tcmtmlimit != null && !string.IsNullOrWhiteSpace(_benoperation.tcmtmlimit))
                    lgMarginParam.txtmtmlimit.Text = _benoperation.tcmtmlimit;
                else
                    lgMarginParam.txtmtmlimit.Text = " ";

                if (_benoperation.tcmarginandexp != null && !string.IsNullOrWhiteSpace(_benoperation.tcmarginandexp))
                    lgMarginParam.txtmarginandexp.Text = _benoperation.tcmarginandexp;
                else
                    lgMarginParam.txtmarginandexp.Text = " ";

                if (_benoperation.tcGrossCheck1 != null && !string.IsNullOrWhiteSpace(_benoperation.tcGrossCheck1))
                    lgMarginParam.txtGrossCheck1.Text = _benoperation.tcGrossCheck1;
                else
                    lgMarginParam.txtGrossCheck1.Text = " ";

                if (_benoperation.tcOptLimitIncl != null && !string.IsNullOrWhiteSpace(_benoperation.tcOptLimitIncl))
                    lgMarginParam.txtOptLimitIncl.Text = _benoperation.tcOptLimitIncl;
                else
                    lgMarginParam.txtOptLimitIncl.Text = " ";
                if (_benoperation.tcPLMultiplier != null && !string.IsNullOrWhiteSpace(_benoperation.tcPLMultiplier))
                    lgMarginParam.txtPLMultiplier.Text = _benoperation.tcPLMultiplier;
                else
                    lgMarginParam.txtPLMultiplier.Text = " ";

                if (_benoperation.tcNetWriteMultiplier != null && !string.IsNullOrWhiteSpace(_benoperation.tcNetWriteMultiplier))
                    lgMarginParam.txtNetWriteMultiplier.Text = _benoperation.tcNetWriteMultiplier;
                else
                    lgMarginParam.txtNetWriteMultiplier.Text = " ";

                //ODIN EXPORT BINDING
                //Odin Parameters
                if (_benoperation.tcossale != null && !string.IsNullOrWhiteSpace(_benoperation.tcossale))
                    txtossale.Text = _benoperation.tcossale;
                else
                    txtossale.Text = " ";

                if (_benoperation.tchaircut != null && !string.IsNullOrWhiteSpace(_benoperation.tchaircut))
                    txthaircut.Text = _benoperation.tchaircut;
                else
                    txthaircut.Text = " ";

                if (_benoperation.tcLossInc != null && !string.IsNullOrWhiteSpace(_benoperation.tcLossInc))
                    txtLossInc.Text = _benoperation.tcLossInc;
                else
                    txtLossInc.Text = " ";

                if (_benoperation.tcProfitDec != null && !string.IsNullOrWhiteSpace(_benoperation.tcProfitDec))
                    txtProfitDec.Text = _benoperation.tcProfitDec;
                else
                    txtProfitDec.Text = " ";

                if (_benoperation.tcRestrict != null && !string.IsNullOrWhiteSpace(_benoperation.tcRestrict))
                    txtRestrict.Text = _benoperation.tcRestrict;
                else
                    txtRestrict.Text = " ";

                if (_benoperation.tcScheme != null && !string.IsNullOrWhiteSpace(_benoperation.tcScheme))
                    txtScheme.Text = _benoperation.tcScheme;
                else
                    txtScheme.Text = " ";

                if (_benoperation.tcChBounceTym != null && !string.IsNullOrWhiteSpace(_benoperation.tcChBounceTym))
                    txtChBounceTym.Text = _benoperation.tcChBounceTym;
                else
                    txtChBounceTym.Text = " ";

                if (_benoperation.tcspinClientType != null && !string.IsNullOrWhiteSpace(_benoperation.tcspinClientType))
                    spinClientType.Text = _benoperation.tcspinClientType;
                else
                    spinClientType.Text = " ";

                if (_benoperation.tcspinProductType != null && !string.IsNullOrWhiteSpace(_benoperation.tcspinProductType))
                    spinProductType.Text = _benoperation.tcspinProductType;
                else
                    spinProductType.Text = " ";

                if (_benoperation.tcspinBDRCode != null && !string.IsNullOrWhiteSpace(_benoperation.tcspinBDRCode))
                    spinBDRCode.Text = _benoperation.tcspinBDRCode;
                else
                    spinBDRCode.Text = " ";

                if (spinage.Text != null)
                    spinage.Text = Convert.ToString(_benoperation.tnage);
                else
                    spinage.Value = 70;

                if (_benoperation.tcspinClientCategory != null && !string.IsNullOrWhiteSpace(_benoperation.tcspinClientCategory))
                    spinClientCategory.Text = _benoperation.tcspinClientCategory;
                else
                    spinClientCategory.Text = " ";

                if (_benoperation.tctAgeingRestriction != null && !string.IsNullOrWhiteSpace(_benoperation.tctAgeingRestriction))
                    txtAgeingRestriction.Text = _benoperation.tctAgeingRestriction;
                else
                    txtAgeingRestriction.Text = " ";

                if (_benoperation.tctAgeingAomount != null && !string.IsNullOrWhiteSpace(_benoperation.tctAgeingAomount))
                    txtAgeingAomount.Text = _benoperation.tctAgeingAomount;
                else
                    txtAgeingAomount.Text = " ";
                if (_benoperation.tctAgeingLimit != null && !string.IsNullOrWhiteSpace(_benoperation.tctAgeingLimit))
                    txtAgeingLimit.Text = _benoperation.tctAgeingLimit;
                else
                    txtAgeingLimit.Text = " ";

                if (_benoperation.tctNetAvailable != null && !string.IsNullOrWhiteSpace(_benoperation.tctNetAvailable))
                    txtNetAvailable.Text = _benoperation.tctNetAvailable;
                else
                    txtNetAvailable.Text = " ";

                if (_benoperation.tctavailablemargin != null && !string.IsNullOrWhiteSpace(_benoperation.tctavailablemargin))
                    txtavailablemargin.Text = _benoperation.tctavailablemargin;
                else
                    txtavailablemargin.Text = " ";
                if (_benoperation.tcVersionControl != null && !string.IsNullOrWhiteSpace(_benoperation.tcVersionControl))
                    cboVersionControl.Text = _benoperation.tcVersionControl;
                else
                    cboVersionControl.Text = " ";


                // When Entire Exchange is saved as checked, only the check state is restored.
                // Otherwise the saved ';'-joined codes go back into the combo text before the box
                // is unchecked.
                if (_benoperation.tcchkEntireExchange)
                    chkEntireExchange.IsChecked = _benoperation.tcchkEntireExchange;
                else
                {
                    if (_benoperation.tcexchange != null)
                    {

                        cboExchange.Text = _benoperation.tcexchange;
                    }
                    chkEntireExchange.IsChecked = _benoperation.tcchkEntireExchange;
                }
                if (_benoperation.tcchkEntireCompanies)
                    chkEntireCompanies.IsChecked = _benoperation.tcchkEntireCompanies;
                else
                {
                    // Saved firms are matched by CUSERFIRMCODE, and their NSelect is copied onto
                    // the lookup's own objects. The lookup text is then rebuilt from every
                    // selected firm; A and C selected give "A,C".
                    if (_benoperation.TCFIRMNO != null)
                    {
                        List<GetFirmMaster> getFirmMaster = (List<GetFirmMaster>)lookupFirm.ItemsSource;
                        foreach (var item in _benoperation.TCFIRMNO)
                        {
                            GetFirmMaster itemFinded = getFirmMaster.Where(x => x.CUSERFIRMCODE == item.CUSERFIRMCODE).FirstOrDefault();
                            if (itemFinded != null)
                            {
                                itemFinded.NSelect = item.NSelect;
                            }
                        }
                        selectedFirm = string.Join(",", getFirmMaster.Where(x => x.NSelect).Select(y => y.CUSERFIRMCODE));
                        lookupFirm.Text = Convert.ToString(selectedFirm);

                    }
                    chkEntireCompanies.IsChecked = _benoperation.tcchkEntireCompanies;
                }

                // listselection holds labels each followed by ';', such as "Ignore Max
                // Position;Demat Charges;". Each trimmed part is matched to a list item by Str1.
                // The empty part after the last ';' and any label no longer offered find nothing
                // and are skipped.
                if (!String.IsNullOrWhiteSpace(_benoperation.listselection))
                {
                    String[] slist = _benoperation.listselection.Split(';');
                    for (int j = 0; j < slist.Length; j++)
                    {
                        tblld result = ((List<tblld>)listOther.ItemsSource).Where(x => x.Str1.Trim() == slist[j].Trim()).FirstOrDefault();
                        if (result != null)
                            listOther.SelectedItems.Add(result);
                    }
                }


                // UpdateDates splits DateSetting directly, so saved settings are expected to carry
                // a non-null DateSetting string.
                UpdateDates();
                //To enable the check boxes as they weren't binded
                string[] psAccru = new string[0];
                // This is the same flag-to-label mapping as in FillDefaultLayout, here driven by
                // the saved settings.
                if (_benoperation.Delaypaycharges == 1)
                {
                    Array.Resize(ref psAccru, psAccru.Length + 1);
                    psAccru[psAccru.Length - 1] = "Delayed Payment Charges";
                }
                if (_benoperation.CreditInterest == 1)
                {
                    Array.Resize(ref psAccru, psAccru.Length + 1);
                    psAccru[psAccru.Length - 1] = "Cr. Bal. Int.";
                }
                if (_benoperation.SetOffBalance == 1)
                {
                    Array.Resize(ref psAccru, psAccru.Length + 1);
                    psAccru[psAccru.Length - 1] = "Set Off Bal";
                }
                if (_benoperation.ExcludefO == 1)
                {
                    Array.Resize(ref psAccru, psAccru.Length + 1);
                    psAccru[psAccru.Length - 1] = "Excl. F&O";
                }
                if (_benoperation.IncludeMargin == 1)
                {
                    Array.Resize(ref psAccru, psAccru.Length + 1);
                    psAccru[psAccru.Length - 1] = "Set Off Cash";
                }
                cboAccruedCriteria.EditValue = psAccru;

                //to set multiplier and value fields
                UpdateMarginValues();
            }
            return true;

        }

        #endregion

        #region Action Control Functions

        /// <summary>
        /// Enables user to save global setting
        /// </summary>
        /// <returns></returns>
        bool SaveClick()
        {
            // Asks Yes, No or Cancel. Yes copies every editor and selection into _benoperation,
            // wraps it in a layout record and uploads it; the MIS service later returns a message,
            // and IsLoading stays true until then. No deletes the stored setting for this option
            // key. Cancel changes nothing. Returns true only when the upload was started.
            IsLoading = true;
            ErrorWindow.Result ret = MessageHelper.Show("Do you want to Save ?", "", MsgBoxBtnType.YesNoCancel);
            if (ret == ErrorWindow.Result.Yes)
            {
                if (_benoperation != null)
                {
                    //getMarginParameterLimits Values
                    mParamLimits = new List<MarginParameterLimits>();
                    // Only rows with IsSelected ticked are kept in tcgrdexchange. These are the
                    // live grid objects, so their current multipliers are saved with them.
                    mParamLimits = (List<MarginParameterLimits>)grExchangeSegment.ItemsSource;

                    if (mParamLimits != null)
                        _benoperation.tcgrdexchange = mParamLimits.Where(x => x.IsSelected).ToList();

                    _benoperation.tcGrossMultiplier = lgMarginParam.txtGrossMultiplier.Text;
                    _benoperation.tcNetExposer = lgMarginParam.txtNetExposer.Text;
                    _benoperation.tcNetSale = lgMarginParam.txtNetSale.Text;
                    _benoperation.tcTurnOver = lgMarginParam.txtTurnOver.Text;
                    _benoperation.tcPendingOrder = lgMarginParam.txtPendingOrder.Text;
                    _benoperation.tcMTMOrder = lgMarginParam.txtMTMOrder.Text;
                    _benoperation.tcNetPosition = lgMarginParam.txtNetPosition.Text;
                    _benoperation.tcNetQuantity = lgMarginParam.txtNetQuantity.Text;
                    _benoperation.tcSingleLimit = lgMarginParam.txtSingleLimit.Text;
                    _benoperation.tcSingleQty = lgMarginParam.txtSingleQty.Text;
                    _benoperation.tcRetain = lgMarginParam.txtRetain.Text;
                    _benoperation.tcIncludeMTMP = lgMarginParam.txtIncludeMTMP.Text;

                    _benoperation.tcInitialMargin = lgMarginParam.txtInitialMargin.Text;
                    _benoperation.tcMinimumOrderQty = lgMarginParam.txtMinimumOrderQty.Text;
                    _benoperation.tcMinimumOrderValue = lgMarginParam.txtMinimumOrderValue.Text;
                    _benoperation.tcIncludeNetPremium = lgMarginParam.txtIncludeNetPremium.Text;

                    _benoperation.tcIncludeExpMargin = lgMarginParam.txtIncludeExpMargin.Text;

                    _benoperation.tcPOValue = lgMarginParam.txtPOValue.Text;
                    _benoperation.tcmtmlimit = lgMarginParam.txtmtmlimit.Text;
                    _benoperation.tcmarginandexp = lgMarginParam.txtmarginandexp.Text;
                    _benoperation.tcGrossCheck1 = lgMarginParam.txtGrossCheck1.Text;

                    _benoperation.tcOptLimitIncl = lgMarginParam.txtOptLimitIncl.Text;
                    _benoperation.tcPLMultiplier = lgMarginParam.txtPLMultiplier.Text;
                    _benoperation.tcNetWriteMultiplier = lgMarginParam.txtNetWriteMultiplier.Text;
                    //odin export
                    _benoperation.tcossale = txtossale.Text;
                    _benoperation.tchaircut = txthaircut.Text;
                    _benoperation.tcLossInc = txtLossInc.Text;
                    _benoperation.tcProfitDec = txtProfitDec.Text;
                    _benoperation.tcRestrict = txtRestrict.Text;
                    _benoperation.tcScheme = txtScheme.Text;
                    _benoperation.tcChBounceTym = txtChBounceTym.Text;
                    _benoperation.tcspinClientType = spinClientType.Text;
                    _benoperation.tcspinProductType = spinProductType.Text;
                    _benoperation.tcspinBDRCode = spinBDRCode.Text;
                    _benoperation.tcspinClientCategory = spinClientCategory.Text;
                    _benoperation.tctAgeingRestriction = txtAgeingRestriction.Text;
                    _benoperation.tctAgeingAomount = txtAgeingAomount.Text;
                    _benoperation.tctAgeingLimit = txtAgeingLimit.Text;
                    _benoperation.tctNetAvailable = txtNetAvailable.Text;
                    _benoperation.tctavailablemargin = txtavailablemargin.Text;
                    _benoperation.tcVersionControl = cboVersionControl.Text;
                    // Convert.ToInt64 needs the age text to be a whole number.
                    _benoperation.tnage = Convert.ToInt64(spinage.Text);
                    //to Save Check Box value and text values
                    if (chkEntireExchange.IsChecked == true)
                    {
                        _benoperation.tcchkEntireExchange = true;
                        _benoperation.tcexchange = string.Empty;
                    }
                    else
                    {
                        // Selected exchange codes are joined with a trailing ';', so codes X and Y
                        // give "X;Y;", the form AssignSetting writes back into the combo text.
                        // With nothing selected, the previous tcexchange is kept.
                        if (cboExchange.SelectedItems.Count > 0)
                        {
                            _benoperation.tcexchange = string.Empty;
                            for (int i = 0; i <= (cboExchange.SelectedItems.Count - 1); i++)
                            {
                                _benoperation.tcexchange = _benoperation.tcexchange + (cboExchange.SelectedItems[i] as getExchangemaster).CODE.ToString() + ";";
                            }
                        }
                        _benoperation.tcchkEntireExchange = false;
                    }

                    // With Entire Companies checked, no firm list is stored. Otherwise the firm
                    // objects with NSelect set are stored, not just their codes.
                    if (chkEntireCompanies.IsChecked == true)
                    {
                        _benoperation.tcchkEntireCompanies = true;

                        _benoperation.TCFIRMNO = null;
                    }
                    else
                    {
                        _benoperation.TCFIRMNO = null;
                        _benoperation.TCFIRMNO = ((List<GetFirmMaster>)lookupFirm.ItemsSource).Where(obj => obj.NSelect).ToList();
                        _benoperation.tcchkEntireCompanies = false;
                    }
                    // Labels are joined with a trailing ';' in selection order. With nothing
                    // selected, the previous listselection is kept.
                    if (listOther.SelectedItems.Count > 0)
                    {
                        _benoperation.listselection = string.Empty;
                        for (int i = 0; i <= (listOther.SelectedItems.Count - 1); i++)
                        {
                            _benoperation.listselection = _benoperation.listselection + (listOther.SelectedItems[i] as tblld).Str1.ToString() + ";";
                        }
                    }
                    // Each accrued flag becomes 1 when its label is in the edit value and 0 when
                    // it is not, via Convert.ToInt32 on a bool. A null or empty value leaves all
                    // five flags as they were.
                    List<Object> IncAccrInt = cboAccruedCriteria.EditValue as List<Object>;
                    if (IncAccrInt != null && IncAccrInt.Count > 0)
                    {
                        _benoperation.Delaypaycharges = Convert.ToInt32(IncAccrInt.Contains("Delayed Payment Charges"));
                        _benoperation.CreditInterest = Convert.ToInt32(IncAccrInt.Contains("Cr. Bal. Int."));
                        _benoperation.SetOffBalance = Convert.ToInt32(IncAccrInt.Contains("Set Off Bal"));
                        _benoperation.ExcludefO = Convert.ToInt32(IncAccrInt.Contains("Excl. F&O"));
                        _benoperation.IncludeMargin = Convert.ToInt32(IncAccrInt.Contains("Set Off Cash"));
                    }

                    //To Save Dates
                    _benoperation.DateSetting = string.Format("{0}|{1}|{2}|{3}|{4}|{5}",
                                                                Helper.DateFormat(dteTranDate),
                                                                Helper.DateFormat(dteCashPayin),
                                                                Helper.DateFormat(dteFinancialDate),
                                                                Helper.DateFormat(dteCommodity),
                                                                Helper.DateFormat(dtSpan),
                                                                Helper.DateFormat(dtPOA));

                    // The layout record carries the serialized settings inside it, so the server
                    // receives one compressed blob stored under this user and the option key.
                    LayoutSC objLayoutDetails = new LayoutSC();

                    objLayoutDetails.cSoftwaretype = "AS";
                    objLayoutDetails.gcUserName = ((App)System.Windows.Application.Current).gcUserid;
                    objLayoutDetails.NReportCode = 1;
                    objLayoutDetails.LayoutName = lcoption;
                    objLayoutDetails.Status = "S";
                    objLayoutDetails.LayoutStream = ServerSerialization.Client.Serialize(_benoperation);

                    byte[] bLayOut = ServerSerialization.Client.Serialize(objLayoutDetails);
                    byte[] bLayOutCompressed = DeCompressor.GetCompressedByteArray(bLayOut);
                    Random r = new Random();
                    // Upload names are a random number from 1 to 999999 followed by the UTC time
                    // of day with ':' and '.' removed; 4821 at 09:15:30.1234567 gives
                    // "48210915301234567.txt".
                    String fileNameLayout = String.Format("{0}{1}", r.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                    // Both uploader handlers are attached before StartUpload, so they are in place
                    // when the upload reports its outcome.
                    objUploader = new Uploader(fileNameLayout, bLayOutCompressed);
                    objUploader.UploadError += objUploader_UploadError;
                    objUploader.FileUploadCompleted += objUploader_FileUploadCompleted1;
                    objUploader.StartUpload();

                    return true;
                }

            }
            else if (ret == ErrorWindow.Result.No)
            {
                // No removes any stored default setting for this option key, so the next load
                // falls back to the built-in defaults.
                CommonAsyncMethods objAsyn = new CommonAsyncMethods();
                objAsyn.DeleteeDefSetting(lcoption);
            }
            IsLoading = false;
            return false;
        }

        private void objUploader_FileUploadCompleted1(object sender, UploadItemEventArgs e)
        {
            // Once the layout file reaches the server, the MIS service is asked to store it under
            // its uploaded name, and the busy state is shown until its reply arrives.
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
                _MISReportProxy = ServiceFactory.CreateMISReportsClient();
                IsLoading = true;
                _MISReportProxy.SaveLayoutGridCompleted += _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy.SaveLayoutGridAsync(e.ItemInfo.Name.ToString());

            }
        }
        private void _MISReportProxy_SaveLayoutGridCompleted(object sender, SaveLayoutGridCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
                // The service's result text is shown as it arrives, after the reply handler has
                // already detached itself and cleared the busy state.
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {

                    MessageHelper.Show(e.Result, "Layout Window");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Called when navigation control Export button or Ctrl+E is pressed. Loads data and passes it for further processing
        /// </summary>
        private void ExportClick()
        {
            // Runs only when the dates pass Validate and at least one periodicity is ticked. It
            // reads the ticks from _exchangeSegment, the unfiltered list behind the grid rows, and
            // then completes the DataContext object with the firm, exchange, age and accrued
            // settings. When another option opened this control, grid display is switched off,
            // because that path ends after the upload. The object is serialized, compressed and
            // uploaded, and objUploader_FileUploadCompleted continues.
            if (Validate())
            {
                mParamLimits = new List<MarginParameterLimits>();
                mParamLimits = _exchangeSegment;
                List<MarginParameterLimits> selectedparamlimit = mParamLimits.Where(x => x.IsSelected).ToList();
                if (selectedparamlimit.Count == 0)
                {
                    MessageHelper.Show("Select At least one exchange to continue", "Required");
                    return;
                }
                myFlipper.StartTimer();
                StartLoadingPanel("Exporting.. Please Wait");

                o = layGrpSelectionCriteria.DataContext as OdinMarginUpload;
                // toPeriodicity receives the whole list with each row's IsSelected, including the
                // rows the grid does not show.
                o.toPeriodicity = mParamLimits;
                // The firm and exchange filters come from the editors' display text: comma-joined
                // firm codes and the combo's text. FillDefaultLayout splits these on ',' and ';'
                // respectively.
                o.firmFilter = lookupFirm.Text;
             
                // Convert.ToInt32 needs the age text to be a whole number.
                o.tnAboveage =Convert.ToInt32(spinage.Text);
                o.exchangeFilter = cboExchange.Text;
                o.tcExchangecode = "";
                o.tcComFirmnumber = "";
                //To add the datagrid or not
                if (!String.IsNullOrWhiteSpace(_CalledFrom))
                    o.isDataShowInGrid = false;


                //To check No of Check box is Selected in Limit accrued interest
                List<Object> IncAccrInt = cboAccruedCriteria.EditValue as List<Object>;
                if (IncAccrInt != null && IncAccrInt.Count > 0)
                {
                    o.Delaypaycharges = Convert.ToInt32(IncAccrInt.Contains("Delayed Payment Charges"));
                    o.CreditInterest = Convert.ToInt32(IncAccrInt.Contains("Cr. Bal. Int."));
                    o.SetOffBalance = Convert.ToInt32(IncAccrInt.Contains("Set Off Bal"));
                    o.ExcludefO = Convert.ToInt32(IncAccrInt.Contains("Excl. F&O"));
                    o.IncludeMargin = Convert.ToInt32(IncAccrInt.Contains("Set Off Cash"));
                }

                // Ageing as per ledger overrides the 0/1 Ageing buy Block flag with 2, so
                // selecting both options sends 2.
                if (o.tnAgeingPerLed == 1)
                    o.tnAgeingbuyblock = 2;

                byte[] bOdinmargin = ServerSerialization.Client.Serialize(o);
                byte[] bOdinMarginCompressed = DeCompressor.GetCompressedByteArray(bOdinmargin);

                //Upload report files and Genrate PDF
                fileName = String.Format("{0}{1}", RandomNumber.Next(1, 1000000), Convert.ToString(DateTime.UtcNow.TimeOfDay).Replace(":", "").Replace(".", "")) + ".txt";
                objUploader = new Uploader(fileName, bOdinMarginCompressed);
                objUploader.UploadError += objUploader_UploadError;
                // On success objUploader_FileUploadCompleted either hands the file name back to
                // the calling option or starts the export on the report progress service.
                objUploader.FileUploadCompleted += objUploader_FileUploadCompleted;
                objUploader.StartUpload();
            }
        }

        /// <summary>
        /// Loads clients records, displays it in UI
        /// </summary>
        /// <param name="o"></param>
        private void callGridData(DXTabItem o)
        {
            //If a Tabitem isn't selected not to process further
            if (o == null)
                return;

            // Loads one result tab on demand. A copy of the DataContext parameters decides which
            // risk list applies. Each tab returns early when its panel already holds data. After a
            // new export, the AddTab callers reset the panels to null, so the next visit to each
            // tab fetches fresh rows.
            OdinMarginUpload o1 = new OdinMarginUpload(layGrpSelectionCriteria.DataContext as OdinMarginUpload);
            gridfile = new List<string>();
            // The Selection tab holds the parameters themselves and has no server data.
            if (o.Header.ToString() == "Selection") //return to not load the datas
                return;
            if (o.Header.ToString() == "Risk Monitoring")
            {
                // With ignoreMaxFlag 1 the risk tab uses RiskMonitorItemSource, otherwise
                // RiskFactItemSource; a loaded RiskFactItemSource ends the call in either case.
                if (o1.ignoreMaxFlag == 1 && _RiskMonitoring.RiskMonitorItemSource != null) return;
                if (_RiskMonitoring.RiskFactItemSource != null) return;
                // The index guards avoid reading past gridFileName. With only two lists, the
                // Ageing tab (index 2) gets an empty list and no request is sent.
                gridfile = gridFileName.Count > 1 ? gridFileName[1] : new List<string>();
            }
            else if (o.Header.ToString() == "Margin Client Details")
            {
                if (_loadedForm == "FT" && _OdinMarginClient.ItemSource != null) return;
                if (_loadedForm == "Equate" && _EquateMargin.ItemSource != null) return;
                gridfile = gridFileName.Count > 0 ? gridFileName[0] : new List<string>(); ;
            }
            else if (o.Header.ToString() == "Ageing")
            {
                if (_Ageing.ItemSource != null) return;
                gridfile = gridFileName.Count > 2 ? gridFileName[2] : new List<string>();
            }
            else if (o.Header.ToString() == "Error Status")
            {
                if (_ErrorStatus.ItemSource != null) return;
                gridfile = gridFileName.Count > 3 ? gridFileName[3] : new List<string>();
            }
            //After Clicking Tab no need to get again from server
            if (gridfile.Count == 0)
                return;
            else
            {
                // A new utility client is created for each request. The tab header passed as the
                // second argument comes back as UserState in proxy_getOdinGridDataCompleted, which
                // uses it to choose the list type and the target panel.
                IsLoading = true;
                proxy = ServiceFactory.CreateUtilityServiceClient();

                proxy.getOdinGridDataCompleted += proxy_getOdinGridDataCompleted;
                proxy.getOdinGridDataAsync(gridfile, o.Header.ToString());
            }
        }

        /// <summary>
        /// To upload file and the call the scheduler wcf function
        /// </summary>
        private void ScheduleJob()
        {
            // Builds the same parameter object as ExportClick, but reads the ticked rows from the
            // grid source. It wraps the object in a single scheduler entry, which is serialized,
            // compressed and uploaded; obj_FileUploadCompleted then registers the job with the
            // iTrade service.
            if (Validate())
            {
                mParamLimits = new List<MarginParameterLimits>();
                mParamLimits = (List<MarginParameterLimits>)grExchangeSegment.ItemsSource;
                List<MarginParameterLimits> selectedparamlimit = mParamLimits.Where(x => x.IsSelected).ToList();
                if (selectedparamlimit.Count == 0)
                {
                    MessageHelper.Show("Select At least one exchange to continue", "Required");
                    return;
                }
                myFlipper.StartTimer();
                StartLoadingPanel("Exporting.. Please Wait");

                o = layGrpSelectionCriteria.DataContext as OdinMarginUpload;
                o.toPeriodicity = mParamLimits;
                o.firmFilter = lookupFirm.Text;
                o.exchangeFilter = cboExchange.Text;
                o.tcExchangecode = "";
                o.tcComFirmnumber = "";

                //To check No of Check box is Selected in Limit accrued interest
                List<Object> IncAccrInt = cboAccruedCriteria.EditValue as List<Object>;
                if (IncAccrInt != null && IncAccrInt.Count > 0)
                {
                    o.Delaypaycharges = Convert.ToInt32(IncAccrInt.Contains("Delayed Payment Charges"));
                    o.CreditInterest = Convert.ToInt32(IncAccrInt.Contains("Cr. Bal. Int."));
                    o.SetOffBalance = Convert.ToInt32(IncAccrInt.Contains("Set Off Bal"));
                    o.ExcludefO = Convert.ToInt32(IncAccrInt.Contains("Excl. F&O"));
                    o.IncludeMargin = Convert.ToInt32(IncAccrInt.Contains("Set Off Cash"));
                }

                // JobName ends with the company firm number with every '0' removed; a firm number
                // 0102 gives "LD_AD_IE_MarginUpload_12".
                oScheduler = new List<ModelValtetoScheduler>();
                oScheduler.Add(new ModelValtetoScheduler()
                {
                    isFTPNeeded = true,
                    FTPUserName = string.Empty,
                    FTPPassword = string.Empty,
                    FileLocation = string.Empty,
                    FTPLocation = string.Empty,
                    IsRunJob = 0,
                    jobFor = 9,
                    JobInterval = 0,
                    JobName = string.Format("LD_AD_IE_MarginUpload_{0}", CurrentCompany.Firmnumber.Replace("0", "")),
                    JobParamFileName = "",
                    OptionName = "Equate Margin Upload",
                    jobParam = Serialization.Server.Serialize(o)
                });
                // The job parameters are kept in the public field as well as inside the uploaded
                // scheduler entry.
                bJobParam = oScheduler.FirstOrDefault().jobParam;
               
                byte[] result = ServerSerialization.Client.Serialize(oScheduler);
                byte[] ResultCompressed = DeCompressor.GetCompressedByteArray(result);
                objUploader = new Uploader(string.Empty, ResultCompressed);
                objUploader.UploadError += objUploader_UploadError;
                objUploader.FileUploadCompleted += obj_FileUploadCompleted;
                objUploader.StartUpload();
            }

        }

        /// <summary>
        /// checks For Date Validation
        /// </summary>
        private bool Validate()
        {
            // Cash pay-in must be strictly after the transaction date, and the interest end date
            // must not be before the start date. Equal interest dates pass, but equal transaction
            // and pay-in dates fail. The transaction date must then pass Helper.DateCheck against
            // the company's start and end dates. Each date failure shows its own message and
            // returns false.
            if (dteTranDate.DateTime >= dteCashPayin.DateTime)
            {
                MessageHelper.Show("Cash Pay-In date cannot be less than or equal to Transaction Date", "Wrong Date");
                return false;
            }
            else if (dtpIntStartDate.DateTime > dtpIntEndDate.DateTime)
            {
                MessageHelper.Show("End Interest date cannot be less than Start Interest Date", "Wrong Date");
                return false;
            }
            if (!Helper.DateCheck(dteTranDate, CurrentCompany.Startdate, CurrentCompany.Enddate))
                return false;
            else
                return true;
        }

        /// <summary>
        /// Checks and adds the specified control to the tab
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <param name="tabContain"></param>
        /// <param name="tabHeader"></param>
        /// <returns></returns>
        private bool AddTab<T>(ref T tabContain, object tabHeader) where T : new()
        {

            // Creates a new panel through the ref field and adds it as a tab only when no tab with
            // that header exists, returning true. Otherwise the existing panel is kept, and false
            // tells the caller to clear that panel's data so callGridData reloads it. The new()
            // constraint lets T be created without arguments.
            bool b = false;
            if (!ContainsTab(tabHeader.ToString()))
            {
                tabContain = new T();//To clear values
                AddTabItem(tabContain as FrameworkElement, tabHeader);
                b = true;
            }
            return b;
        }

        /// <summary>
        /// Updates multiplier and values to OdinMarginUpload object
        /// </summary>
        private void UpdateMarginValues()
        {
            // Copies every saved multiplier and limit onto the matching live periodicity row,
            // matched by cPeriodicity. It needs both the masters list and saved rows, so it does
            // nothing until both are present. Saved rows for a periodicity the masters no longer
            // list are skipped.
            if (_exchangeSegment != null && _exchangeSegment.Count > 0 && _benoperation != null && _benoperation.tcgrdexchange != null && _benoperation.tcgrdexchange.Count > 0)
            {
                foreach (MarginParameterLimits item in _benoperation.tcgrdexchange)
                {
                    MarginParameterLimits SelectedItem = item;
                    MarginParameterLimits SelectedItemInGrid = _exchangeSegment.Where(x => x.cPeriodicity == SelectedItem.cPeriodicity).FirstOrDefault();

                    if (SelectedItemInGrid != null)
                    {
                        SelectedItemInGrid.GEMultiplier = SelectedItem.GEMultiplier;
                        SelectedItemInGrid.NEMultiplier = SelectedItem.NEMultiplier;
                        SelectedItemInGrid.NSMultiplier = SelectedItem.NSMultiplier;
                        SelectedItemInGrid.TurnOverMultiplier = SelectedItem.TurnOverMultiplier;
                        SelectedItemInGrid.POrderMultiplier = SelectedItem.POrderMultiplier;
                        SelectedItemInGrid.MTMOrderMultiplier = SelectedItem.MTMOrderMultiplier;
                        SelectedItemInGrid.NPMultiplier = SelectedItem.NPMultiplier;
                        SelectedItemInGrid.NQLimit = SelectedItem.NQLimit;
                        SelectedItemInGrid.SingleTrnLimit = SelectedItem.SingleTrnLimit;
                        SelectedItemInGrid.SingleTrnQty = SelectedItem.SingleTrnQty;
                        SelectedItemInGrid.RetainMultiplier = SelectedItem.RetainMultiplier;
                        SelectedItemInGrid.IncludeMTMP = SelectedItem.IncludeMTMP;
                        SelectedItemInGrid.IMMultiplier = SelectedItem.IMMultiplier;
                        SelectedItemInGrid.MOQuantity = SelectedItem.MOQuantity;
                        SelectedItemInGrid.MOValue = SelectedItem.MOValue;
                        SelectedItemInGrid.INPremium = SelectedItem.INPremium;
                        SelectedItemInGrid.IEMargin = SelectedItem.IEMargin;
                        SelectedItemInGrid.POValue = SelectedItem.POValue;
                        SelectedItemInGrid.NMTMLIMITINCLUSION = SelectedItem.NMTMLIMITINCLUSION;
                        SelectedItemInGrid.NMAREXPLIMITINCLUSION = SelectedItem.NMAREXPLIMITINCLUSION;
                        SelectedItemInGrid.grossCheck = SelectedItem.grossCheck;
                        SelectedItemInGrid.NOPTIONLIMITINCLUSION = SelectedItem.NOPTIONLIMITINCLUSION;
                        SelectedItemInGrid.NOPTIONPREMULTIPLIER = SelectedItem.NOPTIONPREMULTIPLIER;
                        SelectedItemInGrid.NOPTIONWRITERMULTIPLIER = SelectedItem.NOPTIONWRITERMULTIPLIER;
                    }
                }
            }
        }

        void UpdateDates()
        {
            // Position 0, the transaction date, is not restored, so the transaction date stays as
            // set at startup or by the user. At least four parts are required: "t|p|f|c" sets
            // pay-in, financial and commodity; a fifth part also sets span, and a sixth sets POA.
            string[] list = _benoperation.DateSetting.Split('|');
            if (list.Count() >= 4)
            {
                Helper.DateAssign(dteCashPayin, list[1]);
                Helper.DateAssign(dteFinancialDate, list[2]);
                Helper.DateAssign(dteCommodity, list[3]);

                if (list.Count() > 4)
                    Helper.DateAssign(dtSpan, list[4]);
                if (list.Count() > 5)
                    Helper.DateAssign(dtPOA, list[5]);
            }
        }
        #endregion

        #region Others

        //parameters to display in tabs
        private void TabControl_SelectionChanged(object sender, TabControlSelectionChangedEventArgs e)
        {
            // Only DXTabItem selections reach callGridData; anything else arrives as null and
            // returns at once.
            callGridData(e.NewSelectedItem as DXTabItem);
        }

       /// <summary>
        /// User control Keypress event call commands accordingly
        /// </summary>
        private void UserControl_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+Alt+A focuses the periodicity grid, Ctrl+Alt+B the margin parameter panel, and
            // Ctrl+Alt+C the version combo. Each combination is checked on its own, and any other
            // key does nothing.
            if (Keyboard2.IsControlPressed && Keyboard2.IsAltPressed && e.Key == Key.A)
                grExchangeSegment.Focus();

            if (Keyboard2.IsControlPressed && Keyboard2.IsAltPressed && e.Key == Key.B)
                lgMarginParam.Focus();

            if (Keyboard2.IsControlPressed && Keyboard2.IsAltPressed && e.Key == Key.C)
                cboVersionControl.Focus();

            return;
        }

        /// <summary>
        /// Disables the child control if ageing restriction value between 0 to 99
        /// </summary>
        private void txtAgeingRestriction_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Any value above 0 enables the ageing amount. Zero or a negative value disables it
            // and resets it to "0". Convert.ToInt32 turns a null new value into 0, so clearing the
            // field disables the amount too.
            if (Convert.ToInt32(e.NewValue) > 0)
            {
                txtAgeingAomount.IsEnabled = true;
            }
            else
            {
                txtAgeingAomount.IsEnabled = false;
                txtAgeingAomount.Text = "0";
            }
        }

        private void chkEdit_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Shared by both Entire checkboxes, which are told apart by sender. Checking Entire
            // Exchange clears the exchange choice. Checking Entire Companies marks every firm
            // selected and resets the lookup source to null and back so it redraws the new NSelect
            // values. Unchecking Entire Exchange puts the saved exchange codes back into the combo
            // text.
            CheckEdit chkedit = sender as CheckEdit;
            if (Convert.ToBoolean(e.NewValue))
            {
                if (chkedit == chkEntireExchange)
                {
                    cboExchange.Text = "";
                    cboExchange.UnselectAllItems();
                }
                else if (chkedit == chkEntireCompanies)
                {
                    List<GetFirmMaster> getFirmMaster = lookupFirm.ItemsSource as List<GetFirmMaster>;
                    if (getFirmMaster != null)
                        getFirmMaster.ForEach(x => x.NSelect = true);
                    //Tofresh the data
                    lookupFirm.ItemsSource = null;
                    lookupFirm.ItemsSource = getFirmMaster;
                }
            }
            else
            {
                if (chkedit == chkEntireExchange)
                {
                    cboExchange.Text = "(Not Selected)";
                    cboExchange.Text = _benoperation.tcexchange;
                }
            }
        }

        private void txt_LostFocus(object sender, RoutedEventArgs e)
        {
            // Empty text becomes "0" when an editor loses focus; text made of spaces is kept as it
            // is.
            TextEdit txtbox = sender as TextEdit;
            if (string.IsNullOrEmpty(txtbox.Text))
                txtbox.Text = "0";
        }

        /// <summary>
        /// To Enable the UI  depending on value selected
        /// </summary>
        private void listOther_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Recomputes every option flag on the DataContext object from the current selection.
            // The labels are joined into one comma-separated string, and each flag is set by a
            // substring test on it, so a label contained inside a longer label would also match.
            // When the new value is null or has no items, no flag changes and the object keeps its
            // earlier values.
            List<Object> psNewVersion = e.NewValue as List<Object>;
            List<Object> psOldVersion = e.OldValue as List<Object>;
            string psVersion = string.Empty;
            loRow = new OdinMarginUpload();
            loRow = layGrpSelectionCriteria.DataContext as OdinMarginUpload;

            if (psNewVersion != null)
            {
                if (psNewVersion.Count > 0)
                {
                    foreach (tblld row in psNewVersion)
                    {
                        psVersion += row.Str1 + ",";
                    }
                }
                if (!string.IsNullOrEmpty(psVersion))
                {
                    if (psVersion.Contains("Ignore Client Master Settings"))
                    {
                        loRow.ignoreMasterSettingsFlag = 1;
                    }
                    else
                    {
                        loRow.ignoreMasterSettingsFlag = 0;
                    }

                    // Selecting Demat Charges opens the demat window and attaches
                    // btnBasic_OkClick, which copies the charges into the parameter object when
                    // the user confirms.
                    if (psVersion.Contains("Demat Charges"))
                    {
                        loRow.DpchargesFlag = 1;
                        ShowDXWindow.Show(dxWindow, null);
                        sDelayedPayCharges.OkClickRaised += btnBasic_OkClick;
                    }
                    else
                    {
                        loRow.DpchargesFlag = 0;
                    }


                    if (psVersion.Contains("Region Wise File Creation"))
                    {
                        loRow.regionWiseFileCreationFlag = 1;
                    }
                    else
                    {
                        loRow.regionWiseFileCreationFlag = 0;
                    }
                    if (psVersion.Contains("Client Segment Activation"))
                    {
                        loRow.clientSegmentActivateFlag = 1;
                    }
                    else
                    {
                        loRow.clientSegmentActivateFlag = 0;
                    }
                    if (psVersion.Contains("Ignore Institutional Clients"))
                    {
                        loRow.ignoreInstitutionFlag = 1;
                    }
                    else
                    {
                        loRow.ignoreInstitutionFlag = 0;
                    }
                    if (psVersion.Contains("Clear Beneficiary Stocks"))
                    {
                        loRow.clearStocksFlag = 1;
                    }
                    else
                    {
                        loRow.clearStocksFlag = 0;
                    }
                    if (psVersion.Contains("Restrict Exposure When PAN is not Given"))
                    {
                        loRow.restrictpanExporsureFlag = 1;
                    }
                    else
                    {
                        loRow.restrictpanExporsureFlag = 0;
                    }
                    if (psVersion.Contains("Combined Limit Only to be Considered"))
                    {
                        loRow.combineLimitFlag = 1;
                    }
                    else
                    {
                        loRow.combineLimitFlag = 0;
                    }
                    if (psVersion.Contains("Ignore Inactive Client"))
                    {
                        loRow.ignoreInactiveClientFlag = 1;
                    }
                    else
                    {
                        loRow.ignoreInactiveClientFlag = 0;
                    }
                    if (psVersion.Contains("Ignore Hair-Cut"))
                    {
                        loRow.ignoreHairCut = 1;
                    }
                    else
                    {
                        loRow.ignoreHairCut = 0;
                    }
                    if (psVersion.Contains("Stock 2 times Ledger Credit"))
                    {
                        loRow.stock2timeLedgerFlag = 1;
                    }
                    else
                    {
                        loRow.stock2timeLedgerFlag = 0;
                    }
                    if (psVersion.Contains("Restrict Net Exposure When Net Available Margin is Negative"))
                    {
                        loRow.restrictNegativeExposerFlag = 1;
                    }
                    else
                    {
                        loRow.restrictNegativeExposerFlag = 0;
                    }
                    if (psVersion.Contains("Daily Limit to be Exported"))
                    {
                        loRow.dailyLimitFlag = 1;
                    }
                    else
                    {
                        loRow.dailyLimitFlag = 0;
                    }
                    if (psVersion.Contains("Ignore Span Margin"))
                    {
                        loRow.ignoreSpanFlag = 1;
                    }
                    else
                    {
                        loRow.ignoreSpanFlag = 0;
                    }
                    if (psVersion.Contains("Only LAS Client Details"))
                    {
                        loRow.lasClientFlag = 1;
                    }
                    else
                    {
                        loRow.lasClientFlag = 0;
                    }
                    if (psVersion.Contains("Direct Deposit File"))
                    {
                        loRow.directDepositFlag = 1;
                    }
                    else
                    {
                        loRow.directDepositFlag = 0;
                    }
                    if (psVersion.Contains("Clear Financial Balance"))
                    {
                        loRow.clearFinBalanceFlag = 1;
                    }
                    else
                    {
                        loRow.clearFinBalanceFlag = 0;
                    }
                    if (psVersion.Contains("Seperate Internet Trading File"))
                    {
                        loRow.seperateInternetFileFlag = 1;
                    }
                    else
                    {
                        loRow.seperateInternetFileFlag = 0;
                    }
                    if (psVersion.Contains("Incremental File Since Last Export"))
                    {
                        loRow.incrementalFileFlag = 1;
                    }
                    else
                    {
                        loRow.incrementalFileFlag = 0;
                    }
                    if (psVersion.Contains("Dealer Front End Code"))
                    {
                        loRow.dealerFrontEndcodeFlag = 1;
                    }
                    else
                    {
                        loRow.dealerFrontEndcodeFlag = 0;
                    }
                    if (psVersion.Contains("Restrict Net Available Margin to 1 in case of Negative Margin"))
                    {
                        loRow.restrictNegativeMarginFlag = 1;
                    }
                    else
                    {
                        loRow.restrictNegativeMarginFlag = 0;
                    }
                    if (psVersion.Contains("IP Address File"))
                    {
                        loRow.ipAddressFileFlag = 1;
                    }
                    else
                    {
                        loRow.ipAddressFileFlag = 0;
                    }
                    // Till Date Finance is tested first, so it takes priority: both options
                    // selected give 2, Only Finance alone gives 1, and neither gives 0.
                    if (psVersion.Contains("Till Date Finance"))
                    {
                        loRow.onlyFinanceFlag = 2;
                    }
                    else
                    {
                        if (psVersion.Contains("Only Finance"))
                        {
                            loRow.onlyFinanceFlag = 1;
                        }
                        else
                        {
                            loRow.onlyFinanceFlag = 0;
                        }
                    }
                    if (psVersion.Contains("Ignore Max Position"))
                    {
                        loRow.ignoreMaxFlag = 1;
                    }
                    else
                    {
                        loRow.ignoreMaxFlag = 0;
                    }
                    if (psVersion.Contains("Finance + BG"))
                    {
                        loRow.financeBGFlag = 1;
                    }
                    else
                    {
                        loRow.financeBGFlag = 0;
                    }
                    // Product Group cannot stay selected. It is removed again by index 24, the
                    // flag stays 0, and the user is told.
                    if (psVersion.Contains("Product Group"))
                    {
                        listOther.SelectedItems.Remove(_Selectioncrit[24]);
                        loRow.ProductgroupFlag = 0; //flag changed to 0 as it would give error in report admin (stored procedure doesn't to be changed)
                        MessageHelper.Show("You cannot select the Product Group");
                    }
                    else
                    {
                        loRow.ProductgroupFlag = 0;
                    }
                    if (psVersion.Contains("Categorized Clients"))
                    {
                        loRow.ClicategorizedFlag = 1;
                    }
                    else
                    {
                        loRow.ClicategorizedFlag = 0;
                    }
                    if (psVersion.Contains("Balance Margin"))
                    {
                        loRow.BalancemarginFlag = 1;
                    }
                    else
                    {
                        loRow.BalancemarginFlag = 0;
                    }
                    if (psVersion.Contains("Exclude POA"))
                    {
                        loRow.excludePOA = 1;
                    }
                    else
                    {
                        loRow.excludePOA = 0;
                    }
                    if (psVersion.Contains("Show Data in Grid"))
                    {
                        loRow.isDataShowInGrid = true;
                    }
                    else
                    {
                        loRow.isDataShowInGrid = false;
                    }
                    if (psVersion.Contains("Login Firm Setting"))
                    {
                        loRow.loginfirmsetting = 1;
                    }
                    else
                    {
                        loRow.loginfirmsetting = 0;
                    }
                    if (psVersion.Contains("Master Span Pickup"))
                    {
                        loRow.tnSpanchargecode = 1;
                    }
                    else
                    {
                        loRow.tnSpanchargecode = 0;
                    }
                    if (psVersion.Contains("Future Receipt"))
                    {
                        loRow.tnFuturereceipt = 1;
                    }
                    else
                    {
                        loRow.tnFuturereceipt = 0;
                    }
                    if (psVersion.Contains("Finance + Collateral"))
                    {
                        loRow.financeCollatFlag = 1;
                    }
                    else
                    {
                        loRow.financeCollatFlag = 0;
                    }
                    if (psVersion.Contains("Exclude Suspended Scrip"))
                    {
                        loRow.tnExcludeSuspendedscrip = 1;
                    }
                    else
                    {
                        loRow.tnExcludeSuspendedscrip = 0;
                    }
                    if (psVersion.Contains("Ageing buy Block"))
                    {
                        loRow.tnAgeingbuyblock = 1;
                    }
                    else
                    {
                        loRow.tnAgeingbuyblock = 0;
                    }
                    if (psVersion.Contains("Ageing as per ledger"))
                    {
                        loRow.tnAgeingPerLed = 1;
                    }
                    else
                    {
                        loRow.tnAgeingPerLed = 0;
                    }
                    if (psVersion.Contains("Ignore Software provider"))
                    {
                        loRow.tnIgnoreprovider = 1;
                    }
                    else
                    {
                        loRow.tnIgnoreprovider = 0;
                    }
                    if (psVersion.Contains("Limit Segregate"))
                    {
                        loRow.tnLimitsegregate = 1;
                    }
                    else
                    {
                        loRow.tnLimitsegregate = 0;
                    }
                    if (psVersion.Contains("Ageing Running Balance"))
                    {
                        loRow.tnAgeingRunningbalance = 1;
                    }
                    else
                    {
                        loRow.tnAgeingRunningbalance = 0;
                    }
                    if (psVersion.Contains("Ignore POA Margin Benefit"))
                    {
                        loRow.tnIgnorePoabenefitflag = 1;
                    }
                    else
                    {
                        loRow.tnIgnorePoabenefitflag = 0;
                    }
                    if (psVersion.Contains("Ignore Bounced Cheques"))
                    {
                        loRow.tnIgnorebounced = 1;
                    }
                    else
                    {
                        loRow.tnIgnorebounced = 0;
                    }
                    if (psVersion.Contains("Transfer Mode Clearance"))
                    {
                        loRow.tnTransfermodeclearance = 1;
                    }
                    else
                    {
                        loRow.tnTransfermodeclearance = 0;
                    }


                    // From here on, each flag is first reset to 0 and then set to 1 when its label
                    // is present, which gives the same result as the if/else pairs above.
                    loRow.tnBranchsegregation = 0;
                    if (psVersion.Contains("Branch Segregation"))
                        loRow.tnBranchsegregation = 1;

                    // The POA-in-branch option needs Branch Segregation. Selected on its own, it
                    // is removed by index 45 and a message explains why. "Branch Segregation" does
                    // not occur inside the hyphenated label, so this test checks the separate
                    // option.
                    if (psVersion.Contains("Include POA stock in Branch-Segregation") && !psVersion.Contains("Branch Segregation"))
                    {
                        listOther.SelectedItems.Remove(_Selectioncrit[45]);
                        MessageHelper.Show("You can click Include POA stock in Branch-Segregation only at the time of Branch Segregation selection");
                    }

                    loRow.tnIncludepoainbranch = 0;
                    if (psVersion.Contains("Include POA stock in Branch-Segregation"))
                        loRow.tnIncludepoainbranch = 1;
                    if (psVersion.Contains("Ignore CUSA Account"))
                        loRow.tnIgnorecusaaccount = 1;
                    else
                        loRow.tnIgnorecusaaccount = 0;
                    if (psVersion.Contains("Ignore POA Valuation"))
                        loRow.tnIgnorePOAValuation = 1;
                    else
                        loRow.tnIgnorePOAValuation = 0;

                    loRow.tnDeducttodayqty = 0;
                    if (psVersion.Contains("Deduct Today VAR"))
                        loRow.tnDeducttodayqty = 1;
                    loRow.tnIgnoreFundedstocks = 0;
                    if (psVersion.Contains("Ignore Funded Stocks"))
                        loRow.tnIgnoreFundedstocks = 1;
                    loRow.tnAdhocdepositfile = 0;
                    if (psVersion.Contains("Adhoc Deposit File"))
                        loRow.tnAdhocdepositfile = 1;
                    loRow.tnDepositaspervar = 0;
                    if (psVersion.Contains("Direct Deposit as Per Var"))
                        loRow.tnDepositaspervar = 1;
                    loRow.tnExcludepledgefromvar = 0;
                    if (psVersion.Contains("Exclude Pledge From VAR"))
                        loRow.tnExcludepledgefromvar = 1;
                    loRow.tnUsetemplate = 0;
                    if (psVersion.Contains("Use Frontend Template"))
                        loRow.tnUsetemplate = 1;
                    loRow.tnExcludeBranchlimitmaster = 0;
                    if (psVersion.Contains("Exclude Branch Limit Master"))
                        loRow.tnExcludeBranchlimitmaster = 1;

                    loRow.tnAddcusastockstodepositaspervar = 0;
                    if (psVersion.Contains("Add Cusa Stocks to Deposit as per VAR"))
                        loRow.tnAddcusastockstodepositaspervar = 1;
                    loRow.tnMultiperiodicitydiffmargin = 0;
                    if (psVersion.Contains("Multi Periodicity Different Margin"))
                        loRow.tnMultiperiodicitydiffmargin = 1;

                }
            }

        }

        //funtion that executed when Ok Click is pressed in the window for Demat Charges
        /// <summary>
        /// Dematcharges Okay click function updates OdinMarginUpload Object with supplied valus
        /// </summary>
        public void btnBasic_OkClick(object sender, EventArgs e)
        {
            // Raised by the demat editor's OK. When the start date is not after the end date, it
            // copies the dates, three charges as doubles and three Y/N choices as 1 or 0 into the
            // DataContext object, keeps the sender string in lcDelayOption and hides the window.
            // Otherwise a message is shown and the window stays open.
            OdinMarginUpload odin = layGrpSelectionCriteria.DataContext as OdinMarginUpload;
            lcDelayOption = (string)sender;

            if (sDelayedPayCharges.dtStartDt.DateTime <= sDelayedPayCharges.dtToDate.DateTime)
            {
                odin.tdDpstartdate = sDelayedPayCharges.dtStartDt.DateTime;
                odin.tdDpenddate = sDelayedPayCharges.dtToDate.DateTime;
                odin.tdMarketdate = sDelayedPayCharges.dtMktRateDt.DateTime;
                odin.tnBentopoolcharge = Convert.ToDouble(sDelayedPayCharges.txtBenToPool.Text);
                odin.tnIntercharge = Convert.ToDouble(sDelayedPayCharges.txtInterSettle.Text);
                odin.tnOffmarket = Convert.ToDouble(sDelayedPayCharges.txtOffmarket.Text);
                odin.tnInpercentage = ((tblld)sDelayedPayCharges.cboValutaion.SelectedItem).Str1 == "Y" ? 1 : 0;
                odin.tnBothside = ((tblld)sDelayedPayCharges.cboBothSide.SelectedItem).Str1 == "Y" ? 1 : 0;
                odin.tnPerscriponlyonce = ((tblld)sDelayedPayCharges.cbopScripOnce.SelectedItem).Str1 == "Y" ? 1 : 0;
                odin.tcDematfilter = sDelayedPayCharges.tcTempSettlement;
                dxWindow.Hide();

            }
            else
            {
                MessageHelper.Show("Start Date should not be less than End Date");

            }
        }

        //used to validate the values entered in the spin edits
        private void spinEdit_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            // Checks the four code spin editors against a range of 1 to 30 inclusive. A value such
            // as 31 or 0 shows a message naming the field and restores the old value. A null new
            // value is ignored.
            if (e.NewValue == null)
                return;
            SpinEdit sp = (SpinEdit)sender;
            double num = Convert.ToDouble(e.NewValue);
            if (num < 1 || num > 30)
            {
                string a = "";
                if (sp == spinClientType)
                    a = "Client Type for Company";
                if (sp == spinBDRCode)
                    a = "BDR Code";
                if (sp == spinClientCategory)
                    a = "Client Category";
                if (sp == spinProductType)
                    a = "Product Type for Company";
                MessageHelper.Show(a + " must be between 1 and 30", "Required");
                sp.EditValue = e.OldValue;
            }
        }
        #endregion

        /// <summary>
        /// Shared by every upload: it detaches itself, clears the busy state, shows the uploader's
        /// message and stops the flipper timer.
        /// </summary>
        private void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= objUploader_UploadError;
            IsLoading = false;
            MessageHelper.Show(e.Message);
            myFlipper.StopTimer();
        }

        /// <summary>
        /// Request to Generate Report and Export Margin data.
        /// Displays Margin Export result in grids.
        /// Enables options to save files as binary
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // Detaches itself first, so this uploader's completion is handled once. When another
            // option opened this control, the uploaded file name is handed over through
            // UploadedFile and the host window closes. Otherwise the export is started on the
            // report progress service for this form type.
            objUploader.FileUploadCompleted -= objUploader_FileUploadCompleted;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                if (!String.IsNullOrWhiteSpace(_CalledFrom))
                {
                    UploadedFile = e.ItemInfo.Name;
                    objWindowOpen.Close();
                }
                else if (String.IsNullOrWhiteSpace(_CalledFrom))
                {
                    // The progress event is static on ServiceFactory and is attached before the
                    // export call, so no progress message is missed.
                    // ServiceFactory_PdfGeneratedCountReceived detaches it once a file name or an
                    // error arrives.
                    _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                    ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);

                    _ReportProgressDuplexProxy.getOdinMarginUploadExportCompleted += _ReportProgressDuplexProxy_getOdinMarginUploadExportCompleted;
                    _ReportProgressDuplexProxy.getOdinMarginUploadExportAsync(e.ItemInfo.Name, _loadedForm);
                }
            }
        }

        /// <summary>
        /// Waiting of the result received after the Report generation
        /// </summary>
        private void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            // Reads the first ReportStatus of each progress message. A file name means the export
            // is done: the per-tab file lists are kept, the handler detaches, and the zip is
            // requested. An error description stops the timer, clears the busy state and is shown.
            // A message with neither leaves the handler attached for the next message.
            base.LoadingText = "Updating In Process";
            ReportStatusByre obj = e.ReportStatusn;
            List<ReportStatus> lstReportStatus = Serialization.Server.Deserialize(obj.ClientDetails) as List<ReportStatus>;

            if (lstReportStatus != null && lstReportStatus.Count > 0)
            {
                //If Get the Report Generated Result
                if (!string.IsNullOrWhiteSpace(lstReportStatus[0].FileName))
                {
                    gridFileName = lstReportStatus[0].lcList;
                    // Removing a newly built delegate works because delegates compare equal by
                    // target and method.
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.FiletoClszipCompleted += _ReportDataProxy_FiletoClszipCompleted;
                    _ReportDataProxy.FiletoClszipAsync(lstReportStatus[0].FileName);

                }
                else if (!string.IsNullOrWhiteSpace(lstReportStatus[0].ErrorDescription))
                {
                    myFlipper.StopTimer();
                    base.IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                    MessageHelper.Show(lstReportStatus[0].ErrorDescription);
                }
            }
        }

        /// <summary>
        /// On Successful Report generation grids get filled with its data on all Tabs .
        /// </summary>
        private void _ReportDataProxy_FiletoClszipCompleted(object sender, FiletoClszipCompletedEventArgs e)
        {
            // Ends the busy state and, when grid display was chosen, makes sure the four result
            // tabs exist. Tabs that already existed have their data cleared, so callGridData
            // fetches the new export's rows when they are opened. Finally it offers to save the
            // zip bytes and to open the saved file.
            base.IsLoading = false;
            myFlipper.StopTimer();

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && e.Result != null)
            {
                clsZipFile fileResult = e.Result;

                if (o.isDataShowInGrid)
                {
                    // Only the risk source matching ignoreMaxFlag is cleared; callGridData and the
                    // grid data reply make the same choice.
                    if (o.ignoreMaxFlag == 1)
                    {
                        if (!AddTab(ref _RiskMonitoring, "Risk Monitoring"))
                            _RiskMonitoring.RiskMonitorItemSource = null;
                    }
                    else
                    {
                        if (!AddTab(ref _RiskMonitoring, "Risk Monitoring"))
                            _RiskMonitoring.RiskFactItemSource = null;
                    }
                    if (_loadedForm == "FT")
                    {
                        if (!AddTab(ref _OdinMarginClient, "Margin Client Details"))
                            _OdinMarginClient.ItemSource = null;
                    }
                    else if (_loadedForm == "Equate")
                    {
                        if (!AddTab(ref _EquateMargin, "Margin Client Details"))
                            _EquateMargin.ItemSource = null;
                    }

                    if (!AddTab(ref _Ageing, "Ageing"))
                        _Ageing.ItemSource = null;
                    if (!AddTab(ref _ErrorStatus, "Error Status"))
                        _ErrorStatus.ItemSource = null;
                }
                // The message and the file name prefix follow the form: FT uses the Odin wording,
                // and every other value uses the Equate wording.
                message = (_loadedForm == "FT") ? "Odin Margin Export Completed. Click OK to Save Files." : "Equate Margin Export Completed. Click OK to Save Files.";
                defaultName = (_loadedForm == "FT") ? "OdinMarginUpload-" : "EquateMarginUpload-";
                ErrorWindow.Result result = MessageHelper.Show(message, "Export Completed", MsgBoxBtnType.OkCancel);
                if (result == ErrorWindow.Result.Ok)
                {
                    //To Save= the file
                    try
                    {
                        SaveFileDialog saveFileDialog = new SaveFileDialog();
                        saveFileDialog.DefaultExt = "*.zip";
                        saveFileDialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        // The suggested name is the form prefix, then today's date as dd-MM-yyyy,
                        // then ".zip".
                        saveFileDialog.DefaultFileName = defaultName + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";

                        saveFileDialog.FilterIndex = 1;
                        if (saveFileDialog.ShowDialog() == true)
                        {
                            // The zip bytes are written as received. Any failure while opening or
                            // writing the file is shown as a message.
                            System.IO.BinaryWriter Writer = new System.IO.BinaryWriter(saveFileDialog.OpenFile());
                            Writer.Write(fileResult.ZipStream);
                            Writer.Close();
                            // Answering Yes opens the saved zip through
                            // DeCompressor.UnZipFileOpen.
                            ErrorWindow.Result ret = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);
                            if (ret == ErrorWindow.Result.Yes)
                                DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                        }

                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }

            }
        }

        private void _ReportProgressDuplexProxy_getOdinMarginUploadExportCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            // Only call errors are reported here; the export result arrives through the progress
            // event.
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
            }
        }


        //To call the scheduler when the flag is set
        private void obj_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            // After the scheduler file upload succeeds, its uploaded name is passed to
            // InsertJobDetailsAsync; the reply handler closes the host window.
            objUploader.FileUploadCompleted -= obj_FileUploadCompleted;
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {

                _proxyItrade = ServiceFactory.CreateiTradeServiceClient();
                _proxyItrade.InsertJobDetailsCompleted += _proxyItrade_InsertJobDetailsCompleted;
                _proxyItrade.InsertJobDetailsAsync(e.ItemInfo.Name, false, 0);
            }
        }

        //To select the row the checkbox in grid is sleected
        private void TableView_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // Committing as soon as the IsSelected cell changes writes the tick into the row
            // object at once, instead of when editing ends.
            if (e.Column.FieldName.Equals("IsSelected"))
            {
                grExchangeSegment.View.CommitEditing();
            }
        }

        private void gvExchangeSegment_RowUpdated(object sender, RowEventArgs e)
        {
            // Rebinds the parameter panel to the updated row. Setting DataContext to null first
            // makes the bindings refresh even when the same row is assigned again.
            MarginParameterLimits selectedRow = e.Row as MarginParameterLimits;
            lgMarginParam.DataContext = null;
            lgMarginParam.DataContext = selectedRow;
            lygMarginParameters.Header = "Margin Parameters - " + selectedRow.cPeriodicity;
        }

        //used to show the drop down when clicked if pressed Space Key Down
        private void cboExchange_KeyDown(object sender, KeyEventArgs e)
        {
            // Space opens the drop-down; the same handler is attached to the accrued criteria
            // combo.
            ComboBoxEdit cboedit = sender as ComboBoxEdit;
            if (e.Key == Key.Space)
            {
                cboedit.ShowPopup();
            }
        }
        //To select the first item in the combobox if none is selected
        private void combo_LostFocus(object sender, RoutedEventArgs e)
        {
            // A combo left with no selection falls back to its first item.
            ComboBoxEdit cbo = sender as ComboBoxEdit;
            if (cbo.SelectedIndex < 0)
            {
                cbo.SelectedIndex = 0;
            }
        }


        #region Datagrid events


        //When popup is closed
        private void lookUpFirm_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Rebuilds the firm text from NSelect once the popup closes. An empty choice checks
            // Entire Companies, whose change handler then marks every firm selected again.
            if (lookupFirm.ItemsSource == null)
                return;

            var items = lookupFirm.ItemsSource as List<GetFirmMaster>;
            selectedFirm = string.Join(",", items.Where(x => x.NSelect).Select(y => y.CUSERFIRMCODE));
            lookupFirm.Text = Convert.ToString(selectedFirm);
            if (string.IsNullOrEmpty(selectedFirm))
                chkEntireCompanies.IsChecked = true;
        }

        private void cboExchange_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            // Closing the exchange popup with nothing chosen falls back to Entire Exchange with
            // empty text.
            if (cboExchange.SelectedItems.Count == 0)
            {
                chkEntireExchange.IsChecked = true;
                cboExchange.Text = "";
            }
        }

        #endregion

        /// <summary>
        /// Assigns a selected row values to MarginParameterLimits instance and refreshes values in the UI 
        /// when a different grid record is selected
        /// </summary>
        private void Grid_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            // Shows the focused periodicity row in the parameter panel. With no row, a new
            // MarginParameterLimits is bound so the panel shows no values left from the previous
            // row. The DataContext is reset to null first so the bindings refresh.
            if (e.NewItem != null)
            {
                var rowSelected = e.NewItem as MarginParameterLimits;
                lgMarginParam.DataContext = null;
                lgMarginParam.DataContext = rowSelected;
                lygMarginParameters.Header = "Margin Parameters - " + rowSelected.cPeriodicity;
            }
            else
            {
                var rowSelected = new MarginParameterLimits() { IsSelected = false };
                lgMarginParam.DataContext = null;
                lgMarginParam.DataContext = rowSelected;
                lygMarginParameters.Header = "Margin Parameters - " + rowSelected.cPeriodicity;
            }
        }


        /// <summary>
        /// Handles the masters reply once. Container 0 holds exchanges, 1 firms, 2 periodicity
        /// limits, and 3 the last saved layout when one exists. All firms start selected. The grid
        /// shows every periodicity row except those with cPeriodicity "$$$", while _exchangeSegment
        /// keeps them all. The saved layout is applied last because it matches against these lists.
        /// </summary>
        private void proxy_getFtOdinMarginDetailsCompleted(object sender, getFtOdinMarginDetailsCompletedEventArgs e)
        {
            proxy.getFtOdinMarginDetailsCompleted -= proxy_getFtOdinMarginDetailsCompleted;
            IsLoading = false;
            mList = new List<ListContainer>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mList, true))
            {
                listExchange = DeCompressor.Execute<List<getExchangemaster>>(mList[0].ListItem, "");

                cboExchange.ItemsSource = listExchange;

                listFirm = DeCompressor.Execute<List<GetFirmMaster>>(mList[1].ListItem, "");
                if (listFirm != null)
                    listFirm.ForEach(x => x.NSelect = true);
                lookupFirm.ItemsSource = listFirm;
                selectedFirm = string.Join(",", listFirm.Where(x => x.NSelect).Select(y => y.CUSERFIRMCODE));
                lookupFirm.Text = Convert.ToString(selectedFirm);

                _exchangeSegment = DeCompressor.Execute<List<MarginParameterLimits>>(mList[2].ListItem, "");
                if (_exchangeSegment != null)
                    grExchangeSegment.ItemsSource = _exchangeSegment.Where(x => x.cPeriodicity != "$$$").ToList();

                if (mList[3].ListItem != null && mList[3].ListItem.Length > 0)
                    FillDefaultLayout(mList[3].ListItem);

                grExchangeSegment.RefreshData();
            }
        }

        /// <summary>
        /// Takes a zip and per-tab file lists from a direct export reply. It takes a new copy of
        /// the DataContext parameters, then builds tabs and offers the save the same way as
        /// _ReportDataProxy_FiletoClszipCompleted. On a call error it only stops the timer and the
        /// busy state.
        /// </summary>
        private void proxy_getOdinMarginUploadExportCompleted(object sender, getOdinMarginUploadExportCompletedEventArgs e)
        {
            proxy.getOdinMarginUploadExportCompleted -= proxy_getOdinMarginUploadExportCompleted;
            o = new OdinMarginUpload(layGrpSelectionCriteria.DataContext as OdinMarginUpload);

            myFlipper.StopTimer();
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                clsZipFile fileResult = e.Result;
                IsLoading = false;
                gridFileName = e.zipFileNames;
                if (o.isDataShowInGrid)
                {
                    if (o.ignoreMaxFlag == 1)
                    {
                        if (!AddTab(ref _RiskMonitoring, "Risk Monitoring"))
                            _RiskMonitoring.RiskMonitorItemSource = null;
                    }
                    else
                    {
                        if (!AddTab(ref _RiskMonitoring, "Risk Monitoring"))
                            _RiskMonitoring.RiskFactItemSource = null;
                    }
                    if (_loadedForm == "FT")
                    {
                        if (!AddTab(ref _OdinMarginClient, "Margin Client Details"))
                            _OdinMarginClient.ItemSource = null;
                    }
                    else if (_loadedForm == "Equate")
                    {
                        if (!AddTab(ref _EquateMargin, "Margin Client Details"))
                            _EquateMargin.ItemSource = null;
                    }
                    if (!AddTab(ref _Ageing, "Ageing"))
                        _Ageing.ItemSource = null;
                    if (!AddTab(ref _ErrorStatus, "Error Status"))
                        _ErrorStatus.ItemSource = null;
                }
                message = (_loadedForm == "FT") ? "Odin Margin Export Completed. Click OK to Save Files." : "Equate Margin Export Completed. Click OK to Save Files.";
                defaultName = (_loadedForm == "FT") ? "OdinMarginUpload-" : "EquateMarginUpload-";
                ErrorWindow.Result result = MessageHelper.Show(message, "Export Completed", MsgBoxBtnType.OkCancel);
                if (result == ErrorWindow.Result.Ok)
                {
                    //To Save= the file
                    try
                    {
                        SaveFileDialog saveFileDialog = new SaveFileDialog();
                        saveFileDialog.DefaultExt = "*.zip";
                        saveFileDialog.Filter = "zip File (*.zip)|*.zip|All files (*.*)|*.*";
                        saveFileDialog.DefaultFileName = defaultName + DateTime.Now.ToString("dd-MM-yyyy") + ".zip";

                        saveFileDialog.FilterIndex = 1;
                        if (saveFileDialog.ShowDialog() == true)
                        {
                            System.IO.BinaryWriter Writer = new System.IO.BinaryWriter(saveFileDialog.OpenFile());
                            Writer.Write(fileResult.ZipStream);
                            Writer.Close();
                            ErrorWindow.Result ret = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.YesNo);
                            if (ret == ErrorWindow.Result.Yes)
                                DeCompressor.UnZipFileOpen(saveFileDialog.FileName);
                        }

                    }
                    catch (Exception ex)
                    {
                        MessageHelper.Show(ex.Message, "Error");
                    }
                }

            }
            else
            {
                myFlipper.StopTimer();
                IsLoading = false;
            }
        }

        private void proxy_getOdinGridDataCompleted(object sender, getOdinGridDataCompletedEventArgs e)
        {
            // Deserialization runs on a worker task, and assigning the rows to the panels runs
            // through Dispatcher.BeginInvoke on the UI thread. UserState carries the tab header
            // and selects both the list type and the target panel. Errors in either step clear the
            // busy state, stop the timer and show the message on the UI thread.
            OdinMarginUpload o = new OdinMarginUpload(layGrpSelectionCriteria.DataContext as OdinMarginUpload);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                base.LoadingText = "Extracting Data..";
                Task.Factory.StartNew(() =>
                {
                    try
                    {
                        List<ModelRelRiskFact> listRelRiskMonitioring = new List<ModelRelRiskFact>();
                        List<ModelMarRiskMonitor> listMarRiskMonitioring = new List<ModelMarRiskMonitor>();
                        List<OdinMarginClientDetails> listOdinClientDetails = new List<OdinMarginClientDetails>();
                        List<Model.Ageing> listAgeing = new List<Model.Ageing>();
                        List<OdinExportError> listError = new List<OdinExportError>();

                       
                        if(e.UserState=="Risk Monitoring")
                        {
                            // o is the copy taken on the UI thread when the reply arrived, so the
                            // worker reads ignoreMaxFlag from it instead of from the DataContext.
                            if (o.ignoreMaxFlag == 1)
                            {
                                listMarRiskMonitioring = DeCompressor.DeSerializeLarge<ModelMarRiskMonitor>(e.Result, false);
                            }
                            else
                            {
                                listRelRiskMonitioring = DeCompressor.DeSerializeLarge<ModelRelRiskFact>(e.Result, false);
                            }
                        }
                        else if (e.UserState == "Margin Client Details")
                        {
                            listOdinClientDetails = DeCompressor.DeSerializeLarge<OdinMarginClientDetails>(e.Result, false);

                        }
                        else if (e.UserState == "Ageing")
                        {
                            listAgeing = DeCompressor.DeSerializeLarge<Model.Ageing>(e.Result, false);

                        }
                        else if (e.UserState == "Error Status")
                        {
                            listError = DeCompressor.DeSerializeLarge<OdinExportError>(e.Result, false);

                        }

                        Dispatcher.BeginInvoke(() =>
                        {
                            try
                            {
                                IsLoading = false;
                                if (e.UserState == "Risk Monitoring")
                                {
                                    if (o.ignoreMaxFlag == 1)
                                        _RiskMonitoring.RiskMonitorItemSource = listMarRiskMonitioring;
                                    else
                                        _RiskMonitoring.RiskFactItemSource = listRelRiskMonitioring;
                                }
                                else if (e.UserState == "Margin Client Details")
                                {
                                    if (_loadedForm == "FT")
                                    {
                                        _OdinMarginClient.ItemSource = listOdinClientDetails;
                                    }
                                    else if (_loadedForm == "Equate")
                                    {
                                        _EquateMargin.ItemSource = listOdinClientDetails;
                                    }
                                }
                                else if (e.UserState == "Ageing")
                                {
                                    _Ageing.ItemSource = listAgeing;
                                }
                                else if (e.UserState == "Error Status")
                                {
                                    _ErrorStatus.ItemSource = listError;
                                }
                            }
                            catch (Exception ex)
                            {
                                IsLoading = false;
                                myFlipper.StopTimer();
                                MessageHelper.Show(ex.Message, "Error");
                            }
                        });
                    }
                    catch (Exception ex)
                    {
                        Dispatcher.BeginInvoke(() =>
                         {
                             IsLoading = false;
                             myFlipper.StopTimer();
                             MessageHelper.Show(ex.Message, "Error");
                         });

                    }
                });
            }
        }

        /// <summary>
        /// Clears the busy state, and closes the host window when the job insert reports no error.
        /// </summary>
        private void _proxyItrade_InsertJobDetailsCompleted(object sender, InsertJobDetailsCompletedEventArgs e)
        {
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                objWindowOpen.Close();
            }
        }
        #region IBaseControl Members

        public string GetTitle()
        {
            // FT gets the Odin title; every other form value gets the Equate title.
            return _loadedForm == "FT" ? "Odin Margin Upload" : "Equate Margin Upload";
        }

        /// <summary>
        /// No control is named for initial focus.
        /// </summary>
        public System.Windows.Controls.Control DefaultFocusableControl
        {
            get { return null; }
        }

        #endregion

        #region IDisposable Members

        public void Dispose()
        {
            // The static progress handler is detached first, since a static event that still holds
            // the handler keeps this control reachable. Then each proxy loses its handlers and is
            // aborted, lists are cleared, editors lose their bound values, and the fields are set
            // to null. After Dispose the control cannot be used again.
            ServiceFactory.PdfGeneratedCountReceived -= new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
            if (_ReportDataProxy != null)
                _ReportDataProxy.FiletoClszipCompleted -= _ReportDataProxy_FiletoClszipCompleted;
            if (proxy != null)
            {
                proxy.getOdinGridDataCompleted -= proxy_getOdinGridDataCompleted;
                proxy.getOdinMarginUploadExportCompleted -= proxy_getOdinMarginUploadExportCompleted;
                proxy.getFtOdinMarginDetailsCompleted -= proxy_getFtOdinMarginDetailsCompleted;
                proxy.Abort();
                proxy = null;
            }
            if (_MISReportProxy != null)
            {
                _MISReportProxy.Abort();
                _MISReportProxy.SaveLayoutGridCompleted -= _MISReportProxy_SaveLayoutGridCompleted;
                _MISReportProxy = null;
            }
            if (_proxyItrade != null)
            {
                _proxyItrade.InsertJobDetailsCompleted -= _proxyItrade_InsertJobDetailsCompleted;
                _proxyItrade.Abort();
                _proxyItrade = null;
            }
            if (_Selectioncrit != null)
            {
                _Selectioncrit.Clear();
                _Selectioncrit = null;
            }

            if (listExchange != null)
            {
                listExchange.Clear();
                listExchange = null;
            }

            if (listFirm != null)
            {
                listFirm.Clear();
                listFirm = null;
            }
            //Ensure all EventHanlders are unregistered
            gvExchangeSegment.CellValueChanging -= TableView_CellValueChanging;
            gvExchangeSegment.Grid.CurrentItemChanged -= Grid_CurrentItemChanged;
            gvExchangeSegment.RowUpdated -= gvExchangeSegment_RowUpdated;
            cboExchange.KeyDown -= cboExchange_KeyDown;
            cboExchange.PopupClosed -= cboExchange_PopupClosed;
            cboAccruedCriteria.KeyDown -= cboExchange_KeyDown;
            spinClientType.EditValueChanged -= spinEdit_EditValueChanged;
            spinProductType.EditValueChanged -= spinEdit_EditValueChanged;
            spinBDRCode.EditValueChanged -= spinEdit_EditValueChanged;
            spinClientCategory.EditValueChanged -= spinEdit_EditValueChanged;
            txtAgeingRestriction.EditValueChanged -= txtAgeingRestriction_EditValueChanged;
            chkEntireExchange.EditValueChanged -= chkEdit_EditValueChanged;
            chkEntireCompanies.EditValueChanged -= chkEdit_EditValueChanged;
            lookupFirm.PopupClosed -= lookUpFirm_PopupClosed;


            //Remove all values in TextBox as DataBoundings may still exist
            foreach (DevExpress.Xpf.Editors.DateEdit dateEdit in ControlFinder.FindAllChildren<DevExpress.Xpf.Editors.DateEdit>(this))
            { dateEdit.ClearValue(DevExpress.Xpf.Editors.DateEdit.DateTimeProperty); }

            //Remove all values in TextBox as DataBoundings may still exist
            foreach (DevExpress.Xpf.Editors.TextEdit txtEdit in ControlFinder.FindAllChildren<DevExpress.Xpf.Editors.TextEdit>(this))
            {
                txtEdit.LostFocus -= txt_LostFocus;
                txtEdit.ClearValue(DevExpress.Xpf.Editors.TextEdit.EditValueProperty);
            }

            //Remove all values in TextBox as DataBoundings may still exist
            foreach (DevExpress.Xpf.Editors.ListBoxEditItem ldItem in ControlFinder.FindAllChildren<DevExpress.Xpf.Editors.ListBoxEditItem>(this.listOther))
            {
                ldItem.ClearValue(ListBoxItem.IsSelectedProperty);
            }

            // The selection handler is detached before listOther's items are cleared and the field
            // is set to null.
            listOther.EditValueChanged -= listOther_EditValueChanged;
            cboVersionControl.Text = null;
            listOther.Items.Clear();
            listOther = null;
            lgMarginParam.DataContext = null; lgMarginParam = null;
            grExchangeSegment.ItemsSource = null;
            grExchangeSegment.Columns.Clear();
            grExchangeSegment = null;
            layGrpSelectionCriteria.DataContext = null;
            sDelayedPayCharges = null;
            oGSHelper = null;
            dxWindow.Content = null;
            dxWindow.Close();
            dxWindow = null;
            myFlipper = null;
            objUploader = null;
            RandomNumber = null;
            _Ageing = null;
            _ErrorStatus = null;
            _RiskMonitoring = null;
            _EquateMargin = null;
            _OdinMarginClient = null;
            LayoutRoot = null;
            Content = null;
            objWindowOpen = null;
            gridFileName = null;
            _exchangeSegment = null;
            _CalledFrom = null;
            _loadedForm = null;
            _title = null;
            cboAccruedCriteria.ItemsSource = null; cboAccruedCriteria = null;
            cboExchange.ItemsSource = null; cboExchange = null; cboVersionControl = null;
            chkAccruedInterest = null; chkEntireCompanies = null; chkEntireExchange = null;
            dteCashPayin = null; dteCommodity = null; dteFinancialDate = null; dteTranDate = null;
            dtpIntEndDate = null; dtpIntStartDate = null; dtSpan = null; dtPOA = null; gcProductName = null;
            gvExchangeSegment = null; layGrpSelectionCriteria = null; layoutFlip = null; lblSpan = null;
            lookupFirm = null; lygMarginParameters = null; navCrud = null; ntxtIntAbove = null;
            spinBDRCode = null; spinClientCategory = null; spinClientType = null; spinProductType = null;
            txtAgeingAomount = null; txtAgeingLimit = null; txtAgeingRestriction = null; txtLossInc = null;
            txtProfitDec = null;
            UploadedFile = null;
        }

        #endregion

        private void dteTranDate_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Runs only when the transaction date's value was actually edited. The settlement
            // master request is sent with the new date and the option key, and its reply reloads
            // the saved settings into the editors.
            if (this.dteTranDate != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanged)
            {
                IsLoading = true;
                lcoption = _loadedForm == "FT" ? lcoption = "ftmenu1169" : lcoption = "ValteToFro2098";
                _MainReportProxy = ServiceFactory.CreateMainReportsClient();
                _MainReportProxy.getSettlementmasterCompleted += _MainReportProxy_getSettlementmasterCompleted;
                _MainReportProxy.getSettlementmasterAsync(9, lcoption, "", 0, dteTranDate.DateTime);
            }
            
        }

        private void _MainReportProxy_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            // Container 1 holds a new benoperation, which replaces the current one and is applied
            // through AssignSetting. An empty container leaves the editors unchanged, and an
            // exception is logged after clearing the busy state.
            _MainReportProxy.getSettlementmasterCompleted -= _MainReportProxy_getSettlementmasterCompleted;
            IsLoading = false;
            try
            {
                List<ListContainer> mList = null;
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mList, true))
                {
                    //Assign Global Setting benoperation Details
                    if (mList[1].ListItem != null && mList[1].ListItem.Length > 0)
                    {
                        _benoperation = ServerSerialization.Client.Deserialize(mList[1].ListItem) as benoperation;
                        AssignSetting();
                    }
                }
            }
            catch (Exception exp)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
    }
}
