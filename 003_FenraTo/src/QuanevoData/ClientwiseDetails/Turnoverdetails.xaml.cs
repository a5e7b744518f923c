/*
 * Sets up a report screen whose layout, date range and two angle-selection values depend on the
 * option string passed to the constructor. The constructor parses the company start and end dates
 * and then switches on the option to show or hide layout groups. After that it builds the browse
 * window, applies the dates to the pickers, registers the action controls and fills the sort and
 * output lists. The shared _Turnover object carries the angle selection and option type onward.
 * For one option, a date validator sends an asynchronous date-criteria request to the data
 * service.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.CustomControl;
using FenraTo.MasterProxy;
using FenraTo.MISReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using ButtonType = AppControls.ButtonType;

namespace FenraTo.QuanevoData.ClientwiseDetails
{
    public partial class Turnoverdetails : BaseControl
    {
        #region Variable Declaration

        private SearchBox mGridGenrater = new SearchBox();
        private SearchBox mBROWGenrater = new SearchBox();
        private List<getClientlisttable> _listClients = null;
        private List<getClientlisttable> _ClientUDS = new List<getClientlisttable>();
        private QuanevoDataServiceClient mClient = null;
        private MyServiceClient ReportDataProxy = null;
        private MasterServiceClient _MasterProxy = null;
        private ReportProgressServiceClient _loReportProgressServiceClient = null;
        private List<FinancialSorting> _listFinancialSorting = new List<FinancialSorting>();
        private List<ModTurnoverGridDeSC> _TurnoverGrid = new List<ModTurnoverGridDeSC>();
        /// <summary>
        /// Carries tnAngleselection and OptionTyp, both set in the constructor, so later code can
        /// read the chosen option from one object.
        /// </summary>
        private ModTurnoverSC _Turnover = new ModTurnoverSC();
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        private BillPrintOption ReportClientDematConf = new BillPrintOption(" ");
        private BaseDXWindow dxWindow = null;
        private DownloadEngine DownloadEngine = new DownloadEngine();
        private string OptionCalledFor = String.Empty;
        LDSearchWindow mSearchBox = new LDSearchWindow();
        List<tbllds> lstSele = new List<tbllds>();
        private string OptionName = string.Empty;
        /// <summary>
        /// Set to 1, 2, 3 or 5 by the constructor switch; an option not listed there leaves it at
        /// 0.
        /// </summary>
        Int32 tnClieAngleselection = 0;
        private string AccountCode = string.Empty;
        private string _Title = String.Empty;
        bool IsBrowseClick = false;
        bool IsOKClick = false;
        String BrCode = String.Empty;
        /// <summary>
        /// Both dates start as the current time and are replaced in the constructor by the parsed
        /// company dates.
        /// </summary>
        DateTime ldStartsysdate = DateTime.Now;
        DateTime ldEndsysdate = DateTime.Now;
        List<ProductMaster> _product = null;
        List<ModSebimtf> _listSebimtf = null;
        List<ModCollateral> _listColl = null;
        List<ModFundMTM> _listFundMTM = null;
        List<ModtblTdaysell> _listTodaySell = null;
        List<ModSebiMtfBrow> _listSebiBrow = null;
        DuplexExportStatus DuplexExpStatus = null;
        List<EmailLogGrid> _EmailLogStatus = null;
       
        Uploader objUploader = null;
        private AddonServiceClient mOptionHistory = null;
        private MISReportsServiceClient _MISReportProxy = null;


        #region XL2012 Variable Declaration
        string sRepHdr = string.Empty;
        string lcFieldname = string.Empty;
        string lcColorStyle = string.Empty;
        string lcStr = string.Empty;
        string lcExcelName = string.Empty;
        string lcExcelSheetName = string.Empty;
        #endregion XL2012 Variable Declaration

        private SaveFileDialog fileDialog = null;
        #endregion Variable Declaration

        public Turnoverdetails(string OptionTyp)
        {
            InitializeComponent();
            OptionName = OptionTyp;
            // brCglobal1469 and brClientWise208 start from CurrentCompany.Startdate and all other
            // options from FinStartdate. ParseExact with dd/MM/yyyy and en-GB needs a two-digit
            // day, a slash, a two-digit month and a four-digit year, and throws FormatException on
            // any other layout.
            ldStartsysdate = DateTime.ParseExact(OptionName.Equals("brCglobal1469") || OptionName.Equals("brClientWise208") ? CurrentCompany.Startdate : CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            // Only brCglobal1469 ends at CurrentCompany.Enddate, so brClientWise208 pairs
            // Startdate with FinEnddate.
            ldEndsysdate = DateTime.ParseExact(OptionName.Equals("brCglobal1469") ? CurrentCompany.Enddate : CurrentCompany.FinEnddate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
           

            // The two angle values are not always equal: brStockExcha175 gives 2 and 3,
            // brScripWiseD265 gives 3 and 2, and brCglobal1469 gives 5 and 2.
            switch (OptionName)
            {
                case "brClientWise208":
                    tnClieAngleselection = 1;
                    _Turnover.tnAngleselection = 1;
                    LytChkExch.Visibility = LytExchComb.Visibility = LytFoFrom.Visibility = LytFoTo.Visibility = Visibility.Collapsed;
                    lytOptTurnover.Visibility = Visibility.Visible;
                    break;

                case "brStockExcha175":
                    // The output group is hidden here, and for the same reason cboOutput is left
                    // unfilled further down for this option.
                    lytOutput.Visibility = Visibility.Collapsed;
                    tnClieAngleselection = 2;
                    _Turnover.tnAngleselection = 3;
                    LytChkExch.Visibility = LytExchComb.Visibility = LytFoFrom.Visibility = LytFoTo.Visibility = Visibility.Collapsed;
                    lytOptTurnover.Visibility = Visibility.Visible;
                    break;

                case "brScripWiseD265":
                    tnClieAngleselection = 3;
                    _Turnover.tnAngleselection = 2;
                    lytlookCombo.Label = "Comapny Code";
                    ctxtAccount.Text = "Company Name";
                    // The lookup switches to the scrip template, but cboAccount is collapsed for
                    // every option at the end of the constructor.
                    cboAccount.ShowTemplate = MyLookUp.TemplateList.lookupscriptname;
                    cboAccount.Text = "SCRIPCODE";
                    LytChkExch.Visibility = LytExchComb.Visibility = LytFoFrom.Visibility =
                    LytFoTo.Visibility = Visibility.Collapsed;
                    lytOptTurnover.Visibility = Visibility.Visible;
                    break;

                case "brCglobal1469":
                    tnClieAngleselection = 5;
                    _Turnover.tnAngleselection = 2;
                    myActionCtrl.ShowBrowseData = false;
                    
                    // This option and brVyajBadlaS2680 are the only ones that call FillView, and
                    // it runs before GenerateBrowseWindow.
                    FillView();
                    lytDetRep.Visibility = Visibility.Visible;
                    break;

                case "brVyajBadlaS2680":
                    tnClieAngleselection = 1;
                    _Turnover.tnAngleselection = 1;
                    lytItmFundDt.Visibility = lytItmSqrOffDt.Visibility = layoutgroup2.Visibility = LyGrpTurnovr.Visibility = Visibility.Collapsed;
                    layoutgroup3.Visibility = LytGrpSebiMtf.Visibility = Visibility.Visible;
                    // Every date picker in this layout starts at the current time instead of the
                    // company dates.
                    dtTrans.DateTime = dtFin.DateTime = dtVar.DateTime = dtMkt.DateTime = dtFundDt.DateTime = dtSqOffDt.DateTime = System.DateTime.Now;
                    // The validator is attached only for this option, so only here can a change to
                    // dtTrans reach the data service.
                    dtTrans.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTrans_Validate);
                    FillView();
                    // Execute starts disabled for this option only.
                    myActionCtrl.EnableButton(ButtonType.Execute, false);
                    lyinclude.Visibility = Visibility.Visible;
                    lstSele.Add(new tbllds() { STr1 = "Include FO Balance" });
                    lstSele.Add(new tbllds() { STr1 = "Include Margin A/c" });
                    lstSele.Add(new tbllds() { STr1 = "Clear Balance" });
                    lstSele.Add(new tbllds() { STr1 = "Transfer Mode Clearance" });
                    lstSele.Add(new tbllds() { STr1 = "Funded Stock at Cost" });
                    lstSele.Add(new tbllds() { STr1 = "Ignore ELM" });
                    lstSele.Add(new tbllds() { STr1 = "Use Agreement Number" });
                    ccboIncludeCriteria.ItemsSource = lstSele;
                    // Indices 0 and 4 select "Include FO Balance" and "Funded Stock at Cost", so
                    // changing the order of the Add calls above changes the defaults.
                    ccboIncludeCriteria.SelectedItems.Add(lstSele[0]);
                    ccboIncludeCriteria.SelectedItems.Add(lstSele[4]);
                    break;

                default:
                    break;
            }

            // Runs after the switch so that the browse window is built once the option-specific
            // layout is in place.
            GenerateBrowseWindow();
            _Turnover.OptionTyp = OptionName;
            // Applied after the switch, so every option, including one not listed there, shows the
            // parsed company dates.
            dtStart.DateTime = ldStartsysdate;
            dtEnd.DateTime = ldEndsysdate;
            // The action controls are registered before CrudNavigation, which runs right after.
            _CurrActionControl = myActionCtrl;
            _CurrActionControl1 = btnOk;
            CrudNavigation();

            _listFinancialSorting = new List<FinancialSorting>();
            // SortingField holds the field name to sort by. Index 0, Alphabetical, is selected
            // below as the default.
            _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Alphabetical", SortingField = "FIBSACCT" });
            _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Codewise", SortingField = "OOWNCODE" });
            _listFinancialSorting.Add(new FinancialSorting { SortingBy = "Branchwise", SortingField = "BRCODE" });
            cboSort.ItemsSource = _listFinancialSorting;
            cboSort.SelectedIndex = 0;

            if (!OptionName.Equals("brStockExcha175"))
            {
                cboOutput.ItemsSource = new OutputCriteriaList();
                cboOutput.SelectedIndex = 0;
            }
            ShortCutBind();
            // Runs for every option, so the account code text box is always the visible account
            // input.
            cboAccount.Visibility = Visibility.Collapsed;
            ctxtAccCode.Visibility = Visibility.Visible;
            EnableButtons(true);
            ExcelHeaderFunc(null);
        }

        #region Browse Window

        private void dtTrans_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            // Only updates that come from the data context send a request; edits from any other
            // source pass the validator with no service call.
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DataContext)
            {
                // A new client is created and subscribed on each qualifying validation, so each
                // request's result is handled by that client's handler.
                mClient = ServiceFactory.CreateQuanevoDataClient();
                mClient.getDateCriteriaCompleted += new EventHandler<getDateCriteriaCompletedEventArgs>(_QuanevoProxy_getDateCriteriaCompleted);
                // The call returns at once, and the result arrives later in
                // _QuanevoProxy_getDateCriteriaCompleted; the user state passed is null.
                mClient.getDateCriteriaAsync(dtTrans.DateTime, null);
            }
        }

        #endregion Browse Window
    }
}
