/*
 * Implements a WPF screen for entering, editing, viewing and deleting journal vouchers. Each
 * voucher line holds an account code, a Dr/Cr side, amounts and four narration lines, and the
 * lines sit in a grid bound to loBrowse22. On load, FillData asks the day-to-day service for
 * series, exchanges, branches, products, book types, states, the lock date and user rights, and
 * the completion handler fills the combos and enables the CRUD toolbar. Entering an account code
 * in the grid triggers CallfnVoucherClient, whose callback fills the account name, unlocks the
 * amount columns and, with GST ticked, adds tax rows. On Save, CommandValidate flattens the rows
 * into lcString and CommandSave sends that with a header string through JournalProcedureAsync;
 * lcMode ("ADD", "EDIT", "DEL", "View" or empty) steers most branches. With OptionName
 * "brJournalDrC2765" the screen loads an existing voucher by invoice number, swaps each line's
 * side and saves the selected lines as a new voucher.
 */
using System;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Reflection;
using System.ServiceModel;
using System.Collections.Generic;
using System.ComponentModel;
using System.Collections.ObjectModel;
using System.IO;
using System.Linq;

// Control References

using AppControls;
using Model;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Editors.Validation;
using DevExpress.Xpf.Bars;
using DefaultBoolean = DevExpress.Utils.DefaultBoolean;

// PDFViwer

using DevExpress.Xpf.PdfViewer;
using DevExpress.Pdf;
using FenraTo.DayToDayProxy;

namespace FenraTo.DayToDay
{
    public partial class JVManualEntry : BaseControl
    {
        /// <summary>
        /// Raised by CommandPrint when the toolbar's print button is pressed; the host window
        /// subscribes to open its print view, and Dispose clears all subscribers.
        /// </summary>
        public event EventHandler OpenPrintWindow;
        /// <summary>
        /// The image data lives as the DataContext of lyImage. The setter assigns null before the
        /// new value so the layout's bindings are re-read even when the same instance is assigned
        /// again.
        /// </summary>
        public ImageCtrl ImageCtrl
        {
            get { return this.lyImage.DataContext as ImageCtrl; }
            set
            {
                this.lyImage.DataContext = null;
                this.lyImage.DataContext = value;
            }
        }

        /// <summary>
        /// Maps straight onto the collapsed state of the top layout group, letting a host hide or
        /// show the header criteria.
        /// </summary>
        public bool CollapseSelecionCriteria
        {
            get { return this.lyoutTop.IsCollapsed; }
            set { this.lyoutTop.IsCollapsed = value; }
        }
        /// <summary>
        /// Set to 1 or 0 by SeriesTagSetting from the selected series' NCORRELATE flag ("Y" gives
        /// 1).
        /// </summary>
        private int lnCorrelate;
        /// <summary>
        /// Next serial number proposed for a new voucher: the series' LASTSERIESNO plus one.
        /// </summary>
        private int lnSeries;
        /// <summary>
        /// Parsed from the first '|' field of the load reply; JVDateCheck rejects voucher dates on
        /// or before this day.
        /// </summary>
        private DateTime ldLockDate;
        /// <summary>
        /// Each service call replaces this with a fresh client and attaches its completion handler
        /// to that instance, so Dispose can abort and detach only the latest one.
        /// </summary>
        DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Rows shown in grAutoCashBank. ClearGrid empties it down to a single blank Dr row, and
        /// JVEdit swaps in a new collection built from the server rows, so the grid's ItemsSource
        /// is reassigned after that.
        /// </summary>
        private ObservableCollection<CashBankFillGrid> loBrowse22 = new ObservableCollection<CashBankFillGrid>();
        /// <summary>
        /// Narration templates filled asynchronously by GetNarraion; it stays null until that reply
        /// arrives and is handed to the narration picker in ButtonInfo_Click.
        /// </summary>
        List<getNarrationmaster> NarrationSC = null;
        /// <summary>
        /// Branch code tied to the current series (set in SeriesTagSetting), or for account
        /// searches the fixed branch when the branch combo is disabled, else empty.
        /// </summary>
        string lcSeriesBrCode = string.Empty;
        /// <summary>
        /// Detail payload built by CommandValidate: one '~'-separated record per grid row, each
        /// ended by "~|", later read by CommandSave.
        /// </summary>
        string lcString = string.Empty;
        /// <summary>
        /// Shared failure flag written by JVDateCheck, CommandValidate and the account validation
        /// callback; SaveCheck and CellValueChanged read it to stop further processing.
        /// </summary>
        Boolean lcErrorOccured = false;
        /// <summary>
        /// Current operation: "ADD", "EDIT", "DEL", "View" (set by JVEdit for zoom loads) or empty
        /// (zoom constructor before the load reply).
        /// </summary>
        string lcMode = "ADD";
        string lcFileName = string.Empty;
        /// <summary>
        /// Holds the uploader for a PDF attachment during save, so the error handler can detach
        /// itself from it.
        /// </summary>
        Uploader UploadVar = null;
        /// <summary>
        /// Account search window kept for the life of the control and reused by every search;
        /// Dispose detaches its handlers and drops it.
        /// </summary>
        LDSearchWindow gcUds = new LDSearchWindow();
        /// <summary>
        /// When true, SeriesTagSetting leaves the branch combo alone instead of jumping to the
        /// series' branch; set after a save's series refresh and when a reversal voucher is loaded.
        /// </summary>
        Boolean ContinueEntry = false;
        /// <summary>
        /// User rights parsed from the load reply; Cancel uses them to restore the Add, Edit and
        /// Delete buttons.
        /// </summary>
        Boolean Add = false, Edit = false, Delete = false;
        /// <summary>
        /// True while the control shows a voucher passed to the zoom constructor; the load reply
        /// then selects that voucher's series and calls JVEdit("View"), and BuildVoucherNo keeps
        /// txtDoc as loaded.
        /// </summary>
        private bool lShowDtls = false;
        private NarrationMaster _NarrationMaster = new NarrationMaster();
        /// <summary>
        /// True while a validation started from CellValueChanged is pending; it stops
        /// CurrentColumnChanged from sending a second validation for the same code and is cleared
        /// when the reply arrives.
        /// </summary>
        private bool CellValChanged = false;
        /// <summary>
        /// Server flag from the load reply that decides whether the special (settlement) check box
        /// may be enabled.
        /// </summary>
        private bool AllowSPLJv = false;
        /// <summary>
        /// Series list re-fetched after each successful save so LASTSERIESNO reflects the voucher
        /// just stored.
        /// </summary>
        List<getSeriesmaster> mSeriesmasterSC = null;
        private List<GetProductMaster> listProduct = new List<GetProductMaster>();
        /// <summary>
        /// Voucher number given to the zoom constructor; its characters from index 2 for five
        /// positions hold the series code matched in the load reply.
        /// </summary>
        private string lcVoucherNo = string.Empty;
        /// <summary>
        /// Financial year used to load the voucher; when it differs from the company's current year
        /// the toolbar is locked down to at most Search.
        /// </summary>
        private string lcFinyear = string.Empty;
        /// <summary>
        /// Set when the search window has put an account into the grid, so the window's Closed
        /// handler returns focus to the account code column.
        /// </summary>
        private bool lSearch = false;
        /// <summary>
        /// View mode for a voucher opened by number: row add and delete are blocked, and Delete
        /// submits the shown voucher at once.
        /// </summary>
        private bool ZoomFlag = false;
        /// <summary>
        /// Row number (Temp) of the last row of a voucher loaded for edit; new rows in EDIT are
        /// numbered from this value plus one in CommandValidate.
        /// </summary>
        private int EditRowMaxNo = 0;
        /// <summary>
        /// EntryType and EntryPassed come from fields 7, 8 and 9 of the edit reply's detail string
        /// and are sent back unchanged on save.
        /// </summary>
        private int EntryType = 0;
        private string EntryPassed = "";
        /// <summary>
        /// Document numbers of the first and the latest voucher saved in this session, also preset
        /// by the zoom constructor; Dispose sets both to null.
        /// </summary>
        public string LastSavedVoucher = string.Empty;
        public string FirstSavedVoucher = string.Empty;
        /// <summary>
        /// Last account search filter, reused when the search window is reopened or refreshed
        /// without a new letter choice.
        /// </summary>
        string tcSubString = string.Empty;
        /// <summary>
        /// Passed to each account validation call; true after Add and after every save, false once
        /// an account validates, so the server can tell a voucher's first validation from later
        /// ones.
        /// </summary>
        private bool VouIncFirst = false;
        /// <summary>
        /// Text of the narration editor captured on every key release; PreviewKeyPressed moves to
        /// the next narration column when it reaches 45 characters.
        /// </summary>
        private string CurrentNarration = string.Empty;
        /// <summary>
        /// Comma-separated "code~rate" list of GST ledgers returned when row 0 is validated with
        /// GST ticked; later rows use it to create tax lines.
        /// </summary>
        private string lcGSTDet = string.Empty;
        /// <summary>
        /// Debit amount of the row last edited while GST is ticked; it is the base for the tax
        /// amounts in the validation callback.
        /// </summary>
        private double lnGSTDrAmt = 0;
        /// <summary>
        /// Invoice number of a reversal voucher, written into every detail record and reset to zero
        /// after a successful save.
        /// </summary>
        private long lnInvNumber = 0;
        /// <summary>
        /// Menu option that opened the screen; the value "brJournalDrC2765" switches to the
        /// reversal mode checked throughout.
        /// </summary>
        string OptionName = string.Empty;
        /// <summary>
        /// Constructor used from the menu. OptionName must be stored before PageLoad because
        /// PageLoad and its load reply branch on it; PageEvent then attaches the grid and editor
        /// handlers that the zoom constructor skips.
        /// </summary>
        public JVManualEntry(string OptionName)
        {
            InitializeComponent();
            this.OptionName = OptionName;
            AllowMultipleInstance = false;
            PageLoad();
            PageEvent();
            ShortCutBind();

        }

        /// <summary>
        /// Zoom constructor that opens an existing voucher. ZoomFlag is set before PageLoad so
        /// FillData asks for the zoom master data, and lcMode is emptied afterwards so the load
        /// reply's JVEdit("View") call switches it to "View". The number after the series is the
        /// text from index 7: for "JVGEN  0000042" that is "0000042", shown as 42.
        /// </summary>
        public JVManualEntry(string VoucherNo, int Settlement, string tcFinyear = "")
        {
            InitializeComponent();
            lcVoucherNo = VoucherNo;
            lShowDtls = true;
            ZoomFlag = true;
            lcFinyear = string.IsNullOrEmpty(tcFinyear) ? CurrentCompany.FinancialYear : tcFinyear;
            AllowMultipleInstance = false;
            PageLoad();
            LastSavedVoucher = FirstSavedVoucher = txtDoc.Text = VoucherNo;
            cboExchange.IsEnabled = false;
            txtvoucher.Text = Convert.ToInt32(VoucherNo.Substring(7)).ToString();
            spnSettle.Text = Convert.ToString(Settlement);
            lcMode = string.Empty;
            ShortCutBind();
            // Lets the user move focus through these columns to read long values, although editing
            // stays off in view mode.
            colAcName.AllowFocus = colCrAmount.AllowFocus = colNarration.AllowFocus = colNarrat2.AllowFocus = colNarrat3.AllowFocus = colNarrat4.AllowFocus = true;
            // A voucher from another financial year opens with only Search enabled (the fourth
            // argument).
            if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
            {
                BtnEnableDissable(false, false, false, true, false);
            }
        }

        /// <summary>
        /// Connects the shared CRUD toolbar to this screen. Each delegate returns true so the
        /// toolbar goes ahead with its own button handling. Cancel disables the header, resets the
        /// grid and attachments, shows both attachment areas and restores the rights-based Add,
        /// Edit and Delete buttons with Search and Save off.
        /// </summary>
        void CrudAction()
        {
            _CurrCRUDControl = crud;
            // Assigning Control Methods to CRUD Delegates
            crud.AddFunc = () => { CommandAdd(); return true; };
            crud.EditFunc = () => { CommandEdit(); return true; };
            crud.DeleteFunc = () => { CommandDelete(); return true; };
            crud.SaveFunc = () => { CommandSave(); return true; };
            crud.SearchFunc = () => { CommandSearch(); return true; };

            // The toolbar is given the grid and the account code column for its own navigation.
            crud._MyGridControl = grAutoCashBank;
            crud._ColumnBase = grAutoCashBank.Columns["AcCode"];
            crud.PrintFunc = CommandPrint;
            crud.ValidateFunc = CommandValidate;
            crud.CancelFunc = () =>
            {
                this.DisableHead(false);
                ClearGrid();
                this.lyImage.Visibility = this.lypdf.Visibility = Visibility.Visible;
                txtDoc.Text = string.Empty;
                txtvoucher.Text = string.Empty;
                BtnEnableDissable(Add, Edit, Delete, false, false);
                return true;
            };
            crud.InfoFunc = () => { InfoClick(); return true; };
        }

        private void InfoClick()
        {
            ShowShortcutKeyInfo = true;
        }

        /// <summary>
        /// Lists the toolbar shortcuts for the info panel; the first three rows also carry a key in
        /// STr4, the rest leave it unset.
        /// </summary>
        private void ShortCutBind()
        {
            List<tbllds> bindBarcodeSC = new List<tbllds>();
            bindBarcodeSC.Add(new tbllds { STr1 = "Add", STr2 = "Alt + A", STr3 = "Add new Data", STr4 = "JOURNALADD" });
            bindBarcodeSC.Add(new tbllds { STr1 = "Edit", STr2 = "Alt + E", STr3 = "Edit Previous Data", STr4 = "JOURNALEDIT" });
            bindBarcodeSC.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + X", STr3 = "Delete Data", STr4 = "JOURNALDEL" });
            bindBarcodeSC.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data" });
            bindBarcodeSC.Add(new tbllds { STr1 = "Search", STr2 = "Alt + F", STr3 = "Search Data" });
            bindBarcodeSC.Add(new tbllds { STr1 = "Cancel", STr2 = "Alt + C", STr3 = "Cancel Data" });
            ShortcutKeyInfo.FillGrid(bindBarcodeSC, true);
        }

