/*
 * Shows per-client or per-scrip delivery and holding figures for a chosen POA date, in three modes
 * picked by FormTypeName: Scrip, ClientName and DashBoard. The constructors seed one criteria
 * object, bound to LayoutRoot, then load the firm and product lists and build the grid columns.
 * Each later action (OK, refresh, paging, browse, print, email, Excel) reads and fills that
 * criteria object, then starts an asynchronous service call. The matching Completed handler fills
 * the grid or lookup list, or opens a dialog. Browse goes through a duplex progress service and a
 * zipped result file instead of the direct query. Row double click or F2 opens a
 * GlobalDeliveryShares zoom tab, and Dispose aborts the service clients and releases references.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using AppControls;
using TalteTra;
using FenraTo.Common;
using FenraTo.QueryDataProxy;
using Model;
using FenraTo.ReportDataProxy;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.QuanevoData;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using Serialization;
using System.Reflection;
using FenraTo.LDErrorWriter;
using FenraTo.AddonProxy;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports
{
    /// <summary>
    /// Interaction logic for UltimateDeliveryStatus.xaml
    /// </summary>
    /// 
    public partial class UltimateDeliveryStatus : BaseControl, IBaseControl
    {
        #region Variables

        /// <summary>
        /// POA date passed in by the dashboard constructor. AddDefaultDetails copies it into the
        /// criteria only in DashBoard mode; the other modes start from DateTime.Now.
        /// </summary>
        private DateTime ldPOADate = new DateTime(); 

        /// <summary>
        /// Rows bound to the main grid. The getNetFinalDelivery completion replaces the whole list,
        /// and GridExpander flips the GridExpand flag on its items in place.
        /// </summary>
        protected internal List<UltimateStatusDeliveryEntity> listNetFinalDel = null;

        /// <summary>
        /// Single criteria object shared by every action. It is the DataContext of LayoutRoot, so
        /// bound controls write into it, and each service call sends its current state. Dispose
        /// sets it to null, so no action may run after disposal.
        /// </summary>
        protected internal UltimateStatusDeliveryCriteria objUltimateStatusDeliveryCriteria = null; 

        /// <summary>
        /// Firm filter, client code, client name and branch code given by the dashboard
        /// constructor. EmailClick copies them back into the criteria in DashBoard mode before it
        /// exports.
        /// </summary>
        private string lcFirmFilter = string.Empty;
        private string lcClientCode = string.Empty;
        private string lcClientName = string.Empty;
        private string lcBrCode = string.Empty;

        /// <summary>
        /// Grid row last picked by double click or F2, handed to the zoom form.
        /// </summary>
        UltimateStatusDeliveryEntity obj = null;

        /// <summary>
        /// Client row last taken from the client-list reply when it is applied as the current
        /// client.
        /// </summary>
        getClientlisttable Obj;

        /// <summary>
        /// Zoom form most recently opened as a tab; Dispose clears its lookup list.
        /// </summary>
        private GlobalDeliveryShares _frmGlobal;
        
        /// <summary>
        /// Firm list from the general details reply. It is also handed to the ClientName zoom form
        /// as its firm items.
        /// </summary>
        List<AllCompanies> listFirmDetails = null;

        List<ProductMaster> listProduct = null;

        /// <summary>
        /// Client or scrip list used for the lookup, the pager and the email addresses. The same
        /// list instance is passed to zoom forms. PrintClick treats null as "not loaded yet" and
        /// fetches it first.
        /// </summary>
        protected internal List<getClientlisttable> listClients = null;

        NotionalProfitLoss.NotionalProfitLossClientFile objNotionalProfitLossClientFile = null;

        /// <summary>
        /// Print dialog window, kept while it is shown.
        /// </summary>
        public BaseDXWindow dxBillPrint = null;

        // For Browse Window
        private SearchBox mSearchBox = null;
        /// <summary>
        /// True while a browse request is pending. CallNetFinalDelivery then takes the duplex
        /// progress path, and the zip completion resets it.
        /// </summary>
        private bool IsBrowseClick = false;
        private string AccountName=string.Empty, AccountCode=string.Empty;
        private string _AccountAddress = string.Empty;
        /// <summary>
        /// Set once OK is pressed in Scrip or ClientName mode. From then on, client-list replies
        /// fill the lookup and pager instead of a single typed code, and EnableButtons turns on the
        /// browse and navigation buttons.
        /// </summary>
        private bool IsOkClick = false;
        private bool _Shift = false;

        /// <summary>
        /// Query client field, replaced by every call that creates a new one. Each Completed
        /// handler detaches itself through this field, so it acts on whichever client the field
        /// holds when the reply arrives.
        /// </summary>
        QuanevoDataServiceClient objqwery = null;
        MyServiceClient objReport = null;
        /// <summary>
        /// Duplex progress client and reports client used only by the browse path: the first runs
        /// the query, the second fetches the zipped result.
        /// </summary>
        private ReportProgressServiceClient _ReportProgressDuplexProxy = null;
        private MyServiceClient _ReportDataProxy = null;

        /// <summary>
        /// Scratch strings: the report header, validation errors, export result, filters and the
        /// pipe-separated column specs built by GridColumnGenerator.
        /// </summary>
        private string strReoprtHeader = string.Empty, strError = string.Empty, lcStr = string.Empty, _ClientFilter = string.Empty,
            _ScripFilter = string.Empty, MainString = string.Empty, _Error = string.Empty, FieldHeader = string.Empty, FieldName = string.Empty,
            ColumnVisible = string.Empty, ColumnWidth = string.Empty, DataType = string.Empty, ColumnSummary = string.Empty;

        SearchBox generateCol;

        string _Title = string.Empty;

        /// <summary>
        /// Pieces of the dashboard firm filter after splitting on commas.
        /// </summary>
        string[] lcString;        
        /// <summary>
        /// Marks that the current print request is really an email. It chooses the "EmailClients"
        /// or "PrintClients" user state sent with the client-list request.
        /// </summary>
        private bool llEmailClicked = false;

        /// <summary>
        /// Static, so every instance shares one callback. When it is set, a load reports Loading to
        /// the dashboard tab and the query completion reports Loaded.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        /// <summary>
        /// Rows shown in the shortcut key help grid.
        /// </summary>
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// Client rows whose RECORDNUMBER matches the current pager index.
        /// </summary>
        List<getClientlisttable> listPerCounter = null;
        List<clsZipFile> mContainer = null;
        List<ListContainer> mListContainer = null;
        /// <summary>
        /// Items for the selection criteria combo, with one entry for "Current Firm" and one for
        /// "Mismatch Quantity".
        /// </summary>
        List<GetMarRiskMonitor> SelCri = null; 

        /// <summary>
        /// Client used to log which option was used (Excel, print or email). It is replaced on each
        /// logged action and aborted in Dispose.
        /// </summary>
        private AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Option name from the dashboard constructor. When it equals the string tested in
        /// EnableButtons, browse and navigation buttons are not forced off.
        /// </summary>
        private string _OptionName = string.Empty;
        public bool IsDashBoard = false;

        /// <summary>
        /// Mode of the screen. It decides column layouts, filters, angle selections and which zoom
        /// form opens.
        /// </summary>
        private Model.FormTypeName _formType;

        /// <summary>
        /// Plain wrapper over _formType. It must be set before ShortCutBind, AddDefaultDetails and
        /// GridColumnGenerator, because all three branch on it.
        /// </summary>
        private Model.FormTypeName FormType
        {
            get
            {
                return _formType;
            }
            set
            {
                _formType = value;
            }
        }
        #endregion

        /// <summary>
        /// Standalone constructor for Scrip or ClientName mode. It wires the navigator, builds the
        /// criteria and combos, starts the firm and product request, builds the columns, and leaves
        /// the report buttons off until a client is chosen.
        /// </summary>
        public UltimateDeliveryStatus(FormTypeName _FormType)
        {
            InitializeComponent();
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            navCrud.ShowNavigation = true;
            FormType = _FormType;
            // Only Scrip mode sets a grid report code here.
            if (FormType == FormTypeName.Scrip)
                dgvUltimateStatusDel.ReportCode = "763";
            // The help rows depend on FormType, so FormType is assigned first.
            ShortCutBind();
            AddDefaultDetails();
            FillCombo();
            ButtonFunk();
            this.ctxtAccCode.Visibility = Visibility.Visible;
            this.leAccCode.Visibility = Visibility.Collapsed;
            GridColumnGenerator();
            EnableButtons(false);
        }        

        /// <summary>
        /// Constructor used by the dashboard. The caller's firm, date, client and branch are stored
        /// before AddDefaultDetails, which reads them in DashBoard mode. The code box shows the
        /// given client code and is locked. In DashBoard mode the criteria are filled, the combos
        /// loaded, every criteria control disabled, and the data loaded at once.
        /// </summary>
        public UltimateDeliveryStatus(FormTypeName _FormType, string _tcFirmFilter, DateTime _ldPOADate, string _lcClientCode,
            string _lcClientName, string _lcBrCode, string _lcOptionName=" ")
        {
            InitializeComponent();

            // _lcOptionName defaults to a single space, which never matches the option name tested
            // in EnableButtons.
            FormType = _FormType;
            _OptionName = _lcOptionName;
            ShortCutBind();            
            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOK;
            navCrud.ShowNavigation = false;

            // Must precede AddDefaultDetails; in DashBoard mode the criteria initialiser copies
            // ldPOADate, lcClientCode and lcClientName.
            lcFirmFilter = _tcFirmFilter;
            ldPOADate = _ldPOADate;
            lcClientCode = _lcClientCode;
            lcClientName = _lcClientName;
            lcBrCode = _lcBrCode;
            this.leAccCode.Visibility = Visibility.Collapsed;
            this.ctxtAccCode.Visibility = Visibility.Visible;
            this.ctxtAccCode.IsEnabled = false;
            this.ctxtAccCode.Text = _lcClientCode;

            AddDefaultDetails();
            
            ButtonFunk();
            GridColumnGenerator();
            EnableButtons(false);

            // FillCombo runs only in this branch for this constructor, so only DashBoard mode gets
            // firm and product lists here.
            if (FormType == FormTypeName.DashBoard)
            {
                objUltimateStatusDeliveryCriteria.OOWNCODE = lcClientCode;
                objUltimateStatusDeliveryCriteria.FIBSACCT = lcClientName;
                objUltimateStatusDeliveryCriteria.BrCode = lcBrCode;
                objUltimateStatusDeliveryCriteria.FirmNumber = lcFirmFilter;
                this.leAccCode.Visibility = Visibility.Collapsed;
                FillCombo();
                this.cboFirmCriteria.IsEnabled = false;
                this.dtPOA.IsEnabled = false;
                this.cboOutputCriteria.IsEnabled = false;
                this.cboProduct.IsEnabled = false;
                this.leAccCode.IsEnabled = false;
                this.txtAccName.IsEnabled = false;
                // Starts the query right away. It uses the criteria just filled, while the firm
                // and product request from FillCombo may still be pending.
                RefreshClick();
            }            
        }

        #region Init        

        /// <summary>
        /// Builds the shortcut help list. Record navigation and zoom keys are listed only outside
        /// DashBoard mode, because the dashboard hides navigation.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Browse", STr2 = "Alt + B", STr3 = "Browse Data" });
            if (FormType != FormTypeName.DashBoard)
            {
                lstShortcutInfo.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
                lstShortcutInfo.Add(new tbllds() { STr1 = "Client Wise Zoom", STr2 = "F9", STr3 = "Grid Dbl click + Zooming Opt" });
            }
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        /// <summary>
        /// Sets labels and lookup template per mode, then creates the criteria object with its
        /// defaults and binds it to LayoutRoot. The defaults are current firm on, mismatch off,
        /// output criteria 1, file name CULTSHR, report type File, and entire accounts on. The
        /// lookup stays disabled until OK succeeds.
        /// </summary>
        private void AddDefaultDetails()
        {
            // Subscribed each time this runs; both constructors call it once.
            leAccCode.SelectedIndexChanged += new RoutedEventHandler(leAccCode_SelectedIndexChanged);
            cboOutputCriteria.ItemsSource = new OutputCriteriaList();
            if (FormType == Model.FormTypeName.Scrip)
            {
                this.labelAccCode.Label = "Scrip Code";
                this.txtAccName.NullText = "Scrip Name";
                this.leAccCode.ShowTemplate = MyLookUp.TemplateList.ScripMaster;
                this.leAccCode.PopupMaxWidth = 450;
            }
            else if ((FormType == Model.FormTypeName.ClientName) || (FormType == Model.FormTypeName.DashBoard))
                this.leAccCode.PopupMaxWidth = 750;

            // Assigning the new criteria to both the field and the DataContext in one statement
            // keeps bound controls and code on the same object.
            this.LayoutRoot.DataContext = objUltimateStatusDeliveryCriteria = new UltimateStatusDeliveryCriteria()
            {
                CurrentFirm = 1,
                Onlymismatch = 0,
                FormType = this.FormType,
                OpCriteria = 1,
                POADate = FormType == FormTypeName.DashBoard ? ldPOADate : DateTime.Now,
                OOWNCODE = FormType == FormTypeName.DashBoard ? lcClientCode : string.Empty,
                FIBSACCT = FormType == FormTypeName.DashBoard ? lcClientName : string.Empty,
                FileName = "CULTSHR",
                ReportType = "File",
                PageSkipPerClient = 0,
                EntireAccounts = 1,
            };

            this.leAccCode.IsEnabled = false;
        }
        
        /// <summary>
        /// Fills the selection criteria combo with "Current Firm" preselected, which matches the
        /// default CurrentFirm = 1. It then asks the query service for the general details (firms
        /// and products). Errors here are logged, not shown.
        /// </summary>
        private void FillCombo()
        {            
            try
            {
                SelCri = new List<GetMarRiskMonitor>();                
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Current Firm" });
                SelCri.Add(new GetMarRiskMonitor() { Criteria = "Mismatch Quantity" });
                this.cboSelectionCriteria.DisplayMember = "Criteria";
                this.cboSelectionCriteria.ValueMember = "Criteria";
                this.cboSelectionCriteria.ItemsSource = SelCri;
                this.cboSelectionCriteria.SelectedItems.Add(SelCri[0]);
                this.cboSelectionCriteria.PopupClosed += new ClosePopupEventHandler(cboSelectionCriteria_PopupClosed);
                // The firm combo is disabled when AppResources.LDDalvezo is true.
                this.cboFirmCriteria.IsEnabled = !AppResources.LDDalvezo;

                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getGeneralUltimateStatusDetailsCompleted += new EventHandler<getGeneralUltimateStatusDetailsCompletedEventArgs>(objqwery_getGeneralUltimateStatusDetailsCompleted);
                objqwery.getGeneralUltimateStatusDetailsAsync(null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps the multi-select text onto two flags. Example: choosing both items gives text
        /// containing both names, so CurrentFirm = 1 and Onlymismatch = 1; clearing the combo sets
        /// both to 0.
        /// </summary>
        private void cboSelectionCriteria_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (this.cboSelectionCriteria.Text.Contains("Current Firm"))
                this.objUltimateStatusDeliveryCriteria.CurrentFirm = 1;
            else
                this.objUltimateStatusDeliveryCriteria.CurrentFirm = 0;

            if (this.cboSelectionCriteria.Text.Contains("Mismatch Quantity"))
                this.objUltimateStatusDeliveryCriteria.Onlymismatch = 1;
            else
                this.objUltimateStatusDeliveryCriteria.Onlymismatch = 0;
        }

        #endregion

        #region Button Event        

        /// <summary>
        /// Refresh simply reruns the main query with the current criteria.
        /// </summary>
        private void RefreshClick()
        {
            CallNetFinalDelivery();
        }

        /// <summary>
        /// Logs the Excel action with the code in use, asks for the account address (which rebuilds
        /// the report header when it arrives), then exports the grid. The ScripName, ToDeliver and
        /// ToReceive columns are coloured Cyan, Yellow and Pink. A non-blank result string from the
        /// exporter is shown to the user.
        /// </summary>
        private void ExcelClick(GridControl grid, bool ShowAccountInfo = true)
        {
            if (grid != null)
            {
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (FormType == FormTypeName.ClientName)
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Global Report - Ultimate Delivery Status - Excel Click, Client Code: " +
                    (this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 1007, null);
                else
                    mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Global Report - Ultimate Delivery Status - Excel Click, Scrip Code: " +
                    (this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE), 1008, null);

                // The address reply is asynchronous, so the export below runs with the header from
                // the previous reply, not the one this call will produce.
                GetAccountAddress(grid, ShowAccountInfo);                
                                
                lcStr = ExportToExcel.ExportDataGrid(gridUltimateStatusDel, "UltimateStatusDelivery", "UltimateStatusDelivery", this.strReoprtHeader, CurrentCompany.Telnofen,
                    "ScripName|ToDeliver|ToReceive", "Cyan|Yellow|Pink", AppResources.XLVersion, 0);

                if (!string.IsNullOrWhiteSpace(lcStr))
                    MessageHelper.Show(lcStr, "Export Done");
            }
        }

        /// <summary>
        /// Requests the address for the criteria code, or the typed code when the criteria code is
        /// null. ShowAccountInfo travels as the call's user state, so the completion knows whether
        /// to add the account lines to the header.
        /// </summary>
        private void GetAccountAddress(GridControl grid, bool ShowAccountInfo = true)
        {
            if (grid != null)
            {
                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getAccountaddressCompleted += new EventHandler<getAccountaddressCompletedEventArgs>(objqwery_getAccountaddressCompleted);
                objqwery.getAccountaddressAsync(string.Empty, this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE, ShowAccountInfo);
                this.IsLoading = true;
            }
        }
        
        /// <summary>
        /// Turns the user state back into the ShowAccountInfo flag and rebuilds the report header
        /// with the returned address.
        /// </summary>
        private void objqwery_getAccountaddressCompleted(object sender, getAccountaddressCompletedEventArgs e)
        {
            objqwery.getAccountaddressCompleted -= objqwery_getAccountaddressCompleted;
            this.IsLoading = false;
            ReportHeaderGeneration(e.Result, Convert.ToBoolean(e.UserState));            
        }

        /// <summary>
        /// Print and dashboard email share this path. When the client list is missing, it is
        /// fetched first, tagged "EmailClients" or "PrintClients", and the completion handler
        /// continues. A dashboard email with the list already loaded exports directly. Every other
        /// case opens the print dialog.
        /// </summary>
        private void PrintClick()
        {
            // Output criteria index 0 and DashBoard mode both force OpCriteria 1 with no product
            // filter.
            if (cboOutputCriteria.SelectedIndex == 0 || FormType == FormTypeName.DashBoard )
            {
                llEmailClicked = llEmailClicked ? true : false;
                objUltimateStatusDeliveryCriteria.OpCriteria = 1;
                objUltimateStatusDeliveryCriteria.ProductCode = string.Empty;
            }
            // ClientAngleSelection is 18 for client and dashboard modes and 19 for scrip mode on
            // this path.
            if (listClients == null)
            {
                this.IsLoading = true;
                objqwery = ServiceFactory.CreateQuanevoDataClient();
                if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
                {
                    objUltimateStatusDeliveryCriteria.ClientAngleSelection = 18;
                }
                else if (FormType == FormTypeName.Scrip)
                {
                    objUltimateStatusDeliveryCriteria.ClientAngleSelection = 19;
                }

                objqwery.getNetFinalClientListCompleted += new EventHandler<getNetFinalClientListCompletedEventArgs>(objqwery_getNetFinalClientListCompleted);
                objqwery.getNetFinalClientListAsync(objUltimateStatusDeliveryCriteria.ClientAngleSelection, "FIBSACCT", string.Empty, objUltimateStatusDeliveryCriteria.POADate, llEmailClicked ? "EmailClients" : "PrintClients");
            }
            else if (llEmailClicked && FormType == FormTypeName.DashBoard)
            {
                // The flag is cleared before exporting, so the next print from the dashboard is a
                // real print.
                llEmailClicked = false;
                this.IsLoading = true;
                objReport = ServiceFactory.CreateMyReportsClient();
                objReport.ExportUltimateRptCompleted += new EventHandler<ExportUltimateRptCompletedEventArgs>(objReport_ExportUltimateRptCompleted);
                objReport.ExportUltimateRptAsync(objUltimateStatusDeliveryCriteria);
            }
            else
            {
                objNotionalProfitLossClientFile = new NotionalProfitLoss.NotionalProfitLossClientFile(this);
                ShowPrintWindow();
            }
        }

        /// <summary>
        /// Logs the print action, then opens the client file view in a modal window titled
        /// "Ultimate Status Delivery Details", with the view's navigator as the window's action
        /// control.
        /// </summary>
        private void ShowPrintWindow()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            if (FormType == FormTypeName.ClientName)
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Global Report - Ultimate Delivery Status - Print Click", 1007, null);
            else
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Global Report - Ultimate Delivery Status - Print Click", 1008, null);

            objNotionalProfitLossClientFile = new NotionalProfitLoss.NotionalProfitLossClientFile(this);

            dxBillPrint = new BaseDXWindow()
             {

                 _CurrActionControl = objNotionalProfitLossClientFile.navCrud,
                 Title = "Ultimate Status Delivery Details",
                 Content = objNotionalProfitLossClientFile,
             };
            dxBillPrint.ShowDialog();
            dxBillPrint.Closed += delegate(object Sender, EventArgs Res)
            {
                dxBillPrint = null;
            };
        }

        /// <summary>
        /// Builds the email filters per mode, then exports the report; the export completion opens
        /// the send email dialog. In DashBoard mode the constructor's client, branch and firm are
        /// restored into the criteria, and the request goes through PrintClick so the client list
        /// (needed for mail addresses) is loaded first.
        /// </summary>
        private void EmailClick()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            IsLoading = true;
            _ClientFilter = string.Empty;
            _ScripFilter = string.Empty;

            if (FormType == FormTypeName.DashBoard)
            {
                llEmailClicked = true;
                objUltimateStatusDeliveryCriteria.OOWNCODE = lcClientCode;
                objUltimateStatusDeliveryCriteria.FIBSACCT = lcClientName;
                objUltimateStatusDeliveryCriteria.BrCode = lcBrCode;
                objUltimateStatusDeliveryCriteria.FirmNumber = lcFirmFilter;
            }

            if (FormType == FormTypeName.DashBoard || FormType == FormTypeName.ClientName)
            {
                // Client filter format is "code,branch;". For example, code C1 and branch B2 give
                // "C1,B2;".
                objUltimateStatusDeliveryCriteria.ClientFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                objUltimateStatusDeliveryCriteria.EntireAccounts = 0;
                objUltimateStatusDeliveryCriteria.AngleSelection = 2;
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Client Wise - Global Report - Ultimate Delivery Status - Email Click, Client Code: " + objUltimateStatusDeliveryCriteria.ClientFilter, 1007, null);
            }
            else if (FormType == FormTypeName.Scrip)
            {
                objUltimateStatusDeliveryCriteria.ScripFilter = objUltimateStatusDeliveryCriteria.OOWNCODE;
                objUltimateStatusDeliveryCriteria.EntireAccounts = 0;
                objUltimateStatusDeliveryCriteria.AngleSelection = 3;
                mOptionHistory.OptionHistoryAsync("Quanevo Data", "Scrip Wise - Global Report - Ultimate Delivery Status - Email Click, Scrip Code: " + objUltimateStatusDeliveryCriteria.ScripFilter, 1008, null);
            }
            // DashBoard mode goes through PrintClick; the other modes call the export service
            // directly.
            if (FormType == FormTypeName.DashBoard)
            {
                PrintClick();
            }
            else
            {
                objReport = ServiceFactory.CreateMyReportsClient();
                objReport.ExportUltimateRptCompleted += new EventHandler<ExportUltimateRptCompletedEventArgs>(objReport_ExportUltimateRptCompleted);
                objReport.ExportUltimateRptAsync(objUltimateStatusDeliveryCriteria);
            }
        }

        /// <summary>
        /// OK switches Scrip and ClientName mode from the free-text code box to the lookup,
        /// validates firm and product, and on success loads the full client list for the lookup and
        /// pager.
        /// </summary>
        private void OkClick()
        {
            if ((FormType == FormTypeName.Scrip) || (FormType == FormTypeName.ClientName))
            {
                IsOkClick = true;
                this.ctxtAccCode.Visibility = Visibility.Collapsed;
                this.leAccCode.Visibility = Visibility.Visible;
            }
            // A non-empty result means firm or product is missing. The message is shown and focus
            // goes to the firm combo.
            strError = ValidateControls();
            if (string.IsNullOrWhiteSpace(strError))
            {
                this.leAccCode.IsEnabled = true;
                GetClientList();
            }
            else
                MessageHelper.Show(strError, "Invalid Data", this.cboFirmCriteria);
        }

        /// <summary>
        /// Opens a search box with browse columns, then runs the query with IsBrowseClick set, so
        /// CallNetFinalDelivery uses the duplex progress path and the result lands in this search
        /// box.
        /// </summary>
        private void BrowseClick()
        {
            mSearchBox = new SearchBox();
            IsBrowseClick = true;
            GridBrowseColumnGenerator();
            mSearchBox.Open(true);
            
            this.mSearchBox.GridView.ShowGroupPanel = false;
            this.mSearchBox.KeepPosition = false;
            this.mSearchBox.HorizontalAlignment = HorizontalAlignment.Center;
            this.mSearchBox.VerticalAlignment = VerticalAlignment.Center;            
            CallNetFinalDelivery();
        }

        /// <summary>
        /// Binds each navigator button to its handler. Every delegate returns true whatever the
        /// handler does.
        /// </summary>
        private void ButtonFunk()
        {
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.SendMailFunc = () => { EmailClick(); return true; };
            navCrudOK.OkFunc = () => { OkClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(gridUltimateStatusDel); return true; };
            navCrud.BrowseFunc = () => { BrowseClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The first four buttons follow IsTrue. The second group always follows IsOkClick, not
        /// IsTrue. Before OK, outside DashBoard and the listed option name, browse, navigation,
        /// info and Excel are turned off, overriding the first two settings. For example,
        /// EnableButtons(true) before OK in ClientName mode leaves Excel off. After OK they are all
        /// on, even for EnableButtons(false).
        /// </summary>
        private void EnableButtons(bool IsTrue)
        {
            navCrud.EnableButton(AppControls.ButtonType.ExcelExport, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.Refresh, IsTrue);
            navCrud.EnableButton(AppControls.ButtonType.Print, IsTrue);
            navCrud.EnableButton(ButtonType.Info, IsTrue);
            if (!IsOkClick)
            {
                if ((FormType != FormTypeName.DashBoard) && (_OptionName != "brCglobal2775"))
                {
                    navCrud.EnableButton(ButtonType.Browse, IsOkClick);
                    navCrud.EnableButton(ButtonType.First, IsOkClick);
                    navCrud.EnableButton(ButtonType.Previous, IsOkClick);
                    navCrud.EnableButton(ButtonType.Next, IsOkClick);
                    navCrud.EnableButton(ButtonType.Info, IsOkClick);
                    navCrud.EnableButton(ButtonType.ExcelExport, IsOkClick);
                }
            }
            else
            {
                navCrud.EnableButton(ButtonType.Browse, IsOkClick);
                navCrud.EnableButton(ButtonType.First, IsOkClick);
                navCrud.EnableButton(ButtonType.Previous, IsOkClick);
                navCrud.EnableButton(ButtonType.Next, IsOkClick);
                navCrud.EnableButton(ButtonType.Info, IsOkClick);
                navCrud.EnableButton(ButtonType.ExcelExport, IsOkClick);
            }
        }

        #endregion

        #region Others

        /// <summary>
        /// Requests the client list for the lookup and pager. Client and dashboard modes use angle
        /// 18 and scrip mode 29. Before OK, a SQL fragment limits the list to the typed code. No
        /// user state is sent, so the completion treats the reply as a non-print request.
        /// </summary>
        private void GetClientList()
        {
            this.IsLoading = true;
            objqwery = ServiceFactory.CreateQuanevoDataClient();
            MainString = string.Empty;

            if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
            {
                objUltimateStatusDeliveryCriteria.ClientAngleSelection = 18;
            }
            else if (FormType == FormTypeName.Scrip)
            {
                objUltimateStatusDeliveryCriteria.ClientAngleSelection = 29;
            }

            if (!IsOkClick)
            {
                if (FormType == FormTypeName.ClientName)
                {
                    // Single quotes in the typed code are doubled before it is placed inside the
                    // quoted literal. For example, O'K becomes O''K.
                    MainString = " and Ldfibs.Oowncode ='" + (this.ctxtAccCode.Text ?? string.Empty).Replace("'", "''") + "' ";
                }
                else if (FormType == FormTypeName.Scrip)
                {
                    MainString = " and Company.Oowncode ='" + (this.ctxtAccCode.Text ?? string.Empty).Replace("'", "''") + "' ";
                }
            }

            objqwery.getNetFinalClientListCompleted += new EventHandler<getNetFinalClientListCompletedEventArgs>(objqwery_getNetFinalClientListCompleted);
            objqwery.getNetFinalClientListAsync(objUltimateStatusDeliveryCriteria.ClientAngleSelection, "FIBSACCT", MainString, objUltimateStatusDeliveryCriteria.POADate);
        }

        /// <summary>
        /// Firm is checked before product. When both are missing, only the product message is
        /// returned.
        /// </summary>
        private string ValidateControls()
        {
            _Error = string.Empty;
            if (this.cboFirmCriteria.SelectedItem == null)
                _Error = "Firm cannot be left empty.";
            if (this.cboProduct.SelectedItem == null)
                _Error = "Product cannot be left empty.";

            return _Error;
        }

        /// <summary>
        /// Empties the lookup and resets the current code and name to null. Later filters then fall
        /// back to the typed code where the code checks for null.
        /// </summary>
        private void ClearClient()
        {
            this.leAccCode.IsEnabled = false;
            this.leAccCode.ItemsSource = listClients = new List<getClientlisttable>();
            objUltimateStatusDeliveryCriteria.OOWNCODE = objUltimateStatusDeliveryCriteria.FIBSACCT = null;
        }

        /// <summary>
        /// Pager index change: finds the client whose RECORDNUMBER equals the new index, makes it
        /// current and reloads the grid. DashBoard mode skips the reload, and an index with no
        /// match does nothing.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (listClients != null)
                    if (listClients.Count > 0)
                    {
                        listPerCounter = listClients.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (FormType != FormTypeName.DashBoard)
                        {
                            if (listPerCounter.Count > 0)
                            {
                                SetClientcode(listPerCounter[0]);
                                RefreshClick();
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
        /// Copies code, name and branch from a client row into the criteria that every query and
        /// filter read.
        /// </summary>
        private void SetClientcode(getClientlisttable _ClientCode)
        {
            objUltimateStatusDeliveryCriteria.OOWNCODE = _ClientCode.OOWNCODE;
            objUltimateStatusDeliveryCriteria.FIBSACCT = _ClientCode.FIBSACCT;
            objUltimateStatusDeliveryCriteria.BrCode = _ClientCode.BRCODE;
        }

        /// <summary>
        /// Lookup selection change: applies the chosen client and moves the pager to its record
        /// number. It acts only when the list has more than one entry, so a single-client list is
        /// left as set by the client-list completion.
        /// </summary>
        private void CheckEnteredCode()
        {
            if (!string.IsNullOrEmpty(this.leAccCode.Text))
                if (listClients != null)
                    if (listClients.Count > 1)
                    {
                        getClientlisttable obj = (getClientlisttable)this.leAccCode.SelectedItem;
                        SetClientcode(obj);
                        if (!(obj.RECORDNUMBER == navCrud.ActiveIndex))
                            navCrud.ActiveIndex = obj.RECORDNUMBER;
                    }
        }

        /// <summary>
        /// Main data load. Output criteria index 0 or DashBoard mode clears the product filter.
        /// Client modes filter by "code,branch;" with angle 1, scrip mode by scrip code with angle
        /// 3. Browse clears both filters, uses angle 2 and runs through the duplex progress
        /// service. Otherwise the query service is called directly and the address request rebuilds
        /// the report header.
        /// </summary>
        public void CallNetFinalDelivery()
        {
            if (!IsLoading)
            {                
                IsLoading = true;
            }
            // Only set when hosted by the dashboard; the grid is blanked so old rows don't show
            // while loading.
            if (UpdateTabIndicator != null)
            {
                this.gridUltimateStatusDel.ItemsSource = null;
                UpdateTabIndicator(Model.DashBoardForms.Delivery, PageStatus.Loading);                
            }
            _ClientFilter = string.Empty;
            _ScripFilter = string.Empty;
            if (cboOutputCriteria.SelectedIndex == 0 || FormType == FormTypeName.DashBoard)
            {
                objUltimateStatusDeliveryCriteria.OpCriteria = 1;
                objUltimateStatusDeliveryCriteria.ProductCode = string.Empty;
            }
            if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
            {
                _ClientFilter = objUltimateStatusDeliveryCriteria.OOWNCODE + "," + objUltimateStatusDeliveryCriteria.BrCode + ";";
                objUltimateStatusDeliveryCriteria.AngleSelection = 1;
            }
            else if (FormType == FormTypeName.Scrip)
            {
                _ScripFilter = objUltimateStatusDeliveryCriteria.OOWNCODE;
                objUltimateStatusDeliveryCriteria.AngleSelection = 3;
            }

            // Browse covers all accounts, so the filters set above are dropped.
            if (IsBrowseClick)
            {
                _ClientFilter = _ScripFilter = string.Empty;
                objUltimateStatusDeliveryCriteria.AngleSelection = 2;

                // The duplex service takes a string list: the method name first, then the
                // arguments in order. The date is formatted as dd/MMM/yyyy.
                string[] _Value = {"getNetFinalDelivery",
                objUltimateStatusDeliveryCriteria.AngleSelection.ToString(),
                objUltimateStatusDeliveryCriteria.FirmNumber,
                objUltimateStatusDeliveryCriteria.POADate.ToString("dd/MMM/yyyy"),
                objUltimateStatusDeliveryCriteria.OpCriteria.ToString(),
                _ClientFilter,
                _ScripFilter,
                objUltimateStatusDeliveryCriteria.CurrentFirm.ToString(),
                objUltimateStatusDeliveryCriteria.ProductCode.ToString(),
                objUltimateStatusDeliveryCriteria.Onlymismatch.ToString(),
                Convert.ToString(objUltimateStatusDeliveryCriteria.IsDashBoad)};

                _ReportProgressDuplexProxy = ServiceFactory.CreateReportProgressServiceClient();
                // The subscription is on a static ServiceFactory event. It is removed in the
                // progress handler once a file name or an error arrives.
                ServiceFactory.PdfGeneratedCountReceived += new ServiceFactory.PdfGeneratedCountRecd(ServiceFactory_PdfGeneratedCountReceived);
                _ReportProgressDuplexProxy.DuplexMethodCompleted += new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(_ReportProgressDuplexProxy_DuplexMethodCompleted);
                _ReportProgressDuplexProxy.DuplexMethodAsync(_Value.ToList());
            }
            else
            {
                this.gridUltimateStatusDel.ItemsSource = null;
                objqwery = ServiceFactory.CreateQuanevoDataClient();
                objqwery.getNetFinalDeliveryCompleted += new EventHandler<getNetFinalDeliveryCompletedEventArgs>(objqwery_getNetFinalDeliveryCompleted);

                objqwery.getNetFinalDeliveryAsync(
                objUltimateStatusDeliveryCriteria.AngleSelection,
                objUltimateStatusDeliveryCriteria.FirmNumber,
                objUltimateStatusDeliveryCriteria.POADate,
                objUltimateStatusDeliveryCriteria.OpCriteria,
                _ClientFilter,
                _ScripFilter,
                objUltimateStatusDeliveryCriteria.CurrentFirm,
                objUltimateStatusDeliveryCriteria.ProductCode,
                objUltimateStatusDeliveryCriteria.Onlymismatch,
                objUltimateStatusDeliveryCriteria.IsDashBoad);

                // Asks for the account address so the Excel and email header matches the loaded
                // data.
                if (!IsBrowseClick)
                    GetAccountAddress(gridUltimateStatusDel);
            }
        }

        /// <summary>
        /// Passes any transport error to DeCompressor.ErrorHandle; the result itself arrives
        /// through the progress event.
        /// </summary>
        private void _ReportProgressDuplexProxy_DuplexMethodCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error))
            {
            }

        }

        /// <summary>
        /// Progress callback for browse. Each message carries a serialised ReportStatus list. When
        /// the first entry names a file, loading stops, the handler detaches and the zipped file is
        /// requested. When it carries an error instead, loading stops, the handler detaches and the
        /// error is shown. Any other message only updates the loading text.
        /// </summary>
        private void ServiceFactory_PdfGeneratedCountReceived(object sender, ServiceFactory.PdfGeneratedCountReceivedEventArgs e)
        {
            this.LoadingText = "Updating In Process";
            var _ReportStatus = e.ReportStatusn;

            var ReportsDetails = (List<ReportStatus>)Serialization.Server.Deserialize(_ReportStatus.ClientDetails);

            if (ReportsDetails != null && ReportsDetails.Count > 0)
            {
                if (!string.IsNullOrWhiteSpace(ReportsDetails[0].FileName))
                {
                    this.IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= ServiceFactory_PdfGeneratedCountReceived;
                    _ReportDataProxy = ServiceFactory.CreateMyReportsClient();
                    _ReportDataProxy.FiletoClszipCompleted += new EventHandler<FenraTo.ReportDataProxy.FiletoClszipCompletedEventArgs>(_ReportDataProxy_FiletoClszipCompleted);
                    _ReportDataProxy.FiletoClszipAsync(ReportsDetails[0].FileName);
                }
                else if (!string.IsNullOrWhiteSpace(ReportsDetails[0].ErrorDescription))
                {
                    this.IsLoading = false;
                    ServiceFactory.PdfGeneratedCountReceived -= ServiceFactory_PdfGeneratedCountReceived;
                    MessageHelper.Show(ReportsDetails[0].ErrorDescription);
                }
            }
        }

        /// <summary>
        /// Unpacks the zipped browse result into UltimateStatusDeliveryEntity rows and shows them
        /// in the search box grid, added as a "Browse Window" tab. IsBrowseClick is reset only on
        /// success. Loading stops on every path.
        /// </summary>
        private void _ReportDataProxy_FiletoClszipCompleted(object sender, FenraTo.ReportDataProxy.FiletoClszipCompletedEventArgs e)
        {
            _ReportDataProxy.FiletoClszipCompleted -= _ReportDataProxy_FiletoClszipCompleted;
            List<clsZipFile> mContainer = new List<clsZipFile>();

            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<clsZipFile>>(e.Result, out mContainer, false))
                {
                    EnableButtons(true);
                    AddTabItem(this.mSearchBox.GridControl, string.Format("{0} - {1}", this.TitleHint, "Browse Window"));
                    this.mSearchBox.GridControl.ItemsSource = DeCompressor.DeSerializeLarge<UltimateStatusDeliveryEntity>(mContainer, true, string.Empty);
                    IsBrowseClick = false;
                    this.mSearchBox.GridControl.Focus();
                }
            IsLoading = false;
        }

        /// <summary>
        /// Builds the main grid columns from six pipe-separated lists matched by position: header,
        /// field name, visibility, width, data type and summary. ClientName mode adds ISIN Code, so
        /// its lists hold 50 entries; the other modes hold 49. Adding a column means adding one
        /// entry at the same position in all six.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                // Columns are cleared first, so the constructor can rebuild them without
                // duplicates.
                this.gridUltimateStatusDel.Columns.Clear();
                FieldHeader = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    FieldHeader += "Client Code|Client Name|Scrip Code|Mutual Scrip|Approved|Illiquid|";
                else if ((FormType == FormTypeName.ClientName) || (FormType == FormTypeName.DashBoard))
                    FieldHeader += "Client Code|Scrip Code|Scrip Name|Mutual Scrip|Approved|Illiquid|";
                if (FormType == FormTypeName.ClientName)
                {
                    FieldHeader += "ISIN Code|Opening Qty.|Purchases|Delivered|Sold Qty|Received|To Deliver|To Receive|";
                }
                else
                {
                    FieldHeader += "Opening Qty.|Purchases|Delivered|Sold Qty|Received|To Deliver|To Receive|";
                }
                FieldHeader += "Ben. Stock|Gross POA Qty|Free Gross POA Qty|POA Stock|Free POA Stock|Margin Qty|Net Stock|Market Rt.|Market Value|Net Factor Value|";
                FieldHeader += "Ben B. Value|Ben Value|Poa B. Value|Poa Value|Coll B. Value|";
                FieldHeader += "Coll Value|Val Factor|Before Stocks|Product Code|Max Pos Limit|Net Max Stocks|";
                FieldHeader += "Net Max Stocks B Value|Net Max Stocks Value|Net Stock B Value Margin|Net Stock Margin|Net Stock Value Margin|";
                FieldHeader += "Gross POA Value|Gross POA with H.Cut|Gross O/S Sales|Pending Payout|Free POA Value|Free POA BHC Value|Free Gross POA Value|Free Gross POA BHC Value|POA Qty|Gross POA Qty";
                // Field names must match properties of UltimateStatusDeliveryEntity. The
                // getNetFinalDelivery completion looks up the nProductCode column by name.
                FieldName = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    FieldName += "ClientCode|ClientName|ScripCode|MutualScrip|Approved|Illiquid|";
                else if ((FormType == FormTypeName.ClientName) || (FormType == FormTypeName.DashBoard))
                    FieldName += "ClientCode|ScripCode|ScripName|MutualScrip|Approved|Illiquid|";
                if (FormType == FormTypeName.ClientName)
                {
                    FieldName += "ISINCode|OpeningQty|PurchaseQty|PurchaseDeliverd|SoldQty|SalesDelivered|ToDeliver|ToReceive|";                    
                }
                else
                {
                    FieldName += "OpeningQty|PurchaseQty|PurchaseDeliverd|SoldQty|SalesDelivered|ToDeliver|ToReceive|";
                }
                FieldName += "BenStock|nGrossPoaqty|NGROSSFREEPOAQTY|PoaQty|NFREEPOAQTY|MarginQty|NetStock|MarketRate|NetStockBVal|NetStockVal|";
                FieldName += "BenBVal|BenVal|PoaBVal|PoaVal|CollBVal|";
                FieldName += "CollVal|ValFactor|nBeforeStocks|nProductCode|nMaxpositionlimit|nNetMaxStocks|nNetMaxStocksbValue|";
                FieldName += "nNetMaxStocksValue|nNetstockbvaluewithmargin|nNetstockswithmargin|nNetstockvaluewithmargin|";
                FieldName += "nGrossPoabValue|nGrossPoavalue|nGrossOssales|nPendingpayout|NFREEPOAVALUE|NFREEPOABVALUE|NGROSSFREEPOAVALUE|NGROSSFREEPOABVALUE|NPOAQTY|NGROSSPOAQTY";
                // Y shows a column and N hides it. Client and dashboard modes hide Client Code,
                // since one client is shown at a time.
                ColumnVisible = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    ColumnVisible += "Y|Y|N|N|N|N|";
                else if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
                    ColumnVisible += "N|Y|Y|N|N|N|";
                if (FormType == FormTypeName.ClientName)
                {
                    ColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|";
                }
                else
                {
                    ColumnVisible += "Y|Y|Y|Y|Y|Y|Y|";
                }
                ColumnVisible += "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|";
                ColumnVisible +=  "N|N|N|N|N|";
                ColumnVisible +=  "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                ColumnWidth = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    ColumnWidth += "80|150|80|80|80|80|";
                else if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
                    ColumnWidth += "80|80|150|80|80|80|";
                if (FormType == FormTypeName.ClientName)
                {
                    ColumnWidth += "100|100|100|100|100|100|100|100|";
                }
                else
                {
                    ColumnWidth += "100|100|100|100|100|100|100|";
                }
                ColumnWidth += "100|100|100|100|100|100|100|100|100|100|";
                ColumnWidth += "80|80|80|80|80|80|";
                ColumnWidth += "80|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

                // C marks text; N and N2 to N4 mark numeric columns, where the digit is passed
                // through as given.
                DataType = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    DataType += "C|C|C|C|C|C|";
                else if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
                    DataType += "C|C|C|C|C|C|";
                if (FormType == FormTypeName.ClientName)
                {
                    DataType += "C|N|N3|N3|N3|N3|N3|N3|";
                }
                else
                {
                    DataType += "N3|N3|N3|N3|N3|N3|N3|";
                }
                DataType += "N3|N3|N3|N3|N3|N3|N3|N3|N2|N2|";
                DataType += "N2|N3|N3|N3|N3|N3|";
                DataType += "N4|N|N3|N3|N3|N3|N3|N3|N3|N2|N2|N2|N2|N3|N3|N3|N3|N3|N3|N3";

                // Y adds a summary to that column.
                ColumnSummary = string.Empty;
                if (FormType == FormTypeName.Scrip)
                    ColumnSummary += "N|N|N|N|N|N|";
                else if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
                    ColumnSummary += "N|N|N|N|N|N|";
                if (FormType == FormTypeName.ClientName)
                {
                    ColumnSummary += "N|N|N|N|N|N|N|";
                }
                else
                {
                    ColumnSummary += "N|N|N|N|N|N|";
                }
                ColumnSummary += "N|N|N|N|N|N|N|N|N|Y|";
                ColumnSummary +=  "N|N|N|N|N|N|";
                ColumnSummary +=  "N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N|N|N|N|Y|Y";

                // A throwaway SearchBox does the generation and is disposed by the using block.
                using (generateCol = new SearchBox())
                {
                    generateCol.Generate(
                        this.FieldHeader, this.FieldName, this.ColumnVisible, this.ColumnWidth,
                        this.DataType, this.ColumnSummary, this.gridUltimateStatusDel, string.Empty, false, string.Empty);
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Sets the browse search box columns with parallel argument lists that must stay aligned
        /// by position. ClientName mode includes ISIN Code and uses report code 456; the other
        /// modes omit it and use 457.
        /// </summary>
        private void GridBrowseColumnGenerator()
        {
            try
            {                
                mSearchBox.SearchTitle = "Browse Span Margin Details";
                if (FormType == FormTypeName.ClientName)
                {
                    this.mSearchBox.SetFieldHeader("Client Code", "Client Name", "Scrip Code", "Scrip Name", "Mutual Scrip", "Approved", "Illiquid",
                    "ISIN Code", "Opening", "Purchases", "Delivered", "Sold Qty", "Received", "To Deliver", "To Receive", "Ben. Stock", "POA Stock", "Margin Qty", "Net Stock", "Market Rt.", "Market Value",
                    "Net Stock Val", "Ben B. Val", "Ben Val", "Poa B. Val", "Poa Val", "Coll B. Val", "Coll Val", "Val Factor",
                    "Net Stock B Balue Margin", "Net Stock Margin", "Net Stock Value Margin", "Terminal Code", "Branch Code", "Family Code", "Dealer Code",
                    "Teamleader Code", "Introducer Code", "Relationship Code", "Subfamily",
                    "Gross POA Qty", "Gross POA Value", "Gross POA with H.Cut", "Gross O/S Sales", "POA Qty", "Free POA Stock", "Free Gross POA Qty");
                    this.mSearchBox.SetFieldName("ClientCode", "ClientName", "ScripCode", "ScripName", "MutualScrip", "Approved", "Illiquid",
                    "ISINCode", "OpeningQty", "PurchaseQty", "PurchaseDeliverd", "SoldQty", "SalesDelivered", "ToDeliver", "ToReceive", "BenStock", "PoaQty", "MarginQty", "NetStock", "MarketRate", "NetStockBVal",
                    "NetStockVal", "BenBVal", "BenVal", "PoaBVal", "PoaVal", "CollBVal", "CollVal", "ValFactor", "nNetstockbvaluewithmargin", "nNetstockswithmargin",
                    "nNetstockvaluewithmargin", "CTERMCODE", "CBRANCHCODE", "CFAMILYCODE", "CDEALERCODE", "CTEAMLEADER", "CINTRODUCERCODE", "CRELATIONSHIPCODE", "CSUBFAMILY",
                    "nGrossPoaqty", "nGrossPoabValue", "nGrossPoavalue", "nGrossOssales", "NPOAQTY", "NFREEPOAQTY", "NGROSSFREEPOAQTY");
                    this.mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "N", "N", "N",
                    "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y",
                    "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N");
                    this.mSearchBox.SetColumnWidth("80", "150", "80", "150", "80", "80", "80",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100",
                    "80", "80", "80", "80", "80", "80", "80", "80",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100",
                    "100", "100", "100", "100", "100", "100", "100");
                    this.mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "N3",
                    "C", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N2", "N2", "N2",
                    "N3", "N3", "N3", "N3", "N3", "N3", "N4", "N4", "N3", "N3", "N3",
                    "C", "C", "C", "C", "C", "C", "C", "C",
                    "N2", "N2", "N2", "N2", "N2", "N2", "N2");
                    this.mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N");
                    mSearchBox.GridView.ReportCode = "456";
                }
                else
                {
                    this.mSearchBox.SetFieldHeader("Client Code", "Client Name", "Scrip Code", "Scrip Name", "Mutual Scrip", "Approved", "Illiquid",
                    "Opening", "Purchases", "Delivered", "Sold Qty", "Received", "To Deliver", "To Receive", "Ben. Stock", "POA Stock", "Margin Qty", "Net Stock", "Market Rt.", "Market Value", "Net Stock Val",
                    "Ben B. Val", "Ben Val", "Poa B. Val", "Poa Val", "Coll B. Val", "Coll Val", "Val Factor", "Net Stock B Balue Margin",
                    "Net Stock Margin", "Net Stock Value Margin", "Terminal Code", "Branch Code", "Family Code", "Dealer Code", "Teamleader Code",
                    "Introducer Code", "Relationship Code", "Subfamily",
                    "Gross POA Qty", "Gross POA Value", "Gross POA with H.Cut", "Gross O/S Sales", "POA Qty", "Free POA Stock", "Free Gross POA Qty");
                    this.mSearchBox.SetFieldName("ClientCode", "ClientName", "ScripCode", "ScripName", "MutualScrip", "Approved", "Illiquid",
                    "OpeningQty", "PurchaseQty", "PurchaseDeliverd", "SoldQty", "SalesDelivered", "ToDeliver", "ToReceive", "BenStock", "PoaQty", "MarginQty", "NetStock", "MarketRate", "NetStockBVal", "NetStockVal",
                    "BenBVal", "BenVal", "PoaBVal", "PoaVal", "CollBVal", "CollVal", "ValFactor", "nNetstockbvaluewithmargin",
                    "nNetstockswithmargin", "nNetstockvaluewithmargin", "CTERMCODE", "CBRANCHCODE", "CFAMILYCODE", "CDEALERCODE", "CTEAMLEADER",
                    "CINTRODUCERCODE", "CRELATIONSHIPCODE", "CSUBFAMILY",
                    "nGrossPoaqty", "nGrossPoabValue", "nGrossPoavalue", "nGrossOssales", "NPOAQTY", "NFREEPOAQTY", "NGROSSFREEPOAQTY");
                    this.mSearchBox.SetColumnVisible("Y", "Y", "Y", "Y", "N", "N", "N",
                    "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "Y", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N");
                    this.mSearchBox.SetColumnWidth("80", "150", "80", "150", "80", "80", "80",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "80",
                    "80", "80", "80", "80", "80", "80", "80",
                    "100", "100", "100", "100", "100", "100", "100", "100", "100", "100", "100",
                    "100", "100", "100", "100", "100", "100", "100");
                    this.mSearchBox.SetDataType("C", "C", "C", "C", "C", "C", "N3",
                    "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N3", "N2", "N2", "N2", "N3",
                    "N3", "N3", "N3", "N3", "N3", "N4", "N4", "N3", "N3", "N3",
                    "C", "C", "C", "C", "C", "C", "C", "C",
                    "N2", "N2", "N2", "N2", "N2", "N2", "N2");
                    this.mSearchBox.SetColumnSummary("N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "N", "Y", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N", "N", "N", "N",
                    "N", "N", "N", "N", "N", "N", "N");
                    mSearchBox.GridView.ReportCode = "457";
                }
            }
            catch (Exception ex)
            {
                MessageHelper.Show(ex.Message);
            }
        }

        /// <summary>
        /// Enter on a row toggles expansion for every row with the selected row's client code.
        /// Example: rows A, B, C with A expanded. Enter on A clears every flag, sets A, then clears
        /// it again because A was the last expanded, so A collapses. Enter on B expands B and
        /// focuses row 1. Nothing happens with no data or no selection.
        /// </summary>
        private void GridExpander()
        {
            int RowId = 0, CurrentPos = 0;
            
            // Code for Previously Selected Row Expansion and Collapse
            if (listNetFinalDel == null || gridUltimateStatusDel.SelectedItem == null)
                return;
            // Taken before the reset below, so a second Enter on the same client can collapse it.
            UltimateStatusDeliveryEntity LastSelected = listNetFinalDel.Where(x => x.GridExpand).Select(y => y).FirstOrDefault();
            // Setting all the Current expansion value into default
            listNetFinalDel.ForEach(y => y.GridExpand = false);

            // RowId is 1-based while it runs, so CurrentPos = RowId - 1 is the 0-based row handle
            // of the last matching row.
            listNetFinalDel.ForEach(x =>
            {
                RowId += 1;
                if (x.ClientCode.Trim() == ((UltimateStatusDeliveryEntity)gridUltimateStatusDel.SelectedItem).ClientCode.Trim())
                {
                    x.GridExpand = true;
                    if ((LastSelected != null) && LastSelected.ClientCode.Trim() == x.ClientCode.Trim())
                        x.GridExpand = false;
                    CurrentPos = RowId - 1;
                }
            });

            // Rebinding forces the grid to pick up the changed GridExpand flags.
            gridUltimateStatusDel.ItemsSource = null;
            gridUltimateStatusDel.ItemsSource = listNetFinalDel;
            gridUltimateStatusDel.View.FocusedRowHandle = CurrentPos;
        }

        /// <summary>
        /// Builds the pipe-separated report header used as the grid's custom header and email
        /// subject. Example for ClientName mode with account info: "Client Global Ultimate
        /// Delivery+Shares For F.Y.: {year}|Account Name : {name}|Account Code : {code}|POA Date :
        /// {dd/MM/yyyy} Firm Criteria : {firm}", then "| Add : {address}" when an address is given.
        /// </summary>
        private string ReportHeaderGeneration(string vAddress, bool ShowAccountInfo = true)
        {
            // Only ClientName mode sets the email client code; the other modes leave it empty.
            dgvUltimateStatusDel._EmailParameter = new Model.EmailParameter();
            if (FormType == FormTypeName.ClientName)
            {
                strReoprtHeader = string.Format("Client Global Ultimate Delivery+Shares For F.Y.: {0}|",
                CurrentCompany.FinancialYear);
                dgvUltimateStatusDel._EmailParameter.ClientCode = this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE;
            }
            else
                strReoprtHeader = string.Format("{0} Global Ultimate Delivery+Shares For F.Y.: {1}|",
                FormType == FormTypeName.DashBoard ? "Client" : "Scrip",
                CurrentCompany.FinancialYear);

            // DashBoard mode always takes the code from the text box; the other modes prefer the
            // criteria code and fall back to the text box when it is null.
            if (FormType == FormTypeName.DashBoard)
                strReoprtHeader += ShowAccountInfo ? string.Format("Account Name : {0}|Account Code : {1}|", this.objUltimateStatusDeliveryCriteria.FIBSACCT, this.ctxtAccCode.Text)
                    : string.Empty;
            else
                strReoprtHeader += ShowAccountInfo ? string.Format("Account Name : {0}|Account Code : {1}|",
                    this.objUltimateStatusDeliveryCriteria.FIBSACCT, this.objUltimateStatusDeliveryCriteria.OOWNCODE == null ? this.ctxtAccCode.Text : this.objUltimateStatusDeliveryCriteria.OOWNCODE)
                    : string.Empty;          

            strReoprtHeader += string.Format("POA Date : {0} Firm Criteria : {1}", this.objUltimateStatusDeliveryCriteria.POADate.ToString("dd/MM/yyyy"), this.objUltimateStatusDeliveryCriteria.FirmNumber);

            if(!string.IsNullOrWhiteSpace(vAddress))
                strReoprtHeader = strReoprtHeader + "| Add : " + vAddress;

            dgvUltimateStatusDel._EmailParameter.Subject = dgvUltimateStatusDel.CustomReportHeader = strReoprtHeader;

            return strReoprtHeader;
        }

        /// <summary>
        /// Closes every tab except the first (main) one. Child BaseControls are disposed and their
        /// content detached, except children whose type is named UltimateDeliveryStatus, which are
        /// removed without disposal.
        /// </summary>
        public void ClearZoomWindows()
        {
            if (TabControl.Items.Count > 1)
            {
                int count = TabControl.Items.Count;
                for (int i = 1; i < count; i++)
                {
                    DXTabItem tab = (DXTabItem)TabControl.Items[i];
                    if (tab != null)
                    {
                        var child = ((DXTabItem)TabControl.Items[i]).Content as BaseControl;
                        if (child != null)
                            if (child.GetType().Name != "UltimateDeliveryStatus")
                            {
                                child.Dispose();
                                tab.Content = null;
                            }
                    }
                }
                // Removes from the end toward index 1, so the indexes still to be removed stay
                // valid.
                for (int i = count - 1; i > 0; i--)
                {
                    TabControl.Items.RemoveAt(i);
                }
            }
        }
        #endregion

        #region Events

        /// <summary>
        /// F2 on a focused row opens a GlobalDeliveryShares zoom tab for its client (ClientName
        /// mode) or scrip (Scrip mode), sharing this screen's client list. Any exception is logged.
        /// </summary>
        private void Form_Keydown(object sender, KeyEventArgs e)
        {
            try
            {
                // Keys are ignored when there is no focused data row or the grid is empty.
                if ((dgvUltimateStatusDel.FocusedRowHandle >= 0) && (gridUltimateStatusDel.ItemsSource != null))
                {
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                    {
                        _Shift = true;
                    }

                    switch (e.Key)
                    {
                        case Key.F2:
                            {
                                obj = (UltimateStatusDeliveryEntity)gridUltimateStatusDel.SelectedItem;
                                _frmGlobal = null;
                                if (FormType == FormTypeName.ClientName)
                                {
                                    _frmGlobal = new GlobalDeliveryShares(FormTypeName.ClientName, "GlobalZoom");
                                    _frmGlobal.leAccCode.Text = obj.ClientCode;
                                    _frmGlobal.leAccCode.IsEnabled = true;
                                    _frmGlobal.leAccCode.ItemsSource = listClients;
                                    _frmGlobal.listClients = listClients;

                                    _frmGlobal.getUltimateDelivery(obj, listClients);

                                }
                                else if (FormType == FormTypeName.Scrip)
                                {
                                    _frmGlobal = new GlobalDeliveryShares(FormTypeName.Scrip, "GlobalZoom");
                                    _frmGlobal.leAccCode.Text = obj.ScripCode;
                                    _frmGlobal.leAccCode.IsEnabled = true;
                                    _frmGlobal.leAccCode.ItemsSource = listClients;
                                    _frmGlobal.listClients = listClients;
                                    _frmGlobal.getUltimateDelivery(obj, listClients);
                                }

                                // The tab title appends the FormType name, for example "Delivery +
                                // Shares -Scrip".
                                AddTabItem(_frmGlobal, string.Format("{0}", "Delivery + Shares -" + FormType));
                                break;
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
        /// Leaving the code box with text in Scrip or ClientName mode looks the code up through
        /// GetClientList, which still filters to the typed code until OK is pressed.
        /// </summary>
        private void ctxtAccCode_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                if ((FormType == FormTypeName.ClientName) || (FormType == FormTypeName.Scrip ))
                    if (!string.IsNullOrEmpty(this.ctxtAccCode.Text))
                    {                        
                        IsLoading = true;
                        GetClientList();                        
                    }                
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Confirmation shown once the email form reports OK.
        /// </summary>
        private void objSendMailForm_ClickedOK(object sender, BasicButtonArgs e)
        {
            MessageHelper.Show("E-Mail Sent Successfully.", "E-Mail Sent", this.leAccCode);
        }

        /// <summary>
        /// The pager passes the new record index, which SetControlAccCounter maps to a client.
        /// </summary>
        private void ActionControl_PagerIndexChanged(object sender, int e)
        {
            SetControlAccCounter(e);
        }

        private void leAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            CheckEnteredCode();
        }

        /// <summary>
        /// Rebuilds ProductCode as a comma list of the selected product codes. Example: codes 1 and
        /// 3 give "1,3," and the trailing comma is cut to "1,3". With no product selected it stays
        /// empty.
        /// </summary>
        private void cboProduct_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (this.cboProduct.SelectedItems == null) return;
            var _MySelections = this.cboProduct.SelectedItems;
            this.objUltimateStatusDeliveryCriteria.ProductCode = string.Empty;
            ProductMaster Obj;
            foreach (object _SelectedData in _MySelections)
            {
                Obj = (ProductMaster)_SelectedData;
                objUltimateStatusDeliveryCriteria.ProductCode += Obj.NPRODUCTCODE + ",";
            }
            if (!string.IsNullOrWhiteSpace(objUltimateStatusDeliveryCriteria.ProductCode))
                objUltimateStatusDeliveryCriteria.ProductCode = objUltimateStatusDeliveryCriteria.ProductCode.Substring(0, objUltimateStatusDeliveryCriteria.ProductCode.Length - 1);
        }

        /// <summary>
        /// Opens a zoom tab for a valid focused row. The row's branch code is overwritten with the
        /// criteria branch when one is set, so the zoom uses it. DashBoard and ClientName open the
        /// client zoom; Scrip opens the scrip zoom. All variants lock the zoom's criteria controls
        /// and disable its OK button, and ClientName also passes code, branch and the firm, output
        /// and product choices.
        /// </summary>
        private void dgvUltimateStatusDel_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            if (gridUltimateStatusDel.IsValidRowHandle(dgvUltimateStatusDel.FocusedRowHandle))
            {
                obj = (UltimateStatusDeliveryEntity)gridUltimateStatusDel.SelectedItem;
                if(!string.IsNullOrWhiteSpace(objUltimateStatusDeliveryCriteria.BrCode))
                    obj.CBRANCHCODE = objUltimateStatusDeliveryCriteria.BrCode;
                _frmGlobal = null;
                // DashBoard mode opens the client form, since the dashboard always shows a client.
                if (FormType == FormTypeName.DashBoard)
                {
                    _frmGlobal = new GlobalDeliveryShares(FormTypeName.ClientName, "GlobalZoom");
                    _frmGlobal.leAccCode.Text = obj.ClientCode;
                    _frmGlobal.txtAccName.Text = obj.ScripName;
                    _frmGlobal.leAccCode.IsEnabled = true;
                    _frmGlobal.leAccCode.ItemsSource = listClients;
                    _frmGlobal.listClients = listClients;
                    _frmGlobal.ctxtAccCode.Text = obj.ClientCode;
                    _frmGlobal.navCrudOK.EnableButton(ButtonType.Ok, false);
                    _frmGlobal.cboFirmCriteria.IsReadOnly = _frmGlobal.cboOutputCriteria.IsReadOnly = _frmGlobal.cboProduct.IsReadOnly = _frmGlobal.cboSortingq.IsReadOnly = _frmGlobal.ctxtAccCode.IsReadOnly = true;
                    _frmGlobal.ctxtAccCode.IsEnabled = false;
                    _frmGlobal.getUltimateDelivery(obj, listClients);

                }
                else if (FormType == FormTypeName.ClientName)
                {
                    _frmGlobal = new GlobalDeliveryShares(FormTypeName.ClientName, "GlobalZoom");
                    _frmGlobal.leAccCode.Text = obj.ClientCode;
                    _frmGlobal.objUltimateStatusDeliveryCriteria.OOWNCODE = obj.ClientCode;
                    _frmGlobal.objUltimateStatusDeliveryCriteria.BrCode = obj.CBRANCHCODE;
                    _frmGlobal.txtAccName.Text = obj.ScripName;
                    _frmGlobal.leAccCode.IsEnabled = true;
                    _frmGlobal.leAccCode.ItemsSource = listClients;
                    _frmGlobal.listClients = listClients;
                    _frmGlobal.ctxtAccCode.Text = obj.ClientCode;
                    _frmGlobal.navCrudOK.EnableButton(ButtonType.Ok, false);
                    _frmGlobal.cboFirmCriteria.IsReadOnly = _frmGlobal.cboOutputCriteria.IsReadOnly = _frmGlobal.cboProduct.IsReadOnly = _frmGlobal.cboSortingq.IsReadOnly = _frmGlobal.ctxtAccCode.IsReadOnly = true;
                    _frmGlobal.ctxtAccCode.IsEnabled = false;
                    // Zoom flag and copied combo values appear only in this branch, so only the
                    // ClientName zoom inherits firm, output and product choices.
                    _frmGlobal._ZoomFlag = true;
                    _frmGlobal.cboFirmCriteria.ItemsSource = listFirmDetails;
                    _frmGlobal.cboOutputCriteria.Text = this.cboOutputCriteria.Text;
                    _frmGlobal.cboProduct.Text = this.cboProduct.Text;
                    _frmGlobal.cboFirmCriteria.Text = this.cboFirmCriteria.Text;
                    _frmGlobal.getUltimateDelivery(obj, listClients);

                }
                else if (FormType == FormTypeName.Scrip)
                {
                    _frmGlobal = new GlobalDeliveryShares(FormTypeName.Scrip, "GlobalZoom");
                    _frmGlobal.leAccCode.Text = obj.ScripCode;
                    _frmGlobal.leAccCode.IsEnabled = true;
                    _frmGlobal.leAccCode.ItemsSource = listClients;
                    _frmGlobal.listClients = listClients;
                    _frmGlobal.ctxtAccCode.Text = obj.ScripCode;
                    _frmGlobal.navCrudOK.EnableButton(ButtonType.Ok, false);
                    _frmGlobal.cboFirmCriteria.IsReadOnly = _frmGlobal.cboOutputCriteria.IsReadOnly = _frmGlobal.cboProduct.IsReadOnly = _frmGlobal.cboSortingq.IsReadOnly = _frmGlobal.ctxtAccCode.IsReadOnly = true;
                    _frmGlobal.ctxtAccCode.IsEnabled = false;
                    _frmGlobal.getUltimateDelivery(obj, listClients);
                }
                // IsDashBoard is set from outside; it collapses the zoom's selection group.
                if ((_frmGlobal != null) && (IsDashBoard))
                    _frmGlobal.lytGrpSlct.IsCollapsed = true;
                AddTabItem(_frmGlobal, string.Format("{0}", "Delivery + Shares -" + FormType));
            }
        }

        /// <summary>
        /// Enter in the grid toggles row expansion through GridExpander.
        /// </summary>
        private void gridUltimateStatusDel_PreviewKeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Return)
                GridExpander();
        }

        #endregion

        #region Events Completed

        #region objqwery_getNetFinalDeliveryCompleted
        
        /// <summary>
        /// Main query reply. It always stops loading and tells the dashboard tab it is loaded. A
        /// successful non-empty result resets expansion flags, shows or hides the product code
        /// column, and binds the rows. A successful empty result clears the client and shows "No
        /// record found". A reply that fails to unpack leaves the grid unchanged.
        /// </summary>
        private void objqwery_getNetFinalDeliveryCompleted(object sender, getNetFinalDeliveryCompletedEventArgs e)
        {
            // Detaches through the field, which the next query replaces.
            objqwery.getNetFinalDeliveryCompleted -= objqwery_getNetFinalDeliveryCompleted;

            // The out parameter below replaces this empty list.
            listNetFinalDel = new List<UltimateStatusDeliveryEntity>();
            if (!IsBrowseClick)
            {
                gridUltimateStatusDel.ItemsSource = null;
            }
            this.IsLoading = false;
            if (UpdateTabIndicator != null)
                UpdateTabIndicator(Model.DashBoardForms.Delivery, PageStatus.Loaded);
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<UltimateStatusDeliveryEntity>>(e.Result, out listNetFinalDel, false))
                {
                    gridUltimateStatusDel.ItemsSource = null;
                    if (listNetFinalDel != null && listNetFinalDel.Count > 0)
                    {
                        listNetFinalDel.ForEach(x =>
                        {                            
                            x.GridExpand = false;
                        });
                        // With output criteria index 1 in client and dashboard modes, the product
                        // code column becomes visible at position 3; otherwise it is hidden.
                        if ((FormType == FormTypeName.ClientName) || (FormType == FormTypeName.DashBoard))
                        {
                            if (cboOutputCriteria.SelectedIndex == 1)
                            {
                                gridUltimateStatusDel.Columns["nProductCode"].Visible = true;
                                gridUltimateStatusDel.Columns["nProductCode"].VisibleIndex = 3;
                            }
                            else
                            {
                                gridUltimateStatusDel.Columns["nProductCode"].Visible = false;
                            }
                        }

                        gridUltimateStatusDel.ItemsSource = listNetFinalDel;
                    }
                    else
                    {
                        gridUltimateStatusDel.ItemsSource = null;
                        ClearClient();
                        MessageHelper.Show("No record found for selected criteria.", "No Record", this.cboFirmCriteria);
                    }
                }
        }

        #endregion objqwery_getNetFinalDeliveryCompleted

        #region objqwery_getNetFinalClientListCompleted
        
        /// <summary>
        /// Client-list reply. DashBoard mode goes straight to the print dialog or to the email
        /// export, chosen by the user state. Other modes: before OK, a "PrintClients" reply opens
        /// print and any other reply applies the first client found for the typed code and enables
        /// buttons. After OK, the list feeds the lookup and pager. An empty or failed reply
        /// disables buttons and clears the client.
        /// </summary>
        private void objqwery_getNetFinalClientListCompleted(object sender, getNetFinalClientListCompletedEventArgs e)
        {
            objqwery.getNetFinalClientListCompleted -= objqwery_getNetFinalClientListCompleted;

            listClients = new List<getClientlisttable>();
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
                if (DeCompressor.Execute<List<getClientlisttable>>(e.Result, out listClients, false))
                {                    
                    if (FormType == Model.FormTypeName.DashBoard)
                    {
                        // GetClientList sends no user state; Convert.ToString turns null into an
                        // empty string, so such replies take the email branch in DashBoard mode.
                        if (Convert.ToString(e.UserState) == "PrintClients")
                        {
                            objNotionalProfitLossClientFile = new NotionalProfitLoss.NotionalProfitLossClientFile(this);
                            ShowPrintWindow();
                        }
                        else
                        {
                            // The email flag is cleared before exporting, so the next print from
                            // the dashboard is a real print.
                            llEmailClicked = false;
                            this.IsLoading = true;
                            objReport = ServiceFactory.CreateMyReportsClient();
                            objReport.ExportUltimateRptCompleted += new EventHandler<ExportUltimateRptCompletedEventArgs>(objReport_ExportUltimateRptCompleted);
                            objReport.ExportUltimateRptAsync(objUltimateStatusDeliveryCriteria);
                        }
                    }
                    else
                    {
                        if (listClients.Count > 0)
                        {
                            if (!IsOkClick)
                            {
                                if ((FormType == FormTypeName.Scrip) || (FormType == Model.FormTypeName.ClientName))
                                {
                                    if (Convert.ToString(e.UserState) == "PrintClients")
                                    {
                                        objNotionalProfitLossClientFile = new NotionalProfitLoss.NotionalProfitLossClientFile(this);
                                        ShowPrintWindow();
                                    }
                                    else
                                    {
                                        // Only the first client is used here, since the request
                                        // was filtered to the typed code.
                                        this.txtAccName.Text = listClients[0].FIBSACCT;
                                        Obj = listClients[0];
                                        this.ctxtAccCode.Text = listClients[0].OOWNCODE;
                                        SetClientcode(Obj);
                                        navCrud.ActiveIndex = Obj.RECORDNUMBER;

                                        EnableButtons(true);
                                    }
                                }
                            }
                            else
                            {
                                // TotalCount sizes the pager; SetControlAccCounter matches pager
                                // indexes to RECORDNUMBER.
                                this.leAccCode.ItemsSource = listClients;
                                navCrud.TotalCount = listClients.Count;
                                EnableButtons(true);
                            }                            
                        }
                        else
                        {
                            EnableButtons(false);
                            this.gridUltimateStatusDel.ItemsSource = null;                            
                            ClearClient();
                            MessageHelper.Show("No record found for selected criteria.", "No Record", this.cboFirmCriteria);
                        }
                    }
                }
                else
                {
                    EnableButtons(false);
                    ClearClient();
                    MessageHelper.Show("No record found for selected criteria.", "No Record", this.cboFirmCriteria);
                }
        }

        #endregion objqwery_getNetFinalClientListCompleted

        #region objqwery_getGeneralUltimateStatusDetailsCompleted
        
        /// <summary>
        /// General details reply: a container whose entry 0 holds firms and entry 1 holds products.
        /// The current company's firm is selected, and the first product becomes both the selected
        /// product and the product filter. In DashBoard mode the firm index moves to each firm in
        /// lcFirmFilter that is found, so the last match in the filter wins. Errors are logged.
        /// </summary>
        private void objqwery_getGeneralUltimateStatusDetailsCompleted(object sender, getGeneralUltimateStatusDetailsCompletedEventArgs e)
        {
            // Detaches through the objqwery field, which may already hold a newer client.
            objqwery.getGeneralUltimateStatusDetailsCompleted -= objqwery_getGeneralUltimateStatusDetailsCompleted;

            try
            {
                mListContainer = null;
                listFirmDetails = new List<AllCompanies>();
                listProduct = new List<ProductMaster>();

                if (DeCompressor.ErrorHandle(e.Error))
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer, false))
                    {
                        this.cboFirmCriteria.ItemsSource = listFirmDetails = DeCompressor.Execute<List<AllCompanies>>(mListContainer[0].ListItem);
                        this.cboFirmCriteria.SelectedText = lcFirmFilter;
                        this.cboFirmCriteria.SelectedItem = listFirmDetails.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).First();                        

                        this.cboProduct.ItemsSource = listProduct = DeCompressor.Execute<List<ProductMaster>>(mListContainer[1].ListItem);
                        objUltimateStatusDeliveryCriteria.ProductCode = Convert.ToString(listProduct[0].NPRODUCTCODE);
                        this.cboProduct.SelectedItem = listProduct[0];

                        // Example: a filter of "2,5" with both firms listed leaves the combo on
                        // firm 5's index.
                        if (FormType == FormTypeName.DashBoard)
                        {
                            lcString = lcFirmFilter.Split(',');
                            for (int icount = 0; icount <= lcString.Length - 1; icount++)
                            {
                                for (int Jcount = 0; Jcount <= listFirmDetails.Count - 1; Jcount++)
                                {
                                    if (listFirmDetails[Jcount].Firmnumber.ToString() == lcString[icount])
                                    {
                                        this.cboFirmCriteria.SelectedIndex = Jcount;
                                    }
                                }
                            }                            
                        }
                        else
                        {
                            // Outside the dashboard the current firm is also added to the
                            // multi-selection, when found.
                            var fca = listFirmDetails.Where(p => p.Firmnumber.Equals(CurrentCompany.Firmnumber)).FirstOrDefault();
                            if (fca != null)
                                this.cboFirmCriteria.SelectedItems.Add(fca);
                        }
                    }
                mListContainer = null;
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion objqwery_getGeneralUltimateStatusDetailsCompleted

        #region objReport_ExportUltimateRptCompleted
        
        /// <summary>
        /// Export reply. When closing, it returns at once without detaching. Otherwise it builds an
        /// email with the returned file as attachment and a subject naming the client or scrip. It
        /// opens the send email dialog only when the current code is found in listClients, which
        /// supplies the addresses. With no match, no dialog appears.
        /// </summary>
        private void objReport_ExportUltimateRptCompleted(object sender, ExportUltimateRptCompletedEventArgs e)
        {
            if (isClosing) return;
            objReport.ExportUltimateRptCompleted -= objReport_ExportUltimateRptCompleted;

            try
            {
                this.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    EmailParameter Obj;
                    Obj = new EmailParameter();
                    Obj.AttachmentPath = e.Result;
                    if ((FormType == FormTypeName.ClientName) || (FormType == FormTypeName.DashBoard))
                        Obj.Subject = string.Format("ULTIMATE DELIVERY STATUS FOR CLIENT : {0} ", objUltimateStatusDeliveryCriteria.OOWNCODE);
                    else if (FormType == FormTypeName.Scrip)
                        Obj.Subject = string.Format("ULTIMATE DELIVERY STATUS FOR SCRIP : {0} ", objUltimateStatusDeliveryCriteria.OOWNCODE);

                    getClientlisttable Obj1 = null;

                    // Both codes are trimmed before comparing, so padded codes still match.
                    if(listClients != null && listClients.Count > 0 && objUltimateStatusDeliveryCriteria != null && objUltimateStatusDeliveryCriteria.OOWNCODE != null && !string.IsNullOrEmpty(objUltimateStatusDeliveryCriteria.OOWNCODE))
                    {
                        Obj1 = listClients.Where(p => p.OOWNCODE.Trim().Equals(objUltimateStatusDeliveryCriteria.OOWNCODE.Trim())).FirstOrDefault();
                    }

                    if (Obj1 != null)
                    {
                        // Empty address strings become null; a null address stays null.
                        Obj.ToAddress = Obj1.TOMailAddress != string.Empty ? Obj1.TOMailAddress : null;
                        Obj.CcAddress = Obj1.CCMailAddress != string.Empty ? Obj1.CCMailAddress : null;
                        Obj.BccAddress = Obj1.BCCMailAddress != string.Empty ? Obj1.BCCMailAddress : null;
                        Obj.Category = "ULTDEL";
                        Obj.ClientCode = Obj1.OOWNCODE;
                        Obj.ReportCode = "RPT-000007";
                        Obj.TransactionDate = objUltimateStatusDeliveryCriteria.POADate;

                        // The dialog window is passed to SendEmailOptions along with the
                        // parameters, and shown modally.
                        BaseDXWindow d = new BaseDXWindow()
                        {
                            VerticalAlignment = VerticalAlignment.Center,
                            HorizontalAlignment = HorizontalAlignment.Center,
                            Title = "Send Email",
                        };

                        SendEmailOptions _SendEmail = new SendEmailOptions(Obj, d);
                        d.Content = _SendEmail;
                        d.ShowDialog();
                    }
                    
                   
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion objReport_ExportUltimateRptCompleted

        #endregion

        #region IBaseControl Members

        /// <summary>
        /// Returns the tab title for the mode and renames the first tab to match. Client and
        /// dashboard share the client-wise title.
        /// </summary>
        public string GetTitle()
        {
            _Title = string.Empty;
            if (FormType == FormTypeName.ClientName || FormType == FormTypeName.DashBoard)
            {
                _Title = "Ultimate Delivery Status (Client Wise)";
                ((DXTabItem)TabControl.Items[0]).Header = "Ultimate Delivery Status (Client Wise) - Main Window";
            }
            if (FormType == FormTypeName.Scrip)
            {
                _Title = "Ultimate Delivery Status (Scrip Wise)";
                ((DXTabItem)TabControl.Items[0]).Header = "Ultimate Delivery Status (Scrip Wise) - Main Window";
            }
            return _Title;
        }

        /// <summary>
        /// The firm combo gets focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return this.cboFirmCriteria; }
        }

        /// <summary>
        /// Releases references and stops pending work: the three service clients are aborted, their
        /// Completed handlers detached, event handlers removed, and controls and lists nulled.
        /// Nothing on this screen may be used after this, since most actions dereference the
        /// criteria and controls set to null here.
        /// </summary>
        public void Dispose()
        {
            lcFirmFilter = null;
            lcClientCode = null;
            lcClientName = null;
            lcBrCode = null;
            listFirmDetails = null;
            listProduct = null;
            listClients = null;
            listNetFinalDel = null;
            objUltimateStatusDeliveryCriteria = null;
            objNotionalProfitLossClientFile = null;
            if(dxBillPrint != null)
            dxBillPrint = null;
            if (mSearchBox != null)
            {
                this.mSearchBox.GridControl.ItemsSource = null;
                mSearchBox = null;
            }
            IsBrowseClick = false;
            AccountName = null;
            AccountCode = null;

            IsOkClick = false;

            if (objqwery != null)
            {
                // Aborted before detaching, so in-flight replies stop coming back.
                objqwery.Abort();
                objqwery.getNetFinalDeliveryCompleted -= objqwery_getNetFinalDeliveryCompleted;
                objqwery.getNetFinalClientListCompleted -= objqwery_getNetFinalClientListCompleted;
                objqwery.getGeneralUltimateStatusDetailsCompleted -= objqwery_getGeneralUltimateStatusDetailsCompleted;
            }

            if (objReport != null)
            {
                objReport.Abort();
                objReport.ExportUltimateRptCompleted -= objReport_ExportUltimateRptCompleted;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }

            objqwery = null;
            objReport = null;

            _Shift = false;

            // These handlers are removed before the controls are nulled below, while the
            // references still exist.
            this.ctxtAccCode.LostFocus -= this.ctxtAccCode_LostFocus;
            leAccCode.SelectedIndexChanged -= leAccCode_SelectedIndexChanged;
            this.cboProduct.PopupClosed -= this.cboProduct_PopupClosed;
            this.dgvUltimateStatusDel.RowDoubleClick -= this.dgvUltimateStatusDel_RowDoubleClick;
            this.gridUltimateStatusDel.PreviewKeyDown -= this.gridUltimateStatusDel_PreviewKeyDown;

            // Navigator references go too, so the button delegates bound in ButtonFunk can no
            // longer be reached through this control.
            navCrud = null;
            navCrudOK = null;
            strReoprtHeader = null;
            strError = null;
            lcStr = null;
            _ClientFilter = null;
            _ScripFilter = null;
            MainString = null;
            _Error = null;
            FieldHeader = null;
            FieldName = null;
            ColumnVisible = null;
            ColumnWidth = null;
            DataType = null;
            ColumnSummary = null;
            generateCol = null;
            _Title = null;
            lstShortcutInfo = null;
            listPerCounter = null;
            mContainer = null;
            mListContainer = null;
            lcString = null;

            // Item sources are cleared before each control reference is dropped, so the controls
            // release the lists.
            this.cboOutputCriteria.ItemsSource = null;
            this.gridUltimateStatusDel.ItemsSource = null;
            this.gridUltimateStatusDel = null;
            this.dgvUltimateStatusDel = null;
            this.leAccCode.ItemsSource = null;
            if (_frmGlobal != null)
            {
                _frmGlobal.leAccCode.ItemsSource = null;
                _frmGlobal = null;
            }
            this.leAccCode = null;
            this.cboFirmCriteria.ItemsSource = null;
            this.cboProduct.ItemsSource = null;
            this.cboFirmCriteria = null;
            this.cboOutputCriteria = null;
            this.cboProduct = null;
            this.cboSelectionCriteria.ItemsSource = null;            
            this.cboSelectionCriteria = null;
            this.ctxtAccCode = null;
            this.dtPOA = null;
            this.labelAccCode = null;
            this.layoutGroup2 = null;
            this.layoutGroup4 = null;
            this.layoutGroup5 = null;
            this.layoutGroup6 = null;
            this.layoutItem6 = null;
            this.lcOperatorCriteria = null;
            this.lytCriteriaDetails = null;
            this.lytOkButton = null;
            SelCri = null;
            _OptionName = null;
            this.txtAccName = null;
            this.LayoutRoot = null;            
            this.DataContext = null;
            this.Content = null;
        }

        #endregion
    }
}
