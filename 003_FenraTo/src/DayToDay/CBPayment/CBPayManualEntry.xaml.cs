/*
 * Runs a manual cash or bank payment entry screen. A header picks the series, branch, voucher
 * date, cash/bank account, purpose and payment mode, and an account grid bound to loBrowse22 holds
 * the entry lines. A toolbar is wired to add, edit, delete, save, search, print, validate and
 * cancel callbacks. Both constructors run InitializeComponent, ShortCutBind, PageEvent and then
 * PageLoad, and PageLoad wires the toolbar last. Data comes back from the DayToDay service through
 * completed handlers attached to a fresh client on each request. The current mode string lcMode
 * ("ADD", "EDIT" or empty) decides how choosing a series fills the header and whether it locks it.
 */
using AppControls;
using DevExpress.Utils;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.DayToDayProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.ServiceModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Threading;

namespace FenraTo.DayToDay.CBPayment
{
    /// <summary>
    /// Interaction logic for CBPayManualEntry.xaml
    /// </summary>
    public partial class CBPayManualEntry : BaseControl, IBaseControl
    {
        public event EventHandler OpenPrintWindow;

        /// <summary>
        /// Set to 1 when the selected series has NCORRELATE == "Y", otherwise 0. When it is 1, the
        /// series fixes the exchange, cash/bank account and branch, and those controls are locked.
        /// </summary>
        private int lnCorrelate;
        /// <summary>
        /// Next voucher serial in ADD mode, worked out as the series' LASTSERIESNO plus one.
        /// </summary>
        private int lnSeries;
        private DateTime ldLockDate;

        public bool CollapseSelecionCriteria
        {
            get { return lyoutTop.IsCollapsed; }
            set { lyoutTop.IsCollapsed = value; }
        }

        /// <summary>
        /// The getter returns null when the layout's DataContext is not an ImageCtrl. The setter
        /// clears the DataContext first, so bindings refresh even when the same instance is
        /// assigned again.
        /// </summary>
        public ImageCtrl ImageCtrl
        {
            get { return lyImage.DataContext as ImageCtrl; }
            set
            {
                lyImage.DataContext = null;
                lyImage.DataContext = value;
            }
        }

        /// <summary>
        /// FillData and SearchClick each replace this with a new client and attach one completed
        /// handler to it, so each client gets exactly one subscription.
        /// </summary>
        private DayToDayServiceClient loWebSrv = null;
        private AddonProxy.AddonServiceClient loWebAddonSrv = null;
        /// <summary>
        /// Backing collection for the entry grid. ClearGrid resets it to a single placeholder row
        /// instead of leaving it empty.
        /// </summary>
        private ObservableCollection<CashBankFillGrid> loBrowse22 = new ObservableCollection<CashBankFillGrid>();

        private List<GetProductMaster> listProduct = new List<GetProductMaster>();

        private List<Search> searchSC = null;
        private string lcSeriesBrCode = string.Empty;
        private string lcString = string.Empty;
        private string lcFinyear = string.Empty;
        private string lcFileName = string.Empty;
        private Uploader UploadVar = null;
        private bool lcErrorOccured = false;
        private string lcMode = string.Empty;
        private string lcCode = string.Empty;
        private LDSearchWindow gcUds = new LDSearchWindow();
        private bool Add = false;
        private bool Edit = false;
        private bool Delete = false;
        private bool lShowDtls = false;


        private NarrationMaster _NarrationMaster = new NarrationMaster();

        private List<BankDetails> BankNameSC = new List<BankDetails>();
        private List<getNarrationmaster> NarrationSC = new List<getNarrationmaster>();
        private string lcVoucherNo = string.Empty;
        private bool lSearch = false;
        private int EditRowMaxNo = 0;
        private bool BranchEnable = false;
        private string BankBalance = string.Empty;
        private bool ZoomFlag = false;
        private bool ReconcileEntry = false;
        private int BankReco = 0;
        private int EntryNumber = 0;
        private int ContraBankReco = 0;
        private int ContraEntryNumber = 0;
        private Int16 ChequBounce = 0;

        private Int16 EntryType = 0;
        private Int64 AutoVoucherNo = 0;
        private int nImportFrom = 0;
        public string LastSavedVoucher = string.Empty;
        public string FirstSavedVoucher = string.Empty;
        private bool VouIncFirst = false;
        private string CurrentNarration = string.Empty;
        private string tcSubString = string.Empty;
        private List<GetMarRiskMonitor> SelCri = null;
        private bool ThirdpartychqAccept = false;
        private LookUpEdit mLookUpEdit = null;