        /// <summary>
        /// Starts a new voucher. When leaving a zoom view, handlers are attached and master data
        /// reloaded first, because the zoom constructor attached neither. The header is then
        /// unlocked, only the account code column opened and only Save enabled. The first series is
        /// chosen if none is selected, and SeriesTagSetting proposes the next number.
        /// </summary>
        void CommandAdd()
        {
            lcMode = "ADD";
            ZoomFlag = ContinueEntry = false;
            if (lShowDtls)
            {
                PageEvent();
                FillData();
            }
            lShowDtls = false;
            DisableHead(true);
            grvwAutoCashBank.AllowSorting = false;
            AllowEditGrid();
            BtnEnableDissable(false, false, false, false, true);
            if (leSeries.SelectedIndex == -1) leSeries.SelectedIndex = 0;
            leSeries.Focus();
            SeriesTagSetting();
            VouIncFirst = true;
        }

        /// <summary>
        /// In zoom view the shown voucher is deleted at once through CommandSave with lcMode "DEL".
        /// Otherwise the grid is cleared and the series and voucher number unlocked so the user can
        /// pick a voucher; txtVoucherLostFocus then loads it for confirmation, with every toolbar
        /// button off until then.
        /// </summary>
        void CommandDelete()
        {
            lcMode = "DEL";
            if (ZoomFlag)
            {
                CommandSave();
            }
            else
            {
                ZoomFlag = false;
                ClearGrid();
                if (lShowDtls) PageEvent();
                txtvoucher.Text = string.Empty;
                this.DisableHead(false);
                leSeries.IsEnabled = true;
                txtvoucher.IsEnabled = true;
                BtnEnableDissable(false, false, false, false, false);
                leSeries.Focus();
                lShowDtls = false;
                this.lypdf.Visibility = this.lyImage.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Switches to editing. From a zoom view the shown voucher is reloaded through JVEdit in
        /// EDIT mode; otherwise focus goes to the series so the user can enter a number, which
        /// txtVoucherLostFocus loads. The branch stays locked while editing.
        /// </summary>
        void CommandEdit()
        {
            lcMode = "EDIT";
            ZoomFlag = false;
            grvwAutoCashBank.AllowSorting = false;
            if (leSeries.SelectedIndex == -1) leSeries.SelectedIndex = 0;
            if (lShowDtls)
            {
                this.PageEvent();
                ClearGrid();
                this.JVEdit();
            }
            else leSeries.Focus();
            lShowDtls = false;
            this.DisableHead(true);
            this.leBranchMaster.IsEnabled = false;
            BtnEnableDissable(false, false, false, false, false);

        }

        /// <summary>
        /// Raises OpenPrintWindow only when a subscriber is present and always reports success to
        /// the toolbar.
        /// </summary>
        bool CommandPrint()
        {
            if (this.OpenPrintWindow != null)
                OpenPrintWindow(this, new EventArgs());

            return true;
        }

        /// <summary>
        /// Rebuilds the search columns and re-runs the last filter when the window already holds
        /// results, then shows the window modally; letter buttons inside it trigger
        /// gcUds_RadioButtonChecked.
        /// </summary>
        void CommandSearch()
        {
            GridColumnGenerator();
            gcUds.RadioButtonChecked += new EventHandler(gcUds_RadioButtonChecked);
            if (gcUds.ItemsSource != null) gcUds_RadioButtonChecked(null, null);
            gcUds.ShowDialog();
        }

        /// <summary>
        /// Requests the narration templates with the key "Narraion" on its own client; the reply
        /// only fills NarrationSC and changes nothing on screen.
        /// </summary>
        private void GetNarraion()
        {
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.CashBankPayDetailsCompleted += (src, e1) =>
            {
                if (DeCompressor.ErrorHandle(e1.Error))
                    if (DeCompressor.Execute<List<getNarrationmaster>>(e1.Result, out NarrationSC, true))
                    { }
            };
            loWebSrv.CashBankPayDetailsAsync("Narraion", lcMode,null);

        }

        /// <summary>
        /// In reversal mode the series fields give way to the invoice number field and the voucher
        /// number columns are shown. The calls that follow order the startup: toolbar off, master
        /// data requested, header disabled, balance grids built, Dr/Cr list filled, and the toolbar
        /// delegates wired last.
        /// </summary>
        void PageLoad()
        {
            if (OptionName == "brJournalDrC2765")
            {
                layJvSer.Visibility = Visibility.Collapsed;
                layInvNo.Visibility  = Visibility.Visible;
                colVouNo.Visible = gridColumn1.Visible = true;
            }
            ImageCtrl = new ImageCtrl();
            BtnEnableDissable(false, false, false, false, false);
            FillData();
            this.DisableHead(false);
            PersonalBalGridColumnGenerator();
            FindControls();
            FillComboBox();
            CrudAction();
        }

        /// <summary>
        /// Attaches the grid, combo and check box handlers. The menu constructor calls it once, and
        /// Add, Edit and Delete call it again when leaving a zoom view, since the zoom constructor
        /// never attached them.
        /// </summary>
        void PageEvent()
        {
            _NarrationMaster.GridDoubleClickHandler += new NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
            grvwAutoCashBank.KeyDown += new KeyEventHandler(grvwAutoCashBank_KeyDown);
            gcUds.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
            gcUds.Closed += new EventHandler(gcUds_Closed);
            leSeries.SelectedIndexChanged += new RoutedEventHandler(leSeries_SelectedIndexChanged);
            cboExchange.SelectedIndexChanged += new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            grvwAutoCashBank.ShowingEditor += new ShowingEditorEventHandler(grvwAutoCashBank_ShowingEditor);
            grvwAutoCashBank.CellValueChanging += new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanging);
            grAutoCashBank.CurrentColumnChanged += new CurrentColumnChangedEventHandler(grAutoCashBank_CurrentColumnChanged);
            grvwAutoCashBank.CellValueChanged += new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanged);
            grvwAutoCashBank.PreviewKeyPressed += new System.EventHandler<AppControls.PreviewKeyPressedArgs>(grvwAutoCashBank_PreviewKeyPressed);
            chkBal.Validate += new ValidateEventHandler(chkBal_Validate);
            chkIncome.Checked += chkIncome_Checked;
            chkIncome.Unchecked += chkIncome_Checked;
        }

