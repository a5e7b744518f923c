/*
 * Builds a WPF screen that loads a firm-wide margin exposure summary from remote services and
 * offers Excel export, a zip export, printing and SMS on the result. Changing the transaction date
 * or creating the control requests the settlement list for that date, and each row starts ticked.
 * Closing the settlement popup turns the selection into exchange, book type and settlement fields,
 * and closing the criteria popup turns ticked options into 0/1 flags. fnRefreshClick sends these
 * fields to a summary service, and its completion handler fills the grid. Export, Print and SMS
 * stay disabled until that handler succeeds. Printing goes from the options dialog through
 * getChargeDetails, back into fnRefreshClick, and then to a second service call chosen by the
 * print option carried as user state.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Markup;
using System.Windows.Controls.Primitives;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Interop;
using System.Windows.Threading;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

using System.IO;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;

using DevExpress.Xpf.Printing;

using AppControls;

using Model;


using FenraTo.MainReportProxy;
using FenraTo.QueryDataProxy;
using FenraTo.ReportDataProxy;

using FenraTo.LDErrorWriter;
using System.ComponentModel;
using System.Net.Mail;
using DevExpress.Xpf.Grid.Printing;
using DevExpress.XtraReports.UI;
using System.Globalization;
using FenraTo.AddonProxy;
using System.Reflection;

namespace FenraTo.QuanevoData
{
    public partial class FirmIntialMarginExposureCalculation : BaseControl, IBaseControl
    {
        #region Variables

        private byte[] gcFileStream;

        /// <summary>
        /// Each service client field is replaced by a fresh client whenever a request starts.
        /// Handlers detach themselves through these fields, so a field must still hold the client
        /// that raised the event when its handler runs.
        /// </summary>
        private MainReportsServiceClient objMain = null;
        private QuanevoDataServiceClient objQuanevo = null;
        private MyServiceClient objReport = null;
        private AddonServiceClient mOptionHistory = null;

        /// <summary>
        /// Set from the editor when validation fires and again at the start of each refresh, so the
        /// service receives the date shown at refresh time.
        /// </summary>
        private DateTime tdTransactiondate = DateTime.Today;
        private DateTime tdFinancedate = DateTime.Today;

        /// <summary>
        /// leExchBookTypeLoad asks for settlements only while this is false.
        /// </summary>
        private Boolean gcClose = false;
        private Boolean tlFamily = false;
        private Boolean bPageLoad = true;

        /// <summary>
        /// Holds the value the next NSelect header sort will write into every settlement row. It
        /// starts false, so the first click clears every row and the second click ticks them all
        /// again.
        /// </summary>
        private bool SortingFlag = false;

        private int tnDatasessionid = 0;
        private int tnVallan = 0;
        /// <summary>
        /// fnRefreshClick sets this to 1 before each summary request.
        /// </summary>
        private int tnAngleselection = 0;
        /// <summary>
        /// The 0/1 flags from here through tnCorporateCollateralfactor are reset to 0 in
        /// cbExtCri_PopupClosed. Each ticked criterion sets its flag to 1, and fnRefreshClick
        /// passes the flags to both summary services.
        /// </summary>
        private int tnOnlyfofa = 0;
        private int tnExcludebillspan = 0;
        private int tnOnlyviolation = 0;
        private int tnIgnoresubbroker = 0;
        private int tnClienttrades = 0;
        private int tnFoStocks = 0;
        private int tnMarginstock = 0;
        private int tnIlliquidpickup = 0;
        private int tnCorporateCollateralfactor = 0;
        private int tnIgnoreProvider = 0;

        /// <summary>
        /// Updated only in txtViolationAmt_LostFocus while "Show Violation Only" is ticked. It
        /// keeps its last value after the criteria popup clears the text box.
        /// </summary>
        private double tnViolationamount = 0;

        /// <summary>
        /// Set to 1 by the "Dr and Cr Both SMS" criterion. Only the Quanevo summary request
        /// receives it; the report service call does not take it.
        /// </summary>
        private int tnAllSms = 0;
        private string ExchSettleSelected = string.Empty;
        private string tcExchangecode = string.Empty;
        private string tcBooktypecode = string.Empty;
        private string tcOrderdataby = string.Empty;
        private string tcSettlementfilter = string.Empty;
        /// <summary>
        /// Null until ExchDetail first runs, then the settlement string built from the lookup
        /// selection. fnRefreshClick treats null and empty as nothing selected.
        /// </summary>
        private string tcTempSettlement = null;
        private string vZipFileName = string.Empty;
        /// <summary>
        /// Pipe-joined print settings built in getChargeDetails and split again when the Dos
        /// Preview summary completes.
        /// </summary>
        private string _lcDosCondition = string.Empty;
        /// <summary>
        /// Both this value and tcBackend are sent unchanged with every summary request.
        /// </summary>
        private string tcDbfalias = "FONOPL";
        private string tcBackend = "ORACLE";
        /// <summary>
        /// The XML file name from the last successful summary, which fnExportClick passes to the
        /// export service. Export therefore depends on a completed refresh.
        /// </summary>
        private string lcXMLFile = string.Empty;
        /// <summary>
        /// Zip name returned by the export service, used as the default name in the save dialog.
        /// </summary>
        private string mcReturn = string.Empty;

        public string OptionType = string.Empty;

        private string Exch = string.Empty;
        private string Settle = string.Empty;
        private string Booktype = string.Empty;
        private string sRepHdr = string.Empty;
        private string TempExhc = string.Empty;
        private string lcFieldname = string.Empty;
        private string lcColorStyle = string.Empty;
        private string lcStr = string.Empty;
        private string TranDate = string.Empty;
        private string LedgerDate = string.Empty;
        private string FileName = string.Empty;
        private string MenuName = string.Empty;

        /// <summary>
        /// Current settlement rows, which are also the lookup's ItemsSource after a load. Both
        /// fnExportClick and the header sort toggle do nothing while this is null.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = null;
        private List<FONOPLDER> listFonopl = new List<FONOPLDER>();
        /// <summary>
        /// Rows from the last successful Quanevo summary. These are the same rows the grid shows,
        /// and fnSmsClick filters them.
        /// </summary>
        private List<FONOPLDER> _DerPosSum = null;

        /// <summary>
        /// Replaced by the dialog's sender when OK is clicked. Its cFileName is read again when the
        /// Dos Preview summary completes.
        /// </summary>
        private PrintOptionsSC _PrintOptionsSC = new PrintOptionsSC();

        /// <summary>
        /// Snapshot of the lookup's items, used only to check whether a reload is needed.
        /// </summary>
        private List<getSettlementMaster> _ListFilled = null;

        private List<tbllds> lstShortcutInfo = null;
        private List<tblld> _cbCriter = null;
        private List<SMSSEND> _lcSortedList = null;

        /// <summary>
        /// SMS dialog created on each SMS click.
        /// </summary>
        private LDSendSMS gcSMS = null;

        /// <summary>
        /// Print options dialog created on each print click. Its OK event drives the printing path.
        /// </summary>
        private BillPrintOption usrBillPrintOption = null;

        /// <summary>
        /// Window hosting the print options. dxBillPrint_Closed nulls it when the window closes.
        /// </summary>
        public BaseDXWindow dxWindow = null;
        private SearchBox grdColumnGenerate = null;
        private SaveFileDialog objSFD = null;
        #endregion  Variable


        #region Constructor

        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls.
        /// Inintailized then builds the grid columns, dates, criteria and buttons, and SMS is
        /// disabled until data arrives. LoadExchangeBookType then starts the async settlement load,
        /// whose handler fills the lookup. The default vOptionType is a single space, and it is
        /// only stored.
        /// </summary>
        public FirmIntialMarginExposureCalculation(string vOptionType = " ")
        {
            InitializeComponent();

            OptionType = vOptionType;
            Inintailized();
            navCrud.EnableButton(ButtonType.SMS, false);

            LoadExchangeBookType();
        }
        #endregion Constructor


        #region Additional Functionality

        public string GetTitle()
        {
            return "Firm Initial Margin Exposure";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                // Keyboard focus starts on the transaction date, the input that triggers the
                // settlement reload.
                return dtTxnDt;
            }
        }

        /// <summary>
        /// Tears the control down in order: service clients are aborted and unhooked, editor
        /// handlers are removed, cached strings and lists are cleared, print dialog wiring is
        /// released, and control references are dropped last. After it runs, any remaining handler
        /// that reads these fields sees null.
        /// </summary>
        public void Dispose()
        {
            if (objMain != null)
            {
                objMain.Abort();
                objMain.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(objMain_getSettlementmasterCompleted);
                objMain = null;
            }

            if (objQuanevo != null)
            {
                objQuanevo.Abort();
                objQuanevo.derpossummaryCompleted -= new EventHandler<FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs>(objQuanevo_derpossummaryCompleted);
                objQuanevo.DosFONOPLFileCreationCompleted -= new EventHandler<DosFONOPLFileCreationCompletedEventArgs>(objQuanevo_DosFONOPLFileCreationCompleted);

                objQuanevo.derpossummaryCompleted -= new EventHandler<FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs>(objQuanevo_derpossummaryCompleted);
                objQuanevo.OmnenowRisklimitfileCompleted -= new EventHandler<OmnenowRisklimitfileCompletedEventArgs>(objQuanevo_OmnenowRisklimitfileCompleted);
                objQuanevo = null;
            }

            if (objReport != null)
            {
                objReport.Abort();
                objReport.derpossummaryCompleted -= new EventHandler<FenraTo.ReportDataProxy.derpossummaryCompletedEventArgs>(objReport_derpossummaryCompleted);

                objReport = null;
            }

            if (mOptionHistory != null)
            {
                mOptionHistory.Abort();
                mOptionHistory.OptionHistoryCompleted -= new EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
                mOptionHistory = null;
            }

            // The date editor's validation handler is removed before the editor reference is
            // cleared further down.
            dtTxnDt.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(dtTxnDt_LostFocus);

            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);

            cbExtCri.PopupClosed -= new ClosePopupEventHandler(cbExtCri_PopupClosed);
            txtViolationAmt.LostFocus -= new RoutedEventHandler(txtViolationAmt_LostFocus);

            ExchSettleSelected = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcOrderdataby = null;
            tcSettlementfilter = null;
            tcTempSettlement = null;
            vZipFileName = null;
            _lcDosCondition = null;
            tcDbfalias = null;
            tcBackend = null;
            lcXMLFile = null;
            mcReturn = null;
            OptionType = null;

            Exch = null;
            Settle = null;
            Booktype = null;
            sRepHdr = null;
            TempExhc = null;
            lcFieldname = null;
            lcColorStyle = null;
            lcStr = null;
            TranDate = null;
            LedgerDate = null;
            FileName = null;
            MenuName = null;

            listFonopl = null;
            _DerPosSum = null;
            lstStlemntMstr = null;
            _ListFilled = null;

            lstShortcutInfo = null;
            _cbCriter = null;
            _lcSortedList = null;

            leExchBookType.ItemsSource = null;
            cbExtCri.ItemsSource = null;
            grdFONOPL.ItemsSource = null;

            _PrintOptionsSC = null;



            // The window may already be null because dxBillPrint_Closed clears it on close. In
            // that case there is nothing to unhook.
            if (dxWindow != null)
            {
                dxWindow.Closed -= new EventHandler(dxBillPrint_Closed);

            }
            if (usrBillPrintOption != null)
            {
                // The output combo's list is released and the OK handler is detached, so the
                // dialog instance holds no link back to this control.
                usrBillPrintOption.ccboOutput.ItemsSource = null;
                usrBillPrintOption.OkClickEvent -= new EventHandler(usrBillPrintOption_OkClickEvent);

            }


            ExchSettleSelected = null;
            tcExchangecode = null;
            tcBooktypecode = null;
            tcOrderdataby = null;
            tcSettlementfilter = null;
            tcTempSettlement = null;
            vZipFileName = null;
            _lcDosCondition = null;
            tcDbfalias = null;
            tcBackend = null;

            gcSMS = null;

            usrBillPrintOption = null;

            dxWindow = null;

            // Control references are nulled last, after the code above has used them to detach
            // handlers and clear ItemsSource values.
            layoutRoot = null;
            lyGp = null;
            lytTxnDate = null;
            dtTxnDt = null;
            lytExchBookType = null;
            leExchBookType = null;
            lytFinancialUpto = null;
            dtFinDt = null;
            lytExtCriteria = null;
            cbExtCri = null;
            lyGpViolationAmt = null;
            txtViolationAmt = null;
            lyGpLiduidDate = null;
            dtLiquidDt = null;
            navCrud = null;
            grdFONOPL = null;
            vwFONOPL = null;
        }

        #endregion Additional Functionality


        #region Common Controls Event

        private void RolesFlipInitalized()
        {
            ShortCutBind();
        }


        /// <summary>
        /// Builds four help rows (caption, key text, description) and hands them to
        /// ShortcutKeyInfo.FillGrid for the shortcut help display.
        /// </summary>
        private void ShortCutBind()
        {
            lstShortcutInfo = new List<tbllds>();

            lstShortcutInfo.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Export to Excel", STr2 = "Alt + X", STr3 = "Export to Excel" });
            lstShortcutInfo.Add(new tbllds { STr1 = "Print", STr2 = "Alt + P", STr3 = "Print Data" });
            lstShortcutInfo.Add(new tbllds { STr1 = "SMS", STr2 = "Alt + M", STr3 = "Send SMS" });

            ShortcutKeyInfo.FillGrid(lstShortcutInfo, true);

        }

        /// <summary>
        /// Acts only when the validation source is DoValidate. It then stores the new date and asks
        /// leExchBookTypeLoad for that date's settlement list.
        /// </summary>
        private void dtTxnDt_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DoValidate)
            {
                tdTransactiondate = dtTxnDt.DateTime;
                leExchBookTypeLoad();
            }


        }

        /// <summary>
        /// Recomputes exchange, book type, settlement string and tnVallan each time the lookup
        /// popup closes, so the next refresh sees the current ticks.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            ExchDetail();
        }

        /// <summary>
        /// Rebuilds the criteria state from scratch on every close: all flags reset, then each
        /// ticked item sets its own. For example, ticking Str2 codes "6" and "8" gives
        /// tnOnlyviolation = 1 and tnIlliquidpickup = 1, an editable and empty violation box, and
        /// an enabled liquid-date group, with every other reset flag at 0.
        /// </summary>
        private void cbExtCri_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            tnOnlyfofa = 0;
            tnExcludebillspan = 0;
            tnIgnoresubbroker = 0;
            tnClienttrades = 0;
            tnFoStocks = 0;
            tnMarginstock = 0;
            tnOnlyviolation = 0;
            tnIlliquidpickup = 0;
            tnCorporateCollateralfactor = 0;

            // These defaults apply when the matching criteria are not ticked; the loop below
            // reopens the controls for the ones that are.
            txtViolationAmt.IsReadOnly = true;
            txtViolationAmt.Text = "";
            lyGpLiduidDate.IsEnabled = false;

            tnAllSms = 0;
            dMktDt.IsEnabled = true;

            foreach (tblld Li in cbExtCri.SelectedItems)
            {


                // Matches on the Str2 codes assigned in cbExtCriLoaded, so a code changed there
                // must be changed here as well.
                switch (Li.Str2)
                {
                    case "1":
                        tnOnlyfofa = 1;
                        break;
                    case "2":
                        tnExcludebillspan = 1;
                        break;
                    case "3":
                        tnIgnoresubbroker = 1;
                        break;
                    case "4":
                        tnClienttrades = 1;
                        break;
                    case "5":
                        tnFoStocks = 1;
                        break;
                    case "6":
                        tnOnlyviolation = 1;
                        // The box is emptied on every close, but tnViolationamount keeps its last
                        // value until the box loses focus again.
                        txtViolationAmt.IsReadOnly = false;
                        txtViolationAmt.Text = "";
                        break;

                    case "7":
                        tnMarginstock = 1;
                        break;

                    case "8":
                        tnIlliquidpickup = 1;
                        // Codes "8" and "10" both enable the liquid-date group, so it stays
                        // enabled if either is ticked.
                        lyGpLiduidDate.IsEnabled = true;
                        break;

                    case "9":
                        tnAllSms = 1;
                        break;

                    case "10":
                        tnCorporateCollateralfactor = 1;
                        lyGpLiduidDate.IsEnabled = true;
                        break;

                    case "11":
                        tnIgnoreProvider = 1;
                        break;

                    case "12":
                        // "Pick Up Ltp" only disables the market date editor here. fnRefreshClick
                        // reads this caption from the combo text separately and still passes
                        // dMktDt.DateTime.
                        dMktDt.IsEnabled = false;
                        break;
                }


            }

        }

        private void txtViolationAmt_LostFocus(object sender, RoutedEventArgs e)
        {

            if (tnOnlyviolation == 1)
            {
                double lnLDAmtDr = 0.0;

                if (txtViolationAmt.Text == string.Empty)
                    tnViolationamount = lnLDAmtDr = 0.0;
                else
                {
                    lnLDAmtDr = Convert.ToDouble(txtViolationAmt.Text);
                    tnViolationamount = lnLDAmtDr;
                }

                // A positive amount is still stored and only produces a warning. For example,
                // "500" stores 500 and warns, "-500" stores -500 silently, and empty text stores 0
                // silently.
                if (lnLDAmtDr > 0.0)
                {
                    MessageHelper.Show("Violation Amount should be Less than Zero", "Firm Initial Margin Exposure", txtViolationAmt);

                }

            }


        }

        /// <summary>
        /// A sort click on the NSelect column is used as a select-all or clear-all toggle over the
        /// settlement lookup rows, not as a real sort.
        /// </summary>
        private void PART_GridControl_StartSorting(object sender, DevExpress.Xpf.Core.WPFCompatibility.SLRoutedEventArgs e)
        {
            GridControl vGrid = (GridControl)sender;
            // The toggle applies only when at least one sort entry exists.
            if (vGrid.SortInfo.Count > 0 && vGrid.Columns[vGrid.SortInfo[0].FieldName].FieldName == "NSelect")
            {

                // Casts the lookup's items back to the list type set by the load handlers; any
                // other ItemsSource type would fail the cast.
                List<getSettlementMaster> list = (List<getSettlementMaster>)leExchBookType.ItemsSource;


                if (lstStlemntMstr != null && list.Count > 0)
                {
                    lstStlemntMstr.ForEach(x => x.NSelect = SortingFlag);
                    leExchBookType.ItemsSource = lstStlemntMstr;

                    if (SortingFlag)
                    {
                        leExchBookType.Text = "(All Selected)";
                    }
                    else
                    {
                        leExchBookType.Text = "";
                    }
                    SortingFlag = !SortingFlag;

                }
            }
        }

        #endregion Common Controls Event

        #region Bill Print Event

        /// <summary>
        /// Clearing the reference lets Dispose skip unhooking a window that is already closed.
        /// </summary>
        private void dxBillPrint_Closed(object sender, EventArgs e)
        {

            dxWindow = null;

        }

        /// <summary>
        /// The sender is the dialog's PrintOptionsSC, which replaces the stored options. The window
        /// is closed before any request starts.
        /// </summary>
        void usrBillPrintOption_OkClickEvent(object sender, EventArgs e)
        {
            _PrintOptionsSC = (Model.PrintOptionsSC)sender;

            dxWindow.Content = null;

            dxWindow.Close();
            IsLoading = true;
            // Maps OutputIndex 0 to "Printer", 1 to "File", 2 to "Window Preview" and 3 to "Dos
            // Preview", and any other index to "". An empty value matches no branch in
            // getChargeDetails, so no request follows.
            _PrintOptionsSC.PrintOption = _PrintOptionsSC.OutputIndex == 0 ? "Printer" :
                                          _PrintOptionsSC.OutputIndex == 1 ? "File" :
                                          _PrintOptionsSC.OutputIndex == 2 ? "Window Preview" :
                                          _PrintOptionsSC.OutputIndex == 3 ? "Dos Preview" : "";

            // PrintOption is passed as both tcAction and vUserState. NoofCopies goes through
            // Convert.ToInt32, which throws on non-numeric text.
            if (_PrintOptionsSC.PrintOption != null)
                getChargeDetails(_PrintOptionsSC.cFileName, Convert.ToInt32(_PrintOptionsSC.NoofCopies),
                               CurrentCompany.Telnofen.ToString(), _PrintOptionsSC.PrintOption, _PrintOptionsSC.PrintOption);
            else
                MessageHelper.Show("Output Type not Selected");
        }

        #endregion

        #region Button Event

        ///Load Exchange and Booktype//
        ///
        public void LoadExchangeBookType()
        {
            // Requests settlements when the lookup has no items yet, as when called from the
            // constructor. When the lookup has items, it requests them only if none is dated on
            // the transaction date with GROUPCODE "NM", "NN" or "RN". With a matching row already
            // present, no request is made.
            IsLoading = true;

            if (leExchBookType.ItemsSource != null)
            {
                _ListFilled = (List<getSettlementMaster>)leExchBookType.ItemsSource;

                if (_ListFilled.Count > 0)
                {
                    int DefLabel = _ListFilled.Where(p => p.OP_DATE.Equals(dtTxnDt.DateTime.Date) && (p.GROUPCODE == "NM" || p.GROUPCODE == "NN" || p.GROUPCODE == "RN")).Count();

                    if (DefLabel == 0)
                        CallSettlementDetailsLoad();
                }
            }
            else
                CallSettlementDetailsLoad();
        }

        /// <summary>
        /// Starts the settlement-details request on a new Quanevo client.
        /// objQuanevo_getSettlementDetailsCompleted1 handles the reply. Failures while creating or
        /// sending the request are logged, and the lookup is left unchanged.
        /// </summary>
        private void CallSettlementDetailsLoad()
        {
            try
            {
                objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                objQuanevo.getSettlementDetailsCompleted += new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
                // Only the transaction date comes from the form; every other argument is passed as
                // a fixed value.
                objQuanevo.getSettlementDetailsAsync(0, 8, "", string.Empty, 0, dtTxnDt.DateTime, "", false);
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        ///End///
        #endregion

        #region UIProcess

        #region FormInit

        private void Inintailized()
        {
            // Setup order: action control, grid columns, default dates, criteria list, toolbar
            // delegates, shortcut help. The date editors are filled after the columns exist and
            // before any load starts.
            _CurrActionControl = navCrud;
            GridColumnGenerator();
            dtTxnDt.EditValue = DateTime.Today;
            dtFinDt.EditValue = DateTime.Today;
            dtLiquidDt.EditValue = DateTime.Today;
            dMktDt.EditValue = DateTime.Today;
            cbExtCriLoaded();
            ButtonNavigation();
            RolesFlipInitalized();
        }

        private void ButtonNavigation()
        {
            // Each toolbar delegate runs its action and returns true. Refresh always sends the
            // "Refresh" option.
            navCrud.RefreshFunc = delegate { fnRefreshClick("Refresh"); return true; };
            navCrud.ExportFunc = delegate { fnExportClick(); return true; };
            navCrud.SMSFunc = delegate { fnSmsClick(); return true; };
            navCrud.PrintFunc = delegate { PrintFunction(); return true; };
            navCrud.ExportToExcelFunc = delegate { ExcelFunction(); return true; };
            navCrud.InfoFunc = delegate { InfoClick(); return true; };

            // objQuanevo_derpossummaryCompleted enables these two buttons once a summary has
            // loaded.
            navCrud.EnableButton(ButtonType.Export, false);
            navCrud.EnableButton(ButtonType.Print, false);
        }

        /// <summary>
        /// The six pipe-separated strings are read position by position, and each position
        /// describes one grid column. Position 1, for example, is header "Code", width 100, type
        /// "C", field CCLIENTCODE, freeze "Y" and merge "N". Position 13 is "Cash (%)" with type
        /// "N2" and field NCASHPERCENTAGE. A column added or removed in one string must change at
        /// the same position in all six.
        /// </summary>
        private void GridColumnGenerator()
        {
            grdColumnGenerate = new SearchBox();
            string HdrText = "Code|Client Name|Branch Code|Dealer Code|Family Code|Sub Code|TeamLeader Code|Introducer Code|LAS Client" +
                             "|Internet Trading Client|Client Pay Category|Exchange Margin Rules|Cash (%)|Cash Deposit|Collaterals(I)|Collaterals(II)|Personal POA|Total Collaterals|Span Margin" +
                               "|Finance Dr|Finance Cr|Free Collaterals|Profit-Loss|Free Coll.+Cash|To Rec-Pay|Cash Shortage|Collateral Shortage|Mobile No.|Net Fig.|Actual Span Margin" +
                    "|CALTATRA Span Actual|NCDX Span Actual|CALTATRA Curr.Span Actual|NSE Curr Span Actual|NSE Span Actual|OTHER Span Actual|Send SMS|SMS Indicator|Value|SMS Message|Family Name|Subfamily Name|Dealer Name|Teamleader Name|Introducer Name|Relationship Name|Nationalhead Code|Nationalhead Name|Regionalhead Code|Regionalhead Name|Regionalmanager Code|Regionalmanager Name|Areamanager Code|Areamanager Name|Branchmanager Code|Branchmanager Name|Clusterhead Code|Clusterhead Name|Teammanager Code|Teammanager Name|Branch Name|Region Code|Region Name|Zonal Code|Zonal Name";

            string FldWidth = "100|210|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100" +
                              "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|150|100" +
                              "|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100|100";

            string FldType = "C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|N2|C|N2|N2|N2|N2|N2|N2|N2|N2|C|C|N2|C|C|C|C|C|C|C" +
                             "|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C|C";

            string Column = "CCLIENTCODE|CCLIENTNAME|CBRANCHCODE|CDEALERCODE|CFAMILYCODE|CSUBCODE|CTEAMLEADERCODE|CINTRODUCERCODE|CLASCLIENT" +
                            "|CINTERNETTRADINGCLIENT|CCLIENTPAYCATEGORY|CENABLEEXCHANGEMARGINRULES|NCASHPERCENTAGE|NTOTCASH|NCOLLAT1|NCOLLAT2|NPERSONALPOA|NTOTALMAR|NSPANMAR" +
                             "|NFINPOSDR|NFINPOSCR|NMARVIOLAT|NMTMLOSS|NFCOLLCASH|NFNETRECPAY|NCASHSHORT|NCOLLSHORT|CMOBILE|NETFIG|NACTUALSPANMAR|NMCXSPANACTUAL|NNCDXSPANACTUAL|NMCXCURSPANACTUAL|NNSECURSPANACTUAL|NNSESPANACTUAL|NOTHERSPANACTUAL|CSENDSMS|CINDICATOR|NVALUE|CSMSMESSAGE|Cfamilyname|Csubfamilyname|Cdealername|Cteamleadername|Cintroducername" +
               "|Crelationshipname|Cnationalheadcode|Cnationalheadname|Cregionalheadcode|Cregionalheadname|Cregionalmanagercode|Cregionalmanagername|Careamanagercode|Careamanagername|Cbranchmanagercode|Cbranchmanagername" +
         "|Cclusterheadcode|Cclusterheadname|Cteammanagercode|Cteammanagername|Cbranchname|Crocode|Croname|Czocode|Czoname";

            string ColFreeze = "Y|Y|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|N|N|N|NN|" +
                               "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";

            string ColummHdrMerge = "N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|N|Y|Y|Y|Y|Y|Y|Y|Y|N" +
                               "|N|N|NN|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N";


            grdColumnGenerate.Generate(HdrText, Column, ColFreeze, FldWidth, FldType, ColummHdrMerge, grdFONOPL);
        }

        /// <summary>
        /// Criteria items with captions in Str1 and the codes that cbExtCri_PopupClosed switches on
        /// in Str2. The captions "Ignore Provider" and "Pick Up Ltp" are also searched for in the
        /// combo's display text by fnExportClick and fnRefreshClick, so changing a caption changes
        /// those flags.
        /// </summary>
        private void cbExtCriLoaded()
        {
            _cbCriter = new List<tblld>();

            _cbCriter.Add(new tblld { Str1 = "F&O - FA", Str2 = "1" });
            _cbCriter.Add(new tblld { Str1 = "Exclude Bill Span", Str2 = "2" });
            _cbCriter.Add(new tblld { Str1 = "Ignore Sub-Broker", Str2 = "3" });
            _cbCriter.Add(new tblld { Str1 = "Client With Trades", Str2 = "4" });
            _cbCriter.Add(new tblld { Str1 = "F&O Stocks", Str2 = "5" });
            _cbCriter.Add(new tblld { Str1 = "Show Violation Only", Str2 = "6" });
            _cbCriter.Add(new tblld { Str1 = "Margin Stock", Str2 = "7" });
            _cbCriter.Add(new tblld { Str1 = "Illiquid Pickup", Str2 = "8" });
            _cbCriter.Add(new tblld { Str1 = "Dr and Cr Both SMS", Str2 = "9" });
            _cbCriter.Add(new tblld { Str1 = "Corporate Collateral Factor", Str2 = "10" });
            _cbCriter.Add(new tblld { Str1 = "Ignore Provider", Str2 = "11" });
            _cbCriter.Add(new tblld { Str1 = "Pick Up Ltp", Str2 = "12" });


            cbExtCri.ItemsSource = _cbCriter;
        }



        /// <summary>
        /// Creates a fresh main-reports client on each call. The request is sent only when the
        /// display text parses as dd/MM/yyyy after Helper.year4Dig and the date lies within the
        /// company's start and end dates; otherwise a message is shown and nothing is sent.
        /// </summary>
        private void leExchBookTypeLoad()
        {
            objMain = ServiceFactory.CreateMainReportsClient();

            int viclient = 8;

            // The single & evaluates both sides. Empty or malformed text does not parse and is
            // skipped.
            DateTime txnDate;
            if (!(dtTxnDt.DisplayText == null) & gcClose == false && DateTime.TryParseExact(Helper.year4Dig(dtTxnDt.DisplayText), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"), DateTimeStyles.None, out txnDate))
            {

                // The parsed display text is compared rather than dtTxnDt.DateTime. Both company
                // bounds go through Convert.ToDateTime.
                if (txnDate < Convert.ToDateTime(CurrentCompany.GlobalStartdate))
                {
                    MessageHelper.Show("Transaction Date is Less than the opening date", "Firm Initial Margin Exposure", dtTxnDt);
                    return;
                }
                else if (txnDate > Convert.ToDateTime(CurrentCompany.GlobalEnddate))
                {
                    MessageHelper.Show("Transaction Date should be within the limit specified in Setup Parameter", "Firm Initial Margin Exposure", dtTxnDt);
                    return;
                }
                else
                {
                    IsLoading = true;

                    objMain.getSettlementmasterCompleted += new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(objMain_getSettlementmasterCompleted);
                    // objMain_getSettlementmasterCompleted detaches itself, so each fresh client
                    // carries one handler.
                    objMain.getSettlementmasterAsync(viclient, "", "", 0, txnDate);
                }
            }
        }

        /// <summary>
        /// Helper.ExchBookSettle reads the lookup selection, returns the settlement string and sets
        /// the exchange code, book type code and tnVallan through out parameters. If it throws, the
        /// error is logged and tcTempSettlement keeps its previous value.
        /// </summary>
        private void ExchDetail()
        {
            try
            {
                tcTempSettlement = Helper.ExchBookSettle(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan);
            }
            catch (Exception exp)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Sends the export request only when exactly one settlement row is ticked. Two ticked rows
        /// give the single-exchange message, and none gives the not-selected message. The ticked
        /// row's OPERATION and the XML name from the last refresh are sent.
        /// </summary>
        private void fnExportClick()
        {

            if (lstStlemntMstr != null)
            {
                // Ticks are read from the lookup's ItemsSource, which the load handlers and the
                // sort toggle set to lstStlemntMstr.
                List<getSettlementMaster> exportList = ((List<getSettlementMaster>)leExchBookType.ItemsSource).Where(x => x.NSelect).ToList();

                if (exportList != null && exportList.Count > 1)
                {
                    MessageHelper.Show("Export Option  Available for Single Exchange Only");
                    return;
                }

                if (exportList == null || exportList.Count == 0)
                {
                    MessageHelper.Show("Exchange / BookType is not Selected", "Firm Initial Margin Exposure", leExchBookType);
                    return;
                }

                string operation = exportList[0].OPERATION;

                // Set to 1 when the combo's display text contains "Ignore Provider", independent
                // of the tnIgnoreProvider field.
                int toIgnoreProvider = ((TextEditBase)cbExtCri).Text.Contains("Ignore Provider") ? 1 : 0;

                objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                objQuanevo.OmnenowRisklimitfileCompleted += new EventHandler<OmnenowRisklimitfileCompletedEventArgs>(objQuanevo_OmnenowRisklimitfileCompleted);
                objQuanevo.OmnenowRisklimitfileAsync("", lcXMLFile, "", false, operation, toIgnoreProvider);

            }
        }


        /// <summary>
        /// Option is "Refresh", "Dos Preview" or "Window Preview". The first two call the Quanevo
        /// summary service, and "Window Preview" calls the report service. When tcTempSettlement is
        /// empty, ExchDetail runs first to pick up any new lookup ticks. If the value is still null
        /// or empty afterwards, only the not-selected message is shown.
        /// </summary>
        private void fnRefreshClick(String Option)
        {
            if (!(tcTempSettlement == null) & tcTempSettlement == "")
                ExchDetail();

            if (!(tcTempSettlement == null) & tcTempSettlement != "")
            {
                tdTransactiondate = dtTxnDt.DateTime;
                tnAngleselection = 1;
                tcSettlementfilter = tcTempSettlement;

                // The request's toIgnoreProvider flag is 1 when the combo's display text contains
                // "Pick Up Ltp".
                int toIgnoreProvider = ((TextEditBase)cbExtCri).Text.Contains("Pick Up Ltp") ? 1 : 0;

                if (Option == "Refresh" || Option == "Dos Preview")
                {
                    IsLoading = true;

                    // Only a plain refresh clears the grid first. A Dos Preview keeps the old rows
                    // until the completion handler assigns the new ones.
                    if (Option == "Refresh")
                        grdFONOPL.ItemsSource = null;

                    if (Option == "Dos Preview")
                        IsLoading = true;

                    objQuanevo = ServiceFactory.CreateQuanevoDataClient();

                    objQuanevo.derpossummaryCompleted += new EventHandler<FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs>(objQuanevo_derpossummaryCompleted);

                    // Option is passed last as the user state, and the completion handler reads it
                    // to decide whether to request the DOS print file.
                    objQuanevo.derpossummaryAsync(tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend
                                             , tnOnlyfofa, dtFinDt.DateTime, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks,
                                             tnMarginstock, tcSettlementfilter, tnIlliquidpickup, dtLiquidDt.DateTime, tnAllSms, tnCorporateCollateralfactor, toIgnoreProvider, dMktDt.DateTime, Option);
                }
                
                else if (Option == "Window Preview")
                {
                    IsLoading = true;
                    objReport = ServiceFactory.CreateMyReportsClient();
                    objReport.derpossummaryCompleted += new EventHandler<FenraTo.ReportDataProxy.derpossummaryCompletedEventArgs>(objReport_derpossummaryCompleted);
                    // Sends the same filters as the Quanevo request except tnAllSms, with no user
                    // state. objReport_derpossummaryCompleted builds the preview from the result.
                    objReport.derpossummaryAsync(tnDatasessionid, tcExchangecode, tcBooktypecode, tnVallan, tdTransactiondate, tcDbfalias, tnAngleselection, tcBackend
                                             , tnOnlyfofa, dtFinDt.DateTime, tnExcludebillspan, tlFamily, tnOnlyviolation, tnViolationamount, tcOrderdataby, tnIgnoresubbroker, tnClienttrades, tnFoStocks,
                                             tnMarginstock, tcSettlementfilter, tnIlliquidpickup, dtLiquidDt.DateTime, tnCorporateCollateralfactor, toIgnoreProvider, dMktDt.DateTime);
                }
            }
            else
            {
                IsLoading = false;
                MessageHelper.Show("Exchange / BookType is not Selected", "Firm Initial Margin Exposure", leExchBookType);
            }
        }

        /// <summary>
        /// The option-history call is sent and the wait cursor set before the data check, so both
        /// happen even when the grid is empty. Columns are regenerated before each export, and the
        /// header text is pipe-separated.
        /// </summary>
        private void ExcelFunction()
        {
            mOptionHistory = ServiceFactory.CreateAddonServiceClient();
            MenuName = "Settlement Wise Details - Firms Initial Margin Exposure - Derivative Segment - Excel Click";
            mOptionHistory.OptionHistoryCompleted += new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
            mOptionHistory.OptionHistoryAsync("QuanevoData", MenuName, 299);
            this.Cursor = Cursors.Wait;
            if (grdFONOPL.ItemsSource != null)
            {
                GridColumnGenerator();
                Exch = string.Empty;
                Settle = string.Empty;
                Booktype = string.Empty;
                if (leExchBookType.Text != "")
                {
                    TempExhc = leExchBookType.Text;
                    // The lookup text holds ';'-separated entries, and the first '-' part is taken
                    // as the exchange. For "NSE-F-1;CALTATRA-C-2" this gives "NSE;CALTATRA;" after the loop,
                    // and the trailing ';' is trimmed when the header is built.
                    for (int loopCnt = 0; loopCnt <= TempExhc.Split(';').Length - 1; loopCnt++)
                    {
                        if (TempExhc.Split(';')[loopCnt] != "")
                        {
                            Exch = Exch + TempExhc.Split(';')[loopCnt].Split('-')[0] + ";";
                        }
                    }
                }
                sRepHdr = "Firm Intial Margin Exposure + Spread Calculation Details for the Financial Year: " + CurrentCompany.FinancialYear + "|Run Date : " + DateTime.Today.ToString("dd/MM/yyyy")
                    + "|Transaction Date :" + dtTxnDt.DateTime.ToString("dd/MM/yyyy") + " Financial upto :" + dtFinDt.DateTime.ToString("dd/MM/yyyy") + "|Exchange : " + (Exch.Length > 0 ? Exch.Remove(Exch.Length - 1) : Exch) + "|";

                // Field names and colours pair by position: CCLIENTNAME with Cyan, NTOTALMAR with
                // Yellow, NMTMLOSS with Pink and NCOLLSHORT with Beige.
                lcFieldname = "CCLIENTNAME|NTOTALMAR|NMTMLOSS|NCOLLSHORT";
                lcColorStyle = "Cyan|Yellow|Pink|Beige";
                lcStr = TalteTra.ExportToExcel.ExportDataGrid(grdFONOPL, "Firm Intial Margin Exposure + Spread Calculation Details.xml", "FONOPL", sRepHdr, CurrentCompany.Telnofen, lcFieldname, lcColorStyle, AppResources.XLVersion, 0);
                // The exporter returns text to show the user; a blank or whitespace result shows
                // nothing.
                if ((!string.IsNullOrWhiteSpace(lcStr)))
                {
                    MessageHelper.Show(lcStr, "Excel");
                }
                this.Cursor = Cursors.Arrow;
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded. Please click on Refresh Button", "Firm Initial Margin Exposure", leExchBookType);
            }
        }

        /// <summary>
        /// Builds the print options dialog for the given report code string, hides the option
        /// groups this screen does not use, defaults the file name, and shows it modally.
        /// usrBillPrintOption_OkClickEvent closes the window and continues the print path.
        /// </summary>
        private void PrintFunction()
        {
            usrBillPrintOption = new BillPrintOption("brFirmsProfi299");

            usrBillPrintOption.Loaded += (Src, ex) =>
            {
                // The output list is filled once the dialog has loaded its resources, dropping
                // every entry whose CValueMember is the ExportToPDF value.
                usrBillPrintOption.ccboOutput.ItemsSource = (((PrintComboSC)(usrBillPrintOption.Resources["ComboFill"])).PrintOutputSC).Select(Y => Y).Where(Z => Z.CValueMember != PrintOutputSC.ExportToPDF.ToString()).ToList();
            };

            usrBillPrintOption.lytGrpClient.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytItemEntAcc.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageA.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytitmBrokageB.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpCompany.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpSubClient.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.lytGrpReportOutput.Visibility = System.Windows.Visibility.Collapsed;
            usrBillPrintOption.ctxtFilename.Text = "FONOPL";

            usrBillPrintOption.OkClickEvent += new EventHandler(usrBillPrintOption_OkClickEvent);

            dxWindow = new BaseDXWindow
            {
                Top = 0,
                Left = 0,
                KeepPosition = false,
                AnimationType = WindowAnimationType.FadeInOut,
                Title = "Firm Initial Margin & Spread Calculation Printing",
                Content = usrBillPrintOption,
                _CurrActionControl = usrBillPrintOption.navPrintOk
            };

            dxWindow.Closed += new EventHandler(dxBillPrint_Closed);

            dxWindow.ShowDialog();
        }

        /// <summary>
        /// "Window Preview" goes straight to the report-service refresh. "Dos Preview", "File" and
        /// "Printer" all send a "Dos Preview" refresh, and the real output kind travels as the
        /// first field of _lcDosCondition. For example, "Printer" with 2 copies and lookup text
        /// "A-F-1;B-C-2" gives the exchange field "A/B/".
        /// </summary>
        private void getChargeDetails(string cOutputFileName, int tnNoOfCopies, string tcCompnayName, string tcAction, string vUserState)
        {
            if (vUserState.Equals("Window Preview"))
            {
                fnRefreshClick(vUserState);
            }
            else if (vUserState == "Dos Preview" || vUserState == "File" || vUserState == "Printer")
            {
                TranDate = dtTxnDt.DateTime.ToString("dd/MM/yyyy");
                LedgerDate = dtFinDt.DateTime.ToString("dd/MM/yyyy");
                Exch = string.Empty;
                Settle = string.Empty;
                if (leExchBookType.Text != "")
                {
                    TempExhc = leExchBookType.Text;
                    for (int loopCnt = 0; loopCnt <= TempExhc.Split(';').Length - 1; loopCnt++)
                    {
                        if (TempExhc.Split(';')[loopCnt] != "")
                        {
                            Exch = Exch + TempExhc.Split(';')[loopCnt].Split('-')[0] + "/";
                            // Each non-empty ';' entry must have at least three '-' parts, because
                            // index 2 is read.
                            Settle = Settle + TempExhc.Split(';')[loopCnt].Split('-')[2] + "/";
                        }
                    }
                }
                // Pipe-separated fields read back by index in objQuanevo_derpossummaryCompleted, so
                // their order must match the DosOption indexes there. A pipe inside the company
                // name would shift every later field.
                _lcDosCondition = vUserState + "|" + tnNoOfCopies + "|" + tcCompnayName + "|" + TranDate + "|" + LedgerDate + "|" + Exch + "|" + cOutputFileName;

                fnRefreshClick("Dos Preview");
            }
        }

        /// <summary>
        /// Requires a loaded grid. Only rows with NFNETRECPAY above 0, a non-empty mobile number,
        /// CSENDSMS of "Y" and a non-empty message are offered, each ticked and sorted by client
        /// name. A row with NFNETRECPAY of 0 or CSENDSMS of "N" is left out.
        /// </summary>
        private void fnSmsClick()
        {
            if (grdFONOPL.ItemsSource != null)
            {
                gcSMS = new LDSendSMS();
                gcSMS.Width = 1060;
                gcSMS.Height = 600;
                gcSMS.nReportCode = 9;
                gcSMS.IsSizable = true;
                gcSMS.btnSrchCnfm.IsEnabled = true;
                gcSMS.btnSrchCncl.IsEnabled = true;
                gcSMS.btnSrchCnfm.IsChecked = false;
                gcSMS.GridControl.ShowLoadingPanel = true;
                _lcSortedList = _DerPosSum.Where(a => a.NFNETRECPAY > 0
                                                  && a.CMOBILE != ""
                                                  && a.CSENDSMS == "Y"
                                                  && a.CSMSMESSAGE != "")
                                          .Select(a => new SMSSEND
                                          {
                                              CCLIENTCODE = a.CCLIENTCODE,
                                              CCLIENTNAME = a.CCLIENTNAME,
                                              CMOBILE = a.CMOBILE,
                                              CMESSAGE = a.CSMSMESSAGE,
                                              CSTATUS = "",
                                              NSelect = true
                                          })
                                          .OrderBy(a => a.CCLIENTNAME).ToList();

                gcSMS.GridControl.ItemsSource = _lcSortedList;
                gcSMS.GridControl.ShowLoadingPanel = false;
                gcSMS.ShowDialog();
            }
            else
            {
                MessageHelper.Show("Data has not been Downloaded.Please Click Refresh Button to Download the Data", "Firm Initial Margin Exposure", dtTxnDt);
            }
        }

        #endregion
        #endregion UIProcess

        #region Service Events

        /// <summary>
        /// The logging call's result is not used; the handler only detaches itself.
        /// </summary>
        private void mOptionHistory_OptionHistoryCompleted(object sender, System.ComponentModel.AsyncCompletedEventArgs e)
        {
            mOptionHistory.OptionHistoryCompleted -= new System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs>(mOptionHistory_OptionHistoryCompleted);
        }

        /// <summary>
        /// Runs only when DeCompressor.ErrorHandle accepts the reply. The returned zip bytes are
        /// written to the file chosen in the save dialog, and the user can then open the unzipped
        /// file. Cancelling the dialog writes nothing.
        /// </summary>
        private void objQuanevo_OmnenowRisklimitfileCompleted(object sender, OmnenowRisklimitfileCompletedEventArgs e)
        {
            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                MessageHelper.Show("Data Exported Successfully. Click OK to Save", "Export Completed", MsgBoxBtnType.OK);
                mcReturn = e.Result.ZipName;

                objSFD = new SaveFileDialog()
                {
                    DefaultExt = "*.zip",
                    Filter = "All files (*.Zip)|*.Zip",
                    DefaultFileName = mcReturn,
                    FilterIndex = 1
                };

                if (objSFD.ShowDialog() == true)
                {
                    // Closing the BinaryWriter also closes the stream returned by OpenFile, which
                    // completes the file before it is opened.
                    BinaryWriter objWriter = new BinaryWriter(objSFD.OpenFile());
                    objWriter.Write(e.Result.ZipStream);
                    objWriter.Close();

                    ErrorWindow.Result Result = MessageHelper.Show("Exported Successfully", "Message", MsgBoxBtnType.YesNo);

                    if (Result == ErrorWindow.Result.Yes)
                        DeCompressor.UnZipFileOpen(objSFD.FileName);
                }
            }
        }

        /// <summary>
        /// Detaches from objMain first, then ticks every returned row and binds the list to the
        /// lookup. tcTempSettlement is reset to empty before ExchDetail recomputes it from the full
        /// selection.
        /// </summary>
        private void objMain_getSettlementmasterCompleted(object sender, FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs e)
        {
            objMain.getSettlementmasterCompleted -= new EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(objMain_getSettlementmasterCompleted);
            try
            {
                IsLoading = false;

                lstStlemntMstr = new List<getSettlementMaster>();

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, true))
                {
                    if (lstStlemntMstr.Count > 0)
                    {
                        foreach (getSettlementMaster li in lstStlemntMstr)
                            li.NSelect = true;
                    }

                    leExchBookType.ItemsSource = lstStlemntMstr;
                    tcTempSettlement = string.Empty;
                    ExchDetail();
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On success, this handler stores the XML name used by export and the zip name without
        /// ".txt" ("ABC.txt" becomes "ABC"), shows the rows, enables Export, Print and SMS, and
        /// highlights the NMARVIOLAT column.
        /// </summary>
        private void objQuanevo_derpossummaryCompleted(object sender, FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs e)
        {
            objQuanevo.derpossummaryCompleted -= new EventHandler<FenraTo.QueryDataProxy.derpossummaryCompletedEventArgs>(objQuanevo_derpossummaryCompleted);

            try
            {
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute<List<FONOPLDER>>(e.Result, out _DerPosSum, true))
                {
                    lcXMLFile = e.vXmlFileName;
                    vZipFileName = e.Result.ZipName.ToString().Replace(".txt", "");
                    grdFONOPL.ItemsSource = _DerPosSum;

                    navCrud.EnableButton(ButtonType.Export, true);
                    navCrud.EnableButton(ButtonType.Print, true);
                    navCrud.EnableButton(ButtonType.SMS, true);

                    for (int loopCnt = 0; loopCnt < grdFONOPL.Columns.Count - 1; loopCnt++)
                    {
                        if (grdFONOPL.Columns[loopCnt].FieldName == "NMARVIOLAT")
                        {
                            grdFONOPL.Columns[loopCnt].DisplayTemplate = (ControlTemplate)this.Resources["VoucherBgColor"];
                        }
                    }

                    // For a Dos Preview, _lcDosCondition is split into its seven fields (indexes 0
                    // to 6), and a DOS file is requested on a new client. DosOption[0], the chosen
                    // output kind, is sent again as the user state.
                    if (e.UserState.Equals("Dos Preview"))
                    {
                        FileName = vZipFileName + "|" + _PrintOptionsSC.cFileName;
                        string[] DosOption = _lcDosCondition.Split(new string[] { "|" }, StringSplitOptions.None);

                        objQuanevo = ServiceFactory.CreateQuanevoDataClient();
                        objQuanevo.DosFONOPLFileCreationCompleted += new EventHandler<DosFONOPLFileCreationCompletedEventArgs>(objQuanevo_DosFONOPLFileCreationCompleted);
                        objQuanevo.DosFONOPLFileCreationAsync(vZipFileName, DosOption[0], Convert.ToInt32(DosOption[1]), DosOption[2], DosOption[3],
                                                         DosOption[4], DosOption[5], DosOption[6], DosOption[0]);
                    }
                }
                IsLoading = false;
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Maps the user state to a print type: "File" gives 2, "Printer" gives 1, and any other
        /// value, such as "Dos Preview", gives 4. PrintFactory.PrintData receives the returned zip
        /// name and bytes.
        /// </summary>
        private void objQuanevo_DosFONOPLFileCreationCompleted(object sender, DosFONOPLFileCreationCompletedEventArgs e)
        {
            try
            {
                objQuanevo.DosFONOPLFileCreationCompleted -= new EventHandler<DosFONOPLFileCreationCompletedEventArgs>(objQuanevo_DosFONOPLFileCreationCompleted);
                IsLoading = false;

                if (DeCompressor.ErrorHandle(e.Error, ""))
                {
                    FileName = e.Result.ZipName;
                    int pcType = e.UserState.Equals("File") ? 2 : e.UserState.Equals("Printer") ? 1 : 4;
                    PrintFactory.PrintData(FileName, e.Result.ZipStream, pcType);
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the exchange text from the lookup and fetches the report file by its zip name
        /// through a synchronous DownloadFile call. The file is unzipped and renamed in the
        /// download folder, the company, date and exchange parameters are filled, and the report is
        /// handed to ReportModel.
        /// </summary>
        private void objReport_derpossummaryCompleted(object sender, FenraTo.ReportDataProxy.derpossummaryCompletedEventArgs e)
        {
            objReport.derpossummaryCompleted -= new EventHandler<FenraTo.ReportDataProxy.derpossummaryCompletedEventArgs>(objReport_derpossummaryCompleted);

            IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error, ""))
            {
                Exch = string.Empty;
                Settle = string.Empty;

                if (leExchBookType.Text != "")
                {
                    TempExhc = leExchBookType.Text;

                    for (int loopCnt = 0; loopCnt <= TempExhc.Split(';').Length - 1; loopCnt++)
                    {
                        if (TempExhc.Split(';')[loopCnt] != "")
                        {
                            Exch = Exch + TempExhc.Split(';')[loopCnt].Split('-')[0] + "/";
                            Settle = Settle + TempExhc.Split(';')[loopCnt].Split('-')[2] + "/";
                        }
                    }
                }

                string FName = e.Result.ZipName.ToString().Replace(".txt", "");

                if (!string.IsNullOrWhiteSpace(FName))
                {
                    clsZipFile objBytes = objReport.DownloadFile(FName + ".txt");

                    if (objBytes != null)
                    {
                        DeCompressor.UnZipFile(objBytes, ".txt", false);
                        // File.Move throws IOException if a file with the target ".txt" name
                        // already exists in the download folder.
                        File.Move(bllBase.getDownloadPath() + objBytes.ZipName.Replace(".txt", ".zip"), bllBase.getDownloadPath() + FName + ".txt");
                    }
                }

                FenraTo.Web.Reports.FONOPL objReportDoc = new FenraTo.Web.Reports.FONOPL();

                objReportDoc.Parameters["pcTelnoFen"].Value = CurrentCompany.Telnofen;
                objReportDoc.Parameters["pcCompanyAdd"].Value = CurrentCompany.address1;
                objReportDoc.Parameters["pcCompanyAdd1"].Value = CurrentCompany.address2;
                objReportDoc.Parameters["pcFinancialYear"].Value = CurrentCompany.FinancialYear;
                // This drops the single trailing "/" from Exch; an empty Exch is used as it is.
                objReportDoc.Parameters["pcExchange"].Value = (Exch.Length > 0 ? Exch.Remove(Exch.Length - 1) : Exch);
                objReportDoc.Parameters["pcTxnDate"].Value = dtTxnDt.DateTime.ToString("dd/MM/yyyy");
                objReportDoc.Parameters["pcLedUptoDate"].Value = dtFinDt.DateTime.ToString("dd/MM/yyyy");
                objReportDoc.Parameters["cRptZipFileName"].Value = FName;

                new ReportModel(objReportDoc, this, null, true);
            }
        }

        /// <summary>
        /// Checks e.Error directly rather than through DeCompressor.ErrorHandle. The lookup is
        /// replaced only when the result has rows, so an empty result keeps the previous items and
        /// selection.
        /// </summary>
        private void objQuanevo_getSettlementDetailsCompleted1(object sender, getSettlementDetailsCompletedEventArgs e)
        {
            objQuanevo.getSettlementDetailsCompleted -= new EventHandler<getSettlementDetailsCompletedEventArgs>(objQuanevo_getSettlementDetailsCompleted1);
            IsLoading = false;

            try
            {
                if (e.Error == null && DeCompressor.Execute<List<getSettlementMaster>>(e.Result, out lstStlemntMstr, false))
                {
                    if (lstStlemntMstr != null && lstStlemntMstr.Count > 0)
                    {
                        foreach (getSettlementMaster li in lstStlemntMstr)
                            li.NSelect = true;

                        leExchBookType.ItemsSource = lstStlemntMstr;

                        tcTempSettlement = string.Empty;
                        ExchDetail();
                    }
                }
            }
            catch (Exception exp)
            {
                IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(exp.Message, exp.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion Service Events
    }
}