        /// <summary>
        /// The order matters: PageEvent must subscribe handlers and fill the mode combo before
        /// PageLoad starts the async load and wires the toolbar.
        /// </summary>
        public CBPayManualEntry()
        {
            InitializeComponent();
            ShortCutBind();
            AllowMultipleInstance = false;
            PageEvent();
            PageLoad();
        }

        /// <summary>
        /// Opens an existing voucher for viewing. The voucher number is kept as both the first and
        /// the last saved voucher, and its characters from index 7 onward must parse as an integer.
        /// For example, if those trailing characters are "0042", the voucher box shows "42". A
        /// number of seven characters or fewer makes Convert or Substring throw here.
        /// </summary>
        public CBPayManualEntry(string VoucherNo, string tcFinyear = "")
        {
            InitializeComponent();
            ShortCutBind();
            lcFinyear = string.IsNullOrEmpty(tcFinyear) ? CurrentCompany.FinancialYear : tcFinyear;
            AllowMultipleInstance = false;
            LastSavedVoucher = FirstSavedVoucher = lcVoucherNo = VoucherNo;
            // With lShowDtls true, SeriesTagSetting will not overwrite the voucher box with the
            // next series number.
            lShowDtls = true;
            ZoomFlag = true;
            DisableHead(false);
            PageEvent();
            PageLoad("PageLoadZoom");
            txtDoc.Text = VoucherNo;
            cboExchange.IsEnabled = false;
            txtvoucher.Text = Convert.ToInt32(VoucherNo.Substring(7)).ToString();
            // With an empty mode, SeriesTagSetting takes neither its ADD branch nor its EDIT
            // branch, so series changes leave the header as it is.
            lcMode = string.Empty;
            colAcName.AllowFocus = colCrAmount.AllowFocus = colNarration.AllowFocus = colNarrat2.AllowFocus = colNarrat3.AllowFocus = colNarrat4.AllowFocus = true;
        }

        #region Functions