        /// <summary>
        /// Sets the selection flag on every visible row, then commits the edit and refreshes so the
        /// grid shows the new values; failures are written to the error log.
        /// </summary>
        private void chkSelectAll(bool lnSelect)
        {
            try
            {
                if (grAutoCashBank.ItemsSource != null)
                {
                    for (int i = 0; i < grAutoCashBank.VisibleRowCount; i++)
                    {
                        CashBankFillGrid row = grAutoCashBank.GetRow(i) as CashBankFillGrid;
                        row.NSelect = lnSelect;
                    }
                    grAutoCashBank.View.CommitEditing();
                    grAutoCashBank.RefreshData();
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void chkSelectAll_Unchecked(object sender, RoutedEventArgs e)
        {
            chkSelectAll(false);
        }

        private void chkSelectAll_Checked(object sender, RoutedEventArgs e)
        {
            chkSelectAll(true);
        }

        /// <summary>
        /// Ticking the income box enables the GST, GST-inclusive and state controls, and unticking
        /// disables all three.
        /// </summary>
        private void chkIncome_Checked(object sender, RoutedEventArgs e)
        {
            if (chkIncome.IsChecked == true) chkGST.IsEnabled = chkInclGST.IsEnabled = cboStateLookup.IsEnabled = true;
            else chkGST.IsEnabled = chkInclGST.IsEnabled = cboStateLookup.IsEnabled = false;
        }

        /// <summary>
        /// When the balance check box commits, focus is moved to the account code editor of the
        /// grid. The move is queued on the dispatcher so it runs after the check box finishes its
        /// own validation.
        /// </summary>
        private void chkBal_Validate(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorCommit)
                App.Current.Dispatcher.BeginInvoke(new Action(() =>
                {
                    grAutoCashBank.Focus();
                    grAutoCashBank.CurrentColumn = colAcCode;
                    grAutoCashBank.View.ShowEditor();
                }));
        }

        /// <summary>
        /// After the search window closes with a chosen account, focus returns to the account code
        /// column and the flag is reset so later closes leave focus alone.
        /// </summary>
        private void gcUds_Closed(object sender, EventArgs e)
        {
            if (lSearch)
            {
                grAutoCashBank.Focus();
                grAutoCashBank.CurrentColumn = colAcCode;
                lSearch = false;
            }
        }

        /// <summary>
        /// Requests the master data, asking with "JVPageLoadZoom" in view mode and "JVPageLoad"
        /// otherwise. The date round trip through a dd/MM/yyyy string leaves today's date without a
        /// time. The grid is cleared at once, before the reply arrives, and the narration list is
        /// fetched on a second client.
        /// </summary>
        private void FillData()
        {
            string tcMssql1Param2 = "JVPageLoad";
            if (ZoomFlag) tcMssql1Param2 = "JVPageLoadZoom";
            dtpVchrDt.EditValue = DateTime.ParseExact(DateTime.Today.ToString("dd/MM/yyyy"), "dd/MM/yyyy", new CultureInfo("en-GB"));
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            IsLoading = true;
            loWebSrv.CashBankPayDetailsCompleted += new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            loWebSrv.CashBankPayDetailsAsync(tcMssql1Param2, lcMode,null);
            ClearGrid();
            GetNarraion();
        }

        /// <summary>
        /// Resets the grid to one blank Dr row with RowCount 0 (the count read before the row is
        /// added). Every column is made read-only until an account is validated; AllowEditGrid
        /// reopens the account code. The ItemsSource is set to another value first so assigning the
        /// same collection makes the grid rebind. Debit is focusable and credit is not, matching
        /// the default Dr side. Balances, search results and attachments are cleared as well.
        /// </summary>
        void ClearGrid()
        {
            loBrowse22.Clear();
            txtPrchs.Content = string.Empty;
            txtSale.Content = string.Empty;
            checkEdit1.IsChecked = false;
            colAcCode.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;
            loBrowse22.Add(new CashBankFillGrid
            {
                AcCode = string.Empty,
                AcName = string.Empty,
                DrCr = "Dr",
                DrAmount = 0,
                CrAmount = 0,
                Narration = string.Empty,
                Narrat2 = string.Empty,
                Narrat3 = string.Empty,
                Narrat4 = string.Empty,
                Temp = string.Empty,
                Bankcode = string.Empty,
                RowCount = loBrowse22.Count
            });
            grAutoCashBank.ItemsSource = string.Empty;
            grAutoCashBank.ItemsSource = loBrowse22;
            colDrAmount.TabStop = true;
            colDrAmount.AllowFocus = true;
            colCrAmount.AllowFocus = false;
            grIndExchBal.ItemsSource = null;
            grIndFirmBal.ItemsSource = null;
            gcUds.GridControl.ItemsSource = null;
            gcUds.GridControl.FilterString = string.Empty;
            ImageCtrl = new ImageCtrl();
            pdfViewer.DocumentSource = null;
        }

        private void AllowEditGrid()
        {
            colAcCode.AllowEditing = DefaultBoolean.True;
        }

        /// <summary>
        /// A disabled branch combo means the branch is fixed, so the search is limited to its code;
        /// otherwise an empty code is sent. On a good reply the results fill the search grid, and
        /// focus goes to the first column of the auto-filter row so typing filters at once. The
        /// loBrowse22 declared in the callback is a separate local list, not the grid rows.
        /// </summary>
        private void SearchClick(string p_Filter)
        {
            if (!leBranchMaster.IsEnabled) lcSeriesBrCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE; else lcSeriesBrCode = "";
            gcUds.GridControl.ShowLoadingPanel = true;
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.CashBankPaySearchCompleted += (srv, e) =>
                {
                    gcUds.GridControl.ShowLoadingPanel = false;
                    List<Search> loBrowse22;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Search>>(e.Result, out loBrowse22, true))
                    {
                        GridColumnGenerator();
                        gcUds.ItemsSource = loBrowse22;
                        gcUds.GridControl.Focus();
                        gcUds.GridControl.View.FocusedRowHandle = GridControl.AutoFilterRowHandle;
                        gcUds.GridControl.CurrentColumn = gcUds.GridControl.Columns.First();
                        gcUds.GridControl.View.ShowEditor();
                    }
                };
            loWebSrv.CashBankPaySearchAsync(p_Filter, lcSeriesBrCode,null);
        }

        /// <summary>
        /// Each '|'-separated string lists one setting per column in the same order: headers, bound
        /// field names, visibility, widths, alignment and totals, giving eight columns.
        /// SearchBox.Generate builds the search grid's columns from them.
        /// </summary>
        public void GridColumnGenerator()
        {
            try
            {
                gcUds.Columns.Clear();
                gcUds.Title = "Search Window";
                string tcMssql1Param2 = "Client Code|Client Name|Branch Code|Terminal Code|Sub Family|Family|Dealer Code|Sub Code";
                string lcColName = "AccountCode|AccountName|BranchCode|TerminalCode|SubFamily|Family|DealerCode|SubCode";
                string lcVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                string lcCol = "100|250|50|90|90|90|90|90";
                string lcAllign = "C|C|C|C|C|C|C|C|";
                string lcTotals = "N|N|N|N|N|N|N|N|";
                SearchBox loSearch = new SearchBox();
                loSearch.Generate(tcMssql1Param2, lcColName, lcVisible, lcCol, lcAllign, lcTotals, gcUds.GridControl);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Enables or disables the header editors together. The special check box follows pFlag
        /// only when the server allows it and is always disabled in EDIT. Book type and settlement
        /// number follow pFlag only when the special box is both enabled and ticked; otherwise they
        /// are disabled.
        /// </summary>
        private void DisableHead(bool pFlag)
        {
            try
            {
                leSeries.IsEnabled = pFlag;
                txtvoucher.IsEnabled = pFlag;
                if (AllowSPLJv) checkEdit1.IsEnabled = pFlag;
                if (lcMode == "EDIT") checkEdit1.IsEnabled = false;
                leBranchMaster.IsEnabled = pFlag;
                cboProduct.IsEnabled = pFlag;
                dtpVchrDt.IsEnabled = pFlag;
                cboExchange.IsEnabled = pFlag;
                chkBal.IsEnabled = pFlag;
                if (checkEdit1.IsEnabled == true && checkEdit1.IsChecked == true)
                {
                    cboBooktype.IsEnabled = pFlag;
                    spnSettle.IsEnabled = pFlag;
                }
                else
                {
                    cboBooktype.IsEnabled = false;
                    spnSettle.IsEnabled = false;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Selects the branch whose code matches by scanning the list in order; when no branch
        /// matches, or the list is null, the selection is left unchanged.
        /// </summary>
        private void BranchSelecion(string Branchcode)
        {
            List<GetBranchMaster> lst = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
            int Index = 0;
            if (lst != null)
            {
                foreach (GetBranchMaster item in lst)
                {
                    if (item.BRANCHCODE == Branchcode)
                    {
                        leBranchMaster.SelectedIndex = Index;
                        break;
                    }
                    Index++;
                }
            }
        }

        /// <summary>
        /// Runs only in ADD. Reads the selected series' last number, correlate flag and branch, and
        /// proposes the next voucher number. Example: LASTSERIESNO 41 gives lnSeries 42 and shows
        /// "42", after which BuildVoucherNo makes the full document number. The branch combo
        /// follows the series unless ContinueEntry is set.
        /// </summary>
        private void SeriesTagSetting()
        {
            if (lcMode == "ADD")
            {
                int lnLastSrlNo = 0;
                string lcExchCode = string.Empty;
                string lcBookCode = string.Empty;
                lnLastSrlNo = Convert.ToInt32((leSeries.SelectedItem as getSeriesmaster).LASTSERIESNO);
                lnCorrelate = (leSeries.SelectedItem as getSeriesmaster).NCORRELATE == "Y" ? 1 : 0;
                lcExchCode = (leSeries.SelectedItem as getSeriesmaster).EXCHCODE;
                lcBookCode = (leSeries.SelectedItem as getSeriesmaster).BANKCODE;
                lcSeriesBrCode = (leSeries.SelectedItem as getSeriesmaster).BRCODE.ToString();
                if (!ContinueEntry) BranchSelecion(lcSeriesBrCode);
                lnSeries = lnLastSrlNo + 1;
                if (!lShowDtls)
                {
                    txtvoucher.Text = lnSeries.ToString();
                }
                BuildVoucherNo();
            }
        }

        /// <summary>
        /// Builds the document number as "JV", then the series code trimmed and padded to five
        /// characters, then the voucher number padded to seven digits. Example: series "GEN" and
        /// number 42 give "JVGEN  0000042", fourteen characters. In view mode the loaded number is
        /// kept, and in ADD both Search and Save are enabled.
        /// </summary>
        private void BuildVoucherNo()
        {
            if (!lShowDtls)
            {
                string lcBilVch = "JV";
                lcBilVch += (leSeries.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim().PadRight(5, ' ');
                lcBilVch += txtvoucher.Text.Trim().PadLeft(7, '0');
                txtDoc.Text = lcBilVch;
            }
            if (lcMode == "ADD") BtnEnableDissable(false, false, false, true, true);
        }

        /// <summary>
        /// Checks the voucher date against the series and the company period and reports through
        /// lcErrorOccured. A "Monthly" series needs the date's month to equal SERIESMONTH, so month
        /// 5 against series month 4 fails. A "Daily" series needs the exact SERIESDATE. "Yearly"
        /// adds no series rule. A series mismatch returns before the period checks.
        /// </summary>
        private void JVDateCheck()
        {
            string lcSeriesType = null;
            DateTime ldVchrDt = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lnVchrMonth = ldVchrDt.Month;
            int lnSERIESMONTH = 0;
            lcSeriesType = (leSeries.SelectedItem as getSeriesmaster).SERIESTYPE;
            lcErrorOccured = false;
            if (lcSeriesType.Trim() != null)
            {
                if (lcSeriesType.Trim() == "Monthly")
                {
                    lnSERIESMONTH = Convert.ToInt32((leSeries.SelectedItem as getSeriesmaster).SERIESMONTH);
                    if (lnVchrMonth != lnSERIESMONTH)
                    {
                        lcErrorOccured = true;
                        MessageHelper.Show("Series not available for the Series Month Selected", "Series Selection", leSeries);
                        return;
                    }
                }
                else if (lcSeriesType.Trim() == "Daily")
                {
                    DateTime? SERIESDATE = (leSeries.SelectedItem as getSeriesmaster).SERIESDATE;
                    if (ldVchrDt != SERIESDATE)
                    {
                        lcErrorOccured = true;
                        MessageHelper.Show("Series not available for the Series Date Selected", "Series Selection", leSeries);
                        return;
                    }
                }
                else if (lcSeriesType.Trim() == "Yearly")
                {

                }
            }
            else lcErrorOccured = true;
            // Day differences against the financial start, the financial end and the lock date.
            // Only the first failing rule shows a message: a date one day before the start gives
            // lDiffStart -1, and a date equal to the lock date gives 0, so only dates after the
            // lock date pass.
            DateTime ldLCCode = DateTime.ParseExact(Helper.year4Dig(dtpVchrDt.DisplayText), "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldDefStartdt = DateTime.ParseExact(CurrentCompany.FinStartdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime ldDefEnddt = DateTime.ParseExact(CurrentCompany.FinEnddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            int lDiffStart = (ldLCCode - ldDefStartdt).Days;
            int lDiffEnd = (ldLCCode - ldDefEnddt).Days;
            int lnLockDateCheck = (ldLCCode - ldLockDate).Days;
            if (lDiffStart < 0)
            {
                lcErrorOccured = true;
                MessageHelper.Show("Voucher Date can not be Less than Setup Date", "Voucher Date", dtpVchrDt);
            }
            else if (lDiffEnd > 0)
            {
                lcErrorOccured = true;
                MessageHelper.Show("Voucher Date can not be Greater than Setup Date", "Voucher Date", dtpVchrDt);
            }
            else if (lnLockDateCheck <= 0)
            {
                lcErrorOccured = true;
                MessageHelper.Show("File has been Locked by System Administrator", "Voucher Date", dtpVchrDt);
            }

        }

        /// <summary>
        /// Returns true when saving must stop. It requires a voucher number above zero and a built
        /// document number, then runs JVDateCheck and passes on its flag.
        /// </summary>
        private bool SaveCheck()
        {
            if (string.IsNullOrWhiteSpace(txtvoucher.Text))
            {
                MessageHelper.Show("Voucher Number cannot left empty", "Message", txtvoucher);
                return true;
            }
            else if (!string.IsNullOrWhiteSpace(txtvoucher.Text) && Convert.ToDouble(txtvoucher.Text) <= 0)
            {
                MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
                return true;
            }
            else if (string.IsNullOrWhiteSpace(txtDoc.Text))
            {
                MessageHelper.Show("Voucher Number does not exist", "Message", txtvoucher);
                return true;
            }
            else
            {
                JVDateCheck();
                if (lcErrorOccured) return true;
                else return false;
            }
        }

        /// <summary>
        /// Returns false to block the save and true once lcString is ready. New rows (empty Temp)
        /// are numbered from 1 in ADD and from EditRowMaxNo+1 in EDIT; with EditRowMaxNo 5, two new
        /// rows get 6 and 7. An empty mode (view) never saves. Pending cell edits are committed and
        /// totals recomputed first, because the balance check reads the totals labels. DEL skips
        /// the header checks, and at least two grid rows are required.
        /// </summary>
        private bool CommandValidate()
        {
            int lnRowCount = 1;
            if (lcMode == "EDIT") lnRowCount = EditRowMaxNo + 1;
            if (string.IsNullOrWhiteSpace(lcMode)) return false;
            lcString = string.Empty;
            grvwAutoCashBank.CommitEditing();
            CalcSummary();
            if (lcMode != "DEL" && SaveCheck()) return false;
            if (loBrowse22.Count <= 1)
            {
                MessageHelper.Show("No Details exist", "Message", grAutoCashBank, colAcCode);
                return false;
            }
            // Both totals must be positive and equal, read back from the labels CalcSummary
            // filled; "1,500.00" on each side passes, while unequal or zero totals go to the else
            // branch below.
            if (!string.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) && Convert.ToDouble(txtPrchs.Content) > 0 && !string.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)) && Convert.ToDouble(txtSale.Content) > 0 && Convert.ToDouble(txtPrchs.Content) == Convert.ToDouble(txtSale.Content))
            {
                // In reversal mode each distinct voucher among the selected rows must balance on
                // its own, not just the grand totals.
                if (OptionName == "brJournalDrC2765")
                {
                    List<CashBankFillGrid> loSelRows = loBrowse22.Where(x => x.NSelect == true).ToList();
                    List<String> voucher =  loSelRows.Select(y => y.VoucherNumber).Distinct().ToList();
                    foreach (var item in voucher)
                    {                        
                        if(loSelRows.Where(y => y.VoucherNumber.Trim() == Convert.ToString(item).Trim()).Sum(x=>x.DrAmount) != 
                            loSelRows.Where(y => y.VoucherNumber.Trim() == Convert.ToString(item).Trim()).Sum(x => x.CrAmount))
                        {
                            MessageHelper.Show("Voucher wise Debit Credit total had not been tally", "Message", grAutoCashBank, colAcCode);
                            return false;
                        }   
                    }  
                }

                // Walks every row; in reversal mode unselected rows are skipped. Rows marked
                // deleted ("A") skip the account name check because they are sent only as
                // deletions.
                for (int i = 0; i <= loBrowse22.Count - 1; i++)
                {
                    if (OptionName == "brJournalDrC2765" && loBrowse22[i].NSelect != true) continue;
                    if (loBrowse22[i].CBGCOLOR != "A" && (string.IsNullOrWhiteSpace(loBrowse22[i].AcCode) || string.IsNullOrWhiteSpace(loBrowse22[i].AcName)))
                    {
                        MessageHelper.Show("Account Code does not exist in the Master", "Message", grAutoCashBank, colAcCode);
                        grvwAutoCashBank.FocusedRowHandle = i;
                        lcErrorOccured = true;
                        return false;
                    }
                    // In EDIT a row with no amount on either side is marked deleted, so it is sent
                    // with the deletion flag instead of being dropped.
                    if (lcMode == "EDIT" && loBrowse22[i].DrAmount == 0 && loBrowse22[i].CrAmount == 0) loBrowse22[i].CBGCOLOR = "A";
                    // Each kept row becomes one record of thirteen '~'-separated fields: account,
                    // debit, credit, side, four narrations, row number, deletion flag Y/N, invoice
                    // number, invoice date as dd/MM/yyyy and the reversal invoice number, ended by
                    // "~|". Example shape: "ACC1~100~0~Dr~Rent~~~~1~N~INV7~<dd/MM/yyyy>~0~|".
                    if (!string.IsNullOrWhiteSpace(loBrowse22[i].AcCode) && !string.IsNullOrWhiteSpace(loBrowse22[i].AcName) && (loBrowse22[i].DrAmount > 0 || loBrowse22[i].CrAmount > 0 || (lcMode == "EDIT" && loBrowse22[i].CBGCOLOR == "A")))
                    {
                        lcString += loBrowse22[i].AcCode + "~";
                        lcString += loBrowse22[i].DrAmount + "~";
                        lcString += loBrowse22[i].CrAmount + "~";
                        lcString += loBrowse22[i].DrCr + "~";
                        lcString += loBrowse22[i].Narration + "~";
                        lcString += loBrowse22[i].Narrat2 + "~";
                        lcString += loBrowse22[i].Narrat3 + "~";
                        lcString += loBrowse22[i].Narrat4 + "~";
                        lcString += string.IsNullOrWhiteSpace(loBrowse22[i].Temp) ? lnRowCount.ToString() : loBrowse22[i].Temp;
                        lcString += "~" + (loBrowse22[i].CBGCOLOR == "A" ? "Y" : "N") + "~" + loBrowse22[i].InvNo + "~" + loBrowse22[i].InvDt.ToString("dd/MM/yyyy") +"~" + lnInvNumber + "~|";
                        if (string.IsNullOrWhiteSpace(loBrowse22[i].Temp)) lnRowCount++;

                    }
                    else
                    {
                        if (loBrowse22[i].DrAmount > 0)
                        {
                            MessageHelper.Show("Debit Amount can not be less than or equal to zero", "Message", grAutoCashBank, colDrAmount);
                            lcErrorOccured = true;
                            return false;
                        }
                        else if (loBrowse22[i].CrAmount > 0)
                        {
                            MessageHelper.Show("Credit Amount can not be less than or equal to zero", "Message", grAutoCashBank, colCrAmount);
                            lcErrorOccured = true;
                            return false;
                        }
                    }
                }
            }
            else
            {
                // Totals missing or unequal: the first message appears when either label holds
                // text, the second when both are blank.
                if (!string.IsNullOrWhiteSpace(Convert.ToString(txtPrchs.Content)) | !string.IsNullOrWhiteSpace(Convert.ToString(txtSale.Content)))
                {
                    MessageHelper.Show("Debit & Credit Totals does not completed in Journal Voucher", "Message", grAutoCashBank, colDrAmount);
                    return false;
                }
                else
                {
                    MessageHelper.Show("Debit & Credit Totals do not tally Journal Voucher Entry", "Message", grAutoCashBank, colDrAmount);
                    return false;
                }
            }
            // Fails when every row was skipped, so an empty payload is never sent.
            if (string.IsNullOrEmpty(lcString))
            {
                MessageHelper.Show("Details does not completed for Saving", "Message", grAutoCashBank, colAcCode);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Sends the voucher to the service. For ADD and EDIT the header is nine '~' fields ended
        /// by "~|": date text, document number, exchange code, settlement number, book type,
        /// branch, special flag Y/N, entry type and product code. The settlement pair defaults to
        /// "0~ " when the special box is unticked. DEL sends only the firm and document number.
        /// Exceptions are written to the error log.
        /// </summary>
        private void CommandSave()
        {
            try
            {
                if (lcMode == "ADD" || lcMode == "EDIT")
                {
                    string tcMssql1Param3 = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE.ToString();
                    string lcSettleReqd = "0~ ";
                    if (checkEdit1.IsChecked == true) lcSettleReqd = (string.IsNullOrWhiteSpace(spnSettle.Text) ? "0" : spnSettle.Text) + "~" + (cboBooktype.SelectedItem is Booktype ? (cboBooktype.SelectedItem as Booktype).BookType : " ");

                    string tcMssql1Param1 = dtpVchrDt.DisplayText + "~" +  // (Voucher Date)
                          txtDoc.Text + "~" + // (Voucher No)
                          (cboExchange.SelectedItem as getExchangemaster).CODE + "~" + // (Exch Code)
                          lcSettleReqd + "~" + // (Book Type)
                          tcMssql1Param3 + "~" +  // (Branch Codet)
                          (checkEdit1.IsChecked == true ? "Y" : "N") + "~" +
                          EntryType + "~" +
                          (cboProduct.SelectedItem as GetProductMaster).NPRODUCTCODE +
                          "~|";

                    // The loading indicator is cleared in the completion handler or in the
                    // attachment-conflict branch below.
                    base.IsLoading = true;

                    JournalParam JParam = new JournalParam();
                    JParam.icfirmnumber = CurrentCompany.Firmnumber;
                    JParam.icfinancialyear = CurrentCompany.FinancialYear;
                    JParam.icjournalmain = tcMssql1Param1;
                    JParam.icjournalvoucher = txtDoc.Text;
                    JParam.icjournaldetail = lcString;
                    JParam.CHSNSACCODE = txtHsnSacCd.Text;
                    JParam.icuseraction = lcMode == "ADD" ? "I" : "U";
                    JParam.icEntryPassed = this.EntryPassed;
                    // Income is 2 in reversal mode, otherwise 1 or 0 from the income box;
                    // OptionType carries the option name only in reversal mode.
                    JParam.Income = OptionName == "brJournalDrC2765" ? 2 : chkIncome.IsChecked == true ? 1 : 0;
                    JParam.OptionType = OptionName == "brJournalDrC2765" ? OptionName : "";
                    // An image and a PDF cannot both be attached: both are cleared, loading is
                    // stopped and the toolbar transaction is cancelled without calling the
                    // service.
                    if (this.imagebox1.ImageName != null && this.pdfViewer.Document != null)
                    {
                        MessageHelper.Show("You should be select either image or pdf", "Mssage", this.imagebox1);
                        this.ImageCtrl = new ImageCtrl();
                        this.imagebox1.ImageName = null;
                        this.pdfViewer.DocumentSource = null;
                        base.IsLoading = false;
                        this.crud.CancelTransaction();
                        return;
                    }
                    // A PDF's DocumentSource text is used as a local file path. When that file
                    // exists it is uploaded through Uploader and also sent in the call, with the
                    // path in bPdf. Without a PDF, any image bytes are sent with the image name.
                    if (pdfViewer.DocumentSource != null)
                    {
                        lcFileName = this.pdfViewer.DocumentSource.ToString();
                        if (File.Exists(lcFileName))
                        {
                            var InBytes = File.ReadAllBytes(lcFileName);
                            UploadVar = new Uploader(lcFileName, InBytes);
                            UploadVar.UploadError += UploadVar_UploadError;
                            UploadVar.FileUploadCompleted += UploadVar_FileUploadCompleted;
                            UploadVar.StartUpload();
                            JParam.bImage = InBytes;
                            JParam.bPdf = lcFileName;
                        }
                    }
                    else
                    {
                        if (imagebox1.ImageByte != null)
                        {
                            JParam.bImage = imagebox1.ImageByte;
                            JParam.bPdf = imagebox1.ImageName;
                        }
                    }

                    // The action is "I" for ADD and "U" for EDIT, and the CRUDString is parsed by
                    // name, ignoring case, as Inserted or Updated; it comes back as UserState for
                    // the success message.
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.JournalProcedureCompleted += new EventHandler<JournalProcedureCompletedEventArgs>(loWebSrv_JournalProcedureCompleted);
                    loWebSrv.JournalProcedureAsync(JParam, (CRUDString)Enum.Parse(typeof(CRUDString), lcMode == "ADD" ? "Inserted" : "Updated", true));
                }
                else if (lcMode == "DEL")
                {
                    if (!string.IsNullOrWhiteSpace(txtDoc.Text))
                    {
                        JournalParam JParam = new JournalParam();
                        JParam.icfirmnumber = CurrentCompany.Firmnumber;
                        JParam.icjournalvoucher = txtDoc.Text;
                        JParam.icuseraction = "D";
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.JournalProcedureCompleted += (src, e) =>
                        {
                            if (DeCompressor.ErrorHandle(e.Error))
                            {
                                ErrorWindow.Result oOption = MessageHelper.Show("Journal Entry Deleted Successfully");
                                if (oOption == ErrorWindow.Result.Ok && !ZoomFlag) crud.AfterSaveButtonSetting((CRUDString)e.UserState);
                                if (ZoomFlag) crud.SetEnable(ButtonType.Save, false);
                                ClearGrid();
                                if (!ZoomFlag)
                                {
                                    CommandDelete();
                                    crud.CancelTransaction();
                                }
                            }
                            else crud.CancelTransaction();
                        };
                        loWebSrv.JournalProcedureAsync(JParam, crud.getCRUDString());
                    }
                    else
                    {
                        MessageHelper.Show("JV Number does not exist", "Message", txtvoucher);
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Compares the upload state by name with "Uploaded" and takes no further action; the
        /// journal save does not wait for the upload.
        /// </summary>
        private void UploadVar_FileUploadCompleted(object sender, DevExpress.Xpf.Controls.UploadItemEventArgs e)
        {
            if (e.ItemInfo.State.ToString() == "Uploaded")
            {

            }
        }

        /// <summary>
        /// Detaches itself so one failed upload shows its error only once, then displays the
        /// uploader's message.
        /// </summary>
        void UploadVar_UploadError(object sender, DevExpress.Xpf.Controls.UploadErrorEventArgs e)
        {
            UploadVar.UploadError -= UploadVar_UploadError;
            MyMessageHelper.ShowError(e.Message);
        }

        /// <summary>
        /// After the user confirms, unlocks the header, resets the grid, enables Add, Edit and
        /// Delete, and leaves account code entry closed until Add or Edit reopens it.
        /// </summary>
        private void ClearClick()
        {
            ErrorWindow.Result oOption = MessageHelper.Show("Would you like to Clear the Journal Entry", "Clear Data", MsgBoxBtnType.YesNo);
            if (oOption == ErrorWindow.Result.Ok)
            {
                this.DisableHead(true);
                ClearGrid();
                BtnEnableDissable(true, true, true, false, false);
                colAcCode.AllowEditing = DefaultBoolean.False;
            }
        }

        /// <summary>
        /// Loads a voucher by document number, mode, invoice number and financial year, doing
        /// nothing when the voucher number box is blank. Mode "View" comes from the zoom load. On a
        /// service error the message is shown, and in View for another year the whole toolbar is
        /// disabled.
        /// </summary>
        private void JVEdit(string Mode = " ")
        {
            if (!string.IsNullOrWhiteSpace(txtvoucher.Text))
            {
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                var lcServerName = string.Empty;

                loWebSrv.getJournalEditCompleted += (src, e) =>
                    {
                        List<CashBankFillGrid> lcGrid = null;
                        if (e.Error != null)
                        {
                            if (Mode == "View")
                            {
                                if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                                {
                                    BtnEnableDissable(false, false, false, false, false);
                                }
                            }
                            MessageHelper.Show(e.Error.Message, "Message", txtvoucher);
                        }
                        else
                            if (DeCompressor.Execute<List<CashBankFillGrid>>(e.Result, out lcGrid, true))
                            {
                                leSeries.IsEnabled = false;
                                txtvoucher.IsEnabled = false;
                                // Reversal mode flips every line: a Cr line of 250 becomes Dr 250
                                // with credit 0, and a Dr line becomes Cr, so saving posts the
                                // opposite entry.
                                if (OptionName == "brJournalDrC2765")
                                {
                                    ContinueEntry = true;
                                    foreach (var item in lcGrid)
                                    {
                                        if (item.DrCr == "Cr")
                                        {
                                            item.DrCr = "Dr";
                                            item.DrAmount = item.CrAmount;
                                            item.CrAmount = 0;
                                        }
                                        else if (item.DrCr == "Dr")
                                        {
                                            item.DrCr = "Cr";
                                            item.CrAmount = item.DrAmount;
                                            item.DrAmount = 0;
                                        }
                                    }
                                }
                                // The server rows replace the collection; an empty result stops
                                // with a message before any header field is touched.
                                loBrowse22 = new ObservableCollection<CashBankFillGrid>(lcGrid);
                                if (loBrowse22 == null || loBrowse22.Count == 0)
                                {
                                    MessageHelper.Show("Details does not exist");
                                    return;
                                }
                                else
                                {
                                    // The last row's Temp is the highest existing row number; with
                                    // "5", new rows in EDIT are numbered from 6.
                                    EditRowMaxNo = Convert.ToInt32(loBrowse22[loBrowse22.Count - 1].Temp);
                                    grAutoCashBank.ItemsSource = loBrowse22;
                                    int lnCount = 0;
                                    string[] lcDetail = null;
                                    // Counts rows whose InCode starts with "In"; more than one
                                    // locks the branch combo.
                                    lnCount = loBrowse22.ToList().Where(x => !string.IsNullOrWhiteSpace(x.InCode) && x.InCode.Substring(0, 2) == "In").Count();
                                    if (lnCount > 1) leBranchMaster.IsEnabled = false;
                                    else leBranchMaster.IsEnabled = true;
                                    // The reply's detail string holds '~' fields: 0 date, 1
                                    // exchange, 2 settlement number, 3 book type group, 4 special
                                    // flag, 5 product code, 6 branch, 7 entry type, 8 and 9
                                    // entry-passed parts, 10 income flag, 11 HSN/SAC code.
                                    lcDetail = e.vJVDetail.Split('~');
                                    dtpVchrDt.EditValue = DateTime.ParseExact(lcDetail[0], "dd/MM/yyyy", new CultureInfo("en-GB"));
                                    var exch = (List<getExchangemaster>)cboExchange.ItemsSource;

                                    for (int db = 0; db < exch.Count; db++)
                                    {
                                        if (lcDetail[1].Trim() == exch[db].CODE)
                                        {
                                            cboExchange.SelectedIndex = db;
                                            break;
                                        }
                                    }
                                    // An attachment is shown by the first row's bpdf extension,
                                    // compared without regard to case. A PDF is written under a
                                    // generated name in the download folder and opened in the
                                    // viewer with the image area hidden; anything else goes to the
                                    // image control with the PDF area hidden.
                                    if (lcGrid != null && lcGrid.Count > 0 && lcGrid[0].bImage != null)
                                    {
                                        if (Path.GetExtension(lcGrid[0].bpdf) == ".pdf" || Path.GetExtension(lcGrid[0].bpdf).ToUpper() == ".PDF")
                                        {
                                            lcFileName = bllBase.getFileName() + ".PDF";
                                            File.WriteAllBytes(bllBase.getDownloadPath() + lcFileName, lcGrid[0].bImage);
                                            this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcFileName);
                                            this.lyImage.Visibility = Visibility.Collapsed;
                                        }
                                        else
                                        {
                                            this.ImageCtrl.bImage = lcGrid[0].bImage;
                                            this.imagebox1.ImageByte = lcGrid[0].bImage;
                                            this.lypdf.Visibility = Visibility.Collapsed;
                                        }
                                    }

                                    // The book type and settlement number are restored only when
                                    // the special flag is "Y".
                                    if (lcDetail[4] == "Y")
                                    {
                                        checkEdit1.IsChecked = true;
                                        var Booktype = (List<Booktype>)cboBooktype.ItemsSource;

                                        for (int bt = 0; bt < Booktype.Count; bt++)
                                        {
                                            if (lcDetail[3] == Booktype[bt].GroupCode)
                                            {
                                                cboBooktype.SelectedIndex = bt;
                                                break;
                                            }
                                        }
                                        spnSettle.Text = lcDetail[2];
                                    }
                                    var Product = (List<GetProductMaster>)cboProduct.ItemsSource;

                                    for (int db = 0; db < Product.Count; db++)
                                    {
                                        if (lcDetail[5].Trim() == Product[db].NPRODUCTCODE.ToString())
                                        {
                                            cboProduct.SelectedIndex = db;
                                            break;
                                        }
                                    }
                                    var Branch = (List<GetBranchMaster>)leBranchMaster.ItemsSource;

                                    for (int db = 0; db < Branch.Count; db++)
                                    {
                                        if (lcDetail[6].Trim() == Branch[db].BRANCHCODE)
                                        {
                                            leBranchMaster.SelectedIndex = db;
                                            break;
                                        }
                                    }
                                    // Header totals are taken straight from the loaded rows,
                                    // before any edit.
                                    txtPrchs.Content = lcGrid.Sum(CashBankFillGrid => CashBankFillGrid.DrAmount).ToString("n2");
                                    txtSale.Content = lcGrid.Sum(CashBankFillGrid => CashBankFillGrid.CrAmount).ToString("n2");
                                    chkIncome.IsChecked = false;
                                    if (!string.IsNullOrWhiteSpace(lcDetail[10]) && lcDetail[10] == "1") chkIncome.IsChecked = true;

                                    // View mode shows the attachment again on a new ImageCtrl and,
                                    // for another financial year, disables every toolbar button.
                                    if (Mode == "View")
                                    {
                                        if (lcGrid != null && lcGrid.Count > 0 && lcGrid[0].bImage != null)
                                        {
                                            if (Path.GetExtension(lcGrid[0].bpdf) == ".pdf" || Path.GetExtension(lcGrid[0].bpdf).ToUpper() == ".PDF")
                                            {
                                                lcFileName = bllBase.getFileName() + ".pdf";
                                                File.WriteAllBytes(bllBase.getDownloadPath() + lcFileName, lcGrid[0].bImage);
                                                this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcFileName);
                                                this.lyImage.Visibility = Visibility.Collapsed;
                                            }
                                            else
                                            {
                                                this.ImageCtrl = new ImageCtrl();
                                                this.ImageCtrl.bImage = lcGrid[0].bImage;
                                                this.imagebox1.ImageByte = lcGrid[0].bImage;
                                                this.lypdf.Visibility = Visibility.Collapsed;
                                            }
                                        }
                                        if (!string.IsNullOrEmpty(lcFinyear) && lcFinyear != CurrentCompany.FinancialYear)
                                        {
                                            BtnEnableDissable(false, false, false, false, false);
                                        }
                                    }

                                    // Edit mode allows only narrations to change, and adding rows
                                    // through the account column; amounts and invoice fields stay
                                    // locked. Entry type, the entry-passed pair (joined with '~')
                                    // and the HSN/SAC code are kept for the save.
                                    if (lcMode == "EDIT")
                                    {
                                        BtnEnableDissable(false, false, false, true, true);
                                        AllowEditGrid();
                                        colDrAmount.AllowEditing = colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.False;
                                        colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.True;
                                        if (!string.IsNullOrWhiteSpace(lcDetail[7])) EntryType = Convert.ToInt16(lcDetail[7]);
                                        if (!string.IsNullOrWhiteSpace(lcDetail[8])) EntryPassed = lcDetail[8] + '~' + lcDetail[9];
                                        txtHsnSacCd.Text = lcDetail[11];
                                        ImageCtrl = new ImageCtrl();
                                        if (lcGrid != null && lcGrid.Count > 0 && lcGrid[0].bImage != null)
                                        {
                                            if (Path.GetExtension(lcGrid[0].bpdf) == ".pdf" || Path.GetExtension(lcGrid[0].bpdf).ToUpper() == ".PDF")
                                            {
                                                lcFileName = bllBase.getFileName() + ".PDF";
                                                File.WriteAllBytes(bllBase.getDownloadPath() + lcFileName, lcGrid[0].bImage);
                                                this.pdfViewer.DocumentSource = new Uri(bllBase.getDownloadPath() + lcFileName);
                                                this.lyImage.Visibility = Visibility.Collapsed;
                                            }
                                            else
                                            {
                                                this.ImageCtrl.bImage = lcGrid[0].bImage;
                                                this.imagebox1.ImageByte = lcGrid[0].bImage;
                                                this.lypdf.Visibility = Visibility.Collapsed;
                                            }
                                        }

                                    }
                                    // Delete and reversal loads lock every column and enable only
                                    // Save; the reversal block below reopens what it needs.
                                    if (lcMode == "DEL" || OptionName == "brJournalDrC2765")
                                    {
                                        BtnEnableDissable(false, false, false, false, true);
                                        colAcCode.AllowEditing = colAcName.AllowEditing = colDrCr.AllowEditing = colDrAmount.AllowEditing = colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.False;
                                    }

                                    // Reversal: the invoice number is kept for every detail
                                    // record, the header switches from invoice number to series,
                                    // and lcMode becomes ADD so the save inserts a new voucher
                                    // numbered by SeriesTagSetting. Narration, amount and invoice
                                    // columns and the date are reopened.
                                    if (OptionName == "brJournalDrC2765")
                                    {
                                        lnInvNumber = Convert.ToInt64(txtInvNo.Text);
                                        layInvNo.Visibility = Visibility.Collapsed;
                                        layJvSer.Visibility = Visibility.Visible;
                                        lcMode = "ADD";
                                        DisableHead(true);
                                        if (leSeries.SelectedIndex == -1) leSeries.SelectedIndex = 0;
                                        leSeries.Focus();
                                        SeriesTagSetting();
                                        colNarration.AllowFocus = true;
                                        colNarration.ReadOnly = colNarrat2.ReadOnly = colNarrat3.ReadOnly = colNarrat4.ReadOnly = false;
                                        colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.True;
                                        colDrAmount.AllowEditing = colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                                        colCrAmount.AllowFocus = colCrAmount.TabStop = colDrAmount.AllowFocus = colDrAmount.TabStop = true;
                                        dtpVchrDt.IsEnabled = true;
                                        dtpVchrDt.IsReadOnly = false;
                                    }
                                }
                            }

                    };
                // An empty mode becomes "View" here, which is how the zoom load ends up in view
                // mode.
                if (Mode == "View" && string.IsNullOrWhiteSpace(lcMode)) lcMode = Mode;
                loWebSrv.getJournalEditAsync(txtDoc.Text, lcMode, txtInvNo.Text, !string.IsNullOrEmpty(lcFinyear) ? lcFinyear : CurrentCompany.FinancialYear,lcServerName);
            }
        }

        /// <summary>
        /// Fetches balances for one account. The reply's first list fills the exchange-wise grid
        /// and the second the firm-wise grid, the latter sorted by the Str2 column.
        /// </summary>
        private void GetPersonalDetail(string p_ClientCode, int p_Pos)
        {
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            loWebSrv.PersonalbalanceCompleted += (src, e) =>
                {
                    List<ListContainer> loPersonalV;
                    if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out loPersonalV,true))
                    {
                        grIndExchBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loPersonalV[0].ListItem);
                        grIndFirmBal.SortBy("Str2");
                        grIndFirmBal.ItemsSource = DeCompressor.Execute<List<PersonalBalGrid>>(loPersonalV[1].ListItem);
                    }
                };
            loWebSrv.PersonalbalanceAsync(p_ClientCode, p_Pos, null);
        }

        /// <summary>
        /// Both balance grids bind the same fields (Str1, Str2, Dbl1, Dbl2) and show amounts with
        /// two decimals; only the second header and the widths differ.
        /// </summary>
        private void PersonalBalGridColumnGenerator()
        {
            string tcMssql1Param2 = "Account Code|Exchange|Final Bal.|Clear Bal.";
            string lcColName = "Str1|Str2|Dbl1|Dbl2";
            string lcVisible = "Y|Y|Y|Y";
            string lcCol = "100|80|105|105|";
            string lcAllign = "C|C|N2|N2";
            string lcTotals = "N|N|N|N|";
            string lcCollapse = "N|N|N|N|";
            SearchBox loSearch = new SearchBox();
            grIndExchBal.Columns.Clear();
            loSearch.Generate(tcMssql1Param2, lcColName, lcVisible, lcCol, lcAllign, lcTotals, grIndExchBal, lcCollapse);
            grIndFirmBal.Columns.Clear();
            tcMssql1Param2 = "Account Code|Firm Number|Final Bal.|Clear Bal.";
            lcCol = "100|100|110|110|";
            loSearch.Generate(tcMssql1Param2, lcColName, lcVisible, lcCol, lcAllign, lcTotals, grIndFirmBal, lcCollapse);
        }

        /// <summary>
        /// Sets the five main toolbar buttons in the order Add, Edit, Delete, Search, Save; Print
        /// stays enabled whatever is passed.
        /// </summary>
        private void BtnEnableDissable(bool Add, bool Edit, bool Delete, bool Search, bool Save)
        {
            crud.SetEnable(ButtonType.Add, Add);
            crud.SetEnable(ButtonType.Edit, Edit);
            crud.SetEnable(ButtonType.Delete, Delete);
            crud.SetEnable(ButtonType.Search, Search);
            crud.SetEnable(ButtonType.Save, Save);
            crud.SetEnable(ButtonType.Print, true);
        }

        #region Navigation

        /// <summary>
        /// Visits every element under layoutItems with ElementHandler and collects the borders
        /// below it into a local list.
        /// </summary>
        private void FindControls()
        {
            DevExpress.Xpf.Core.Native.LayoutHelper.ForEachElement(layoutItems, ElementHandler);

            List<Border> loBorderControl = ControlFinder.FindAllChildren<Border>(layoutItems);
        }

        private void ElementHandler(FrameworkElement e)
        {
            if (e.GetType() == typeof(TextEdit))
            {
            }
            else if (e.GetType() == typeof(ComboBoxEdit))
            {
            }
        }

        /// <summary>
        /// Opens the next narration column for editing only when the current one has text; an empty
        /// line makes the next one unfocusable and read-only, so Tab passes it.
        /// </summary>
        private void setFocusValue(GridColumn Sourcegc, GridColumn gc)
        {
            if (Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, Sourcegc)).Trim() != string.Empty) gc.AllowEditing = DefaultBoolean.True;
            else
            {
                gc.AllowFocus = false;
                gc.AllowEditing = DefaultBoolean.False;
            }
        }


        #endregion Navigation

        /// <summary>
        /// Fills the Dr/Cr lookup with two items whose display and value are both the side text.
        /// </summary>
        private void FillComboBox()
        {
            List<CashBankFillGrid> ssss = new List<CashBankFillGrid>();
            ssss.Add(new CashBankFillGrid { DrCr = "Dr" });
            ssss.Add(new CashBankFillGrid { DrCr = "Cr" });

            ComboBoxEditSettings comboBox = new ComboBoxEditSettings();

            comboBox.DisplayMember = "DrCr";
            comboBox.ValueMember = "DrCr";
            comboBox.ItemsSource = ssss;
            comboBox.AutoComplete = true;
            comboBox.ImmediatePopup = true;
            comboBox.IsTextEditable = true;
            leDrCr.ItemsSource = ssss;


        }

        #region Event Process

        /// <summary>
        /// Save reply. The handler detaches itself first so the next save, which uses a new client,
        /// does not fire it twice. On success the invoice number is reset, VouIncFirst restored and
        /// the special controls follow the server flag. The local lcString holds the message text,
        /// not the detail payload field.
        /// </summary>
        private void loWebSrv_JournalProcedureCompleted(object sender, JournalProcedureCompletedEventArgs e)
        {
            loWebSrv.JournalProcedureCompleted -= new EventHandler<JournalProcedureCompletedEventArgs>(loWebSrv_JournalProcedureCompleted);
            base.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error))
            {
                lnInvNumber = 0;
                this.VouIncFirst = true;
                this.checkEdit1.IsEnabled = this.cboBooktype.IsEnabled = this.spnSettle.IsEnabled = this.AllowSPLJv;
                var MVar = e.UserState;
                string lcString = MVar.ToString();
                ImageCtrl = new ImageCtrl();

                // For inserts the message shows the returned number from its fourth character on.
                if (lcMode == "ADD") lcString = "Voucher No : " + e.Result.Substring(3) + " Inserted";
                ErrorWindow.Result oOption = MessageHelper.Show("Journal Entry " + lcString + " Successfully");
                if (string.IsNullOrWhiteSpace(FirstSavedVoucher)) FirstSavedVoucher = txtDoc.Text;
                LastSavedVoucher = txtDoc.Text;
                // After the message is acknowledged the screen is reset for another entry in the
                // same mode, and the series list is reloaded so LASTSERIESNO includes the voucher
                // just saved.
                if (oOption == ErrorWindow.Result.Ok)
                {
                    crud.AfterSaveButtonSetting((CRUDString)MVar);
                    this.DisableHead(true);
                    ClearGrid();
                    txtDoc.Text = string.Empty;
                    AllowEditGrid();
                    if (lcMode == "EDIT")
                    {
                        txtvoucher.Text = string.Empty;
                    }
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    base.IsLoading = true;
                    loWebSrv.CashBankPayDetailsCompleted += (src1, e1) =>
                        {
                            base.IsLoading = false;
                            if (DeCompressor.ErrorHandle(e1.Error) && DeCompressor.Execute<List<getSeriesmaster>>(e1.Result, out mSeriesmasterSC, true))
                            {
                                ContinueEntry = true;
                                // Clearing the ItemsSource, selecting index 0 and then the
                                // previous index makes SelectedIndexChanged fire, so
                                // SeriesTagSetting proposes the new next number even when the same
                                // series is selected again. ContinueEntry keeps the branch choice.
                                var selIndex = leSeries.SelectedIndex;
                                leSeries.ItemsSource = null;
                                leSeries.ItemsSource = mSeriesmasterSC;
                                leSeries.SelectedIndex = 0;
                                leSeries.SelectedIndex = selIndex;
                                // When the application's lcLicVal equals "SRS-000001", focus
                                // returns to the series; otherwise it goes to the first row's
                                // account code.
                                if (((App)Application.Current).lcLicVal == "SRS-000001")
                                {
                                    App.Current.Dispatcher.BeginInvoke(new Action(() =>
                                    {
                                        leSeries.Focus();
                                    }));
                                }
                                else
                                {
                                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                                    grAutoCashBank.View.Focus();
                                    grAutoCashBank.View.FocusedRowHandle = 0;
                                }
                            }
                        };

                    string tcMssql1Param2 = "JVSeries";
                    loWebSrv.CashBankPayDetailsAsync(tcMssql1Param2, lcMode, null);
                    // In reversal mode the screen returns to invoice number entry with only Save
                    // enabled.
                    if (OptionName == "brJournalDrC2765")
                    {
                        txtInvNo.Text = "";
                        this.layInvNo.Visibility = Visibility.Visible;
                        this.layJvSer.Visibility = Visibility.Collapsed;
                        this.crud.CancelTransaction();
                        BtnEnableDissable(false, false, false, false, true);
                    }
                }
            }
            else crud.CancelTransaction();
        }

        /// <summary>
        /// Master data reply. It is ignored while the control is closing, and the handler detaches
        /// itself first. Without vCBDetail the lock date is missing and setup stops. The data lists
        /// arrive in a fixed order: 0 series, 1 exchanges, 2 branches, 3 products, 4 book types, 5
        /// states.
        /// </summary>
        private void loWebSrv_CashBankPayDetailsCompleted(object sender, CashBankPayDetailsCompletedEventArgs e)
        {

            if (isClosing)
                return;

            loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
            try
            {
                base.IsLoading = false;

                List<ListContainer> Master = null;
                if (DeCompressor.ErrorHandle(e.Error) && string.IsNullOrWhiteSpace(e.vCBDetail))
                {
                    MessageHelper.Show("Lock details does not exist in Database Please contract your System Administrator");
                    return;
                }
                else if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out Master, true))
                {
                    checkEdit1.IsEnabled = AllowSPLJv = e.AllowSplJv;
                    leSeries.ItemsSource = DeCompressor.Execute<List<getSeriesmaster>>(Master[0].ListItem);
                    // In zoom view the voucher's series is matched by its code, for example "GEN"
                    // from "JVGEN  0000042"; with no break, the last match wins.
                    if (lShowDtls)
                    {
                        List<getSeriesmaster> SeriesMaster = (List<getSeriesmaster>)leSeries.ItemsSource;

                        for (int l = 0; l <= SeriesMaster.Count() - 1; l++)
                        {
                            if (SeriesMaster[l].SERIESCODE.ToString().Trim() == lcVoucherNo.Substring(2, 5).Trim())
                            {
                                leSeries.SelectedIndex = l;
                            }
                        }
                    }
                    else
                    {
                        leSeries.SelectedIndex = 0;
                    }
                    _Booktype = DeCompressor.Execute<List<Booktype>>(Master[4].ListItem);
                    cboBooktype.ItemsSource = _Booktype;
                    cboBooktype.IsEnabled = false;
                    cboExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(Master[1].ListItem);
                    // The exchange flagged with NPREFERENCE "1" is preselected; without one the
                    // selection is null.
                    cboExchange.SelectedItem = ((List<getExchangemaster>)(cboExchange.ItemsSource)).Where(x => x.NPREFERENCE == "1").FirstOrDefault();
                    spnSettle.IsEnabled = false;
                    cboStateLookup.ItemsSource = DeCompressor.Execute<List<StateSC>>(Master[5].ListItem);
                    leBranchMaster.ItemsSource = DeCompressor.Execute<List<GetBranchMaster>>(Master[2].ListItem);
                    leBranchMaster.SelectedIndex = 0;
                    // The first branch is chosen unless the server names a default branch found in
                    // the list.
                    if (!string.IsNullOrWhiteSpace(e.DefBranch))
                    {
                        var gd = (List<GetBranchMaster>)leBranchMaster.ItemsSource;
                        var groupIndex = gd.IndexOf(gd.Where(x => x.BRANCHCODE.Trim() == e.DefBranch.Trim()).FirstOrDefault());
                        if (groupIndex >= 0) leBranchMaster.SelectedIndex = groupIndex;
                    }
                    listProduct = DeCompressor.Execute<List<GetProductMaster>>(Master[3].ListItem);
                    cboProduct.ItemsSource = listProduct;
                    // The product with code 0 is preselected; if several match, the last one wins.
                    if (listProduct.Count > 0)
                    {
                        var dsf = (List<GetProductMaster>)cboProduct.ItemsSource;
                        for (int ds = 0; ds <= listProduct.Count - 1; ds++)
                        {
                            if (dsf[ds].NPRODUCTCODE.ToString() == "0")
                            {
                                cboProduct.SelectedIndex = ds;
                            }
                        }
                    }
                    // vCBDetail is '|'-separated: field 0 is the lock date, and field 1 holds the
                    // add, edit and delete rights as three '~'-separated booleans. Rights are read
                    // only when that field contains '~' after its first character and at least one
                    // series exists; otherwise they stay false.
                    string[] lcMaster = e.vCBDetail.Split('|');
                    ldLockDate = DateTime.ParseExact(lcMaster[0], "dd/MM/yyyy", new CultureInfo("en-GB"));
                    if (!string.IsNullOrWhiteSpace(lcMaster[1]) && lcMaster[1].IndexOf("~") > 0 && ((List<getSeriesmaster>)leSeries.ItemsSource).Count > 0)
                    {
                        string[] lcUseraction = lcMaster[1].Split('~');
                        Add = Convert.ToBoolean(lcUseraction[0]);
                        Edit = Convert.ToBoolean(lcUseraction[1]);
                        Delete = Convert.ToBoolean(lcUseraction[2]);
                    }

                    // A zoom view loads its voucher now that the combos it needs are filled. With
                    // no rights a new entry shows a warning, while a view only loses Save;
                    // reversal mode always ends with only Save enabled.
                    if (lShowDtls) { checkEdit1.IsEnabled = false; JVEdit("View"); }
                    BtnEnableDissable(Add, Edit, Delete, false, false);
                    if (!Add && !Edit && !Delete)
                    {
                        if (!lShowDtls) MessageHelper.Show("User don't have rights to access this option");
                        else crud.SetEnable(ButtonType.Save, false);
                    }
                    else
                    {
                        crud.SetEnable(ButtonType.Save, true);
                    }
                    if (OptionName == "brJournalDrC2765") BtnEnableDissable(false, false, false, false, true);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Account validation reply. A code in the first two characters of p_msg other than "99"
        /// means rejection: the focused row's name and amounts are cleared, the side and amount
        /// columns locked, and the text from p_msg's fourth character shown.
        /// </summary>
        private void loWebSrv_fnVoucherClientValidateCompleted(object sender, fnVoucherClientValidateCompletedEventArgs e)
        {
            loWebSrv.fnVoucherClientValidateCompleted -= new EventHandler<fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
            try
            {
                base.IsLoading = false;
                CellValChanged = false;
                if (DeCompressor.ErrorHandle(e.Error) && (e.p_msg.Substring(0, 2)) != "99")
                {
                    // This is for Error Handling                
                    if (grAutoCashBank.View.FocusedRowHandle >= 0)
                    {
                        loBrowse22[grAutoCashBank.View.FocusedRowHandle].AcName = string.Empty;
                        loBrowse22[grAutoCashBank.View.FocusedRowHandle].DrAmount = 0;
                        loBrowse22[grAutoCashBank.View.FocusedRowHandle].CrAmount = 0;
                    }
                    colDrCr.AllowFocus = false;
                    grAutoCashBank.CurrentColumn = colAcCode;
                    if (grAutoCashBank.View.FocusedRowHandle >= 0) grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, "AcName", "");
                    colDrCr.AllowEditing = DefaultBoolean.False;
                    colDrAmount.AllowEditing = colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.False;
                    lcErrorOccured = true;
                    base.IsLoading = false;
                    MessageHelper.Show(e.p_msg.Substring(3), "Message Box", grAutoCashBank, colAcCode);
                    return;
                }
                else
                    if (DeCompressor.ErrorHandle(e.Error) && e.Result != null && !string.IsNullOrWhiteSpace(e.Result) && e.Result.IndexOf("|") > 0)
                    {
                        checkEdit1.IsEnabled = false;
                        cboBooktype.IsEnabled = false;
                        spnSettle.IsEnabled = false;
                        if (e.lcCode != null && !string.IsNullOrWhiteSpace(e.lcCode) && e.lcCode.Substring(0, 2) == "In")
                            leBranchMaster.IsEnabled = false;
                        var p_Edit = new TextEditSettings();
                        string[] lcOutputSearch = e.Result.Split('|');
                        int lcRowId = Convert.ToInt16(lcOutputSearch[0]);
                        if (lcRowId < 0) return;
                        // Without GST the user may pick the side; with GST, validating row 0
                        // stores the GST ledger list for the tax rows.
                        if (chkGST.IsChecked == false)
                        {
                            colDrCr.AllowFocus = true;
                            colDrCr.AllowEditing = DefaultBoolean.True;
                        }
                        else if(chkGST.IsChecked == true && lcRowId == 0)
                        {
                            lcGSTDet = e.GSTDet;
                        }

                        colDrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                        colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.False;
                        colNarration.AllowEditing = colNarrat2.AllowEditing = colNarrat3.AllowEditing = colNarrat4.AllowEditing = DefaultBoolean.True;
                        string lcAcname = lcOutputSearch[1];
                        loBrowse22[lcRowId].AcName = lcAcname;
                        loBrowse22[lcRowId].VoucherDate = dtpVchrDt.DateTime;
                        loBrowse22[lcRowId].VoucherNumber = txtDoc.Text;
                        // With GST and exactly two rows, the second row's credit mirrors the first
                        // row's debit.
                        if (chkGST.IsChecked == true && lcRowId == 1 && loBrowse22.Count == 2)
                        {
                            loBrowse22[1].CrAmount = loBrowse22[0].DrAmount;
                        }

                        // Auto JV
                        if (!string.IsNullOrWhiteSpace(lcOutputSearch[4]) && Convert.ToInt64(lcOutputSearch[4]) > 0)
                        {
                            txtvoucher.Text = lcOutputSearch[4];
                            txtVoucherLostFocus();
                        }
                        
                        string lcIncExp = lcOutputSearch[5];
                        grAutoCashBank.View.CommitEditing();
                        grAutoCashBank.RefreshData();
                        lcErrorOccured = false;
                        this.VouIncFirst = false;
                        base.IsLoading = false;
                        if (chkBal.IsChecked == true)
                            GetPersonalDetail(((object)grAutoCashBank.GetCellValue(lcRowId, "AcCode")).ToString(), lcRowId);
                        grAutoCashBank.CurrentColumn = colDrCr;
                        grvwAutoCashBank.ShowEditor();
                        // Tax rows start at index 2, one per "code~rate" entry. Exclusive GST: tax
                        // is base times rate over 100, and row 0's debit becomes the sum of all
                        // credits, so base 1000 with rates 9 and 9 gives 90, 90 and a debit of
                        // 1180. Inclusive GST: tax is base times rate over 100 plus the total
                        // rate, rounded to two places, so 1180 gives 90 each and row 1's credit
                        // becomes 1180 - 180 = 1000. Unnamed tax rows are validated in turn.
                        if(chkGST.IsChecked == true && !string.IsNullOrWhiteSpace(lcGSTDet) && lcRowId >= 1)
                        {
                            var ssss = lcGSTDet.Split(',');
                            double lnTotRate = ssss.Sum(s => Convert.ToDouble(s.Split('~')[1]));
                            double sum = 0;
                            for(int i =0 ; i<ssss.Count();i++)
                            {
                                var rowCount = i + 2;
                                if (loBrowse22.Count <= rowCount) CreateRow();
                                var dd = ssss[i].Split('~');
                                loBrowse22[rowCount].AcCode = dd[0];
                                loBrowse22[rowCount].DrCr = "Cr";
                                if (chkInclGST.IsChecked == false) loBrowse22[rowCount].CrAmount = lnGSTDrAmt * (Convert.ToDouble(dd[1]) * 0.01);
                                else loBrowse22[rowCount].CrAmount = Math.Round(lnGSTDrAmt * Convert.ToDouble(dd[1]) / (100 + lnTotRate),2);                                
                                sum += loBrowse22[rowCount].CrAmount;

                                if (chkInclGST.IsChecked == false) loBrowse22[0].DrAmount = loBrowse22.Sum(x => x.CrAmount);
                                
                                CalcSummary();
                                if (string.IsNullOrWhiteSpace(loBrowse22[rowCount].AcName)) CallfnVoucherClient(rowCount, loBrowse22[rowCount].AcCode);
                            }
                            if (sum > 0 && (chkInclGST.IsChecked == true))
                            {
                                loBrowse22[1].CrAmount = loBrowse22[0].DrAmount - sum;
                                CalcSummary();
                            }
                        }
                    }
            }
            catch (Exception ex)
            {
                base.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Outside zoom view the Delete key removes the focused row after confirmation.
        /// </summary>
        private void grvwAutoCashBank_KeyDown(object sender, KeyEventArgs e)
        {
            if (!ZoomFlag && e.Key == Key.Delete)
            {
                DeleteRow();
            }
            bool lcCtrl = false, lcSft = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                lcSft = true;
            }
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control))
            {
                lcCtrl = true;
            }
        }

        /// <summary>
        /// Opens the narration picker on a new instance with the loaded templates, only while an
        /// amount column is editable or in reversal mode.
        /// </summary>
        private void ButtonInfo_Click(object sender, RoutedEventArgs e)
        {
            if (colCrAmount.AllowEditing == DefaultBoolean.True || colDrAmount.AllowEditing == DefaultBoolean.True || OptionName == "brJournalDrC2765")
            {
                _NarrationMaster = new NarrationMaster();
                this._NarrationMaster.GridDoubleClickHandler += new NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
                _NarrationMaster.ItemsSource = NarrationSC;
                _NarrationMaster.Open();
            }
        }

        /// <summary>
        /// Removes the column chooser from the column header menu; other menus are left unchanged.
        /// </summary>
        private void grvwAutoCashBank_ShowGridMenu(object sender, GridMenuEventArgs e)
        {
            if (e.MenuType != GridMenuType.Column) return;
            e.Customizations.Add(new RemoveBarItemAndLinkAction() { ItemName = DefaultColumnMenuItemNamesBase.ColumnChooser });

        }

        /// <summary>
        /// Letter buttons build the account search filter. A null sender re-runs the saved filter,
        /// and "Refresh" and "Confirm" are ignored. "All" adds no letter condition, "0-9" keeps
        /// accounts whose first character lies outside ASCII 65–90 (A–Z), and any other letter
        /// keeps accounts starting with it. Bank and cash accounts are always excluded.
        /// </summary>
        private void gcUds_RadioButtonChecked(object sender, EventArgs e)
        {
            if (sender != null)
            {
                string content = ((ContentControl)sender).Content.ToString();
                if (content != "Refresh" & content != "Confirm")
                {
                    if (content == "All") tcSubString = string.Empty; else if (content == "0-9") tcSubString = "And (ascii(substr(fibsacct, 1,1)) < 65 or ascii(substr(fibsacct, 1,1)) > 90)"; else tcSubString = "And Ldfibs.Fibsacct like '" + content + "%' ";
                    tcSubString += " and Fibstype != 'Bank Accounts' and Fibstype != 'CASH' ";
                    SearchClick(tcSubString);
                }
            }
            else SearchClick(tcSubString);
        }
        /// <summary>
        /// Copies the focused search result's account code into the focused journal row, which
        /// raises CellValueChanged and so validates it.
        /// </summary>
        private void btnSrchCnfm_Click(object sender, RoutedEventArgs e)
        {
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], gcUds.GridControl.GetCellValue(gcUds.GridControl.View.FocusedRowHandle, gcUds.Columns["AccountCode"]));
        }

