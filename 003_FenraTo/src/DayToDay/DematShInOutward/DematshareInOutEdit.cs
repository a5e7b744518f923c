/*
 * Lets a user pick a settlement, load the demat share receipts for it, and split one receipt's
 * quantity across client allocation rows before saving them through the day-to-day service.
 * Control runs from the transaction date to an async settlement-master load, then through
 * ExchDetail, which derives the settlement strings and date range, to Refresh, which fills
 * grdDematShareEdt. Double-clicking a receipt chains an exchange-code lookup, a settlement lock
 * check and a detail load into gridAllocateDetails. Edits are checked mostly when focus leaves a
 * column, often through async client lookups whose callbacks write back into listallocategrid by
 * row handle. listallocategrid, listgridclients, rowdoubleclickeditem and the bound param model
 * are shared across grid handlers, validation and save, and several handlers unhook themselves
 * while they move focus so they do not re-enter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using AppControls;
using FenraTo;
using Model;
using System.Collections;
using System.Collections.ObjectModel;
using System.Windows.Interop;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using System.Windows.Controls.Primitives;
using DevExpress.Data.Filtering;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using FenraTo.DayToDayProxy;
using FenraTo.AddonProxy;
using System.Globalization;
using FenraTo.MainReportProxy;

namespace FenraTo.DayToDay.DematShInOutward
{
    /// <summary>
    /// Interaction logic for DematshareInOutEdit.xaml
    /// </summary>
    public partial class DematshareInOutEdit : BaseControl, IBaseControl
    {
        #region "Class Variable"
        /// <summary>
        /// Settlement text produced by Helper.ExchBookSettleSepCashFO with its "Sauda" wording
        /// turned into "Demat"; fnRefreshClick treats null or empty as "no settlement chosen", and
        /// the search windows send it to the service.
        /// </summary>
        private string tcTempSettlement = null;
        /// <summary>
        /// Cash and FO parts of the settlement selection, rewritten the same way as
        /// tcTempSettlement; search requests are sent only when at least one of them is non-empty,
        /// and Refresh uses CashString as the detail filter.
        /// </summary>
        private string CashString = null;
        private string FoString = null;
        private string tcExchangecode = string.Empty;
        private string tcSelectedExchange = string.Empty;
        private string tcBooktypecode = string.Empty;
        private string lcXmlFileName = string.Empty;
        private Uploader objUploader;
        private string CurrCRUDState = string.Empty;
        private string cUserState = string.Empty;
        private ErrorWindow.Result msg;
        private int tnVallan = 0;
        /// <summary>
        /// Set to 11 by leExchBookTypeLoad and passed as the first argument of the
        /// settlement-master request.
        /// </summary>
        private int tnAnglSelectionExch = 0;
        /// <summary>
        /// True until the first settlement-master reply is handled; while true, a failed reply is
        /// dropped without a message and focus goes to the date editor instead of the settlement
        /// lookup.
        /// </summary>
        private bool bPageLoad = true;
        /// <summary>
        /// Set by viewAllocateDetails_CellValueChanged for the last edited cell; when true, a
        /// client lookup overwrites the row's DP code, DP ID, product code, depository and flag
        /// with the chosen defaults, and when false it keeps what the row already holds.
        /// </summary>
        private bool lbClientcodechanged = false;
        /// <summary>
        /// Transaction date the settlement list was last loaded for; the date editor's focus
        /// handlers compare against it so the list reloads only on a real change.
        /// </summary>
        private DateTime dtTempDate = DateTime.Today;
        private LookUpEdit mLookUpEdit = null;
        /// <summary>
        /// Row picked in the grid client search window, read in gridSearch_SearchDone.
        /// </summary>
        private getSearchData loRange = null;
        /// <summary>
        /// Settlement-master rows from the last load; each row is marked NSelect on arrival, and
        /// the selected rows' latest opening and payout dates bound the From/To dates in ExchDetail
        /// and myValidation.
        /// </summary>
        private List<getSettlementMaster> lstStlemntMstr = new List<getSettlementMaster>();
        /// <summary>
        /// Candidate client/DP rows for the allocation grid. Client lookups put the service's rows
        /// first and append older candidates behind them, so index 0 is taken as the client just
        /// looked up, while validateDp and the DP picker search the whole list.
        /// </summary>
        private List<CLDetMasterSC> listgridclients = new List<CLDetMasterSC>();
        private ObservableCollection<CLDetMasterSC> loDPCodecoll = new ObservableCollection<CLDetMasterSC>();
        private MainReportsServiceClient _loWebServer = null;
        private DayToDayServiceClient loWebSrv = null;
        /// <summary>
        /// Allocation rows bound to gridAllocateDetails. Handlers index this list with the grid's
        /// focused row handle, so handle and list position must stay in step.
        /// </summary>
        private ObservableCollection<DematshareInOutEditDetZoom> listallocategrid = new ObservableCollection<DematshareInOutEditDetZoom>();
        /// <summary>
        /// Delivery-position rows read by the quantity and save checks when param.ChkDlvry is on;
        /// only index 0 is read.
        /// </summary>
        private List<NotionalProfitLossDerEntity> gridcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();
        private List<NotionalProfitLossDerEntity> clcomplistDelSharesDtls = new List<NotionalProfitLossDerEntity>();
        private List<ListContainer> mListContainer = new List<ListContainer>();
        private MasterServiceClient mClient = null;
        /// <summary>
        /// Direct client code last confirmed by directClValid; an equal code skips another lookup,
        /// and it is cleared when the code is blank or not found.
        /// </summary>
        private string checkingdirectcl = String.Empty;
        /// <summary>
        /// Client code last accepted by the client lookup callback. ClientvalidFun skips the
        /// service call when the code equals it, and the failure paths clear it so the next visit
        /// looks the code up again.
        /// </summary>
        private string CheckingClCd = String.Empty;
        private AddonServiceClient _Addonproxy = null;
        private List<tblld> _lotblld = new List<tblld>();
        /// <summary>
        /// Receipt rows from Refresh, bound to grdDematShareEdt; a row's Ugrowhandle is its index
        /// here, and RowState marks which row is being edited.
        /// </summary>
        private List<DematshareInOutEditDet> listDematEditition = new List<DematshareInOutEditDet>();
        /// <summary>
        /// Receipt row chosen by double-click. New allocation rows copy exchange, book type,
        /// settlement, ISIN and dates from it, and it goes as the header of the save request.
        /// </summary>
        private DematshareInOutEditDet rowdoubleclickeditem = new DematshareInOutEditDet();
        private List<ListContainer> mContainer = new List<ListContainer>();
        /// <summary>
        /// Scrip search window, created once and reused for every scrip search.
        /// </summary>
        private LDSearchWindow mSearchBox = new LDSearchWindow();
        private SearchBox mBrowseBox = new SearchBox();
        /// <summary>
        /// Client account search window, recreated by LoadSearchWin each time it opens.
        /// </summary>
        LDSearchWindow frmSearch = null;
        /// <summary>
        /// Filter text from the last client-search radio button, as mapped in
        /// frmSearch_RadioButtonChecked.
        /// </summary>
        string lcFilter = string.Empty;
        private List<Clientlist> lstClientlist = new List<Clientlist>();
        private List<Scriplistcheck> ScripDetails = new List<Scriplistcheck>();
        #region Client Search Window
        /// <summary>
        /// Allocation rows the user deleted; sent with the save request and emptied after a
        /// successful save, a Refresh or Clear.
        /// </summary>
        private ObservableCollection<DematshareInOutEditDetZoom> listdeleteditems = new ObservableCollection<DematshareInOutEditDetZoom>();
        /// <summary>
        /// Search window opened from the client-code cell of the allocation grid; reused each time.
        /// </summary>
        LDSearchWindow gcSearch = new LDSearchWindow();
        SearchBox grdColumnGenerate = new SearchBox();
        private string lcFieldHeader = string.Empty;
        private string lnColumnWidth = string.Empty;
        private string lcDataType = string.Empty;
        private string lcFieldName = string.Empty;
        private string lcColumnVisible = string.Empty;
        private string lcColumnSummary = string.Empty;
        /// <summary>
        /// Master-service proxy; a new one is created for each client lookup or client search
        /// request.
        /// </summary>
        private MasterServiceClient _ClientProxy = null;
        #endregion


        #endregion
        #region "Public Functions"
        /// <summary>
        /// Order matters: controls exist only after InitializeComponent, param must be set before
        /// CrudCall sets the date and starts the settlement load, and the grid handlers are
        /// attached last, after grids and combos are set up.
        /// </summary>
        public DematshareInOutEdit()
        {
            InitializeComponent();
            _CurrActionControl = crud;
            // Assigning param replaces LayoutRoot.DataContext, so every binding on the screen
            // starts from an empty model.
            param = new Model.modDematshareInOutEdit();
            CrudCall();
            RolesFlipInitalized();
            fnFillAllCombo();
            vwDematShareEdt.RowDoubleClick += new RowDoubleClickEventHandler(vwDematShareEdt_RowDoubleClick);
            viewAllocateDetails.PreviewKeyPressed += new EventHandler<AppControls.PreviewKeyPressedArgs>(viewAllocateDetails_PreviewKeyPressed);
            viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
            gridAllocateDetails.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gridAllocateDetails_CurrentItemChanged);
            viewAllocateDetails.ShowingEditor += new ShowingEditorEventHandler(viewAllocateDetails_ShowingEditor);
            viewAllocateDetails.CellValueChanged += new CellValueChangedEventHandler(viewAllocateDetails_CellValueChanged);
            FillComboflag();
            
            this.Loaded += new RoutedEventHandler(DematshareInOutEdit_Loaded);
        }

        /// <summary>
        /// Picks defaults once loaded: index 2 of the depository list is "Both" and index 9 of the
        /// upload-method list is "All", as filled by fnFillAllCombo.
        /// </summary>
        void DematshareInOutEdit_Loaded(object sender, RoutedEventArgs e)
        {
            cboDepository.SelectedIndex = 2;
            cboUploadMethod.SelectedIndex = 9;
            
        }
        /// <summary>
        /// Feeds the transfer-flag cell editor with only "Y" and "N"; the "I" value some rows
        /// carry, which other handlers treat as intersettlement entries, cannot be picked from it.
        /// </summary>
        void FillComboflag()
        {
            ComboBoxSource lstitemsource = new ComboBoxSource();
            lstitemsource.Add(new ComboBoxData() { DisplayMember = "Y", CValueMember = "Y" });
            lstitemsource.Add(new ComboBoxData() { DisplayMember = "N", CValueMember = "N" });
            gcflag.DisplayMember = "DisplayMember";
            gcflag.ValueMember = "CValueMember";
            gcflag.ItemsSource = lstitemsource;
        }
        #region Check Box Event 

        /// <summary>
        /// Copies the delivery checkbox into param.ChkDlvry, which switches on the
        /// delivery-position branches in client validation, validateQty and the save checks.
        /// </summary>
        private void chkDelvry_EditValueChanged(object sender, EditValueChangedEventArgs e)
        {
            if ((bool)e.NewValue)
                param.ChkDlvry = true;
            else
                param.ChkDlvry = false;
        }
        #endregion
        #region DP Cde Validations
        /// <summary>
        /// Keeps the DP code lookup editor in mLookUpEdit and hooks its popup so the list can be
        /// filtered when it opens.
        /// </summary>
        void _DpCode_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            if (sender != null)
            {
                mLookUpEdit = sender as LookUpEdit;
                if (mLookUpEdit != null)
                {
                    mLookUpEdit.PopupOpened += new RoutedEventHandler(mLookUpEdit_PopupOpened);
                }
            }
        }
        /// <summary>
        /// Filters the popup grid's Clientcode column to the focused allocation row's client, so
        /// only that client's DP entries show; a row for client C01 lists only entries whose
        /// Clientcode is C01.
        /// </summary>
        void mLookUpEdit_PopupOpened(object sender, RoutedEventArgs e)
        {

            GridControl gc = mLookUpEdit.GetGridControl();
            var currentColumn = gc.Columns["Clientcode"];
            currentColumn.AutoFilterValue = listallocategrid[viewAllocateDetails.FocusedRowHandle].CCLIENTCODE;

        }
        #endregion
        #region ShowingEditorLogic void viewAllocateDetails_ShowingEditor(object sender, ShowingEditorEventArgs e)
        /// <summary>
        /// Decides cell by cell whether an editor may open. Rows flagged "I" cannot be edited at
        /// all; direct client and DP code cells stay closed for codes starting "Br-"; the flag cell
        /// stays closed when a non-"Br-" row has neither DP code nor DP ID.
        /// </summary>
        private void viewAllocateDetails_ShowingEditor(object sender, ShowingEditorEventArgs e)
        {
            if (e.Row != null)
            {
                var column = e.Column;
                var rec = e.Row as DematshareInOutEditDetZoom;
                if (rec.CFLAG == "I")
                    e.Handled = e.Cancel = true;
                if (column.FieldName == "CDCCODE" || column.FieldName == "CDPCode")
                    if (rec.CODE != null)
                        if (rec.CODE.StartsWith("Br-"))
                            e.Handled = e.Cancel = true;
                if (column.FieldName == "CFLAG")
                {
                    if (rec.CODE != null)
                    {
                        if (string.IsNullOrWhiteSpace(rec.CDPCode)
                            && string.IsNullOrWhiteSpace(rec.CDPID) && !rec.CODE.StartsWith("Br-"))
                        {
                            // This turns off editing for the whole flag column, not only this row;
                            // other handlers turn it back on when a later row qualifies.
                            gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            e.Handled = e.Cancel = true;
                        }
                    }
                }

            }
        } 
        #endregion
        /// <summary>
        /// Runs when the grid moves to another row. It unhooks itself first and rehooks at the end
        /// so the focus changes it makes do not call it again.
        /// </summary>
        private void gridAllocateDetails_CurrentItemChanged(object sender, DevExpress.Xpf.Grid.CurrentItemChangedEventArgs e)
        {
            gridAllocateDetails.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gridAllocateDetails_CurrentItemChanged);
            // Captured before the async lookup so the callback can return the user to the column
            // they were in.
            var field = gridAllocateDetails.CurrentColumn.FieldName;
            var newitem = e.NewItem as DematshareInOutEditDetZoom;
            var olditem = e.OldItem as DematshareInOutEditDetZoom;
            // Leaving a row flagged "Y" without a transfer date pulls focus back to that row and
            // asks for the date; the row's NRowhandle is used as its grid handle.
            if (e.OldItem != null)
            {
                string CclientCode, Cflag;
                DateTime? Dtransferdate;
                CclientCode = (string)gridAllocateDetails.GetCellValue((int)olditem.NRowhandle, "CCLIENTCODE");
                Cflag = (string)gridAllocateDetails.GetCellValue((int)olditem.NRowhandle, "CFLAG");
                Dtransferdate = (DateTime?)gridAllocateDetails.GetCellValue((int)olditem.NRowhandle, "DEXECDATE");
                if (Cflag == "Y" && !Dtransferdate.HasValue)
                {
                    viewAllocateDetails.FocusedRowHandle = (int)olditem.NRowhandle;
                    MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                }
            }
            if (e.NewItem != null)
            {
                // Entering a row that already has a client code and name refreshes that client's
                // DP candidates, but only when moving from another row.
                if (!string.IsNullOrWhiteSpace(newitem.CCLIENTCODE) && !string.IsNullOrWhiteSpace(newitem.CCLIENTNAME))
                {
                    if (e.OldItem != null)
                    {
                        _ClientProxy = ServiceFactory.CreateMasterClient();
                        // The completion rehooks FocusedColumnChanged, which is unhooked right
                        // after the request starts, so restoring focus here does not trigger
                        // column validation.
                        _ClientProxy.getClientSearchbyClientCodeCompleted += (src, eE) =>
                        {
                            viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                            IsLoading = false;
                            if (DeCompressor.ErrorHandle(eE.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mContainer))
                            {
                                var oldclient = new List<CLDetMasterSC>();
                                if (listgridclients.Count > 0)
                                {
                                    // Fresh rows go first and older candidates are appended,
                                    // keeping the index-0 convention the client lookup callback
                                    // relies on.
                                    oldclient = new List<CLDetMasterSC>(listgridclients);
                                }
                                listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);
                                listgridclients.AddRange(oldclient);
                                gridAllocateDetails.Focus();
                                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[field];
                                gridAllocateDetails.View.ShowEditor();
                            }
                        };

                        IsLoading = true;
                        _ClientProxy.getClientSearchbyClientCodeAsync(newitem.CCLIENTCODE, "");
                        viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                    }
                }
            }
            gridAllocateDetails.CurrentItemChanged += new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gridAllocateDetails_CurrentItemChanged);
        }
        #region "Private Functions"
        /// <summary>
        /// Reports through chkvalidationErrors; the lookup callback treats "Error" as a failed
        /// delivery check and blanks the row's client details.
        /// </summary>
        void checkassignclient(string passngfrom, string code, out string chkvalidationErrors)
        {
            chkvalidationErrors = string.Empty;
            bool flag = false;
            if (!flag)
            {
                CheckingClCd = string.Empty;
                if (passngfrom == "gridfrom")
                {
                    AppControls.MessageHelper.Show("Delivery position does not Exist for the client selected", "Delivery position problem", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                }
                chkvalidationErrors = "Error";

            }
            else
            {
                if (passngfrom == "txtlclientfrom")
                {
                    if (gridcomplistDelSharesDtls[0].DelQty == null || gridcomplistDelSharesDtls[0].DelQty > 0)
                    {
                        CheckingClCd = string.Empty;
                        chkvalidationErrors = "Error";
                        return;
                    }
                }
                if (passngfrom == "gridfrom")
                {
                    if (passngfrom == "txtlclientfrom" ? (clcomplistDelSharesDtls[0].DelQty == null || clcomplistDelSharesDtls[0].DelQty < 0) : (gridcomplistDelSharesDtls[0].DelQty == null || gridcomplistDelSharesDtls[0].DelQty < 0))
                    {
                        CheckingClCd = string.Empty;
                        AppControls.MessageHelper.Show("Delivery is to be received from the client", "Wrong Markup problem", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                        chkvalidationErrors = "Error";
                    }
                }
            }
        }

        /// <summary>
        /// Starts an async client lookup for a code typed in the grid. The focused row handle is
        /// captured now and handed to the callback, so the reply updates the row that was being
        /// checked even if focus has moved.
        /// </summary>
        private void ClientvalidFun(string calledfrom, string clcode)
        {
            int gridrowhandle;
            try
            {
                gridrowhandle = gridAllocateDetails.View.FocusedRowHandle;
                // A blank code blanks the name and locks the direct client, DP code, quantity and
                // flag cells until a client is entered.
                if (string.IsNullOrWhiteSpace(clcode))
                {

                    CheckingClCd = string.Empty;
                    listallocategrid[gridrowhandle].CCLIENTNAME = (string)null;
                    AppControls.MessageHelper.Show("Client Code can not be left Empty", "No Client Code", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                    gDCCode.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    return;
                }
                // An unchanged, already accepted code needs no second lookup.
                if (CheckingClCd != clcode)
                {
                    _ClientProxy = ServiceFactory.CreateMasterClient();
                    // The lambda carries the caller's context (source, code, row) along with the
                    // reply.
                    _ClientProxy.getClientSearchbyClientCodeCompleted += (src, eE) => _ClientProxy_getClientSearchbyClientCodeCompleted(eE, calledfrom, clcode, gridrowhandle);
                    IsLoading = true;
                    _ClientProxy.getClientSearchbyClientCodeAsync(clcode.Trim(), "");
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Handles the client lookup reply: merges the returned rows with earlier candidates, picks
        /// a default DP account for the client, then writes the client's details into the
        /// allocation row, with the delivery check applied first when param.ChkDlvry is on.
        /// Exceptions are logged and the row keeps whatever was written before the failure.
        /// </summary>
        void _ClientProxy_getClientSearchbyClientCodeCompleted(getClientSearchbyClientCodeCompletedEventArgs e, string calledfrom, string clcode, int gridrowhandle)
        {
            List<CLDetMasterSC> lccien = new List<CLDetMasterSC>();
            string passngfrom, plcdpcode, pdpid;
            List<CLDetMasterSC> llcCredit;
            string lccd;
            short lnprodcd;
            List<CLDetMasterSC> list;
            string ChkDFlag;

            try
            {
                IsLoading = false;
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    // Snapshot of the current candidates taken before the reply replaces them;
                    // when there are none yet, they are rebuilt from the DP details already on the
                    // allocation rows.
                    lccien = new List<CLDetMasterSC>();
                    if (listgridclients != null && listgridclients.Count > 0)
                    {
                        lccien = new List<CLDetMasterSC>(listgridclients);
                    }
                    else
                    {
                        if (listallocategrid != null && listallocategrid.Count > 0)
                        {
                            foreach (var item in listallocategrid)
                            {
                                lccien.Add(new CLDetMasterSC()
                                {
                                    DPCode = item.CDPCode,
                                    DPID = item.CDPID,
                                    Clientcode = item.CCLIENTCODE,
                                    Clientname = item.CCLIENTNAME,
                                    cExchange = item.CEXCHCODE,
                                    ProdCd = item.NProdCd,
                                    CDPCode = item.CDPCode
                                });
                            }
                        }
                    }
                    // From here listgridclients holds only the service's rows, and
                    // listgridclients[0] is treated as the client just looked up.
                    listgridclients = DeCompressor.Execute<List<CLDetMasterSC>>(mContainer[0].ListItem);

                    // An unknown code typed in the grid blanks the row's name, DP, branch, Code
                    // and product fields and locks the dependent cells.
                    if (listgridclients != null && listgridclients.Count == 0 && calledfrom == "grid")
                    {

                        CheckingClCd = string.Empty;
                        if (calledfrom == "grid")
                        {
                            AppControls.MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", gridAllocateDetails,
                                        gridAllocateDetails.Columns["CCLIENTCODE"]);
                            listallocategrid[gridrowhandle].CCLIENTNAME = (string)null;
                            listallocategrid[gridrowhandle].CDPCode = (string)null;
                            listallocategrid[gridrowhandle].CDPID = (string)null;
                            listallocategrid[gridrowhandle].CBRANCHCODE = (string)null;
                            listallocategrid[gridrowhandle].CODE = (string)null;
                            listallocategrid[gridrowhandle].NProdCd = (short?)null;
                            gDCCode.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            return;
                        }
                    }

                    // Maps the caller to the names checkassignclient expects: "Client" becomes
                    // "txtlclientfrom", anything else "gridfrom".
                    passngfrom = calledfrom == "Client" ? "txtlclientfrom" : "gridfrom";
                    listgridclients.AddRange(lccien);

                    // Collapses duplicates on eleven key fields to feed the DP code lookup; the
                    // grouped rows carry only those fields, so name, branch code and Code are left
                    // unset in the lookup rows.
                    list = (from x in listgridclients
                            group x by new
                            {
                                x.Clientcode,
                                x.CDPCode,
                                x.DPID,
                                x.ProdCd,
                                x.cExchange,
                                x.cPayoutstatusquo,
                                x.cRestrict,
                                x.cPOA,
                                x.cFirmBen,
                                x.cDefault,
                                x.DPCode

                            } into y
                            select new CLDetMasterSC()
                            {
                                Clientcode = y.Key.Clientcode,
                                CDPCode = y.Key.CDPCode,
                                DPID = y.Key.DPID,
                                cExchange = y.Key.cExchange,
                                ProdCd = y.Key.ProdCd,
                                cPayoutstatusquo = y.Key.cPayoutstatusquo,
                                cRestrict = y.Key.cRestrict,
                                cPOA = y.Key.cPOA,
                                cFirmBen = y.Key.cFirmBen,
                                cDefault = y.Key.cDefault,
                                DPCode = y.Key.DPCode
                            }).ToList();

                    ((LookUpEditSettings)gDpCode.EditSettings).ItemsSource = list;

                    // Defaults used when no DP account qualifies: empty DP code and ID, product
                    // code 0.
                    plcdpcode = string.Empty;
                    pdpid = string.Empty;
                    lnprodcd = 0;
                    llcCredit = new List<CLDetMasterSC>();
                    // Candidate accounts of this client only, limited to rows whose payout status,
                    // restriction and default markers are all non-null.
                    llcCredit = (from p in listgridclients
                                 where p.Clientcode.Equals(clcode) && p.cPayoutstatusquo != null && p.cRestrict != null && p.cDefault != null
                                 select p).ToList();

                    // No default is picked when the first candidate's Code starts "Br-"; the DP
                    // fields then stay empty.
                    if (llcCredit != null && llcCredit.Count > 0 && !llcCredit[0].Code.StartsWith("Br-"))
                    {
                        // For payout status "AR" or "AF" the first match wins in this order:
                        // cRestrict "N", cFirmBen "N", cPOA "Y" on the selected exchange; the same
                        // on another exchange; cRestrict "N" and cFirmBen "N" on the selected
                        // exchange; the same on another exchange. Example: an "AR" client with a
                        // cPOA "N" account on the selected exchange and a cPOA "Y" account
                        // elsewhere, both unrestricted, finds nothing in the first tier and takes
                        // the other exchange's account in the second.
                        if (llcCredit[0].cPayoutstatusquo == "AR" || llcCredit[0].cPayoutstatusquo == "AF")
                        {
                            list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                            if (list.Count == 0)
                            {
                                list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                if (list.Count > 0)
                                {

                                    plcdpcode = list[0].DPCode;
                                    pdpid = list[0].DPID;
                                    lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                }
                                else
                                {
                                    list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                    if (list.Count > 0)
                                    {
                                        plcdpcode = list[0].DPCode;
                                        pdpid = list[0].DPID;
                                        lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                    }
                                    else
                                    {
                                        list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                        if (list.Count > 0)
                                        {
                                            plcdpcode = list[0].DPCode;
                                            pdpid = list[0].DPID;
                                            lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                        }
                                    }
                                }
                            }
                            else
                            {
                                plcdpcode = list[0].DPCode;
                                pdpid = list[0].DPID;
                                lnprodcd = Convert.ToInt16(list[0].ProdCd);
                            }
                        }
                        else
                        {
                            // For any other payout status, an account with cFirmBen "Y" is
                            // preferred, first on the selected exchange then elsewhere; failing
                            // that, the same four tiers as the "AR"/"AF" branch apply.
                            list = (from p in llcCredit where p.cFirmBen.Equals("Y") && p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                            if (list.Count == 0)
                            {
                                list = (from p in llcCredit where p.cFirmBen.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                if (list.Count > 0)
                                {
                                    plcdpcode = list[0].DPCode;
                                    pdpid = list[0].DPID;
                                    lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                }
                                else
                                {
                                    list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                    if (list.Count == 0)
                                    {
                                        list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cPOA.Equals("Y") && !p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                        if (list.Count > 0)
                                        {
                                            plcdpcode = list[0].DPCode;
                                            pdpid = list[0].DPID;
                                            lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                        }
                                        else
                                        {
                                            list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                            if (list.Count > 0)
                                            {
                                                plcdpcode = list[0].DPCode;
                                                pdpid = list[0].DPID;
                                                lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                            }
                                            else
                                            {
                                                list = (from p in llcCredit where p.cRestrict.Equals("N") && p.cFirmBen.Equals("N") && !p.cExchange.Equals(tcSelectedExchange) select p).ToList();
                                                if (list.Count > 0)
                                                {
                                                    plcdpcode = list[0].DPCode;
                                                    pdpid = list[0].DPID;
                                                    lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                                }
                                            }
                                        }
                                    }
                                    else
                                    {
                                        plcdpcode = list[0].DPCode;
                                        pdpid = list[0].DPID;
                                        lnprodcd = Convert.ToInt16(list[0].ProdCd);
                                    }
                                }
                            }
                            else
                            {
                                plcdpcode = list[0].DPCode;
                                pdpid = list[0].DPID;
                                lnprodcd = Convert.ToInt16(list[0].ProdCd);
                            }
                        }
                    }
                    // ChkDFlag is "N" when no default DP was found; otherwise the row's current
                    // flag is kept.
                    ChkDFlag = string.IsNullOrEmpty(plcdpcode.Trim()) ? "N" : gridAllocateDetails.GetCellValue(gridAllocateDetails.View.FocusedRowHandle, "CFLAG").ToString();
                    // With delivery checking on, the row is filled only when checkassignclient
                    // reports no error; an error blanks the row and locks its cells.
                    if (param.ChkDlvry)
                    {
                        checkassignclient(passngfrom, clcode, out lccd);
                        if ((lccd != "Error") && (calledfrom == "grid"))
                        {
                            CheckingClCd = listgridclients[0].Clientcode;
                            listallocategrid[gridrowhandle].CCLIENTNAME = listgridclients[0].Clientname;
                            // lbClientcodechanged decides whether the chosen defaults replace the
                            // row's DP code, DP ID, product code, depository and flag; name,
                            // branch and Code always come from listgridclients[0].
                            listallocategrid[gridrowhandle].CDPCode = lbClientcodechanged ? plcdpcode : listallocategrid[gridrowhandle].CDPCode;
                            listallocategrid[gridrowhandle].CDPID = lbClientcodechanged ? pdpid : listallocategrid[gridrowhandle].CDPID;
                            listallocategrid[gridrowhandle].CBRANCHCODE = listgridclients[0].BrCd;
                            listallocategrid[gridrowhandle].NProdCd = lbClientcodechanged ? lnprodcd : listallocategrid[gridrowhandle].NProdCd;
                            listallocategrid[gridrowhandle].NPRODUCTCODE = lbClientcodechanged ? (int)lnprodcd : Convert.ToInt16(listallocategrid[gridrowhandle].NProdCd);
                            listallocategrid[gridrowhandle].CODE = listgridclients[0].Code;
                            // The depository follows the DP ID prefix: an ID starting "IN" gives
                            // one depository code, any other ID the other.
                            listallocategrid[gridrowhandle].CGIVDEPOSITORY = lbClientcodechanged ? (pdpid.StartsWith("IN") ? "NSDL" : "CDSL") : listallocategrid[gridrowhandle].CGIVDEPOSITORY;
                            listallocategrid[gridrowhandle].CFLAG = lbClientcodechanged ? ChkDFlag : listallocategrid[gridrowhandle].CFLAG;
                            gridAllocateDetails.Focus();
                            // Moves to the grid's third column and opens its editor so entry
                            // continues after the lookup.
                            gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[2];
                            gridAllocateDetails.View.ShowEditor();
                            // Codes starting "Br-" force the transfer flag to "Y" and lock the
                            // direct client, DP code and flag cells; other clients get those cells
                            // and the quantity unlocked.
                            if (listgridclients[0].Code.StartsWith("Br-"))
                            {
                                listallocategrid[gridrowhandle].CFLAG = "Y";
                                gDCCode.AllowEditing = gDpCode.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            }
                            else
                            {
                                gDCCode.AllowEditing = gDpCode.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                                gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            }
                        }
                        else if ((lccd == "Error") && (calledfrom == "grid"))
                        {
                            CheckingClCd = string.Empty;
                            listallocategrid[gridrowhandle].CCLIENTNAME = (string)null;
                            listallocategrid[gridrowhandle].CDPCode = (string)null;
                            listallocategrid[gridrowhandle].CDPID = (string)null;
                            listallocategrid[gridrowhandle].CBRANCHCODE = (string)null;
                            listallocategrid[gridrowhandle].CODE = (string)null;
                            listallocategrid[gridrowhandle].NProdCd = (short?)null;
                            gDCCode.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }

                    }
                    else if (calledfrom == "grid")
                    {
                        // Without delivery checking, a "Br-" client is accepted only when its
                        // client code equals param.ExchType, the exchange code fetched when the
                        // receipt was opened; otherwise the row is blanked, its dependent cells
                        // and transfer date locked, and a message shown.
                        if (listgridclients[0].Code.StartsWith("Br-"))
                        {
                            if (listgridclients[0].Clientcode.Trim() != param.ExchType.Trim())
                            {
                                listallocategrid[gridrowhandle].CCLIENTNAME = (string)null;
                                listallocategrid[gridrowhandle].CDPCode = (string)null;
                                listallocategrid[gridrowhandle].CDPID = (string)null;
                                listallocategrid[gridrowhandle].CBRANCHCODE = (string)null;
                                listallocategrid[gridrowhandle].CODE = (string)null;
                                listallocategrid[gridrowhandle].NProdCd = (short?)null;
                                gDCCode.AllowEditing = gDpCode.AllowEditing = gQty.AllowEditing = gflag.AllowEditing =gDesc.AllowEditing= DevExpress.Utils.DefaultBoolean.False;
                                gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                                AppControls.MessageHelper.Show("Client Code Does Not Exist in the Client Master", "No Data", gridAllocateDetails,
                                          gridAllocateDetails.Columns["CCLIENTCODE"]);

                                return;
                            }
                        }

                        // Same write-back as the delivery-checked path, with the depository set
                        // first and the flag left as it is.
                        listallocategrid[gridrowhandle].CGIVDEPOSITORY = lbClientcodechanged ? (pdpid.StartsWith("IN") ? "NSDL" : "CDSL") : listallocategrid[gridrowhandle].CGIVDEPOSITORY;
                        listallocategrid[gridrowhandle].CCLIENTNAME = listgridclients[0].Clientname;
                        listallocategrid[gridrowhandle].CDPCode = lbClientcodechanged ? plcdpcode : listallocategrid[gridrowhandle].CDPCode;
                        listallocategrid[gridrowhandle].CDPID = lbClientcodechanged ? pdpid : listallocategrid[gridrowhandle].CDPID;
                        listallocategrid[gridrowhandle].CBRANCHCODE = listgridclients[0].BrCd;
                        listallocategrid[gridrowhandle].NProdCd = lbClientcodechanged ? (short?)Convert.ToInt16(lnprodcd) : listallocategrid[gridrowhandle].NProdCd;
                        // Convert.ToInt16 on a boxed null NProdCd gives 0.
                        listallocategrid[gridrowhandle].NPRODUCTCODE = lbClientcodechanged ? Convert.ToInt16(lnprodcd) : Convert.ToInt16((object)listallocategrid[gridrowhandle].NProdCd);
                        listallocategrid[gridrowhandle].CODE = listgridclients[0].Code;
                        gridAllocateDetails.Focus();
                        gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[2];
                        gridAllocateDetails.View.ShowEditor();
                        if (listgridclients[0].Code.StartsWith("Br-"))
                        {
                            listallocategrid[gridrowhandle].CFLAG = "Y";
                            gDCCode.AllowEditing = gDpCode.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        }
                        else
                        {
                            gDCCode.AllowEditing = gDpCode.AllowEditing = gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                            gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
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
        /// Checks a direct client code against the master service for the focused row. The DP code
        /// cell is locked meanwhile, and a code already confirmed in checkingdirectcl is not looked
        /// up again.
        /// </summary>
        void directClValid(string calledfrom, string maincode, string directcode)
        {
            gDpCode.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            mClient = ServiceFactory.CreateMasterClient();
            if (!string.IsNullOrWhiteSpace(maincode) && !string.IsNullOrWhiteSpace(directcode))
            {
                if (checkingdirectcl != directcode)
                {

                    // The reply is written to whichever row is focused when it arrives. A match
                    // sets the direct client name, DP code, DP ID and depository, then moves to
                    // the grid's seventh column; no match blanks those three fields and shows a
                    // message.
                    mClient.getDirectClCodedetCompleted += (src, eE) =>
                    {
                        IsLoading = false;
                        if (DeCompressor.ErrorHandle(eE.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(eE.Result, out mListContainer))
                        {
                            List<CLDetMasterSC> DircLientcen = new List<CLDetMasterSC>();
                            DircLientcen = DeCompressor.Execute<List<CLDetMasterSC>>(mListContainer[0].ListItem);
                            if (DircLientcen.Count > 0)
                            {
                                checkingdirectcl = DircLientcen[0].Clientcode;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDCNAME = DircLientcen[0].Clientname;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = DircLientcen[0].DPCode;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = DircLientcen[0].DPID;
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = DircLientcen[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";

                                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[6];
                                gridAllocateDetails.View.ShowEditor();

                            }
                            else
                            {
                                checkingdirectcl = string.Empty;
                                mSearchBox.ItemsSource = null;
                                AppControls.MessageHelper.Show("Direct Client Code Does Not Exist in the Direct Client Master", "No Data", gridAllocateDetails,
                                                    gridAllocateDetails.Columns["CDCCODE"]);
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDCNAME =
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode =
                                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = null;
                                return;
                            }
                            mSearchBox.GridControl.ShowLoadingPanel = false;
                        }
                    };
                    IsLoading = true;
                    mClient.getDirectClCodedetAsync(maincode,directcode);
                }
            }
            else
            {
                // A blank direct code forgets the last confirmed one so the next code is always
                // looked up.
                if (string.IsNullOrWhiteSpace(directcode))
                    checkingdirectcl = string.Empty;
            }
        }
        #region "GridControl Events"
        #region viewAllocateDetails_CellValueChanged
        /// <summary>
        /// Sets lbClientcodechanged for the client lookup that follows: true when the edited cell
        /// had a previous value that was replaced, false when the old value was null. New rows
        /// start with a single space in their text cells, so typing over them counts as a change.
        /// </summary>
        void viewAllocateDetails_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.OldValue != e.Value && e.OldValue != null)
                lbClientcodechanged = true;
            else
                lbClientcodechanged = false;
            // Changing the client code blanks the name, so the row counts as unchecked, since save
            // and row checks need both, until the lookup refills it.
            if (e.Column.FieldName == "CCLIENTCODE" && e.Source.FocusedRowData.Row != null)
            {
                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CCLIENTNAME = (string)null;
            }
        }
        #endregion
        /// <summary>
        /// Main cell validation, run for the column focus just left. Rows flagged "I" skip it
        /// entirely.
        /// </summary>
        void viewAllocateDetails_FocusedColumnChanged(object sender, FocusedColumnChangedEventArgs e)
        {
            var currentrecord = viewAllocateDetails.FocusedRow as DematshareInOutEditDetZoom;
            if (currentrecord.CFLAG == "I")
                return;
            // Unhooked while the checks run so focus moves made here do not re-enter; the
            // handler's last statement rehooks it.
            viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);

            int gridrowhandle = gridAllocateDetails.View.FocusedRowHandle;
            // Leaving the client code cell forces a fresh lookup even for an unchanged code,
            // because CheckingClCd is cleared first.
            if (e.OldColumn.FieldName == "CCLIENTCODE" && e.Source.FocusedRowData.Row != null)
            {
                CheckingClCd = String.Empty;
                ClientvalidFun("grid", listallocategrid[gridrowhandle].CCLIENTCODE.ToString());
            }
            else if (e.OldColumn.FieldName == "CDCCODE" && e.Source.FocusedRowData.Row != null)
            {
                checkingdirectcl = String.Empty;
                if (!string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDCCODE))
                    directClValid("grid", listallocategrid[gridrowhandle].CCLIENTCODE.ToString(), listallocategrid[gridrowhandle].CDCCODE.ToString());

            }
            else if (e.OldColumn.FieldName == "CDPCode" && e.Source.FocusedRowData.Row != null)
            {
                if (!string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDPCode) && string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDCCODE))
                    validateDp(listallocategrid[gridrowhandle].CDPCode.ToString(), !string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDPID) ? listallocategrid[gridrowhandle].CDPID : "");
                else if (string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDPCode))
                {
                    if (!string.IsNullOrEmpty(listallocategrid[gridrowhandle].CODE))
                    {
                        if (!listallocategrid[gridrowhandle].CODE.StartsWith("Br-"))
                        {
                            listallocategrid[gridrowhandle].CFLAG = "N";
                            gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            listallocategrid[gridrowhandle].DEXECDATE = null;

                        }
                        listallocategrid[gridrowhandle].CDPCode = (string)null;
                        listallocategrid[gridrowhandle].CDPID = (string)null;
                        // Branch and product come from listgridclients[0], the last looked-up
                        // client.
                        listallocategrid[gridrowhandle].CBRANCHCODE = listgridclients[0].BrCd;
                        listallocategrid[gridrowhandle].NProdCd = listgridclients[0].ProdCd;
                        gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    }
                }
                else
                    gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            }
            else if (e.OldColumn.FieldName == "NGIVQTY" && e.Source.FocusedRowData.Row != null)
            {
                validateQty(((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).NGIVQTY);
                if (listallocategrid[gridrowhandle].CODE != null)
                    gflag.AllowEditing = listallocategrid[gridrowhandle].CODE.StartsWith("Br-") ? DevExpress.Utils.DefaultBoolean.False : DevExpress.Utils.DefaultBoolean.True;
                else
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                if (!string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CODE))
                {

                    if (string.IsNullOrWhiteSpace(listallocategrid[gridrowhandle].CDPCode) && !listallocategrid[gridrowhandle].CODE.StartsWith("Br-"))
                    {
                        listallocategrid[gridrowhandle].CFLAG = "N";
                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                        listallocategrid[gridrowhandle].DEXECDATE = null;
                    }
                }

            }
            else if (e.OldColumn.FieldName == "CFLAG" && e.Source.FocusedRowData.Row != null)
            {
                if ((((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG).ToString() == "I")
                {
                    AppControls.MessageHelper.Show("Select flag as Y or N ", "", gridAllocateDetails, gridAllocateDetails.Columns["CFLAG"]);
                    return;
                }
                if ((((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG).ToString() == "Y")
                {
                    gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gExdate.AllowFocus = true;
                }
                if ((((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG).ToString() == "N")
                {
                    gExdate.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    listallocategrid[gridrowhandle].DEXECDATE = null;
                    gDpCode.AllowEditing =
                     gDPID.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    listallocategrid[gridrowhandle].CDPCode =
                    listallocategrid[gridrowhandle].CDPID = null;
                    gDesc.AllowEditing= DevExpress.Utils.DefaultBoolean.True;
                    gDesc.AllowFocus = true;
                }
            }
            else if (e.OldColumn.FieldName == "DEXECDATE" && e.Source.FocusedRowData.Row != null)
            {
                var Cflag= ((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).CFLAG;
                var Dtransferdate = ((DematshareInOutEditDetZoom)e.Source.FocusedRowData.Row).DEXECDATE;
                if (!Dtransferdate.HasValue && Cflag=="Y")
                {
                    MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                    gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    }
                else
                     gDesc.AllowEditing = DevExpress.Utils.DefaultBoolean.True;

            }
            viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
        }
        /// <summary>
        /// Checks one row's quantity against the receipt. Zero, negative or missing values are
        /// refused; otherwise the visible rows are summed and compared with param.Qty, the received
        /// quantity. The result shows up as the flag cell being locked or unlocked.
        /// </summary>
        void validateQty(double? qty)
        {
            double? qtyvalid = 0;
            if (qty <= 0 || !qty.HasValue)
            {

                AppControls.MessageHelper.Show("Share Inward Outward Quantity cannot be less than or equal to zero", "No Qty", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                gQty.TabStop = true;
                gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            }
            else
            {
                // Example: received 100 with rows of 60 and 50 sums to 110, above 100, so the flag
                // cell is locked. A row with a null quantity makes the nullable sum null, and a
                // null sum passes the comparisons below.
                qtyvalid = 0;
                for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
                {
                    qtyvalid = qtyvalid + (double?)gridAllocateDetails.GetCellValue(i, "NGIVQTY");
                }
                // With delivery checking on and delivery rows present, the total is checked first,
                // then this quantity against the absolute mismatch of the first delivery row;
                // either failure returns early.
                if (param.ChkDlvry)
                {
                    if (clcomplistDelSharesDtls.Count > 0 && !(qty <= 0 || !qty.HasValue))
                    {
                        if (qtyvalid > param.Qty && qtyvalid.HasValue && param.Qty.HasValue)
                        {
                            AppControls.MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                            gflag.TabStop = true;
                            gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            return;
                        }

                        var mismatchval = new double?(Math.Abs(Convert.ToDouble(gridcomplistDelSharesDtls[0].Mismatch)));
                        var clname = gridcomplistDelSharesDtls[0].ClientName;
                        if (qty > mismatchval && qty.HasValue && mismatchval.HasValue)
                        {
                            AppControls.MessageHelper.Show("Total shares Delivery exceeds the actual delivery for " + String.Format("{0}", clname), "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                            gflag.TabStop = true;
                            gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                            return;
                        }

                        gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gflag.AllowFocus = true;
                    }

                }
                // The total check runs on every call, so with delivery checking on it repeats
                // after the delivery checks pass.
                if ((qtyvalid > param.Qty && qtyvalid.HasValue && param.Qty.HasValue))
                {
                    AppControls.MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                    gflag.TabStop = true;
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                }
                else
                {
                    gflag.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    gflag.AllowFocus = true;
                }
            }
        }
        /// <summary>
        /// Matches the DP code against the focused row's client's candidates, comparing trimmed DP
        /// codes; the first match supplies DP ID, depository, branch and product codes and unlocks
        /// the quantity. No match leaves the row unchanged and names the code and client in a
        /// message.
        /// </summary>
        void validateDp(string dpcode, string dpid)
        {
            if (listgridclients.Count > 0 && dpcode != null && dpcode.Length >= 0)
            {

                if (!string.IsNullOrWhiteSpace(dpcode))
                {
                    var lcClCode = listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CCLIENTCODE;
                    List<CLDetMasterSC> complist = listgridclients.Where(p => p.DPCode.Trim() == dpcode.Trim() && p.Clientcode.Equals(lcClCode)).ToList();
                    if (complist.Count > 0)
                    {
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = dpcode;

                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = complist[0].DPID;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = complist[0].DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CBRANCHCODE = complist[0].BrCd;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].NProdCd = complist[0].ProdCd;
                        listallocategrid[gridAllocateDetails.View.FocusedRowHandle].NPRODUCTCODE = Convert.ToInt16(complist[0].ProdCd);
                        gQty.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gQty.AllowFocus = true;
                    }
                    else
                    {
                        AppControls.MessageHelper.Show("DP Code selected " + dpcode + " is not belongs to Clientcode " + lcClCode, "", gridAllocateDetails, gridAllocateDetails.Columns["CDPCode"]);
                    }
                }
            }
        }

        #endregion
        #region "Grid Control Event PreviewKeyPressed must & Must Less Validations void viewAllocateDetails_PreviewKeyPressed(object sender, PreviewKeyPressedArgs e)"

        /// <summary>
        /// New rows are never added from the flag column. Tab adds one only on the last row's last
        /// visible column; Enter does so on the last row when the current column is among the last
        /// four visible ones. Example: with 10 visible columns, Enter on visible index 6 to 9 of
        /// the last row returns true, on index 5 false.
        /// </summary>
        bool ShouldCreateNewRow(GridControl grid, TableView view, KeyEventArgs e)
        {
            if (grid.CurrentColumn.FieldName != "CFLAG")
            {
                if (e.Key == Key.Tab)
                    return (view.FocusedRowHandle == grid.VisibleRowCount - 1 &&
            grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex == view.VisibleColumns.Count - 1);
                else if (e.Key == Key.Return)
                    return (view.FocusedRowHandle == grid.VisibleRowCount - 1
                        && grid.CurrentColumn.Visible && grid.CurrentColumn.VisibleIndex >= view.VisibleColumns.Count - 4);
                else
                    return false;
            }
            else
                return false;
        }

        /// <summary>
        /// Adds a row when ShouldCreateNewRow allows it and the view has no validation error; after
        /// Enter, focus goes to the first column of the last row.
        /// </summary>
        void viewAllocateDetails_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            EvraNex view = sender as EvraNex;
            GridControl grid = view.Grid;
            if (ShouldCreateNewRow(grid, view, e.KeyEventArgs) && view.ValidationError == null)
            {
                CreateRow();
                if (e.KeyEventArgs.Key == Key.Return)
                {
                    view.MoveLastRow();
                    grid.CurrentColumn = grid.Columns[0];

                }
            }
        }
        /// <summary>
        /// Appends an allocation row for the remaining quantity after three checks in order: the
        /// focused row needs a client code, a "Y" flag needs a transfer date, and the allocated
        /// total must still be below the received quantity.
        /// </summary>
        void CreateRow()
        {
            // Null cells make tcBQty null here, and a null total passes the limit check below.
            double? tcBQty = 0;
            for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
            {
                tcBQty = tcBQty + (double?)gridAllocateDetails.GetCellValue(i, "NGIVQTY");
            }
            string clientcode = (string)gridAllocateDetails.GetCellValue(viewAllocateDetails.FocusedRowHandle, "CCLIENTCODE");
            string cflag = (string)gridAllocateDetails.GetCellValue(viewAllocateDetails.FocusedRowHandle, "CFLAG");
            DateTime? dtexecdate = (DateTime?)gridAllocateDetails.GetCellValue(viewAllocateDetails.FocusedRowHandle, "DEXECDATE");
            if (string.IsNullOrWhiteSpace(clientcode))
                AppControls.MessageHelper.Show("Client Code Cannot be Empty", "Message", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
            else if(cflag=="Y" && !dtexecdate.HasValue)
                AppControls.MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
            else if (tcBQty >= param.Qty)
                AppControls.MessageHelper.Show("Final Quantity exceeded, cannot add new client", "Quantity Problem", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
            else
            {


                if (viewAllocateDetails.FocusedRowHandle >= 0)
                {
                    // Example: received 100 with rows of 40 and 30 gives a new row of 30. The row
                    // copies the focused row's flag and demat value, takes header fields and
                    // transfer date from the double-clicked receipt, and records the focused
                    // handle plus one as NRowhandle.
                    listallocategrid.Add(new DematshareInOutEditDetZoom
                    {
                        CCLIENTCODE = " ",
                        CCLIENTNAME = " ",
                        CDCCODE = "",
                        CDCNAME = "",
                        CDPCode = "",
                        CDPID = " ",
                        CFLAG = cflag,
                        CDESC = " ",
                        NGIVQTY = param.Qty - tcBQty,
                        NRowhandle = viewAllocateDetails.FocusedRowHandle < 0 ? 0 : viewAllocateDetails.FocusedRowHandle + 1,
                        CALLOCCODE = rowdoubleclickeditem.CCLIENTCODE,
                        CBOOKTYPECODE = rowdoubleclickeditem.CBOOKTYPECODE,
                        CEXCHCODE = rowdoubleclickeditem.CEXCHCODE,
                        CRECDEPOSITORY = rowdoubleclickeditem.CRECDEPOSITORY,
                        CDEMAT = listallocategrid[viewAllocateDetails.FocusedRowHandle].CDEMAT,
                        NRECQTY = (double?)rowdoubleclickeditem.NRECQTY,
                        CISINCODE = rowdoubleclickeditem.CISINCODE,
                        DEXECDATE = (DateTime?)Convert.ToDateTime(rowdoubleclickeditem.DDTOFTRAN),
                        DTOFTRAN = rowdoubleclickeditem.DDTOFTRAN,
                        NSETTLEMENT = rowdoubleclickeditem.NSETTLEMENT,
                        NTRANSACTION = rowdoubleclickeditem.NTRANSACTION,
                        NPRODUCTCODE = rowdoubleclickeditem.NPRODUCTCODE,

                    });
                }
                // Rebinding and committing make the grid show the new row and finish any open
                // edit.
                gridAllocateDetails.ItemsSource = listallocategrid;
                gridAllocateDetails.View.CommitEditing();
            }
        }
        #endregion
        #region "Grid RowDoubleClick Validation void vwDematShareEdt_RowDoubleClick(object sender, RowDoubleClickEventArgs e)"

        /// <summary>
        /// Opens a receipt for allocation: marks its row state "G" and all others "A", stores its
        /// exchange in tcSelectedExchange, and starts a chain of async calls: exchange code lookup,
        /// settlement lock check, then the allocation detail load.
        /// </summary>
        void vwDematShareEdt_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            if (grdDematShareEdt.SelectedItem != null)
            {
                rowdoubleclickeditem = (DematshareInOutEditDet)grdDematShareEdt.SelectedItem;
                listDematEditition.ForEach(x => x.RowState = "A");
                listDematEditition[rowdoubleclickeditem.Ugrowhandle].RowState = "G";
                IsLoading = true;
                _Addonproxy=ServiceFactory.CreateAddonServiceClient();
                // Each completion handler in the chain unhooks itself when it runs, so a handler
                // is hooked once per request.
                _Addonproxy.getstockexhcangecodeCompleted +=new EventHandler<getstockexhcangecodeCompletedEventArgs>(_Addonproxy_getstockexhcangecodeCompleted);
                _Addonproxy.getstockexhcangecodeAsync(listDematEditition[rowdoubleclickeditem.Ugrowhandle].CEXCHOPERATION);
                tcSelectedExchange = listDematEditition[rowdoubleclickeditem.Ugrowhandle].CEXCHCODE;
               
            }
        }

        /// <summary>
        /// The returned exchange code is kept in param.ExchType; client validation later compares
        /// "Br-" client codes with it.
        /// </summary>
        private void _Addonproxy_getstockexhcangecodeCompleted(object sender, getstockexhcangecodeCompletedEventArgs e)
        {
            IsLoading = false;
            _Addonproxy.getstockexhcangecodeCompleted -= new EventHandler<getstockexhcangecodeCompletedEventArgs>(_Addonproxy_getstockexhcangecodeCompleted);
            if (DeCompressor.ErrorHandle(e.Error, "",null))
            {
                param.ExchType= e.Result.ToString().Trim();
                loWebSrv = ServiceFactory.CreateDayToDayClient();
                IsLoading = true;
                loWebSrv.CheckSettlementCompleted += new EventHandler<CheckSettlementCompletedEventArgs>(loWebSrv_CheckSettlementCompleted);
                loWebSrv.CheckSettlementAsync(new getSettlementMaster
                {
                    EXCHCODE = listDematEditition[rowdoubleclickeditem.Ugrowhandle].CEXCHCODE,
                    GROUPCODE = listDematEditition[rowdoubleclickeditem.Ugrowhandle].CBOOKTYPECODE,
                    VALLAN = listDematEditition[rowdoubleclickeditem.Ugrowhandle].NSETTLEMENT
                });
            }
        }
        #endregion

        /// <summary>
        /// A result of "Error" marks the settlement as locked: the allocation rows are cleared and
        /// the message points at the settlement lookup.
        /// </summary>
        void loWebSrv_CheckSettlementCompleted(object sender, CheckSettlementCompletedEventArgs e)
        {
            IsLoading = false;
            try
            {
                loWebSrv.CheckSettlementCompleted -= new EventHandler<CheckSettlementCompletedEventArgs>(loWebSrv_CheckSettlementCompleted);
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    if (e.Result == "Error")
                    {
                        listallocategrid.Clear();
                        AppControls.MessageHelper.Show("Selected Settlement is Locked", "Settlement Selection problem",leExchBookType);
                        return;
                    }

                    // Only an unlocked settlement goes on to load the allocation rows of the
                    // opened receipt.
                    IsLoading = true;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getDematShareEditionDetZoomCompleted += new EventHandler<getDematShareEditionDetZoomCompletedEventArgs>(loWebSrv_getDematShareEditionDetZoomCompleted);
                    loWebSrv.getDematShareEditionDetZoomAsync(listDematEditition[rowdoubleclickeditem.Ugrowhandle]);
                    // The receipt's received quantity becomes the ceiling for every allocation
                    // total check.
                    param.Qty = (double?)listDematEditition[rowdoubleclickeditem.Ugrowhandle].NRECQTY;
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Fills the allocation grid. The service signals an empty allocation through an error text
        /// containing "NO DETAIL"; that case seeds one blank row with flag "N", quantity 0 and the
        /// receipt's header fields. Once rows are shown the receipt grid is disabled until a save
        /// succeeds, the save is cancelled, or Clear runs.
        /// </summary>
        void loWebSrv_getDematShareEditionDetZoomCompleted(object sender, getDematShareEditionDetZoomCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getDematShareEditionDetZoomCompleted -= new EventHandler<getDematShareEditionDetZoomCompletedEventArgs>(loWebSrv_getDematShareEditionDetZoomCompleted);
            try
            {
                if (Convert.ToString(e.Error).ToUpper().Contains("NO DETAIL"))
                {
                    listallocategrid = new ObservableCollection<DematshareInOutEditDetZoom>();
                    listallocategrid.Add(new DematshareInOutEditDetZoom
                    {
                        CCLIENTCODE = " ",
                        CCLIENTNAME = " ",
                        CDCCODE = " ",
                        CDCNAME = " ",
                        CDPCode = " ",
                        CDPID = " ",
                        CFLAG = "N",
                        CDESC = " ",
                        NGIVQTY = 0,
                        NRowhandle = 0,
                        CALLOCCODE = rowdoubleclickeditem.CCLIENTCODE,
                        CBOOKTYPECODE = rowdoubleclickeditem.CBOOKTYPECODE,
                        CEXCHCODE = rowdoubleclickeditem.CEXCHCODE,
                        CRECDEPOSITORY = rowdoubleclickeditem.CRECDEPOSITORY,
                        CDEMAT = "SYS19",
                        NRECQTY = 0,
                        CISINCODE = rowdoubleclickeditem.CISINCODE,
                        DEXECDATE = (DateTime?)Convert.ToDateTime(rowdoubleclickeditem.DDTOFTRAN),
                        DTOFTRAN = rowdoubleclickeditem.DDTOFTRAN,
                        NSETTLEMENT = rowdoubleclickeditem.NSETTLEMENT,
                        NTRANSACTION = rowdoubleclickeditem.NTRANSACTION,
                        NPRODUCTCODE = rowdoubleclickeditem.NPRODUCTCODE,

                    });
                    gridAllocateDetails.ItemsSource = null;
                    gridAllocateDetails.ItemsSource = listallocategrid;
                    grdDematShareEdt.IsEnabled = false;
                }
                else if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    listallocategrid = new ObservableCollection<DematshareInOutEditDetZoom>();
                    // The candidate list is rebuilt from the loaded rows, so the DP lookup starts
                    // with the DP codes already on this receipt.
                    listgridclients = new List<CLDetMasterSC>();
                    listallocategrid = DeCompressor.Execute<List<DematshareInOutEditDetZoom>>(mContainer[0].ListItem).ToObservableCollection();
                    if (listallocategrid.Count > 0)
                    {
                        foreach (var item in listallocategrid)
                        {
                            listgridclients.Add(new CLDetMasterSC()
                            {
                                DPCode = item.CDPCode,
                                DPID = item.CDPID,
                                Clientcode = item.CCLIENTCODE,
                                Clientname = item.CCLIENTNAME,
                                cExchange = item.CEXCHCODE,
                                ProdCd = item.NProdCd,
                                CDPCode=item.CDPCode
                            });
                        }
                        gridAllocateDetails.ItemsSource = listallocategrid;
                        ((LookUpEditSettings)gDpCode.EditSettings).ItemsSource = listgridclients;
                        // The DP lookup shows and stores CDPCode.
                        _DpCode.ValueMember = _DpCode.DisplayMember = "CDPCode";
                        
                        // Column validation is unhooked while the cursor is placed in the client
                        // code cell, so placing it checks nothing.
                        viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                        gClCode.AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                        gridAllocateDetails.Focus();
                        gridAllocateDetails.CurrentColumn = gClCode;
                        gridAllocateDetails.View.ShowEditor();
                        viewAllocateDetails.FocusedColumnChanged += new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
                       
                        grdDematShareEdt.IsEnabled = false;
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
        #region Crud Control Events
        /// <summary>
        /// Builds the receipt grid columns, sets today as the transaction date, starts the
        /// settlement load and connects the toolbar callbacks; each callback returns true whatever
        /// happens inside.
        /// </summary>
        private void CrudCall()
        {
            GridColumnGenerator();
            dtTransDt.EditValue = DateTime.Today;

            leExchBookTypeLoad();

            AllowMultipleInstance = false;
            crud.RefreshFunc = () =>
            {
                CurrCRUDState = "Refresh";
                fnRefreshClick();
                return true;
            };
            crud.SaveFunc = () =>
            {
                CurrCRUDState = "Save";
                fnSaveClick();
                return true;
            };

            crud.InfoFunc = () =>
            {
                InfoClick();
                return true;
            };
            crud.ClearDataFunc = () =>
                {
                    ClearData();
                    return true;
                };
            // Refresh and Save start disabled; the settlement load enables Refresh.
            BtnEnableDissable(false, false);

        }
        #region "Clear Data Button void ClearData()"
        /// <summary>
        /// After confirmation, re-enables the filter controls, empties the receipt and allocation
        /// data and starts a new model that keeps the dates, delivery checkbox, method and
        /// depository.
        /// </summary>
        void ClearData()
        {
            msg = AppControls.MessageHelper.Show("Do you want to Clear all data?", "Clear", AppControls.MsgBoxBtnType.YesNo);
            if (msg == ErrorWindow.Result.Yes)
            {
                dtTransDt.IsEnabled = dtTo.IsEnabled = dtFrom.IsEnabled =
                cboUploadMethod.IsEnabled = cboDepository.IsEnabled =
                leClAccount.IsEnabled = leScrip.IsEnabled = leExchBookType.IsEnabled = dtTransDt.IsEnabled = true;
                CheckingClCd = checkingdirectcl = String.Empty;
                BtnEnableDissable(true, false);
                dtTransDt.IsEnabled = true;
                listDematEditition.Clear();
                grdDematShareEdt.ItemsSource = null;
                listallocategrid.Clear();
                listgridclients.Clear();
                listdeleteditems.Clear();
                lbClientcodechanged = false;
                // The initializer reads the old model through this.param before the property is
                // replaced, so those values carry over.
                param = new Model.modDematshareInOutEdit()
                {
                    TransDate = this.param.TransDate,
                    FromDate = this.param.FromDate,
                    ToDate = this.param.ToDate,
                    ChkDlvry = this.param.ChkDlvry,
                    tcMethod = this.param.tcMethod,
                    tcDepository = this.param.tcDepository
                };
                dtTransDt.Focus();
                grdDematShareEdt.IsEnabled = true;
            }

        }
        #endregion
        #region Dematshare fill Param
        /// <summary>
        /// The model lives in LayoutRoot.DataContext; reading it returns null when the data context
        /// holds anything else.
        /// </summary>
        Model.modDematshareInOutEdit param
        {
            get { return this.LayoutRoot.DataContext as Model.modDematshareInOutEdit; }
            set { this.LayoutRoot.DataContext = value; }
        }
        /// <summary>
        /// Display and stored values are the same for each entry; the Loaded handler picks entries
        /// by index, so reordering these lists changes the defaults.
        /// </summary>
        void fnFillAllCombo()
        {
            //Depository Display Member
            _lotblld = new List<Model.tblld>();
            _lotblld.Add(new Model.tblld() { Str1 = "CDSL", Str2 = "CDSL" });
            _lotblld.Add(new Model.tblld() { Str1 = "NSDL", Str2 = "NSDL" });
            _lotblld.Add(new Model.tblld() { Str1 = "Both", Str2 = "Both" });
            cboDepository.DisplayMember = "Str1";
            cboDepository.ValueMember = "Str2";
            cboDepository.ItemsSource = _lotblld;

            //Upload Method
            _lotblld = new List<Model.tblld>();
            _lotblld.Add(new Model.tblld() { Str1 = "Speed.nsdl.com", Str2 = "Speed.nsdl.com" });
            _lotblld.Add(new Model.tblld() { Str1 = "DP 89", Str2 = "DP 89" });
            _lotblld.Add(new Model.tblld() { Str1 = "DP 75", Str2 = "DP 75" });
            _lotblld.Add(new Model.tblld() { Str1 = "Speed.cdsl.com", Str2 = "Speed.cdsl.com" });
            _lotblld.Add(new Model.tblld() { Str1 = "Direct Payout", Str2 = "Direct Payout" });
            _lotblld.Add(new Model.tblld() { Str1 = "Manual", Str2 = "Manual" });
            _lotblld.Add(new Model.tblld() { Str1 = "DPD4", Str2 = "DPD4" });
            _lotblld.Add(new Model.tblld() { Str1 = "DPC9", Str2 = "DPC9" });
            _lotblld.Add(new Model.tblld() { Str1 = "Gismo", Str2 = "Gismo" });
            _lotblld.Add(new Model.tblld() { Str1 = "All", Str2 = "All" });
            cboUploadMethod.DisplayMember = "Str1";
            cboUploadMethod.ValueMember = "Str2";
            cboUploadMethod.ItemsSource = _lotblld;
        }
        #endregion
        #region Info and flip Button Events
        private void InfoClick()
        {
            this.ShowShortcutKeyInfo = true;

        }
        void RolesFlipInitalized()
        {
            ShortCutBind();
        }
        /// <summary>
        /// Lists the shortcut keys for the help panel shown by InfoClick.
        /// </summary>
        void ShortCutBind()
        {
            List<tbllds> lcShortcut = new List<tbllds>();
            lcShortcut.Add(new tbllds { STr1 = "Refresh", STr2 = "Alt + R", STr3 = "Refresh Data" });
            lcShortcut.Add(new tbllds { STr1 = "Save", STr2 = "Alt + S", STr3 = "Save Data", STr4 = "DEMATINSERT/DEMATUPDATE" });
            lcShortcut.Add(new tbllds { STr1 = "Delete", STr2 = "Alt + D", STr3 = "Delete Data" });
            ShortcutKeyInfo.FillGrid(lcShortcut, true);
        }
        #endregion
        #endregion
        #endregion
        #region Combo Control Event
        #region dtTransDt Events

        /// <summary>
        /// Reloads the settlement list only when the date differs from the one last loaded.
        /// </summary>
        private void dtTransDt_LostFocus(object sender, RoutedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {
                dtTempDate = dtTransDt.DateTime;
                leExchBookTypeLoad();
            }
        }
        /// <summary>
        /// A changed date clears the settlement, client and scrip selections; leExchBookTypeLoad
        /// only asks the service when the settlement lookup has no items, which this clearing
        /// ensures.
        /// </summary>
        private void dtTransDt_LostKeyboardFocus(object sender, KeyboardFocusChangedEventArgs e)
        {
            if (dtTempDate != dtTransDt.DateTime)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.Text = "";
                leClAccount.Text = "";
                leScrip.Text = "";
            }
        }
        #endregion
        #region leExchBookType Popup Closed Event
        /// <summary>
        /// Closing the settlement popup recomputes the settlement strings and dates; with no list
        /// loaded it only warns.
        /// </summary>
        private void leExchBookType_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if(leExchBookType.ItemsSource!=null)
            {
                ExchDetail();
            }
            else
            {
                AppControls.MessageHelper.Show("Exchange & Settlement Details not Selected");
            }
        }
        #endregion
        #endregion
        #region Grid Column Generator
        /// <summary>
        /// Builds the receipt grid's columns from six pipe-separated strings read position by
        /// position, so each must hold the same number of entries (32 here). Example: position 22
        /// gives header "Recd. Qty", field NRECQTY, width 100, type "N2", visible and summed.
        /// </summary>
        private void GridColumnGenerator()
        {
            SearchBox grdColumnGenerate = new SearchBox();
            string lcFieldHeader = string.Empty;
            string lcFieldName = string.Empty;
            string lcColumnSummary = string.Empty;
            string lcColumnVisible = string.Empty;
            string lnColumnWidth = string.Empty;
            string lcDataType = string.Empty;

            lcFieldHeader = @"Transaction #|Sub Trans. #|Trans. Date|Exch.|BookType Code|BookType|Settlement|Scrip Code|Scrip Name|Client Code|Client Name|Family Code|Branch Code|Terminal Code|Dealer Code|TeamLeader Code|Introducer Code|Relationship Code|Sub Family|Dir. Client|Dir. Name|Recd. Qty|Giv.Qty|Transfer Flag|Transfer Date|Dp Code|DP ID|Prodcut Code|Product Description|Originated From|Demat Type |Demat Trans";
            lcFieldName = @"NTRANSACTION|NSUBTRANS|DTRANSDATE|CEXCHCODE|CBOOKTYPECODE|CBOOKTYPE|NSETTLEMENT|CSCRIPCODE|CSCRIPNAME|CCLIENTCODE|CCLIENTNAME|CFAMILYCODE|CBRANCHCODE|CTERMCODE|CDEALERCODE|CTEAMLEADER|CINTRODUCERCODE|CRELATIONSHIPCODE|CSUBFAMILY|CDIRCLINT|CDIRNAME|NRECQTY|NGIVQTY|CTRANSFERFLAG|DTRANSFERDATE|CDPCODE|CDPID|NPRODUCTCODE|CPRODUCTDESCRIPTION|NORIGINATEDFROM|CDEMATSOURCE|NDEMATTRANSACT";
            lnColumnWidth = "80|80|80|80|80|100|100|100|150|100|200|80|80|80|80|80|80|80|80|80|100|100|100|80|80|80|80|80|100|80|80|80";
            lcDataType = "N|N|DT|C|C|C|N|C|C|C|C|C|C|C|C|C|C|C|C|C|C|N2|N2|C|DT|C|C|N|C|N|C|N";
            lcColumnVisible = "N|N|Y|Y|N|Y|Y|Y|Y|Y|Y|N|N|N|N|N|N|N|N|N|Y|Y|Y|N|N|Y|Y|N|Y|N|Y|Y";
            lcColumnSummary = "N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|N|Y|Y|N|N|N|N|N|N|N|N|N";


            grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                       lcColumnSummary, grdDematShareEdt, "", false, "", "");
        }
        #endregion
        #region "ExchBookTypeComboLoad"
        /// <summary>
        /// Checks the transaction date and requests the settlement list for it. The company's start
        /// and end dates and the entered date are parsed as day/month/year; a date before the
        /// start, after the end or after today is refused with a message.
        /// </summary>
        void leExchBookTypeLoad()
        {
            DateTime loDate = DateTime.ParseExact(CurrentCompany.Startdate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            DateTime loEDate = DateTime.ParseExact(CurrentCompany.Enddate, "dd/MM/yyyy", new CultureInfo("en-GB"));
            tnAnglSelectionExch = 11;
            // Refresh and Save stay disabled and the lookup read-only until the reply arrives.
            BtnEnableDissable(false, false);

            leExchBookType.IsReadOnly = true;
            // Asks only when the lookup has no items, so the date handlers must clear it for a new
            // date to reload.
            if ((dtTransDt.DisplayText != null) && leExchBookType.ItemsSource == null)
            {
                DateTime loTransDate = DateTime.ParseExact(Helper.year4Dig(dtTransDt.DisplayText), "dd/MM/yyyy",
                                                                            new CultureInfo("en-GB"));

                if (loTransDate < loDate)
                {
                    AppControls.MessageHelper.Show("Transaction Date is Less than the opening date", "Transaction Date Problem");
                    return;
                }

                if (loTransDate > loEDate)
                {
                    AppControls.MessageHelper.Show("Transaction Date is Greater than the Closing  date", "Transaction Date Problem");
                    return;
                }

                if (loTransDate > DateTime.Today)
                {
                    AppControls.MessageHelper.Show("Transaction Date cannot be greater than Today", "Transaction Date Problem");
                    return;
                }

                IsLoading = true;
                _loWebServer = ServiceFactory.CreateMainReportsClient();
                _loWebServer.getSettlementmasterCompleted += new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);

                _loWebServer.getSettlementmasterAsync(tnAnglSelectionExch, "", "", 0, loTransDate);
            }
        }
        #endregion
        #region ExchBook Detail
        /// <summary>
        /// Derives the settlement strings from the current lookup selection and sets the From/To
        /// dates. The replacements run in order, so "FoSauda" first becomes "Sauda" and then
        /// "Demat": "Y FoSauda" ends as "Y Demat".
        /// </summary>
        private void ExchDetail()
        {

            leExchBookType.Text = string.Empty;
            tcTempSettlement = Helper.ExchBookSettleSepCashFO(leExchBookType, out tcExchangecode, out tcBooktypecode, out tnVallan, out CashString, out FoString);
            tcTempSettlement = tcTempSettlement.Contains("FoSauda") ? tcTempSettlement.Replace("FoSauda", "Sauda") : tcTempSettlement;
            tcTempSettlement = tcTempSettlement.Contains("Sauda") ? tcTempSettlement.Replace("Sauda", "Demat") : tcTempSettlement;
            CashString = (CashString.Contains("FoSauda")) ? CashString.Replace("FoSauda", "Sauda") : CashString;
            CashString = (CashString.Contains("Sauda")) ? CashString.Replace("Sauda", "Demat") : CashString;
            FoString = (FoString.Contains("FoSauda")) ? FoString.Replace("FoSauda", "Sauda") : FoString;
            FoString = (FoString.Contains("Sauda")) ? FoString.Replace("Sauda", "Demat") : FoString;
            // The day-to-day proxy created here is the one the scrip and client search handlers
            // send their requests through.
            loWebSrv = ServiceFactory.CreateDayToDayClient();
            // From and To default to the latest opening date and the latest securities payout date
            // among the selected settlements.
            if (lstStlemntMstr.Where(x => x.NSelect == true).ToList().Count > 0)
            {
                param.FromDate = lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.OP_DATE);
                param.ToDate = lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.PAYOUT_DATE_S);
            }

        }
        #endregion
        #region "Button Disable & Enable"
        /// <summary>
        /// The first argument enables Refresh, the second Save.
        /// </summary>
        void BtnEnableDissable(bool Refresh, bool Save)
        {
            crud.EnableButton(ButtonType.Refresh, Refresh);
            crud.EnableButton(ButtonType.Save, Save);
        }
        #endregion

        #region "myValidaiton bool myValidation()"
        /// <summary>
        /// Checks both dates in order: present, not before the latest opening date of the selected
        /// settlements, not after their latest securities payout date. The first failure shows a
        /// message on that date control and returns false.
        /// </summary>
        bool myValidation()
        {
            if (param.FromDate == null)
            {
                MessageHelper.Show("From Date can not be left Empty", "From Date problem", dtFrom);
                return false;
            }
            if (param.FromDate.Value.Date < lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.OP_DATE))
            {
                MessageHelper.Show("From date cannot be less than Opening date for the Settlement", "From Date problem", dtFrom);
                return false;
            }

            if (param.FromDate.Value.Date > lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.PAYOUT_DATE_S))
            {
                MessageHelper.Show("From date cannot be greater than Payout date for the Securities", "From Date problem", dtFrom);
                return false;
            }
            if (param.ToDate == null)
            {
                MessageHelper.Show("To Date can not be left Empty", "Share I/O Date problem", dtTo);
                return false;
            }
            if (param.ToDate.Value.Date < lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.OP_DATE))
            {
                MessageHelper.Show("To date cannot be less than Opening date for the Settlement", "To Date problem", dtTo);
                return false;
            }

            if (param.ToDate.Value.Date > lstStlemntMstr.Where(x => x.NSelect == true).Max(x => x.PAYOUT_DATE_S))
            {
                MessageHelper.Show("To date cannot be greater than Payout date for Securities", "To Date problem", dtTo);
                return false;
            }
            return true;
        }
        #endregion
        #region"Refresh Button void fnRefreshClick()"
        /// <summary>
        /// Needs a settlement and valid dates; sends the whole param model with the cash settlement
        /// string as its demat filter.
        /// </summary>
        void fnRefreshClick()
        {
            if (tcTempSettlement != null && tcTempSettlement != string.Empty)
            {
                if (myValidation())
                {

                    IsLoading = true;
                    string sexchString = CashString.Contains("Sauda") ? CashString.Replace("Sauda", "Demat") : CashString;
                    param.tcDematsettlementfilter = sexchString;
                    loWebSrv = ServiceFactory.CreateDayToDayClient();
                    loWebSrv.getDematShareEditionDetCompleted += new EventHandler<getDematShareEditionDetCompletedEventArgs>(loWebSrv_getDematShareEditionDetCompleted);
                    loWebSrv.getDematShareEditionDetAsync(param);


                }
            }
            else
                AppControls.MessageHelper.Show("Exchange & Settlement Details not Selected");
        }
        #endregion
        #region loWebSrv_getDematShareEditionDetCompleted(object sender, getDematShareEditionDetCompletedEventArgs e)
        /// <summary>
        /// A non-empty result locks every filter control, enables only Save and shows the receipts;
        /// an empty one just reports that nothing was found.
        /// </summary>
        void loWebSrv_getDematShareEditionDetCompleted(object sender, getDematShareEditionDetCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getDematShareEditionDetCompleted -= new EventHandler<getDematShareEditionDetCompletedEventArgs>(loWebSrv_getDematShareEditionDetCompleted);
            try
            {
                
                
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<ListContainer>>(e.Result, out mContainer))
                {
                    listDematEditition = DeCompressor.Execute<List<DematshareInOutEditDet>>(mContainer[0].ListItem);
                    if (listDematEditition.Count > 0)
                    {
                        dtTransDt.IsEnabled = leExchBookType.IsEnabled = leScrip.IsEnabled = leClAccount.IsEnabled =
                                      cboDepository.IsEnabled = cboUploadMethod.IsEnabled = dtFrom.IsEnabled = false;
                        dtTo.IsEnabled = false;
                        BtnEnableDissable(false, true);
                        grdDematShareEdt.ItemsSource = listDematEditition;
                      
                        // Deletions from an earlier receipt are dropped so they are not sent with
                        // the next save.
                        listdeleteditems.Clear();
                    }
                    else
                        AppControls.MessageHelper.Show("No Data Found","No Data");
                }
            }
            catch (Exception ex)
            {
                IsLoading = false;
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Save Button void fnSaveClick()
        /// <summary>
        /// Saves the allocations after Yes; Cancel abandons the opened receipt and No does nothing
        /// more. Checks stop at the first failure: the last row's client, the total quantity, the
        /// per-client delivery limit when delivery checking is on, then each row's client, transfer
        /// date and DP ID.
        /// </summary>
        void fnSaveClick()
        {
            if (!viewAllocateDetails.HasValidationError)
            {
                try
                {
                    ErrorWindow.Result Save;
                    Save = AppControls.MessageHelper.Show("Would you like to Save Client-Scrip Share Edition Details?", "Save", AppControls.MsgBoxBtnType.YesNoCancel);
                    if (Save == ErrorWindow.Result.Yes)
                    {
                        
                        // Focus goes to the last row first; that row needs both a client code and
                        // a name before anything else is checked.
                        viewAllocateDetails.MoveLastRow();

                        if (viewAllocateDetails.FocusedRow != null)
                        {
                            
                            var cur = viewAllocateDetails.FocusedRow as DematshareInOutEditDetZoom;
                            if (string.IsNullOrWhiteSpace(cur.CCLIENTCODE) || string.IsNullOrWhiteSpace(cur.CCLIENTNAME))
                            {
                                AppControls.MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;
                            }
                        }
                        double? tcBQty = 0;
                        string clcode = String.Empty, clname = String.Empty;
                        for (int i = 0; i < gridAllocateDetails.VisibleRowCount; i++)
                        {
                            // Empty quantity cells count as 0 here, unlike validateQty. Example:
                            // received 100 with rows 70, empty and 40 gives 110, so saving stops.
                            tcBQty = tcBQty + ((double?)gridAllocateDetails.GetCellValue(i, "NGIVQTY") ?? 0);
                        }
                        if (tcBQty > param.Qty)
                        {
                            AppControls.MessageHelper.Show("Quantity allocated exceeds the Quantity received", "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                            return;
                        }
                        double? iqty = 0;
                        clcode = string.Empty;
                        clname = string.Empty;
                        // Only rows for the delivery row's client are checked, each against the
                        // absolute mismatch of that delivery row.
                        if (gridcomplistDelSharesDtls.Count > 0 && param.ChkDlvry)
                        {
                            for (int i = 0; i <= gridAllocateDetails.VisibleRowCount - 1; i++)
                            {
                                clcode = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTCODE");
                                clname = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTNAME");
                                iqty = (double?)gridAllocateDetails.GetCellValue(i, "NGIVQTY");
                                var mismatchval = new double?(Math.Abs(Convert.ToDouble(gridcomplistDelSharesDtls[0].Mismatch)));
                                if (gridcomplistDelSharesDtls[0].ClientCode.Trim() == clcode.Trim())
                                {
                                    if (iqty > mismatchval && iqty.HasValue && mismatchval.HasValue)
                                    {
                                        viewAllocateDetails.FocusedRowHandle = i;

                                        AppControls.MessageHelper.Show("Total shares Delivery exceeds the actual delivery for " + String.Format("{0}", clname), "Qty Exceeded", gridAllocateDetails, gridAllocateDetails.Columns["NGIVQTY"]);
                                        return;
                                    }
                                }
                            }
                        }
                        // Per-row checks: client code and name, a date for flag "Y", and a DP ID
                        // whenever a DP code is present; the failing row is focused by index for a
                        // missing client and by its stored NRowhandle otherwise.
                        for (int i = 0; i <= gridAllocateDetails.VisibleRowCount - 1; i++)
                        {
                            clcode = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTCODE");
                            clname = (string)gridAllocateDetails.GetCellValue(i, "CCLIENTNAME");
                            string flag = (string)gridAllocateDetails.GetCellValue(i, "CFLAG");
                            DateTime? dtransferdate = (DateTime?)gridAllocateDetails.GetCellValue(i, "DEXECDATE");
                            int handlerow = (int)gridAllocateDetails.GetCellValue(i, "NRowhandle");
                            string dpcode = (string)gridAllocateDetails.GetCellValue(i, "CDPCode");
                            string dpid = (string)gridAllocateDetails.GetCellValue(i, "CDPID");
                            if (string.IsNullOrWhiteSpace(clcode) || string.IsNullOrWhiteSpace(clname))
                            {
                                viewAllocateDetails.FocusedRowHandle = i;
                                AppControls.MessageHelper.Show("Client Code/Name cannot be left empty", "No Client Code/Name", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                                return;

                            }
                            else if (flag == "Y" && !dtransferdate.HasValue)
                            {
                                viewAllocateDetails.FocusedRowHandle = handlerow;
                                AppControls.MessageHelper.Show("Transfer Date cannot left empty when Transfer flag is marked as Y", "Transfer Date Problem", gridAllocateDetails, gridAllocateDetails.Columns["DEXECDATE"]);
                                return;
                            }
                            else if(!string.IsNullOrWhiteSpace(dpcode) && string.IsNullOrWhiteSpace(dpid))
                            {
                                viewAllocateDetails.FocusedRowHandle = handlerow;
                                AppControls.MessageHelper.Show("Dpid Cannot be left empty", "DPCode/Id Problem", gridAllocateDetails, gridAllocateDetails.Columns["CDPCode"]);
                                return;
                            }
                        }
                        var tempdmtdetails = listallocategrid.ToList();
                        if (tempdmtdetails.Count == 0)
                        {
                            AppControls.MessageHelper.Show("No Stock available for Insert", "Record Not Found");
                            return;
                        }
                        IsLoading = true;
                        loWebSrv = ServiceFactory.CreateDayToDayClient();
                        loWebSrv.SaveDematShareEditionDetCompleted += new EventHandler<SaveDematShareEditionDetCompletedEventArgs>(loWebSrv_SaveDematShareEditionDetCompleted);
                        // Sends the opened receipt, all allocation rows, the model and the deleted
                        // rows in one request.
                        loWebSrv.SaveDematShareEditionDetAsync(rowdoubleclickeditem, listallocategrid.ToList(), param, listdeleteditems.ToList());


                    }
                    // Cancel unbinds the allocation grid, re-enables the receipt grid and forgets
                    // the client candidates.
                    if (Save == ErrorWindow.Result.Cancel)
                    {
                        gridAllocateDetails.ItemsSource = null;
                        grdDematShareEdt.IsEnabled = true;
                        listgridclients = null;
                        listgridclients = new List<CLDetMasterSC>();
                    }
                    lbClientcodechanged = false;
                }
                catch (Exception ex)
                {
                    LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                    IsLoading = false;
                }
            }
        }

        /// <summary>
        /// On success re-enables the receipt grid, resets every receipt row's state, empties the
        /// allocation and deleted lists and forgets cached client codes, so the next receipt starts
        /// fresh.
        /// </summary>
        void loWebSrv_SaveDematShareEditionDetCompleted(object sender, SaveDematShareEditionDetCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.SaveDematShareEditionDetCompleted -= new EventHandler<SaveDematShareEditionDetCompletedEventArgs>(loWebSrv_SaveDematShareEditionDetCompleted);
            try
            {
                if (DeCompressor.ErrorHandle(e.Error, "", null))
                {
                    grdDematShareEdt.IsEnabled = true;
                    listDematEditition.ForEach(x => x.RowState = "A");
                    AppControls.MessageHelper.Show("Demat Details Successfully updated to Sql Server", "Demat Updation",grdDematShareEdt);
                    listallocategrid.Clear();
                    listdeleteditems.Clear();
                    CheckingClCd = checkingdirectcl = String.Empty;

                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        /// <summary>
        /// Binds the settlement list. During the first load a failed reply is dropped silently;
        /// later failures are shown on the date control.
        /// </summary>
        void _loWebServer_getSettlementmasterCompleted(object sender, getSettlementmasterCompletedEventArgs Se)
        {
            _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
            try
            {
                IsLoading = false;
                if (!bPageLoad || (bPageLoad & Se.Error == null))
                {
                    if (Se.Error == null)
                    {
                        if(DeCompressor.Execute<List<getSettlementMaster>>(Se.Result,out lstStlemntMstr))
                        {
                        if (lstStlemntMstr.Count > 0)
                        {
                            // Every returned settlement starts selected, so the date range spans
                            // all of them.
                            foreach (getSettlementMaster item in lstStlemntMstr)
                                item.NSelect = true;
                        }
                        leExchBookType.ItemsSource = lstStlemntMstr;
                        // tcTempSettlement is reset before ExchDetail recomputes it from the new
                        // list.
                        tcTempSettlement = string.Empty;
                        ExchDetail();
                        BtnEnableDissable(true, false);
                        leExchBookType.IsReadOnly = false;
                        IsLoading = false;
                        // Focus is queued on the dispatcher so it applies after binding: the date
                        // editor on first load, the settlement lookup afterwards.
                        if (bPageLoad)
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                this.dtTransDt.Focus();
                            });
                        else
                            MyExtendedMethods.BeginInvoke(this.Dispatcher, () =>
                            {
                                this.leExchBookType.Focus();
                            });
                        }
                    }
                    else
                    {
                        AppControls.MessageHelper.Show(Se.Error.Message, "Error", dtTransDt);
                    }
                }
                // The first load also puts today's date in the model; from then on bPageLoad stays
                // false.
                if (bPageLoad)
                {
                    dtTransDt.Focus();
                    param.TransDate = DateTime.Today;
                }
                bPageLoad = false;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #region loWebSrv_GetDematshareCllstEditCompleted(object sender, GetDematshareCllstEditCompletedEventArgs e)
        void loWebSrv_GetDematshareCllstEditCompleted(object sender, GetDematshareCllstEditCompletedEventArgs e)
        {
            loWebSrv.GetDematshareCllstEditCompleted -= new EventHandler<GetDematshareCllstEditCompletedEventArgs>(loWebSrv_GetDematshareCllstEditCompleted);
            try
            {
                IsLoading = false;
                List<Model.ListContainer> loContainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out loContainer))
                {
                    if (loContainer != null)
                    {
                    }


                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

       }
        #endregion
        #region "void loWebSrv_GetDematShareClientListCompleted(object sender, GetDematShareClientListCompletedEventArgs e)"
        /// <summary>
        /// Shared completion for client and scrip searches; user state "ClientCall" routes the
        /// reply to the client window, anything else to the scrip window. Results are shown sorted
        /// by name, and an empty reply clears the window and says so.
        /// </summary>
        void loWebSrv_GetDematShareClientListCompleted(object sender, GetDematShareClientListCompletedEventArgs e)
        {
           
                 IsLoading = false;
             
              loWebSrv.GetDematShareClientListCompleted -= new EventHandler<GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
            List<ListContainer> ocontainer = new List<ListContainer>();
            if (Convert.ToString(e.UserState) == "ClientCall")
                frmSearch.GridControl.ShowLoadingPanel = false;
            else
                mSearchBox.GridControl.ShowLoadingPanel = false;

            if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out ocontainer))
            {
                if (ocontainer != null)
                {
                    if (Convert.ToString(e.UserState) == "ClientCall")
                    {
                        lstClientlist = DeCompressor.Execute<List<Clientlist>>(ocontainer[0].ListItem);

                        if (lstClientlist.Count == 0)
                        {

                            AppControls.MessageHelper.Show("No data found for selection");
                            frmSearch.ItemsSource = null;
                            return;
                        }
                        frmSearch.ItemsSource = (from i in lstClientlist
                                                 orderby i.CLIENTNAME ascending
                                                 select i);
                    }
                    else
                    {
                        ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(ocontainer[0].ListItem);

                        if (ScripDetails.Count == 0)
                        {

                            AppControls.MessageHelper.Show("No data found for selection");
                            mSearchBox.ItemsSource = null;
                            return;
                        }
                        mSearchBox.ItemsSource = (from i in ScripDetails
                                                  orderby i.CSCRIPNAME ascending
                                                  select i);


                    }
                }
            }
        }
        #endregion
        #region UDS
        /// <summary>
        /// Opens the scrip search only when a settlement is selected or typed.
        /// </summary>
        private void btnUDS_Click(object sender, RoutedEventArgs e)
        {
            if (leExchBookType.SelectedItem == null && string.IsNullOrWhiteSpace(leExchBookType.DisplayText))
            {
                MyMessageHelper.ShowMessage("Invalid Settlement Selection !!!", null);
            }
            else
                ScripUDS();

        }
        /// <summary>
        /// Three columns, the first bound to NSelect for ticking scrips.
        /// </summary>
        public void ScripColumnGenerator()
        {
            try
            {
                mSearchBox.Columns.Clear();
                mSearchBox.Title = "Range Search Window";
                string lcFieldHeader = string.Empty;
                string lcFieldName = string.Empty;
                string lcColumnSummary = string.Empty;
                string lcColumnVisible = string.Empty;
                string lnColumnWidth = string.Empty;
                string lcDataType = string.Empty;

                lcFieldHeader = @"Select|Company Code|Company Name";

                lcFieldName = @"NSelect|CSCRIPCODE|CSCRIPNAME";
                lcColumnVisible = @"Y|Y|Y";
                lnColumnWidth = "110|110|250";
                lcDataType = @"K|C|C";
                lcColumnSummary = @"N|N|N";

                mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                           lcColumnSummary, mSearchBox.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// ShowDialog blocks until the window closes, so the selection dictionary is reset only
        /// after it returns.
        /// </summary>
        private void ScripUDS()
        {
            ScripColumnGenerator();
            mSearchBox.ItemsSource = null;
            mSearchBox.Title = "Account Search";
            mSearchBox.SearchDone += mSearchBox_SearchDone;
            mSearchBox.Closed += new EventHandler(UdsSearch_Closed);
            mSearchBox.RadioButtonChecked += mSearchBox_RadioButtonChecked;
            mSearchBox.ShowDialog();
            mSearchBox.molSelectedItems = new Dictionary<string, object>();
        }
        /// <summary>
        /// Builds a filter fragment from the radio button caption and requests scrips. "Refresh"
        /// and "Confirm" are ignored; "All" adds no prefix condition; "0-9" keeps codes whose first
        /// character's ASCII code is outside 65–90 (A–Z); any other caption becomes a prefix match
        /// with single quotes doubled. The equity condition is always appended.
        /// </summary>
        void mSearchBox_RadioButtonChecked(object sender, EventArgs e)
        {
            string lcFilter = "";
             lcFilter=(((RadioButton)sender)).Content.ToString();
            if (lcFilter != "Refresh" && lcFilter != "Confirm")
            {
                if (lcFilter == "All")
                    lcFilter = String.Empty;
                else if (lcFilter == "0-9")
                    lcFilter = " and (ascii(Substr(fibsacct, 1,1)) < 65 or ascii(Substr(fibsacct, 1,1)) > 90)";
                else
                    lcFilter = " and Company.fibsacct like " + "'" + lcFilter.Replace("'", "''") + "%' ";
                // Example: caption "B" yields " and Company.fibsacct like 'B%' and
                // company.category='EQUITY'", while "All" yields only "and
                // company.category='EQUITY'".
                lcFilter = lcFilter + "and company.category='EQUITY'";
                // Sent only when CashString or FoString is non-empty, through the proxy ExchDetail
                // created, with "ScripCall" as both mode and user state.
                if (CashString != String.Empty || FoString != String.Empty)
                {
                    mSearchBox.msUniqueColumn = "CSCRIPCODE";
                    if (mSearchBox.molSelectedItems.Count == 0)
                        mSearchBox.molSelectedItems = new Dictionary<string, object>();
                    mSearchBox.GridControl.ShowLoadingPanel = true;
                    loWebSrv.GetDematShareClientListCompleted += loWebSrv_GetDematShareClientListCompleted;
                    loWebSrv.GetDematShareClientListAsync(tcTempSettlement, FoString, "ScripCall", lcFilter, "", "ScripCall");
                    MyExtendedMethods.BeginInvoke(this.Dispatcher, () => { leScrip.Focus(); });
                }
            }
        }

        /// <summary>
        /// Collects the ticked scrips from every list in the selection dictionary and joins their
        /// codes with commas into leScrip. Example: A and C ticked with B unticked gives "A,C".
        /// With entries but none ticked the text is cleared; with no entries at all it is left
        /// unchanged.
        /// </summary>
        private void mSearchBox_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {

                    IList<Scriplistcheck> molGetRefresh = new List<Scriplistcheck>();
                    string correctExc = "";

                    for (short iRow = 0; iRow < mSearchBox.molSelectedItems.Count; iRow++)
                    {
                        KeyValuePair<string, object> item = mSearchBox.molSelectedItems.ElementAt(iRow);
                        foreach (object xItem in (IList<object>)item.Value)
                            molGetRefresh.Add(xItem as Scriplistcheck);
                    }
                    foreach (Scriplistcheck item in molGetRefresh)
                    {
                        if (item.NSelect)
                            correctExc = correctExc + item.CSCRIPCODE + ",";
                        else
                            leScrip.Text = "";
                    }

                    if (correctExc.Length > 0)
                        leScrip.Text = correctExc.Substring(0, correctExc.Length - 1);
                    mSearchBox.Hide();
                    completedWork = false;
                    mSearchBox.DataContext = null;
                    mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion

        /// <summary>
        /// Hides the reused window rather than closing it, drops its per-search hooks, and returns
        /// focus to the scrip box once the dispatcher reaches the queued call.
        /// </summary>
        void UdsSearch_Closed(object sender, System.EventArgs e)
        {
            mSearchBox.Hide();
            mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
            mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
            MyExtendedMethods.BeginInvoke(Dispatcher, () => { leScrip.Focus(); });
        }

        #region Client Search
        /// <summary>
        /// Same settlement check as the scrip button.
        /// </summary>
        private void ClientCodeLoad_Click(object sender, RoutedEventArgs e)
        {
            if (leExchBookType.SelectedItem == null && string.IsNullOrWhiteSpace(leExchBookType.DisplayText))
            {
                MyMessageHelper.ShowMessage("Invalid Settlement Selection !!!", null);
            }
            else
                LoadSearchWin();
        }

        /// <summary>
        /// Space opens the window directly, without the settlement check the click handler applies.
        /// </summary>
        private void ClientCodeLoad_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space)
            {
                LoadSearchWin();
            }
        }

        /// <summary>
        /// A fresh window per search; Show is modeless, so the selection dictionary is reset while
        /// the window is already open.
        /// </summary>
        private void LoadSearchWin()
        {
            frmSearch = new LDSearchWindow();
            frmSearch.RadioButtonChecked += frmSearch_RadioButtonChecked;
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);
            frmSearch.Closed += new EventHandler(frmSearch_Closed);
            GridSearchColumnGenerator();
            frmSearch.Show();
            frmSearch.molSelectedItems = new Dictionary<string, object>();
        }

        /// <summary>
        /// Maps the caption for the client list request: "All" becomes "Refresh", "0-9" passes as
        /// is, and a letter becomes a prefix pattern such as "K%". The request goes through
        /// ExchDetail's proxy with "ClientCall" as mode and user state.
        /// </summary>
        void frmSearch_RadioButtonChecked(object sender, EventArgs e)
        {
             lcFilter=(((RadioButton)sender)).Content.ToString();
             if (lcFilter == "All")
                 lcFilter = "Refresh";
             else if (lcFilter == "0-9")
                 lcFilter = "0-9";
             else
                 lcFilter = lcFilter + "%";
             if (CashString != String.Empty || FoString != String.Empty)
             {
                 frmSearch.msUniqueColumn = "CLIENTCODE";
                 if (frmSearch.molSelectedItems.Count == 0)
                     frmSearch.molSelectedItems = new Dictionary<string, object>();
                 frmSearch.GridControl.ShowLoadingPanel = true;
                 IsLoading = true;
                 loWebSrv.GetDematShareClientListCompleted += new EventHandler<GetDematShareClientListCompletedEventArgs>(loWebSrv_GetDematShareClientListCompleted);
                 loWebSrv.GetDematShareClientListAsync(tcTempSettlement, FoString, "ClientCall", lcFilter, "", "ClientCall");
             }
        }


        void loWebSrv_getBrTrnClientlisttableCompleted(object sender, getBrTrnClientlisttableCompletedEventArgs e)
        {
            IsLoading = false;
            loWebSrv.getBrTrnClientlisttableCompleted -= new EventHandler<getBrTrnClientlisttableCompletedEventArgs>(loWebSrv_getBrTrnClientlisttableCompleted);
            if (Convert.ToString(e.UserState) == "ClientCall")
                frmSearch.GridControl.ShowLoadingPanel = false;
            else
                mSearchBox.GridControl.ShowLoadingPanel = false;
            try
            {

                List<Model.ListContainer> ocontainer = new List<ListContainer>();
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<Model.ListContainer>>(e.Result, out ocontainer))
                {
                    if (ocontainer != null)
                    {
                        if (Convert.ToString(e.UserState) == "ClientCall")
                        {
                            lstClientlist = DeCompressor.Execute<List<Clientlist>>(ocontainer[0].ListItem);

                            if (lstClientlist.Count == 0)
                            {

                                AppControls.MessageHelper.Show("No data found for selection");
                                frmSearch.ItemsSource = null;
                                return;
                            }
                            frmSearch.ItemsSource = (from i in lstClientlist
                                                     orderby i.CLIENTNAME ascending
                                                     select i);
                        }
                        else
                        {
                            ScripDetails = DeCompressor.Execute<List<Scriplistcheck>>(ocontainer[0].ListItem);
                             if (ScripDetails.Count == 0)
                        {

                            AppControls.MessageHelper.Show("No data found for selection");
                            mSearchBox.ItemsSource = null;
                            return;
                        }
                        mSearchBox.ItemsSource = (from i in ScripDetails
                                                 orderby i.CSCRIPNAME ascending
                                                 select i);
                            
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
        /// Same collection as mSearchBox_SearchDone, but for client codes written into leClAccount.
        /// </summary>
        private void frmSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    IList<Clientlist> molGetRefresh = new List<Clientlist>();
                    string correctExc = "";

                    for (short iRow = 0; iRow < frmSearch.molSelectedItems.Count; iRow++)
                    {
                        KeyValuePair<string, object> item = frmSearch.molSelectedItems.ElementAt(iRow);
                        foreach (object xItem in (IList<object>)item.Value)
                            molGetRefresh.Add(xItem as Clientlist);
                    }
                    foreach (Clientlist item in molGetRefresh)
                    {
                        if (item.NSelect)
                            correctExc = correctExc + item.CLIENTCODE + ",";
                        else
                            leClAccount.Text = "";
                    }
                    if (correctExc.Length > 0)
                        leClAccount.Text = correctExc.Substring(0, correctExc.Length - 1);
                    frmSearch.Hide();
                    completedWork = false;
                    frmSearch.DataContext = null;
                    frmSearch.RadioButtonChecked -= frmSearch_RadioButtonChecked;
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        void frmSearch_Closed(object sender, System.EventArgs e)
        {
            frmSearch.RadioButtonChecked -= new EventHandler(frmSearch_RadioButtonChecked);
            
            frmSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(frmSearch_SearchDone);

            frmSearch.Closed -= new EventHandler(frmSearch_Closed);
           
            // Focus returns to the client box once the dispatcher reaches the queued call.
            MyExtendedMethods.BeginInvoke(Dispatcher, () => { leClAccount.Focus(); });
        }
        /// <summary>
        /// Twelve columns, the first bound to NSelect for ticking clients.
        /// </summary>
        private void GridSearchColumnGenerator()
        {
            string lcFieldHeader = string.Empty;
            string lcFieldName = string.Empty;
            string lcColumnSummary = string.Empty;
            string lcColumnVisible = string.Empty;
            string lnColumnWidth = string.Empty;
            string lcDataType = string.Empty;
            SearchBox mBrowseBox = new SearchBox();
            frmSearch.Columns.Clear();
            frmSearch.Title = "Branch Transaction Transfer";
            lcFieldHeader = @"Select|Client Code|Client Name|Br. Code|Terminal Code|Family|Sub-Family|Remisser Code|Dealer Code|Introducer Code|Teamleader Code|Relationship Code";

            lcFieldName = @"NSelect|CLIENTCODE|CLIENTNAME|BRCODE|CTERMCODE|FAMILY|SUBFAMILY|SUBCODE|DEALERCODE|CINTRODUCERCODE|CTEAMLEADER|CRELATIONSHIPCODE";

            lcColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y|Y";
            lnColumnWidth = "110|150|200|100|100|100|100|100|100|100|100|100";
            lcDataType = @"K|C|C|C|C|C|C|C|C|C|C|C";
            lcColumnSummary = @"N|N|N|N|N|N|N|N|N|N|N|N";

            mBrowseBox.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                       lcColumnSummary, frmSearch.GridControl, "", false, "", "");
        }

        #endregion

        #region "Add/Delete Row Access"
        /// <summary>
        /// Focuses the right-clicked row before adding, so CreateRow checks that row and copies its
        /// flag and demat value; focus then goes to the first column of the last row.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo menuInfo = viewAllocateDetails.GridMenu.MenuInfo as GridCellMenuInfo;
            if (menuInfo != null && menuInfo.Row != null)
                viewAllocateDetails.FocusedRowHandle = menuInfo.Row.RowHandle.Value;
            CreateRow();
            viewAllocateDetails.MoveLastRow();
            gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[0];
        }

        /// <summary>
        /// Rows flagged "I" are protected; the flag is read from the grid's current item before
        /// focus moves to the right-clicked row.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            GridCellMenuInfo menuInfo = viewAllocateDetails.GridMenu.MenuInfo as GridCellMenuInfo;
            var currentrecord = gridAllocateDetails.CurrentItem as DematshareInOutEditDetZoom;
            if (currentrecord.CFLAG == "I")
            {
                AppControls.MessageHelper.Show("Intersettlement Entry cannot be deleted");
            }
            else
            {
                if (menuInfo != null && menuInfo.Row != null)
                    viewAllocateDetails.FocusedRowHandle = menuInfo.Row.RowHandle.Value;
                DeleteRow();
            }
        }

        /// <summary>
        /// The Delete key follows the same rule as the menu item.
        /// </summary>
        private void viewAllocateDetails_KeyDown(object sender, KeyEventArgs e)
        {
            var currentrecord = gridAllocateDetails.CurrentItem as DematshareInOutEditDetZoom;
            if (currentrecord == null)
                return;
            if (e.Key == Key.Delete)
            {
                if (currentrecord.CFLAG == "I")
                    AppControls.MessageHelper.Show("Intersettlement Entry cannot be deleted");
                else
                    DeleteRow();
            }
        }

        /// <summary>
        /// Refuses only to delete the sole remaining row; the row goes into listdeleteditems before
        /// it leaves the grid, so the save request can send it.
        /// </summary>
        private void DeleteRow()
        {
            ErrorWindow.Result lcDelete = AppControls.MessageHelper.Show("Would you like to Delete this Row ?", "Delete Row", AppControls.MsgBoxBtnType.YesNo);
            if (lcDelete == ErrorWindow.Result.Yes)
            {
                if (viewAllocateDetails.FocusedRowHandle == 0 & gridAllocateDetails.VisibleRowCount == 1)
                {
                    AppControls.MessageHelper.Show("You can’t Delete the First Entry in the Grid Control", "Message", gridAllocateDetails, gridAllocateDetails.Columns["CCLIENTCODE"]);
                }
                else
                {
                    listdeleteditems.Add(listallocategrid[viewAllocateDetails.FocusedRowHandle]);
                    viewAllocateDetails.DeleteRow(viewAllocateDetails.FocusedRowHandle);
                    gridAllocateDetails.Focus();
                    gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[0];
                }
            }
        }
        #endregion
        /// <summary>
        /// The client search button does nothing on rows flagged "I".
        /// </summary>
        void geclient_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            var currentrecord = gridAllocateDetails.CurrentItem as DematshareInOutEditDetZoom;
            if (currentrecord.CFLAG != "I")
                clientGridUDS();

        }
        #region Grid  Client Search Window

        /// <summary>
        /// Column header generation for Search window
        /// </summary>
        private void ClientColumnGenerator()
        {
            // Eight columns whose field names match the getSearchData properties read after a
            // pick.
            try
            {
                lcFieldHeader = @"Client Code|Client Name|Client Branch|A/C Open Date|Client Terminal Detail|Client Pan Number|Client E-Mail|Client Mobile";

                lnColumnWidth = "80|250|120|120|180|180|180|150";
                lcDataType = @"C|C|C|C|C|C|C|C";
                lcFieldName = @"CCLIENTCODE|CCLIENTNAME|CCOMMONBRANCHCODE|DACCOUNTOPENDON|CTERMINALID|CPANNUMBER|CEMAILADDRESS|CMOBILENUMBER";
                lcColumnVisible = @"Y|Y|Y|Y|Y|Y|Y|Y";
                lcColumnSummary = @"N|N|N|N|N|N|N|N";
                grdColumnGenerate.Generate(lcFieldHeader, lcFieldName, lcColumnVisible, lnColumnWidth, lcDataType,
                                           lcColumnSummary, gcSearch.GridControl, "", false, "", "");
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Opens the grid client search modally; results arrive through
        /// _ClientProxy_getSearchClientCompleted.
        /// </summary>
        private void clientGridUDS()
        {
            gcSearch.RadioButtonChecked += gc_RadioButtonChecked;
            gcSearch.SearchDone += new LDSearchWindow.WorkDoneEventHandler(gridSearch_SearchDone);
            gcSearch.Closed += new EventHandler(gridSearch_Closed);
            ClientColumnGenerator();
            gcSearch.ShowDialog();
        }
        /// <summary>
        /// Maps the caption like the account search ("All" to "Refresh", a letter to a prefix
        /// pattern) and sends it through a new master-service proxy.
        /// </summary>
        void gc_RadioButtonChecked(object sender, EventArgs e)
        {
            try
            {
                string lcFilter = ((RadioButton)sender).Content.ToString();
                gcSearch.RadioButtonChecked += gc_RadioButtonChecked;
                ClientColumnGenerator();

                if (lcFilter == "All")
                    lcFilter = "Refresh";
                else if (lcFilter == "0-9")
                    lcFilter = "0-9";
                else
                    lcFilter = lcFilter + "%";
                _ClientProxy = ServiceFactory.CreateMasterClient();
                gcSearch.GridControl.ShowLoadingPanel = true;
                _ClientProxy.getSearchClientCompleted +=new EventHandler<getSearchClientCompletedEventArgs>(_ClientProxy_getSearchClientCompleted);
                     _ClientProxy.getSearchClientAsync(lcFilter,"");
                gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }


        }

        /// <summary>
        /// Columns are regenerated before the reply is shown, sorted by client name; an empty reply
        /// clears the window and says so.
        /// </summary>
        private void _ClientProxy_getSearchClientCompleted(object sender, getSearchClientCompletedEventArgs e)
        {
            
                try
            {
                gcSearch.GridControl.ShowLoadingPanel = false;
                List<getSearchData> loRange = new List<getSearchData>();
                if (DeCompressor.ErrorHandle(e.Error, "", null) && DeCompressor.Execute<List<getSearchData>>(e.Result, e.Error, out loRange))
                {
                    gcSearch.Columns.Clear();
                    ClientColumnGenerator();

                    if (loRange.Count == 0)
                    {
                        AppControls.MessageHelper.Show("No Data Found for Selection");
                        gcSearch.ItemsSource = null;
                        return;
                    }
                    gcSearch.ItemsSource = (from i in loRange
                                            orderby i.CCLIENTNAME ascending
                                            select i);
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
            

        }
        /// <summary>
        /// Writes the chosen client's code and name into the focused allocation row, both in the
        /// list and through the grid cells, then moves to the second column.
        /// </summary>
        private void gridSearch_SearchDone(bool completedWork)
        {
            try
            {
                if (completedWork)
                {
                    loRange = (getSearchData)gcSearch.GridControl.SelectedItem;
                    listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CCLIENTCODE = loRange.CCLIENTCODE;
                    gridAllocateDetails.SetCellValue(gridAllocateDetails.View.FocusedRowHandle, "CCLIENTCODE",loRange.CCLIENTCODE);
                    gridAllocateDetails.SetCellValue(gridAllocateDetails.View.FocusedRowHandle, "CCLIENTNAME",loRange.CCLIENTNAME);
                    gridAllocateDetails.RefreshRow(gridAllocateDetails.View.FocusedRowHandle);
                    gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[1];
                    gcSearch.Hide();
                }
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }

        }

        /// <summary>
        /// Returns to the first column with its editor open.
        /// </summary>
        void gridSearch_Closed(object sender, System.EventArgs e)
        {
            try
            {
                gcSearch.Hide();
                gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
                gcSearch.Closed -= new EventHandler(gridSearch_Closed);
                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[0];
                gridAllocateDetails.View.ShowEditor();
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region Grid Data Dp valid
        /// <summary>
        /// Shows the client's DP candidates in a floating 250 by 200 list with the first entry
        /// preselected; AnonymousMethod1 applies the choice when the dialog closes.
        /// </summary>
        private void gcdpcd_DefaultButtonClick(object sender, RoutedEventArgs e)
        {
            var lcList = new ListBoxEdit();
            lcList.ItemsSource = null; ;
            lcList.ItemsSource = listgridclients;
            lcList.DisplayMember = "DPCodeandID";
            lcList.SelectedIndex = 0;
            var dialogClosedDelegate = new DialogClosedDelegate((dialogResult) => { AnonymousMethod1(dialogResult, lcList); });
            FloatingContainer.ShowDialogContent(lcList, (FrameworkElement)this.gridAllocateDetails.View, new Size(250, 200), new FloatingContainerParameters()
            {
                ClosedDelegate = dialogClosedDelegate,
                Title = "Select Dp Code/ID"
            });
        }
        /// <summary>
        /// Returns false when nothing is chosen; otherwise writes DP code and ID, sets the
        /// depository from the DP ID prefix and moves to the seventh column.
        /// </summary>
        private bool? AnonymousMethod1(bool? dialogResult, ListBoxEdit listBoxEdit)
        {
            try
            {
                gridAllocateDetails.View.ShowEditor();
                if (listBoxEdit.EditValue == null)
                {

                    return false;
                }
                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPCode = ((CLDetMasterSC)listBoxEdit.SelectedItem).DPCode;
                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CDPID = ((CLDetMasterSC)listBoxEdit.SelectedItem).DPID;
                listallocategrid[gridAllocateDetails.View.FocusedRowHandle].CGIVDEPOSITORY = ((CLDetMasterSC)listBoxEdit.SelectedItem).DPID.StartsWith("IN") ? "NSDL" : "CDSL";
                gridAllocateDetails.CurrentColumn = gridAllocateDetails.Columns[6];
                gridAllocateDetails.View.ShowEditor();
                return true;
            }
            catch (Exception ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
                return false;
            }

        }
        #endregion
        #region FinalizedMethod

        public String GetTitle()
        {
            return "Client Scrip Share Edition";
        }

        public Control DefaultFocusableControl
        {
            get
            {
                return this.dtTransDt;
            }

        }


        /// <summary>
        /// Releases the screen: unhooks completion handlers and aborts each open service proxy,
        /// detaches control events, and nulls fields, lists and controls. Afterwards the screen
        /// cannot be used again.
        /// </summary>
        public void Dispose()
        {
            if (_loWebServer != null)
            {
                _loWebServer.getSettlementmasterCompleted -= new EventHandler<getSettlementmasterCompletedEventArgs>(_loWebServer_getSettlementmasterCompleted);
                _loWebServer.Abort();
                _loWebServer = null;
            }
            if (loWebSrv != null)
            {
                loWebSrv.CheckSettlementCompleted -= new EventHandler<CheckSettlementCompletedEventArgs>(loWebSrv_CheckSettlementCompleted);
                loWebSrv.getDematShareEditionDetZoomCompleted -= new EventHandler<getDematShareEditionDetZoomCompletedEventArgs>(loWebSrv_getDematShareEditionDetZoomCompleted);
                loWebSrv.getDematShareEditionDetCompleted -= new EventHandler<getDematShareEditionDetCompletedEventArgs>(loWebSrv_getDematShareEditionDetCompleted);
                loWebSrv.SaveDematShareEditionDetCompleted -= new EventHandler<SaveDematShareEditionDetCompletedEventArgs>(loWebSrv_SaveDematShareEditionDetCompleted);
                loWebSrv.Abort();
                loWebSrv = null;
            }
            if (mClient != null)
            {
                mClient.getDirectClCodedetCompleted -= new EventHandler<getDirectClCodedetCompletedEventArgs>
                    ((src, eE) =>
                    {

                    });
                mClient.Abort();
                mClient = null;
            }
            if (_Addonproxy != null)
            {
                _Addonproxy.getstockexhcangecodeCompleted -= new EventHandler<getstockexhcangecodeCompletedEventArgs>(_Addonproxy_getstockexhcangecodeCompleted);
                _Addonproxy.Abort();
                _Addonproxy = null;
            }
            this.Loaded -= new RoutedEventHandler(DematshareInOutEdit_Loaded);
            chkDelvry.EditValueChanged -= new EditValueChangedEventHandler(chkDelvry_EditValueChanged);
            _DpCode.DefaultButtonClick -= new RoutedEventHandler(_DpCode_DefaultButtonClick);
            viewAllocateDetails.ShowingEditor -= new ShowingEditorEventHandler(viewAllocateDetails_ShowingEditor);
            gridAllocateDetails.CurrentItemChanged -= new DevExpress.Xpf.Grid.CurrentItemChangedEventHandler(gridAllocateDetails_CurrentItemChanged);
            viewAllocateDetails.CellValueChanged -= new CellValueChangedEventHandler(viewAllocateDetails_CellValueChanged);
            viewAllocateDetails.FocusedColumnChanged -= new FocusedColumnChangedEventHandler(viewAllocateDetails_FocusedColumnChanged);
            viewAllocateDetails.PreviewKeyPressed -= new EventHandler<AppControls.PreviewKeyPressedArgs>(viewAllocateDetails_PreviewKeyPressed);
            vwDematShareEdt.RowDoubleClick -= new RowDoubleClickEventHandler(vwDematShareEdt_RowDoubleClick);
            dtTransDt.LostFocus -= new RoutedEventHandler(dtTransDt_LostFocus);
            dtTransDt.LostKeyboardFocus -= new KeyboardFocusChangedEventHandler(dtTransDt_LostKeyboardFocus);
            leExchBookType.PopupClosed -= new ClosePopupEventHandler(leExchBookType_PopupClosed);
            btnUDS.Click -= new RoutedEventHandler(btnUDS_Click);
            viewAllocateDetails.KeyDown -= new KeyEventHandler(viewAllocateDetails_KeyDown);
            tcTempSettlement = CashString = FoString = tcExchangecode = tcSelectedExchange = tcBooktypecode =
            lcXmlFileName = CurrCRUDState = cUserState = CheckingClCd = lcFieldHeader = lnColumnWidth =
            lcDataType = lcFieldName = lcColumnVisible = lcColumnSummary = null;
            loRange = null;
            rowdoubleclickeditem = null;
            if (mLookUpEdit != null && mLookUpEdit.GetGridControl() != null)
            {
                mLookUpEdit.PopupOpened -= new RoutedEventHandler(mLookUpEdit_PopupOpened);
                mLookUpEdit.ItemsSource = null;
                mLookUpEdit.GetGridControl().Columns.Clear();
                mLookUpEdit = null;
            }
            if (objUploader != null)
            {
                objUploader.Dispose();
                objUploader = null;
            }
            lstStlemntMstr.Clear();
            lstStlemntMstr = null;
            listgridclients.Clear();
            listgridclients = null;
            listallocategrid.Clear();
            listallocategrid = null;
            gridcomplistDelSharesDtls.Clear();
            gridcomplistDelSharesDtls = null;
            clcomplistDelSharesDtls.Clear();
            clcomplistDelSharesDtls = null;
            loDPCodecoll.Clear();
            loDPCodecoll = null;
            mListContainer.Clear();
            mListContainer = null;
            if (loDPCodecoll != null)
            {
                loDPCodecoll.Clear();
                loDPCodecoll = null;
            }
            lstClientlist.Clear();
            lstClientlist = null;
            ScripDetails.Clear();
            ScripDetails = null;
            listdeleteditems.Clear();
            listdeleteditems = null;
            listDematEditition.Clear();
            listDematEditition = null;
            mContainer.Clear();
            mContainer = null;
            if (listdeleteditems != null)
            {
                listdeleteditems.Clear();
                listdeleteditems = null;
            }

            if (gcSearch != null)
            {
                gcSearch.RadioButtonChecked -= gc_RadioButtonChecked;
                gcSearch.SearchDone -= new LDSearchWindow.WorkDoneEventHandler(gridSearch_SearchDone);
                gcSearch.Closed -= new EventHandler(gridSearch_Closed);
                gcSearch.Columns.Clear();
                gcSearch.GridControl.Columns.Clear();
                gcSearch.GridControl.ItemsSource = null;
                gcSearch.DataContext = null;
            }
            if (mSearchBox != null)
            {
                mSearchBox.SearchDone -= mSearchBox_SearchDone;
                mSearchBox.Closed -= new EventHandler(UdsSearch_Closed);
                mSearchBox.RadioButtonChecked -= mSearchBox_RadioButtonChecked;
                mSearchBox.Columns.Clear();
                mSearchBox.GridControl.Columns.Clear();
                mSearchBox.GridControl.ItemsSource = null;
                mSearchBox.DataContext = null;
            }
            if (mBrowseBox != null)
            {
                mBrowseBox.GridControl.Columns.Clear();
                mBrowseBox.GridControl.ItemsSource = null;
                mBrowseBox.DataContext = null;
            }
            if (grdColumnGenerate != null)
            {
                grdColumnGenerate.GridControl.Columns.Clear();
                grdColumnGenerate.GridControl.ItemsSource = null;
                grdColumnGenerate.DataContext = null;
            }
            dtTransDt = dtFrom = dtTo = null;
            chkDelvry = null;
            leScrip = leClAccount = null;
            crud = null;
            if (leExchBookType != null && leExchBookType.GetGridControl() != null)
            {
                leExchBookType.ItemsSource = null;
                leExchBookType.GetGridControl().Columns.Clear();
                leExchBookType = null;
            }
            if (cboDepository != null)
            {
                cboDepository.DataContext = null;
                cboDepository.ItemsSource = null;
                cboDepository.DisplayMember = null;
                cboDepository.ValueMember = null;
                cboDepository = null;
            }
            if (cboUploadMethod != null)
            {
                cboUploadMethod.DataContext = null;
                cboUploadMethod.ItemsSource = null;
                cboUploadMethod.DisplayMember = null;
                cboUploadMethod.ValueMember = null;
                cboUploadMethod = null;
            }
            if (cboDepository != null)
            {
                cboDepository.DataContext = null;
                cboDepository.ItemsSource = null;
                cboDepository.DisplayMember = null;
                cboDepository.ValueMember = null;
                cboDepository = null;
            }
            if (grdDematShareEdt != null)
            {
                grdDematShareEdt.DataContext = null;
                grdDematShareEdt.TotalSummary.Clear();
                grdDematShareEdt.ItemsSource = null;
                grdDematShareEdt.Columns.Clear();
                grdDematShareEdt = null;
                vwDematShareEdt = null;
            }
            if (gridAllocateDetails != null)
            {
                gClCode.FieldName = gclname.FieldName = gDCCode.FieldName = gDCname.FieldName = gDpCode.FieldName = gDPID.FieldName = gQty.FieldName = gflag.FieldName = gExdate.FieldName = gDesc.FieldName = null;
                gDCCode.EditSettings = gDpCode.EditSettings = gQty.EditSettings = gflag.EditSettings = gExdate.EditSettings = gDesc.EditSettings = null;
                gClCode.Header = gclname.Header = gDCCode.Header = gDCname.Header = gDpCode.Header = gDPID.Header = gQty.Header = gflag.Header = gExdate.Header = gDesc.Header = null;
                gClCode = gclname = gDCCode = gDCname = gDpCode = gDPID = gQty = gflag = gExdate = gDesc = null;
                gridAllocateDetails.DataContext = null;
                gridAllocateDetails.TotalSummary.Clear();
                gridAllocateDetails.ItemsSource = null;
                gridAllocateDetails.Columns.Clear();
                gridAllocateDetails = null;
                vwDematShareEdt = null;
            }
            Resources["GridRunTimeStatusConverter"] = null;
            Resources["greenBackgroundTemplateRow"] = null;
            LayoutRoot.DataContext = null;
            LayoutRoot = null;


        }
        #endregion
    }
}