        /// <summary>
        /// Registers this screen's handlers with the shared CRUD toolbar. Most handlers wrap void
        /// commands and always report true, but Print and Validate return their own result. The
        /// grid and its AcCode column are also handed over, so the toolbar knows where entry
        /// starts.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = new Func<bool>(() => { CommandAdd(); return true; });
            crud.EditFunc = new Func<bool>(() => { CommandEdit(); return true; });
            crud.DeleteFunc = new Func<bool>(() => { CommandDelete(); return true; });
            crud.SaveFunc = new Func<bool>(() => { CommandSave(); return true; });
            crud.SearchFunc = new Func<bool>(() => { CommandSearch(); return true; });
            crud.PrintFunc = new Func<bool>(CommandPrint);
            crud.ValidateFunc = new Func<bool>(CommandValidate);
            crud._MyGridControl = grAutoCashBank;
            crud._ColumnBase = grAutoCashBank.Columns["AcCode"];
            // Cancel locks the header, resets the grid and the voucher fields, and shows the image
            // and PDF panes again. It then re-enables the buttons from the Add, Edit and Delete
            // permission flags, with the last two flags false.
            crud.CancelFunc = new Func<bool>(() => { DisableHead(false); ClearGrid(); txtDoc.Text = string.Empty; txtvoucher.Text = string.Empty; lyImage.Visibility = lypdf.Visibility = System.Windows.Visibility.Visible; BtnEnableDissable(Add, Edit, Delete, false, false); return true; });
            crud.InfoFunc = new Func<bool>(() => { InfoClick(); return true; });
        }
        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows shown in the shortcut-key help grid. Only the Add, Edit and Delete rows
        /// carry an STr4 key, while Save, Search and Cancel leave it unset.
        /// </summary>
        private void ShortCutBind()
        {

            List<tbllds> tbllds = new List<tbllds>();
            tbllds.Add(new tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CASHBANKADD" });
            tbllds.Add(new tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CASHBANKEDIT" });
            tbllds.Add(new tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CASHBANKDEL" });
            tbllds.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            tbllds.Add(new tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            tbllds.Add(new tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });

            ShortcutKeyInfo.FillGrid(tbllds, true);
        }

        /// <summary>
        /// Sets up a blank screen. The date defaults to today, all five toolbar buttons start
        /// disabled, the async page load is requested and the header is locked. CrudAction runs
        /// last, so toolbar callbacks exist only once the rest of setup has run.
        /// </summary>
        private void PageLoad(string vOpt = "PageLoad")
        {
            ImageCtrl = new ImageCtrl();
            // Formats today's date and parses it back with the en-GB pattern, which leaves a date
            // at midnight with no time part.
            dtpVchrDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            BtnEnableDissable(false, false, false, false, false);
            FillData(vOpt);
            DisableHead(false);
            PersonalBalGridColumnGenerator();
            CrudAction();
        }

        /// <summary>
        /// Subscribes grid, search-window, series and auto-voucher events and fills the payment
        /// mode combo. gcUds is created with the field initialiser, so its events can be hooked
        /// here before any search runs.
        /// </summary>
        private void PageEvent()
        {
            _NarrationMaster.GridDoubleClickHandler += _NarrationMaster_GridDoubleClickHandler;
            grvwAutoCashBank.KeyDown += new KeyEventHandler(grvwAutoCashBank_KeyDown);

            gcUds.SearchDone += gcUds_SearchDone;
            gcUds.Closed += gcUds_Closed;
            leSeries.SelectedIndexChanged += leSeries_SelectedIndexChanged;
            grvwAutoCashBank.ShowingEditor += grvwAutoCashBank_ShowingEditor;
            grvwAutoCashBank.CellValueChanging += grvwAutoCashBank_CellValueChanging;
            grvwAutoCashBank.CellValueChanged += new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanged);
            grvwAutoCashBank.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(grvwAutoCashBank_PreviewKeyPressed);

            chkAutoVoucher.Validate += new ValidateEventHandler(chkAutoVoucher_LostFocus);
            SelCri = new List<GetMarRiskMonitor>();
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "PGP" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Cheque" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "Transfer" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "DD" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "RTGS" });
            SelCri.Add(new GetMarRiskMonitor() { Criteria = "NEFT" });
            cboMode.ItemsSource = SelCri;
            cboMode.ValueMember = "Criteria";
            cboMode.DisplayMember = "Criteria";
            // Index 1 is the second item added above, so "Cheque" is the default mode.
            cboMode.SelectedIndex = 1;
        }

        /// <summary>
        /// Acts only when validation was triggered by leaving the auto-voucher checkbox.
        /// BeginInvoke defers the focus move until the current focus change has finished. After
        /// that, focus lands in the grid's AcCode column with its editor open.
        /// </summary>
        private void chkAutoVoucher_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.LostFocus)
            {
                Dispatcher.BeginInvoke(() =>
                {
                    grAutoCashBank.Focus();
                    grAutoCashBank.CurrentColumn = colAcCode;
                    grvwAutoCashBank.ShowEditor();
                });
            }
        }

