/*
 * Hosts a WPF screen for entering cash and bank receipt vouchers by hand. The screen has a
 * selection area (payment mode, UTR number, amount and an auto-voucher check box), an entry grid,
 * a search window and image and PDF panes. Both constructors bind shortcuts, attach event
 * handlers, request page-load data from the day-to-day service asynchronously, reset the grid and
 * hook the CRUD toolbar callbacks. The second constructor opens an existing voucher for viewing.
 * Validate handlers post focus moves to the dispatcher, so a committed UTR or amount leads to the
 * auto-voucher box and from there into the grid. Search sends a filter and a branch code to the
 * service, then shows the results in the reusable search window with generated columns.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Media.Animation;

using System.Collections.ObjectModel;
using DevExpress.Xpf.Charts;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Editors;
using DevExpress.Utils;
using DevExpress.Xpf.PdfViewer;
using System.Windows.Threading;
using FenraTo.AddonProxy;
using DevExpress.Xpf.Charts.Native;
using FenraTo.DayToDayProxy;

using FenraTo;
using DevExpress.Xpf.Grid.LookUp;
using AppControls;
using Model;


namespace FenraTo.DayToDay.CBReceipt
{
    /// <summary>
    /// Interaction logic for CBManualEntry.xaml
    /// </summary>
    public partial class CBManualEntry : BaseControl, IBaseControl
    {
        int lnCorrelate, lnSeries;
        DateTime ldLockDate;
        /// <summary>
        /// Rows bound to the entry grid; ClearGrid replaces this with a new collection holding one
        /// blank credit row.
        /// </summary>
        ObservableCollection<CashBankFillGrid> loBrowse22 = new ObservableCollection<CashBankFillGrid>();
        public event EventHandler OpenPrintWindow;
        /// <summary>
        /// Set by SearchClick before each search and passed to the service. It holds the selected
        /// branch code when the branch lookup is disabled, otherwise empty.
        /// </summary>
        string lcSeriesBrCode = string.Empty;
        public bool CollapseSelecionCriteria { get { return this.lyoutTop.IsCollapsed; } set { this.lyoutTop.IsCollapsed = value; } }

        /// <summary>
        /// The image and PDF layouts share one data context; the getter reads it back from lyImage.
        /// </summary>
        public ImageCtrl ImageCtrl
        {
            get { return lyImage.DataContext as ImageCtrl; }
            set
            {
                // Nulling first forces a real change, so the bindings refresh even when the same
                // instance is assigned again.
                lyImage.DataContext = lypdf.DataContext = null;
                lyImage.DataContext = lypdf.DataContext = value;
            }
        }

        string lcString = string.Empty;
        bool lcErrorOccured = false;
        /// <summary>
        /// Passed to the page-load service call; the zoom constructor clears it before loading.
        /// </summary>
        string lcMode = "ADD";
        private string lcCode = String.Empty;
        private string lcFinyear = String.Empty;
        /// <summary>
        /// One search window is created per screen and reused for every search; its SearchDone and
        /// Closed handlers are attached once in PageEvent.
        /// </summary>
        private LDSearchWindow gcUds = new LDSearchWindow();
        /// <summary>
        /// Flags passed to BtnEnableDissable when Cancel restores the toolbar buttons.
        /// </summary>
        bool Add = false, Edit = false, Delete = false;
        bool lShowDtls = false;
        bool ReconcileEntry = false;
        int BankReco = 0;
        int EntryNumber = 0;
        int ContraBankReco = 0;
        int ContraEntryNumber = 0;
        short ChequBounce = 0;
        Int16 EntryType = 0;
        Int64 AutoVoucherNo = 0;
        Uploader UploadVar = null;
        string lcFileName = string.Empty;
        Int32 nImportFrom = 0;
        string lcPdfFile = string.Empty;
        AppControls.NarrationMaster _NarrationMaster = new AppControls.NarrationMaster();
        List<BankDetails> BankNameSC = new List<BankDetails>();
        List<getNarrationmaster> _Narration = new List<getNarrationmaster>();
        List<getClientlisttable> CashBanklist = new List<getClientlisttable>();
        List<GetProductMaster> listProduct = new List<GetProductMaster>();

        /// <summary>
        /// Replaced by a new client on every FillData and SearchClick call, so completion handlers
        /// never pile up on one instance.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        AddonServiceClient loWebAddonSrv = null;

        string lcVoucherNo = string.Empty;
        public string LastSavedVoucher = string.Empty;
        public string FirstSavedVoucher = string.Empty;
        bool lSearch = false;
        Int32 EditRowMaxNo = 0;
        bool BranchEnable = false;
        bool CellValChanged = false;
        LookUpEdit mLookUpEdit = null;
        bool ThirdpartychqAccept = true;
        private bool ZoomFlag = false;
        bool FormDispose = false;
        bool VouIncFirst = false;
        string CurrentNarration = string.Empty;
        App app = (App)Application.Current;
        Uploader objUploader = null;
        string ScanChqFileName = string.Empty;
        string tcSubString = string.Empty;
        List<GetMarRiskMonitor> SelCri = null;

        /// <summary>
        /// InitializeComponent must run first because every later step touches named controls.
        /// PageEvent fills the mode list and hooks handlers before FillData resets the grid.
        /// </summary>
        public CBManualEntry()
        {
            InitializeComponent();
            lcVoucherNo = string.Empty;
            ShortCutBind();
            //allows wether form can be multipleinstance  
            AllowMultipleInstance = false;
            PageEvent();
            FillData("REPageLoad");
            DisableHead(false);
            PersonalBalGridColumnGenerator();
            CrudAction();
            // Formats today as dd/MM/yyyy and parses it back with en-GB culture, which gives
            // today's date with a zero time part.
            dtpVchrDt.EditValue = System.DateTime.ParseExact(System.DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new System.Globalization.CultureInfo("en-GB"));
            ImageCtrl = new ImageCtrl();

            

        }

        /// <summary>
        /// Opens the given voucher instead of a blank entry. An empty financial year falls back to
        /// the current company's year.
        /// </summary>
        public CBManualEntry(string VoucherNo, string tcFinyear = "")
        {
            InitializeComponent();
            ShortCutBind();
            lcFinyear = String.IsNullOrEmpty(tcFinyear) ? CurrentCompany.FinancialYear : tcFinyear;
            lcVoucherNo = LastSavedVoucher = FirstSavedVoucher = VoucherNo;
            lShowDtls = true;
            AllowMultipleInstance = false;
            PageEvent();
            lcMode = string.Empty;
            // The zoom option, together with the mode cleared just above, is what the service
            // receives for this view.
            FillData("REPageLoadZoom");
            ZoomFlag = true;
            DisableHead(false);
            PersonalBalGridColumnGenerator();
            CrudAction();
            txtDoc.Text = VoucherNo;
            // The shown voucher number is the part of VoucherNo from index 7 on, parsed as an
            // integer so that leading zeros drop; a tail of "000042" shows as 42. VoucherNo must
            // therefore be longer than seven characters with only digits after them, otherwise the
            // conversion throws.
            txtvoucher.Text = System.Convert.ToInt32(VoucherNo.Substring(7)).ToString();
            // In this view the name, credit and narration columns can take focus so the loaded
            // lines can be browsed.
            colAcName.AllowFocus = colCrAmount.AllowFocus = colNarration.AllowFocus = colNarrat2.AllowFocus = colNarrat3.AllowFocus = colNarrat4.AllowFocus = true;
            lgpdf.IsCollapsed = true;
        }
        /// <summary>
        /// Binds the toolbar commands to this screen. Each wrapper returns true whatever the
        /// command does, while print and validate are passed directly so their own results reach
        /// the toolbar.
        /// </summary>
        private void CrudAction()
        {
            _CurrCRUDControl = crud;
            crud.AddFunc = (() => { CommandAdd(); return true; });
            crud.EditFunc = (() => { CommandEdit(); return true; });
            crud.DeleteFunc = (() => { CommandDelete(); return true; });
            crud.SaveFunc = (() => { CommandSave(); return true; });
            crud.SearchFunc = (() => { CommandSearch(); return true; });
            crud.PrintFunc = CommandPrint;
            // Gives the toolbar the entry grid and its AcCode column as the grid context for its
            // commands.
            crud._MyGridControl = grAutoCashBank;
            crud._ColumnBase = grAutoCashBank.Columns["AcCode"];
            crud.ValidateFunc = CommandValidate;

            // Cancel resets the header and grid, blanks the document and voucher boxes, and
            // restores the buttons from the permission flags with the last two options off.
            crud.CancelFunc = (() =>
            {
                DisableHead(false);
                ClearGrid();
                txtDoc.Text = string.Empty;
                txtvoucher.Text = string.Empty;
                BtnEnableDissable(Add, Edit, Delete, false, false);
                return true;
            });
            crud.InfoFunc = (() => { InfoClick(); return true; });
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Builds the rows shown in the shortcut-info panel. Only Add, Edit and Delete carry a
        /// fourth key value; the others leave it unset.
        /// </summary>
        private void ShortCutBind()
        {
            List<AppControls.tbllds> ShortcutList = new List<AppControls.tbllds>();
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "CASHBANKADD" });
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "CASHBANKEDIT" });
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "CASHBANKDEL" });
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            ShortcutList.Add(new AppControls.tbllds() { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(ShortcutList, true);
        }
        /// <summary>
        /// To Add events to various buttons and controls
        /// </summary>
        private void PageEvent()
        {
            _NarrationMaster.GridDoubleClickHandler += new AppControls.NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);

            cboMode.SelectedIndexChanged += new RoutedEventHandler(cboMode_SelectedIndexChanged);
            txtUTRNo.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtUTRNo_Validate);
            grvwAutoCashBank.KeyDown += new KeyEventHandler(grvwAutoCashBank_KeyDown);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.Closed += new EventHandler(gcUds_Closed);
            leSeries.SelectedIndexChanged += new RoutedEventHandler(leSeries_SelectedIndexChanged);
            grvwAutoCashBank.ShowingEditor += new ShowingEditorEventHandler(grvwAutoCashBank_ShowingEditor);
            grvwAutoCashBank.CellValueChanging += new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanging);
            grvwAutoCashBank.CellValueChanged += new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanged);
            grAutoCashBank.CurrentColumnChanged += new CurrentColumnChangedEventHandler(grAutoCashBank_CurrentColumnChanged); 

            grvwAutoCashBank.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(grvwAutoCashBank_PreviewKeyPressed);

            txtAmount.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(txtAmount_Validate);
            chkAutoVoucher.Validate += new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(chkAutoVoucher_Validate);

            // Fixed payment modes; the value and display text are both the Criteria string, which
            // the UTR rules compare against.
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
            // Index 1 is Cheque.
            cboMode.SelectedIndex = 1;
        }

        /// <summary>
        /// Reacts only when the editor text is committed, not on every keystroke. The focus change
        /// is posted through the dispatcher so it runs after validation finishes.
        /// </summary>
        void txtUTRNo_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (isClosing) return;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorTextActualization)
                Application.Current.Dispatcher.BeginInvoke(() =>
                {
                    chkAutoVoucher.Focus();
                }
            );
        }
        /// <summary>
        /// PGP, Cheque, Transfer and DD make the UTR box read-only; any other text, NEFT and RTGS
        /// included, leaves it editable.
        /// </summary>
        private void txtUTRNo_GotFocus(object sender, RoutedEventArgs e)
        {            
            if (cboMode.Text == "PGP" || cboMode.Text == "Cheque" || cboMode.Text == "Transfer" || cboMode.Text == "DD")
                txtUTRNo.IsReadOnly = true;
            else txtUTRNo.IsReadOnly = false;
        }

        /// <summary>
        /// Only NEFT and RTGS accept a UTR number; switching to any other mode also clears what was
        /// typed.
        /// </summary>
        private void cboMode_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (cboMode.Text != "NEFT" && cboMode.Text != "RTGS")
            {
                txtUTRNo.IsReadOnly = true;
                txtUTRNo.Text = "";
            }
            else txtUTRNo.IsReadOnly = false;
        }

        /// <summary>
        /// Once the check box is committed, focus goes to the grid's AcCode column and its editor
        /// opens so entry can start at once.
        /// </summary>
        void chkAutoVoucher_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (isClosing) return;
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorTextActualization)
                Application.Current.Dispatcher.BeginInvoke(() =>
                {
                    grAutoCashBank.Focus();
                    grAutoCashBank.CurrentColumn = colAcCode;
                    grAutoCashBank.View.ShowEditor();
                });
        }

        void txtAmount_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorTextActualization)
            {
                if (!string.IsNullOrWhiteSpace(txtAmount.Text) && Convert.ToDouble(txtAmount.Text) > 0)
                {
                    crud.SetEnable(ButtonType.Save,true);
                    // For NEFT and RTGS focus stays where it is; every other mode moves straight
                    // on to the auto-voucher box.
                    if (cboMode.Text != "NEFT" && cboMode.Text != "RTGS")
                    {
                        Application.Current.Dispatcher.BeginInvoke(() =>
                        {
                            chkAutoVoucher.Focus();
                        }
                    );
                    }
                }
                else MessageHelper.Show("Payment Amount should be greater than Zero", "Message", txtAmount);
            }
        }

        /// <summary>
        /// To do all the page loading activity
        /// </summary>
        /// <param name="vOpt"></param>
        private void FillData(string vOpt = "REPageLoad")
        {
            // All buttons are disabled until the async result arrives. ClearGrid runs right away,
            // before that result, and any exception is logged, not rethrown.
            try
            {
                BtnEnableDissable(false, false, false, false, false);
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                loWebSrv.CashBankPayDetailsCompleted += new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
                loWebSrv.CashBankPayDetailsAsync(vOpt, lcMode, null);
                ClearGrid();
                IsLoading = true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        private void ClearGrid()
        {
            try
            {
                // Does nothing while the screen is closing, so no controls are touched during
                // teardown.
                if (isClosing) return;
                loBrowse22 = new ObservableCollection<CashBankFillGrid>();
                txtPrchs.Content = string.Empty;
                txtSale.Content = string.Empty;
                txtAmount.Text = string.Empty;

                // Every grid column is locked here; AllowEditGrid later reopens only AcCode.
                colAcCode.AllowEditing = DefaultBoolean.False;
                colDrCr.AllowEditing = DefaultBoolean.False;
                colDrAmount.AllowEditing = DefaultBoolean.False;
                colCrAmount.AllowEditing = DefaultBoolean.False;
                colNarration.AllowEditing = DefaultBoolean.False;
                colNarrat2.AllowEditing = DefaultBoolean.False;
                colNarrat3.AllowEditing = DefaultBoolean.False;
                colNarrat4.AllowEditing = DefaultBoolean.False;

                // Placeholder row: single-space text fields, the Cr side and zero amounts, so the
                // grid always has one row to start editing in.
                loBrowse22.Add(new CashBankFillGrid
                {
                    AcCode = " ",
                    AcName = " ",
                    DrCr = "Cr",
                    DrAmount = 0.00,
                    CrAmount = 0.00,
                    BankName = " ",
                    Account = " ",
                    Cheque = " ",
                    Narration = " ",
                    Narrat2 = " ",
                    Narrat3 = " ",
                    Narrat4 = " ",
                    Temp = " ",
                    Bankcode = " "
                });
                // Clearing first makes the grid rebind even if the same collection type is
                // assigned.
                grAutoCashBank.ItemsSource = null;
                grAutoCashBank.ItemsSource = loBrowse22;

                // Tabbing skips the debit amount and stops on the credit amount, matching the Cr
                // default of the blank row.
                colDrAmount.TabStop = false;
                colDrAmount.AllowFocus = false;
                colCrAmount.TabStop = true;
                colCrAmount.AllowFocus = true;

                grIndExchBal.ItemsSource = null;
                grIndFirmBal.ItemsSource = null;
                gcUds.GridControl.FilterString = string.Empty;
                // Resets the image and PDF panes so no attachment from a previous voucher stays
                // visible.
                ImageCtrl = new ImageCtrl();
                pdfViewer.DocumentSource = null;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// To Allow editing on Grid
        /// </summary>
        private void AllowEditGrid()
        {
                // Only the account code column is unlocked; the other columns keep the locked
                // state ClearGrid gave them.
                colAcCode.AllowEditing = DefaultBoolean.True;
        }
        /// <summary>
        /// To do the Seacrh Function
        /// </summary>
        /// <param name="p_Filter"></param>
        private void SearchClick(string p_Filter)
        {
            try
            {
                // With the branch lookup disabled its selected item must be a GetBranchMaster. A
                // missing selection throws here and lands in the catch block, so no search is
                // sent.
                if (leBranchMaster.IsEnabled == false)
                    lcSeriesBrCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE; else lcSeriesBrCode = "";

                // The loading panel stays up until the completion handler hides it; that happens
                // even when the call fails.
                gcUds.GridControl.ShowLoadingPanel = true;
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.CashBankPaySearchCompleted += (srv, e) =>
                {
                           gcUds.GridControl.ShowLoadingPanel = false;
                    List<Search> trd;

                    // Results are shown only when the service reported no error and the payload
                    // decompresses into a list of Search rows.
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out trd))
                    {
                        gcUds.GridControl.ItemsSource = trd;
                        GridColumnGenerator();
                        gcUds.GridControl.Focus();
                        // Focus goes to the auto-filter row's first column with its editor open,
                        // so typing filters the results at once.
                        gcUds.GridControl.View.FocusedRowHandle = GridControl.AutoFilterRowHandle;
                        gcUds.GridControl.CurrentColumn = gcUds.GridControl.Columns.First();
                        gcUds.GridControl.View.ShowEditor();
                    }
                }; 
                loWebSrv.CashBankPaySearchAsync(p_Filter, lcSeriesBrCode, null);
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Rebuilds the search window columns from pipe-separated strings, where entry i of each
        /// string describes the same column. For example, the first column has the caption Client
        /// Code, is bound to AccountCode, can be edited and is 100 wide.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                // Existing columns are cleared first so that repeated searches do not add
                // duplicates.
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
               string tSearch = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
               string tVisible = "AccountCode|AccountName|BranchCode|TerminalCode|SubFamily|Family|DealerCode|SubCode";
               string cAllowEdit = "Y|Y|Y|Y|Y|Y|Y|Y";
               string cColWidth = "100|250|90|90|90|90|90|90";
               string cAlignment = "C|C|C|C|C|C|C|C|";
               string cFixed = "N|N|N|N|N|N|N|N|";
               SearchBox Search = new SearchBox();
                Search.Generate(tSearch, tVisible, cAllowEdit, cColWidth, cAlignment, cFixed,
                       gcUds.GridControl, "", false, "", "");
            }            
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodInfo.GetCurrentMethod().Name);
            }
        }
    }
}
