/*
 * Builds one criteria-and-results screen whose layout, grid columns, service calls and result
 * handling all switch on the option name given to the constructor. LoadData lays out the controls
 * and requests lookup lists, and the fill handler loads the combos from fixed positions in the
 * returned container list. Refresh packs the criteria into a BenCharParam (a dealerranking for
 * brperadd22948) and then either raises BeneChrgAutoScheduler or calls the report service. The
 * report service's handler fills the grids by container index and may open a Jv Import tab or
 * offer zip files. Export, print and Excel read state that Refresh leaves in fields such as
 * CsvFileName, ListFileName and _lstSpanLate.
 */
using AppControls;
using FenraTo.AddonProxy;
using FenraTo.DayToDayProxy;
using FenraTo.Import;
using FenraTo.LDErrorWriter;
using FenraTo.ReportDataProxy;
using FenraTo.SystemSupportProxy;
using Microsoft.VisualBasic;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Editors.Validation;
using System.IO;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Editors;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Controls.Primitives;
using DevExpress.Xpf.LayoutControl;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Docking;
using System.ServiceModel;
using DevExpress.Xpf.Controls;
using FenraTo.Common;

namespace FenraTo.DayToDay.HoldingTransactionCharges
{
    public partial class BeneficaryCharges : BaseControl, IBaseControl
    {
        #region " Calling Global Events "

        /// <summary>
        /// Raised by Refresh only for the brBenChgScheduler option, in place of the report service
        /// call. The built BenCharParam is passed as the sender argument with an empty EventArgs,
        /// so a subscriber reads the criteria by casting sender. Dispose sets this event to null,
        /// which drops every subscriber at once.
        /// </summary>
        public event EventHandler BeneChrgAutoScheduler;
        #endregion
        #region "Fields"

        private CheckEdit chkRange;
        private CheckEdit chkUDS;
        private CheckEdit chkEntireAccounts;
        /// <summary>
        /// Narration row last picked in cboNarration. fnNarrationClosed replaces it with the
        /// current selection and copies its four trimmed lines into txtNarration1 to txtNarration4.
        /// </summary>
        private Model.getNarrationmaster LDcboNarration = new Model.getNarrationmaster();
        /// <summary>
        /// Rows from the last HoldingTra1629 Refresh. ExportClick refuses to open the export dialog
        /// while this list is empty, and LoadClientList points dpTempChargesoffSetDetails back at
        /// it after each filter.
        /// </summary>
        private List<dpChargesOffSet> dpChargesoffSetDetails = new List<dpChargesOffSet>();
        /// <summary>
        /// Working list for the client range/UDS picker. ExportClick and LoadClientList assign it
        /// the same list object as dpChargesoffSetDetails rather than a copy, so NSelect ticks made
        /// through it also show up in the rows of the main list.
        /// </summary>
        private List<dpChargesOffSet> dpTempChargesoffSetDetails = new List<dpChargesOffSet>();
        /// <summary>
        /// Options object that the print dialog's OK event passes as its sender. It is read again
        /// later by the upload-completed handler (IsCompanyEntire) and the span late PDF handler
        /// (cFileName), so it must stay set until those replies arrive.
        /// </summary>
        private Model.PrintOptionsSC _PrintOptionsSC = new Model.PrintOptionsSC();
        /// <summary>
        /// Parameter object for the brperadd22948 Refresh. The same instance is reused, and every
        /// field the request needs is overwritten on each click.
        /// </summary>
        private dealerranking vparam = new dealerranking();
        /// <summary>
        /// Addon client that is recreated for each option-history log call and for the dealer-rank
        /// request. Dispose aborts only the instance that was assigned last.
        /// </summary>
        private AddonProxy.AddonServiceClient mOptionHistory = null;
        private string ExchDetail = string.Empty;
        private string OptionValue = string.Empty;
        /// <summary>
        /// Settlement filter text built by getExchBookType and sent as tcDematfilter. It stays null
        /// until getExchBookType runs. The fill handler calls getExchBookType for HoldingTra1629,
        /// brBenChgScheduler and GeneralDed2662, and closing the lookup popup calls it again.
        /// </summary>
        private string tcTempSettlement = null;
        /// <summary>
        /// Out values written by Helper.ExchBook in getExchBookType. They are reset to empty before
        /// each call.
        /// </summary>
        private string tcExchangecode = string.Empty;
        private string tcBooktypecode = string.Empty;
        private string tcGroupCode = string.Empty;
        private string tcDerivString = string.Empty;
        private FenraTo.Import.PaymentImport pymentImport = null;
        /// <summary>
        /// Both-side code (the Str1 of the cboBothSide item) read when OK is pressed in the export
        /// dialog and sent with the PDF request.
        /// </summary>
        private string cBothSide = string.Empty;
        /// <summary>
        /// CSV name that comes either from the second constructor or from the Refresh result. The
        /// Excel click will only request the CSV when this is not empty, and the brperadd22948
        /// Refresh sends it as passCSVFile.
        /// </summary>
        private string CsvFileName = string.Empty;
        /// <summary>
        /// Zip name returned by a HoldingTra1629 Refresh. The export dialog's OK handler uses an
        /// empty value as the sign that Refresh has not run yet.
        /// </summary>
        private string ListFileName = string.Empty;
        /// <summary>
        /// Option code that decides layout, lookups, Refresh parameters, result unpacking and which
        /// toolbar actions apply. It must be set before LoadData runs.
        /// </summary>
        private string OptionName = string.Empty;
        private string lcFilter = string.Empty;
        /// <summary>
        /// Comma-separated client codes taken from the dialog's UDS text box when OK is pressed.
        /// </summary>
        private string ListCode = string.Empty;
        /// <summary>
        /// Selection mode sent with the PDF request: "Range", "UDS", or empty when the dialog's
        /// entire-client option is chosen. The PDF completion handler resets it to empty.
        /// </summary>
        private string RangeName = string.Empty;
        /// <summary>
        /// Tells the client picker which field it is filling: "ClientFrom", "ClientTo" or "UDS". It
        /// is set from the string form of the UDS click event's sender, and an empty string maps to
        /// "ClientFrom".
        /// </summary>
        private string OptionCalledFor = string.Empty;
        private bool lbfirsdef = false;
        /// <summary>
        /// Container list from the dealer-rank reply. Position 0 holds regofsec rows and position 1
        /// holds the JV rows that open the Jv Import tab.
        /// </summary>
        private List<ListContainer> mList = new List<ListContainer>();
        /// <summary>
        /// These three flags become true when the matching charge box holds anything other than "0"
        /// or "0.00". Both Refresh and the export OK handler recompute them, and they travel to the
        /// server in the arg string or the PDF request.
        /// </summary>
        private bool bBenToPool = false;
        private bool bOffMkt = false;
        private bool bIntSettle = false;
        private bool IsRangeFromSelected { get; set; }


        /// <summary>
        /// Client picker for the export dialog's range and UDS fields. It is replaced by a new
        /// window on each UDS click.
        /// </summary>
        private AppControls.LDSearchWindow frmSearch = new AppControls.LDSearchWindow();
        /// <summary>
        /// Host window for the print/export option dialog. dxWindow_Closed sets it back to null.
        /// </summary>
        private AppControls.BaseDXWindow dxWindow = null;
        /// <summary>
        /// Option dialog shared by PrintClick and ExportClick. Its OK event is routed to
        /// BenChargBillPrintOption_OkClickEvent in both cases.
        /// </summary>
        private BillPrintOption BenChargBillPrintOption = null;
        /// <summary>
        /// DayToDay client used for the lookup fill and for book-type requests. cboExch_LostFocus
        /// replaces it, and Dispose sets it to null so that a late fill reply returns early.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Report-service client that is recreated for Refresh, CSV and PDF calls. Each completion
        /// handler removes itself from the instance this field holds at that moment.
        /// </summary>
        private ReportDataProxy.MyServiceClient _loWebSrv = null;
        private SystemSupportServiceClient mClient = null;
        private DownloadEngine DwnldEng = null;
        private Uploader objUploader = null;
        /// <summary>
        /// Account search window that fills the four GST offset account boxes (ctxtGCST, ctxtSGST,
        /// ctxtIGST, ctxtUGST).
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Accounts from the getClientList reply. The account search's radio buttons filter this
        /// list by code prefix.
        /// </summary>
        private List<getClientlisttable> listClient = null;
        private SearchBox grdColumnGenerate = null;
        /// <summary>
        /// Taken from the UserState of the client-list reply. mSearchBox_SearchDone compares it
        /// with the four GST text box names to decide which box receives the picked account code.
        /// </summary>
        private string tcClientCode = string.Empty;
        /// <summary>
        /// Rows shown for GeneralDed2662 and GeneralDed2719 after Refresh.
        /// </summary>
        private List<ModTurnOverFinal> dpModTurnOverFinal = null;
        /// <summary>
        /// Span late pay-in rows from the PersonalAd2676 Refresh. PrintClick needs this list to be
        /// non-empty, and the OK handler compresses and uploads it.
        /// </summary>
        private List<modSpanLatePayinCharges> _lstSpanLate = null;
        /// <summary>
        /// Running application, read for Current_Url when CheckRole points the addon client at its
        /// endpoint.
        /// </summary>
        App app = (App)Application.Current;
        /// <summary>
        /// Addon client created on the first CheckRole call and kept for later calls. Dispose
        /// aborts it and sets it to null.
        /// </summary>
        private AddonServiceClient _AddonProxy = null;


        #endregion
        #region "CONSTRUCTOR"
        /// <summary>
        /// Defaults to the moment the screen is built. The second constructor overrides it, and the
        /// brperadd22948 layout copies it into the entry date.
        /// </summary>
        System.DateTime Enddate = System.DateTime.Now;
        /// <summary>
        /// The order of calls matters: OptionName is stored before ShortCutBind and LoadData
        /// because both read it. LoadData lays out the controls and starts the lookup fill, and
        /// CRUDLoaded then wires the toolbar functions. Only HoldingTra1629 asks the server for
        /// role details.
        /// </summary>
        public BeneficaryCharges(string pOptionType)
        {
            InitializeComponent();

            _CurrActionControl = Crud;
            this.AllowMultipleInstance = false;
            OptionName = pOptionType;

            RolesFlipInitalized();

            // LoadData returns at once; the combos stay empty until the fill reply arrives, and
            // that reply clears IsLoading.
            LoadData();
            CRUDLoaded();
            // DockItemCollapsed disables the toolbar actions; Dispose detaches this handler.
            DockLayout.DockItemCollapsed += new DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler(DockLayout_DockItemCollapsed);
            leExchBookType.PopupOpened += new RoutedEventHandler(leExchBookType_PopupOpened);

            /***** Check Roles***********************************/
            if (OptionName == "HoldingTra1629") CheckRole();
        }

        /// <summary>
        /// Entry point that presets an end date and a CSV file name. Unlike the other constructor,
        /// it sets IsLoading before LoadData and does not attach the PopupOpened handler or run
        /// CheckRole.
        /// </summary>
        public BeneficaryCharges(string pOptionType, string FileName, DateTime tdEnddate)
        {
            InitializeComponent();
            _CurrActionControl = Crud;
            this.AllowMultipleInstance = false;
            OptionName = pOptionType;
            // Set before LoadData so that the brperadd22948 layout in fnEnableDisable copies this
            // date, not the current time, into dtEntryDt.
            Enddate = tdEnddate;

            RolesFlipInitalized();

            // Created here ahead of LoadData. fnEnableDisable also creates one for the options
            // that use the account search, replacing this instance.
            grdColumnGenerate = new SearchBox();
            this.IsLoading = true;
            LoadData();

            // Presetting the CSV name lets the Excel click request the CSV file without a Refresh
            // first.
            CsvFileName = FileName;
            CRUDLoaded();
            DockLayout.DockItemCollapsed += new DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler(DockLayout_DockItemCollapsed);
        }

        #region "ShortcutKeys"
        /// <summary>
        /// Currently it only binds the shortcut list; it is called from both constructors before
        /// the layout is built.
        /// </summary>
        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }


        /// <summary>
        /// Fills the shortcut help grid with three rows of name, key and description. STr4 on the
        /// Export row is "DPCHARGES" for HoldingTra1629, which is the same code CheckRole sends,
        /// and empty for every other option.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> pList = new List<AppControls.tbllds>();
            pList.Add(new AppControls.tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            pList.Add(new AppControls.tbllds() { STr1 = "Excel", STr2 = "Alt + Q", STr3 = "Export to Excel" });
            pList.Add(new AppControls.tbllds() { STr1 = "Export", STr2 = "Alt + T", STr3 = "Export Data", STr4 = OptionName == "HoldingTra1629" ? "DPCHARGES" : "" });

            ShortcutKeyInfo.FillGrid(pList, true);
        }
        #endregion
        /// <summary>
        /// The client is created and pointed at app.Current_Url only on the first call. Later calls
        /// reuse it, and the role reply decides whether the SendSms button is enabled.
        /// </summary>
        private void CheckRole()
        {
            if (_AddonProxy == null)
            {
                _AddonProxy = ServiceFactory.CreateAddonServiceClient();
                EndpointAddress ep = new EndpointAddress(app.Current_Url);
                _AddonProxy.Endpoint.Address = ep;
            }
            // The handler is attached on every call and removes itself in the completion handler,
            // so repeated calls do not stack it.
            _AddonProxy.GetRolesDetailsCompleted += new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            _AddonProxy.GetRolesDetailsAsync(OptionName == "HoldingTra1629" ? "DPCHARGES" : "", string.Empty, string.Empty);
        }

        /// <summary>
        /// An error is shown to the user. Otherwise the first element of the reply is converted to
        /// bool and enables or disables SendSms. A null or empty reply leaves the button as it was.
        /// </summary>
        void _AddonProxy_GetRolesDetailsCompleted(object sender, GetRolesDetailsCompletedEventArgs e)
        {
            _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
            if (e.Error != null)
                MessageHelper.Show(e.Error);
            else if (e.Result != null && e.Result.Count > 0)
                Crud.EnableButton(ButtonType.SendSms, Convert.ToBoolean(e.Result[0]));
        }
        #endregion

        #region "Methods"

        /// <summary>
        /// The layout is applied before the fill request is sent, so the controls are already
        /// shaped for the option when the lookup lists arrive.
        /// </summary>
        private void LoadData()
        {
            base.IsLoading = true;
            fnEnableDisable();

            //Getting Data from Database
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            // Subscribed before the call; the completion handler removes this subscription.
            loWebSrv.FillBeneficaryChargesCompleted += new EventHandler<FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs>(loWebSrv_FillBeneficaryChargesCompleted);
            loWebSrv.FillBeneficaryChargesAsync(OptionName);

        }
        /// <summary>
        /// Each toolbar function runs the matching screen action and returns true to the toolbar.
        /// </summary>
        private void CRUDLoaded()
        {
            Crud.RefreshFunc = () =>
            {
                btnBasic_RefreshClick(null, null);
                return true;
            };
            Crud.ExportFunc = () =>
            {
                ExportClick();
                return true;
            };
            Crud.ExportToExcelFunc = () =>
            {
                btnBasic_ExcelClick(null, null);
                return true;
            };

            Crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };

            Crud.PrintFunc = () => 
            {   
                PrintClick();
                return true;
            };
        }

        /// <summary>
        /// Only a PersonalAd2676 Refresh fills _lstSpanLate, so for other options this shows the
        /// Refresh message. The dialog is set up for PDF output of the span late pay-in data.
        /// </summary>
        private void PrintClick()
        {
            if (_lstSpanLate != null && _lstSpanLate.Count > 0)
            {
                // Logs the print click to option history. The reply is not awaited.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.OptionHistoryAsync("PersonalAddonII", "Personal Addon II - Span Late Payin Charges - Print Click", 2676);

                BenChargBillPrintOption = new BillPrintOption(" ");
                // The output list is narrowed when the dialog loads, keeping only the ExportToPDF
                // entry from the dialog's ComboFill resource.
                BenChargBillPrintOption.Loaded += (Src, ex) =>
                {
                    BenChargBillPrintOption.ccboOutput.ItemsSource = (from Y in ((BenChargBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC as IEnumerable<Model.ComboBoxData>) where Y.CValueMember == PrintOutputSC.ExportToPDF.ToString() select Y).ToList();
                };
                // OK leads to BenChargBillPrintOption_OkClickEvent, whose PersonalAd2676 branch
                // uploads _lstSpanLate.
                BenChargBillPrintOption.OkClickEvent += new EventHandler(BenChargBillPrintOption_OkClickEvent);
                dxWindow = new BaseDXWindow()
                {
                    AnimationType = WindowAnimationType.ScaleDown,
                    Title = "Span Late Payin Charges Print",
                    Content = BenChargBillPrintOption,
                };
                // Closing the window clears dxWindow, so later code sees no open dialog.
                dxWindow.Closed += new EventHandler(dxWindow_Closed);
                BenChargBillPrintOption.ccboOutput.SelectedIndex = 0;
                BenChargBillPrintOption.ctxtFilename.Text = "SPANLATEPAY";

                // This is the same field layout as ExportClick, except that lytGrpClient is
                // collapsed here and the file name box is left at its default read-only state.
                BenChargBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.chkEntComp.IsChecked = false;
                BenChargBillPrintOption.lytPDFZIP.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytNoofCopies.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                BenChargBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytItemEntAcc.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.cboBrokA.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.cboBrokB.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.layoutItem12.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytClientRange.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytClientUds.Visibility = Visibility.Visible;
                BenChargBillPrintOption.ctxtUdsSel.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytAccountFrom.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytAccountTo.Visibility = Visibility.Visible;
                BenChargBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
                BenChargBillPrintOption.ctxtFilename.IsEnabled = true;
                BenChargBillPrintOption.ccboOutput.Focus();
                dxWindow.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Please Click on Refresh. To Download the Data");
            }
        }

        /// <summary>
        /// Sets all four dates to today and gives each a minimum date. It then applies the layout
        /// for the option: controls are hidden or relabelled, grid columns are built, and for some
        /// options the account search is wired. Options without a branch keep the default layout.
        /// </summary>
        private void fnEnableDisable()
        {
            dtEntryDt.EditValue = DateTime.Today;
            dtMktRateDt.EditValue = DateTime.Today;
            dtStartDt.EditValue = DateTime.Today;
            dtToDate.EditValue = DateTime.Today;
            // Entry and market-rate dates may not precede the company's FinStartdate, while the
            // start and to dates may not precede the company's Startdate.
            dtEntryDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            dtMktRateDt.MinValue = Convert.ToDateTime(CurrentCompany.FinStartdate);
            dtStartDt.MinValue = Convert.ToDateTime(CurrentCompany.Startdate);
            dtToDate.MinValue = Convert.ToDateTime(CurrentCompany.Startdate);

            // PersonalAd2185 shows cboBrokSetOff in place of cbopScripOnce. It relabels the
            // per-scrip and credit-account items as the brokerage and service-tax set-off
            // accounts, and Refresh reads cboBrokSetOff.Text as tcBroksetoffacc.
            if (OptionName == "PersonalAd2185")
            {
                pDpChg.Caption = "TurnOver Reversal Brokerage Criteria";
                lytMktRate.Visibility = Visibility.Collapsed;
                lytBothSideChAmt.Visibility = Visibility.Collapsed;
                GrpSettlementChgs.Visibility = Visibility.Collapsed;
                cbopScripOnce.Visibility = Visibility.Collapsed;
                cboBrokSetOff.Visibility = Visibility.Visible;
                lytPerScripOnce.Label = "Brokerage Set Off A/c";
                lytCrAcc.Label = "ServiceTax Set Off A/c";
                tbDpChargeI.Header = "Turnover Brokerage";
                leExchBookType.IsReadOnly = false;
                // Builds the turnover columns on grDpChargesI; grDpChargesII stays without columns
                // because its tab is hidden below.
                GridColumnGenerator("TurnOverChg");

                tbDpChargeII.Visibility = Visibility.Collapsed;
                tbFailLog1.Visibility = Visibility.Visible;
                Crud.ShowExportToExcel = true;

            }
            else if (OptionName == "brperadd22948")
            {
                lyexchbook.Visibility = lytMktRate.Visibility = lytExcPoa.Visibility = lyservicestate.Visibility = lytBothSideChAmt.Visibility = lyiBothSideBlank.Visibility = lytExInActive.Visibility = GrpSettlementChgs.Visibility = Visibility.Collapsed;
                lytStartTo.Visibility = lgintersett.Visibility = lytFilePerScrip.Visibility = lyiBothSideBlank.Visibility = lyiExcludePOABlank.Visibility = Visibility.Collapsed;
                chkGCST.Visibility = Visibility.Collapsed;
                pLogDet.Visibility = Visibility.Collapsed;
                tbDpChargeII.Visibility = tbFailureLog.Visibility = Visibility.Collapsed;
                // With the first constructor Enddate is the time the screen was built; the second
                // constructor passes its own date.
                dtEntryDt.DateTime = Enddate;
                (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = "Upfront Reversal Export";
                pDpChg.Caption = "Upfront Reversal";
                tbDpChargeI.Header = "Upfront Reversal Export";
                grpGCST.Header = "Apply CGST";
                lytCrAcc.Label = "Offset A/c";
                
                this.lydateofentry.Label = "Journal Date";
                // SearchColumnGenerator calls grdColumnGenerate.Generate, so the SearchBox must
                // exist first.
                grdColumnGenerate = new SearchBox();
                SearchColumnGenerator();
                // SearchDone is attached once here; mSearchBox_Closed removes and re-adds it so
                // the count stays at one.
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                // Default offset account codes. When they apply, chkGCST_EditValueChanged can
                // later clear and lock them.
                ctxtGCST.Text = "SYSEXCGST";
                ctxtSGST.Text = "SYSEXSGST";
                ctxtIGST.Text = "SYSEXIGST";
                ctxtUGST.Text = "SYSEXUGST";
                GridColumnGenerator("brperadd22948");
            }
            else if (OptionName == "HoldingTra1629")
            {
                Crud.ShowExportToExcel = true;
                Crud.ShowExport = true;
                leExchBookType.IsReadOnly = false;
                // The Dalvezo layout hides almost every criterion and shows one branch grid. The
                // Refresh result is then read from a different container index (see
                // RefreshBenChgParamCompleted).
                if (AppResources.LDDalvezo)
                {
                    lytEntryMkt.Visibility = Visibility.Collapsed;//Entry Date & MktRateDt
                    lyiFileGen.Visibility = Visibility.Collapsed;//File gen per Scip
                    lytSeriesCredit.Visibility = Visibility.Collapsed;//Cr Account & SeriesCode
                    lyiSpecialJV.Visibility = Visibility.Collapsed;//Special Jv & Bk.Type
                    lytExchBookType.Visibility = Visibility.Collapsed;//Exch & Book type
                    lyiSettlement.Visibility = Visibility.Collapsed;//Settlement 
                    GrpSettlementChgs.Visibility = Visibility.Collapsed;//Settlement charges
                    lyiNarration.Visibility = Visibility.Collapsed;//Narration
                    NarGrp.Visibility = Visibility.Collapsed;//Narration controls
                    //Once Off & Both Side & Excl POA - Controls
                    leExchBookType.IsEnabled = false;
                    cbopScripOnce.IsEnabled = false;
                    cboBothSide.IsEnabled = false;
                    cboExcludePOA.IsEnabled = false;
                    cboExcludeInActive.IsEnabled = false;
                    lyiPerScpBlank.Visibility = Visibility.Collapsed;
                    lyiBothSideBlank.Visibility = Visibility.Collapsed;
                    lyiExcludePOABlank.Visibility = Visibility.Collapsed;                                                            
                    tbDpChargeI.Header = "DP Charges Branch";
                    tbDpChargeII.Visibility = Visibility.Collapsed;
                    tbFailLog1.Visibility = Visibility.Collapsed;
                    tbFailureLog.Visibility = Visibility.Collapsed;
                    // Only grDpChargesI gets columns here, which matches
                    // RefreshBenChgParamCompleted filling a single grid when the flag is set.
                    GridColumnGenerator("DalvezoBranch");
                }
                else
                {
                    // Both groups shown here feed the BenCharParam: chkGCST goes to tnApplygst and
                    // chkPickMast to tnPickupMastersetting.
                    grpGCST.Visibility = Visibility.Visible;
                    lytPickMast.Visibility = Visibility.Visible;
                    GridColumnGenerator("DPCharge");
                    GridColumnGenerator("DPChargeI");
                }
            }
            else if (OptionName == "brBenChgScheduler")
            {
                pLogDet.Visibility = Visibility.Collapsed;
                grpGCST.Visibility = Visibility.Visible;
            }
            else if (OptionName == "GeneralDed2662")
            {
                lytMktRate.Visibility = Visibility.Collapsed;//Mkt Date
                lytPerScripOnce.Visibility = Visibility.Collapsed;//Once Per Scrip Only once
                lytBothSideChAmt.Visibility = Visibility.Collapsed;//Charges Apply on Both Side
                lytExcPoa.Visibility = Visibility.Collapsed;//Once POA
                GrpSettlementChgs.Visibility = Visibility.Collapsed;//TPO/ITO & OffMrkt
                lytContCharges.Visibility = Visibility.Visible;//Contract Charge
                tbDpChargeII.Visibility = Visibility.Collapsed;
                grpGCST.Visibility = Visibility.Visible;//GCST Param
                lytContCharges.Visibility = System.Windows.Visibility.Visible ; 
              
                grpGCST.Header = "Apply CGST";
                tbDpChargeI.Header = "Charges Details";
                pDpChg.Caption = "Contract Charges";
                Crud.ShowExportToExcel = true;
                // Hiding the box does not change it; Refresh still reads chkGCST.IsChecked into
                // tnApplygst.
                chkGCST.Visibility = System.Windows.Visibility.Collapsed;
                grdColumnGenerate = new SearchBox();
                SearchColumnGenerator();
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                GridColumnGenerator("GeneralDed2662");
            }


            else if (OptionName == "PersonalAd2676")
            {
                lytMktRate.Visibility = Visibility.Collapsed;//Mkt Date
                lytPerScripOnce.Visibility = Visibility.Collapsed;//Once Per Scrip Only once
                lytBothSideChAmt.Visibility = Visibility.Collapsed;//Charges Apply on Both Side
                lytExcPoa.Visibility = Visibility.Collapsed;//Once POA
                GrpSettlementChgs.Visibility = Visibility.Collapsed;//TPO/ITO & OffMrkt
                lytContCharges.Visibility = Visibility.Collapsed;//Contract Charge
                tbDpChargeII.Visibility = Visibility.Collapsed;
                lytExInActive.Visibility = Visibility.Collapsed;//Include Inactive Clients
                grpGCST.Visibility = Visibility.Visible;//GCST Param
                lytClearBal.Visibility = Visibility.Visible;//Clear Ledger Balance
                lytExchFilter.Visibility = Visibility.Visible;//Exchange Filter
                tbDpChargeI.Header = "Charges Details";
                pDpChg.Caption = "Span Late Payin Charges";
                // Print and Excel are enabled together; PrintClick still needs span late rows from
                // a Refresh.
                Crud.ShowPrint = Crud.ShowExportToExcel = true;
                grdColumnGenerate = new SearchBox();
                SearchColumnGenerator();
                mSearchBox.Closed += new EventHandler(mSearchBox_Closed);
                mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                GridColumnGenerator("PersonalAd2676");
                lytExclMTM.Visibility = Visibility.Visible ;
            }
            else if (OptionName == "GeneralDed2719")
            {
                lytEntryMkt.Visibility = Visibility.Collapsed;//Entry Date & MktRate
                lytMktRate.Visibility = Visibility.Collapsed;//Mkt Date
                lytPerScripOnce.Visibility = Visibility.Collapsed;//Once Per Scrip Only once
                lytBothSideChAmt.Visibility = Visibility.Collapsed;//Charges Apply on Both Side
                lytExcPoa.Visibility = Visibility.Collapsed;//Once POA
                lytExch.Visibility = Visibility.Collapsed;//Exchange 
                lytExInActive.Visibility = Visibility.Collapsed ;//Include Inactive Clients
                GrpSettlementChgs.Visibility = Visibility.Collapsed;//TPO/ITO & OffMrkt
                lytContCharges.Visibility = Visibility.Collapsed;//Contract Charge
                tbDpChargeII.Visibility = Visibility.Collapsed;
                grpGCST.Visibility = Visibility.Collapsed;//GCST Param
              
                lytASM.Visibility = Visibility.Visible;//ASM Entry param

                Crud.ShowExportToExcel = true;
                LIStartDT.Label = "Transaction Date";
                LIEndDt.Label = "Reversal Date";
                tbDpChargeI.Header = "Margin Details";
                pDpChg.Caption = "Additional Surveillance Margin";
                GridColumnGenerator("GeneralDed2719");
                grVwDpChargesI.ReportCode = "768";
            }
        }
        /// <summary>
        /// Runs when the account search finishes. The selected account's OOWNCODE goes into the GST
        /// text box whose name equals tcClientCode. When no row is selected, or the name matches
        /// none of the four, nothing changes and the window stays open.
        /// </summary>
        void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // The cast yields null when the selected item is not a getClientlisttable, and
                    // the early return then leaves the window open.
                    getClientlisttable lClient = mSearchBox.GridControl.SelectedItem as getClientlisttable;
                    if (lClient == null) return;
                    if (tcClientCode == "ctxtGCST") ctxtGCST.Text = lClient.OOWNCODE;
                    else if (tcClientCode == "ctxtSGST") ctxtSGST.Text = lClient.OOWNCODE;
                    else if (tcClientCode == "ctxtIGST") ctxtIGST.Text = lClient.OOWNCODE;
                    else if (tcClientCode == "ctxtUGST") ctxtUGST.Text = lClient.OOWNCODE;
                    mSearchBox.Hide();
                    completedWork = false;
                    lClient = null;
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Runs on both popup close and selection change. It copies only when the combo has items
        /// and shows text, and it trims each narration line before placing it.
        /// </summary>
        private void fnNarrationClosed()
        {
            if (cboNarration.ItemsSource != null && cboNarration.Text != "")
            {
                LDcboNarration = cboNarration.SelectedItem as Model.getNarrationmaster;
                txtNarration1.Focus();
                txtNarration1.Text = LDcboNarration.NARRATION1.Trim();
                txtNarration2.Text = LDcboNarration.NARRATION2.Trim();
                txtNarration3.Text = LDcboNarration.NARRATION3.Trim();
                txtNarration4.Text = LDcboNarration.NARRATION4.Trim();
            }
        }
        /// <summary>
        /// The dialog opens at once with a loading panel, and the grid is filled when the
        /// client-list reply arrives. The search edit's name goes with the request, and the reply's
        /// UserState later steers the pick to the right box.
        /// </summary>
        private void ctxtFromClient_SearchClicked(object sender, SimpleSearchEditArgs e)
        {
            tcClientCode = string.Empty;
            mSearchBox.GridControl.ShowLoadingPanel = true;
            mClient = ServiceFactory.CreateSystemSupportClient();
            // The handler is attached after the request is sent, and the completion handler
            // removes it.
            mClient.getClientListAsync(((MySearchEdit)sender).Name);
            mClient.getClientListCompleted += new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            // Searchrecord clears the old results before showing the dialog.
            Searchrecord();
        }
        /// <summary>
        /// Searchrecord adds RadioButtonChecked each time it opens the window, so it is removed on
        /// close. SearchDone is removed and then added back, which leaves exactly one subscription.
        /// </summary>
        void mSearchBox_Closed(object sender, EventArgs e)
        {
            mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
            mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.SearchDone += new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
        }

        /// <summary>
        /// Sets up five account columns. Generate takes pipe-separated strings by position:
        /// captions, field names, edit flags, widths, alignments and summary flags. Here
        /// strColumnCaption holds the field names and strColumnWidth the widths.
        /// </summary>
        private void SearchColumnGenerator()
        {
            mSearchBox.Columns.Clear();
            mSearchBox.Title = "Account Search";
            string strColumn = "Account Code|Account Name|Terminal Code|Branch Code|Pan number";
            string strColumnCaption = "OOWNCODE|FIBSACCT|CTERMINALID|BRCODE|PANNumber";
            string strColumnAllowEdit = "Y|Y|Y|Y|Y";
            string strColumnWidth = "100|250|120|100|120";
            string strColumnHorzAlign = "C|C|C|C|C";
            string TotalSummary = "N|N|N|N|N";
            grdColumnGenerate.Generate(strColumn, strColumnCaption, strColumnAllowEdit, strColumnWidth, strColumnHorzAlign, TotalSummary, mSearchBox.GridControl, "");
        }
        /// <summary>
        /// RadioButtonChecked is added on every open and removed again by mSearchBox_Closed.
        /// </summary>
        private void Searchrecord()
        {
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.RadioButtonChecked += new EventHandler(mSearchBox_RadioButtonChecked);
            mSearchBox.ShowDialog();
        }
        /// <summary>
        /// "All" shows the full account list. Any other button text keeps the accounts whose
        /// OOWNCODE starts with that text, so "A" keeps A001 and drops B002. If listClient has not
        /// arrived yet, the filter throws; the catch then turns the loading panel off and logs the
        /// error.
        /// </summary>
        private void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                mSearchBox.GridControl.ShowLoadingPanel = true;
                mSearchBox.GridControl.ItemsSource = null;
                // This local lcFilter hides the field of the same name, so the field is not
                // changed here.
                string lcFilter = ((ContentControl)sender).Content.ToString();

                if (lcFilter.Equals("All"))
                {

                    lcFilter = string.Empty;
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = listClient;

                }
                else
                {
                    List<getClientlisttable> lstClientListNew = new List<getClientlisttable>();
                    lstClientListNew = listClient.Where(p => p.OOWNCODE.StartsWith(lcFilter)).ToList();
                    mSearchBox.GridControl.ItemsSource = null;
                    mSearchBox.GridControl.ShowLoadingPanel = false;
                    mSearchBox.GridControl.ItemsSource = lstClientListNew;
                    lstClientListNew = null;

                }
                lcFilter = null;

            }
            catch (Exception ex)
            {
                mSearchBox.GridControl.ShowLoadingPanel = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);

            }
        }
        /// <summary>
        /// The loading panel goes off before anything else, so it clears even on error. The list is
        /// offered to the search window only when the error check and the decompression both
        /// succeed.
        /// </summary>
        private void mClient_getClientListCompleted(object sender, FenraTo.SystemSupportProxy.getClientListCompletedEventArgs e)
        {
            mSearchBox.GridControl.ShowLoadingPanel = false;
            mClient.getClientListCompleted -= new EventHandler<FenraTo.SystemSupportProxy.getClientListCompletedEventArgs>(mClient_getClientListCompleted);
            listClient = new List<getClientlisttable>();
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out listClient, true, "", ""))
            {
                tcClientCode = Convert.ToString(e.UserState);
                mSearchBox.ItemsSource = listClient;
            }
        }

        private void TabSelection_GotFocus(object sender, RoutedEventArgs e)
        {
        }
        /// <summary>
        /// Helper.ExchBook turns the lookup selection into filter text plus exchange, book type and
        /// group codes. Two options then swap words in the text. For example, for GeneralDed2662
        /// "Demat.Exchcode" becomes "Contract.Exchcode" and then "Contract.Exchange".
        /// </summary>
        private void getExchBookType()
        {
            tcTempSettlement = string.Empty;
            tcExchangecode = string.Empty;
            tcBooktypecode = string.Empty;
            tcGroupCode = string.Empty;
            tcTempSettlement = Helper.ExchBook(leExchBookType, out tcExchangecode, out tcBooktypecode, out tcGroupCode);
            // PersonalAd2185 swaps "Demat" for "Sauda"; it does not touch ".Exchcode".
            if (OptionName == "PersonalAd2185")
            {
                tcTempSettlement = tcTempSettlement.Replace("Demat", "Sauda");
            }
            if (OptionName == "GeneralDed2662")
            {
                tcTempSettlement = tcTempSettlement.Replace("Demat", "Contract");
                tcTempSettlement = tcTempSettlement.Replace(".Exchcode", ".Exchange");
            }

            leExchBookType.CaretIndex = 0;
        }
        /// <summary>
        /// Checks the selected series against the entry date and returns false after showing a
        /// message. It needs cboSeriesCode to have a selection, and the fill handler selects index
        /// 0.
        /// </summary>
        private bool Criteria_Check()
        {
            // The cast requires the selected item to be a getSeriesmaster; the fill handler binds
            // exactly that list.
            String SpType = ((Model.getSeriesmaster)cboSeriesCode.SelectedItem).SERIESTYPE;
            String tcTDate = ((Model.getSeriesmaster)cboSeriesCode.SelectedItem).SERIESMONTH;
            String tLdDate = dtEntryDt.DateTime.ToString("MM");

            DateTime? lDate1 = (DateTime?)((Model.getSeriesmaster)cboSeriesCode.SelectedItem).SERIESDATE;
            String tcDate1 = lDate1.HasValue ? lDate1.Value.ToString("dd/MM/yyyy") : string.Empty;
            String tcDate = dtEntryDt.DateTime.ToString("dd/MM/yyyy");
            // Monthly series compare strings: SERIESMONTH must equal the entry month formatted
            // "MM". For example, "04" matches an April entry date, but "4" does not.
            if (SpType == "Monthly")
            {

                if (tcTDate != tLdDate)
                {
                    MessageHelper.Show("Series not available for the month selected", "Series Selection Problem", MsgBoxBtnType.Ok);
                    return false;
                }
                else return true;
            }
            else if (SpType == "Daily")
            {
                // Daily series compare dd/MM/yyyy strings; a null SERIESDATE becomes an empty
                // string, which no entry date matches.
                if (tcDate1 != tcDate)
                {
                    MessageHelper.Show("Series not available for the Series date selected", "Series Selection Problem", MsgBoxBtnType.Ok);
                    return false;
                }
                else return true;
            }
            else
            {
                // Series of any other type pass. The exception is HoldingTra1629, which also runs
                // two date checks.
                if (OptionName == "HoldingTra1629")
                {
                    // The first call passes dtEntryDt as both ends with the financial-year bounds,
                    // and the second passes the start/to pair with the company bounds. A false
                    // result from either one ends the check.
                    if (!Helper.DateCheck(dtEntryDt, dtEntryDt, CurrentCompany.FinStartdate, CurrentCompany.FinEnddate)) return false;

                    if (!Helper.DateCheck(dtStartDt, dtToDate, CurrentCompany.Startdate, CurrentCompany.Enddate)) return false;
                }
                return true;
            }
        }


        /// <summary>
        /// One branch per grid name. Each builds pipe-separated captions, field names, widths,
        /// alignments, edit flags and summary flags, and passes them to Generate by position. Every
        /// branch targets grDpChargesI except DPChargeI, which builds grDpChargesII; an unknown
        /// name builds nothing.
        /// </summary>
        private void GridColumnGenerator(string GridName)
        {
            // Totals appear only under Min Amt. and Total Value, and Prodct Code is the only
            // column marked N in the edit-flag string.
            if (GridName == "DPCharge")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Scrip Code|Scrip Name|Branch Code|Mkt.Rate|Ben To Pool Total Entries|Ben To Pool Single Total Entries|Ben To Pool Total Entries Per Scrip|Ben To Pool Total Both Qty|Ben To Pool Total Single Qty|Inter Settle Entries|Inter Total Qty|No.Off Total Entries|No.Off Total Qty|Ben To Pool Both Value|Ben To Pool Single Value|Ben To Pool Total Value|Inter Settle Value|Off Total Value|Single POA Entry|Min Amt.|Total Value|Prodct Code";
                string strColCap = "100|180|100|150|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                string strColAlg = "C|C|C|C|C|N2|N|N|N|N2|N2|N|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N0";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBRANCHCODE|NMARKETRATE|NBENTOPOOLBOTHTOTALENTRIES|NBENTOPOOLSINGLETOTALENTRIES|NBENTOPOOLTOTALENTRIESPERSCRIP|NBENTOPOOLTOTALBOTHQUANTITY|NBENTOPOOLTOTALSINGLEQUANTITY|NINTERSETTLEENTRIES|NINTERTOTALQUANTITY|NOFFTOTALENTRIES|NOFFTOTALQUANTITY|NBENTOPOOLBOTHVALUE|NBENTOPOOLSINGLEVALUE|NBENTOPOOLTOTALVALUE|NINTERSETTLEVALUE|NOFFTOTALVALUE|NPOASINGLETOTALENTRIES|NMINIMUMAMOUNT|NTOTALVALUE|NPRODUCTCODE";
                string strAlgnAllow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }
            else if (GridName == "DPChargeI")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Scrip Code|Scrip Name|Branch Code|Exch|Book Type|Settlement|Mkt.Rate|Ben To Pool Total Entries|Ben To Pool Single Total Entries|Ben To Pool Total Entries Per Scrip|Ben To Pool Total Both Qty|Ben To Pool Total Single Qty|Inter Settle Entries|Inter Total Qty|No.Of Total Entries|No.Of Total Qty|Ben To Pool Both Value|Ben To Pool Single Value|Ben To Pool Total Value|Inter Settle Value|Off Total Value|Single POA Entry|Total Value|Product Code";
                string strColCap = "100|180|100|150|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                string strColAlg = "C|C|C|C|C|C|C|N|N2|N|N|N|N2|N2|N|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N0";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBRANCHCODE|CEXCHCODE|CBOOKTYPE|NVALLAN|NMARKETRATE|NBENTOPOOLBOTHTOTALENTRIES|NBENTOPOOLSINGLETOTALENTRIES|NBENTOPOOLTOTALENTRIESPERSCRIP|NBENTOPOOLTOTALBOTHQUANTITY|NBENTOPOOLTOTALSINGLEQUANTITY|NINTERSETTLEENTRIES|NINTERTOTALQUANTITY|NOFFTOTALENTRIES|NOFFTOTALQUANTITY|NBENTOPOOLBOTHVALUE|NBENTOPOOLSINGLEVALUE|NBENTOPOOLTOTALVALUE|NINTERSETTLEVALUE|NOFFTOTALVALUE|NPOASINGLETOTALENTRIES|NTOTALVALUE|NPRODUCTCODE";
                string strAlgnAllow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|N";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesII, "");
            }
            else if (GridName == "TurnOverChg")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Relationship Code|Br. Code|Exch|Booktype|Booktpye Code|Del. Turnover|Sqoff. Turnover|Del. Brokerage|Sqoff. Brokerage|Service Tax|Service Tax Per|Job.Turn.Brok.Rate|Del.Turn. Brok. Rate|Del.Turn. Brokerage|Sqoff. Turn. Brokerage|Del. Diff|SqOff. Diff|Del. Service Tax Diff.|SqOff Service Tax Diff";
                string strColCap = "100|180|100|100|80|80|80|80|80|80|100|80|80|80|80|80|80|80|80|80|80|80|80|80|80|80";
                string strColAlg = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N4|N4|N2|N2|N2|N2|N2|N2";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CRELATIONSHIPCODE|CBRANCHCODE|CEXCHCODE|CBOOKTYPE|CBOOKTYPECODE|NDELTURNOVER|NSQOFFTURNOVER|NDELBROKERAGE|NSQOFFBROKERAGE|NSERVICETAX|NSTAXPER|NJOBBROKRATE|NDELBROKRATE|NDELTOBRKG|NSQUPTOBRKG|NDELDIFF|NSQUPDIFF|NDELSTAXDIFF|NSQUPSTAXDIFF";
                string strAlgnAllow = "Y|Y|N|N|N|N|N|N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|N|N|N|Y|Y|Y|Y|Y|Y";

                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }
            else if (GridName == "DalvezoBranch")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Scrip Code|Scrip Name|Branch Code|Exchange|Book Type|Settlement|ISIN|Quantity|Total Value";
                string strColCap = "100|200|100|200|100|80|80|80|110|80|80";
                string strColAlg = "C|C|C|C|C|C|C|N|C|N2|N2";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CSCRIPCODE|CSCRIPNAME|CBRANCHCODE|CEXCHCODE|CBOOKTYPE|NVALLAN|CISINCODE|NTOTALQTY|NTOTALVALUE";
                string strAlgnAllow = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|Y|Y";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }
            else if (GridName == "brperadd22948")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Branch Code|Internal Code|Terminal Code|Family Code|Sub Code|Group Code|Sub Fam Code|Plan Start Date|Plan End Date|Plan Exp Date|Opening Brok|Curr Month Brok|Brok Refunded|Gst Refunded|Client State|Service State|Plan Brokerage|Curr Brok Refund|Curr IGST Refund|Curr CGST Refund|Curr SGST Refund|Plan Brok Cross Flag|Total Brok Utilized Percent";
                string strColCap = "100|170|100|100|100|100|100|80|100|80|80|80|130|130|100|100|120|120|100|130|100|100|100|100|100";
                string strColAlg = "C|C|C|C|C|C|C|C|C|D|D|D|N4|N4|N4|N4|C|C|N4|N4|N4|N4|N4|C|C";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CINTERNALCODE|CTERMCODE|CFAMILY|CSUBCODE|CGROUPCODE|CSUBFAMILY|DTRADEDATE|TRANSFERDATE|DEXPDATE|NOPBROKERAGE|NCURBROKERAGE|NOPBRKGREFUNDB|NOPGSTREFUND|CCLIENTSTATE|CSERVICESTATE|NUPFRONTBROK|NREFUNDBRKG|NIGST|NCGST|NSGST|NEXPIREDFLAG|NUTILISEDPERCENT";
                string strAlgnAllow = "Y|Y|Y|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }

            else if (GridName == "GeneralDed2662")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Cont. Date|Client Code|Client Name|Term Code|Br. Code|No Of Contract|Tot. Charges|CGST %|SGST %|IGST %|UGST %";
                string strColCap = "100|200|100|200|100|80|80|80|110|80|80";
                string strColAlg = "D|C|C|C|C|N|N2|N|N|N|N";
                string strFldNme = "DCONTRACTDATE|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|NNOOFCONTRACT|NTOTALCHARGE|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT";
                string strAlgnAllow = "Y|Y|Y|N|N|Y|Y|Y|Y|Y|Y";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }

            else if (GridName == "PersonalAd2676")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Transaction Date|Client Code|Client Name|Branch code|Dealer Code|Family Code |Sub Code|Team Leader code|Introducer code|Relationship code|Branch Type|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name|Prefix|Address 1|Address 2|Address 3|City|Pin Code|Country|Tel 1|Mobile|Refered By|State|Std No|Pan No|Total Span Margin|Cash Requirement|Collateral Requirement|Ledger Balance|Stock Value|Cash Shortfall Amt|Stock Shortfall Value|Total Short Fall|Late payin Amount|CGST %|SGST %|IGST %|UGST %";
                string strColCap = "90|90|150|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90|90";
                string strColAlg = "D|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N|C|C|C|C|C|C|C|N|N|N|N|N2|N|N2|N2|N2|N|N|N|N";
                string strFldNme = "dTrandate|cClientcode|Fibsacct|cBranchcode|cDealercode|cFamilycode|cSubcode|cTeamleadercode|cIntroducercode|cRelationshipcode|cBranchtype|cBranchname|cRocode|cRoname|cZocode|cZoname|cPrefix|cAddress1|cAddress2|cAddress3|cCity|nPincode|cCountry|cTel1|cMobile|cReferred|cState|cStdno|cPangir|nSpanmargin|nSpancash|nSpancoll|nBalance|nStockValue|NCASHSHORT|NCOLLSHORT|NTOTALSHORT|NINTERESTAMOUNT|NCGSTPERCENT|NSGSTPERCENT|NIGSTPERCENT|NUGSTPERCENT";
                string strAlgnAllow = "Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
                string StrTotalSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }

            else if (GridName == "GeneralDed2719")
            {
                SearchBox Fill_BenificCharge = new SearchBox();
                string strCol = "Client Code|Client Name|Branch code|Var Margin";
                string strColCap = "90|150|90|90";
                string strColAlg = "C|C|C|N2";
                string strFldNme = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|NVARMARGIN";
                string strAlgnAllow = "Y|Y|N|Y";
                string StrTotalSummary = "N|N|N|Y";
                Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, grDpChargesI, "");
            }
        }



        /// <summary>
        /// Disbaled All the Crud Operation when the Docking Window is opened when the Dock is Visible 
        /// True = Hide the Flip Button Panel and Disabled the Search Button
        /// </summary>
        /// <param name="IsEnable"></param>
        private void EnableDisableCrud(bool IsEnable)
        {
            // Refresh, Excel and Print always follow IsEnable.
            Crud.EnableButton(AppControls.ButtonType.Refresh, IsEnable);
            Crud.EnableButton(AppControls.ButtonType.ExportToExcel, IsEnable);
            Crud.EnableButton(AppControls.ButtonType.Print, IsEnable);

            // The three options named here leave SendSms as it is. For HoldingTra1629 the role
            // reply also sets SendSms, and a later dock event can override that value.
            if (OptionName != "GeneralDed2662" && OptionName != "PersonalAd2676" && OptionName != "GeneralDed2719")
                Crud.EnableButton(AppControls.ButtonType.SendSms, IsEnable);
        }

        /// <summary>
        /// This Method is for Checking and Unchecking All the Items in the Popup Search View ie for Exchange
        /// </summary>
        /// <param name="IsSelectAll"></param>
        private void ExecuteSelectAllExchange(bool IsSelectAll)
        {
            // Sets NSelect in every visible row of the exchange/book-type lookup grid. Nothing
            // happens when the lookup has no grid, no current row or no visible rows.
            if (leExchBookType.GetGridControl() != null)
            {
                GridControl _gridControl = leExchBookType.GetGridControl();
                int i = _gridControl.VisibleRowCount;
                if (_gridControl.CurrentItem != null && i > 0)
                {
                    // If the current item type has an AllowRaisePropertyChangedEvents property,
                    // change notifications on that one item are switched off through reflection
                    // during the loop and back on afterwards. Types without the property skip this
                    // step.
                    PropertyInfo _propInfo = leExchBookType.GetGridControl().CurrentItem.GetType().GetProperty("AllowRaisePropertyChangedEvents");
                    if (_propInfo != null) _propInfo.SetValue(leExchBookType.GetGridControl().CurrentItem, false, null);

                    // The loop uses visible row indexes, so rows hidden by a grid filter keep
                    // their old tick.
                    for (int icnt = 0; icnt < _gridControl.VisibleRowCount; icnt++)
                        _gridControl.SetCellValue(icnt, _gridControl.Columns["NSelect"], IsSelectAll);

                    if (_propInfo != null) _propInfo.SetValue(leExchBookType.GetGridControl().CurrentItem, true, null);
                    /* Refreshing the Grid */
                    object gridItem = _gridControl.ItemsSource;
                    _gridControl.ItemsSource = null;
                    _gridControl.ItemsSource = gridItem;

                }
            }
        }

        /// <summary>
        /// Method to change the Caption of the Info Control for Help
        /// </summary>
        private void InfoClick()
        {
            base.ShowShortcutKeyInfo = true;
        }
        #endregion

        #region "Event controls"
        /// <summary>
        /// The check runs only when validation comes from losing focus. It shows a message but does
        /// not reject the value. DateDiff(Day, to, start) equals start minus to in days.
        /// </summary>
        private void dtToDate_LostKeyboardFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (OptionName.Equals("GeneralDed2719"))
                {
                    // For GeneralDed2719 the difference must be negative, so the reversal date has
                    // to be later than the transaction date. Start 10 and to 10 gives 0, and the
                    // message appears.
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(dtToDate.DateTime), Convert.ToDateTime(dtStartDt.DateTime)) >= 0)
                    {
                        MessageHelper.Show("Reversal Date cannot be less then & equel Transaction Date", "Validation Error", dtToDate); 
                    }
                }
                else
                {
                    // Other options accept equal dates and warn only when the to date falls before
                    // the start date.
                    if (DateAndTime.DateDiff(DateInterval.Day, Convert.ToDateTime(dtToDate.DateTime), Convert.ToDateTime(dtStartDt.DateTime)) > 0)
                    {
                        MessageHelper.Show("End Date has to be Greater then Start Date", "Validation Error", dtToDate);
                    }
                }

            }
        }

        /// <summary>
        /// Closing the popup and changing the selection both copy the narration lines, so keyboard
        /// changes are caught as well.
        /// </summary>
        private void cboNarration_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            fnNarrationClosed();
        }
        private void cboNarration_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            fnNarrationClosed();
        }
        /// <summary>
        /// Each time the popup opens, the NSelect column header gets the gridHeaderTemplate
        /// resource and column highlighting is turned off.
        /// </summary>
        private void leExchBookType_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl _gridLeExchBookType = new GridControl();
            _gridLeExchBookType = leExchBookType.GetGridControl();
            _gridLeExchBookType.Columns["NSelect"].HeaderTemplate = this.Resources["gridHeaderTemplate"] as DataTemplate;
            GridControlColumnProviderBase.GetColumnProvider(_gridLeExchBookType).AllowColumnsHighlighting = false;
        }
        /// <summary>
        /// The settlement filter is rebuilt after every popup close, so tcTempSettlement follows
        /// the current ticks before Refresh reads it.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (leExchBookType.ItemsSource != null)
                getExchBookType();
        }

        /// <summary>
        /// brperadd22948 skips Criteria_Check and sends a dealerranking through the addon service.
        /// Every other option is validated first, collects its option-specific values, and then
        /// sends a BenCharParam. The scheduler option raises an event instead of calling the report
        /// service.
        /// </summary>
        private void btnBasic_RefreshClick(object sender, BasicButtonArgs e)
        {
            // This path has no series or date check; the selected exchange and series code go out
            // as tcExchangefilter and tcBranchfilter.
            if (OptionName == "brperadd22948")
            {
                vparam.tcExchangefilter = ((Model.getExchangemaster)cboExch.SelectedItem).CODE;
                vparam.tcBranchfilter = ((Model.getSeriesmaster)cboSeriesCode.SelectedItem).SERIESCODE;
                string lcSpecialJV = ((Model.tblld)cboSpecialJV.SelectedItem).Str1;
                string lctempBookType = string.Empty;
                int lntempValuationOn = 0;
                // The special book type and settlement number are read only when Special JV is
                // "Y". A blank settlement box leaves 0, and text that is not a whole number makes
                // Convert.ToInt32 throw.
                if (lcSpecialJV == "Y")
                {
                    lctempBookType = ((Model.BookTypeDet)cboBkpTyp.SelectedItem).CGROUPCODE;
                    if (txtSettle.Text != "")
                        lntempValuationOn = Convert.ToInt32(txtSettle.Text);
                }

                vparam.tcseriestag = "JV";
                vparam.tcNarrationline1 = txtNarration1.Text;
                vparam.tcNarrationline2 = txtNarration2.Text;
                vparam.tcNarrationline3 = txtNarration3.Text;
                vparam.tcNarrationline4 = txtNarration4.Text;
                vparam.tcSpecialjv = lcSpecialJV;
                vparam.tcOffsetaccount = cboCrAccount.Text;
                vparam.tdJournaldate = Convert.ToDateTime(dtEntryDt.EditValue);
                vparam.tcSpecialbooktypecode = lctempBookType;
                vparam.tnSpecialvallan = lntempValuationOn;
                vparam.tcCgstoffsetaccount = ctxtGCST.Text;
                vparam.tcIgstoffsetaccount = ctxtIGST.Text;
                vparam.tcSgstoffsetaccount = ctxtSGST.Text;
                vparam.tcUgstoffsetaccount = ctxtUGST.Text;

                vparam.tcoutputselc = "export";
                vparam.passCSVFile = CsvFileName;
                vparam.tcoptname = OptionName;
                // The loading flag and flipper timer started here are stopped by the dealer-rank
                // completion handler when it succeeds.
                base.IsLoading = true;
                myFlipper.StartTimer();
                // A new addon client is created for each request and the handler is attached
                // before the call; the completion handler removes it.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                mOptionHistory.getdealerrankCompleted += new EventHandler<FenraTo.AddonProxy.getdealerrankCompletedEventArgs>(mOptionHistory_getdealerrankCompleted);
                mOptionHistory.getdealerrankAsync(vparam);


            }
            else 
            { 
            // These defaults are what options without charge boxes send: zero charges, flags of 0
            // and today's market-rate date.
            double ltnBentopoolcharges = 0;
            double ltnIntercharges = 0;
            double ltnOffmarketcharges = 0;

            int tnValuation = 0;
            int tnPerscrip = 0;
            int tnBothexcharge = 0;
            DateTime tdMarketrtdate = DateTime.Today;
            string cBoth = string.Empty;
            // A failed check ends Refresh without clearing the grids or starting the loading
            // state.
            bool Criteria_Pass = Criteria_Check();
            string tcTPoITO = string.Empty;
            if (Criteria_Pass)
            {
                if (OptionName == "HoldingTra1629" || OptionName == "brBenChgScheduler")
                {


                    // The flags are reset first so that values from an earlier Refresh do not
                    // carry over when a box is now blank.
                    bBenToPool = bOffMkt = bIntSettle = false;
                    if (txtBenToPool.Text != "")
                    {
                        ltnBentopoolcharges = Convert.ToDouble(txtBenToPool.Text);
                        // A flag is set unless EditValue reads exactly "0" or "0.00". So "5" sets
                        // it, and so does "0.0", because only those two strings are excluded.
                        if ((Convert.ToString(txtBenToPool.EditValue) != "0") & (Convert.ToString(txtBenToPool.EditValue) != "0.00"))
                            bBenToPool = true;
                    }

                    if (txtOffmarket.Text != "")
                    {
                        ltnOffmarketcharges = Convert.ToDouble(txtOffmarket.Text);
                        if ((Convert.ToString(txtOffmarket.EditValue) != "0") & (Convert.ToString(txtOffmarket.EditValue) != "0.00"))
                            bOffMkt = true;
                    }

                    if (txtInterSettle.Text != "")
                    {
                        ltnIntercharges = Convert.ToDouble(txtInterSettle.Text);
                        if ((Convert.ToString(txtInterSettle.EditValue) != "0") & (Convert.ToString(txtInterSettle.EditValue) != "0.00"))
                            bIntSettle = true;
                    }

                    // The valuation choice "V" maps to tnInpercentage 1; any other choice leaves
                    // 0.
                    if (((Model.tblld)cboValutaion.SelectedItem).Str1 == "V")
                        tnValuation = 1;

                    // Only these two options read the market-rate date; the others send today.
                    tdMarketrtdate = Convert.ToDateTime(dtMktRateDt.EditValue);

                    // "Y" becomes 1 for per-scrip-once and both-side. cBoth keeps the raw Str1
                    // because it goes into the arg string.
                    tnPerscrip = (((Model.tblld)cbopScripOnce.SelectedItem).Str1 == "Y" ? 1 : 0);
                    tnBothexcharge = (((Model.tblld)cboBothSide.SelectedItem).Str1 == "Y" ? 1 : 0);
                    cBoth = ((Model.tblld)cboBothSide.SelectedItem).Str1;
                }
                else if (OptionName == "GeneralDed2662")
                {
                    // The contract charge is required; Refresh stops before the loading state
                    // starts. The text is converted again when tnChargetype is filled.
                    if (string.IsNullOrEmpty(txtContCharge.Text))
                    {
                        MessageHelper.Show("Contract Charges Cannot be left empty", "Contract Charges", txtContCharge);
                        return;
                    }
                }

                else if (OptionName == "PersonalAd2185")
                {
                    // The selected brokerage set-off account text goes out as tcBroksetoffacc.
                    tcTPoITO = cboBrokSetOff.Text;
                }
                else if (OptionName == "GeneralDed2719")
                {
                    // The ASM percentage is required and travels in the tnIntercharge slot,
                    // because BenCharParam has no field of its own for it.
                    if (string.IsNullOrEmpty(txtASMPer.Text))
                    {
                        MessageHelper.Show("Asm % Cannot be left empty","Asm %" , txtASMPer);
                        return;
                    }
                    ltnIntercharges = Convert.ToDouble(txtASMPer.Text);
                }
                // The old rows are cleared before the request, so stale results are not shown
                // while the reply is pending.
                grDpChargesI.ItemsSource = null;
                grDpChargesII.ItemsSource = null;
                base.IsLoading = true;
                myFlipper.StartTimer();
                // Special JV values are read again here for every option, in the same way as in
                // the brperadd22948 branch.
                string lcSpecialJV = ((Model.tblld)cboSpecialJV.SelectedItem).Str1;
                string lctempBookType = string.Empty;
                int lntempValuationOn = 0;
                if (lcSpecialJV == "Y")
                {
                    lctempBookType = ((Model.BookTypeDet)cboBkpTyp.SelectedItem).CGROUPCODE;
                    if (txtSettle.Text != "")
                        lntempValuationOn = Convert.ToInt32(txtSettle.Text);
                }
                // Exclude POA "Y" becomes 1. For PersonalAd2676 this value is overwritten below by
                // the exclude-MTM box.
                int lnExclPOA = 0;
                if (((Model.tblld)cboExcludePOA.SelectedItem).Str1 == "Y")
                {
                    lnExclPOA = 1;
                }
                int lnExclActiveCli = 0;
                if (((Model.tblld)cboExcludeInActive.SelectedItem).Str1 == "Y")
                {
                    lnExclActiveCli = 1;
                }

                // For the scheduler, single quotes in the filter become '*' before it is handed to
                // the event; for example 'NSE' becomes *NSE*.
                if (OptionName == "brBenChgScheduler")
                {
                    tcTempSettlement = tcTempSettlement.Replace("'", "*");
                }
                // A null IsChecked converts to false, so it sends 0.
                if (OptionName == "PersonalAd2676")
                {
                    lnExclPOA = Convert.ToBoolean(chkExclMTM.IsChecked) == true ? 1 : 0;
                }
                

                // Every non-brperadd22948 option sends this same shape, and fields an option does
                // not use carry the defaults above or the current control text. Convert.ToInt32 on
                // the nullable checkbox values gives 1 for checked and 0 for unchecked or null.
                BenCharParam lstBeneficaryCharges = new BenCharParam()
                {
                    tdStartdate = Convert.ToDateTime(dtStartDt.EditValue),
                    tdEnddate = Convert.ToDateTime(dtToDate.EditValue),
                    tnBentopoolcharge = ltnBentopoolcharges,
                    tnIntercharge = ltnIntercharges,
                    tnOffmarket = ltnOffmarketcharges,
                    tdMarketdate = tdMarketrtdate,
                    tnInpercentage = tnValuation,
                    tcSeriescode = ((Model.getSeriesmaster)cboSeriesCode.SelectedItem).SERIESCODE,
                    tcSeriestag = "JV",
                    tcExchcode = ((Model.getExchangemaster)cboExch.SelectedItem).CODE,
                    tcNarrationline1 = txtNarration1.Text,
                    tcNarrationline2 = txtNarration2.Text,
                    tcNarrationline3 = txtNarration3.Text,
                    tcNarrationline4 = txtNarration4.Text,
                    tcSpecialjv = lcSpecialJV,
                    tcOffsetaccount = cboCrAccount.Text,
                    tdJournaldate = Convert.ToDateTime(dtEntryDt.EditValue),
                    tcSpecialbooktypecode = lctempBookType,
                    tnSpecialvallan = lntempValuationOn,
                    tnBothside = tnBothexcharge,
                    tnPerscriponlyonce = tnPerscrip,
                    tcDematfilter = tcTempSettlement,
                    tcFileGenerate = ((Model.tblld)cboFileGen.SelectedItem).Str1,
                    tcBroksetoffacc = tcTPoITO,
                    tnExcludePOA = lnExclPOA,
                    tnActiveclients = lnExclActiveCli,
                    tcRakshaksqlsource = string.Empty,
                    tcRakshaksqluser = string.Empty,
                    tcRakshaksqlpassword = string.Empty,
                    tcServicestate = cboStateLookup.Text,
                    tcCgstoffsetaccount = ctxtGCST.Text,
                    tcIgstoffsetaccount = ctxtIGST.Text,
                    tcSgstoffsetaccount = ctxtSGST.Text,
                    tcUgstoffsetaccount = ctxtUGST.Text,
                    tnApplygst = Convert.ToInt32(chkGCST.IsChecked),
                    tnPickupMastersetting = Convert.ToInt32(chkPickMast.IsChecked),
                    tcExchangeFilter = cboExchFilter.Text,
                    tnChargetype = OptionName == "GeneralDed2662" ? Convert.ToDouble(txtContCharge.Text) : 0

                };
                // The scheduler path makes no service call, so the loading flag and timer are
                // cleared as soon as the event handlers return.
                if (OptionName == "brBenChgScheduler")
                {
                    BeneChrgAutoScheduler(lstBeneficaryCharges, new EventArgs());
                    base.IsLoading = false;
                    myFlipper.StopTimer();
                }
                else 
                {
                    // Extra flags joined with "|" in a fixed order: Dalvezo, Ben To Pool, Off
                    // Market, Inter Settle, both-side code. Example: "False|True|False|True|N".
                    string arg = Convert.ToString(AppResources.LDDalvezo) + "|" + Convert.ToString(bBenToPool) + "|" + Convert.ToString(bOffMkt) + "|" + Convert.ToString(bIntSettle) + "|" + cBoth;

                    // A new report client is created for each Refresh and subscribed before the
                    // call; the completion handler removes the subscription.
                    _loWebSrv = ServiceFactory.CreateMyReportsClient();
                    _loWebSrv.RefreshBenChgParamCompleted += new EventHandler<FenraTo.ReportDataProxy.RefreshBenChgParamCompletedEventArgs>(_loWebSrv_RefreshBenChgParamCompleted);
                    _loWebSrv.RefreshBenChgParamAsync(lstBeneficaryCharges, OptionName, arg);
                }
            }
            }

        }

        /// <summary>
        /// Removes itself and clears the loading flag. It then unpacks the container list and, when
        /// position 1 holds JV rows, opens a Jv Import tab filled with them. The flipper timer is
        /// stopped only on the success path.
        /// </summary>
        private void mOptionHistory_getdealerrankCompleted(object sender, FenraTo.AddonProxy.getdealerrankCompletedEventArgs e)
        {
            mOptionHistory.getdealerrankCompleted -= new EventHandler<FenraTo.AddonProxy.getdealerrankCompletedEventArgs>(mOptionHistory_getdealerrankCompleted);
            base.IsLoading = false;
            try
            {
                // Both the error check and the decompression into mList must succeed before any
                // position is read.
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out mList, true, "", ""))
                {
                    // Position 0 is decompressed into regofsec rows; position 1 carries the JV
                    // rows.
                    List<regofsec> entry = DeCompressor.Execute<List<regofsec>>(mList[0].ListItem, "");
                    myFlipper.StopTimer();
                    List<ScJvImport> frmimportpaym = new List<ScJvImport>();
                    frmimportpaym = DeCompressor.Execute<List<ScJvImport>>(mList[1].ListItem, "");
                    if (frmimportpaym != null && frmimportpaym.Count > 0)
                    {
                        // This local PaymentImport hides the pymentImport field; the new tab gets
                        // its own importer instance.
                        PaymentImport pymentImport = new PaymentImport(null, "ImportUtil742","",null,false);
                        AddTabItem(pymentImport, "Jv Import");
                        pymentImport.grdPaymentImport.ItemsSource = frmimportpaym;
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Asks whether to prepare a CSV. Yes requests the CSV built under CsvFileName. No exports
        /// the grid on the selected tab to Excel. The addon client created first is used only for
        /// the option-history log on the No path.
        /// </summary>
        private void btnBasic_ExcelClick(object sender, BasicButtonArgs e)
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();


            // The answer arrives in WorkDone after cfw.Show, so everything that depends on it runs
            // inside the handler.
            ConfirmationWindow cfw = new ConfirmationWindow("Would you Wish To Prepare the Csv file ?", "Confirmation Window");
            cfw.WorkDone += (bool paraFlag) =>
                {
                    if (paraFlag == true)
                    {
                        // An empty CsvFileName means neither Refresh nor the second constructor
                        // supplied one.
                        if (CsvFileName != "")
                        {
                            _loWebSrv = ServiceFactory.CreateMyReportsClient();
                            _loWebSrv.BenChgCSVAsync(CsvFileName, OptionName);
                            _loWebSrv.BenChgCSVCompleted += new EventHandler<FenraTo.ReportDataProxy.BenChgCSVCompletedEventArgs>(_loWebSrv_BenChgCSVCompleted);
                        }
                        else
                        {
                            MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
                        }

                    }
                    else
                    {

                        // The first tab's export depends on the option. Each branch logs to option
                        // history, except GeneralDed2719, and passes its own file name, sheet name
                        // and header.
                        if (tbDpChargeI.IsSelected)
                        {
                            // The wait cursor set here is returned to an arrow by
                            // ExportGridToExcel after a successful export.
                            this.Cursor = Cursors.Wait;
                            if (OptionName == "HoldingTra1629")
                            {
                                mOptionHistory.OptionHistoryAsync("DaytoDay", "Gen. Ded. - HOLDING + TRANSACTION CHARGES - Beneficiary Charges - Excel Click", 1629);
                                ExportGridToExcel(grDpChargesI, "DP Charges I.xml", "DPCHGI", "DP Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CCLIENTNAME");
                            }

                            else if (OptionName == "GeneralDed2662")
                            {
                                mOptionHistory.OptionHistoryAsync("DaytoDay", "General Deduction - Contract Charges - Excel Click", 2662);
                                ExportGridToExcel(grDpChargesI, "Contract Charges", "CONTRA", "Contract Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CCLIENTNAME");
                            }

                            else if (OptionName == "PersonalAd2185")
                            {
                                mOptionHistory.OptionHistoryAsync("DaytoDay", "Personal Addon II - Span Late Payin Charges - Excel Click", 2185);
                                ExportGridToExcel(grDpChargesI, "Turnover Reversal Brokerage.xml", "TuRevBrok", "Turnover Reversal Brokerage Details Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CCLIENTNAME");
                            }

                            else if (OptionName == "PersonalAd2676")
                            {
                                mOptionHistory.OptionHistoryAsync("DaytoDay", "Gen. Ded. - HOLDING + TRANSACTION CHARGES - TurnOver Reversal Brokerage - Excel Click", 2676);
                                string UHeader = "Span Late Payin Charges F.Y. : " + CurrentCompany.FinancialYear;
                                UHeader += string.Format("Start Date : {0}   End Date : {1} |", dtStartDt.DateTime.ToString("dd/MM/yyyy"), dtToDate.DateTime.ToString("dd/MM/yyyy"));
                                ExportGridToExcel(grDpChargesI, "SpanLatePay.xml", "SpanLatePay", UHeader, "CCLIENTNAME");
                            }

                            else if (OptionName == "GeneralDed2719")
                            {
                                // The header is the title, run date and financial-year dates
                                // joined with "|" and ending in a trailing "|".
                                ExportGridToExcel(grDpChargesI, "Additional Surveillance Margin.xml", "ASM", "Additional Surveillance Margin for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CCLIENTNAME");
                            }
                        }
                        else if (tbDpChargeII.IsSelected)
                        {
                            // The second tab always exports grDpChargesII as DP Charges II,
                            // whatever the option.
                            this.Cursor = Cursors.Wait;
                            ExportGridToExcel(grDpChargesII, "DP Charges II.xml", "DPCHGI", "DP Charges for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CCLIENTNAME");
                        }
                        else if (tbFailureLog.IsSelected)
                        {
                            // The two failure-log tabs export different grids under the same file
                            // and sheet names, and both highlight the CDESCRIPTION field.
                            this.Cursor = Cursors.Wait;
                            ExportGridToExcel(grFailLog, "Failure Log.xml", "FailLog", "Failure Log Details Run Date : " + System.DateTime.Today+ "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CDESCRIPTION");
                        }
                        else if (tbFailLog1.IsSelected)
                        {
                            this.Cursor = Cursors.Wait;
                            ExportGridToExcel(grFail1Log, "Failure Log.xml", "FailLog", "Failure Log Details Run Date : " + System.DateTime.Today + "|Dates :" + CurrentCompany.FinStartdate + "  To :" + CurrentCompany.FinEnddate + "|", "CDESCRIPTION");
                        }
                    }
                };
            cfw.Show();

        }

        /// <summary>
        /// Exports the grid to Excel with the given header, the colour field shown in cyan, or asks
        /// for a Refresh when the grid holds no data. The wait cursor goes back to an arrow only
        /// after an export.
        /// </summary>
        private void ExportGridToExcel(GridControl grid, string fileName, string sheetName, string header, string colorField)
        {
            // A null ItemsSource means the grid was never filled by Refresh.
            if (grid.ItemsSource != null)
            {
                // ExportDataGrid gets the company's Telnofen, the colour field with "Cyan" and the
                // XL version setting, and returns an error text.
                string errMsg = TalteTra.ExportToExcel.ExportDataGrid(grid, fileName, sheetName, header, CurrentCompany.Telnofen, colorField, "Cyan", AppResources.XLVersion);

                // A non-blank error text is shown, but the cursor is still reset afterwards.
                if (!string.IsNullOrWhiteSpace(errMsg))
                {
                    MessageHelper.Show(errMsg, "Excel");
                }

                this.Cursor = Cursors.Arrow;
            }

            else
            {
                MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button");
            }
        }

        /// <summary>
        /// Only focus-loss validation counts. Choosing index 0 enables the book type and settlement
        /// fields; picking another item afterwards does not disable them again.
        /// </summary>
        private void cboSpecialJV_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                if (cboSpecialJV.SelectedIndex == 0)
                    cboBkpTyp.IsEnabled = txtSettle.IsEnabled = true;
            }
        }

        /// <summary>
        /// When Special JV is at index 0 and cboBkpTyp is enabled, book types are requested for the
        /// selected exchange and the company's firm number. The reply fills cboBkpTyp, and Refresh
        /// reads CGROUPCODE from it.
        /// </summary>
        private void cboExch_LostFocus(object sender, RoutedEventArgs e)
        {
            string _Exch = ((Model.getExchangemaster)cboExch.SelectedItem).CODE;
            // The request reuses the loWebSrv field, replacing the client that served the lookup
            // fill.
            if (cboSpecialJV.SelectedIndex == 0 && cboBkpTyp.IsEnabled)
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.BookTypeCodeAsync(_Exch, CurrentCompany.Firmnumber);
                loWebSrv.BookTypeCodeCompleted += new EventHandler<FenraTo.DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
            }
        }

        /// <summary>
        /// Space toggles the popup here; the combos below toggle on any key press.
        /// </summary>
        private void cbopScripOnce_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == System.Windows.Input.Key.Space)
            {
                if (cbopScripOnce.IsPopupOpen)
                    cbopScripOnce.ClosePopup();
                else
                    cbopScripOnce.ShowPopup();
            }
        }

        /// <summary>
        /// Any key, including Tab or arrows, opens or closes the popup. The same toggle is repeated
        /// for each combo below.
        /// </summary>
        private void cboFileGen_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboFileGen.IsPopupOpen)
                cboFileGen.ClosePopup();
            else
                cboFileGen.ShowPopup();

        }

        private void cboBothSide_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboBothSide.IsPopupOpen)
                cboBothSide.ClosePopup();
            else
                cboBothSide.ShowPopup();
        }

        private void cboExcludePOA_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboExcludePOA.IsPopupOpen)
                cboExcludePOA.ClosePopup();
            else
                cboExcludePOA.ShowPopup();

        }

        private void cboSpecialJV_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboSpecialJV.IsPopupOpen)
                cboSpecialJV.ClosePopup();
            else
                cboSpecialJV.ShowPopup();
        }

        private void cboExch_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboExch.IsPopupOpen)
                cboExch.ClosePopup();
            else
                cboExch.ShowPopup();
        }

        private void cboBkpTyp_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboBkpTyp.IsPopupOpen)
                cboBkpTyp.ClosePopup();
            else
                cboBkpTyp.ShowPopup();
        }

        private void cboValutaion_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboValutaion.IsPopupOpen)
                cboValutaion.ClosePopup();
            else
                cboValutaion.ShowPopup();
        }
        private void cboExcludeInActive_KeyDown(object sender, KeyEventArgs e)
        {
            if (cboExcludeInActive.IsPopupOpen)
                cboExcludeInActive.ClosePopup();
            else
                cboExcludeInActive.ShowPopup();
        }
        #endregion
        #region "Print"
        /// <summary>
        /// Only HoldingTra1629 has an export; other options do nothing here. The dialog offers
        /// entire-client, name-range or UDS selection for the PDF request sent when OK is pressed.
        /// </summary>
        private void ExportClick()
        {
            if (OptionName == "HoldingTra1629")
            {
                // dpChargesoffSetDetails is filled by a HoldingTra1629 Refresh, so an empty list
                // shows the Refresh message.
                if (dpChargesoffSetDetails.Count > 0)
                {
                    mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                    mOptionHistory.OptionHistoryAsync("DaytoDay", "Gen. Ded. - HOLDING + TRANSACTION CHARGES - Beneficiary Charges - Export Click", 1629);

                    // The dialog text and output list are prepared in the same way as in
                    // PrintClick, with the output limited to ExportToPDF on load.
                    BenChargBillPrintOption = new BillPrintOption(" ");
                    BenChargBillPrintOption.Loaded += (Src, ex) =>
                    {
                        BenChargBillPrintOption.ccboOutput.ItemsSource = (from Y in ((BenChargBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC as IEnumerable<Model.ComboBoxData>) where Y.CValueMember == PrintOutputSC.ExportToPDF.ToString() select Y).ToList();
                    };
                    BenChargBillPrintOption.OkClickEvent += new EventHandler(BenChargBillPrintOption_OkClickEvent);
                    // The UDS button opens the client picker through
                    // BenChargBillPrintOption_UDSClickEvent.
                    BenChargBillPrintOption.UDSClickEvent += new EventHandler(BenChargBillPrintOption_UDSClickEvent);
                    dxWindow = new BaseDXWindow()
                    {
                        Top = 0.0,
                        Left = 0.0,
                        Title = "Beneficiary Charges Window",
                        Content = BenChargBillPrintOption,
                    };
                    // Both fields now refer to one list, so resetting NSelect on every row also
                    // clears the ticks in dpChargesoffSetDetails, and each export starts with
                    // nothing selected.
                    dpTempChargesoffSetDetails = dpChargesoffSetDetails;
                    dpTempChargesoffSetDetails.ForEach(X => X.NSelect = false);
                    dxWindow.Closed += new EventHandler(dxWindow_Closed);
                    BenChargBillPrintOption.ccboOutput.SelectedIndex = 0;
                    // DPCHARGES is the default name; the box stays editable (IsReadOnly false,
                    // IsEnabled true).
                    BenChargBillPrintOption.ctxtFilename.Text = "DPCHARGES";

                    // Unlike PrintClick, the client group stays visible here so a range or UDS
                    // list can be chosen.
                    BenChargBillPrintOption.lytGrpClient.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.chkEntComp.IsChecked = false;
                    BenChargBillPrintOption.lytPDFZIP.Visibility = System.Windows.Visibility.Visible;
                    BenChargBillPrintOption.lytNoofCopies.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytGrpClient.View = DevExpress.Xpf.LayoutControl.LayoutGroupView.Group;
                    BenChargBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytItemEntAcc.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.cboBrokA.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.cboBrokB.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytItemClientAlpha.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytAlphaFrom.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.lytAlphaTo.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.layoutItem12.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytClientRange.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytClientUds.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.ctxtUdsSel.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytAccountFrom.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytAccountTo.Visibility = Visibility.Visible;
                    BenChargBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed;
                    BenChargBillPrintOption.ctxtFilename.IsReadOnly = false ;
                    BenChargBillPrintOption.ctxtFilename.IsEnabled = true;
                    dxWindow.ShowDialog();
                }
                else
                {
                    MessageHelper.Show("Please Click on Refresh. To Download the Data");
                }
            }
        }

        /// <summary>
        /// Clearing the reference here means later code does not act on a closed window.
        /// </summary>
        private void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Called for the range and UDS buttons of the dialog. A new picker window is built each
        /// time, its columns are set for the mode, and it opens without blocking.
        /// </summary>
        private void BenChargBillPrintOption_UDSClickEvent(object sender, EventArgs e)
        {
            // The sender's string form selects the mode; an empty string becomes "ClientFrom".
            OptionCalledFor = Convert.ToString(sender) == string.Empty ? "ClientFrom" : Convert.ToString(sender);
            frmSearch = new AppControls.LDSearchWindow();
            frmSearch.RadioButtonChecked += new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();
        }
        /// <summary>
        /// Detaches the radio-button and Closed handlers from the window that is closing; the next
        /// UDS click builds a new window.
        /// </summary>
        void frmSearch_Closed(object sender, EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            frmSearch.SearchDone += new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
        }
        /// <summary>
        /// The OK handler. PersonalAd2676 uploads the compressed span late rows, and the upload
        /// completion requests the PDF. Other options need ListFileName from a HoldingTra1629
        /// Refresh and send a PDF request with a client selection list built from the dialog
        /// choices.
        /// </summary>
        private void BenChargBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The dialog passes its options object as sender; later handlers read it through
            // _PrintOptionsSC.
            _PrintOptionsSC = (Model.PrintOptionsSC)sender;
            // The local starts true, so the entire-client choice sends the request with an empty
            // selection list.
            bool Criteria_Check = true; 
            if (OptionName == "PersonalAd2676")
            {
                if (_lstSpanLate != null && _lstSpanLate.Count > 0)
                {
                    // The rows are compressed to bytes and uploaded under an empty name; the
                    // dialog closes straight after StartUpload, and the reply arrives in the
                    // upload handlers.
                    byte[] zByteStream = DeCompressor.ExecuteCompressInByte(_lstSpanLate);
                    objUploader = new Uploader(string.Empty, zByteStream);
                    objUploader.UploadError += new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
                    objUploader.FileUploadCompleted += new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                    objUploader.StartUpload();
                    dxWindow.Close();
                }
                else
                {
                    base.IsLoading = false;

                    MessageHelper.Show("Please click refresh first", "Required");
                }

            }
            else
            {

                // A non-empty ListFileName shows that a HoldingTra1629 Refresh has completed.
                if (ListFileName != string.Empty)
                {
                    // The loading state set here is cleared by the PDF completion handler or by
                    // the failure branch below.
                    base.IsLoading = true;

                    List<dpChargesOffSet> dpChargesOffSet = new List<dpChargesOffSet>();
                    _loWebSrv = ServiceFactory.CreateMyReportsClient();
                    _loWebSrv.GetBenificiaryClientPDFCompleted += new EventHandler<ReportDataProxy.GetBenificiaryClientPDFCompletedEventArgs>(_loWebSrv_GetBenificiaryClientPDFCompleted);
                    // IsCompanyEntire converts to 1 or 0 for the request.
                    int IsCmpEntire = Convert.ToInt32(_PrintOptionsSC.IsCompanyEntire);
                    cBothSide = ((Model.tblld)cboBothSide.SelectedItem).Str1;
                    // The three flags are recomputed from the charge boxes as they are now, which
                    // may differ from the values used at Refresh.
                    bBenToPool = bOffMkt = bIntSettle = false;
                    if ((Convert.ToString(txtBenToPool.EditValue) != "0") & (Convert.ToString(txtBenToPool.EditValue) != "0.00"))
                        bBenToPool = true;
                    if ((Convert.ToString(txtOffmarket.EditValue) != "0") & (Convert.ToString(txtOffmarket.EditValue) != "0.00"))
                        bOffMkt = true;
                    if ((Convert.ToString(txtInterSettle.EditValue) != "0") & (Convert.ToString(txtInterSettle.EditValue) != "0.00"))
                        bIntSettle = true;
                    // Entire-client skips both blocks; RangeName then keeps its current value,
                    // which starts empty and is reset after each PDF reply.
                    if (!_PrintOptionsSC.IsClientEntire)
                    {
                        if (_PrintOptionsSC.IsRangeSelected)
                        {
                            RangeName = "Range";
                            // Either end is enough. With From "A" and To blank, two rows are still
                            // added, the second carrying the blank value.
                            if (!string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelFrom) || !string.IsNullOrWhiteSpace(_PrintOptionsSC.AlphaSelTo))
                            {
                                Criteria_Check = true;
                                dpChargesOffSet.Add(new dpChargesOffSet() { CCLIENTNAME = _PrintOptionsSC.AlphaSelFrom });
                                dpChargesOffSet.Add(new dpChargesOffSet() { CCLIENTNAME = _PrintOptionsSC.AlphaSelTo });
                            }
                            else Criteria_Check = false;
                        }
                        else if (!_PrintOptionsSC.IsRangeSelected)
                        {
                            RangeName = "UDS";
                            ListCode = _PrintOptionsSC.UdsSelTxt;
                            if (!string.IsNullOrWhiteSpace(ListCode))
                            {
                                Criteria_Check = true;
                                // StringSplitOptions.None keeps empty parts and nothing is
                                // trimmed, so "C01,,C02" adds three rows and the middle one has an
                                // empty code.
                                String[] tcTemFiles = ListCode.Split(new string[] { "," }, StringSplitOptions.None);
                                foreach (string tcTemFile in tcTemFiles)
                                {
                                    dpChargesOffSet.Add(new dpChargesOffSet() { CCLIENTCODE = tcTemFile.ToString() });
                                }
                            }
                            else Criteria_Check = false;
                        }
                    }

                    if (Criteria_Check)
                        _loWebSrv.GetBenificiaryClientPDFAsync(dtStartDt.DateTime, dtToDate.DateTime,
                                        CurrentCompany.Telnofen, ListFileName, IsCmpEntire, CurrentCompany.address1,
                                        CurrentCompany.address2, cBothSide, bBenToPool, bOffMkt, bIntSettle, dtEntryDt.DateTime, dpChargesOffSet, RangeName);
                    else
                    {
                        base.IsLoading = false;

                        MessageHelper.Show("Client Code / Client Name has not been Selected.");
                    }
                    // The dialog closes whether or not the request was sent.
                    dxWindow.Close();
                }
                else
                {
                    base.IsLoading = false;

                    MessageHelper.Show("Please click refresh first", "Required");
                }
            }
             
        }

        /// <summary>
        /// Removes itself, then continues only when the upload state text is "Uploaded". It asks
        /// for the span late PDF by the uploaded item's name, and the loading state is set after
        /// the call starts.
        /// </summary>
        private void objUploader_FileUploadCompleted(object sender, UploadItemEventArgs e)
        {
            objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);

            if (e.ItemInfo.State.ToString() == "Uploaded")
            {
                _loWebSrv = ServiceFactory.CreateMyReportsClient();
                ModBreakupParamSC loParam = new ModBreakupParamSC();
                // The dialog's company-entire choice becomes tnAngleselection as 1 or 0.
                loParam.tnAngleselection = Convert.ToInt32(_PrintOptionsSC.IsCompanyEntire);
                loParam.tcXmlFile = e.ItemInfo.Name;
                _loWebSrv.GetSpanLatepayPDFCompleted += new EventHandler<ReportDataProxy.GetSpanLatepayPDFCompletedEventArgs>(_loWebSrv_GetSpanLatepayPDFCompleted);
                _loWebSrv.GetSpanLatepayPDFAsync(loParam);
                base.IsLoading = true;
                loParam = null;
            }
        }
        /// <summary>
        /// Removes itself and clears the loading flag. On success it shows a message, then opens a
        /// save dialog whatever button closed that message. DownloadEngine writes the report file
        /// into the chosen stream, and a loading panel stays up until
        /// DwnldEng_DownloadFileCompleted.
        /// </summary>
        void _loWebSrv_GetSpanLatepayPDFCompleted(object sender, FenraTo.ReportDataProxy.GetSpanLatepayPDFCompletedEventArgs e)
        {
            _loWebSrv.GetSpanLatepayPDFCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetSpanLatepayPDFCompletedEventArgs>(_loWebSrv_GetSpanLatepayPDFCompleted);
            base.IsLoading = false;

            string tcFilename = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                ErrorWindow.Result paraResult1 = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);
                try
                {
                    DwnldEng = new DownloadEngine();
                    DwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DwnldEng_DownloadFileCompleted);
                    // A null result leaves the file name empty, so the default name is only the
                    // dialog's cFileName.
                    if (e.Result != null)
                        tcFilename = e.Result.ZipName;
                    SaveFileDialog _sfd = new SaveFileDialog();
                    // Example: cFileName "SPANLATEPAY" and a returned name "1.zip" give the
                    // default name "SPANLATEPAY1.zip".
                    _sfd.DefaultFileName = _PrintOptionsSC.cFileName + tcFilename;
                    bool? dialogResult = _sfd.ShowDialog();
                    if (dialogResult == true)
                    {
                        DwnldEng.fileStream = _sfd.OpenFile();
                        DwnldEng.fileDialog = _sfd;
                        DwnldEng.DownloadReportFile(tcFilename, _sfd.FileName);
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
        /// Hide Dock When it is being Closed
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DockLayout_DockItemHidden(object sender, DevExpress.Xpf.Docking.Base.ItemEventArgs e)
        {
            // Hiding a dock item turns Refresh, Excel and Print off, and SendSms too for the
            // options that use it.
            EnableDisableCrud(false);
        }
        /// <summary>
        /// Hide Dock When it is Expanded (Maximized)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DockLayout_DockItemExpanded(object sender, DevExpress.Xpf.Docking.Base.DockItemExpandedEventArgs e)
        {
            // Expanding a dock item turns the same actions back on.
            EnableDisableCrud(true);
        }
        /// <summary>
        /// Hide Dock When it is Isolated (Maximized Floating Windows & Floating Window)
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void DockLayout_DockItemCollapsed(object sender, DevExpress.Xpf.Docking.Base.DockItemCollapsedEventArgs e)
        {
            // Attached in both constructors and detached in Dispose.
            EnableDisableCrud(false);
        }
        #endregion
        #region "Checked Event"
        /// <summary>
        /// Ticking the header box ticks every visible exchange row.
        /// </summary>
        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            ExecuteSelectAllExchange(true);
        }
        #endregion
        #region "UnChecked Event"
        /// <summary>
        /// Unticking clears every visible exchange row.
        /// </summary>
        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            ExecuteSelectAllExchange(false);
        }
        #endregion
        /// <summary>
        /// Loads the lookups from fixed container positions. Positions 0 to 3 are shared:
        /// exchange/book types, narrations, series and Y/N constants. After that, most options read
        /// accounts, states, valuations, exchanges and settlement charges from 4 to 8.
        /// PersonalAd2185 reads two account lists at 4 and 5, exchanges at 6 and charges at 7.
        /// </summary>
        void loWebSrv_FillBeneficaryChargesCompleted(object sender, FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs e)
        {
            // Dispose sets loWebSrv to null, so a reply that arrives after the screen is closed
            // stops here.
            if (loWebSrv == null) return;
            loWebSrv.FillBeneficaryChargesCompleted -= new EventHandler<FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs>(loWebSrv_FillBeneficaryChargesCompleted);
            base.IsLoading = false;

            List<ListContainer> tmpList = null;
            // Nothing is loaded unless the error check and the decompression both succeed.
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out tmpList, true, "", ""))
            {
                if (tmpList != null)
                {
                    ((DevExpress.Xpf.Editors.LookUpEditBase)leExchBookType).ItemsSource = DeCompressor.Execute<List<getExchBookType>>(tmpList[0].ListItem, "");
                    cboNarration.ItemsSource = DeCompressor.Execute<List<getNarrationmaster>>(tmpList[1].ListItem, "");
                    cboNarration.DisplayMember = "CODE";
                    cboNarration.ValueMember = "CODE";
                    cboSeriesCode.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(tmpList[2].ListItem, "");
                    cboSeriesCode.DisplayMember = "SERIESCODE";
                    cboSeriesCode.ValueMember = "SERIESCODE";
                    cboSeriesCode.SelectedIndex = 0;
                    // One Y/N list object is shared by several combos, each with its own default:
                    // file gen 0, special JV 1, exclude POA 0, exclude inactive 1, per-scrip 0,
                    // both side 1.
                    List<Model.tblld> ldsdconst = DeCompressor.Execute<List<Model.tblld>>(tmpList[3].ListItem, "");
                    cboFileGen.ItemsSource = ldsdconst;
                    cboFileGen.DisplayMember = "Str2";
                    cboFileGen.ValueMember = "Str1";
                    cboFileGen.SelectedIndex = 0;
                    cboSpecialJV.ItemsSource = ldsdconst;
                    cboSpecialJV.DisplayMember = "Str2";
                    cboSpecialJV.ValueMember = "Str1";
                    // Starting Special JV at index 1 means the index-0 rules in
                    // cboSpecialJV_LostFocus and cboExch_LostFocus stay off until the user picks
                    // index 0.
                    cboSpecialJV.SelectedIndex = 1;

                    cboExcludePOA.ItemsSource = ldsdconst;
                    cboExcludePOA.DisplayMember = "Str2";
                    cboExcludePOA.ValueMember = "Str1";
                    cboExcludePOA.SelectedIndex = 0;
                    cboExcludeInActive.ItemsSource = ldsdconst;
                    cboExcludeInActive.DisplayMember = "Str2";
                    cboExcludeInActive.ValueMember = "Str1";
                    cboExcludeInActive.SelectedIndex = 1;
                    // These options share the layout where position 4 holds credit accounts, 5
                    // states and 6 valuations.
                    if (OptionName == "HoldingTra1629" || OptionName == "brBenChgScheduler" || OptionName == "GeneralDed2662" || OptionName == "PersonalAd2676" || OptionName == "GeneralDed2719" || OptionName == "brperadd22948")
                    {
                        cbopScripOnce.ItemsSource = ldsdconst;
                        cbopScripOnce.DisplayMember = "Str2";
                        cbopScripOnce.ValueMember = "Str1";
                        cbopScripOnce.SelectedIndex = 0;
                        cboBothSide.ItemsSource = ldsdconst;
                        cboBothSide.DisplayMember = "Str2";
                        cboBothSide.ValueMember = "Str1";
                        cboBothSide.SelectedIndex = 1;

                        ldsdconst = null;

                        // Setting the local list to null above does not affect the combos, which
                        // keep their own reference.
                        cboCrAccount.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(tmpList[4].ListItem, "");
                        cboCrAccount.DisplayMember = "OOWNCODE";
                        cboCrAccount.ValueMember = "OOWNCODE";
                        cboCrAccount.SelectedIndex = 0;
                        // brperadd22948 puts the text "SYS1" in the credit account box over the
                        // index-0 selection; Refresh sends cboCrAccount.Text as the offset
                        // account.
                        if (OptionName == "brperadd22948")
                            cboCrAccount.Text = "SYS1";

                        // A state list is loaded into cboStateLookup, whose text Refresh sends as
                        // tcServicestate.
                        List<StateSC> lstStateSC = DeCompressor.Execute<List<StateSC>>(tmpList[5].ListItem, "");
                        cboStateLookup.ItemsSource = lstStateSC;
                        cboStateLookup.SelectedIndex = 0;
                        lstStateSC = null;

                        // Valuation starts at index 1; Refresh maps the Str1 value "V" to
                        // tnInpercentage 1.
                        List<Model.tblld> lstLdsValution = DeCompressor.Execute<List<Model.tblld>>(tmpList[6].ListItem, "");
                        cboValutaion.ItemsSource = lstLdsValution;
                        cboValutaion.DisplayMember = "Str2";
                        cboValutaion.ValueMember = "Str1";
                        cboValutaion.SelectedIndex = 1;
                        lstLdsValution = null;
                    }
                    else if (OptionName == "PersonalAd2185")
                    {
                        // PersonalAd2185 has its own brokerage set-off account list at position 4,
                        // and the credit accounts move to 5.
                        cboBrokSetOff.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(tmpList[4].ListItem, "");
                        cboBrokSetOff.DisplayMember = "OOWNCODE";
                        cboBrokSetOff.ValueMember = "OOWNCODE";
                        cboBrokSetOff.SelectedIndex = 0;

                        cboCrAccount.ItemsSource = DeCompressor.Execute<List<getClientlisttable>>(tmpList[5].ListItem, "");
                        cboCrAccount.DisplayMember = "OOWNCODE";
                        cboCrAccount.ValueMember = "OOWNCODE";
                        cboCrAccount.SelectedIndex = 0;
                    }

                    // Both exchange combos share one list. Example: PersonalAd2185 reads position
                    // 6, every other option position 7.
                    cboExch.ItemsSource = cboExchFilter.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(tmpList[OptionName == "PersonalAd2185" ? 6 : 7].ListItem, "");
                    cboExch.DisplayMember = "CODE";
                    cboExch.ValueMember = "CODE";
                    cboExch.SelectedIndex = 0;

                    cboExchFilter.DisplayMember = "CODE";
                    cboExchFilter.ValueMember = "CODE";
                    cboExchFilter.SelectedIndex = 0;

                    // brperadd22948 has no settlement-charge list. Other options take the default
                    // charges from the first row, at position 7 for PersonalAd2185 and 8
                    // otherwise.
                    if (OptionName != "brperadd22948")
                    {
                        List<Model.BeneficarySettlementCharges> lstSubFee = DeCompressor.Execute<List<Model.BeneficarySettlementCharges>>(tmpList[OptionName == "PersonalAd2185" ? 7 : 8].ListItem, "");
                        // Values go in as text, and the Refresh flags later compare EditValue with
                        // "0" and "0.00".
                        txtBenToPool.EditValue = lstSubFee[0].NGLOBALBENTOPOOLCHG.ToString();
                        txtOffmarket.EditValue = lstSubFee[0].NOFFMARKETCHG.ToString();
                        txtInterSettle.EditValue = lstSubFee[0].NINTSETTLECHG.ToString();
                    }
                    // Only these three options build the settlement filter here; the others leave
                    // tcTempSettlement unset until the lookup popup is closed.
                    if (OptionName == "HoldingTra1629" || OptionName == "brBenChgScheduler" || OptionName == "GeneralDed2662")
                        getExchBookType();
                    dtEntryDt.Focus();
                }
            }
        }
        #region Refresh_ParameterClick
        /// <summary>
        /// Removes itself and stops the loading state and timer. It then unpacks the container list
        /// according to the option: grids, failure logs, a possible Jv Import tab and optional zip
        /// saving. The file-gen choice is read first because several branches offer the zip only
        /// when it is "Y".
        /// </summary>
        private void _loWebSrv_RefreshBenChgParamCompleted(object sender, FenraTo.ReportDataProxy.RefreshBenChgParamCompletedEventArgs e)
        {
            _loWebSrv.RefreshBenChgParamCompleted -= new EventHandler<FenraTo.ReportDataProxy.RefreshBenChgParamCompletedEventArgs>(_loWebSrv_RefreshBenChgParamCompleted);
            base.IsLoading = false;
            myFlipper.StopTimer();
            List<ListContainer> lstListContainer = null;
            List<Model.clsZipFile> zipstr = null;
            // The Str1 of the file-generation combo; "Y" turns on the save prompts below.
            string mZipFile=((Model.tblld)cboFileGen.SelectedItem).Str1;

            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstListContainer, true, "", ""))
            {
                if (lstListContainer != null)
                {
                    if (OptionName == "HoldingTra1629")
                    {
                        // The CSV name from this reply is what the Excel click will request later.
                        CsvFileName = e.CsvFileName;

                        // ListFileName records that Refresh ran and is later sent with the PDF
                        // request.
                        ListFileName = e.Result.ZipName;

                        // The criteria pane is hidden so the result tabs take the space.
                        DockLayout.DockController.Hide(DockLayout.LayoutRoot["pDpChg"]);
                        if (AppResources.LDDalvezo)
                        {
                            // The Dalvezo layout reads its one grid from position 1, not 0.
                            zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[1].ListItem, "");
                            // DeSerializeLarge rebuilds the rows from the zipped chunks; the list
                            // is kept in server order for ExportClick and the client picker.
                            dpChargesoffSetDetails = DeCompressor.DeSerializeLarge<dpChargesOffSet>(zipstr, true, "");
                            zipstr = null;


                            // The grid gets a sequence sorted by client name, while
                            // dpChargesoffSetDetails itself is not reordered.
                            grDpChargesI.ItemsSource = (dpChargesoffSetDetails).OrderBy(x => x.CCLIENTNAME);
                        }
                        else
                        {
                            // Standard layout: position 0 fills the first DP grid, 1 the second, 2
                            // the failure log and 3 the JV rows.
                            zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[0].ListItem, "");
                            dpChargesoffSetDetails = DeCompressor.DeSerializeLarge<dpChargesOffSet>(zipstr, true, "");
                            zipstr = null;


                            grDpChargesI.ItemsSource = (dpChargesoffSetDetails).OrderBy(x => x.CCLIENTNAME);
                            List<dpChargesOffSet> dpChargesoffSetDetails1 = new List<dpChargesOffSet>();
                            // Second DP grid, sorted by client name.
                            zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[1].ListItem, "");
                            dpChargesoffSetDetails1 = DeCompressor.DeSerializeLarge<dpChargesOffSet>(zipstr, true, "");
                            zipstr = null;


                            grDpChargesII.ItemsSource = (dpChargesoffSetDetails1).OrderBy(x => x.CCLIENTNAME);
                            List<getBeneficaryCharges> getdata = new List<getBeneficaryCharges>();
                            // The failure rows go into grFailLog.
                            zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[2].ListItem, "");
                            getdata = DeCompressor.DeSerializeLarge<getBeneficaryCharges>(zipstr, true, "");
                            zipstr = null;

                            grFailLog.ItemsSource = getdata;

                            List<ScJvImport> getdata1 = new List<ScJvImport>();
                            // JV rows arrive already decompressed, not zipped; a non-empty list
                            // opens a Jv Import tab that shows them.
                            getdata1 = DeCompressor.Execute<List<ScJvImport>>(lstListContainer[3].ListItem, "");

                            if (getdata1 != null && getdata1.Count > 0)
                            {

                                Import.PaymentImport pymentImport = new Import.PaymentImport(null, "ImportUtil742","",null,false);
                                AddTabItem(pymentImport, "Jv Import");

                                pymentImport.grdPaymentImport.ItemsSource = getdata1;
                            }

                            // The zip is offered only when file generation is "Y" and a zip name
                            // came back.
                            if (mZipFile == "Y" && !string.IsNullOrWhiteSpace(e.SaveFile.ZipName))
                            {

                                // Declining the save also skips the database messages on this
                                // path.
                                ErrorWindow.Result ldesult2 = MessageHelper.Show("Do you want to Save ?", "Journal Voucher Charges", MsgBoxBtnType.YesNo);
                                if (ldesult2 == ErrorWindow.Result.Yes)
                                {

                                    SaveFileDialog sfd1 = new SaveFileDialog();
                                    sfd1.DefaultExt = "*.zip";
                                    sfd1.Filter = "zip File (*.zip)|*.txt|" + "All files (*.*)|*.*";
                                    sfd1.DefaultFileName = e.SaveFile.ZipName + ".zip";
                                    sfd1.FilterIndex = 1;
                                    bool? dialogResult1 = sfd1.ShowDialog();

                                    if (dialogResult1 == true)
                                    {
                                        // Closing the writer also closes the file stream it wraps.
                                        BinaryWriter writer1 = new BinaryWriter(sfd1.OpenFile());
                                        writer1.Write(e.SaveFile.ZipStream);
                                        writer1.Close();
                                        ErrorWindow.Result ldesult7 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OpenFile);
                                        // Open unzips and opens the saved file; Ok goes on to the
                                        // database messages.
                                        if (ldesult7 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(sfd1.FileName);

                                        if (ldesult7 == ErrorWindow.Result.Ok)
                                        {
                                            // A "99" prefix marks a save that went through. Both
                                            // "99" shows the combined message, while one "99" with
                                            // the other empty names that file alone. Example: jv
                                            // "99..." with dp "" shows the Journal Voucher
                                            // message. Other combinations show nothing.
                                            if (e.jvSaveFileMsg.StartsWith("99") && e.dpSaveFileMsg.StartsWith("99"))
                                            {
                                                MessageHelper.Show("Journal Voucher & DP Charges File Saved Successfully to Database");
                                            }
                                            else if (e.jvSaveFileMsg == "" && e.dpSaveFileMsg.StartsWith("99"))
                                            {
                                                MessageHelper.Show("DP Charges File Saved Successfully to Database");
                                            }
                                            else if (e.jvSaveFileMsg.StartsWith("99") && e.dpSaveFileMsg == "")
                                            {
                                                MessageHelper.Show("Journal Voucher File Saved Successfully to Database");
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                // Without a zip, the same database messages are shown straight
                                // away.
                                if (e.jvSaveFileMsg.StartsWith("99") && e.dpSaveFileMsg.StartsWith("99"))
                                {
                                    MessageHelper.Show("Journal Voucher & DP Charges File Saved Successfully to Database");
                                }
                                else if (e.jvSaveFileMsg == "" && e.dpSaveFileMsg.StartsWith("99"))
                                {
                                    MessageHelper.Show("DP Charges File Saved Successfully to Database");
                                }
                                else if (e.jvSaveFileMsg.StartsWith("99") && e.dpSaveFileMsg == "")
                                {
                                    MessageHelper.Show("Journal Voucher File Saved Successfully to Database");
                                }
                            }
                        }
                    }
                    else if (OptionName == "PersonalAd2185")
                    {
                        // PersonalAd2185 puts its turnover rows from position 0 into the first
                        // grid, and the failure rows from position 2 fill both failure-log grids.
                        CsvFileName = e.CsvFileName;
                        DockLayout.DockController.Hide(DockLayout.LayoutRoot["pDpChg"]);
                        zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[0].ListItem, "");
                        List<ModTurnOverFinal> dpmodTurnOverFinal = DeCompressor.DeSerializeLarge<ModTurnOverFinal>(zipstr, true, "");
                        zipstr = null;


                        grDpChargesI.ItemsSource = dpmodTurnOverFinal;

                        List<getBeneficaryCharges> getdata = new List<getBeneficaryCharges>();
                        zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[2].ListItem, "");
                        getdata = DeCompressor.DeSerializeLarge<getBeneficaryCharges>(zipstr, true, "");
                        zipstr = null;

                        grFail1Log.ItemsSource = getdata;

                        List<getBeneficaryCharges> getdata1 = new List<getBeneficaryCharges>();

                        zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[2].ListItem, "");
                        getdata1 = DeCompressor.DeSerializeLarge<getBeneficaryCharges>(zipstr, true, "");
                        zipstr = null;

                        grFailLog.ItemsSource = getdata1;

                        if (mZipFile == "Y")
                        {

                            ErrorWindow.Result ldesult2 = MessageHelper.Show("Do you want to Save ?", "Turnover Reversal Brokerage", MsgBoxBtnType.YesNo);
                            if (ldesult2 == ErrorWindow.Result.Yes)
                            {

                                SaveFileDialog sfd1 = new SaveFileDialog();
                                sfd1.DefaultExt = "*.zip";
                                sfd1.Filter = "zip File (*.zip)|*.txt|" + "All files (*.*)|*.*";
                                // Here the default save name is the returned name as is, with no
                                // ".zip" added.
                                sfd1.DefaultFileName = e.SaveFile.ZipName;
                                sfd1.FilterIndex = 1;
                                bool? dialogResult1 = sfd1.ShowDialog();

                                if (dialogResult1 == true)
                                {
                                    BinaryWriter writer1 = new BinaryWriter(sfd1.OpenFile());
                                    writer1.Write(e.SaveFile.ZipStream);
                                    writer1.Close();
                                    ErrorWindow.Result ldesult7 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OpenFile);
                                    if (ldesult7 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(sfd1.FileName);
                                }
                            }
                        }
                    }
                    else if (OptionName == "GeneralDed2662" || OptionName == "PersonalAd2676" || OptionName == "GeneralDed2719")
                    {
                        // These three options re-enable the toolbar once results are in.
                        EnableDisableCrud(true);
                        CsvFileName = e.CsvFileName;
                        DockLayout.DockController.Hide(DockLayout.LayoutRoot["pDpChg"]);
                        // Position 0 holds the rows, position 1 the failure log and position 2 the
                        // zip offered for saving.
                        zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[0].ListItem, "");
                        // The two general-deduction options use ModTurnOverFinal rows kept in
                        // dpModTurnOverFinal.
                        if (OptionName == "GeneralDed2662" || OptionName == "GeneralDed2719")
                        {
                            dpModTurnOverFinal = DeCompressor.DeSerializeLarge<ModTurnOverFinal>(zipstr, true, "");
                            grDpChargesI.ItemsSource = dpModTurnOverFinal;
                        }
                        else if (OptionName == "PersonalAd2676")
                        {
                            // Span late rows are kept in _lstSpanLate, which PrintClick and the OK
                            // upload read later.
                            _lstSpanLate = DeCompressor.DeSerializeLarge<modSpanLatePayinCharges>(zipstr, true, "");
                            grDpChargesI.ItemsSource = _lstSpanLate;

                        }
                        zipstr = null;
                        List<getBeneficaryCharges> getdata = new List<getBeneficaryCharges>();
                        // The failure log here is at position 1, not 2 as in the other branches.
                        zipstr = DeCompressor.Execute<List<clsZipFile>>(lstListContainer[1].ListItem, "");
                        getdata = DeCompressor.DeSerializeLarge<getBeneficaryCharges>(zipstr, true, "");
                        zipstr = null;

                        grFailLog.ItemsSource = getdata;

                        getdata = null;

                        // With file generation "Y", e.SaveFile is decompressed into JV rows for a
                        // new Jv Import tab, and the zip at position 2 is offered for saving.
                        if (mZipFile == "Y")
                        {
                            List<ScJvImport> getdata1 = new List<ScJvImport>();

                            // For these options SaveFile carries JV rows, while HoldingTra1629
                            // writes the bytes of SaveFile as a zip.
                            DeCompressor.Execute<List<ScJvImport>>(e.SaveFile, out getdata1, false, "", "");

                            Import.PaymentImport pymentImport = new Import.PaymentImport(null, "ImportUtil742", "",null,false);
                            AddTabItem(pymentImport, "Jv Import");

                            pymentImport.grdPaymentImport.ItemsSource = getdata1;

                            ErrorWindow.Result ldesult2 = MessageHelper.Show("Do you want to Save ?", "Save", MsgBoxBtnType.YesNo);
                            if (ldesult2 == ErrorWindow.Result.Yes)
                            {
                                // Position 2 is decompressed straight into a clsZipFile that holds
                                // the name and bytes to write.
                                Model.clsZipFile zipstrSave = DeCompressor.Execute<Model.clsZipFile>(lstListContainer[2].ListItem, "");
                                SaveFileDialog sfd1 = new SaveFileDialog();
                                sfd1.DefaultExt = "*.zip";
                                sfd1.Filter = "zip File (*.zip)|*.txt|" + "All files (*.*)|*.*";
                                sfd1.DefaultFileName = zipstrSave.ZipName;
                                sfd1.FilterIndex = 1;
                                bool? dialogResult1 = sfd1.ShowDialog();

                                if (dialogResult1 == true)
                                {
                                    BinaryWriter writer1 = new BinaryWriter(sfd1.OpenFile());
                                    writer1.Write(zipstrSave.ZipStream);
                                    writer1.Close();
                                    ErrorWindow.Result ldesult7 = MessageHelper.Show("Files saved successfully", "Saved Completed", MsgBoxBtnType.OpenFile);
                                    if (ldesult7 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(sfd1.FileName);
                                }
                                zipstrSave = null;
                                sfd1 = null;
                            }
                        }
                    }
                }
            }
        }
        #endregion
        #region CsvBenificiaryClick
        /// <summary>
        /// Removes itself and, on success, asks whether to download the CSV. On Yes the zip bytes
        /// from the reply are written to the file chosen in the save dialog.
        /// </summary>
        private void _loWebSrv_BenChgCSVCompleted(object sender, FenraTo.ReportDataProxy.BenChgCSVCompletedEventArgs e)
        {
            _loWebSrv.BenChgCSVCompleted -= new EventHandler<FenraTo.ReportDataProxy.BenChgCSVCompletedEventArgs>(_loWebSrv_BenChgCSVCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {
                // The bytes are captured before the question so the WorkDone lambda can write them
                // later.
                byte[] mZipFile = e.Result.ZipStream;
                ConfirmationWindow cfw = new ConfirmationWindow("Would you Wish To Download the Csv file ?", "Confirmation Window");
                cfw.WorkDone += (bool paraFlag1) =>
                {
                    if (paraFlag1 == true)
                    {

                        SaveFileDialog sfd1 = new SaveFileDialog();
                        sfd1.DefaultExt = "*.Zip";
                        sfd1.Filter = "All files (*.Zip)|*.Zip";
                        String zFileName = e.Result.ZipName;
                        // The returned name gets ".csv" replaced with ".zip", so "DPCHG.csv" is
                        // offered as "DPCHG.zip".
                        zFileName = zFileName.Replace(".csv", ".zip");
                        sfd1.DefaultFileName = zFileName;

                        bool? dialogResult1 = sfd1.ShowDialog();

                        if (dialogResult1 == true)
                        {
                            // Closing the writer also closes the chosen file stream.
                            BinaryWriter writer1 = new BinaryWriter(sfd1.OpenFile());

                            writer1.Write(mZipFile);
                            writer1.Close();
                            ErrorWindow.Result ldesult9 = MessageHelper.Show("Csv file Downloaded Successfully", "Message", MsgBoxBtnType.OpenFile);
                            if (ldesult9 == ErrorWindow.Result.Open) DeCompressor.UnZipFileOpen(sfd1.FileName);
                        }
                    }

                };
                cfw.Show();
            }
        }
        #endregion


        /// <summary>
        /// Removes itself, clears the loading flag and, when decompression succeeds, binds the book
        /// types with CBOOKTYPE shown and CGROUPCODE as the value that Refresh sends.
        /// </summary>
        private void loWebSrv_BookTypeCodeCompleted(object sender, FenraTo.DayToDayProxy.BookTypeCodeCompletedEventArgs e)
        {
            loWebSrv.BookTypeCodeCompleted -= new EventHandler<FenraTo.DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
            base.IsLoading = false;

            List<Model.BookTypeDet> objbooktype = null;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute<List<Model.BookTypeDet>>(e.Result, out objbooktype, true, "", ""))
            {
                if (objbooktype != null)
                {
                    // The first book type is selected, so Refresh always has an item to cast when
                    // Special JV is "Y".
                    cboBkpTyp.ItemsSource = objbooktype;
                    cboBkpTyp.DisplayMember = "CBOOKTYPE";
                    cboBkpTyp.ValueMember = "CGROUPCODE";
                    cboBkpTyp.SelectedIndex = 0;
                }
            }
        }


        /// <summary>
        /// Removes itself, clears the loading flag and resets RangeName for the next OK. It offers
        /// the download only when the success message is closed with Ok.
        /// </summary>
        private void _loWebSrv_GetBenificiaryClientPDFCompleted(object sender, FenraTo.ReportDataProxy.GetBenificiaryClientPDFCompletedEventArgs e)
        {
            _loWebSrv.GetBenificiaryClientPDFCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBenificiaryClientPDFCompletedEventArgs>(_loWebSrv_GetBenificiaryClientPDFCompleted);
            base.IsLoading = false;
            // RangeName is reset before the error check, so a failed request also clears it.
            RangeName = string.Empty;
            if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
            {

                ErrorWindow.Result paraResult1 = MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.Ok);

                if (paraResult1 == ErrorWindow.Result.Ok)
                {
                    try
                    {
                        DwnldEng = new DownloadEngine();
                        DwnldEng.DownloadFileCompleted += new DownloadEngine.DownloadCompleted(DwnldEng_DownloadFileCompleted);
                        // The returned zip name is used both as the default save name and as the
                        // server file to download.
                        String tcFilename = e.Result.ZipName;
                        SaveFileDialog _sfd = new SaveFileDialog();
                        _sfd.DefaultFileName = tcFilename;
                        bool? dialogResult = _sfd.ShowDialog();
                        if (dialogResult == true)
                        {
                            DwnldEng.fileStream = _sfd.OpenFile();
                            DwnldEng.fileDialog = _sfd;
                            DwnldEng.DownloadReportFile(tcFilename, _sfd.FileName);
                            StartLoadingPanel("Downloading Files..");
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
        /// Clears the loading panel started by the PDF handlers and detaches itself from the engine
        /// that finished.
        /// </summary>
        void DwnldEng_DownloadFileCompleted(string DownloadFile)
        {
            base.IsLoading = false;
            DwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DwnldEng_DownloadFileCompleted);
            MessageHelper.Show("File Downloaded Successfully");
        }
        /// <summary>
        /// Upload failures clear the loading state and show the uploader's message; nothing is sent
        /// for PDF.
        /// </summary>
        void objUploader_UploadError(object sender, UploadErrorEventArgs e)
        {
            objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            base.IsLoading = false;
            MessageHelper.Show(e.Message);
        }
        #region "LDSearchWindow Event"
        /// <summary>
        /// Range mode fills From first, then To. UDS mode joins the codes of ticked rows into the
        /// dialog's UDS box. On success the window hides and the radio handler is removed;
        /// exceptions are logged and the window stays.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    // ClientFrom and ClientTo behave the same way; the From box being empty or
                    // filled decides which box gets the pick.
                    if ((OptionCalledFor == "ClientFrom") | (OptionCalledFor == "ClientTo"))
                    {
                        if (frmSearch.GridControl.IsValidRowHandle(frmSearch.TableView.FocusedRowHandle))
                        {
                            dpChargesOffSet lClientList = frmSearch.TableView.DataControl.SelectedItem as dpChargesOffSet;
                            if ((OptionCalledFor == "ClientFrom") | (OptionCalledFor == "ClientTo"))
                            {
                                // Filling From first means the range can be built by two picks in
                                // a row.
                                if (BenChargBillPrintOption.ctxtClientFrom.Text == string.Empty)
                                {
                                    BenChargBillPrintOption.ctxtClientFrom.Text = lClientList.CCLIENTNAME;
                                }
                                else if (BenChargBillPrintOption.ctxtClientFrom.Text != string.Empty)
                                {
                                    // string.Compare decides the order. With From "BETA", picking
                                    // "ALPHA" gives a positive result, so To is cleared and the
                                    // message is shown.
                                    if (string.Compare(BenChargBillPrintOption.ctxtClientFrom.Text, lClientList.CCLIENTNAME) > 0)
                                    {
                                        MessageHelper.Show("End Client Name Should be greater than Start Client Name");
                                        BenChargBillPrintOption.ctxtClientTo.Text = string.Empty;
                                    }
                                    else
                                    {
                                        BenChargBillPrintOption.ctxtClientTo.Text = lClientList.CCLIENTNAME;
                                    }
                                }
                            }
                        }
                    }
                    // Codes of ticked rows are joined with commas and the trailing comma is
                    // dropped, so ticks on C01 and C02 give "C01,C02". With nothing ticked the
                    // string is empty and Substring throws, and the catch logs it.
                    if (OptionCalledFor == "UDS")
                    {
                        string UdsQry = "";
                        IList<dpChargesOffSet> lstClientSelected = new List<dpChargesOffSet>();
                        List<dpChargesOffSet> dpChargesOffSetDump = new List<dpChargesOffSet>();
                        // The ticks are read from dpTempChargesoffSetDetails because the picker
                        // grid's rows are the same objects: Distinct and OrderBy return the
                        // original rows, not copies.
                        dpChargesOffSetDump = dpTempChargesoffSetDetails;
                        dpChargesOffSetDump = dpChargesOffSetDump.Where(x => x.NSelect).ToList();
                        foreach (dpChargesOffSet list in dpChargesOffSetDump)
                        {
                            if (list.NSelect)
                            {
                                UdsQry += list.CCLIENTCODE + ",";
                            }
                        }
                        // The result replaces whatever the UDS box held before.
                        BenChargBillPrintOption.ctxtUdsSel.Text = UdsQry.Substring(0, UdsQry.Length - 1);
                    }
                    // Hiding instead of closing keeps the window for reuse until the next UDS
                    // click replaces it.
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                    return;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Treats two rows as equal when their client codes match, so Distinct in LoadClientList
        /// keeps only the first row met for each client.
        /// </summary>
        public class ListComparer : IEqualityComparer<dpChargesOffSet>
        {

            /// <summary>
            /// Only CCLIENTCODE is compared; name and branch are ignored.
            /// </summary>
            public bool Equals(dpChargesOffSet x, dpChargesOffSet y)
            {
                if (x.CCLIENTCODE == y.CCLIENTCODE)
                {
                    return true;
                }
                else return false;


            }

            // If Equals() returns true for a pair of objects 
            // then GetHashCode() must return the same value for these objects.

            public int GetHashCode(dpChargesOffSet obj)
            {
                // The hash is taken from the same code Equals compares, as Distinct requires.
                return obj.CCLIENTCODE.GetHashCode();
            }

        }
        private string FormatUDSFiled(string _OldString, string _NewString)
        {
            string NewData = string.Empty;
            NewData = _OldString;

            String[] updatedList = _NewString.Split(',');
            foreach (string temp in updatedList)
            {
                if (temp.Trim() != string.Empty)
                {
                    if (!_OldString.Contains(temp))
                        NewData = NewData + string.Format(",{0}", temp);
                }
            }

            if (NewData.Length > 0)
                if (NewData.Substring(0, 1).Contains(","))
                    NewData = NewData.Substring(1, NewData.Length - 1);

            return NewData;
        }
        #endregion
        /// <summary>
        /// Filters the picker by the clicked button's text: "All" becomes a blank that shows every
        /// client, "0-9" picks names that do not start with a letter, and any other text is a name
        /// prefix.
        /// </summary>
        private void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
            lcFilter = ((ContentControl)sender).Content.ToString();
            // A single space trims to empty, so LoadClientList skips filtering.
            if (lcFilter == "All")
                lcFilter = " ";
            if (lcFilter.Trim() != string.Empty)
            {
                if (lcFilter == "0-9")
                {
                    lcFilter = "0-9";
                }
            }
            // Filtering starts from the full list each time because LoadClientList resets the
            // working list afterwards.
            LoadClientList(lcFilter);
        }
        private void LoadClientList(string lcFilter)
        {
            // Example: "A" keeps "Apex" and drops "Beta"; "0-9" keeps a name like "3M Corp", since
            // its first character is not a letter.
            if (lcFilter.Trim() == string.Empty)
                { }
            else if (lcFilter.Trim() == "0-9")
                dpTempChargesoffSetDetails = dpTempChargesoffSetDetails.Where(x => !Char.IsLetter(x.CCLIENTNAME.ToArray()[0])).ToList();
            else if (lcFilter.Trim() != string.Empty)
                dpTempChargesoffSetDetails = dpTempChargesoffSetDetails.Where(x => x.CCLIENTNAME.StartsWith(lcFilter)).ToList();
            // Rows are de-duplicated by client code, then ordered by name and then by code, so
            // each client appears once.
            frmSearch.GridControl.ItemsSource = dpTempChargesoffSetDetails.Distinct(new ListComparer()).OrderBy(p => p.CCLIENTNAME).ThenBy(p => p.CCLIENTCODE).ToList();
            // The working list is pointed back at the full Refresh rows so the next filter starts
            // from all clients.
            dpTempChargesoffSetDetails = null;
            dpTempChargesoffSetDetails = dpChargesoffSetDetails;
        }

        /// <summary>
        /// Range mode shows code, name and branch. UDS mode adds a leading NSelect tick column,
        /// which frmSearch_SearchDone reads.
        /// </summary>
        public void GridSearchColumnGenerator()
        {

            string strCol = string.Empty;
            string strFldNme = string.Empty;
            string strColCap = string.Empty;
            string strAlgnAllow = string.Empty;
            string strColAlg = string.Empty;
            string StrTotalSummary = string.Empty;
            SearchBox Fill_BenificCharge = new SearchBox();
            frmSearch.Columns.Clear();

            // The mode comes from OptionCalledFor, which the UDS click sets before calling this
            // method.
            if ((OptionCalledFor == "ClientFrom") || (OptionCalledFor == "ClientTo"))
            {
                frmSearch.Title = "Benficiary Charges Range Window";
                strCol = "Client Code|Client Name|Branch Code";
                strFldNme = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE";
                strColCap = "100|250|100";
                strColAlg = "C|C|C";
                strAlgnAllow = "Y|Y|Y";
                StrTotalSummary = "N|N|N";
            }
            else
            {
                frmSearch.Title = "Benficiary Charges UDS Window";
                // The tick column is bound to NSelect on the shared rows, so ticks reach
                // dpTempChargesoffSetDetails.
                strCol = "Select|Client Code|Client Name|Branch Code";
                strFldNme = "NSelect|CCLIENTCODE|CCLIENTNAME|CBRANCHCODE";
                strColCap = "70|100|250|100";
                strColAlg = "K|C|C|C";
                strAlgnAllow = "Y|Y|Y|Y";
                StrTotalSummary = "N|N|N|N";
            }
            Fill_BenificCharge.Generate(strCol, strFldNme, strAlgnAllow, strColCap, strColAlg, StrTotalSummary, frmSearch.GridControl, "");
        }



        /// <summary>
        /// Returns the title for the option and also writes it to the first tab's header. For
        /// brperadd22948 and brBenChgScheduler both are set to an empty string.
        /// </summary>
        public string GetTitle()
        {
            String lcHeader = string.Empty;
            if (OptionName == "HoldingTra1629")
                lcHeader = "DP Charges";
            else if (OptionName == "PersonalAd2185")
                lcHeader = "TurnOver Reversal Brokerage";
            else if (OptionName == "GeneralDed2662")
                lcHeader = "Contract Charges";
            else if (OptionName == "PersonalAd2676")
                lcHeader = "Span Late Payin Charges";
            else if (OptionName == "GeneralDed2719")
                lcHeader = "Additional Surveillance Margin";

            (TabControl.Items[0] as DevExpress.Xpf.Core.DXTabItem).Header = lcHeader;

            return lcHeader;
        }
        /// <summary>
        /// GeneralDed2719 hides the entry date group, so focus goes to the transaction (start) date
        /// instead.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                if (OptionName == "GeneralDed2719")
                    return dtStartDt;
                else
                    return dtEntryDt;
            }
        }
        #region Cleanup object
        /// <summary>
        /// Clean up all objects
        /// </summary>
        public void Dispose()
        {
            // Detaches service handlers and aborts each client, then detaches control and window
            // handlers. It then sets fields and named controls to null so the screen's objects can
            // be released. Setting loWebSrv to null also makes a late fill reply return early.
            if (loWebSrv != null)
            {
                loWebSrv.BookTypeCodeCompleted -= new EventHandler<FenraTo.DayToDayProxy.BookTypeCodeCompletedEventArgs>(loWebSrv_BookTypeCodeCompleted);
                loWebSrv.FillBeneficaryChargesCompleted -= new EventHandler<FenraTo.DayToDayProxy.FillBeneficaryChargesCompletedEventArgs>(loWebSrv_FillBeneficaryChargesCompleted);
                loWebSrv.Abort();
            }
            if (_loWebSrv != null)
            {
                _loWebSrv.RefreshBenChgParamCompleted -= new EventHandler<FenraTo.ReportDataProxy.RefreshBenChgParamCompletedEventArgs>(_loWebSrv_RefreshBenChgParamCompleted);
                _loWebSrv.BenChgCSVCompleted -= new EventHandler<FenraTo.ReportDataProxy.BenChgCSVCompletedEventArgs>(_loWebSrv_BenChgCSVCompleted);
                _loWebSrv.GetBenificiaryClientPDFCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetBenificiaryClientPDFCompletedEventArgs>(_loWebSrv_GetBenificiaryClientPDFCompleted);
                _loWebSrv.GetSpanLatepayPDFCompleted -= new EventHandler<FenraTo.ReportDataProxy.GetSpanLatepayPDFCompletedEventArgs>(_loWebSrv_GetSpanLatepayPDFCompleted);
                _loWebSrv.Abort();
            }
            // Here Abort comes before detaching the handler; the client is then dropped so a later
            // CheckRole would create a new one.
            if (_AddonProxy != null)
            {
                _AddonProxy.Abort();
                _AddonProxy.GetRolesDetailsCompleted -= new EventHandler<FenraTo.AddonProxy.GetRolesDetailsCompletedEventArgs>(_AddonProxy_GetRolesDetailsCompleted);
                _AddonProxy = null;
            }
            if (objUploader != null)
            {
                objUploader.FileUploadCompleted -= new EventHandler<UploadItemEventArgs>(objUploader_FileUploadCompleted);
                objUploader.UploadError -= new EventHandler<UploadErrorEventArgs>(objUploader_UploadError);
            }
            if (frmSearch != null)
            {
                frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
                frmSearch.SearchDone -= new AppControls.LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
                frmSearch.Closed -= new EventHandler(frmSearch_Closed);
            }
            if (DwnldEng != null)
            {
                DwnldEng.DownloadFileCompleted -= new DownloadEngine.DownloadCompleted(DwnldEng_DownloadFileCompleted);
            }
            if (dtToDate != null) dtToDate.Validate -= new ValidateEventHandler(dtToDate_LostKeyboardFocus);
            if (DockLayout != null) DockLayout.DockItemCollapsed -= new DevExpress.Xpf.Docking.Base.DockItemCollapsedEventHandler(DockLayout_DockItemCollapsed);
            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox.RadioButtonChecked -= new EventHandler(mSearchBox_RadioButtonChecked);
                mSearchBox.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(mSearchBox_SearchDone);
                mSearchBox = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;

            }
            // Editor handlers are detached before the controls are set to null below, since
            // afterwards they can no longer be reached.
            cboNarration.PopupClosed -= new ClosePopupEventHandler(cboNarration_PopupClosed);
            cboNarration.SelectedIndexChanged -= new RoutedEventHandler(cboNarration_SelectedIndexChanged);
            cboSpecialJV.Validate -= new ValidateEventHandler(cboSpecialJV_LostFocus);
            cboExch.LostFocus -= new RoutedEventHandler(cboExch_LostFocus);
            cbopScripOnce.KeyDown -= new KeyEventHandler(cbopScripOnce_KeyDown);
            cboFileGen.KeyDown -= new KeyEventHandler(cboFileGen_KeyDown);
            cboBothSide.KeyDown -= new KeyEventHandler(cboBothSide_KeyDown);
            cboExcludePOA.KeyDown -= new KeyEventHandler(cboExcludePOA_KeyDown);
            cboSpecialJV.KeyDown -= new KeyEventHandler(cboSpecialJV_KeyDown);
            cboExch.KeyDown -= new KeyEventHandler(cboExch_KeyDown);
            cboBkpTyp.KeyDown -= new KeyEventHandler(cboBkpTyp_KeyDown);
            cboValutaion.KeyDown -= new KeyEventHandler(cboValutaion_KeyDown);
            cboExcludeInActive.KeyDown -= new KeyEventHandler(cboExcludeInActive_KeyDown);

            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            leExchBookType.PopupOpened -= new RoutedEventHandler(leExchBookType_PopupOpened);
            if (chkGCST != null) chkGCST.EditValueChanged -= new EditValueChangedEventHandler(chkGCST_EditValueChanged);

            #region Global Variables
            // The string state used by Refresh, export and the pickers is cleared, so nothing from
            // this screen survives into another instance.
            ExchDetail = null;
            OptionValue = null;
            tcTempSettlement = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcGroupCode = null;
            tcDerivString = null;
            cBothSide = null;
            CsvFileName = null;
            ListFileName = null;
            OptionName = null;
            lcFilter = null;
            ListCode = null;
            RangeName = null;
            OptionCalledFor = null;
            _lstSpanLate = null;
            #endregion
            #region Report
            _PrintOptionsSC = null;
            frmSearch = null;
            if (dxWindow != null) dxWindow.Closed -= new EventHandler(dxWindow_Closed);
            dxWindow = null;
            if (BenChargBillPrintOption != null)
            {
                BenChargBillPrintOption.OkClickEvent -= new EventHandler(BenChargBillPrintOption_OkClickEvent);
                BenChargBillPrintOption.UDSClickEvent -= new EventHandler(BenChargBillPrintOption_UDSClickEvent);
                BenChargBillPrintOption = null;
            }
            #endregion
            #region Webservice
            loWebSrv = null;
            _loWebSrv = null;
            objUploader = null;
            #endregion
            #region Public declaration
            // Setting the event to null removes every scheduler subscriber at once.
            BeneChrgAutoScheduler = null;
            frmSearch = null;
            dpChargesoffSetDetails = null;
            dpTempChargesoffSetDetails = null;
            #endregion
            #region Global Objects
            // Some fields are set to null twice in this method; the second assignment has no
            // further effect.
            dxWindow = null;
            BenChargBillPrintOption = null;
            LDcboNarration = null;
            layoutRoot = null;
            DockLayout = null;
            pDpChg = null;
            lytEntryMkt = null;
            dtEntryDt = null;
            lytMktRate = null;
            dtMktRateDt = null;
            lytStartTo = null;
            dtStartDt = null;
            dtToDate = null;
            lytExch = null;
            leExchBookType = null;
            lytFilePerScrip = null;
            lyiFileGen = null;
            cboFileGen = null;
            lyiPerScpBlank = null;
            lytPerScripOnce = null;
            cbopScripOnce = null;
            cboBrokSetOff = null;
            lytSeriesCredit = null;
            cboSeriesCode = null;
            lytCrAcc = null;
            cboCrAccount = null;
            lytJVBoth = null;
            lyiSpecialJV = null;
            cboSpecialJV = null;
            lyiBothSideBlank = null;
            lytBothSideChAmt = null;
            cboBothSide = null;
            lytExchBookType = null;
            cboExch = null;
            cboBkpTyp = null;
            lytSettleExclPOA = null;
            lyiSettlement = null;
            txtSettle = null;
            lyiExcludePOABlank = null;
            cboExcludePOA = null;
            lytExInActive = null;
            cboExcludeInActive = null;
            GrpSettlementChgs = null;
            txtBenToPool = null;
            txtOffmarket = null;
            txtInterSettle = null;
            cboValutaion = null;
            lytNarrBtnsFlip = null;
            lyiNarration = null;
            cboNarration = null;
            Crud = null;
            myFlipper = null;
            NarGrp = null;
            txtNarration1 = null;
            txtNarration2 = null;
            txtNarration3 = null;
            txtNarration4 = null;
            pLogDet = null;
            tbDpCharges = null;
            tbDpChargeI = null;
            grDpChargesI = null;
            grVwDpChargesI = null;
            tbDpChargeII = null;
            grDpChargesII = null;
            grVwDpChargesII = null;
            tbFailLog1 = null;
            grFail1Log = null;
            iFailcVoucherNo = null;
            iFailcFailureDesc = null;
            iFailnInCorrectVal = null;
            grVw1FailLog = null;
            tbFailureLog = null;
            grFailLog = null;
            icVoucherNo = null;
            icFailureDesc = null;
            inInCorrectVal = null;
            grVwFailLog = null;
            chkExclMTM = null;
            lytExclMTM = null;
            txtASMPer = null;
            lytASM = null;
            #endregion
            listClient = null;
            grdColumnGenerate = null;
            dpModTurnOverFinal = null;
            layoutRoot = null;
            // Clearing DataContext releases bindings to this screen's data.
            this.DataContext = null;
        }
        #endregion

        /// <summary>
        /// Applies only to HoldingTra1629, brBenChgScheduler and PersonalAd2676; the box changes
        /// nothing for other options.
        /// </summary>
        private void chkGCST_EditValueChanged(object sender, DevExpress.Xpf.Editors.EditValueChangedEventArgs e)
        {
            if (OptionName.Equals("HoldingTra1629") || OptionName.Equals("brBenChgScheduler") || OptionName.Equals("PersonalAd2676"))
            {

                // Unticking locks the four GST offset boxes and the state lookup, empties the
                // boxes and resets the state to its first item, so Refresh sends blank accounts.
                if (!Convert.ToBoolean(e.NewValue))
                {
                    cboStateLookup.IsEnabled= ctxtUGST.IsEnabled = ctxtSGST.IsEnabled = ctxtIGST.IsEnabled = ctxtGCST.IsEnabled = false;
                    ctxtGCST.Text = ctxtIGST.Text = ctxtSGST.Text = ctxtUGST.Text = string.Empty;
                    cboStateLookup.SelectedIndex = 0 ;
                }
                else
                {
                    // Ticking unlocks the fields but does not restore earlier text; the accounts
                    // must be entered again.
                    cboStateLookup.IsEnabled = ctxtUGST.IsEnabled = ctxtSGST.IsEnabled = ctxtIGST.IsEnabled = ctxtGCST.IsEnabled = true;
                }
            }
        }

    }
}
