/*
 * Shows one client's cash, derivative and finance portfolio in a set of grids and two pie charts,
 * and drives printing and Excel export of that data. A client is picked either by typing a code or
 * by searching and paging through an account list. Both paths go through ExcuteQuery, whose
 * completion handler stores the account in param and calls CommandRefrsh. CommandRefrsh starts
 * several asynchronous service requests at once; each completion handler detaches itself, unpacks
 * a compressed reply with DeCompressor and binds its own grids, and the cash cost-basis handler
 * chains a second cost-basis request. The lists kept in fields are reused later by the chart,
 * export and print paths, and Dispose aborts the clients and tears the whole form down.
 */
using AppControls;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using FenraTo.AddonProxy;
using FenraTo.LDErrorWriter;
using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;
using Model;
using TalteTra;
using FenraTo.QuanevoData.ClientwiseDetails.GlobalReports;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using FenraTo.Web.Reports.QueryData.ClientwiseDetails.GlobalReports;

namespace FenraTo.QuanevoData.ClientwiseDetails.GlobalReports
{
    public partial class CashDerFinPortfolio : BaseControl, IBaseControl
    {
        /// <summary>
        /// Service client shared by the client-list, portfolio and cost-basis requests. ExcuteQuery
        /// and CommandRefrsh each replace it with a new instance, and completion handlers detach
        /// from whatever instance the field holds when they run. Most handlers return early once
        /// Dispose has set it to null.
        /// </summary>
        QuanevoDataServiceClient objReportClient = null;
        /// <summary>
        /// Client for the finance grid request. It is created only in the non-dashboard branch of
        /// CommandRefrsh, so in dashboard mode it stays null.
        /// </summary>
        MainReportsServiceClient objMainReport = null;
        /// <summary>
        /// Client used to record actions in option history. It is first created by CommandRefrsh,
        /// and PrintClick relies on it already existing.
        /// </summary>
        AddonServiceClient mOptionHistory = null;
        /// <summary>
        /// Client for the printable report. A new one is created for each confirmed print in
        /// usrBillPrintOption_OkClickEvent, and the reply handler also uses it to download the
        /// generated file.
        /// </summary>
        MyServiceClient _ProxyReport = null;
        private List<FinancialStatementEntity> _listFinanceStatement1 = null;
        private List<FinancialStatementEntity> _listFinanceStatement2 = null;
        /// <summary>
        /// Accounts returned by the client-list request. The RECORDNUMBER of each entry is the
        /// value the navigator's pager index is matched against.
        /// </summary>
        private List<getClientlisttable> _listAccounts = null;
        /// <summary>
        /// Backing lists for the section grids, filled from fixed positions of the portfolio reply
        /// container. ExcelClick decides which grids to export by whether these lists have rows.
        /// </summary>
        List<CashDerFinPortfolioSC> _listportGlobalPos = null;
        List<CashDerFinPortfolioSC> _listOpValuation = null;
        List<CashDerFinPortfolioSC> _listSectorwiseHoldings = null;
        List<CashDerFinPortfolioSC> _listScripSector = null;
        List<CashDerFinPortfolioSC> _listCashBillCharges = null;
        List<CashDerFinPortfolioSC> _listFOBillCharges = null;
        List<CashDerFinPortfolioSC> _listDirectDividend = null;
        /// <summary>
        /// Result of the last pager lookup in SetControlAccCounter: the accounts whose RECORDNUMBER
        /// matched the index.
        /// </summary>
        List<getClientlisttable> listPerCounter = null;
        /// <summary>
        /// Static, so a single callback is shared by every instance of this form. It is told when
        /// loading starts and when it completes, and Dispose clears it for all instances.
        /// </summary>
        public static Action<DashBoardForms, PageStatus> UpdateTabIndicator;
        /// <summary>
        /// Holds the decoded container from whichever portfolio or finance grid reply was handled
        /// last. Each handler reads its entries right after decoding, so one reply overwriting the
        /// other does not mix their sections.
        /// </summary>
        List<ListContainer> mListContainer = new List<ListContainer>();
        List<tbllds> lstShortcutInfo = null;
        /// <summary>
        /// When true, CommandRefrsh skips the cost-basis and finance grid requests and logs the
        /// refresh under a dashboard label.
        /// </summary>
        public bool IsDashBoard = false;
        /// <summary>
        /// Records whether the pending client-list request came from the search button (true) or
        /// from a typed code (false). The completion handler reads it to choose how to apply the
        /// reply.
        /// </summary>
        bool lOkClicked = false;
        /// <summary>
        /// Sheet names for the export, kept index-aligned with gridControl: the n-th grid is
        /// written to the n-th sheet.
        /// </summary>
        List<string> ListsheetNames = new List<string>();
        /// <summary>
        /// Cost-basis rows for the two cost-basis grids; unlike the other section lists, these two
        /// start as empty lists rather than null.
        /// </summary>
        List<CashSegmentCostPriceSC> listCashMKCostBasis = new List<CashSegmentCostPriceSC>();
        List<CashSegmentCostPriceSC> listDerMKCostBasis = new List<CashSegmentCostPriceSC>();
        List<GridControl> gridControl = new List<GridControl>();