        /// <summary>
        /// Exceptions are logged and not rethrown, so a failed request leaves the screen as it was.
        /// </summary>
        private void FillData(string vOpt = "PageLoad")
        {
            try
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                // IsLoading is set before the async call. The request always sends "PYPageLoad"
                // with the current lcMode.
                IsLoading = true;
                loWebSrv.CashBankPayDetailsCompleted += new EventHandler<FenraTo.DayToDayProxy.CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
                loWebSrv.CashBankPayDetailsAsync("PYPageLoad", lcMode, null);
                // This runs right after the request is sent, so the grid is reset before any reply
                // arrives.
                ClearGrid();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Returns at once while the control is closing. Otherwise it locks every entry column
        /// against editing, and AllowEditGrid later reopens only AcCode. It then resets the grid to
        /// one blank "Dr" row with zero amounts and clears the balance grids, search filter, image
        /// and PDF.
        /// </summary>
        private void ClearGrid()
        {
            try
            {
                if (isClosing) return;
                txtPrchs.Content = txtSale.Content = string.Empty;
                txtAmount.Text = string.Empty;
                colAcCode.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;
                if (loBrowse22 != null)
                {
                    loBrowse22.Clear();
                    loBrowse22.Add(new CashBankFillGrid() { AcCode = " ", AcName = " ", DrCr = "Dr", DrAmount = 0.00, CrAmount = 0.00, Narration = " ", Narrat2 = " ", Narrat3 = " ", Narrat4 = " ", Temp = " ", Bankcode = " " });
                }

                // The grid keeps the same collection instance, so setting ItemsSource to an empty
                // string and then back forces a rebind.
                grAutoCashBank.ItemsSource = string.Empty;
                grAutoCashBank.ItemsSource = loBrowse22;


                // Only the debit amount column takes focus after a reset; the credit amount column
                // does not.
                colDrAmount.TabStop = true;
                colDrAmount.AllowFocus = true;
                colCrAmount.AllowFocus = false;

                grIndExchBal.ItemsSource = null;
                grIndFirmBal.ItemsSource = null;

                gcUds.GridControl.FilterString = string.Empty;

                ImageCtrl = new ImageCtrl();
                pdfViewer.DocumentSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Turns editing back on for the account code column only; the other columns stay as
        /// ClearGrid left them.
        /// </summary>
        private void AllowEditGrid()
        {
            colAcCode.AllowEditing = DefaultBoolean.True;
        }

        /// <summary>
        /// Sends a search request with the filter text and a branch code. The code is the selected
        /// branch's code only when the branch lookup is disabled, which happens when a correlated
        /// series has fixed it. When the lookup is enabled, an empty code is sent. If the lookup is
        /// disabled with nothing selected, the cast's null value throws, and the catch logs it.
        /// </summary>
        private void SearchClick(string p_Filter)
        {
            try
            {
                if (!leBranchMaster.IsEnabled)
                {
                    lcSeriesBrCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE;
                }
                else
                {
                    lcSeriesBrCode = "";
                }
                gcUds.GridControl.ShowLoadingPanel = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.CashBankPaySearchCompleted += new EventHandler<FenraTo.DayToDayProxy.CashBankPaySearchCompletedEventArgs>(loWebSrv_CashBankPaySearchCompleted);
                loWebSrv.CashBankPaySearchAsync(p_Filter, lcSeriesBrCode, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Rebuilds the search window's columns from pipe-separated strings, which line up position
        /// by position. For example, the second caption, "Client Name", goes with field AccountName
        /// and width 250.
        /// </summary>
        private void GridColumnGenerator()
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
                string colCaption = "Client Code|Client Name|Branch Code|Terminal Code|Family|Sub Family|Dealer Code|Sub Code";
                string colField = "AccountCode|AccountName|BranchCode|TerminalCode|Family|SubFamily|DealerCode|SubCode";
                string isvisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string colWidth = "100|250|50|90|90|90|90|90";
                string colAlign = "C|C|C|C|C|C|C|C|";
                string colTotSumry = "N|N|N|N|N|N|N|N|";
                SearchBox srchbox = new SearchBox();
                srchbox.Generate(colCaption, colField, isvisible, colWidth, colAlign, colTotSumry, gcUds.GridControl, "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Both branches set the same header controls to pFlag. The only difference is cboMode,
        /// which is made read-only when the header is locked. The exchange combo is left alone
        /// here, and the method returns early while the control is closing.
        /// </summary>
        private void DisableHead(bool pFlag)
        {
            try
            {
                if (isClosing) return;
                if (pFlag)
                {
                    leSeries.IsEnabled = pFlag;
                    txtvoucher.IsEnabled = pFlag;
                    leBranchMaster.IsEnabled = pFlag;
                    dtpVchrDt.IsEnabled = pFlag;
                    leCashbank.IsEnabled = pFlag;
                    txtCheque.IsEnabled = pFlag;
                    txtAmount.IsEnabled = pFlag;

                    lePurpose.IsEnabled = pFlag;
                    cboMode.IsReadOnly = false;
                }
                else
                {
                    leSeries.IsEnabled = pFlag;
                    txtvoucher.IsEnabled = pFlag;
                    leBranchMaster.IsEnabled = pFlag;
                    dtpVchrDt.IsEnabled = pFlag;
                    leCashbank.IsEnabled = pFlag;
                    txtCheque.IsEnabled = pFlag;
                    txtAmount.IsEnabled = pFlag;

                    lePurpose.IsEnabled = pFlag;
                    cboMode.IsReadOnly = true;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Walks the branch list and selects the first entry whose BRANCHCODE matches exactly. For
        /// codes [A, B, C] and "B", SelectedIndex becomes 1. If nothing matches, the current
        /// selection is kept.
        /// </summary>
        private void BranchSelecion(string Branchcode)
        {
            List<GetBranchMaster> loBranch = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
            int cnt = 0;
            foreach (GetBranchMaster rows in loBranch)
            {
                if (rows.BRANCHCODE == Branchcode) { leBranchMaster.SelectedIndex = cnt; break; } cnt++;
            }
        }

        /// <summary>
        /// Copies the selected series' exchange, bank and branch codes into the header. In ADD mode
        /// it computes the next serial; for example, a LASTSERIESNO of 41 gives 42. In EDIT mode it
        /// only reapplies correlation. In any other mode nothing changes beyond lcSeriesBrCode.
        /// </summary>
        private void SeriesTagSetting()
        {
            try
            {
                if (leSeries != null && leSeries.SelectedItem != null)
                {
                    String Exchange = (leSeries.SelectedItem as getSeriesmaster).EXCHCODE;

                    String BankCode = (leSeries.SelectedItem as getSeriesmaster).BANKCODE;
                    lcSeriesBrCode = (leSeries.SelectedItem != null ? (leSeries.SelectedItem as getSeriesmaster).BRCODE.ToString().Trim() : "");
                    if (lcMode == "ADD")
                    {
                        int lnSerlAl = 0;
                        lnSerlAl = Convert.ToInt32((leSeries.SelectedItem as getSeriesmaster).LASTSERIESNO);
                        lnCorrelate = (leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0;
                        // The branch is selected before the controls are re-enabled and before
                        // correlation runs, so a correlated series then locks that same branch.
                        BranchSelecion(lcSeriesBrCode);

                        lnSeries = lnSerlAl + 1;
                        if (!lShowDtls)
                        {
                            txtvoucher.Text = lnSeries.ToString();
                        }
                        // These controls are opened first, and CorrelateSetting may lock them
                        // again right after. For a series without correlation, they stay editable.
                        cboExchange.IsEnabled = true;
                        leCashbank.IsEnabled = true;
                        lePurpose.IsEnabled = true;
                        leBranchMaster.IsEnabled = true;
                        if (lnCorrelate == 1) CorrelateSetting(Exchange, BankCode, lcSeriesBrCode);
                        // Runs after the serial and the correlated selections are set, since it
                        // follows them to build the voucher number.
                        BuildVoucherNo();
                    }
                    else if (lcMode == "EDIT")
                    {
                        cboExchange.IsEnabled = true;

                        lnCorrelate = (leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0;
                        if (lnCorrelate == 1) CorrelateSetting(Exchange, BankCode, lcSeriesBrCode);
                    }
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// The third parameter, Bankcode, is matched against branch codes, while BankCode is
        /// matched against the trimmed OOWNCODE of each cash/bank row. An exchange with no match
        /// sets the selection to null. Cash/bank and branch keep their old selection when nothing
        /// matches. All three controls are locked at the end whatever matched, even when an item
        /// source is null.
        /// </summary>
        private void CorrelateSetting(string Exchange, string BankCode, string Bankcode)
        {
            int cnt;
            try
            {
                cnt = 0;
                if (cboExchange.ItemsSource != null)
                {
                    List<getExchangemaster> loExch = (List<getExchangemaster>)cboExchange.ItemsSource;
                    cboExchange.SelectedItem = loExch.Where(o => o.EXCHCODE == Exchange).FirstOrDefault();
                }

                if (leCashbank.ItemsSource != null)
                {
                    List<getClientlisttable> loCashBank = (List<getClientlisttable>)leCashbank.ItemsSource;
                    cnt = 0;
                    foreach (getClientlisttable row in loCashBank)
                    {
                        if (row.OOWNCODE.Trim() == BankCode)
                        {
                            leCashbank.SelectedIndex = cnt;
                            break;
                        }
                        cnt++;
                    }
                }
                if (leBranchMaster.ItemsSource != null)
                {
                    List<GetBranchMaster> loBranch = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
                    cnt = 0;
                    foreach (GetBranchMaster row in loBranch)
                    {
                        if (row.BRANCHCODE == Bankcode)
                        {
                            leBranchMaster.SelectedIndex = cnt;
                            break;
                        }
                        cnt++;
                    }
                }
                cboExchange.IsEnabled = false;
                leCashbank.IsEnabled = false;
                leBranchMaster.IsEnabled = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion
    }
}
