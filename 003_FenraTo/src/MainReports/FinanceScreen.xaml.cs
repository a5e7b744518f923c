/*
 * A DevExpress WPF screen that shows financial statements of accounts, with filter panels, a
 * results grid, and toolbar actions for search, refresh, print, Excel export, email and optionally
 * WhatsApp. The first constructor builds the normal screen, and its option name picks the column
 * layout and extra actions. The second builds the zoomed view, which creates both filter objects
 * at once through DefaultTask. The two date editors copy edits into the grid filter once it
 * exists. CreateEmailWindow opens a modal mail dialog for one account, using addresses from the
 * loaded account list.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core.ConditionalFormatting;
using AppControls;
using DevExpress.Xpf.Docking;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Ribbon;
using FenraTo.Common;
using FenraTo.MainReportProxy;
using FenraTo.ReportDataProxy;
using System.Data;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Validation;
using Model;
using System.ServiceModel.Description;
using DevExpress.Xpf.Accordion;
using FenraTo.ReportProgressDuplexProxy;
using FenraTo.CustomControl;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Grid;
using tblld = Model.tblld;

namespace FenraTo.MainReports
{
    /// <summary>
    /// Interaction logic for FinanceScreen.xaml
    /// </summary>
    public partial class FinanceScreen : BaseControl, IBaseControl
    {
        #region Variables

        List<tblld> loSoftwareTyp = null;
        /// <summary>
        /// Created fresh in both constructors, so it is never null once construction ends.
        /// </summary>
        private ComboBoxEdit cboCriteriaType = null;
        private CheckEdit chkQueryFilter = null;

        Uploader objUploader = null;
        DownloadEngine DownloadEngine = null;

        /// <summary>
        /// Filter bound to layAccDetails. It stays null until DefaultTask builds it, which is why
        /// both date Validate handlers test for null before writing to it.
        /// </summary>
        public FinancialGridFilter objFilterOfGrid = null;
        /// <summary>
        /// Selection criteria bound to laygrpSelectionCriteria. DefaultTask replaces this object
        /// each time it runs, carrying over only the previous exchange name.
        /// </summary>
        public FinanceFilterCriteria objFilterCriteria = null;
        List<FinancialStatementEntity> _listFinanceStatement = null;

        public List<getExchangemaster> listExchange = null;
        List<ProductMaster> listProduct = null;
        List<GetBranchMaster> listBranch = null;
        List<GroupMaster> listGroup = null;
        List<GetFamilyMaster> listFamily = null;
        List<GetSubfamily> listSubFamily = null;
        List<GetIntroducerMaster> listIntroducer = null;
        List<GetDealerMaster> listDealer = null;
        List<FinancialCriteria> listFinancialCriteria = null;
        public List<FinancialSegments> listFinancialSegments = null;
        List<FinanceGridCriteria> listFinanceGridCriteria = null;
        List<AllCompanies> listFirmsWithoutCurrent = null;
        List<FinancialStatementTotals> listFinalTotals = null;
        List<FinancialSorting> listSorting = null;
        /// <summary>
        /// Read by CreateEmailWindow to find mail addresses. It must be filled before that call,
        /// since LINQ Where on a null list throws ArgumentNullException.
        /// </summary>
        List<getClientlisttable> _listAccounts = null;
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;

        protected internal List<AllCompanies> listFirms = null;
        List<EmailLogGrid> _EmailLogStatus = null;

        /// <summary>
        /// Set only by the zoom constructor, as a copy of the caller's list, so later changes to
        /// that list do not reach the combo box.
        /// </summary>
        List<GetSetupParameters> listFinyear = null;

        DuplexExportStatus DuplexExpStatus = new DuplexExportStatus();

        /// <summary>
        /// Dash Board
        /// </summary>
        public bool IsDashBoard = false;

        private LDSearchWindow frmSearch { get; set; }

        public bool IsLedgerTableUsed { get; set; }

        /// <summary>
        /// Set true only by the zoom constructor, before DefaultTask runs, so the grid filter it
        /// builds gets IgnoreStartDate = 1 instead of 0.
        /// </summary>
        bool lZoomDtls = false;
        bool lSearchDone = false;
        /// <summary>
        /// Read by ShortCutBind, so it must be assigned before ShortCutBind is called. The zoom
        /// constructor does so; the normal constructor leaves it false.
        /// </summary>
        bool isZoomWind = false;
        FinancePrint objFinPrint = null;
        bool lOkClicked = false;
        string tcClientCode = string.Empty;
        bool tlStockexchange = false;
        string OptionName = string.Empty;
        string lcOptType = string.Empty;
        AddonServiceClient mOptionHistory = null;
        int CboPos = 0;
        string lcDrColorIndicator = string.Empty;
        string lcCrColorIndicator = string.Empty;
        /// <summary>
        /// Set true by the WhatsApp button just before PrintClick, so that the print path can be
        /// reached with this flag raised.
        /// </summary>
        bool WhatsAppCall = false;

        #endregion

        #region Proxy

        int CurrentRecordNumber = 1;

        MainReportsServiceClient objMainReport = null;
        MyServiceClient objReport = null;
        ReportProgressServiceClient _ReportProgressDuplexProxy = null;

        
        #endregion

        #region Constructor
        /// <summary>
        /// OptionName is stored before ButtonFuncCall runs, because that method checks it to decide
        /// whether to add the WhatsApp action.
        /// </summary>
        public FinanceScreen(string OptionName)
        {
            InitializeComponent();

            this.OptionName = OptionName;

            cboCriteriaType = new ComboBoxEdit();

            // For the family-wise option, the client code and name columns are shown and placed at
            // positions 5 and 6, between exchange and description. Visible order runs 0 to 10, and
            // the grid's report code becomes "449".
            if(this.OptionName== "brFamilyWise380")
            {
                this.gccLIENTcODE.Visible = this.gcClientName.Visible= true;
                layAcCode.Label = "Family code";
                gcEntryDate.VisibleIndex = 0;
                gcSelectType.VisibleIndex = 1;
                gcBank.VisibleIndex = 2;
                gcCheque.VisibleIndex = 3;
                gcExch.VisibleIndex = 4;
                gccLIENTcODE.VisibleIndex = 5;
                gcClientName.VisibleIndex = 6;
                gcDesc.VisibleIndex = 7;
                gcDrAmt.VisibleIndex = 8;
                gcCrAmt.VisibleIndex = 9;
                gcFinalDrCr.VisibleIndex = 10;
                dgvFinancialStatement.ReportCode = "449";
            }
            // The same option string later makes ButtonFuncCall add the WhatsApp action, so this
            // layout and that button go together.
            if(this.OptionName== "brfinasip1903")
            {
                this.gcBranchCode.ShowInColumnChooser = true;
                this.lblIncldeDPBalance.Visibility = Visibility.Visible;
            }

            ShortCutBind();

            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOk;

            FillComboBox();
            ButtonFuncCall();
            EnableButtons(false);

            // IsLoading is raised only after combo boxes are filled and buttons are bound and
            // disabled.
            IsLoading = true;

            frmSearch = new LDSearchWindow();
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

            // Only the normal constructor attaches these handlers, so in the zoomed view the dates
            // are not copied into the filter this way. Those editors are collapsed there anyway.
            dtFrom.Validate +=new ValidateEventHandler(dtFrom_Validate);
            dtTo.Validate += new ValidateEventHandler(dtTo_Validate);
        }

        /// <summary>
        /// Acts only while the value is changing, copying the new date into EndDate before the edit
        /// is committed. The null check covers the normal screen, where DefaultTask has not yet
        /// built the filter.
        /// </summary>
        private void dtTo_Validate(object sender, ValidationEventArgs e)
        {
            if(e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
            {
                if(objFilterOfGrid!=null)
                {
                    this.objFilterOfGrid.EndDate = dtTo.DateTime;
                }
            }
        }

        /// <summary>
        /// Mirror of dtTo_Validate for StartDate: it writes only during EditValueChanging and only
        /// when the grid filter exists.
        /// </summary>
        private void dtFrom_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValueChanging)
            {
                if (objFilterOfGrid != null)
                {
                    this.objFilterOfGrid.StartDate = dtFrom.DateTime;
                }
            }
        }

        /// <summary>
        /// Zoom constructor. OptionName stays empty here, so no option-specific layout or WhatsApp
        /// button applies, and DefaultTask passes an empty OptionType.
        /// </summary>
        public FinanceScreen(bool ZoomCalled, List<GetSetupParameters> listfin = null)
        {
            InitializeComponent();

            cboCriteriaType = new ComboBoxEdit();
            
            isZoomWind = ZoomCalled;

            ShortCutBind();

            _CurrActionControl = navCrud;
            _CurrActionControl1 = navCrudOk;

            // A zoomed view skips FillComboBox and takes its financial years from listfin. A null
            // or empty listfin leaves cboFinyear without items.
            if(!ZoomCalled) FillComboBox();
            else
            {
                if(listfin!=null && listfin.Count()>0)
                {
                    listFinyear = new List<GetSetupParameters>(listfin);
                    cboFinyear.ItemsSource = listFinyear;
                }
            }

            EnableButtons(false);
            ButtonFuncCall();

            // Must come before DefaultTask, which turns this flag into IgnoreStartDate = 1.
            lZoomDtls = true;

            listFinanceGridCriteria = new FinanceGridCriteriaList();

            frmSearch = new LDSearchWindow();
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);

            DefaultTask();

            // The date range pickers are hidden in the zoomed view, leaving the range to the
            // defaults set by DefaultTask.
            lytDateFrom.Visibility = System.Windows.Visibility.Collapsed;
            lytDateTo.Visibility = System.Windows.Visibility.Collapsed;
        }

        /// <summary>
        /// The dashboard's statement of one account: built as the zoomed view, whose filters exist
        /// at once, and marked as a dashboard screen.
        /// </summary>
        public FinanceScreen(bool isFilterScreen) : this(isFilterScreen, null)
        {
            // Runs after the chained constructor has finished, so DefaultTask and the other setup
            // steps saw IsDashBoard as false. With false, the chained call takes the FillComboBox
            // branch, yet lZoomDtls is still set true.
            IsDashBoard = isFilterScreen;
        }

        /// <summary>
        /// Matches accounts on an exact A_C comparison and takes addresses from the first match
        /// only. With no match, the To, Cc and Bcc fields stay unset, while the subject, attachment
        /// and codes are still filled in.
        /// </summary>
        void CreateEmailWindow(string tcAccountCode, string tcAttachmentPath)
        {
            var _emailMaster = _listAccounts.Where(x => x.A_C == tcAccountCode).ToList();
            EmailParameter objEmailParameter = new EmailParameter();

            if (_emailMaster.Count > 0)
            {
                objEmailParameter.ToAddress = _emailMaster[0].TOMailAddress;
                objEmailParameter.CcAddress = _emailMaster[0].CCMailAddress;
                objEmailParameter.BccAddress = _emailMaster[0].BCCMailAddress;
            }

            objEmailParameter.AttachmentPath = tcAttachmentPath;
            // For account code ABC, the subject is "FINANCIAL STATEMENT FOR CLIENT ABC ",
            // including the trailing space.
            objEmailParameter.Subject = string.Format("FINANCIAL STATEMENT FOR CLIENT {0} ", tcAccountCode);
            objEmailParameter.Category = "LDGR";
            objEmailParameter.ClientCode = tcAccountCode;
            objEmailParameter.ReportCode = "RPT-000004";
            objEmailParameter.TransactionDate = this.dtFrom.DateTime;


            var win = new BaseDXWindow()
            {
                VerticalAlignment = System.Windows.VerticalAlignment.Center,
                HorizontalAlignment = System.Windows.HorizontalAlignment.Center,
                Title = "Send Email"
            };

            var c = new SendEmailOptions(objEmailParameter, win);

            win.Content = c;
            // Gives the dialog the email control's navigation bar as its action control, so its
            // buttons drive the dialog. ShowDialog then blocks until the window closes.
            win._CurrActionControl = c.navCrud;
            win.ShowDialog();
        }

        #endregion

        #region Events Zoom Call

        /// <summary>
        /// Rebuilds both filter objects from the current company's financial-year bounds and makes
        /// them the DataContexts of the two layout groups. The grid filter parses dates with
        /// DateTime.Parse under the current culture. The criteria object uses ParseExact, so a
        /// string not in exactly dd/MM/yyyy form throws FormatException there.
        /// </summary>
        private void DefaultTask()
        {
            int lnIgnoreStartDate = 0;

            if (lZoomDtls)
            {
                lnIgnoreStartDate = 1;
            }

            this.objFilterOfGrid = new FinancialGridFilter()
            {
                strBackEnd = "Oracle",
                strDbFalias = string.Empty,
                strSub = string.Empty,
                IgnoreStartDate = lnIgnoreStartDate,
                SortingBy = "FIBSACCT",
                OptionType = OptionName,
                StartDate = DateTime.Parse(CurrentCompany.FinStartdate),
                EndDate = DateTime.Parse(CurrentCompany.FinEnddate)
            };

            layAccDetails.DataContext = this.objFilterOfGrid;

            string tcExchangeName = string.Empty;
            int tnEntireExchange = 0;

            // Captures the previous criteria before they are replaced, so that a chosen exchange
            // name survives a rebuild. On the first run these values stay empty and 0.
            if (this.objFilterCriteria != null)
            {
                tcExchangeName = this.objFilterCriteria.ExchangeName;
                tnEntireExchange = this.objFilterCriteria.EntireExchange;
            }

            this.objFilterCriteria = new FinanceFilterCriteria()
            {
                AngleSelectionClient = 1,
                EntireBranch = 1,
                EntireExchange = 1,
                GroupSelection = 0,
                ProductSelection = 0,
                SegmentName = "All Segment",
                OperationName = string.Empty,
                QueryFilterCriteria = 1,
                Criteria = string.Empty,
                StartCode = string.Empty,
                EndCode = string.Empty,
                SortingBy = "FIBSACCT",
                StartDate = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB")),
                EndDate = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"))
            };
            laygrpSelectionCriteria.DataContext = this.objFilterCriteria;

            // A null, empty or whitespace-only exchange name becomes string.Empty rather than
            // being kept.
            this.objFilterCriteria.ExchangeName = !string.IsNullOrWhiteSpace(tcExchangeName) ? tcExchangeName : string.Empty;

            // Runs last, after both filter objects exist and are bound.
            GridColumnGenerator();

        }

        #endregion

        #region Events

        /// <summary>
        /// Each delegate runs its action and then returns true. The WhatsApp entry depends on
        /// OptionName, so this method must run after OptionName is set.
        /// </summary>
        void ButtonFuncCall()
        {
            // Bind Buttons
            navCrud.SearchFunc = () => { SearchClick(); return true; };
            navCrud.RefreshFunc = () => { RefreshClick(); return true; };
            navCrud.PrintFunc = () => { PrintClick(); return true; };
            navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
            navCrud.SendMailFunc = () => { EmailClick(); return true; };
            navCrudOk.OkFunc = () => { OKClick(); return true; };
            navCrud.InfoFunc = () => { InfoClick(); return true; };

            if (this.OptionName == "brfinasip1903")
            {
                navCrud.ShowWhatsApp = true;
                navCrud.WhatsAppFunc = () => { WhatsAppCall = true;PrintClick();return true; };
            }
        }

        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// The normal view lists 11 shortcut entries: refresh, search, OK and the four
        /// record-navigation keys, followed by the four shared entries. The zoomed view lists only
        /// the four shared ones: Excel, Print, Send Email and Zoom.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> loList = new List<tbllds>();

            if (!isZoomWind)
            {
                loList.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
                loList.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + C", STr3 = "Search Data" });
                loList.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
                loList.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
                loList.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
                loList.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
                loList.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            }

            loList.Add(new tbllds() { STr1 = "Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            loList.Add(new tbllds() { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Option" });
            loList.Add(new tbllds() { STr1 = "Send Email", STr2 = "Alt + A", STr3 = "Send Email" });
            loList.Add(new tbllds() { STr1 = "Zoom Option", STr2 = "F9", STr3 = "Double Click to Zoom" });

            ShortcutKeyInfo.FillGrid(loList, true);
        }

        #endregion

    }
}