        /// <summary>
        /// Getter and Setter for Binding all control at one shot
        /// </summary>
        public CashDerFinPortfolioSC param
        {
            // The getter uses an as cast, so it returns null when LayoutRoot.DataContext holds
            // another type, and also after Dispose sets it to null. Every setter call hands all
            // bindings on the layout a different object.
            get { return LayoutRoot.DataContext as CashDerFinPortfolioSC; }
            set { LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// filename1 is set only by the delivery handler, reportHeader only by ExcelClick, and
        /// tcClientCode by ExcuteQuery and the typed-code path.
        /// </summary>
        String strReoprtHeader = string.Empty;
        String tcClientCode = string.Empty;
        String filename1 = string.Empty;
        String reportHeader = string.Empty;
        /// <summary>
        /// Pie charts live in the layout groups. The bar charts are extra tabs opened from a pie's
        /// bar-chart click.
        /// </summary>
        MyChartControl _ChartControl = null;
        MyChartControl _BarChartControl = null;
        MyChartControl _BarChartControl1 = null;
        MyChartControl _Piechart = null;
        /// <summary>
        /// Print options control and the window hosting it; both are cleared when the dialog is
        /// confirmed or closed.
        /// </summary>
        BillPrintOption usrBillPrintOption = null;
        BaseDXWindow dxWindow = null;
        PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();
        /// <summary>
        /// Finance filters sent with the finance grid request and again with the print request.
        /// CommandRefrsh replaces them on each non-dashboard refresh, so in dashboard mode printing
        /// sends the default instances created here.
        /// </summary>
        FinanceFilterCriteria objmod = new FinanceFilterCriteria();
        FinancialGridFilter objFilterOfGrid = new FinancialGridFilter();

        /// <summary>
        /// Setup follows a fixed order: the XAML tree must exist before param can be set on
        /// LayoutRoot, and grid columns are generated before any data arrives. The argument sets
        /// dashboard mode, but param.IsDashBoard is set to false whatever was passed.
        /// </summary>
        public CashDerFinPortfolio(bool IsDashBoad = false)
        {
            IsDashBoard = IsDashBoad;
            InitializeComponent();
            param = new CashDerFinPortfolioSC();

            param.IsDashBoard = false;
            GridColumnGenerator("PortfolioGpos", gridPortfolioGlobalpos);
            GridColumnGenerator("secwiseholding", gridsectorholding);
            GridColumnGenerator("ScripSector", gridUltDelStatus);
            GridColumnGenerator("CashMkCostBasis", gridCashMkCostBasis);
            GridColumnGenerator("DerMkCostBasis", gridDerMkCostBasis);
            // This line must come after the DerMkCostBasis column generation, because the
            // OPTIONTYPE column it looks up by name exists only once GridColumnGenerator has built
            // it.
            gridDerMkCostBasis.Columns["OPTIONTYPE"].DisplayTemplate = Resources["OpnTypColumnTemplate2"] as ControlTemplate;
            GridColumnGenerator("OpValuation", gridOpValuation);
            GridColumnGenerator("cashbillcharge", gridcashbillcharges);
            GridColumnGenerator("fobillcharge", gridfobillcharge);
            GridColumnGenerator("ReceiptPayment", gridReceiptPayment);
            GridColumnGenerator("grdjv", gridJV);
            GridColumnGenerator("grdDirectDiv", gridDirectDividend);
            // Navigation, refresh and print stay disabled until a search is run. EnableButtons
            // keeps Info enabled either way.
            EnableButtons(false);

            // In dashboard mode this tab keeps the visibility set in the markup.
            if (!IsDashBoard)
                tabDefault8.Visibility = Visibility.Visible;
            // Date defaults and navigator wiring wait for Loaded.
            Loaded += CashDerFinPortfolio_Loaded;
        }

        void CashDerFinPortfolio_Loaded(object sender, RoutedEventArgs e)
        {
            // Detached first so the setup runs only once, even if the control raises Loaded again
            // after being re-added to a visual tree.
            Loaded -= CashDerFinPortfolio_Loaded;

            // The company start date is parsed strictly as day/month/year under an en-GB culture;
            // a value in any other shape makes ParseExact throw a FormatException out of this
            // handler. The From and financial dates are locked to that start date, while the To,
            // POA and market dates default to today.
            dtFrom.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtFrom.IsEnabled = false;
            dtTo.EditValue = System.DateTime.Today;
            dtfin.DateTime = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            dtfin.IsEnabled = false;
            dtPOA.EditValue = System.DateTime.Today;
            dtMkt.EditValue = System.DateTime.Today;
            // ButtonFuncCall connects the navigator callbacks, and ShortCutBind fills the shortcut
            // help grid.
            ButtonFuncCall();
            ShortCutBind();
        }

        private void txtAccCode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            // A negative index means nothing is selected, so param is left as it is.
            if (txtAccCode.SelectedIndex >= 0)
            {
                var _Selectedvalue = this.txtAccCode.SelectedItem as getClientlisttable;
                // Copies the chosen account into param so the next refresh and the report header
                // use it. The account name comes from FIBSACCT.
                param.OOWNCODE = _Selectedvalue.OOWNCODE;
                param.AcctName = _Selectedvalue.FIBSACCT;
                param.BRCODE = _Selectedvalue.BRCODE;
                // The navigator moves to the account's RECORDNUMBER only when that differs from
                // its current index. This keeps combo selection and pager position in step without
                // re-setting an equal value.
                if (_Selectedvalue.RECORDNUMBER != navCrud.ActiveIndex)
                    navCrud.ActiveIndex = _Selectedvalue.RECORDNUMBER;
            }
        }

        private void txtAccCodeZoom_LostFocus(object sender, RoutedEventArgs e)
        {
            try
            {
                // LostFocus is a routed event, so it also arrives when focus moves between parts
                // inside the editor. The query runs only once keyboard focus has left the editor
                // entirely.
                if (!txtAccCodeZoom.IsKeyboardFocusWithin)
                {
                    // An empty code does nothing, leaving the current client and grids in place.
                    if (!string.IsNullOrEmpty(txtAccCodeZoom.Text))
                    {
                        tcClientCode = this.txtAccCodeZoom.Text;
                        // The code is read from EditValue. If EditValue is null, ToString throws,
                        // and the catch below logs the error and clears the loading state.
                        param.OOWNCODE = txtAccCodeZoom.EditValue.ToString();
                        txtAccCodeZoom.Text = this.param.OOWNCODE;
                        // Passing false makes ExcuteQuery look up this single code instead of
                        // listing every account.
                        ExcuteQuery(false, tcClientCode);
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void SearchClick_Click(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            // Swaps the typed-code editor for the searchable combo, then loads every account into
            // it.
            this.txtAccCode.Visibility = System.Windows.Visibility.Visible;
            this.txtAccCodeZoom.Visibility = System.Windows.Visibility.Collapsed;
            EnableButtons(true);
            ExcuteQuery(true);
        }

        void _Piechart_BarChart_Click(object sender, EventArgs e)
        {
            // Each click builds a fresh bar chart of the scrip-sector list, plotting NSECTORPER
            // per CSECTORNAME, and adds it as a new tab. The field then points at the newest chart
            // only.
            _BarChartControl1 = new MyChartControl(MyChartType.Bar);
            _BarChartControl1.ChartSeriesDataMember = "CSECTORNAME";
            _BarChartControl1.ChartArgumentDataMember = "CSECTORNAME";
            _BarChartControl1.ChartValueMember = "NSECTORPER";
            _BarChartControl1.ChartSource = _listScripSector;
            AddTabItem(_BarChartControl1, "Bar Chart");
        }

        void _ChartControl_BarChart_Click(object sender, EventArgs e)
        {
            // Works like the scrip handler but is fed by the sectorwise holdings list, so each
            // click adds another tab of sector percentages.
            _BarChartControl = new MyChartControl(MyChartType.Bar);
            _BarChartControl.ChartSeriesDataMember = "CSECTORNAME";
            _BarChartControl.ChartArgumentDataMember = "CSECTORNAME";
            _BarChartControl.ChartValueMember = "NSECTORPER";
            _BarChartControl.ChartSource = _listSectorwiseHoldings;
            AddTabItem(_BarChartControl, "Bar Chart");
        }

        private void navCrud_PagerIndexChanged(object sender, int e)
        {
            // The pager passes its new index, which SetControlAccCounter matches against
            // RECORDNUMBER to load that account.
            SetControlAccCounter(e);
        }

        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            // The print options control raises this event with its options object as sender. The
            // direct cast throws InvalidCastException if any other sender raises it.
            _PrintOptionsSC = (PrintOptionsSC)sender;
            // Content is detached before closing, so the window no longer holds the options
            // control. The field is then nulled so Dispose does not touch the spent control.
            dxWindow.Content = null;
            dxWindow.Close();
            usrBillPrintOption = null;

            // Output index 0 maps to window preview and every other index to an empty string. The
            // value is never null after this line, so the check below always passes and the switch
            // alone decides whether a request is sent.
            _PrintOptionsSC.PrintOption = (_PrintOptionsSC.OutputIndex == 0) ? "Window Preview" : string.Empty;

            param.OptOption = _PrintOptionsSC.OutputIndex;

            if (_PrintOptionsSC.PrintOption != null)
            {
                // IsLoading stays on until the report reply handler clears it. For an index other
                // than 0 no request is sent.
                this.IsLoading = true;
                switch (_PrintOptionsSC.OutputIndex)
                {
                    case 0:
                        // A new report client is created for each print, and its reply handler
                        // detaches itself. The request carries param together with the finance
                        // filters from the last refresh.
                        _ProxyReport = ServiceFactory.CreateMyReportsClient();
                        _ProxyReport.getCashDerFinPortRptCompleted += new EventHandler<getCashDerFinPortRptCompletedEventArgs>(getCashDerFinPort_getCashDerFinPortRptCompleted);
                        _ProxyReport.getCashDerFinPortRptAsync(param, objmod, objFilterOfGrid);
                        break;
                }
            }
        }

        void dxBillPrint_Closed(object sender, EventArgs e)
        {
            // Cleared so a later Dispose does not unhook or dispose a window that has already
            // closed.
            dxWindow = null;
        }

        private void ExcelClick()
        {
            // Both lists are rebuilt on every export so each grid stays paired with its sheet name
            // by index. Grids are added in this fixed order and only when their backing list has
            // rows; with only holdings and JV data loaded, for example, the export has two sheets,
            // SectorwiseHoldings then JV.
            gridControl = new List<GridControl>();
            ListsheetNames = new List<string>();
            if (_listportGlobalPos != null && _listportGlobalPos.Count > 0)
            {
                gridControl.Add(gridPortfolioGlobalpos);
                ListsheetNames.Add("PortGblPosition");
            }
            if (_listSectorwiseHoldings != null && _listSectorwiseHoldings.Count > 0)
            {
                gridControl.Add(gridsectorholding);
                ListsheetNames.Add("SectorwiseHoldings");
            }
            if (_listScripSector != null && _listScripSector.Count > 0)
            {
                gridControl.Add(gridUltDelStatus);
                ListsheetNames.Add("ScripSector");
            }
            if (listCashMKCostBasis != null && listCashMKCostBasis.Count > 0)
            {
                gridControl.Add(gridCashMkCostBasis);
                ListsheetNames.Add("CashMKCost");
            }
            if (listDerMKCostBasis != null && listDerMKCostBasis.Count > 0)
            {
                gridControl.Add(gridDerMkCostBasis);
                ListsheetNames.Add("DerMKCost");
            }
            if (_listOpValuation != null && _listOpValuation.Count > 0)
            {
                gridControl.Add(gridOpValuation);
                ListsheetNames.Add("OpeningVal");
            }
            if (_listFOBillCharges != null && _listFOBillCharges.Count > 0)
            {
                gridControl.Add(gridfobillcharge);
                ListsheetNames.Add("FOBillCharge");
            }
            if (_listCashBillCharges != null && _listCashBillCharges.Count > 0)
            {
                gridControl.Add(gridcashbillcharges);
                ListsheetNames.Add("CashBillCharge");
            }
            if (_listFinanceStatement1 != null && _listFinanceStatement1.Count > 0)
            {
                gridControl.Add(gridReceiptPayment);
                ListsheetNames.Add("RecieptAndPay");
            }
            if (_listFinanceStatement2 != null && _listFinanceStatement2.Count > 0)
            {
                gridControl.Add(gridJV);
                ListsheetNames.Add("JV");
            }
            if (_listDirectDividend != null && _listDirectDividend.Count > 0)
            {
                gridControl.Add(gridDirectDividend);
                ListsheetNames.Add("DirDiv");
            }
            // With no populated list the user is told there are no records, and nothing is
            // exported.
            if (gridControl.Count == 0)
            {
                MessageBox.Show("No record Found");
                return;
            }
            // A pipe separates the title from the client line. The client code and name come from
            // param as last set.
            reportHeader = "Cash Derivative Finance Porfolio|Client Code: " + this.param.OOWNCODE + " Client Name: " + this.param.AcctName;
            // A single export call receives every chosen grid with its sheet name, the
            // CashDerFinPort name, the header and CurrentCompany.Telnofen. The returned string is
            // kept only in this local.
            string result = ExportToExcel.ExportDataGrids(gridControl, "CashDerFinPort", ListsheetNames, reportHeader, CurrentCompany.Telnofen, string.Empty, string.Empty, string.Empty);
        }

        /// <summary>
        /// Reloads every section for the client held in param. It clears the five cost and holdings
        /// grids, reports busy through UpdateTabIndicator, logs the action, then starts the
        /// portfolio request and, outside dashboard mode, the cash cost-basis and finance grid
        /// requests. These requests run at the same time, and each reply binds only its own grids.
        /// Exceptions are logged and loading is cleared. The method returns true in every case,
        /// matching the bool signature of the navigator's RefreshFunc.
        /// </summary>
        public bool CommandRefrsh()
        {
            try
            {
                int filtermode = 0;
                // Only these five grids are emptied up front. The bill charge, valuation, dividend
                // and finance grids keep their old rows until their replies rebind them.
                gridPortfolioGlobalpos.ItemsSource = null;
                gridsectorholding.ItemsSource = null;
                gridUltDelStatus.ItemsSource = null;
                gridCashMkCostBasis.ItemsSource = null;
                gridDerMkCostBasis.ItemsSource = null;
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.CashDerFinPortfolio, PageStatus.BusyIndicatorIsBusy);
                this.IsLoading = true;
                // Sets the custom report header on five grid views from the current dates and
                // param, before any data arrives.
                GenerateReportHeader();

                // The client filter is the code, a comma, the branch and a semicolon: OOWNCODE
                // A100 with BRCODE HO gives A100,HO;.
                string strParam = string.Format("{0},{1};", param.OOWNCODE, param.BRCODE);
                // A new option-history client is created on every refresh. The logged text differs
                // between modes only in its dashboard label.
                mOptionHistory = ServiceFactory.CreateAddonServiceClient();
                if (!IsDashBoard)
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise-Global Report-Cash+Derivative+FinancePortfolio-Refresh,Client Code=" + strParam, 1913);
                else
                    mOptionHistory.OptionHistoryAsync("QuanevoData", "Client Wise-Global Dash Board- Cash+Derivative+FinancePortfolio-Refresh,Client Code=" + strParam, 1913);
                this.IsLoading = true;

                // The completion handler is attached before the async call is made, so the reply
                // cannot arrive unobserved. Any earlier client instance is simply replaced in the
                // field.
                objReportClient = ServiceFactory.CreateQuanevoDataClient();
                objReportClient.GetCashDerFinPortfolioCompleted += new EventHandler<GetCashDerFinPortfolioCompletedEventArgs>(objReportClient_GetCashDerFinPortfolioCompleted);
                // Sends the from, to, POA and financial dates from the editors, followed by the
                // same code,branch; filter as strParam.
                objReportClient.GetCashDerFinPortfolioAsync(dtFrom.DateTime, dtTo.DateTime, dtPOA.DateTime, dtfin.DateTime, 20, "Oracle", string.Empty, string.Empty, string.Format("{0},{1};", param.OOWNCODE, param.BRCODE), "", "", "", "");
                if (!IsDashBoard)
                {
                    // This request passes 2 where the chained request in its completion handler
                    // passes 4. The two cost-basis calls therefore run one after the other on this
                    // client, never in parallel.
                    objReportClient.getCashSegmentCostBasisDetailsCompleted += new EventHandler<getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getCashSegmentCostBasisDetailsCompleted);
                    objReportClient.getCashSegmentCostBasisDetailsAsync(1, string.Empty, 1, string.Empty, 1, 9999999, dtFrom.DateTime, dtTo.DateTime, 0, 2, 0, CurrentCompany.BackEnd, param.OOWNCODE + "," + param.BRCODE + ";", "", "", ((App)Application.Current).gcFirmnumber, 0, dtMkt.DateTime, "", filtermode);
                    objMainReport = ServiceFactory.CreateMainReportsClient();
                    objMainReport.getFinanceGridCompleted += new EventHandler<FenraTo.MainReportProxy.getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);

                    // Both filters are rebuilt from the current dates and client on each refresh
                    // and kept in fields, because the print request later sends the same objects.
                    objmod = new FinanceFilterCriteria();
                    objmod.StartDate = dtFrom.DateTime;
                    objmod.EndDate = dtTo.DateTime;
                    objmod.PrintWithoutTxn = 0;
                    objmod.SegmentName = "All";

                    objFilterOfGrid = new FinancialGridFilter();
                    objFilterOfGrid.StartDate = dtFrom.DateTime;
                    objFilterOfGrid.EndDate = dtTo.DateTime;
                    objFilterOfGrid.IgnoreFirmNumber = 0;
                    objFilterOfGrid.strBackEnd = "Oracle";
                    // FIBSACCT in the filter is set from param.AcctName, which holds the FIBSACCT
                    // value copied from the account list.
                    objFilterOfGrid.FIBSACCT = param.AcctName;
                    objFilterOfGrid.OOWNCODE = param.OOWNCODE;
                    objFilterOfGrid.AngleSelection = 3;
                    objFilterOfGrid.strDbFalias = string.Empty;
                    objFilterOfGrid.IgnoreExchange = 0;
                    objFilterOfGrid.PerticularBranch = 0;
                    objFilterOfGrid.DataSessionID = 0;
                    objFilterOfGrid.BranchCode = param.BRCODE;
                    objFilterOfGrid.ExchangeName = "NCX";
                    objFilterOfGrid.tnEconfirmFlag = 0;
                    objFilterOfGrid.FirmCodes = ((App)Application.Current).gcFirmnumber;
                    objFilterOfGrid.IgnoreExchange = 0;
                    objFilterOfGrid.OptionType = "brCglobal1913";

                    // The finance grid reply is unpacked into the receipt/payment and JV grids.
                    objMainReport.getFinanceGridAsync(objmod, objFilterOfGrid, true);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            return true;
        }

        /// <summary>
        /// Opens the print options dialog modally. Output choices are narrowed when the options
        /// control loads, most layout groups are hidden, and confirming raises OkClickEvent, which
        /// starts the report request.
        /// </summary>
        private void PrintClick()
        {
            // mOptionHistory is created by CommandRefrsh, so this call needs at least one refresh
            // to have run first.
            mOptionHistory.OptionHistoryAsync("QuanevoData", "Cash Derivative Finance Portfolio-Print Click", 1913);
            usrBillPrintOption = new BillPrintOption(" ");
            usrBillPrintOption.Loaded += (Src, ex) =>
            {
                // When the control loads, its output combo is given every entry of the ComboFill
                // resource except PDF export, email, DOS preview, printer and file, compared by
                // their string values.
                usrBillPrintOption.ccboOutput.ItemsSource = (from Y in (usrBillPrintOption.Resources["ComboFill"] as PrintComboSC).PrintOutputSC
                                                             where Y.CValueMember != PrintOutputSC.ExportToPDF.ToString() &&
                                                             Y.CValueMember != PrintOutputSC.Email.ToString() &&
                                                             Y.CValueMember != PrintOutputSC.DosPreview.ToString() &&
                                                             Y.CValueMember != PrintOutputSC.Printer.ToString() &&
                                                             Y.CValueMember != PrintOutputSC.File.ToString()
                                                             select Y).ToList();
            };
            // Only the number-of-copies group stays visible; client, company, sub-client,
            // brokerage and report output groups are collapsed.
            usrBillPrintOption.lytNoofCopies.Visibility = Visibility.Visible;
            usrBillPrintOption.lytGrpClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytItemEntAcc.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageA.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = Visibility.Collapsed; ;
            usrBillPrintOption.lytGrpSubClient.Visibility = Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = Visibility.Collapsed;
            usrBillPrintOption.ctxtFilename.Text = "Cash+Der+FinPortfolio";
            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);
            usrBillPrintOption.ccboOutput.Focus();
            // The window opens at the top-left with KeepPosition off, and navPrintOk is its action
            // control. ShowDialog blocks until the dialog closes.
            dxWindow = new BaseDXWindow()
            {
                _CurrActionControl = usrBillPrintOption.navPrintOk,
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.SlideAndFade,
                Title = Title,
                Content = usrBillPrintOption
            };
            // The Closed handler nulls the field, so Dispose skips a window that is already gone.
            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);
            dxWindow.ShowDialog();
        }

        /// <summary>
        /// Builds a pipe-separated header: the title with the from and to dates as dd/MM/yyyy, then
        /// 'Account Code : A100' and 'Account Name : ' plus the name, each ending in a pipe. The
        /// same string is assigned to the CustomReportHeader of five grid views.
        /// </summary>
        private string GenerateReportHeader()
        {
            string strHeader = string.Format("Cash Derivative Finance Portfolio : {0} To {1} |", dtFrom.DateTime.ToString("dd/MM/yyyy"), dtTo.DateTime.ToString("dd/MM/yyyy"));
            strHeader += string.Format("Account Code : {0}|", param.OOWNCODE);
            strHeader += string.Format("Account Name : {0}|", param.AcctName);

            dgvsectorholding.CustomReportHeader = dgvUltDelStatus.CustomReportHeader = dgvCashMkCostBasis.CustomReportHeader = dgvDerMkCostBasis.CustomReportHeader = dgvPortfolioGlobalpos.CustomReportHeader = strHeader;
            return strHeader;
        }

        /// <summary>
        /// Requests the client list; the completion handler, not this method, applies the result.
        /// IsOkClicked true asks for every account with an empty filter, and false asks for the one
        /// code given. lOkClicked records which path was taken for the handler, and tcClientCode is
        /// overwritten with strClientcode, which is empty on the search path.
        /// </summary>
        private void ExcuteQuery(bool IsOkClicked, string strClientcode = "")
        {
            string strfindValue = string.Empty;
            string strVal = strClientcode;
            tcClientCode = strClientcode;
            string strClientWise = string.Empty;
            lOkClicked = IsOkClicked;
            try
            {
                objReportClient = ServiceFactory.CreateQuanevoDataClient();
                this.IsLoading = true;
                int intvar = 0;
                // The handler is attached before the call and detaches itself from objReportClient
                // when the reply arrives.
                objReportClient.GetClientlisttableCompleted += new EventHandler<GetClientlisttableCompletedEventArgs>(objReportClient_getClientlisttableCompleted);
                if (IsOkClicked)
                    objReportClient.GetClientlisttableAsync(20, intvar, String.Empty, "FIBSACCT", strClientWise, String.Empty, "Oracle", string.Empty);
                else if (!IsOkClicked)
                {
                    // Single quotes in the code are doubled so the value stays inside the quoted
                    // literal of the filter clause: AB'1 becomes and Ldfibs.Oowncode = 'AB''1'. A
                    // null code is treated as empty.
                    strVal = string.Format(" and Ldfibs.Oowncode = '{0}' ", (tcClientCode ?? string.Empty).Replace("'", "''"));
                    objReportClient.GetClientlisttableAsync(20, intvar, String.Empty, "FIBSACCT", strVal, String.Empty, "Oracle", string.Empty);
                }
            }
            catch (Exception ex)
            {
                // Failures here are only logged.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private bool InfoClick()
        {
            // Shows the shortcut help filled by ShortCutBind, and returns true for the navigator's
            // InfoFunc.
            this.ShowShortcutKeyInfo = true;
            return true;
        }

        void ShortCutBind()
        {
            // Each row pairs an action name, its key combination and a description. FillGrid then
            // binds the list to the shortcut help grid.
            lstShortcutInfo = new List<tbllds>();
            lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Ok", STr2 = "Alt + O", STr3 = "Ok" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "First Record", STr2 = "Alt + F", STr3 = "View First Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Previous Record", STr2 = "Alt + U", STr3 = "View Previous Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Next Record", STr2 = "Alt + N", STr3 = "View Next Record" });
            lstShortcutInfo.Add(new tbllds() { STr1 = "Last Record", STr2 = "Alt + L", STr3 = "View Last Record" });
            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);
        }

        private void ButtonFuncCall()
        {
            // The navigator calls these delegates when its buttons are pressed. Print and export
            // return nothing, so lambdas wrap them to return true.
            this.navCrud.RefreshFunc = CommandRefrsh;
            this.navCrud.InfoFunc = InfoClick;
            this.navCrud.PrintFunc = () => { PrintClick(); return true; };
            this.navCrud.ExportToExcelFunc = () => { ExcelClick(); return true; };
        }
        private void EnableButtons(bool TrueFalse)
        {
            // Refresh, first, next, previous and print follow the flag. Info is always enabled, so
            // shortcut help works even before a search.
            navCrud.EnableButton(ButtonType.Refresh, TrueFalse);
            navCrud.EnableButton(ButtonType.First, TrueFalse);
            navCrud.EnableButton(ButtonType.Next, TrueFalse);
            navCrud.EnableButton(ButtonType.Previous, TrueFalse);
            navCrud.EnableButton(ButtonType.GeneratePrint, TrueFalse);
            navCrud.EnableButton(ButtonType.Info, true);
        }

        /// <summary>
        /// Builds one section's pie chart and adds it to that section's layout group. The chart
        /// string picks the section: ScripSecChart plots the scrip-sector grid by cScripname, and
        /// SectorHolding plots the holdings grid by CSECTORNAME, both valued by NSECTORPER. Any
        /// other string adds nothing. lst1 only guards against null, because the rows charted are
        /// read back from the grid's ItemsSource, which the caller has just set to the same list.
        /// Always returns true.
        /// </summary>
        public bool chartClick(List<CashDerFinPortfolioSC> lst1, string chart)
        {
            string value = "NSECTORPER";
            if (lst1 != null && chart == "ScripSecChart")
            {
                // A click on the pie's bar-chart action opens a bar chart of the same data in a
                // new tab.
                _Piechart = new MyChartControl(MyChartType.Pie);
                _Piechart.BarChart_Click += new MyChartControl.BarChartClick_EventHandler(_Piechart_BarChart_Click);
                _Piechart.ChartArgumentDataMember = "cScripname";
                _Piechart.ChartValueMember = value;
                _Piechart.DefaultArgument = value;
                List<CashDerFinPortfolioSC> chartList = gridUltDelStatus.ItemsSource as List<CashDerFinPortfolioSC>;

                // Names are trimmed in place, so the list fields and grid rows change as well.
                // Null names become empty strings, so every chart argument is a non-null string
                // without surrounding spaces.
                foreach (CashDerFinPortfolioSC item in chartList)
                {
                    item.cScripname = item.cScripname == null ? "" : item.cScripname.Trim();
                }
                _Piechart.ChartSource = chartList;
                _Piechart.ChartTitle = "Scripwise Sector Allocation";
                lyscripsectorchart.Children.Add(_Piechart);
            }
            if (lst1 != null && chart == "SectorHolding")
            {
                _ChartControl = new MyChartControl(MyChartType.Pie);
                _ChartControl.BarChart_Click += new MyChartControl.BarChartClick_EventHandler(_ChartControl_BarChart_Click);
                _ChartControl.ChartArgumentDataMember = "CSECTORNAME";
                _ChartControl.ChartValueMember = value;
                _ChartControl.DefaultArgument = value;
                List<CashDerFinPortfolioSC> chartList = gridsectorholding.ItemsSource as List<CashDerFinPortfolioSC>;

                foreach (CashDerFinPortfolioSC item in chartList)
                {
                    item.CSECTORNAME = item.CSECTORNAME == null ? "" : item.CSECTORNAME.Trim();
                }

                _ChartControl.ChartSource = chartList;
                _ChartControl.ChartTitle = "Sectorwise Holdings";
                // Only the holdings chart clears its background.
                _ChartControl.Background = null;
                lysectorchart.Children.Add(_ChartControl);
            }
            return true;
        }

        /// <summary>
        /// Returns two display/value pairs naming fields a chart can plot: net stock value and
        /// sector percentage.
        /// </summary>
        private List<ComboBoxData> GetArgumentSource()
        {
            return new List<ComboBoxData> { 
                                            new ComboBoxData { DisplayMember = "Net Stock Value", CValueMember = "NNETSTOCKBVALUE" },
                                            new ComboBoxData { DisplayMember = "Sector Percentage", CValueMember = "NSECTORPER" }};
        }

        public string GetTitle()
        {
            return "Cash+Derivatives+Finance Portfolio";
        }

        /// <summary>
        /// Loads the account at a pager position: the first account whose RECORDNUMBER equals the
        /// index is shown and refreshed. With no list, an empty list or no match, nothing changes.
        /// For records numbered 1 to 3 and index 2, the record numbered 2 is shown. SetClientcode
        /// only writes editor text, while CommandRefrsh reads the client from param.
        /// </summary>
        private void SetControlAccCounter(int _currRecord)
        {
            try
            {
                if (_listAccounts != null)
                    if (_listAccounts.Count > 0)
                    {
                        listPerCounter = _listAccounts.Where(p => p.RECORDNUMBER.Equals(_currRecord)).ToList();
                        if (listPerCounter.Count > 0)
                        {
                            SetClientcode(listPerCounter[0]);
                            CommandRefrsh();
                        }
                    }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Writes the code and name into the three editors; param is not touched here.
        /// </summary>
        private void SetClientcode(getClientlisttable PerClientCode)
        {
            txtAccCode.Text = PerClientCode.OOWNCODE;
            this.txtAccName.Text = PerClientCode.FIBSACCT;
            this.txtAccCodeZoom.Text = PerClientCode.OOWNCODE;
        }

        /// <summary>
        /// Builds one grid's columns from six pipe-separated strings chosen by key, pairing
        /// segments by position: the n-th segment of each string describes the n-th column. For
        /// PortfolioGpos, column 1 has header Description-Narration, field Narration, width 250,
        /// alignment C, editing Y and read-only N. Keep the segment counts of a case equal when
        /// editing it. An unknown key leaves all six strings empty when they are passed to
        /// Generate.
        /// </summary>
        private void GridColumnGenerator(string GridDetails, GridControl vGridControl)
        {
            //Objects
            SearchBox objBox = new SearchBox();

            //Variables
            string ColumnHeaderNames = String.Empty,
                   ColumnFieldNames = String.Empty,
                   ColumnAllowEditing = string.Empty,
                   ColumnWidth = string.Empty,
                   ColumnAlignment = string.Empty,
                   ColumnReadOnly = string.Empty;

            switch (GridDetails)
            {
                case "PortfolioGpos":
                    ColumnHeaderNames = "Description-Narration|Amount Dr/Cr|Final Amount Dr/Cr";
                    ColumnFieldNames = "Narration|DrCrAmt|FinalAmt";
                    ColumnWidth = "250|100|120";
                    ColumnAlignment = "C|N2|N2";
                    ColumnAllowEditing = "Y|Y|Y";
                    ColumnReadOnly = "N|Y|Y";
                    break;
                case "secwiseholding":
                    ColumnHeaderNames = "Client Code|Sector Name|Stock Value|Sector(%)";
                    ColumnFieldNames = "CCLIENTCODE|CSECTORNAME|NNETSTOCKBVALUE|NSECTORPER";
                    ColumnWidth = "100|200|100|100";
                    ColumnAlignment = "C|C|N2|N2";
                    ColumnAllowEditing = "N|Y|Y|Y";
                    ColumnReadOnly = "N|N|Y|N";
                    break;
                case "ScripSector":
                    ColumnHeaderNames = "Client Code|Scrip Code|Scrip Name|Sector Name|Net Stock|Market Rate|Stock Value|Sector %";
                    ColumnFieldNames = "CCLIENTCODE|cScripcode|cScripname|CSECTORNAME|nSecamount|nMarketrate|NNETSTOCKBVALUE|NSECTORPER";
                    ColumnWidth = "100|70|120|140|65|65|80|70";
                    ColumnAlignment = "C|C|C|C|N2|N2|N2|N2";
                    ColumnAllowEditing = "N|Y|Y|Y|Y|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N|N|N|Y|N";
                    break;
                // The cash and derivative cost-basis specs share most fields. The derivative one
                // moves CCLIENTCODE to the front, adds NSTRIKEPRICE, OPTIONTYPE and EXPIRYDATE
                // after the scrip columns, and drops the client name, terminal, branch, dealer,
                // family, sub, team leader and introducer columns.
                case "CashMkCostBasis":
                    ColumnHeaderNames = "Scrip Code|Scrip Name|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Client Code|Client Name|Terminal Code|Branch Code|Dealer Code|Family Code|Sub Code|Teamleader Code|Introducer Code|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                    ColumnFieldNames = "CSCRIPCODE|CSCRIPNAME|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|CCLIENTCODE|CCLIENTNAME|CTERMCODE|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|NOPTSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                    ColumnAlignment = "C|C|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|C|C|C|C|C|C|C|C|C|N|N2|N2|N|N2|N2|N|N2|N2";
                    ColumnWidth = "100|200|90|100|80|90|90|80|90|90|90|80|90|90|90|100|100|90|90|90|90|90|90|100|90|100|90|90|90|90|90|90|90|90|90|100|100|100|100|100|100|100|100|100|100|100";
                    ColumnReadOnly = "N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|N";
                    ColumnAllowEditing = "Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;
                case "DerMkCostBasis":
                    // The OPTIONTYPE column defined here gets the OpnTypColumnTemplate2 display
                    // template in the constructor.
                    ColumnHeaderNames = "Client Code|Scrip Code|Scrip Name|/ Price|OT|Expiry Dt|(+) Quantity|(+) Total Value|(+) Average|(-) Quantity|(-) Total Value|(-) Average|Profit:Loss|O/S Stock|O/S Value|O/S Avg|Market|Mkt.Value|Profit-Loss|Overall Pr/Lo|Prv. Close Price|High Price|Low Price|Low Circuit|Open Price|Upper Circuit|No of Trades|Vol Traded Today|Vol Qty|Last Update Dt.|52 WeekLow|52 WeekHigh|Op. Quantity|Op. Amount|Op. Average|Purchase Qty|Purchase Value|Purchase Avg|Sales Qty|Sales Value|Sales Avg";
                    ColumnFieldNames = "CCLIENTCODE|CSCRIPCODE|CSCRIPNAME|NSTRIKEPRICE|OPTIONTYPE|EXPIRYDATE|NPURCHQTY|NPURCHVALUE|NPURCHAVG|NSALESQTY|NSALESVALUE|NSALESAVG|NPROLOSS|NOSSTOCK|NOSSTOCKVALUE|NOSSTOCKAVG|NMARKETRATE|NMARKETVALUE|NUNREALPRLO|NOVERALLPRLO|NPRVCLOSEPRICE|NHIGHPRICE|NLOWPRICE|NLOWERCIRCUITLIMIT|NOPENPRICE|NUPPERCIRCUITLIMIT|NNOOFTRADES|NVOLTRADEDTODAY|NVOLQUANTITY|DLASTUPDATEDATE|N52WEEKLOW|N52WEEKHIGH|NOPTSTOCKQUANTITY|NOPSTOCKAMOUNT|NOPSTOCKAVG|NPREPURCHQTY|NPREPURCHVALUE|NPREPURCHAVG|NPRESELLQTY|NPRESELLVALUE|NPRESELLAVG";
                    ColumnAlignment = "C|C|C|N4|C|D|N|N2|N2|N|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|DT|N2|N2|N|N2|N2|N|N2|N2|N|N2|N2";
                    ColumnWidth = "95|100|200|60|40|70|90|100|80|90|95|80|90|90|90|80|80|90|90|95|100|90|90|90|90|90|90|100|90|100|90|90|100|100|100|100|100|100|100|100|100";
                    ColumnReadOnly = "N|N|N|N|N|N|Y|Y|N|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|N|Y|Y|N";
                    ColumnAllowEditing = "N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;
                case "OpValuation":
                    ColumnHeaderNames = "Scrip Code|Scrip Name|Opening Stk|Avg. Rate|Value";
                    ColumnFieldNames = "cScripcode|cScripname|nOpeningstock|nMarketrate|nSecamount";
                    ColumnWidth = "100|200|100|100|100";
                    ColumnAlignment = "C|C|N|N4|N2";
                    ColumnAllowEditing = "Y|Y|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N|N";
                    break;
                // The cashbillcharge and fobillcharge specs are identical, and so are the
                // ReceiptPayment and grdjv specs below.
                case "cashbillcharge":
                    ColumnHeaderNames = "Client Code|Scrip Code|Scrip Name|Amount";
                    ColumnFieldNames = "CCLIENTCODE|cScripcode|cScripname|NAMOUNT";
                    ColumnWidth = "100|100|250|120";
                    ColumnAlignment = "C|C|C|N2";
                    ColumnAllowEditing = "N|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N";
                    break;
                case "fobillcharge":
                    ColumnHeaderNames = "Client Code|Scrip Code|Scrip Name|Amount";
                    ColumnFieldNames = "CCLIENTCODE|cScripcode|cScripname|NAMOUNT";
                    ColumnWidth = "100|100|250|120";
                    ColumnAlignment = "C|C|C|N2";
                    ColumnAllowEditing = "N|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N";
                    break;
                case "ReceiptPayment":
                    ColumnHeaderNames = "Entry Date|Voucher Type|Bank|Cheque|Exch|Book Type|Settlement|Client Code|Client Name|Transaction Date|Description-Narration|Dr. Amount|Cr. Amount|Final Dr/Cr";
                    ColumnFieldNames = "EntryDate|Voucher|BankName|ChequeName|ExchangeName|BookType|Settlement|ClientCode|ClientName|TransactionDate|Description|DrAmt|CrAmt|FinalAmt";
                    ColumnWidth = "90|170|60|80|80|80|80|80|100|150|385|100|100|100";
                    ColumnAlignment = "D|C|C|C|C|C|C|C|C|D|C|N2|N2|N2";
                    ColumnAllowEditing = "Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;
                case "grdjv":
                    ColumnHeaderNames = "Entry Date|Voucher Type|Bank|Cheque|Exch|Book Type|Settlement|Client Code|Client Name|Transaction Date|Description-Narration|Dr. Amount|Cr. Amount|Final Dr/Cr";
                    ColumnFieldNames = "EntryDate|Voucher|BankName|ChequeName|ExchangeName|BookType|Settlement|ClientCode|ClientName|TransactionDate|Description|DrAmt|CrAmt|FinalAmt";
                    ColumnWidth = "90|170|60|80|80|80|80|80|100|150|385|100|100|100";
                    ColumnAlignment = "D|C|C|C|C|C|C|C|C|D|C|N2|N2|N2";
                    ColumnAllowEditing = "Y|Y|Y|Y|Y|Y|Y|N|N|Y|Y|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N|N|N|N|N|N|N|N|N|N|N";
                    break;
                // The grdDirectDiv spec has one alignment code in lower case, c, used as it
                // stands.
                case "grdDirectDiv":
                    ColumnHeaderNames = "ClientCode|Transaction dt|Scrip code|Scrip name|DP ID|DP Code|Quantity|Rate|Amount";
                    ColumnFieldNames = "CCLIENTCODE|dTransactiondate|cScripcode|cScripname|cDpid|cDpcode|nQuantity|nRate|nAmount";
                    ColumnWidth = "100|70|150|250|90|90|100|100|120";
                    ColumnAlignment = "C|D|C|C|C|c|N|N2|N2";
                    ColumnAllowEditing = "N|Y|Y|Y|Y|Y|Y|Y|Y";
                    ColumnReadOnly = "N|N|N|N|N|N|N|N|N";
                    break;
            }
            try
            {
                // Generate builds the columns into vGridControl. The finally block disposes the
                // SearchBox even if generation throws, and the exception still reaches the
                // constructor.
                objBox.Generate(ColumnHeaderNames, ColumnFieldNames, ColumnAllowEditing, ColumnWidth, ColumnAlignment, ColumnReadOnly, vGridControl);
            }
            finally
            {
                if (objBox != null)
                    objBox.Dispose();
            }
        }

        /// <summary>
        /// Handles the print report reply. It detaches itself and clears loading first. If the
        /// reply has no error and decodes, an empty tcXMLFileName means no data; otherwise the
        /// named file is downloaded, unzipped and moved into the download folder, and a
        /// CashDerFinPortfolioRpt is opened on it.
        /// </summary>
        void getCashDerFinPort_getCashDerFinPortRptCompleted(object sender, getCashDerFinPortRptCompletedEventArgs e)
        {
            _ProxyReport.getCashDerFinPortRptCompleted -= new EventHandler<getCashDerFinPortRptCompletedEventArgs>(getCashDerFinPort_getCashDerFinPortRptCompleted);
            IsLoading = false;
            List<ListContainer> lstListContainer = null;
            // The reply is processed only when DeCompressor.ErrorHandle returns true for its
            // error.
            if (DeCompressor.ErrorHandle(e.Error))
            {
                if (e.Result != null && DeCompressor.Execute<List<ListContainer>>(e.Result, out lstListContainer))
                {
                    if (string.IsNullOrEmpty(e.tcXMLFileName))
                    {
                        MessageHelper.Show("No Data Found", "No Data");
                    }
                    else
                    {
                        // Only the file-name part is used, both for the download request and for
                        // the local path under bllBase.getDownloadPath().
                        FileInfo fileInfo = new FileInfo(e.tcXMLFileName);
                        string xmlName = fileInfo.Name;
                        string downLoadFileName = bllBase.getDownloadPath() + xmlName;
                        if (!string.IsNullOrWhiteSpace(xmlName))
                        {
                            // DownloadFile is called synchronously on the report client. A null
                            // result skips the unzip and move, yet the report below is still
                            // opened on the expected local path.
                            clsZipFile _objdwnFile = _ProxyReport.DownloadFile(xmlName);
                            if (_objdwnFile != null)
                            {
                                DeCompressor.UnZipFile(_objdwnFile, ".xml", false);
                                // The source file is ZipName with .xml replaced by .zip, so
                                // rpt.xml is looked for as rpt.zip and renamed to the xml name.
                                // File.Move raises an IOException if a file with that target name
                                // already exists.
                                File.Move(bllBase.getDownloadPath() + _objdwnFile.ZipName.Replace(".xml", ".zip"), downLoadFileName);
                            }
                        }
                        CashDerFinPortfolioRpt rptCashDerFinPortRpt = new CashDerFinPortfolioRpt();
                        rptCashDerFinPortRpt.Parameters["CFile"].Value = downLoadFileName;
                        rptCashDerFinPortRpt.Parameters["ClientCode"].Value = param.OOWNCODE;
                        rptCashDerFinPortRpt.Parameters["Clientname"].Value = param.AcctName;
                        rptCashDerFinPortRpt.Parameters["BranchCode"].Value = param.BRCODE;
                        // The report receives IsDashBoard as true whichever mode the form is in.
                        rptCashDerFinPortRpt.Parameters["IsDashBoard"].Value = true;
                        new ReportModel(rptCashDerFinPortRpt, this);
                    }

                }
            }
        }

        #region ServiceCallBack
        /// <summary>
        /// Applies the client-list reply. On a non-empty list the first account fills param. On the
        /// typed-code path the name box is then filled, param.OOWNCODE is taken from the code
        /// editor's text, and the portfolio is refreshed. On the search path the combo gets the
        /// whole list with the first item selected, the pager total becomes the list size, and the
        /// portfolio is refreshed. An empty list shows a message and empties the five cost and
        /// holdings grids.
        /// </summary>
        private void objReportClient_getClientlisttableCompleted(object sender, FenraTo.QueryDataProxy.GetClientlisttableCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                // A null client means Dispose has already run, so a late reply is ignored.
                if (objReportClient == null)
                    return;
                // Detaches from the client currently in the field, which is the one the request
                // went out on unless another query has replaced it meanwhile.
                objReportClient.GetClientlisttableCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetClientlisttableCompletedEventArgs>(objReportClient_getClientlisttableCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<getClientlisttable>>(e.Result, out _listAccounts, false))
                    {
                        if (_listAccounts != null && _listAccounts.Count > 0)
                        {
                            param.OOWNCODE = _listAccounts[0].OOWNCODE;
                            param.AcctName = _listAccounts[0].FIBSACCT;
                            param.BRCODE = _listAccounts[0].BRCODE;
                            if (!lOkClicked)
                            {
                                this.txtAccName.Text = _listAccounts[0].FIBSACCT;
                                // The typed code replaces the one returned, so param keeps the
                                // user's text while AcctName and BRCODE come from the reply.
                                param.OOWNCODE = txtAccCodeZoom.Text;
                                CommandRefrsh();
                            }
                            else
                            {
                                this.txtAccCode.ItemsSource = _listAccounts;
                                // Selecting index 0 can raise SelectedIndexChanged, which copies
                                // the same account into param and may move the navigator.
                                // CommandRefrsh then runs for that account.
                                this.txtAccCode.SelectedIndex = 0;
                                // TotalCount lets the pager step through every returned account.
                                navCrud.TotalCount = _listAccounts.Count;
                                CommandRefrsh();
                            }
                        }
                        else
                        {
                            MessageHelper.Show("Details does not exists for entered Client.", "Message", txtAccCodeZoom.Text);
                            gridPortfolioGlobalpos.ItemsSource = null;
                            gridsectorholding.ItemsSource = null;
                            gridUltDelStatus.ItemsSource = null;
                            gridCashMkCostBasis.ItemsSource = null;
                            gridDerMkCostBasis.ItemsSource = null;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Finance grid reply: container entry 0 feeds the receipt/payment grid and entry 1 the JV
        /// grid. When an entry is missing, that grid is rebound to the list kept from an earlier
        /// reply, or to null if there was none. The handler also reports loading complete through
        /// UpdateTabIndicator.
        /// </summary>
        void objMainReport_getFinanceGridCompleted(object sender, FenraTo.MainReportProxy.getFinanceGridCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (objMainReport == null) return;
                objMainReport.getFinanceGridCompleted -= new EventHandler<FenraTo.MainReportProxy.getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.CashDerFinPortfolio, PageStatus.CompletedLoading);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<ListContainer>>(e.Result, out mListContainer))
                    {
                        if (mListContainer != null && mListContainer.Count > 0)
                            _listFinanceStatement1 = DeCompressor.Execute<List<FinancialStatementEntity>>(mListContainer[0].ListItem);
                        gridReceiptPayment.ItemsSource = _listFinanceStatement1;
                        if (mListContainer != null && mListContainer.Count > 1)
                            _listFinanceStatement2 = DeCompressor.Execute<List<FinancialStatementEntity>>(mListContainer[1].ListItem);
                        gridJV.ItemsSource = _listFinanceStatement2;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Second step of the cost-basis chain. It detaches itself, then binds the derivative
        /// cost-basis rows, leaving the grid empty when the list is null or empty.
        /// </summary>
        void objReportClient_getDerivativeSegmentCostBasisDetailsCompleted(object sender, FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                objReportClient.getCashSegmentCostBasisDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getDerivativeSegmentCostBasisDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<CashSegmentCostPriceSC>>(e.Result, out listDerMKCostBasis))
                    {
                        gridDerMkCostBasis.ItemsSource = null;
                        if (listDerMKCostBasis != null && listDerMKCostBasis.Count > 0)
                            gridDerMkCostBasis.ItemsSource = listDerMKCostBasis;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// First step of the cost-basis chain. It binds the cash rows, then swaps its own
        /// subscription for the derivative handler and sends the same request with 4 in place of 2.
        /// Both replies raise the same event, so the swap order matters. If this handler stayed
        /// attached, the second reply would run it again, putting those rows into the cash grid and
        /// starting yet another request.
        /// </summary>
        void objReportClient_getCashSegmentCostBasisDetailsCompleted(object sender, FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (objReportClient == null) return;
                objReportClient.getCashSegmentCostBasisDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getCashSegmentCostBasisDetailsCompleted);
                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute<List<CashSegmentCostPriceSC>>(e.Result, out listCashMKCostBasis))
                    {
                        // The grid is emptied first, so a null or empty reply leaves no rows from
                        // an earlier client.
                        gridCashMkCostBasis.ItemsSource = null;
                        if (listCashMKCostBasis != null && listCashMKCostBasis.Count > 0)
                            gridCashMkCostBasis.ItemsSource = listCashMKCostBasis;
                    }
                }
                // The code and branch are read from param at this moment. If param changed after
                // CommandRefrsh started, the chained request uses the new client.
                string strParam = string.Format("{0},{1};", param.OOWNCODE, param.BRCODE);
                int filtermode = 0;
                objReportClient.getCashSegmentCostBasisDetailsCompleted += new EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getDerivativeSegmentCostBasisDetailsCompleted);
                objReportClient.getCashSegmentCostBasisDetailsAsync(1, string.Empty, 1, string.Empty, 1, 9999999, dtFrom.DateTime, dtTo.DateTime, 0, 4, 0, CurrentCompany.BackEnd, strParam, "", "", ((App)Application.Current).gcFirmnumber, 0, dtMkt.DateTime, "", filtermode);

            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Binds UltimateStatusDeliveryEntity rows to the scrip-sector grid and keeps the reply's
        /// ZipName in filename1. e.Result is read before the error check, so a reply with an error
        /// and no result throws into the catch. Dispose detaches this handler too.
        /// </summary>
        void objqwery_getNetFinalDeliveryCompleted(object sender, FenraTo.QueryDataProxy.getNetFinalDeliveryCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                objReportClient.getNetFinalDeliveryCompleted -= new EventHandler<FenraTo.QueryDataProxy.getNetFinalDeliveryCompletedEventArgs>(objqwery_getNetFinalDeliveryCompleted);
                var lst1 = new List<UltimateStatusDeliveryEntity>();
                filename1 = e.Result.ZipName;
                if (DeCompressor.ErrorHandle(e.Error))
                {

                    if (DeCompressor.Execute(e.Result, out lst1, false))
                    {
                        gridUltDelStatus.ItemsSource = null;
                        if (lst1 != null && lst1.Count > 0)
                            gridUltDelStatus.ItemsSource = lst1;
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Main portfolio reply. The decoded container holds one list per section by position: 0
        /// global position, 1 sectorwise holdings, 2 opening valuation, 3 scrip sector, 4 cash bill
        /// charges, 5 fobillcharge rows, 6 direct dividend. Sections 1 and 3 also rebuild their pie
        /// charts, and the handler reports loading complete through UpdateTabIndicator.
        /// </summary>
        void objReportClient_GetCashDerFinPortfolioCompleted(object sender, FenraTo.QueryDataProxy.GetCashDerFinPortfolioCompletedEventArgs e)
        {
            try
            {
                IsLoading = false;
                if (objReportClient == null) return;
                objReportClient.GetCashDerFinPortfolioCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetCashDerFinPortfolioCompletedEventArgs>(objReportClient_GetCashDerFinPortfolioCompleted);
                if (UpdateTabIndicator != null)
                    UpdateTabIndicator(DashBoardForms.CashDerFinPortfolio, PageStatus.CompletedLoading);

                if (DeCompressor.ErrorHandle(e.Error))
                {
                    if (DeCompressor.Execute(e.Result, out mListContainer))
                    {
                        // If entry 0 is missing, the list from an earlier reply is kept and
                        // rebound. A null or empty list clears the grid.
                        if (mListContainer != null && mListContainer.Count > 0)
                            _listportGlobalPos = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[0].ListItem);
                        if (_listportGlobalPos != null && _listportGlobalPos.Count > 0)
                            gridPortfolioGlobalpos.ItemsSource = _listportGlobalPos;
                        else
                            gridPortfolioGlobalpos.ItemsSource = null;
                        if (mListContainer != null && mListContainer.Count > 1)
                            _listSectorwiseHoldings = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[1].ListItem);
                        if (_listSectorwiseHoldings != null && _listSectorwiseHoldings.Count > 0)
                        {
                            gridsectorholding.ItemsSource = _listSectorwiseHoldings;
                            // The old pie is removed before chartClick adds a new one, so the
                            // layout never holds two holdings charts at once.
                            if (lysectorchart.Children.Contains(_ChartControl))
                                lysectorchart.Children.Remove(_ChartControl);
                            chartClick(_listSectorwiseHoldings, "SectorHolding");
                        }
                        else
                        {
                            gridsectorholding.ItemsSource = null;
                            lysectorchart.Children.Remove(_ChartControl);
                        }
                        if (mListContainer != null && mListContainer.Count > 2)
                            _listOpValuation = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[2].ListItem);
                        if (_listOpValuation != null && _listOpValuation.Count > 0)
                            gridOpValuation.ItemsSource = _listOpValuation;
                        else
                            gridOpValuation.ItemsSource = null;
                        // For scrip sector the grid is bound straight to the decoded list even
                        // when it is empty, and the chart is rebuilt whenever the entry exists.
                        // chartClick skips only a null list.
                        if (mListContainer != null && mListContainer.Count > 3)
                        {
                            _listScripSector = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[3].ListItem);
                            gridUltDelStatus.ItemsSource = _listScripSector;
                            if (lyscripsectorchart.Children.Contains(_Piechart))
                                lyscripsectorchart.Children.Remove(_Piechart);
                            chartClick(_listScripSector, "ScripSecChart");
                        }
                        else
                        {
                            gridUltDelStatus.ItemsSource = null;
                            lyscripsectorchart.Children.Remove(_Piechart);
                        }
                        // Entries 4 to 6 are bound only when present. When the reply has fewer
                        // entries, those grids and lists keep the values from an earlier reply.
                        if (mListContainer != null && mListContainer.Count > 4)
                        {
                            _listCashBillCharges = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[4].ListItem);
                            gridcashbillcharges.ItemsSource = _listCashBillCharges;
                        }
                        if (mListContainer != null && mListContainer.Count > 5)
                        {
                            _listFOBillCharges = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[5].ListItem);
                            gridfobillcharge.ItemsSource = _listFOBillCharges;
                        }
                        if (mListContainer != null && mListContainer.Count > 6)
                        {
                            _listDirectDividend = DeCompressor.Execute<List<CashDerFinPortfolioSC>>(mListContainer[6].ListItem);
                            gridDirectDividend.ItemsSource = _listDirectDividend;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// The account combo is the control that receives focus when the form opens.
        /// </summary>
        public Control DefaultFocusableControl { get { return txtAccCode; } }

        /// <summary>
        /// Tears the form down. It aborts the four service clients and detaches their handlers,
        /// disposes the charts and print dialog objects, clears and nulls every list, then empties
        /// and nulls the layout groups, editors and grids, and finally LayoutRoot. Completion
        /// handlers that check their client for null return early after this.
        /// </summary>
        public void Dispose()
        {
            if (objReportClient != null)
            {
                objReportClient.Abort();
                objReportClient.GetClientlisttableCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetClientlisttableCompletedEventArgs>(objReportClient_getClientlisttableCompleted);
                objReportClient.GetCashDerFinPortfolioCompleted -= new EventHandler<FenraTo.QueryDataProxy.GetCashDerFinPortfolioCompletedEventArgs>(objReportClient_GetCashDerFinPortfolioCompleted);
                objReportClient.getCashSegmentCostBasisDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getCashSegmentCostBasisDetailsCompleted);
                objReportClient.getCashSegmentCostBasisDetailsCompleted -= new EventHandler<FenraTo.QueryDataProxy.getCashSegmentCostBasisDetailsCompletedEventArgs>(objReportClient_getDerivativeSegmentCostBasisDetailsCompleted);
                // Handlers are removed by delegate equality, so removing one that is not attached
                // has no effect.
                objReportClient.getNetFinalDeliveryCompleted -= new EventHandler<FenraTo.QueryDataProxy.getNetFinalDeliveryCompletedEventArgs>(objqwery_getNetFinalDeliveryCompleted);
                objReportClient = null;
            }
            if (objMainReport != null)
            {
                objMainReport.Abort();
                objMainReport.getFinanceGridCompleted -= new EventHandler<FenraTo.MainReportProxy.getFinanceGridCompletedEventArgs>(objMainReport_getFinanceGridCompleted);
                objMainReport = null;
            }
            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory = null;
            }
            if (_ProxyReport != null)
            {
                _ProxyReport.Abort();
                _ProxyReport.getCashDerFinPortRptCompleted -= new EventHandler<getCashDerFinPortRptCompletedEventArgs>(getCashDerFinPort_getCashDerFinPortRptCompleted);
                _ProxyReport = null;
            }
            // Control event handlers are detached as well, including Loaded in case the form never
            // loaded.
            Loaded -= CashDerFinPortfolio_Loaded;
            this.txtAccCode.SelectedIndexChanged -= new RoutedEventHandler(txtAccCode_SelectedIndexChanged);
            txtAccCodeZoom.LostFocus -= new RoutedEventHandler(txtAccCodeZoom_LostFocus);
            SearchClick.Click -= new System.Windows.Input.MouseButtonEventHandler(SearchClick_Click);
            navCrud.PagerIndexChanged -= new ActionControl.PageIndexhandler(navCrud_PagerIndexChanged);
            if (_Piechart != null)
            {
                _Piechart.BarChart_Click -= new MyChartControl.BarChartClick_EventHandler(_Piechart_BarChart_Click);
                _Piechart.Dispose();
            }
            _Piechart = null;
            if (_ChartControl != null)
            {
                _ChartControl.BarChart_Click -= new MyChartControl.BarChartClick_EventHandler(_ChartControl_BarChart_Click);
                _ChartControl.Dispose();
            }

            _ChartControl = null;

            if (usrBillPrintOption != null)
            {
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);
                usrBillPrintOption.Dispose();
            }
            usrBillPrintOption = null;
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);
                dxWindow.Dispose();
            }
            dxWindow = null;

            // Each list is cleared before its field is nulled. The grids may still reference the
            // same list objects until they are emptied further down.
            if (_listFinanceStatement1 != null)
                _listFinanceStatement1.Clear();
            _listFinanceStatement1 = null;
            if (_listFinanceStatement2 != null)
                _listFinanceStatement2.Clear();
            _listFinanceStatement2 = null;
            if (_listAccounts != null)
                _listAccounts.Clear();
            _listAccounts = null;
            if (_listportGlobalPos != null)
                _listportGlobalPos.Clear();
            _listportGlobalPos = null;
            if (_listOpValuation != null)
                _listOpValuation.Clear();
            _listOpValuation = null;

            if (_listSectorwiseHoldings != null)
                _listSectorwiseHoldings.Clear();
            _listSectorwiseHoldings = null;
            if (_listScripSector != null)
                _listScripSector.Clear();
            _listScripSector = null;
            if (_listCashBillCharges != null)
                _listCashBillCharges.Clear();
            _listCashBillCharges = null;
            if (_listFOBillCharges != null)
                _listFOBillCharges.Clear();
            _listFOBillCharges = null;
            if (_listDirectDividend != null)
                _listDirectDividend.Clear();
            _listDirectDividend = null;
            if (listPerCounter != null)
            {
                listPerCounter.Clear();
                listPerCounter = null;
            }

            if (mListContainer != null)
                mListContainer.Clear();
            mListContainer = null;

            if (lstShortcutInfo != null)
            {
                lstShortcutInfo.Clear();
                lstShortcutInfo = null;
            }
            if (ListsheetNames != null)
            {
                ListsheetNames.Clear();
                ListsheetNames = null;
            }
            if (listCashMKCostBasis != null)
            {
                listCashMKCostBasis.Clear();
                listCashMKCostBasis = null;
            }
            if (listDerMKCostBasis != null)
            {
                listDerMKCostBasis.Clear();
                listDerMKCostBasis = null;
            }
            if (gridControl != null)
            {
                gridControl.Clear();
                gridControl = null;
            }

            // UpdateTabIndicator is static, so clearing it here removes the callback for every
            // instance of the form, not just this one.
            UpdateTabIndicator = null;
            this.reportHeader = this.filename1 = this.tcClientCode = this.strReoprtHeader = null;
            if (this._BarChartControl != null)
                this._BarChartControl.Dispose();
            this._BarChartControl = null;
            if (this._BarChartControl1 != null)
                this._BarChartControl1.Dispose();
            this._BarChartControl1 = null;
            if (this._PrintOptionsSC != null)
                this._PrintOptionsSC.Dispose();
            this._PrintOptionsSC = null;
            objmod = null;
            objFilterOfGrid = null;
            this.param = null;
            // Tabs, layout groups and items are emptied before their fields are nulled, so their
            // child controls are detached from their parents.
            myTabControl.Items.Clear();
            myTabControl = null;
            this.tabDefault.Content = null;
            tabDefault = null;

            this.tabDefault2.Content = null;
            tabDefault2 = null;
            this.tabDefault3.Content = null;
            tabDefault3 = null;
            this.tabDefault4.Content = null;
            tabDefault4 = null;
            this.tabDefault5.Content = null;
            tabDefault5 = null;
            this.tabDefault6.Content = null;
            tabDefault6 = null;
            this.tabDefault7.Content = null;
            tabDefault7 = null;
            this.tabDefault8.Content = null;
            tabDefault8 = null;

            this.lytCntl1.Children.Clear();
            lytCntl1 = null;
            this.lytCntl2.Children.Clear();
            lytCntl2 = null;
            this.lytCntl3.Children.Clear();
            lytCntl3 = null;
            this.lytCntl4.Children.Clear();
            lytCntl4 = null;
            this.lytGrp1.Children.Clear();
            this.lytGrp1.Header = null;
            lytGrp1 = null;
            this.lytGrp2.Children.Clear();
            this.lytGrp2.Header = null;
            lytGrp2 = null;
            this.lytGrp3.Children.Clear();
            this.lytGrp3.Header = null;
            lytGrp3 = null;
            this.lytGrp4.Children.Clear();
            this.lytGrp4.Header = null;
            lytGrp4 = null;
            this.lytGrp5.Children.Clear();
            this.lytGrp5.Header = null;
            lytGrp5 = null;
            this.lytGrp6.Children.Clear();
            this.lytGrp6.Header = null;
            lytGrp6 = null;
            this.lytGrp7.Children.Clear();
            this.lytGrp7.Header = null;
            lytGrp7 = null;
            this.lytGrp8.Children.Clear();
            this.lytGrp8.Header = null;
            lytGrp8 = null;
            this.lyscripsectorchart.Children.Clear();
            this.lyscripsectorchart.Header = null;
            lyscripsectorchart = null;
            this.lyScripSectorwise.Children.Clear();
            this.lyScripSectorwise.Header = null;
            lyScripSectorwise = null;
            this.lytGrp9.Children.Clear();
            this.lytGrp9.Header = null;
            lytGrp9 = null;
            this.lysectorchart.Children.Clear();
            this.lysectorchart.Header = null;
            lysectorchart = null;
            this.lySectorwise.Children.Clear();
            this.lySectorwise.Header = null;
            lySectorwise = null;
            this.lytGrp10.Children.Clear();
            this.lytGrp10.Header = null;
            lytGrp10 = null;
            this.lytGrp11.Children.Clear();
            this.lytGrp11.Header = null;
            lytGrp11 = null;
            this.lytGrp12.Children.Clear();
            this.lytGrp12.Header = null;
            lytGrp12 = null;
            this.lytgDateCriteria.Children.Clear();
            this.lytgDateCriteria.Header = null;
            lytgDateCriteria = null;
            this.lytGrp13.Children.Clear();
            this.lytGrp13.Header = null;
            lytGrp13 = null;
            this.lytGrp14.Children.Clear();
            this.lytGrp14.Header = null;
            lytGrp14 = null;
            this.lytGrp15.Children.Clear();
            this.lytGrp15.Header = null;
            lytGrp15 = null;
            this.laygrpMain.Children.Clear();
            this.laygrpMain.Header = null;
            laygrpMain = null;
            this.layAccDetails.Children.Clear();
            this.layAccDetails.Header = null;
            layAccDetails = null;
            this.lytDateFrom.Label = null;
            this.lytDateFrom.Content = null;
            this.lytDateFrom = null;
            this.lytDateTo.Label = null;
            this.lytDateTo.Content = null;
            this.lytDateTo = null;
            this.lytFinDt.Label = null;
            this.lytFinDt.Content = null;
            this.lytFinDt = null;
            this.lytMktDt.Label = null;
            this.lytMktDt.Content = null;
            this.lytMktDt = null;
            this.lytPOADt.Label = null;
            this.lytPOADt.Content = null;
            this.lytPOADt = null;
            this.layoutItem2.Label = null;
            this.layoutItem2.Content = null;
            this.layoutItem2 = null;
            this.lytItm1.Label = null;
            this.lytItm1.Content = null;
            this.lytItm1 = null;
            this.layAcCode.Label = null;
            this.layAcCode.Content = null;
            this.layAcCode = null;
            navCrud = null;
            navCrudOk = null;
            dtfin = null;
            dtFrom = null;
            dtMkt = null;
            dtPOA = null;
            dtTo = null;
            this.txtAccName.Text = null;
            this.txtAccName.Mask = null;
            this.txtAccName.EditValue = null;
            txtAccName = null;
            this.txtAccCodeZoom.Text = null;
            this.txtAccCodeZoom.Mask = null;
            this.txtAccCodeZoom.EditValue = null;
            txtAccCodeZoom = null;
            this.SearchClick.Text = null;
            this.SearchClick.ButtonInfoGlyphKind = DevExpress.Xpf.Editors.GlyphKind.None;
            this.SearchClick.EditValue = null;
            SearchClick = null;
            // The combo's inner grid is cleared only when it exists.
            if (txtAccCode != null)
            {
                if (this.txtAccCode.GetGridControl() != null)
                {
                    this.txtAccCode.ItemsSource = null;
                    this.txtAccCode.PopupContentTemplate = null;
                    this.txtAccCode.DisplayMember = null;
                    this.txtAccCode.ValueMember = null;
                    this.txtAccCode.GetGridControl().Columns.Clear();
                }
            }
            txtAccCode = null;
            // Each grid is stripped of data context, summaries, items and columns before its view
            // and grid fields are nulled.
            if (gridPortfolioGlobalpos != null)
            {
                this.gridPortfolioGlobalpos.DataContext = null;
                this.gridPortfolioGlobalpos.TotalSummary.Clear();
                this.gridPortfolioGlobalpos.GroupSummary.Clear();
                this.gridPortfolioGlobalpos.ItemsSource = null;
                this.gridPortfolioGlobalpos.Columns.Clear();
            }
            dgvPortfolioGlobalpos = null;
            gridPortfolioGlobalpos = null;
            if (gridsectorholding != null)
            {
                this.gridsectorholding.DataContext = null;
                this.gridsectorholding.TotalSummary.Clear();
                this.gridsectorholding.GroupSummary.Clear();
                this.gridsectorholding.ItemsSource = null;
                this.gridsectorholding.Columns.Clear();
            }
            dgvsectorholding = null;
            gridsectorholding = null;
            if (gridUltDelStatus != null)
            {
                this.gridUltDelStatus.DataContext = null;
                this.gridUltDelStatus.TotalSummary.Clear();
                this.gridUltDelStatus.GroupSummary.Clear();
                this.gridUltDelStatus.ItemsSource = null;
                this.gridUltDelStatus.Columns.Clear();
            }
            dgvUltDelStatus = null;
            gridUltDelStatus = null;
            if (gridCashMkCostBasis != null)
            {
                this.gridCashMkCostBasis.DataContext = null;
                this.gridCashMkCostBasis.TotalSummary.Clear();
                this.gridCashMkCostBasis.GroupSummary.Clear();
                this.gridCashMkCostBasis.ItemsSource = null;
                this.gridCashMkCostBasis.Columns.Clear();
            }
            dgvCashMkCostBasis = null;
            gridCashMkCostBasis = null;
            if (gridDerMkCostBasis != null)
            {
                this.gridDerMkCostBasis.DataContext = null;
                this.gridDerMkCostBasis.TotalSummary.Clear();
                this.gridDerMkCostBasis.GroupSummary.Clear();
                this.gridDerMkCostBasis.ItemsSource = null;
                this.gridDerMkCostBasis.Columns.Clear();
            }
            dgvDerMkCostBasis = null;
            gridDerMkCostBasis = null;
            if (gridcashbillcharges != null)
            {
                this.gridcashbillcharges.DataContext = null;
                this.gridcashbillcharges.TotalSummary.Clear();
                this.gridcashbillcharges.GroupSummary.Clear();
                this.gridcashbillcharges.ItemsSource = null;
                this.gridcashbillcharges.Columns.Clear();
            }
            dgvcashbillcharges = null;
            gridcashbillcharges = null;
            if (gridfobillcharge != null)
            {
                this.gridfobillcharge.DataContext = null;
                this.gridfobillcharge.TotalSummary.Clear();
                this.gridfobillcharge.GroupSummary.Clear();
                this.gridfobillcharge.ItemsSource = null;
                this.gridfobillcharge.Columns.Clear();
            }
            dgvfobillcharge = null;
            gridfobillcharge = null;
            if (gridOpValuation != null)
            {
                this.gridOpValuation.DataContext = null;
                this.gridOpValuation.TotalSummary.Clear();
                this.gridOpValuation.GroupSummary.Clear();
                this.gridOpValuation.ItemsSource = null;
                this.gridOpValuation.Columns.Clear();
            }
            dgvOpValuation = null;
            gridOpValuation = null;
            if (gridReceiptPayment != null)
            {
                this.gridReceiptPayment.DataContext = null;
                this.gridReceiptPayment.TotalSummary.Clear();
                this.gridReceiptPayment.GroupSummary.Clear();
                this.gridReceiptPayment.ItemsSource = null;
                this.gridReceiptPayment.Columns.Clear();
            }
            dgvReceiptPayment = null;
            gridReceiptPayment = null;
            if (gridJV != null)
            {
                this.gridJV.DataContext = null;
                this.gridJV.TotalSummary.Clear();
                this.gridJV.GroupSummary.Clear();
                this.gridJV.ItemsSource = null;
                this.gridJV.Columns.Clear();
            }
            dgvJV = null;
            gridJV = null;
            if (gridDirectDividend != null)
            {
                this.gridDirectDividend.DataContext = null;
                this.gridDirectDividend.TotalSummary.Clear();
                this.gridDirectDividend.GroupSummary.Clear();
                this.gridDirectDividend.ItemsSource = null;
                this.gridDirectDividend.Columns.Clear();
            }
            dgvDirectDividend = null;
            gridDirectDividend = null;
            // Clears the resource entries used by columns, including the option-type template
            // assigned in the constructor.
            this.Resources["StringToColorConverNotional"] = null;
            this.Resources["OpnTypColumnTemplate2"] = null;

            // LayoutRoot is emptied last, after every named child has been released. This also
            // drops param, which lives in its DataContext.
            this.LayoutRoot.DataContext = null;
            this.LayoutRoot.Children.Clear();
            LayoutRoot = null;
        }

    }
}