        /// <summary>
        /// Writes the chosen template's four narration lines into the focused row, both in the
        /// model and in the grid cells so the display updates at once.
        /// </summary>
        private void _NarrationMaster_GridDoubleClickHandler(int SelectedRecordNo)
        {
            grAutoCashBank.View.CommitEditing();
            string lcNarration = loBrowse22[grAutoCashBank.View.FocusedRowHandle].Narration = ((object)_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION1")).ToString();
            string lcNarration1 = loBrowse22[grAutoCashBank.View.FocusedRowHandle].Narrat2 = ((object)_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION2")).ToString();
            string lcNarration2 = loBrowse22[grAutoCashBank.View.FocusedRowHandle].Narrat3 = ((object)_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION3")).ToString();
            string lcNarration3 = loBrowse22[grAutoCashBank.View.FocusedRowHandle].Narrat4 = ((object)_NarrationMaster.GridControl.GetCellValue(SelectedRecordNo, "NARRATION4")).ToString();
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narration"], lcNarration);
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat2"], lcNarration1);
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat3"], lcNarration2);
            grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["Narrat4"], lcNarration3);
        }

        /// <summary>
        /// Restricts book types to those of the selected exchange, from the full list kept in
        /// _Booktype, and selects the first.
        /// </summary>
        private void cboExchange_SelectedIndexChangedHandler(object SelectedRecordNo)
        {
            if ((cboExchange.SelectedItem) != null)
            {
                var ListBooktype = cboBooktype.ItemsSource as List<Booktype>;
                ListBooktype = _Booktype.Where(obj => obj.Code == (cboExchange.SelectedItem as getExchangemaster).CODE).ToList();
                cboBooktype.ItemsSource = ListBooktype;
                cboBooktype.SelectedIndex = 0;
            }
        }

        private void checkEdit1_Checked(object sender, RoutedEventArgs e)
        {
            cboBooktype.IsEnabled = true;
            spnSettle.IsEnabled = true;
        }

        private void checkEdit1_Unchecked(object sender, RoutedEventArgs e)
        {
            cboBooktype.IsEnabled = false;
            spnSettle.IsEnabled = false;
        }

        /// <summary>
        /// Rejects a blank or non-positive number. In ADD it only rebuilds the document number; in
        /// EDIT and DEL it also loads that voucher.
        /// </summary>
        private void txtVoucherLostFocus()
        {
            if (string.IsNullOrWhiteSpace(txtvoucher.Text) || Convert.ToDouble(txtvoucher.Text) <= 0)
            {
                MessageHelper.Show("Voucher Number should be Greater than Zero", "Message", txtvoucher);
            }
            else if (lcMode == "ADD") BuildVoucherNo();
            else if (lcMode == "EDIT" | lcMode == "DEL")
            {
                BuildVoucherNo();
                JVEdit();
            }
        }

        /// <summary>
        /// In reversal mode, committing an invoice number switches to EDIT and loads the voucher
        /// linked to it.
        /// </summary>
        private void txtInvNo_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorCommit 
                && !string.IsNullOrWhiteSpace(this.txtInvNo.Text) )
            {
                lcMode = "EDIT";
                JVEdit();
            }
        }

