/*
 * Drives a screen where a user picks an exchange, a transaction date and a settlement, loads
 * pending stock rows with Refresh, selects one row by double-click or Space, enters a received
 * quantity, and splits that quantity across client rows in an allocation grid that is saved
 * together with the selected row. The selected stock row (rowdoubleclickeditem), the quantity held
 * in param and the allocation collection listallocategrid are shared by validation, row creation
 * and saving, so a row must be selected and a quantity entered before the allocation grid is
 * built. Editors are unlocked step by step as each asynchronous service reply arrives, and each
 * reply handler clears IsLoading. Leaving a cell of the allocation grid runs client,
 * direct-client, DP and quantity checks, several of which call services and fill the row when the
 * reply comes back. Grid handlers detach and re-attach themselves around their own focus moves so
 * those moves do not re-enter them.
 */
#pragma warning disable 1591

namespace FenraTo.DayToDay.Demat_Stock_Transfer
{
    using AppControls;
    using FenraTo.MainReportProxy;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.Linq;
    using System.Windows;
    using System.Windows.Controls;
    using System.Windows.Controls.Primitives;
    using System.Windows.Input;
    using Model;
    using System.ServiceModel;
    using FenraTo.AddonProxy;
    using FenraTo.MasterProxy;
    using FenraTo.DayToDayProxy;
    using System.Reflection;
    using DevExpress.Utils;
    using DevExpress.Xpf.Grid.LookUp;
    using DevExpress.Xpf.Grid;
    using System.Windows.Threading;
    using DevExpress.Xpf.Editors;
    using FenraTo.LDErrorWriter;

    /// <summary>
    /// Interaction logic for InsertStockTransfer.xaml
    /// </summary>
    public partial class InsertStockTransfer : BaseControl, IBaseControl
    {
        #region Declaration
        /// <summary>
        /// Day-to-day service client. Most calls create a fresh client and overwrite this field, so
        /// only the most recent one stays referenced and is aborted in Dispose.
        /// </summary>
        private DayToDayServiceClient proxyday = null;
        /// <summary>
        /// Holds the answer to the Clear confirmation dialog.
        /// </summary>
        private AppControls.ErrorWindow.Result msg;
        /// <summary>
        /// Client used only for the exchange list fetched once from the constructor.
        /// </summary>
        private AddonServiceClient _proxyaddon = null;
        /// <summary>
        /// Client for client-master lookups, both from the allocation grid and from the client
        /// search dialog. It is recreated on each lookup.
        /// </summary>
        private MasterServiceClient _ClientProxy = null;
        /// <summary>
        /// Client for direct-client lookups in directClValid, recreated on every call to that
        /// method.
        /// </summary>
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Its ItemsSource and loading panel are reset from the direct-client lookup callback.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        /// <summary>
        /// Rows for the shortcut help grid, filled once by ShortCutBind.
        /// </summary>
        private List<tbllds> lstShortcutInfo = new List<tbllds>();
        /// <summary>
        /// Out target for unpacking the stock list reply and the direct-client reply; replaced on
        /// each of those replies.
        /// </summary>
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private MainReportsServiceClient loMainWebSrv = null;
        /// <summary>
        /// Settlement list behind leExchBookType. The lookup's SelectedIndex is used as an index
        /// into this list, so the lookup must be bound to this same list for the index to match.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Company period start, parsed once when the control is built; ParseExact throws during
        /// construction if CurrentCompany.Startdate is not in dd/MM/yyyy form.
        /// </summary>
        private DateTime LDStartDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy",
            new System.Globalization.CultureInfo("en-GB")).Date;
        /// <summary>
        /// Company period end, parsed the same way; together with LDStartDate it bounds both the
        /// transaction date and the share I/O date.
        /// </summary>
        private DateTime LDEndDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy",
            new System.Globalization.CultureInfo("en-GB")).Date;
        /// <summary>
        /// The stock row the user is working on. It starts as an empty instance, is set by
        /// double-click, Space or a successful settlement check, and is set to null by Refresh.
        /// txtqty validation, MyValidation, ClearGrid, CreateRow and Saveclick all read it.
        /// </summary>
        InsertStockDetails rowdoubleclickeditem = new InsertStockDetails();
        private AddonServiceClient _Addonproxy = null;
        /// <summary>
        /// Out target for unpacking client-master and demat-detail replies.
        /// </summary>
        List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Demat share details for the selected scrip, shown in gridScripDetails.
        /// </summary>
        List<NotionalProfitLossDerEntity> _listDelSharesDtls = new List<NotionalProfitLossDerEntity>();
        /// <summary>
        /// Allocation rows behind gridAllocateDetails. Code throughout indexes this collection with
        /// the grid's focused row handle, so a row handle and the collection position must refer to
        /// the same row.
        /// </summary>
        ObservableCollection<DematshareInOutEditDetZoom> listallocategrid = new ObservableCollection<DematshareInOutEditDetZoom>();
        /// <summary>
        /// Cleared and released only in Dispose.
        /// </summary>
        List<NotionalProfitLossDerEntity> clcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();
        /// <summary>
        /// Cleared and released only in Dispose.
        /// </summary>
        List<NotionalProfitLossDerEntity> gridcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();
        /// <summary>
        /// Client-master rows (DP code and ID options) for clients entered in the allocation grid.
        /// It feeds the DP code lookup, the DP list dialog and validateDp.
        /// </summary>
        List<CLDetMasterSC> listgridclients = new List<CLDetMasterSC>();
        /// <summary>
        /// Compared with the entered client code in ClientvalidFun to decide whether a lookup is
        /// needed. It is cleared before each grid check and on save or clear.
        /// </summary>
        string CheckingClCd = string.Empty;
        /// <summary>
        /// Code of the last direct client found. directClValid skips the service call while the
        /// entered direct code equals it.
        /// </summary>
        string checkingdirectcl = string.Empty;
        /// <summary>
        /// Client search dialog opened from the client code column button.
        /// </summary>
        private LDSearchWindow gcSearch = new LDSearchWindow();
        /// <summary>
        /// Builds the search dialog's columns from the pipe-separated strings below.
        /// </summary>
        SearchBox grdColumnGenerate = new SearchBox();
        /// <summary>
        /// Y/N items for the transfer flag column, filled by FillComboflag.
        /// </summary>
        ComboBoxSource lstOpnType = new ComboBoxSource();
        /// <summary>
        /// The DP code lookup editor whose popup is filtered to the focused row's client.
        /// </summary>
        DevExpress.Xpf.Grid.LookUp.LookUpEdit mLookUpEdit = null;
        /// <summary>
        /// The six strings from here on are pipe-separated column specs set by
        /// ClientColumnGenerator, where position i in each string describes the same column.
        /// </summary>
        string lcFieldHeader = string.Empty;
        string lnColumnWidth = string.Empty;
        string lcDataType = string.Empty;
        string lcFieldName = string.Empty;
        string lcColumnVisible = string.Empty;
        string lcColumnSummary = string.Empty;
        /// <summary>
        /// One-element list carrying the selected stock row into the save call; it is cleared and
        /// refilled on each save.
        /// </summary>
        List<InsertStockDetails> passingselecteditemlist = new List<InsertStockDetails>();
        #endregion

        #region Constructor
        /// <summary>
        /// Builds the form in its initial state: today's dates, an empty stock list, step editors
        /// disabled, navigation and shortcuts wired, and an exchange list request in flight.
        /// </summary>
        public InsertStockTransfer()
        {
            this.InitializeComponent();

            this._CurrActionControl = this.btnbasic;
            // Setting param makes it the LayoutRoot DataContext, so bound editors start with
            // today's date for both transaction and share dates.
            this.param = new InsertStockTransferparam()
            {
                Trasdt = DateTime.Now.Date,
                TransDate = DateTime.Now.Date
            };
            // Starts with an empty list so Clear and ForEach calls are safe before the first
            // Refresh.
            this.lstInsertStockDetails = new List<InsertStockDetails>();
            // These editors are unlocked in order: transaction date on row selection, the
            // settlement lookup when settlements load, the share date when demat details load,
            // quantity when the share date gets focus, and the allocate check box when the
            // quantity passes validation.
            this.txtqty.IsEnabled = this.chkAlcQty.IsEnabled = this.dttrasdate.IsEnabled = this.dtShareio.IsEnabled = this.leExchBookType.IsEnabled = false;
            this.CrudNavigation();
            this.ShortCutBind();
            FillComboflag();
            // Stays set until the exchange list reply handler clears it.
            this.IsLoading = true;
            _proxyaddon = ServiceFactory.CreateAddonServiceClient();
            _proxyaddon.getExchangeDetailsWithBookTypeCompleted += (_proxyaddon_getExchangeDetailsWithBookTypeCompleted);
            // The reply fills cmbExchange; Refresh needs an exchange code before it will load
            // anything.
            _proxyaddon.getExchangeDetailsWithBookTypeAsync(null);
            // Allocation-grid handlers are attached here and detached in Dispose.
            this.viewAllocateDetails.PreviewKeyPressed += viewAllocateDetails_PreviewKeyPressed;
            this.viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
            this.gridAllocateDetails.CurrentItemChanged += gridAllocateDetails_CurrentItemChanged;
            this.viewAllocateDetails.ShowingEditor += viewAllocateDetails_ShowingEditor;
        }

        #endregion

        #region Properties

        /// <summary>
        /// The parameter object is the LayoutRoot DataContext itself, so assigning a new instance
        /// rebinds every editor bound to it, and the getter returns null if the DataContext holds
        /// another type.
        /// </summary>
        InsertStockTransferparam param
        {
            get
            {
                return this.LayoutRoot.DataContext as InsertStockTransferparam;
            }
            set
            {
                this.LayoutRoot.DataContext = value;
            }
        }
        /// <summary>
        /// Backed by the stock grid's ItemsSource; the getter returns null if the grid holds
        /// anything other than a List&lt;InsertStockDetails&gt;, and assigning a list rebinds the
        /// grid.
        /// </summary>
        List<InsertStockDetails> lstInsertStockDetails
        {
            get
            {
                return this.grdInsertStock.ItemsSource as List<InsertStockDetails>;
            }
            set
            {
                this.grdInsertStock.ItemsSource = value;
            }
        }
        #endregion  
        #region ViewDemat events
        /// <summary>
        /// Validates the column the user has just left (e.OldColumn) on the focused row and adjusts
        /// which columns can be edited. The handler detaches itself first and re-attaches at the
        /// end, so focus changes made by the checks or by message boxes do not trigger it again.
        /// </summary>
        private void viewAllocateDetails_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            this.viewAllocateDetails.FocusedColumnChanged -= viewAllocateDetails_FocusedColumnChanged;
            // The focused row handle is used directly as an index into listallocategrid.
            var newfocusedvalue = this.gridAllocateDetails.View.FocusedRowHandle;
            // Clearing the cached code forces ClientvalidFun to look the client up again each time
            // the client code cell is left.
            if (e.OldColumn.FieldName == "CCLIENTCODE" && e.Source.FocusedRowData.Row != null)
            {
                CheckingClCd = string.Empty;
                ClientvalidFun("grid", listallocategrid[newfocusedvalue].CCLIENTCODE.ToString());
            }
            else if (e.OldColumn.FieldName == "CDCCODE" && e.Source.FocusedRowData.Row != null)
            {
                // Clearing the cache forces a new direct-client lookup; blank direct codes are not
                // looked up.
                checkingdirectcl = string.Empty;
                if (!string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDCCODE))
                    this.directClValid("grid", listallocategrid[newfocusedvalue].CCLIENTCODE.ToString(), listallocategrid[newfocusedvalue].CDCCODE.ToString());
            }
            else if (e.OldColumn.FieldName == "CDPCode" && e.Source.FocusedRowData.Row != null)
            {
                // A typed DP code with no direct client is matched against cached client rows; a
                // blanked DP code on a row with a CODE resets the DP fields, and for rows whose
                // CODE does not start with "Br-" also sets the flag to N ("2") and clears the
                // execution date.
                if (!string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDPCode)
                && string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDCCODE))
                    this.validateDp(listallocategrid[newfocusedvalue].CDPCode.ToString(), !string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDPID) ? listallocategrid[newfocusedvalue].CDPID : "");
                else if (string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDPCode)
                    && !string.IsNullOrEmpty(listallocategrid[newfocusedvalue].CODE))
                {
                    if (!listallocategrid[newfocusedvalue].CODE.StartsWith("Br-"))
                    {
                        listallocategrid[newfocusedvalue].CFLAG = "2";
                        this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        listallocategrid[newfocusedvalue].DEXECDATE = null;
                    }
                    listallocategrid[newfocusedvalue].CDPCode = null;
                    listallocategrid[newfocusedvalue].CDPID = null;
                    // Branch and product are taken from the first cached client-master row.
                    listallocategrid[newfocusedvalue].CBrCd = listgridclients[0].BrCd;
                    listallocategrid[newfocusedvalue].NProdCd = listgridclients[0].ProdCd;
                    this.gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else
                    this.gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else if (e.OldColumn.FieldName == "NGIVQTY" && e.Source.FocusedRowData.Row != null)
            {
                // Checks this row's quantity and the running total against param.Qty, then leaves
                // the flag editable only for rows whose CODE starts with "Br-".
                this.validateQty(((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).NGIVQTY);
                if (listallocategrid[newfocusedvalue].CODE != null)
                    if (listallocategrid[newfocusedvalue].CODE.StartsWith("Br-"))
                        this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    else
                        this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                else
                    this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                // A row whose CODE does not start with "Br-" and that has no DP code is forced to
                // flag N with no execution date.
                if (!string.IsNullOrEmpty(listallocategrid[newfocusedvalue].CODE))
                {
                    if (string.IsNullOrWhiteSpace(listallocategrid[newfocusedvalue].CDPCode)
                        && !listallocategrid[newfocusedvalue].CODE.StartsWith("Br-"))
                    {
                        listallocategrid[newfocusedvalue].CFLAG = "2";
                        this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        listallocategrid[newfocusedvalue].DEXECDATE = null;
                    }
                }
            }
            else if (e.OldColumn.FieldName == "CFLAG" && e.Source.FocusedRowData.Row != null)
            {
                // Flag Y ("1") locks the execution date cell but keeps it focusable; flag N ("2")
                // unlocks it, clears the date and locks the description.
                if (((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG.ToString() == "1")
                {
                    this.gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    this.gExdate.AllowFocus = true;
                }
                if (((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG.ToString() == "2")
                {
                    this.gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    listallocategrid[newfocusedvalue].DEXECDATE = null;
                    this.gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    this.gDesc.AllowFocus = true;
                }
            }
            else if (e.OldColumn.FieldName == "DEXECDATE" && e.Source.FocusedRowData.Row != null)
            {
                // Leaving the execution date blank while the flag is Y shows a message and opens
                // the description for editing; any other combination locks the description.
                string lcFlag = ((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG;
                DateTime? lcExdate = ((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).DEXECDATE;
                if (!lcExdate.HasValue && lcFlag == "1")
                {
                    MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["DEXECDATE"]);
                    this.gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                }
                else
                    this.gDesc.AllowEditing = DefaultBoolean.False;
            }
            // Re-attach the handler detached at the top.
            this.viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
        }
        /// <summary>
        /// Appends an allocation row when ShouldCreateNewRow accepts the key and the view has no
        /// validation error. On Return the focus then moves to the first column of the last row.
        /// </summary>
        void viewAllocateDetails_PreviewKeyPressed(object sender, PreviewKeyPressedArgs e)
        {
            TableView viewAllocateDetails = sender as TableView;
            GridControl grid = viewAllocateDetails.Grid;
            if (ShouldCreateNewRow(grid, viewAllocateDetails, e.KeyEventArgs) && viewAllocateDetails.ValidationError == null)
            {
                this.CreateRow();
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    viewAllocateDetails.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];
                }
            }
        }
        /// <summary>
        /// Remembers the DP code lookup editor and subscribes to its popup so the popup can be
        /// filtered when it opens.
        /// </summary>
        void _DpCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (sender != null)
            {
                mLookUpEdit = sender as LookUpEdit;
                mLookUpEdit.PopupOpened += mLookUpEdit_PopupOpened;
            }
        }
        /// <summary>
        /// Filters the lookup's Clientcode column to the focused allocation row's client, so only
        /// that client's DP entries are listed.
        /// </summary>
        void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {
            GridControl _CompanyClientCode = mLookUpEdit.GetGridControl();
            _CompanyClientCode.Columns["Clientcode"].AutoFilterValue = gridAllocateDetails.GetCellValue(viewAllocateDetails.FocusedRowHandle, "CCLIENTCODE");
        }
        /// <summary>
        /// Ticking the allocate box rebuilds the allocation grid as a single row holding the full
        /// quantity, then focuses the client code cell and opens its editor. The focus-column
        /// handler is detached during this so the focus move does not run validation.
        /// </summary>
        void chkAlcQty_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if (bool.Parse(e.NewValue.ToString()))
            {
                this.viewAllocateDetails.FocusedColumnChanged -= viewAllocateDetails_FocusedColumnChanged;
                this.ClearGrid();
                this.gClCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                this.gridAllocateDetails.Focus();
                this.gridAllocateDetails.CurrentColumn = this.gClCode;
                this.gridAllocateDetails.View.ShowEditor();
                this.viewAllocateDetails.FocusedColumnChanged += viewAllocateDetails_FocusedColumnChanged;
            }
        }
        /// <summary>
        /// Blocks editors for rows and columns that must not be changed; negative row handles (rows
        /// that are not data rows) are left alone.
        /// </summary>
        void viewAllocateDetails_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.RowHandle < 0) return;
            if (e.Row != null)
            {
                var targetcolumn = e.Column;
                DematshareInOutEditDetZoom rowvalue = e.Row as DematshareInOutEditDetZoom;
                // Rows whose CODE starts with "Br-" cannot edit the direct client code or the DP
                // code.
                if (targetcolumn.FieldName == "CDCCODE" || targetcolumn.FieldName == "CDPCode")
                {
                    if (rowvalue.CODE.StartsWith("Br-"))
                        e.Cancel = e.Handled = true;
                }
                // The flag editor is refused for rows without DP code and DP ID whose CODE does
                // not start with "Br-", so such rows keep the flag set elsewhere.
                if (targetcolumn.FieldName == "CFLAG")
                    if (string.IsNullOrWhiteSpace(rowvalue.CDPCode) && string.IsNullOrWhiteSpace(rowvalue.CDPID) && !rowvalue.CODE.StartsWith("Br-"))
                    {
                        this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        e.Cancel = e.Handled = true;
                    }
            }
        }
        /// <summary>
        /// When focus leaves a row, checks that a Y flag has an execution date and returns focus to
        /// that row if not. When moving between rows onto one with a client code and name, reloads
        /// that client's master rows so DP lookups cover it. The handler detaches itself while it
        /// works.
        /// </summary>
        void gridAllocateDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            this.gridAllocateDetails.CurrentItemChanged -= gridAllocateDetails_CurrentItemChanged;
            string field = this.gridAllocateDetails.CurrentColumn.FieldName;
            var newitem = e.NewItem as DematshareInOutEditDetZoom; //current rowhandle
            var olditems = e.OldItem as DematshareInOutEditDetZoom;//prev rowhandle

            if (e.OldItem != null)
            {
                // Cells of the row being left are read through the NRowhandle stored in the row
                // item.
                string lcClientCode = (string)this.gridAllocateDetails.GetCellValue(olditems.NRowhandle, "CCLIENTCODE");
                string lcFlag = (string)this.gridAllocateDetails.GetCellValue(olditems.NRowhandle, "CFLAG");
                DateTime? lcExdate = (DateTime?)this.gridAllocateDetails.GetCellValue(olditems.NRowhandle, "DEXECDATE");

                if (lcFlag == "1" && !lcExdate.HasValue)
                {
                    this.viewAllocateDetails.FocusedRowHandle = olditems.NRowhandle;
                    MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["DEXECDATE"]);
                }
            }
            if (e.NewItem != null && !string.IsNullOrWhiteSpace(newitem.CCLIENTCODE) && !string.IsNullOrWhiteSpace(newitem.CCLIENTNAME) && e.OldItem != null)
            {
                this._ClientProxy = ServiceFactory.CreateMasterClient();
                // The reply handler runs after this method has returned, so the focus-column
                // handler detached below is already off when it is re-attached here.
                this._ClientProxy.getClientSearchbyClientCodeCompleted += (src, eE) =>
                {
                    this.viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(this.viewAllocateDetails_FocusedColumnChanged);
                    this.IsLoading = false;
                    if (DeCompressor.ErrorHandle(eE.Error, "", null, "") && DeCompressor.Execute(eE.Result, out this.mContainer))
                    {
                        List<CLDetMasterSC> tclDet = new List<CLDetMasterSC>();
                        if (this.listgridclients.Count > 0)
                        {
                            // Previously cached client rows are kept and appended after the newly
                            // fetched ones.
                            tclDet = new List<CLDetMasterSC>(this.listgridclients);
                        }
                        this.listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(this.mContainer[0].ListItem);
                        this.listgridclients.AddRange(tclDet);
                        this.gridAllocateDetails.Focus();
                        // Returns the user to the column that was current when the row changed.
                        this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[field];
                        this.gridAllocateDetails.View.ShowEditor();
                    }
                };
                this.IsLoading = true;
                this._ClientProxy.getClientSearchbyClientCodeAsync(newitem.CCLIENTCODE, "");
                this.viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(this.viewAllocateDetails_FocusedColumnChanged);
            }
            this.gridAllocateDetails.CurrentItemChanged += gridAllocateDetails_CurrentItemChanged;
        }
        /// <summary>
        /// Context-menu Add Row: focuses the row that was right-clicked so CreateRow checks that
        /// row, then moves to the first column of the last row.
        /// </summary>
        void addRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            GridCellMenuInfo info = this.viewAllocateDetails.GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
                this.viewAllocateDetails.FocusedRowHandle = info.Row.RowHandle.Value;
            this.CreateRow();
            this.viewAllocateDetails.MoveLastRow();
            this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[0];

        }
        /// <summary>
        /// Context-menu Delete Row: focuses the right-clicked row before DeleteRow asks for
        /// confirmation.
        /// </summary>
        void deleteRowItem_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            GridCellMenuInfo info = this.viewAllocateDetails.GridMenu.MenuInfo as GridCellMenuInfo;
            if (info != null && info.Row != null)
                this.viewAllocateDetails.FocusedRowHandle = info.Row.RowHandle.Value;
            DeleteRow();
        }

        /// <summary>
        /// The Delete key goes through the same confirmation as the context menu.
        /// </summary>
        void viewAllocateDetails_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Delete)
                DeleteRow();
        }
        #endregion

        #region Events        
        /// <summary>
        /// Runs only for the DoValidate pass. The quantity must be present, positive and no larger
        /// than the magnitude of the selected row's NGIVQTY; only when all checks pass is the
        /// allocate check box enabled. Example: NGIVQTY of -150 gives a limit of 150, so 200 fails
        /// and 150 passes.
        /// </summary>
        private void txtqty_Validate(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.DoValidate)
            {
                if (!param.Qty.HasValue)
                {
                    this.txtqty.Focus();
                    e.SetError("Share Inward Outward Quantity cannot be null, Enter Qty Amount");
                    return;
                }
                if (param.Qty.GetValueOrDefault() <= 0 && param.Qty.HasValue)
                {
                    this.txtqty.Focus();
                    e.SetError("Share Inward Outward Quantity cannot be less than or equal to zero");
                    return;
                }
                if (param.Qty.HasValue && param.Qty.GetValueOrDefault() > 0)
                {
                    // rowdoubleclickeditem must be set by a double-click first. After Refresh it
                    // is null, so a record must be selected again.
                    if (rowdoubleclickeditem == null)
                    {
                        this.txtqty.Focus();
                        e.SetError("Please select the record");
                        return;
                    }
                    // Math.Abs lets a negative delivery quantity be compared by size.
                    var qty = new double?(Math.Abs(Convert.ToDouble(rowdoubleclickeditem.NGIVQTY)));
                    var name = rowdoubleclickeditem.CCLIENTNAME.Trim();
                    if (param.Qty.GetValueOrDefault() > qty.GetValueOrDefault() && param.Qty.HasValue && qty.HasValue)
                    {
                        this.txtqty.Focus();
                        e.SetError($"Total shares Delivery exceeds the actual delivery for {name}");
                        return;
                    }
                }
                // Reached only after every check above has passed.
                this.chkAlcQty.IsEnabled = true;
            }
        }
        /// <summary>
        /// Runs only once keyboard focus has left the date editor entirely, not when it moves into
        /// the editor's own popup. The share date must fall between the settlement's opening date
        /// and its securities payout date; failures show a message but do not block. Example:
        /// opening on day 10 and payout on day 12 reject day 9 and day 13.
        /// </summary>
        private void dtShareio_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!this.dtShareio.IsKeyboardFocusWithin)
            {
                if (this.param != null)
                {
                    if (!this.param.TransDate.HasValue)
                    {
                        MessageHelper.Show("Share Date can not be left Empty", "Share I/O Date problem", this.dtShareio);
                        return;
                    }
                    if (this.param.SelectedBseEXchItem != null)
                    {
                        if (this.param.TransDate.Value.Date < this.param.SelectedBseEXchItem.OP_DATE)
                        {
                            MessageHelper.Show("Share I/O date cannot be less than Opening date for the Settlement", "Share I/O Date problem", this.dtShareio);
                            return;
                        }
                        if (this.param.TransDate.Value.Date > this.param.SelectedBseEXchItem.PAYOUT_DATE_S)
                        {
                            MessageHelper.Show("Share I/O date cannot be greater than Payout date for Securities", "Share I/O Date problem", this.dtShareio);
                        }
                    }
                }
            }
        }
        /// <summary>
        /// Focusing the share date is what unlocks the quantity editor.
        /// </summary>
        private void dtShareio_GotFocus(object sender, RoutedEventArgs e)
        {
            this.txtqty.IsEnabled = true;
        }
        /// <summary>
        /// Selecting a settlement maps the lookup index into lstStlemntMstr, disables the share
        /// date until demat details arrive, fires an exchange-code request whose reply handler does
        /// nothing, and checks whether the settlement is locked. If it is not locked and a stock
        /// row is selected, that row becomes the working row and its scrip's demat details are
        /// requested.
        /// </summary>
        private void leExchBookType_SelectedIndexChanged(object sender, RoutedEventArgs e)
        {
            if (this.leExchBookType.SelectedIndex != -1)
            {
                this.dtShareio.IsEnabled = false;
                this.param.SelectedBseEXchItem = this.lstStlemntMstr[this.leExchBookType.SelectedIndex];
                this.leExchBookType.Focus();
                this._Addonproxy = ServiceFactory.CreateAddonServiceClient();
                this._Addonproxy.getstockexhcangecodeCompleted += (src, eE) =>
                {

                };
                this._Addonproxy.getstockexhcangecodeAsync(this.param.SelectedBseEXchItem.OPERATION);

                this.proxyday = ServiceFactory.CreateDayToDayClient();
                this.proxyday.CheckSettlementCompleted += (src, eEE) =>
                {
                    IsLoading = false;
                    try
                    {
                        if (DeCompressor.ErrorHandle(eEE.Error, "", null, ""))
                        {
                            // A reply of exactly "Error" is treated as a locked settlement; any
                            // other reply continues.
                            if (eEE.Result == "Error")
                            {
                                MessageHelper.Show("Selected Settlement is Locked", "Settlement Selection problem", this.leExchBookType);
                            }
                            else
                            {
                                if (this.grdInsertStock.SelectedItem != null)
                                {
                                    // Picking a settlement also counts as selecting the record
                                    // under the stock grid's cursor.
                                    rowdoubleclickeditem = this.grdInsertStock.SelectedItem as InsertStockDetails;
                                    ScripWiseDematDetailsparam lcDematModel = new ScripWiseDematDetailsparam();
                                    lcDematModel.Dematfiler = "Scripdata";
                                    lcDematModel.SelectedBseEXchItem = this.param.SelectedBseEXchItem;
                                    lcDematModel.Code = rowdoubleclickeditem.CSCRIPCODE;
                                    IsLoading = true;
                                    // A new client replaces proxyday here, and the demat-details
                                    // handler later detaches from this new instance.
                                    proxyday = ServiceFactory.CreateDayToDayClient();
                                    proxyday.getSharesDematDetailsCompleted += new EventHandler<getSharesDematDetailsCompletedEventArgs>(proxyday_getSharesDematDetailsCompleted);
                                    proxyday.getSharesDematDetailsAsync(lcDematModel, 0);
                                }
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }
                };
                // Cleared by the CheckSettlement reply handler.
                IsLoading = true;
                this.proxyday.CheckSettlementAsync(this.param.SelectedBseEXchItem);
            }
            else if (this.leExchBookType.SelectedIndex == -1)
                this.dtShareio.IsEnabled = false;
        }
        /// <summary>
        /// Loads the settlement list for the transaction date when no list is loaded yet, or when
        /// the loaded list has no settlement of group NM, NN or RN opening on the chosen date.
        /// Example: a list loaded for day 5 holds no such row for day 6, so choosing day 6 reloads
        /// it and clears the selection.
        /// </summary>
        private void DateSearchClick_Click(object sender, MouseButtonEventArgs e)
        {
            try
            {
                if (!this.param.Trasdt.HasValue)
                {
                    MessageHelper.Show("Date can not be left Empty", "Transaction Date problem", this.dttrasdate);
                    return;
                }
                if (this.leExchBookType.ItemsSource == null)
                {
                    this.CallSettlement();
                    // The old selection is cleared so it cannot stay pointed at a settlement from
                    // another date.
                    this.leExchBookType.EditValue = null;
                }
                else
                {
                    List<getSettlementMaster> leesMas = (List<getSettlementMaster>)this.leExchBookType.ItemsSource;
                    int QryCountAssenMas = (from p in leesMas
                                            where (p.OP_DATE.Equals(this.dttrasdate.DateTime.Date)) && ((p.GROUPCODE == "NM" || p.GROUPCODE == "NN") || p.GROUPCODE == "RN")
                                            select p).Count();
                    if (QryCountAssenMas == 0)
                    {
                        this.CallSettlement();
                        this.leExchBookType.EditValue = null;
                    }
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the client search dialog from the client code column button.
        /// </summary>
        private void geclient_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            this.clientGridUDS();
        }
        /// <summary>
        /// Shows every cached client-master row by DPCodeandID in a floating list. On close with a
        /// selection, copies its DP code and ID into the focused row, sets the depository label
        /// from the DPID prefix ("IN" gives the first label, anything else the second) and moves to
        /// column index 6.
        /// </summary>
        private void gcdpcd_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            ListBoxEdit lcList = new ListBoxEdit();
            lcList.ItemsSource = null;
            lcList.ItemsSource = listgridclients;
            lcList.DisplayMember = "DPCodeandID";
            lcList.SelectedIndex = 0;
            DevExpress.Xpf.Core.FloatingContainer.ShowDialogContent(lcList, gridAllocateDetails.View, new Size(250, 200), new DevExpress.Xpf.Core.FloatingContainerParameters()
            {
                ClosedDelegate = (dialogResult) =>
                {
                    try
                    {
                        // The editor is reopened whether or not an item was chosen; with no
                        // selection the row is left unchanged.
                        gridAllocateDetails.View.ShowEditor();
                        if (lcList.EditValue == null)
                        {
                            return;
                        }
                        else
                        {
                            listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = ((CLDetMasterSC)lcList.SelectedItem).DPCode;
                            listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = ((CLDetMasterSC)lcList.SelectedItem).DPID;
                            listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = ((CLDetMasterSC)lcList.SelectedItem).DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                            this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[6];
                            gridAllocateDetails.View.ShowEditor();
                        }
                    }
                    catch (Exception ex)
                    {
                        FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    }
                },
                Title = "Select Dp Code/ID"
            });
        }

        /// <summary>
        /// Makes the stock grid's selected row the working row, unlocks the transaction date and
        /// focuses it. Every row's RowState becomes "A" and the chosen row's becomes "G", so only
        /// one row carries "G". The event args are not read, which lets the Space key pass null.
        /// </summary>
        private void vwInsertStock_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (this.grdInsertStock.SelectedItem != null)
            {
                rowdoubleclickeditem = this.grdInsertStock.SelectedItem as InsertStockDetails;

                this.dttrasdate.IsEnabled = true;
                this.dttrasdate.Focus();
                this.lstInsertStockDetails.ForEach(x => x.RowState = "A");
                rowdoubleclickeditem.RowState = "G";
            }
        }
        private void vwInsertStock_KeyUp(object sender, KeyEventArgs e)
        {
            // Space acts as a double-click on the selected row.
            if (e.Key == Key.Space)
                this.vwInsertStock_RowDoubleClick(sender, null);
        }
        #endregion

        #region ShortKey

        /// <summary>
        /// Y is stored as "1" and N as "2"; these are the CFLAG values tested across this file.
        /// </summary>
        private void FillComboflag()
        {
            lstOpnType.Add(new ComboBoxData()
            {
                DisplayMember = "Y",
                CValueMember = "1"
            });
            lstOpnType.Add(new ComboBoxData()
            {
                DisplayMember = "N",
                CValueMember = "2"
            });
            this.gcflag.DisplayMember = "DisplayMember";
            this.gcflag.ValueMember = "CValueMember";
            this.gcflag.ItemsSource = lstOpnType;
        }
        /// <summary>
        /// Fills the shortcut help grid shown by InfoClick.
        /// </summary>
        private void ShortCutBind()
        {
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data", STr4 = "DEMATUPDATE" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Clear", STr2 = "Alt + D", STr3 = "Clear Data" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Copy ", STr2 = "Alt + C", STr3 = "Copy Multiple Rows" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Capture Text ", STr2 = "Shift + C", STr3 = "Capture Text on Grid" });
            this.lstShortcutInfo.Add(new tbllds() { STr1 = "Paste ", STr2 = "Alt + V", STr3 = "Paste on Clipboard" });
            ShortcutKeyInfo.FillGrid(this.lstShortcutInfo, false);
        }
        /// <summary>
        /// Each toolbar function returns true whatever the action did.
        /// </summary>
        private void CrudNavigation()
        {
            this.btnbasic.RefreshFunc = (() =>
            {
                this.Refreshclick();
                return true;
            });
            this.btnbasic.InfoFunc = (() =>
            {
                this.InfoClick();
                return true;
            });
            this.btnbasic.SaveFunc = (() =>
            {
                this.Saveclick();
                return true;
            });
            this.btnbasic.ClearDataFunc = (() =>
            {
                this.ClearDataclick();
                return true;
            });
        }
        #endregion

        #region Event Methods
        /// <summary>
        /// Needs an exchange code. Clears the current list in place, drops the working row so a new
        /// selection is needed, and requests stock rows for param; the reply replaces the grid's
        /// list.
        /// </summary>
        private void Refreshclick()
        {
            if (!string.IsNullOrWhiteSpace(this.param.ExchCode))
            {
                this.lstInsertStockDetails.Clear();
                this.grdInsertStock.RefreshData();
                this.rowdoubleclickeditem = null;
                this.IsLoading = true;
                proxyday = ServiceFactory.CreateDayToDayClient();
                proxyday.getInsertStockDetailsCompleted += proxyday_getInsertStockDetailsCompleted;
                proxyday.getInsertStockDetailsAsync(this.param);
            }
            else
                MessageHelper.Show("Select Exchange Code", "Exchange Code problem", this.cmbExchange);
        }
        /// <summary>
        /// Shows the shortcut help.
        /// </summary>
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;
        }
        /// <summary>
        /// Checks in order that stock rows exist, one is selected, allocation rows exist, and the
        /// share I/O date lies within the company start and end dates; the first failure shows its
        /// message and returns false. DateTime.Compare above zero means the first date is later.
        /// </summary>
        bool MyValidation()
        {
            if (this.lstInsertStockDetails == null || lstInsertStockDetails.Count == 0)
            {
                MessageHelper.Show("No record available to select", "Record selection problem", this.grdInsertStock);
                return false;
            }
            else if (this.rowdoubleclickeditem == null)
            {
                MessageHelper.Show("Please select the record", "Record selection problem", this.grdInsertStock);
                return false;
            }
            else if (this.listallocategrid == null || this.listallocategrid.Count == 0)
            {
                MessageHelper.Show("No Stock available for Insert", "Record Not Found", this.gridAllocateDetails);
                return false;
            }
            else if (DateTime.Compare(this.LDStartDate, this.dtShareio.DateTime) > 0)
            {
                MessageHelper.Show("Transfer date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtShareio);
                return false;
            }
            else if (DateTime.Compare(this.dtShareio.DateTime, this.LDEndDate) > 0)
            {
                MessageHelper.Show("Transfer date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dtShareio);
                return false;
            }
            else
                return true;
        }
        /// <summary>
        /// Saves only when the allocation view has no validation error and MyValidation passes,
        /// after a Yes confirmation. Every row must have client code and name, a Y flag needs a
        /// date, a DP code needs a DP ID, and total allocated quantity may not exceed param.Qty.
        /// Answering No discards the allocation rows and cached client data.
        /// </summary>
        private void Saveclick()
        {
            if (!this.viewAllocateDetails.HasValidationError && MyValidation())
            {
                try
                {
                    var result = MessageHelper.Show("Would you like to Save Insert Share Transfer Details?", "Save", MsgBoxBtnType.YesNo);
                    if (result == ErrorWindow.Result.Yes)
                    {
                        // Moving to the last row lets the check below read it through FocusedRow.
                        this.viewAllocateDetails.MoveLastRow();

                        if (this.viewAllocateDetails.FocusedRow != null)
                        {
                            var lcClDet = this.viewAllocateDetails.FocusedRow as DematshareInOutEditDetZoom;
                            if (string.IsNullOrWhiteSpace(lcClDet.CCLIENTCODE) || string.IsNullOrWhiteSpace(lcClDet.CCLIENTNAME))
                            {
                                MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;
                            }
                        }
                        // Example: with Qty 100, rows of 60 and 50 total 110 and block the save,
                        // while 60 and 40 pass.
                        double? tqty = 0;
                        int icount = 0;
                        // Every visible row's quantity is summed; a null quantity counts as zero.
                        while (icount < this.gridAllocateDetails.VisibleRowCount)
                        {
                            tqty = tqty + ((double?)gridAllocateDetails.GetCellValue(icount, "NGIVQTY") ?? 0);
                            icount++;
                        }
                        if (tqty > param.Qty)
                        {
                            MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", this.gridAllocateDetails, this.gridAllocateDetails.Columns["NGIVQTY"]);
                            return;
                        }
                        string lcClientCode = string.Empty;
                        string lcClientName = string.Empty;
                        string lcCheckFlag;
                        DateTime? lcExecDate;
                        int lcnRowHandle;
                        string lcDpCode;
                        string lcDpid;
                        icount = 0;
                        // Second pass checks each row; the client check focuses by loop index,
                        // while the flag and DP checks focus by the row's stored NRowhandle.
                        while (icount < this.gridAllocateDetails.VisibleRowCount)
                        {
                            lcClientCode = (string)gridAllocateDetails.GetCellValue(icount, "CCLIENTCODE");
                            lcClientName = (string)gridAllocateDetails.GetCellValue(icount, "CCLIENTNAME");
                            lcCheckFlag = (string)gridAllocateDetails.GetCellValue(icount, "CFLAG");
                            lcExecDate = (DateTime?)gridAllocateDetails.GetCellValue(icount, "DEXECDATE");
                            lcnRowHandle = (int)gridAllocateDetails.GetCellValue(icount, "NRowhandle");
                            lcDpCode = (string)gridAllocateDetails.GetCellValue(icount, "CDPCode");
                            lcDpid = (string)gridAllocateDetails.GetCellValue(icount, "CDPID");
                            if (string.IsNullOrWhiteSpace(lcClientCode) || string.IsNullOrWhiteSpace(lcClientName))
                            {
                                this.viewAllocateDetails.FocusedRowHandle = icount;
                                MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;
                            }
                            if (lcCheckFlag == ("1") && !lcExecDate.HasValue)
                            {
                                this.viewAllocateDetails.FocusedRowHandle = lcnRowHandle;
                                MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["DEXECDATE"]);
                                return;
                            }
                            // A DP code without a DP ID is refused; a DP ID without a code passes.
                            if (!string.IsNullOrWhiteSpace(lcDpCode) && string.IsNullOrWhiteSpace(lcDpid))
                            {
                                this.viewAllocateDetails.FocusedRowHandle = lcnRowHandle;
                                MessageHelper.Show("Dpid Cannot be left empty", "DPCode/Id Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CDPCode"]);
                                return;
                            }
                            icount++;
                        }
                        if (listallocategrid.Count == 0)
                        {
                            MessageHelper.Show("No Stock available for Insert", "Record Not Found");
                            return;
                        }
                        // The service receives the single selected stock row, a snapshot of the
                        // allocation rows and the form parameters.
                        this.passingselecteditemlist.Clear();
                        this.passingselecteditemlist.Add(this.rowdoubleclickeditem);
                        this.IsLoading = true;
                        this.proxyday = ServiceFactory.CreateDayToDayClient();
                        this.proxyday.SaveInsertStockDetailsCompleted += this.proxyday_SaveInsertStockDetailsCompleted;
                        this.proxyday.SaveInsertStockDetailsAsync(this.passingselecteditemlist, this.listallocategrid.ToList(), this.param);
                    }
                    if (result == ErrorWindow.Result.No)
                    {
                        // The grid is unbound before the collection is cleared, and the client
                        // cache is replaced with a new empty list.
                        this.gridAllocateDetails.ItemsSource = null;
                        this.listallocategrid.Clear();
                        this.listgridclients = null;
                        this.listgridclients = new List<CLDetMasterSC>();
                    }
                }
                catch (Exception ex)
                {
                    FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    this.IsLoading = false;
                }
            }
        }

        /// <summary>
        /// Detaches from the save reply, then resets the form only when the result starts with
        /// "99": lists are emptied, a new param keeps only exchange and both dates, the settlement
        /// list is dropped and the step editors are locked again. Any other result leaves the form
        /// as it was.
        /// </summary>
        private void proxyday_SaveInsertStockDetailsCompleted(object sender, DayToDayProxy.SaveInsertStockDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            this.proxyday.SaveInsertStockDetailsCompleted -= this.proxyday_SaveInsertStockDetailsCompleted;
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, ""))
                {
                    if (e.Result.Substring(0, 2) == "99")
                    {
                        MessageHelper.Show("Transfer details updated to Sql Server", "Share Updation");
                        this.CheckingClCd = this.checkingdirectcl = string.Empty;
                        this.listallocategrid.Clear();
                        this.lstInsertStockDetails.Clear();
                        this.grdInsertStock.RefreshData();
                        this._listDelSharesDtls.Clear();
                        this.gridScripDetails.ItemsSource = null;
                        // The new param keeps the exchange and both dates but drops the quantity
                        // and the chosen settlement.
                        this.param = new InsertStockTransferparam()
                        {
                            ExchCode = this.param.ExchCode,
                            Trasdt = this.param.Trasdt,
                            TransDate = this.param.TransDate
                        };
                        this.leExchBookType.EditValue = null;
                        this.leExchBookType.ItemsSource = null;
                        this.txtqty.IsEnabled = this.chkAlcQty.IsEnabled = this.dttrasdate.IsEnabled = this.dtShareio.IsEnabled = this.leExchBookType.IsEnabled = false;
                        this.cmbExchange.Focus();
                    }
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }


        /// <summary>
        /// After a Yes confirmation, resets the form like a successful save, except that
        /// listallocategrid is replaced with a new collection. The allocation grid stays bound to
        /// the old, now empty collection until ClearGrid or CreateRow binds the new one.
        /// </summary>
        private void ClearDataclick()
        {
            this.msg = MessageHelper.Show("Do you want to Clear all data?", "Clear", MsgBoxBtnType.YesNo);
            if (this.msg == ErrorWindow.Result.Yes)
            {
                this.CheckingClCd = this.checkingdirectcl = string.Empty;
                this.listallocategrid.Clear();
                this.lstInsertStockDetails.Clear();
                this.grdInsertStock.RefreshData();
                this._listDelSharesDtls.Clear();
                this.listallocategrid = null;
                this.listallocategrid = new ObservableCollection<DematshareInOutEditDetZoom>();
                this.gridScripDetails.ItemsSource = null;
                this.param = new InsertStockTransferparam()
                {
                    ExchCode = this.param.ExchCode,
                    Trasdt = this.param.Trasdt,
                    TransDate = this.param.TransDate
                };
                this.leExchBookType.EditValue = null;
                this.leExchBookType.ItemsSource = null;
                this.txtqty.IsEnabled = this.chkAlcQty.IsEnabled = this.dttrasdate.IsEnabled = this.dtShareio.IsEnabled = this.leExchBookType.IsEnabled = false;
                this.cmbExchange.Focus();
            }
        }


        #endregion

        #region Services        
        //To bind Exchanges Details
        private void _proxyaddon_getExchangeDetailsWithBookTypeCompleted(object sender, getExchangeDetailsWithBookTypeCompletedEventArgs e)
        {
            // Exchange list reply: binds CODE as both display and value, selects the first
            // exchange and focuses the combo when ErrorHandle returns true and the payload
            // unpacks.
            this._proxyaddon.getExchangeDetailsWithBookTypeCompleted -= new EventHandler<getExchangeDetailsWithBookTypeCompletedEventArgs>(_proxyaddon_getExchangeDetailsWithBookTypeCompleted);
            List<ListContainer> mContainer = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out mContainer))
            {
                this.cmbExchange.ItemsSource = DeCompressor.Execute<List<getExchangemaster>>(mContainer[0].ListItem);
                this.cmbExchange.DisplayMember = "CODE";
                this.cmbExchange.ValueMember = "CODE";
                this.cmbExchange.SelectedIndex = 0;
                this.cmbExchange.Focus();
            }
        }

        /// <summary>
        /// Stock list reply: replaces the stock grid's list when ErrorHandle returns true and the
        /// payload unpacks; otherwise the cleared list from Refresh stays.
        /// </summary>
        private void proxyday_getInsertStockDetailsCompleted(object sender, getInsertStockDetailsCompletedEventArgs e)
        {
            this.IsLoading = false;
            proxyday.getInsertStockDetailsCompleted -= new EventHandler<getInsertStockDetailsCompletedEventArgs>(proxyday_getInsertStockDetailsCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, out mListContainer))
                    this.lstInsertStockDetails = DeCompressor.Execute<List<InsertStockDetails>>(mListContainer[0].ListItem);
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //To Bind Settlement
        private void loMainWebSrv_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs e)
        {
            try
            {
                // Settlement reply. The out argument overwrites lstStlemntMstr, so each reply
                // replaces the list that leExchBookType indexes into.
                this.loMainWebSrv.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(this.loMainWebSrv_getSettlementmasterCompleted);
                this.IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "Transaction Date problem", this.dttrasdate) && DeCompressor.Execute(e.Result, out this.lstStlemntMstr))
                {
                    // A non-empty list enables the settlement lookup; an empty list, an error or
                    // an exception locks it and sends focus back to the transaction date.
                    if (this.lstStlemntMstr.Count > 0)
                    {
                        this.leExchBookType.ItemsSource = this.lstStlemntMstr;
                        this.leExchBookType.IsEnabled = true;
                        this.leExchBookType.Focus();
                    }
                    else
                    {
                        this.leExchBookType.IsEnabled = false;
                        this.leExchBookType.ItemsSource = null;
                        this.leExchBookType.Text = string.Empty;
                        // Focus is queued on the dispatcher so it is applied after the current
                        // work finishes.
                        this.Dispatcher.BeginInvoke(() => this.dttrasdate.Focus());
                    }
                }
                else
                {
                    this.leExchBookType.IsEnabled = false;
                    this.leExchBookType.ItemsSource = null;
                    this.leExchBookType.Text = string.Empty;
                    this.Dispatcher.BeginInvoke(() => this.dttrasdate.Focus());
                }
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                this.Dispatcher.BeginInvoke(() => this.dttrasdate.Focus());
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        //To get Demat Share
        private void proxyday_getSharesDematDetailsCompleted(object sender, getSharesDematDetailsCompletedEventArgs e)
        {
            try
            {
                // Demat details reply: the share date is enabled and focused whatever the outcome;
                // the details grid shows the rows only when some came back.
                this.proxyday.getSharesDematDetailsCompleted -= new EventHandler<getSharesDematDetailsCompletedEventArgs>(proxyday_getSharesDematDetailsCompleted);
                this.IsLoading = false;
                this.dtShareio.IsEnabled = true;
                this.Dispatcher.BeginInvoke(() => this.dtShareio.Focus());
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out this.mContainer))
                {
                    this._listDelSharesDtls = DeCompressor.Execute<List<NotionalProfitLossDerEntity>>(this.mContainer[0].ListItem);
                    if (this._listDelSharesDtls.Count > 0)
                        this.gridScripDetails.ItemsSource = this._listDelSharesDtls;
                    else
                        this.gridScripDetails.ItemsSource = null;
                }
                else
                    this.gridScripDetails.ItemsSource = null;
            }
            catch (Exception ex)
            {
                this.IsLoading = false;
                this.Dispatcher.BeginInvoke(() => this.dttrasdate.Focus());
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region interface methods 
        /// <summary>
        /// Title shown for this screen.
        /// </summary>
        public string GetTitle()
        {
            return "Insert Stock Transfer";
        }

        /// <summary>
        /// No control is named for default focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        /// <summary>
        /// Tears the screen down: detaches handlers, aborts every service client still referenced,
        /// and releases controls and collections. After this no other member of the control can be
        /// used, since most of them touch fields set to null here.
        /// </summary>
        public void Dispose()
        {
            this.gcSearch.RadioButtonChecked -= new System.EventHandler(this.gc_RadioButtonChecked);
            this.gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(this.gridSearch_SearchDone);
            this.gcSearch.Closed -= new System.EventHandler(this.gridSearch_Closed);
            if (this._Addonproxy != null)
            {
                this._Addonproxy.getstockexhcangecodeCompleted -= (src, eE) =>
                {

                };
                this._Addonproxy.Abort();
            }
            this._Addonproxy = null;
            if (this._ClientProxy != null)
            {
                this._ClientProxy.getSearchClientCompleted -= new System.EventHandler<FenraTo.MasterProxy.getSearchClientCompletedEventArgs>(this._ClientProxy_getSearchClientCompleted);
                this._ClientProxy.getClientSearchbyClientCodeCompleted -= (src, eE) =>
                {
                };
                this._ClientProxy.getClientSearchbyClientCodeCompleted -= (src, eE) =>
                {
                };
                this._ClientProxy.Abort();
            }
            this._ClientProxy = null;
            if (this._proxyaddon != null)
            {
                this._proxyaddon.getExchangeDetailsWithBookTypeCompleted -= new System.EventHandler<FenraTo.AddonProxy.getExchangeDetailsWithBookTypeCompletedEventArgs>(this._proxyaddon_getExchangeDetailsWithBookTypeCompleted);
                this._proxyaddon.Abort();
            }
            this._proxyaddon = null;
            if (this.proxyday != null)
            {
                this.proxyday.CheckSettlementCompleted -= (src, eEE) =>
                {

                };
                this.proxyday.getSharesDematDetailsCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.getSharesDematDetailsCompletedEventArgs>(this.proxyday_getSharesDematDetailsCompleted);
                this.proxyday.getInsertStockDetailsCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.getInsertStockDetailsCompletedEventArgs>(this.proxyday_getInsertStockDetailsCompleted);
                this.proxyday.SaveInsertStockDetailsCompleted -= new System.EventHandler<FenraTo.DayToDayProxy.SaveInsertStockDetailsCompletedEventArgs>(this.proxyday_SaveInsertStockDetailsCompleted);

                this.proxyday.Abort();
            }
            this.proxyday = null;
            if (this.loMainWebSrv != null)
            {
                this.loMainWebSrv.getSettlementmasterCompleted -= new System.EventHandler<FenraTo.MainReportProxy.getSettlementmasterCompletedEventArgs>(this.loMainWebSrv_getSettlementmasterCompleted);
                this.loMainWebSrv.Abort();
            }
            this.loMainWebSrv = null;
            if (this.mClient != null)
            {
                this.mClient.getDirectClCodedetCompleted -= (src, eE) =>
                {

                };
                this.mClient.Abort();
            }
            this.mClient = null;
            this._DpCode.DefaultButtonClick -= new System.Windows.RoutedEventHandler(this._DpCode_DefaultButtonClick);
            this.viewAllocateDetails.KeyDown -= new System.Windows.Input.KeyEventHandler(this.viewAllocateDetails_KeyDown);
            this.txtqty.Validate -= new DevExpress.Xpf.Editors.Validation.ValidateEventHandler(this.txtqty_Validate);
            this.dtShareio.LostFocus -= new System.Windows.RoutedEventHandler(this.dtShareio_LostFocus);
            this.dtShareio.GotFocus -= new System.Windows.RoutedEventHandler(this.dtShareio_GotFocus);
            this.leExchBookType.SelectedIndexChanged -= new System.Windows.RoutedEventHandler(this.leExchBookType_SelectedIndexChanged);
            this.vwInsertStock.RowDoubleClick -= new DevExpress.Xpf.Grid.RowDoubleClickEventHandler(this.vwInsertStock_RowDoubleClick);
            this.vwInsertStock.KeyUp -= new System.Windows.Input.KeyEventHandler(this.vwInsertStock_KeyUp);
            this._listDelSharesDtls.Clear();
            this._listDelSharesDtls = null;
            if (this.addRowItem != null)
                this.addRowItem.DataContext = null;
            this.addRowItem = null;
            this.btntransdt.DataContext = null;
            this.btntransdt = null;
            this.CheckingClCd = this.checkingdirectcl = null;
            this.chkAlcQty.DataContext = null;
            this.chkAlcQty = null;
            this.clcomplistDelSharesDtls.Clear();
            this.clcomplistDelSharesDtls = null;
            if (this.cmbExchange != null)
            {
                this.cmbExchange.DataContext = null;
                this.cmbExchange.ItemsSource = null;
                this.cmbExchange.DisplayMember = null;
                this.cmbExchange.ValueMember = null;
                this.cmbExchange = null;
            }
            if (this.addRowItem != null)
                this.deleteRowItem.DataContext = null;
            this.deleteRowItem = null;
            this.dtShareio.DataContext = null;
            this.dtShareio = null;
            this.dttrasdate.DataContext = null;
            this.dttrasdate = null;
            this.gcflag = null;
            this.gClCode.DataContext = null;
            this.gClCode = null;
            this.gclname.DataContext = null;
            this.gclname = null;
            this.gcSearch.DataContext = null;
            this.gcSearch = null;
            this.gDCCode.DataContext = null;
            this.gDCCode = null;
            this.gDCname.DataContext = null;
            this.gDCname = null;
            this.gDesc.DataContext = null;
            this.gDesc = null;
            this.gDpCode.DataContext = null;
            this.gDpCode = null;
            this.gDPID.DataContext = null;
            this.gDPID = null;
            this.gesclient = null;
            this.gExdate.DataContext = null;
            this.gExdate = null;
            this.gflag.DataContext = null;
            this.gflag = null;
            this.gQty = null;
            this.gQty = null;
            this.grdColumnGenerate.DataContext = null;
            this.grdColumnGenerate = null;
            // Drops the row template resource held by the control.
            this.Resources["greenBackgroundTemplateRow"] = null;
            if (this.gridAllocateDetails != null)
            {
                this.gridAllocateDetails.View.DataContext = null;
                this.gridAllocateDetails.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(this.gridAllocateDetails_CurrentItemChanged);
                this.gridAllocateDetails.TotalSummary.Clear();
                this.gridAllocateDetails.ItemsSource = null;
                this.gridAllocateDetails.Columns.Clear();
                this.gridAllocateDetails = null;
                this.viewAllocateDetails = null;
            }
            this.gridcomplistDelSharesDtls.Clear();
            this.gridcomplistDelSharesDtls = null;
            if (this.gridScripDetails != null)
            {
                this.gridScripDetails.View.DataContext = null;
                this.gridScripDetails.TotalSummary.Clear();
                this.gridScripDetails.ItemsSource = null;
                this.gridScripDetails.Columns.Clear();
                this.gridScripDetails = null;
                this.vwScripDetails = null;
            }
            // Clears the pipe-separated column spec strings.
            this.lcFieldName = this.lcFieldHeader = this.lnColumnWidth = this.lcDataType = this.lcColumnVisible = this.lcColumnSummary = null;
            if (this.leExchBookType != null)
            {
                if (this.leExchBookType.GetGridControl() != null)
                {
                    this.leExchBookType.DataContext = null;
                    this.leExchBookType.ItemsSource = null;
                    this.leExchBookType.GetGridControl().Columns.Clear();
                    this.leExchBookType = null;
                }
            }
            this.listallocategrid.Clear();
            this.listallocategrid = null;
            this.listgridclients.Clear();
            this.listgridclients = null;
            this.lstOpnType.Clear();
            this.lstOpnType = null;
            this.lstShortcutInfo.Clear();
            this.lstShortcutInfo = null;
            this.mContainer.Clear();
            this.mContainer = null;
            this.mListContainer.Clear();
            this.mListContainer = null;
            this.lstStlemntMstr.Clear();
            this.lstStlemntMstr = null;
            this.mSearchBox.DataContext = null;
            this.mSearchBox = null;
            this.passingselecteditemlist.Clear();
            this.passingselecteditemlist = null;
            this.rowdoubleclickeditem = new InsertStockDetails();
            this.rowdoubleclickeditem = null;
            this.txtqty.DataContext = null;
            this.txtqty.Text = null;
            this.txtqty = null;
            this.lstInsertStockDetails.Clear();
            this.lstInsertStockDetails = null;
            if (this.grdInsertStock != null)
            {
                this.grdInsertStock.View.DataContext = null;
                this.grdInsertStock.TotalSummary.Clear();
                this.grdInsertStock.ItemsSource = null;
                this.grdInsertStock.Columns.Clear();
                this.grdInsertStock = null;
                this.vwInsertStock = null;
            }
            if (this.viewAllocateDetails != null)
            {
                this.viewAllocateDetails.FocusedColumnChanged -= new DevExpress.Xpf.Grid.FocusedColumnChangedEventHandler(this.viewAllocateDetails_FocusedColumnChanged);
                this.viewAllocateDetails.PreviewKeyPressed -= new System.EventHandler<AppControls.PreviewKeyPressedArgs>(this.viewAllocateDetails_PreviewKeyPressed);
                this.viewAllocateDetails.ShowingEditor -= new DevExpress.Xpf.Grid.ShowingEditorEventHandler(this.viewAllocateDetails_ShowingEditor);
                this.viewAllocateDetails.Grid.ItemsSource = null;
                this.viewAllocateDetails.DataContext = null;
            }
            this.viewAllocateDetails = null;
            if (this.vwInsertStock != null)
            {
                this.vwInsertStock.Grid.ItemsSource = null;
                this.vwInsertStock.DataContext = null;
            }
            this.vwInsertStock = null;
            // LayoutRoot's DataContext is what param reads and writes, so it is cleared before
            // LayoutRoot itself is released.
            this.LayoutRoot.DataContext = null;
            this.param = new InsertStockTransferparam();
            this.param = null;
            this.Content = null;
            this.DataContext = null;
            this.LayoutRoot = null;
        }

        #endregion

        #region search

        /// <summary>
        /// Fills the six parallel spec strings for the client search grid, eight columns each, and
        /// builds its columns. Example: the first position in every string gives header "Client
        /// Code", field CCLIENTCODE, width 80, type C, visible Y and no summary.
        /// </summary>
        void ClientColumnGenerator()
        {
            try
            {
                lcFieldHeader = "Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";
                lnColumnWidth = "80|250|120|120|180|180|180|150";
                lcDataType = "C|C|C|C|C|C|C|C";
                lcFieldName = "CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcColumnVisible = "Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = "N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType, lcColumnSummary, this.gcSearch.GridControl);
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Attaches the search dialog handlers, builds its columns and shows it.
        /// </summary>
        void clientGridUDS()
        {
            gcSearch.RadioButtonChecked += new System.EventHandler(this.gc_RadioButtonChecked);
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(this.gridSearch_SearchDone);
            this.gcSearch.Closed += new System.EventHandler(this.gridSearch_Closed);
            ClientColumnGenerator();
            gcSearch.ShowDialog();
        }


        /// <summary>
        /// Turns the clicked radio label into a search key: "All" becomes "Refresh", "0-9" is
        /// passed as is, and any other label gets "%" appended, so "A" becomes "A%". The handler
        /// adds itself at the start and removes itself after the call, leaving its subscription
        /// count unchanged.
        /// </summary>
        private void gc_RadioButtonChecked(object sender, System.EventArgs e)
        {
            try
            {
                string lcClCode = ((ContentControl)sender).Content.ToString();
                gcSearch.RadioButtonChecked += new System.EventHandler(this.gc_RadioButtonChecked);
                ClientColumnGenerator();
                if (lcClCode == "All")
                    lcClCode = "Refresh";
                else if (lcClCode == "0-9")
                    lcClCode = "0-9";
                else
                    lcClCode = lcClCode + "%";

                _ClientProxy = ServiceFactory.CreateMasterClient();
                // The loading panel is hidden again by the search reply handler.
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted += new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                _ClientProxy.getSearchClientAsync(lcClCode, "");
                gcSearch.RadioButtonChecked -= new System.EventHandler(this.gc_RadioButtonChecked);

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// When a result row is chosen, copies its client code and name into the focused allocation
        /// row and hides the dialog.
        /// </summary>
        private void gridSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    getSearchData Val = this.gcSearch.GridControl.SelectedItem as getSearchData;
                    this.gridAllocateDetails.SetCellValue(this.gridAllocateDetails.View.FocusedRowHandle, "CCLIENTCODE", Val.CCLIENTCODE);
                    this.gridAllocateDetails.SetCellValue(this.gridAllocateDetails.View.FocusedRowHandle, "CCLIENTNAME", Val.CCLIENTNAME);
                    this.gcSearch.Hide();
                    completedWork = false;
                    return;
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// On close, hides the dialog, detaches the radio and close handlers and returns the user
        /// to the first allocation column with its editor open.
        /// </summary>
        private void gridSearch_Closed(object sender, System.EventArgs e)
        {
            try
            {
                gcSearch.Hide();
                gcSearch.RadioButtonChecked -= new System.EventHandler(this.gc_RadioButtonChecked);
                gcSearch.Closed -= new System.EventHandler(this.gridSearch_Closed);
                this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[0];
                this.gridAllocateDetails.View.ShowEditor();
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Search reply: clears the loading panel, rebuilds the columns and shows the rows sorted
        /// by client name; an empty result shows a message and clears the grid.
        /// </summary>
        private void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            try
            {
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getSearchData> SearchList = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, "", null, "") && DeCompressor.Execute(e.Result, e.Error, out SearchList))
                {
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();
                    if (SearchList.Count == 0)
                    {
                        MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    gcSearch.ItemsSource = SearchList.OrderBy(x => x.CCLIENTNAME);
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Transaction
        /// <summary>
        /// Decides whether a key on the allocation grid should append a row; it never does from the
        /// flag column. Tab counts only on the last visible column of the last row, Return on any
        /// of the last four. Example: with 10 visible columns, indexes 6 to 9 qualify for Return
        /// and only 9 for Tab.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            var columnFieldName = grid.CurrentColumn.FieldName;
            if (columnFieldName != "CFLAG")
            {
                if (e.Key == Key.Tab)
                    return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1;
                else if (e.Key == Key.Return)
                    return view.FocusedRowHandle == grid.VisibleRowCount - 1 && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 4;
                else
                    return false;
            }
            return false;
        }
        /// <summary>
        /// Appends an allocation row holding the quantity still unallocated. The focused row must
        /// have a client code and, if its flag is Y, an execution date; the current total must be
        /// below param.Qty. Example: Qty 100 with rows of 30 and 50 adds a row of 20; rows already
        /// totalling 100 are refused.
        /// </summary>
        void CreateRow()
        {
            double? lcQty = 0;
            int icount = 0;
            while (icount < this.gridAllocateDetails.VisibleRowCount)
            {
                lcQty = lcQty + (double?)gridAllocateDetails.GetCellValue(icount, "NGIVQTY");
                icount++;
            }
            string lcClCode = (string)this.gridAllocateDetails.GetCellValue(this.viewAllocateDetails.FocusedRowHandle, "CCLIENTCODE");
            string lcFlag = (string)this.gridAllocateDetails.GetCellValue(this.viewAllocateDetails.FocusedRowHandle, "CFLAG");
            DateTime? lcExecDate = (DateTime?)this.gridAllocateDetails.GetCellValue(this.viewAllocateDetails.FocusedRowHandle, "DEXECDATE");
            if (string.IsNullOrWhiteSpace(lcClCode))
            {
                MessageHelper.Show("Client Code Cannot be Empty", "Message", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                return;
            }
            if ((lcFlag == "1") && !lcExecDate.HasValue)
            {
                MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["DEXECDATE"]);
                return;
            }
            if (lcQty >= param.Qty)
            {
                MessageHelper.Show("Final Quantity exceeded, cannot add new client", "Quantity Problem", this.gridAllocateDetails, this.gridAllocateDetails.Columns["NGIVQTY"]);
                return;
            }
            else
            {
                if (this.viewAllocateDetails.FocusedRowHandle >= 0)
                {
                    // The single-space client code and name count as blank to IsNullOrWhiteSpace,
                    // so save and row checks still catch a row the user never filled.
                    listallocategrid.Add(new DematshareInOutEditDetZoom
                    {
                        CCLIENTCODE = " ",
                        CCLIENTNAME = " ",
                        CDCCODE = "",
                        CDCNAME = "",
                        CDPCode = "",
                        CDPID = " ",
                        CFLAG = "2",
                        CDESC = " ",
                        NGIVQTY = param.Qty - lcQty,
                        NRowhandle = this.viewAllocateDetails.FocusedRowHandle < 0 ? 0 : this.viewAllocateDetails.FocusedRowHandle + 1,
                        CALLOCCODE = this.rowdoubleclickeditem.CCLIENTCODE,
                        CBOOKTYPECODE = rowdoubleclickeditem.CBOOKTYPECODE,
                        CEXCHCODE = rowdoubleclickeditem.CEXCHCODE,
                        CRECDEPOSITORY = rowdoubleclickeditem.CRECDEPOSITORY,
                        CDEMAT = "SYS19",
                        NRECQTY = Convert.ToDouble(rowdoubleclickeditem.NRECQTY),
                        CISINCODE = rowdoubleclickeditem.CISINCODE,
                        DEXECDATE = rowdoubleclickeditem.DTRANSFERDATE,
                        DTOFTRAN = rowdoubleclickeditem.DTRANSACTIONDATE,
                        NSETTLEMENT = rowdoubleclickeditem.NSETTLEMENT,
                        NTRANSACTION = Convert.ToInt64(rowdoubleclickeditem.NTRANSACTION),
                        CSCRIPCODE = rowdoubleclickeditem.CSCRIPCODE
                    });
                }
                // Rebinding the collection and committing the edit makes the new row appear in the
                // grid.
                this.gridAllocateDetails.ItemsSource = listallocategrid;
                this.gridAllocateDetails.View.CommitEditing();
            }
        }
        /// <summary>
        /// Looks up a direct client for the row's client code and fills direct client name, DP
        /// code, DP ID and depository label, then moves to column index 6. The call is skipped when
        /// either code is blank or the direct code matches the last one found; an unknown code
        /// shows a message and clears those fields.
        /// </summary>
        void directClValid(string calledfrom, string maincode, string directcode)
        {
            this.gDpCode.AllowEditing = DefaultBoolean.True;
            mClient = ServiceFactory.CreateMasterClient();
            if (!string.IsNullOrWhiteSpace(maincode) && !string.IsNullOrWhiteSpace(directcode))
            {
                if (checkingdirectcl != directcode)
                {
                    mClient.getDirectClCodedetCompleted += new EventHandler<FenraTo.MasterProxy.getDirectClCodedetCompletedEventArgs>((src, eE) =>
                    {
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(eE.Error, "", null, "") && DeCompressor.Execute(eE.Result, out mListContainer, true))
                        {
                            List<CLDetMasterSC> DepCode = new List<CLDetMasterSC>();
                            DepCode = DeCompressor.Execute<List<CLDetMasterSC>>(mListContainer[0].ListItem);
                            if (DepCode.Count > 0)
                            {
                                // Stores the code returned by the service, so a repeat check of
                                // the same code is skipped.
                                checkingdirectcl = DepCode[0].Clientcode;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDCNAME = DepCode[0].Clientname;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = DepCode[0].DPCode;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = DepCode[0].DPID;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = DepCode[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                                this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[6];
                                gridAllocateDetails.View.ShowEditor();
                            }
                            else
                            {
                                checkingdirectcl = string.Empty;
                                mSearchBox.ItemsSource = null;
                                MessageHelper.Show("Direct Client Code Does Not Exist in the Direct Client Master", "No Data", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CDCCODE"]);
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDCNAME = listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = null;
                                return;
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    });
                    IsLoading = true;
                    mClient.getDirectClCodedetAsync(maincode, directcode);
                }
            }
        }
        /// <summary>
        /// Checks a client code against the client master and fills the row from it. A blank code
        /// shows a message and unlocks the row's columns. Otherwise the reply replaces
        /// listgridclients, merges in earlier client rows, and picks a DP account for the client by
        /// priority.
        /// </summary>
        void ClientvalidFun(string calledfrom, string clcode)
        {
            // Captured before the asynchronous call, so the reply writes into the row that was
            // focused when the check started.
            int gridrowhandle = this.gridAllocateDetails.View.FocusedRowHandle;
            try
            {
                if (string.IsNullOrWhiteSpace(clcode))
                {
                    CheckingClCd = string.Empty;
                    MessageHelper.Show("Client Code can not be left Empty", "No Client Code", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                    this.gDCCode.AllowEditing = this.gDpCode.AllowEditing = this.gQty.AllowEditing = this.gflag.AllowEditing = DefaultBoolean.True;
                    return;
                }
                else if (CheckingClCd != clcode)
                {
                    this._ClientProxy = ServiceFactory.CreateMasterClient();
                    this._ClientProxy.getClientSearchbyClientCodeCompleted += (src, eE) =>
                    {
                        this.IsLoading = false;
                        try
                        {

                            if (DeCompressor.ErrorHandle(eE.Error, "", null, "") && DeCompressor.Execute(eE.Result, out this.mContainer))
                            {
                                List<CLDetMasterSC> clDet = new List<CLDetMasterSC>();
                                // Earlier client rows are kept; if there is no cache yet they are
                                // rebuilt from the allocation rows' own client and DP values.
                                if (this.listgridclients.Count > 0)
                                {
                                    clDet = new List<CLDetMasterSC>(this.listgridclients);
                                }
                                else
                                {
                                    if (this.listallocategrid.Count > 0)
                                    {
                                        foreach (DematshareInOutEditDetZoom lc in this.listallocategrid)
                                        {
                                            clDet.Add(new CLDetMasterSC() { DPCode = lc.CDPCode, DPID = lc.CDPID, Clientcode = lc.CCLIENTCODE, Clientname = lc.CCLIENTNAME, ProdCd = lc.NProdCd,CDPCode=lc.CDPCode });
                                        }
                                    }
                                }

                                this.listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(this.mContainer[0].ListItem);
                                // An unknown code from the grid shows a message, clears the row's
                                // client-derived fields and unlocks its columns.
                                if (this.listgridclients.Count == 0 && calledfrom == "grid")
                                {
                                    CheckingClCd = string.Empty;

                                    if (calledfrom == "grid")
                                    {
                                        MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                                        listallocategrid[gridrowhandle].CCLIENTNAME = listallocategrid[gridrowhandle].CBRANCHCODE = listallocategrid[gridrowhandle].CDPCode = listallocategrid[gridrowhandle].CDPID = listallocategrid[gridrowhandle].CODE = null;
                                        listallocategrid[gridrowhandle].NProdCd = null;
                                        this.gDCCode.AllowEditing = this.gDpCode.AllowEditing = this.gQty.AllowEditing = this.gflag.AllowEditing = DefaultBoolean.True;
                                        return;
                                    }
                                }
                                else
                                {
                                    if (calledfrom == "grid")
                                    {
                                        // The exchange's display text is compared with each client
                                        // row's cExchange below.
                                        var tcSelectedExchange = cmbExchange.DisplayText;
                                        string lcDpId = string.Empty;
                                        string lcDpCode = string.Empty;
                                        short lcProdCd = 0;
                                        listgridclients.AddRange(clDet);
                                        // Rows for this client with no cFirmBen value are dropped
                                        // before selection.
                                        listgridclients.RemoveAll(x => x.cFirmBen == null && x.Clientcode == clcode);
                                        // The client's own rows with payout, restrict and default
                                        // values all set; the first of them supplies name, branch
                                        // and CODE below.
                                        List<CLDetMasterSC> listrestrictclients = listgridclients.Where(p => p.Clientcode.Equals(clcode) && p.cPayoutstatusquo != null && p.cRestrict != null && p.cDefault != null).ToList();
                                        ((LookUpEditSettings)this.gDpCode.EditSettings).ItemsSource = listgridclients;
                                        // Rows whose CODE does not start with "Br-" get a DP
                                        // account picked by the first rule that matches. With
                                        // payout status "AR" or "AF": unrestricted, not firm-ben,
                                        // POA Y on this exchange, then on another exchange, then
                                        // without the POA condition on this exchange and then
                                        // another. Otherwise firm-ben Y rows on this exchange and
                                        // then another come first, followed by the same four
                                        // rules.
                                        if (!listrestrictclients[0].Code.StartsWith("Br-"))
                                        {
                                            List<CLDetMasterSC> tClDet;
                                            if (listrestrictclients[0].cPayoutstatusquo == "AR" || listrestrictclients[0].cPayoutstatusquo == "AF")
                                            {
                                                tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                            }
                                            else
                                            {
                                                tClDet = listrestrictclients.Where(p => p.cFirmBen.Equals("Y") && p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cFirmBen.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange)).ToList();
                                                if (tClDet.Count == 0)
                                                    tClDet = listrestrictclients.Where(p => p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange)).ToList();
                                            }
                                            // The first matching row gives DP code, DP ID and
                                            // product; with no match these stay empty and zero.
                                            if (tClDet.Count > 0)
                                            {
                                                lcDpCode = tClDet[0].DPCode;
                                                lcDpId = tClDet[0].DPID;
                                                lcProdCd = Convert.ToInt16(tClDet[0].ProdCd);
                                            }
                                        }
                                        // No DP code forces flag N ("2"); otherwise the focused
                                        // row's current flag is kept.
                                        var lcFlag = string.IsNullOrEmpty(lcDpCode.Trim())
                                            ? "2"
                                            : this.gridAllocateDetails.GetCellValue(this.gridAllocateDetails.View.FocusedRowHandle, "CFLAG").ToString();
                                        // A DPID starting with "IN" gives the first depository
                                        // label; any other DPID, including an empty one, gives the
                                        // second.
                                        this.listallocategrid[gridrowhandle].CGIVDEPOSITORY = lcDpId.StartsWith("IN") ? "NSDL" : "CDSL";
                                        this.listallocategrid[gridrowhandle].CCLIENTNAME = listrestrictclients[0].Clientname;
                                        this.listallocategrid[gridrowhandle].CDPCode = lcDpCode;
                                        this.listallocategrid[gridrowhandle].CDPID = lcDpId;
                                        this.listallocategrid[gridrowhandle].CBRANCHCODE = listrestrictclients[0].BrCd;
                                        this.listallocategrid[gridrowhandle].NProdCd = lcProdCd;
                                        this.listallocategrid[gridrowhandle].CODE = listrestrictclients[0].Code;
                                        this.listallocategrid[gridrowhandle].CFLAG = lcFlag;
                                        this.gridAllocateDetails.Focus();
                                        this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[2];
                                        this.gridAllocateDetails.View.ShowEditor();
                                        // When the first row of the merged client list has a CODE
                                        // starting with "Br-", the row is set to flag Y with the
                                        // share date as execution date and the direct client, DP
                                        // code and flag columns are unlocked; otherwise those
                                        // columns and quantity are locked.
                                        if (listgridclients[0].Code.StartsWith("Br-"))
                                        {
                                            this.listallocategrid[gridrowhandle].CFLAG = "1";
                                            this.listallocategrid[gridrowhandle].DEXECDATE = param.TransDate;
                                            this.gDCCode.AllowEditing = this.gDpCode.AllowEditing = this.gflag.AllowEditing = DefaultBoolean.True;
                                        }
                                        else
                                        {
                                            this.gDCCode.AllowEditing = this.gDpCode.AllowEditing = this.gQty.AllowEditing = this.gflag.AllowEditing = DefaultBoolean.False;
                                        }
                                    }
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                        }
                    };
                    this.IsLoading = true;
                    this._ClientProxy.getClientSearchbyClientCodeAsync(clcode, "");
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// A missing or non-positive quantity shows a message and unlocks the flag. Otherwise all
        /// allocation quantities are summed and compared with param.Qty. Example: Qty 100 with rows
        /// of 70 and 40 gives 110 and shows the exceeded message.
        /// </summary>
        void validateQty(double? qty)
        {
            //retriction for qty to exceed the main qty
            if ((qty <= 0 && qty.HasValue) || !qty.HasValue)
            {
                MessageHelper.Show("Share Inward Outward Quantity cannot be less than or equal to zero", "No Qty", this.gridAllocateDetails, this.gridAllocateDetails.Columns["NGIVQTY"]);
                gQty.TabStop = true;
                this.gflag.AllowEditing = DefaultBoolean.True;
            }
            else
            {
                double? tqty = 0;
                int icount = 0;
                while (icount < this.gridAllocateDetails.VisibleRowCount)
                {
                    tqty = tqty + (double?)gridAllocateDetails.GetCellValue(icount, "NGIVQTY");
                    icount++;
                }

                if (tqty > param.Qty)
                {
                    MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", this.gridAllocateDetails, this.gridAllocateDetails.Columns["NGIVQTY"]);
                    this.gflag.TabStop = true;
                    this.gflag.AllowEditing = DefaultBoolean.True;
                }
                else
                {
                    this.gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    this.gflag.AllowFocus = true;
                }
            }
        }
        /// <summary>
        /// Needs cached client rows and a non-blank DP code. Finds a cached row with the same
        /// trimmed DP code for the focused row's client and copies its DP ID, depository label,
        /// branch and product, then locks quantity editing; no match shows a message naming the
        /// code and client.
        /// </summary>
        void validateDp(string dpcode, string dpid)
        {
            if (listgridclients.Count > 0 && !string.IsNullOrWhiteSpace(dpcode))
            {
                if (!string.IsNullOrWhiteSpace(dpcode))
                {
                    var lcClCode = listallocategrid[this.gridAllocateDetails.View.FocusedRowHandle].CCLIENTCODE;
                    var found = listgridclients.Where(p => p.DPCode.Trim() == dpcode.Trim() && p.Clientcode.Equals(lcClCode)).ToList();
                    if (found.Count > 0)
                    {
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = found[0].DPID;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = found[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CBRANCHCODE = found[0].BrCd;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].NProdCd = found[0].ProdCd;
                        this.gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        this.gQty.AllowFocus = true;
                    }
                    else
                    {
                        MessageHelper.Show("DP Code selected " + dpcode + " is not belongs to Clientcode " + lcClCode, "", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CDPCode"]);
                    }
                }
            }

        }
        /// <summary>
        /// After a Yes confirmation deletes the focused row, except when it is the only row in the
        /// grid and is focused at handle 0.
        /// </summary>
        void DeleteRow()
        {
            var result = MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", MsgBoxBtnType.YesNo);
            if (result == ErrorWindow.Result.Yes)
            {
                if (this.viewAllocateDetails.FocusedRowHandle == 0 & this.gridAllocateDetails.VisibleRowCount == 1)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", this.gridAllocateDetails, this.gridAllocateDetails.Columns["CCLIENTCODE"]);
                }
                else
                {
                    this.viewAllocateDetails.DeleteRow(this.viewAllocateDetails.FocusedRowHandle);
                    this.gridAllocateDetails.Focus();
                    this.gridAllocateDetails.CurrentColumn = this.gridAllocateDetails.Columns[0];
                }
            }
        }
        /// <summary>
        /// Unlocks every editable column and resets the allocation grid to one row holding the
        /// whole param.Qty with flag N and the current date and time as execution date, taking the
        /// other fields from the selected stock row.
        /// </summary>
        void ClearGrid()
        {
            try
            {
                this.gDesc.AllowEditing = this.gExdate.AllowEditing = this.gflag.AllowEditing = this.gQty.AllowEditing = this.gDPID.AllowEditing = this.gDpCode.AllowEditing = this.gDCname.AllowEditing = this.gDCCode.AllowEditing = this.gclname.AllowEditing = this.gClCode.AllowEditing = DefaultBoolean.True;
                this.listallocategrid.Clear();
                this.listallocategrid.Add(new DematshareInOutEditDetZoom
                {
                    CCLIENTCODE = " ",
                    CCLIENTNAME = " ",
                    CDCCODE = "",
                    CDCNAME = "",
                    CDPCode = "",
                    CDPID = " ",
                    CFLAG = "2",
                    CDESC = " ",
                    NGIVQTY = param.Qty,
                    NRowhandle = this.viewAllocateDetails.FocusedRowHandle < 0 ? 0 : this.viewAllocateDetails.FocusedRowHandle + 1,
                    CALLOCCODE = this.rowdoubleclickeditem.CCLIENTCODE,
                    CBOOKTYPECODE = rowdoubleclickeditem.CBOOKTYPECODE,
                    CEXCHCODE = rowdoubleclickeditem.CEXCHCODE,
                    CRECDEPOSITORY = rowdoubleclickeditem.CRECDEPOSITORY,
                    CDEMAT = "SYS19",
                    NRECQTY = Convert.ToDouble(rowdoubleclickeditem.NRECQTY),
                    CISINCODE = rowdoubleclickeditem.CISINCODE,
                    DEXECDATE = DateTime.Now,
                    DTOFTRAN = rowdoubleclickeditem.DTRANSACTIONDATE,
                    NSETTLEMENT = rowdoubleclickeditem.NSETTLEMENT,
                    NTRANSACTION = Convert.ToInt64(rowdoubleclickeditem.NTRANSACTION),
                    CSCRIPCODE = rowdoubleclickeditem.CSCRIPCODE
                });
                // Setting ItemsSource to null first forces the grid to rebind to the collection.
                this.gridAllocateDetails.ItemsSource = null;
                this.gridAllocateDetails.ItemsSource = listallocategrid;
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion        
        
        #region Calling Methods

        /// <summary>
        /// Requests the settlement list for param.Trasdt when the transaction date editor's value
        /// lies within the company start and end dates; otherwise shows a message and sends
        /// nothing. The reply is handled by loMainWebSrv_getSettlementmasterCompleted.
        /// </summary>
        private void CallSettlement()
        {
            if (DateTime.Compare(this.LDStartDate, this.dttrasdate.DateTime) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dttrasdate);
            }
            else if (DateTime.Compare(this.dttrasdate.DateTime, this.LDEndDate) > 0)
            {
                MessageHelper.Show("Transaction date does not fall within the dates specified in Setup Parameters", "Transaction Date problem", this.dttrasdate);
            }
            else
            {
                this.IsLoading = true;
                this.loMainWebSrv = ServiceFactory.CreateMainReportsClient();
                this.loMainWebSrv.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(this.loMainWebSrv_getSettlementmasterCompleted);
                this.loMainWebSrv.getSettlementmasterAsync(9, "", "", 0, Convert.ToDateTime(this.param.Trasdt));
            }
        }

        #endregion
    }
}
#pragma warning restore 1591