        private void txtvoucher_LostFocus(object sender, ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorCommit)
            {
                txtVoucherLostFocus();
            }
        }

        private void leSeries_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            SeriesTagSetting();
        }

        /// <summary>
        /// On commit the date must fall within the company's financial start and end; a date inside
        /// that range with valid display text then goes through the series and lock checks in
        /// JVDateCheck.
        /// </summary>
        private void dtpVchrDt_LostFocus(object sender, ValidationEventArgs e)
        {
            if (dtpVchrDt != null && e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditorCommit)
            {
                DateTime lcVchrDate = DateTime.ParseExact(Convert.ToString(dtpVchrDt.DateTime).Substring(0, 10), "dd/MM/yyyy", new CultureInfo("en-GB"));
                if (lcVchrDate < Convert.ToDateTime(CurrentCompany.FinStartdate) || lcVchrDate > Convert.ToDateTime(CurrentCompany.FinEnddate))
                {
                    MessageHelper.Show("JV Date should fall between the Dates Specified in Setup Parameter", "Transaction Date Problem", dtpVchrDt);
                }
                else if(!string.IsNullOrWhiteSpace(dtpVchrDt.DisplayText) && TalteTra.CommonMethod.IsDate(dtpVchrDt.DisplayText)) JVDateCheck();
                else MessageHelper.Show("Please Enter the valid Date", "Message", dtpVchrDt);
            }
        }

        /// <summary>
        /// Puts the chosen account code into the focused row, which triggers its validation, hides
        /// the search window and sets lSearch so the close handler refocuses the grid.
        /// </summary>
        void gcUds_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    Search Msearch = gcUds.GridControl.SelectedItem as Search;
                    if (Msearch != null)
                    {
                        completedWork = false;
                        grAutoCashBank.SetCellValue(grAutoCashBank.View.FocusedRowHandle, grAutoCashBank.Columns["AcCode"], Msearch.AccountCode);
                        gcUds.Hide();
                        lSearch = true;
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Same filtering as the handler above; this is the one attached in PageEvent.
        /// </summary>
        private void cbcExchange_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if ((cboExchange.SelectedItem) != null)
            {
                var ListBooktype = cboBooktype.ItemsSource as List<Booktype>;
                ListBooktype = _Booktype.Where(obj => obj.Code == (cboExchange.SelectedItem as getExchangemaster).CODE).ToList();
                cboBooktype.ItemsSource = ListBooktype;
                cboBooktype.SelectedIndex = 0;
            }
        }

        #endregion

        /// <summary>
        /// True for Tab on the last visible column of the last row, or Enter on the last row within
        /// the last four visible columns.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            return (e.Key == Key.Tab && view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1) ||
                (e.Key == Key.Return && view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 4);
        }

        /// <summary>
        /// Adds a row after checking the focused one: it needs an account code and a non-zero
        /// amount on its chosen side. Nothing happens in DEL. The new row is Dr with zero amounts
        /// and copies the focused row's narrations so text carries forward. RowCount equals its
        /// index. With GST the second row is forced to Cr. Focus then moves to the new row's
        /// account code.
        /// </summary>
        private void CreateRow()
        {
            string lcAcCode = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode");
            string lcAcName = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcName");
            string lcDrCr = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "DrCr");
            double lcDrAmount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "DrAmount");
            double lcCrAmount = (double)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "CrAmount");
            string lcNarration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration");
            if (lcMode == "DEL") return;
            if (string.IsNullOrWhiteSpace(lcAcCode))
            {
                MessageHelper.Show("Account Code Cannot be Empty", "Message", grAutoCashBank, colAcCode);
            }
            else if (lcDrCr == "Dr" && lcDrAmount == 0)
            {
                MessageHelper.Show("Journal Debit amount should be greater than Zero", "Message", grAutoCashBank, colDrAmount);
            }
            else if (lcDrCr == "Cr" && lcCrAmount == 0)
            {
                MessageHelper.Show("Journal Credit amount should be greater than Zero", "Message", grAutoCashBank, colCrAmount);
            }
            else
            {
                grAutoCashBank.View.CommitEditing();
                loBrowse22.Add(new CashBankFillGrid
                {
                    AcCode = string.Empty,
                    AcName = string.Empty,
                    DrCr = "Dr",
                    DrAmount = 0,
                    CrAmount = 0,
                    Narration = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narration"),
                    Narrat2 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat2"),
                    Narrat3 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat3"),
                    Narrat4 = (string)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "Narrat4"),
                    Temp = string.Empty,
                    Bankcode = string.Empty,
                    InvNo = string.Empty,
                    InvDt = new DateTime(),
                    RowCount = loBrowse22.Count
                });
                if (chkGST.IsChecked == true && loBrowse22.Count >= 1) loBrowse22[1].DrCr = "Cr";

                grAutoCashBank.ItemsSource = loBrowse22;
                grAutoCashBank.View.CommitEditing();
                grvwAutoCashBank.FocusedRowHandle = loBrowse22.Count - 1;
                grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                grvwAutoCashBank.MoveLastRow();
                colDrAmount.TabStop = true;
                colDrAmount.AllowFocus = true;
                colCrAmount.AllowFocus = false;
            }


        }

        /// <summary>
        /// True for Tab on the last visible column of any row but the last, which moves to the next
        /// row's account code.
        /// </summary>
        bool ShouldChangeNextRowStarts(GridControl grid, TableView view, KeyEventArgs e)
        {
            return view.FocusedRowHandle != grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1 && e.Key == Key.Tab;
        }

        /// <summary>
        /// Captures the narration editor's text after each key release.
        /// </summary>
        private void PART_Editor_KeyUp(object sender, KeyEventArgs e)
        {
            CurrentNarration = ((ButtonEdit)sender).Text;
        }

        /// <summary>
        /// F2 in Narration opens the picker. A narration line of exactly 45 characters moves focus
        /// to the next narration column, except from the fourth line. Enter outside zoom view adds
        /// a row when the focused row has an account, a side, no validation error and a non-zero
        /// amount.
        /// </summary>
        void grvwAutoCashBank_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            bool lcCtrl = false, lcSft = false;
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                lcSft = true;
            }
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control))
            {
                lcCtrl = true;
            }

            if (lcCtrl && lcSft)
            {
            }

            TableView view = sender as TableView;
            GridControl grid = view.Grid;

            if (e.KeyEventArgs.Key == Key.F2 && grid.CurrentColumn.FieldName == "Narration") ButtonInfo_Click(null, null);
            if ((grid.CurrentColumn.FieldName.Contains("Narration") || grid.CurrentColumn.FieldName.Contains("Narrat")) && !string.IsNullOrWhiteSpace(CurrentNarration) && CurrentNarration.Length == 45)
            {
                CurrentNarration = string.Empty;
                if (grid.CurrentColumn.FieldName == "Narration") grid.CurrentColumn = colNarrat2;
                else if (grid.CurrentColumn.FieldName == "Narrat2") grid.CurrentColumn = colNarrat3;
                else if (grid.CurrentColumn.FieldName == "Narrat3") grid.CurrentColumn = colNarrat4;
                grid.View.ShowEditor();
            }

            if (!ZoomFlag && e.KeyEventArgs.Key == Key.Return)
            {
                if (!string.IsNullOrWhiteSpace(Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colAcCode))) && !string.IsNullOrWhiteSpace(Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrCr))) && view.ValidationError == null)
                {
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrAmount)) != 0 || Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colCrAmount)) != 0)
                    {
                        CreateRow();
                        grid.CurrentColumn = colAcCode;
                    }
                }
            }

            if (ShouldChangeNextRowStarts(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                grAutoCashBank.View.CommitEditing();
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
                else if (e.KeyEventArgs.Key == Key.Tab)
                {
                    grvwAutoCashBank.MoveNextRow();
                    grAutoCashBank.CurrentColumn = grAutoCashBank.Columns["AcCode"];
                }
            }
        }

        /// <summary>
        /// Focuses the row under the context menu before adding, so the new row's checks and
        /// narrations use that row; zoom view is excluded.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Checking Zoom Mode To Prevent when the User Opens the the JV in Add Row
            if (!ZoomFlag)
            {
                var info = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
                if (info != null && info.Row != null) grvwAutoCashBank.FocusedRowHandle = info.Row.RowHandle.Value;
                CreateRow();
            }


        }

        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            // Checking Zoom Mode To Prevent when the User Opens the the JV in Delete Row
            if (!ZoomFlag)
            {
                var info = grvwAutoCashBank.GridMenu.MenuInfo as GridCellMenuInfo;
                if (info != null && info.Row != null) grvwAutoCashBank.FocusedRowHandle = info.Row.RowHandle.Value;
                DeleteRow();
            }
        }

        /// <summary>
        /// Nothing happens in DEL. After confirmation, a lone first row cannot be removed. In ADD
        /// the row is removed outright; in other modes it is marked "A" so the save sends it
        /// flagged for deletion, and the grid is rebound to repaint. CalcSummary counts only rows
        /// marked "N".
        /// </summary>
        private void DeleteRow()
        {
            if (lcMode == "DEL")
                return;
            ErrorWindow.Result oOption = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo);
            if (oOption == ErrorWindow.Result.Ok)
            {
                if ((grAutoCashBank.SelectedItem as CashBankFillGrid).RowCount == 0 && loBrowse22.Count == 1)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", grAutoCashBank, colAcCode);
                }
                else
                {
                    if (lcMode == "ADD") grvwAutoCashBank.DeleteRow(grvwAutoCashBank.FocusedRowHandle);
                    else
                    {
                        (grAutoCashBank.SelectedItem as CashBankFillGrid).CBGCOLOR = "A";
                        grAutoCashBank.ItemsSource = null;
                        grAutoCashBank.ItemsSource = loBrowse22;
                        grAutoCashBank.RefreshData();
                    }
                    CalcSummary();
                }
            }
        }

        /// <summary>
        /// Applies the tick to every row sharing the current row's voucher number, so a reversal
        /// voucher is always selected whole.
        /// </summary>
        private void gridNselect(bool lbSelect)
        {
            var cur = grAutoCashBank.SelectedItem as CashBankFillGrid;

            for (int j = 0; j < loBrowse22.Count; j++)
            {
                if (cur.VoucherNumber == loBrowse22[j].VoucherNumber) loBrowse22[j].NSelect = lbSelect;
            }
            grAutoCashBank.RefreshData();
        }

        /// <summary>
        /// Blocks editors on deleted rows and, in reversal mode, on unselected rows other than
        /// their tick box. A failing header check on row 0's account code shows its message and
        /// ends the checks. For named rows the side decides which amount column can be reached, and
        /// the wrong-side amount editor is always cancelled.
        /// </summary>
        private void grvwAutoCashBank_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (loBrowse22[e.RowHandle].CBGCOLOR == "A") e.Cancel = true;
            if (e.Column.FieldName != "NSelect" && OptionName == "brJournalDrC2765" && !loBrowse22[e.RowHandle].NSelect) e.Cancel = true;
            if (e.RowHandle == 0 && (e.Column.Name) == "colAcCode" && SaveCheck()) return;
            if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].AcName) && OptionName != "brJournalDrC2765")
            {
                if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Dr")
                {
                    colDrAmount.TabStop = true;
                    colDrAmount.AllowFocus = true;
                    colCrAmount.TabStop = false;
                    colCrAmount.AllowFocus = false;
                    colDrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                    colCrAmount.AllowEditing = DefaultBoolean.False;
                }
                else if (!string.IsNullOrWhiteSpace(loBrowse22[e.RowHandle].DrCr) && loBrowse22[e.RowHandle].DrCr == "Cr")
                {
                    colDrAmount.TabStop = false;
                    colDrAmount.AllowFocus = false;
                    colCrAmount.TabStop = true;
                    colCrAmount.AllowFocus = true;
                    colDrAmount.AllowEditing = DefaultBoolean.False;
                    colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                }
            }
            if (e.Column.Name == "colDrAmount" && loBrowse22[e.RowHandle].DrCr == "Cr")
            {
                e.Cancel = true;
            }
            if (e.Column.Name == "colCrAmount" && loBrowse22[e.RowHandle].DrCr == "Dr")
            {
                e.Cancel = true;
            }
        }

        /// <summary>
        /// Reacts while a value is still being edited: a tick selects or clears the whole voucher,
        /// and picking Dr or Cr at once switches which amount column can be reached and edited.
        /// </summary>
        void grvwAutoCashBank_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            if ((e.Column) == null) return;

            // CheckBox Selection
            if (e.Column.FieldName == "NSelect") gridNselect(Convert.ToBoolean(e.Value));
            else
            {
                if (e.Column.Name == "colDrCr" && ((object)e.Value).Equals("Dr"))
                {
                    colDrAmount.TabStop = true;
                    colDrAmount.AllowFocus = true;
                    colCrAmount.AllowFocus = false;
                    colDrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                    colCrAmount.AllowEditing = DefaultBoolean.False;
                }
                if (e.Column.Name == "colDrCr" && ((object)e.Value).Equals("Cr"))
                {
                    colDrAmount.TabStop = false;
                    colCrAmount.TabStop = true;
                    colCrAmount.AllowFocus = true;
                    colDrAmount.AllowEditing = DefaultBoolean.False;
                    colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                }
            }
        }

        /// <summary>
        /// Nothing happens in DEL or without a focused row, and reversal mode reacts only on
        /// entering narration columns. Leaving a filled account code validates it unless a
        /// validation is already pending. Leaving an amount column with both amounts zero steps
        /// back from the credit column and locks the narration. Entering a column opens the one
        /// after it.
        /// </summary>
        private void grAutoCashBank_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if ((lcMode == "DEL")) return;
            if (grvwAutoCashBank.FocusedRowHandle < 0) return;
            if (OptionName == "brJournalDrC2765" && !e.NewColumn.Name.Contains("colNarra"))
            {
                return;
            }
            if (OptionName != "brJournalDrC2765" && !CellValChanged && (e.OldColumn) != null && (e.OldColumn).FieldName == "AcCode" && !string.IsNullOrWhiteSpace(((object)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode")).ToString()))
            {
                CallfnVoucherClient(grvwAutoCashBank.FocusedRowHandle, ((object)grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, "AcCode")).ToString());
            }
            // Checking Whether Old Column Or Blank 
            if ((e.OldColumn) != null)
            {
                if (e.OldColumn.Name == "colCrAmount")
                {
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colCrAmount)) != 0 || Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrAmount)) != 0) colNarration.AllowEditing = DefaultBoolean.True;
                    else
                    {
                        grvwAutoCashBank.MovePrevCell();
                        colNarration.AllowEditing = DefaultBoolean.False;
                    }
                }
                else if (e.OldColumn.Name == "colDrAmount")
                {
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrAmount)) != 0 || Convert.ToDouble(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrAmount)) != 0) colNarration.AllowEditing = DefaultBoolean.True;
                    else
                    {
                        colNarration.AllowEditing = DefaultBoolean.False;
                    }
                }
                else if (e.OldColumn.Name == "colNarration") setFocusValue(colNarration, colNarrat2);
                else if (e.OldColumn.Name == "colNarrat2") setFocusValue(colNarrat2, colNarrat3);
                else if (e.OldColumn.Name == "colNarrat3") setFocusValue(colNarrat3, colNarrat4);
            }
            // To Check Whether Next Row it Should be Allowed or Not .
            if ((e.NewColumn) != null)
            {
                if ((e.NewColumn).Name == "colDrAmount")
                {
                    if (Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrCr)) == "Dr")
                    {
                        colDrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                        colCrAmount.AllowFocus = false;
                        colNarration.AllowFocus = true;
                        colNarration.AllowEditing = DefaultBoolean.True;
                    }
                }
                else if ((e.NewColumn).Name == "colCrAmount")
                {
                    if (Convert.ToString(grAutoCashBank.GetCellValue(grvwAutoCashBank.FocusedRowHandle, colDrCr)) == "Cr")
                    {
                        colDrAmount.AllowFocus = false;
                        colCrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                        colNarration.AllowFocus = true;
                        colNarration.AllowEditing = DefaultBoolean.True;
                    }
                }
                else if ((e.NewColumn).Name == "colDrCr")
                {
                    colCrAmount.AllowFocus = colDrAmount.AllowFocus = true;
                }
                else if ((e.NewColumn).Name == "colNarration")
                {
                    colNarrat2.AllowFocus = true;
                    colNarrat2.AllowEditing = DefaultBoolean.True;
                    colNarrat2.ReadOnly = false;
                }
                else if ((e.NewColumn).Name == "colNarrat2")
                {
                    colNarrat3.AllowFocus = true;
                    colNarrat3.AllowEditing = DefaultBoolean.True;
                    colNarrat3.ReadOnly = false;
                }
                else if ((e.NewColumn).Name == "colNarrat3")
                {
                    colNarrat4.AllowFocus = true;
                    colNarrat4.AllowEditing = DefaultBoolean.True;
                    colNarrat4.ReadOnly = false;
                }
            }
        }

        /// <summary>
        /// Sends an account for validation with a '|' parameter: code in upper case, branch,
        /// series, "JV", exchange, then special flag, book type group and settlement joined by '~'.
        /// Example: "ACC1|B1|S1|JV|E1|False~G1~0". The reply arrives in
        /// loWebSrv_fnVoucherClientValidateCompleted; debit is opened meanwhile and adjusted there.
        /// </summary>
        void CallfnVoucherClient(int RowId, string Clientcode)
        {
            try
            {
                string lcTranparam = string.Empty;
                string lcBranchCode = (leBranchMaster.SelectedItem as GetBranchMaster).BRANCHCODE;
                string lcSettlestr = string.IsNullOrWhiteSpace(spnSettle.Text) ? "0" : spnSettle.Text;
                lcTranparam = Clientcode.ToUpper() + "|" + lcBranchCode + "|";
                // Series Code
                if ((leSeries.SelectedItem) != null) lcTranparam += (leSeries.SelectedItem as getSeriesmaster).SERIESCODE.ToString().Trim() + "|JV|";
                // Exchange Code
                if ((cboExchange.SelectedItem) != null) lcTranparam += (cboExchange.SelectedItem as getExchangemaster).CODE + "|";
                if (checkEdit1 != null) lcTranparam += checkEdit1.IsChecked + "~";
                if ((cboBooktype.SelectedItem) != null) lcTranparam += (cboBooktype.SelectedItem is Booktype ? (cboBooktype.SelectedItem as Booktype).GroupCode : " ") + "~" + lcSettlestr;

                loWebSrv = ServiceFactory.CreateDayToDayClient();
                base.IsLoading = true;
                int lnChekEdit = chkGST.IsChecked == true ? 1 : 0;
                string lcSelItem = cboStateLookup.Text;
                loWebSrv.fnVoucherClientValidateCompleted += new EventHandler<fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
                loWebSrv.fnVoucherClientValidateAsync(lcTranparam, RowId.ToString(), this.VouIncFirst, lcMode, lnChekEdit, lcSelItem);
                colDrAmount.AllowEditing = colInvNo.AllowEditing = colInvDt.AllowEditing = DefaultBoolean.True;
                colCrAmount.AllowEditing = DefaultBoolean.False;

            }
            catch (Exception ex)
            {
                CellValChanged = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles committed cell values, with n being the row's index in the collection. Reversal
        /// mode only handles ticks and amounts. While the series is still editable, row 0 triggers
        /// the date check and freezes the series once it passes and an account name exists.
        /// </summary>
        void grvwAutoCashBank_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Getting the Value whenever User changing the Account Code IN the Grid
            try
            {
                if (e.RowHandle < 0 || leSeries == null) return;
                int n = loBrowse22.IndexOf(grAutoCashBank.GetRow(e.RowHandle) as CashBankFillGrid);
                if (OptionName == "brJournalDrC2765"  &&
                    e.Column.FieldName != "NSelect" &&
                    e.Column.FieldName != "DrAmount" &&
                    e.Column.FieldName != "CrAmount")
                    return;
                // Freezing Series and Date
                if (n == 0 && leSeries.IsEnabled)
                {
                    JVDateCheck();
                    if (lcErrorOccured == false && !string.IsNullOrWhiteSpace(loBrowse22[0].AcName)) leSeries.IsEnabled = false;
                    else if (lcErrorOccured) return;
                }
                // This is to find the Validate function
                if (e.Column.FieldName == "AcCode")
                {
                    if (e.Value != null && ((object)e.Value).Equals(string.Empty) == false)
                    {
                        CellValChanged = true;
                        CallfnVoucherClient(n, ((object)e.Value).ToString());
                    }
                    else
                    {
                        lcErrorOccured = true;
                        MessageHelper.Show("Account Code can not be left Empty", "Message", grAutoCashBank, colAcCode);
                        colDrCr.AllowFocus = true;
                        colDrCr.AllowEditing = DefaultBoolean.True;
                        colDrCr.ReadOnly = false;
                        loBrowse22[n].AcName = string.Empty;
                        loBrowse22[n].DrAmount = 0;
                        loBrowse22[n].CrAmount = 0;
                        return;
                    }

                }
                else if (e.Column.FieldName == "DrCr")
                {
                    double pTamt = 0;
                    if (((object)e.Value).Equals("Dr"))
                    {
                        pTamt = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount"));
                        if (pTamt != 0)
                        {
                            loBrowse22[n].DrAmount = pTamt;
                            loBrowse22[n].CrAmount = 0;
                            CalcSummary();
                            return;
                        }
                    }
                    else if (((object)e.Value).Equals("Cr"))
                    {
                        pTamt = Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount"));
                        if (pTamt != 0)
                        {
                            loBrowse22[n].CrAmount = pTamt;
                            loBrowse22[n].DrAmount = 0;
                            CalcSummary();
                            return;
                        }
                    }
                }
                else if (e.Column.FieldName == "DrAmount")
                {
                    if (((object)grAutoCashBank.GetCellValue(e.RowHandle, "DrCr")).ToString() == "Cr")
                    {
                        loBrowse22[n].DrAmount = 0;
                        e.Column.AllowEditing = DefaultBoolean.False;
                    }
                    // Total the Values
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "CrAmount")) == 0) this.CalcSummary();
                    else loBrowse22[n].CrAmount = 0;
                    if (chkGST.IsChecked == true) lnGSTDrAmt = loBrowse22[n].DrAmount;
                }
                else if (e.Column.FieldName == "CrAmount")
                {
                    if (((object)grAutoCashBank.GetCellValue(e.RowHandle, "DrCr")).ToString() == "Dr")
                    {
                        loBrowse22[n].CrAmount = 0;
                        e.Column.AllowEditing = DefaultBoolean.False;
                    }
                    if (Convert.ToDouble(grAutoCashBank.GetCellValue(e.RowHandle, "DrAmount")) == 0) this.CalcSummary();
                    else loBrowse22[n].DrAmount = 0;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Totals include only rows marked "N" and are formatted with grouping and two decimals in
        /// invariant culture, so 1234.5 shows as "1,234.50".
        /// </summary>
        private void CalcSummary()
        {
            try
            {
                if (loBrowse22 != null && loBrowse22.Count > 0)
                {
                    double lTotalDrall = loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.DrAmount);
                    double lTotalCrall = loBrowse22.Where(y => y.CBGCOLOR == "N").Sum(x => x.CrAmount);
                    txtPrchs.Content = lTotalDrall.ToString("0,0.00", System.Globalization.CultureInfo.InvariantCulture);
                    txtSale.Content = lTotalCrall.ToString("0,0.00", System.Globalization.CultureInfo.InvariantCulture);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Title shown by the host: the reversal option gets its own title, every other option
        /// "Journal Entry".
        /// </summary>
        public string GetTitle()
        {
            if (this.OptionName == "brJournalDrC2765") return "Invoice Reversal Entry";
            else return "Journal Entry";
        }

        /// <summary>
        /// Focus target for the host when the screen opens.
        /// </summary>
        public Control DefaultFocusableControl { get { return this.leSeries; } }
        /// <summary>
        /// Full book type list from the load reply; exchange changes filter from it rather than
        /// from the combo's current, already filtered list.
        /// </summary>
        private List<Booktype> _Booktype = null;
        /// <summary>
        /// Aborts the latest service client before detaching its handlers, then detaches the
        /// control and window handlers and drops references to lists, windows and strings.
        /// </summary>
        public void Dispose()
        {
            if (loWebSrv != null)
            {
                loWebSrv.Abort();
                loWebSrv.CashBankPayDetailsCompleted -= new EventHandler<CashBankPayDetailsCompletedEventArgs>(loWebSrv_CashBankPayDetailsCompleted);
                loWebSrv.JournalProcedureCompleted -= new EventHandler<JournalProcedureCompletedEventArgs>(loWebSrv_JournalProcedureCompleted);
                loWebSrv.fnVoucherClientValidateCompleted -= new EventHandler<fnVoucherClientValidateCompletedEventArgs>(loWebSrv_fnVoucherClientValidateCompleted);
                loWebSrv = null;
            }

            _NarrationMaster.GridDoubleClickHandler -= new NarrationMaster.GridRowSelected(_NarrationMaster_GridDoubleClickHandler);
            grvwAutoCashBank.KeyDown -= new KeyEventHandler(grvwAutoCashBank_KeyDown);
            leSeries.SelectedIndexChanged -= new RoutedEventHandler(leSeries_SelectedIndexChanged);
            cboExchange.SelectedIndexChanged -= new RoutedEventHandler(cbcExchange_SelectedIndexChanged);
            grvwAutoCashBank.ShowingEditor -= new ShowingEditorEventHandler(grvwAutoCashBank_ShowingEditor);
            grvwAutoCashBank.CellValueChanging -= new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanging);
            grAutoCashBank.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(grAutoCashBank_CurrentColumnChanged);
            grvwAutoCashBank.CellValueChanged -= new CellValueChangedEventHandler(grvwAutoCashBank_CellValueChanged);
            grvwAutoCashBank.PreviewKeyPressed -= new System.EventHandler<AppControls.PreviewKeyPressedArgs>(grvwAutoCashBank_PreviewKeyPressed);
            chkBal.Validate -= new ValidateEventHandler(chkBal_Validate);
            grvwAutoCashBank.ShowGridMenu -= new DevExpress.Xpf.Grid.GridMenuEventHandler(grvwAutoCashBank_ShowGridMenu);
            checkEdit1.Checked -= new System.Windows.RoutedEventHandler(checkEdit1_Checked);
            checkEdit1.Unchecked -= new System.Windows.RoutedEventHandler(checkEdit1_Unchecked);
            txtvoucher.Validate -= new ValidateEventHandler(txtvoucher_LostFocus);
            dtpVchrDt.Validate -= new ValidateEventHandler(dtpVchrDt_LostFocus);
            if (_NarrationMaster != null)
            {
                _NarrationMaster.GridControl.ItemsSource = null;
                _NarrationMaster.GridControl.Columns.Clear();
                _NarrationMaster = null;
            }
            if (gcUds != null)
            {
                gcUds.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gcUds_SearchDone);
                gcUds.Closed -= new EventHandler(gcUds_Closed);
                gcUds.RadioButtonChecked -= new EventHandler(gcUds_RadioButtonChecked);
                gcUds.ItemsSource = null;
                gcUds.GridControl.Columns.Clear();
                gcUds = null;
            }
            loBrowse22 = null;
            OpenPrintWindow = null;
            _Booktype = null;
            NarrationSC = null;
            lcSeriesBrCode = null;
            lcString = null;
            lcMode = null;
            lcFinyear = null;
            tcSubString = null;
            lcVoucherNo = null;
            CurrentNarration = null;

            LastSavedVoucher = FirstSavedVoucher = null;
            mSeriesmasterSC = null;
            listProduct = null;
        }
    }
}
