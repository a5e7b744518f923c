/*
 * A two-grid editor for brokerage codes, keyed by exchange, book type and product: one grid holds
 * turnover brokerage and the other holds carry-forward brokerage. For a new record with an empty
 * turnover grid, AddClick requests master details, and the completed handler builds a default row
 * per detail and attaches lookup and date editors. getRecord loads an existing record into both
 * grids, and in update mode it also loads the code lists. Editing a code offers to copy it to
 * later rows. Editing a date checks for duplicates and appends a new open row. The grids'
 * ItemsSource lists, exposed through the two context properties, are the only row store, and both
 * handlers read and extend them directly.
 */
using AppControls;
using DevExpress.Xpf.Core;
using FenraTo.LDErrorWriter;
using FenraTo.MasterProxy;
using Model;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows;
using System.Windows.Controls;
namespace FenraTo.ClientMasterInst
{
    public partial class BrokerageII : BaseControl, IBaseControl
    {
        #region " Declaration "
        #region "Object"
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced by a new client on each request, so only the most recent client is aborted and
        /// unhooked in Dispose.
        /// </summary>
        MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Lookup editor for the carry-forward brokerage code column (index 2). It is rebuilt on
        /// every master-details load.
        /// </summary>
        DevExpress.Xpf.Grid.LookUp.LookUpEditSettings _BrokCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
        /// <summary>
        /// Lookup editor for the turnover brokerage code column (index 2), built the same way from
        /// the turnover code list.
        /// </summary>
        DevExpress.Xpf.Grid.LookUp.LookUpEditSettings _BrokCode1 = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
        /// <summary>
        /// The date-change handler points this at the grid's own source list, so rows added here
        /// are added to the grid itself.
        /// </summary>
        List<TurnoverBrokSC> loTurnBrok = new List<TurnoverBrokSC>();
        List<CarryForwardBrokSC> loCarryBrok = new List<CarryForwardBrokSC>();
        /// <summary>
        /// Each flag is set when the user answers Cancel to the "Mark this to All?" prompt. While
        /// it is set, that grid stops prompting until Dispose clears it.
        /// </summary>
        bool _CancelBadla = false, _CancelTurn = false;
        #endregion
        #region "DX Window"
        DXWindow dxWindow = null;
        #endregion
        /// <summary>
        /// Raised by double-click and by the shortcut methods, but not while the focused column is
        /// one of the editable code or date columns.
        /// </summary>
        public event EventHandler BrokITurnZoom;
        public event EventHandler BrokICarryZoom;
        #endregion
        #region " Public Methods "
        public BrokerageII()
        {
            InitializeComponent();
            // Starting with empty lists means the context getters return a list rather than null.
            // It also lets AddClick's row-count check run before any data arrives.
            TurnoverDetailContext = new List<TurnoverBrokSC>();
            CarryfwdDetailContext = new List<CarryForwardBrokSC>();
        }
        public void AddClick(string UserAction)
        {
            // Master details are fetched only when the turnover grid has no rows and the action is
            // Inserted or Updated. A grid that already holds rows keeps them and gets no new
            // editors.
            if ((grdTurnover.ItemsSource == null || (((List<TurnoverBrokSC>)grdTurnover.ItemsSource).Count == 0)) && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsAsync(29, "");
                _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            }
            // Only the first letter is tested, so any action beginning with "I" is treated as an
            // insert and any beginning with "U" as an update.
            if (UserAction.Substring(0, 1) == "I")
            {
                if (_TabContainer.TabActive == false)
                {
                    // Replaces a context that getRecord's completed handler may have left null
                    // after a failed load, so the later handlers have a list to work with.
                    if (TurnoverDetailContext == null)
                        TurnoverDetailContext = new List<TurnoverBrokSC>();
                    if (CarryfwdDetailContext == null)
                        CarryfwdDetailContext = new List<CarryForwardBrokSC>();
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Columns 2 and 3 are the brokerage code and valid-upto date columns; they receive
                // the lookup and date editors in the master-details handler.
                grvwCarryFwd.AllowEditing = true;
                grvwTurnover.AllowEditing = true;
                grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterAsync(2, null);
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                // The handlers are removed before being added, so repeated updates leave exactly
                // one subscription per handler. Removing a delegate that was never added has no
                // effect.
                grvwCarryFwd.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
                grvwCarryFwd.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
            }
        }
        /// <summary>
        /// Applies the master-details reply. It builds default rows only for empty grids, then
        /// attaches the lookup and date editors to both grids.
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> myListOfByteArray = null;
            List<Model.BrokCodeMasterSC> lcCarryBroker = new List<BrokCodeMasterSC>();
            List<Model.BrokCodeMasterSC> lcTurnBroker = new List<BrokCodeMasterSC>();
            List<TurnoverBrokSC> lcTurnBroke = new List<TurnoverBrokSC>();
            List<CarryForwardBrokSC> lcCarryForw = new List<CarryForwardBrokSC>();
            List<ExtraLeviesChargesSC> lstExtraLevyMaster = new List<ExtraLeviesChargesSC>();
            IsLoading = false;
            // Nothing is changed when the service reports an error or the payload cannot be
            // unpacked; the grids keep their current contents.
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out myListOfByteArray))
            {
                // The reply is a list of packed lists read by position. Positions 8 and 9 hold the
                // carry-forward and turnover code lists, and position 5 holds the details.
                lcCarryBroker = DeCompressor.Execute<List<Model.BrokCodeMasterSC>>(myListOfByteArray[8].ListItem);
                lcTurnBroker = DeCompressor.Execute<List<Model.BrokCodeMasterSC>>(myListOfByteArray[9].ListItem);
                // The carry-forward list is checked first, so when both lists are empty only the
                // carry-forward message appears. Either return skips all editor setup.
                if (lcCarryBroker.Count == 0)
                {
                    MessageHelper.Show("Carryforward Brokerage Details not found in the Database");
                    return;
                }
                else if (lcTurnBroker.Count == 0)
                {
                    MessageHelper.Show("Turnover Brokerage Details not found in the Database");
                    return;
                }
                // Defaults are built only when both grids show no rows, which keeps an edited or
                // loaded record from being overwritten.
                if (grdTurnover.VisibleRowCount == 0 && grdCarryForward.VisibleRowCount == 0)
                {
                    // Each detail yields one turnover row and one carry-forward row. Each row
                    // takes the first code of its list and the 31/12/2999 date. For example, three
                    // details, two with book type code "FU", give three turnover rows and two
                    // carry-forward rows.
                    foreach (BrokMasterDetailSC item in DeCompressor.Execute<List<BrokMasterDetailSC>>(myListOfByteArray[5].ListItem))
                    {
                        lcTurnBroke.Add(new TurnoverBrokSC()
                        {
                            Cexchange = item.Cexchange,
                            Cbooktypecode = item.Cbooktypecode,
                            Cbooktype = item.Cbooktype,
                            NProductcode = item.Nprodcode,
                            Cproddesc = item.Cproddesc,
                            Cturnbrokcode = lcTurnBroker[0].BrokCode,
                            Dtturnvalidupto = Convert.ToDateTime("31/12/2999")
                        });
                        lcCarryForw.Add(new CarryForwardBrokSC()
                        {
                            Cexchange = item.Cexchange,
                            Cbooktypecode = item.Cbooktypecode,
                            Cbooktype = item.Cbooktype,
                            NProductcode = item.Nprodcode,
                            Cproddesc = item.Cproddesc,
                            Cbadlabrokcode = lcCarryBroker[0].BrokCode,
                            Dtbadlavalidupto = Convert.ToDateTime("31/12/2999")
                        });
                    }
                    // Assigning ItemsSource replaces the lists from the constructor, so the
                    // context properties now return these new lists.
                    grdTurnover.ItemsSource = lcTurnBroke;
                    grdCarryForward.ItemsSource = lcCarryForw.Where(i => i.Cbooktypecode == "FU").ToList();
                }
                // AutoComplete lets typed text pick a code. Display and value are both BrokCode,
                // so the cell stores the code itself.
                _BrokCode = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                _BrokCode.AutoComplete = true;
                _BrokCode.PopupWidth = 300;
                _BrokCode.DisplayMember = "BrokCode";
                _BrokCode.ValueMember = "BrokCode";
                _BrokCode.ItemsSource = lcCarryBroker;
                grdCarryForward.Columns[2].EditSettings = _BrokCode;
                grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                _BrokCode1 = new DevExpress.Xpf.Grid.LookUp.LookUpEditSettings();
                _BrokCode1.AutoComplete = true;
                _BrokCode1.PopupWidth = 300;
                _BrokCode1.DisplayMember = "BrokCode";
                _BrokCode1.ValueMember = "BrokCode";
                _BrokCode1.ItemsSource = lcTurnBroker;
                grdTurnover.Columns[2].EditSettings = _BrokCode1;
                grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // With NullText set, an empty date cell shows the 31/12/2999 default rather than a
                // blank. lcNewDate1 and lcNewDate2 are the date editors from the markup.
                lcNewDate1.NullText = "31/12/2999";
                lcNewDate2.NullText = "31/12/2999";
                grdCarryForward.Columns[3].EditSettings = lcNewDate1;
                grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdTurnover.Columns[3].EditSettings = lcNewDate2;
                grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                // The same remove-then-add pattern as in AddClick, so this handler and AddClick
                // can both run without doubling the cell handlers.
                grvwCarryFwd.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
                grvwCarryFwd.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging += new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
            }
        }
        /// <summary>
        /// Runs while a carry-forward cell is being edited. The column is read from the grid's
        /// current column, not from the event arguments.
        /// </summary>
        void grvwCarryFwd_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            string lcFldname = grdCarryForward.CurrentColumn.FieldName.ToString();
            if (lcFldname == "Cbadlabrokcode")
            {
                if (_CancelBadla == false)
                {
                    // Yes copies the new code to this row and to every row below it; No changes
                    // only the edited row; Cancel turns the prompt off.
                    var res = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (res == AppControls.ErrorWindow.Result.Yes)
                    {
                        // The loop uses row handles from the edited handle up to the last visible
                        // index. For example, an edit on handle 2 with 5 visible rows writes
                        // handles 2, 3 and 4.
                        int lnRowcnt = e.RowHandle;
                        for (int lnListVal = lnRowcnt; lnListVal <= grdCarryForward.VisibleRowCount - 1; lnListVal++)
                        {
                            grdCarryForward.SetCellValue(lnListVal, "Cbadlabrokcode", e.Value.ToString());
                        }
                    }
                    else if (res == AppControls.ErrorWindow.Result.Cancel)
                    {
                        _CancelBadla = true;
                    }
                }
            }
        }
        /// <summary>
        /// The turnover version of the carry-forward prompt, with its own Cancel flag, so
        /// cancelling in one grid does not silence the other.
        /// </summary>
        void grvwTurnover_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            string lcFldname = grdTurnover.CurrentColumn.FieldName.ToString();
            if (lcFldname == "Cturnbrokcode")
            {
                if (_CancelTurn == false)
                {
                    var res = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (res == AppControls.ErrorWindow.Result.Yes)
                    {
                        int lnRowcnt = e.RowHandle;
                        for (int lnListVal = lnRowcnt; lnListVal <= grdTurnover.VisibleRowCount - 1; lnListVal++)
                        {
                            grdTurnover.SetCellValue(lnListVal, "Cturnbrokcode", e.Value.ToString());
                        }
                    }
                    else if (res == AppControls.ErrorWindow.Result.Cancel)
                    {
                        _CancelTurn = true;
                    }
                }
            }
        }
        /// <summary>
        /// When a turnover row gets a closing date, this either rejects it as a duplicate or
        /// appends a new open row with the same keys and the 31/12/2999 date.
        /// </summary>
        void grvwTurnover_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtturnvalidupto")
            {
                if (e.OldValue != e.Value)
                {
                    int lnTransNoCol = 0;
                    TurnoverBrokSC obj;
                    // Both locals refer to the grid's source list itself. Rows added through
                    // loTurnBrok therefore appear in the grid without being copied.
                    List<TurnoverBrokSC> GridTurnList = TurnoverDetailContext;
                    loTurnBrok = GridTurnList;

                    // Key fields are read from the focused row, which is taken to be the row just
                    // edited. The casts expect the cells to hold a string, an int and a DateTime.
                    string lcExchBrok = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange");
                    string lcJobBrok = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype");
                    string lcBrokCode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode");
                    string lcProdDesc = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc");
                    string lcTurnBookCd = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode");
                    int lnTurnProdCode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode");

                    lnTransNoCol = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NBroktransno");
                    DateTime lcGridValue = (DateTime)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Dtturnvalidupto");
                    // If the row still has the default date, no new date was entered, so there is
                    // nothing to check or add.
                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                        return;
                    obj = grdTurnover.GetRow(grvwTurnover.FocusedRowHandle) as TurnoverBrokSC;
                    // This looks for another row with the same exchange, book type, book type
                    // code, product, brokerage code, description and date. The edited row itself
                    // is not counted. The first matching row is used.
                    TurnoverBrokSC loMatch = GridTurnList.FirstOrDefault(i => i.Cexchange == lcExchBrok
                       && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcTurnBookCd &&
                       i.NProductcode == lnTurnProdCode && i.Cturnbrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtturnvalidupto == lcGridValue && i != obj);
                    // The transaction number on the edited row is zeroed before the duplicate
                    // result is acted on. It is put back when the edit is rejected below.
                    obj.NBroktransno = 0;
                    // Repaints the row so the zeroed transaction number shows before the duplicate
                    // message can appear.
                    grdTurnover.RefreshRow(grvwTurnover.FocusedRowHandle);

                    // On a duplicate, the original transaction number is restored and the date is
                    // reset to 31/12/2999. The brokerage code is written back with the value read
                    // from the focused row before the check.
                    if (loMatch != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        obj.NBroktransno = lnTransNoCol;
                        grdTurnover.SetCellValue(e.RowHandle, "Cturnbrokcode", lcBrokCode);
                        grdTurnover.SetCellValue(e.RowHandle, "Dtturnvalidupto", "31/12/2999");
                        grdTurnover.RefreshRow(e.RowHandle);
                        grdTurnover.RefreshData();
                    }
                    else if (loMatch == null)
                    {
                        // Counts the rows with the same exchange, book type code and product whose
                        // date formats as "31/12/2999", meaning open rows. The edited row no
                        // longer counts because its date was just changed.
                        List<TurnoverBrokSC> loTurnList1 = GridTurnList.Where(p => p.Cexchange == lcExchBrok & p.Cbooktypecode == lcTurnBookCd & p.NProductcode == lnTurnProdCode && p.Dtturnvalidupto.ToShortDateString() == "31/12/2999").ToList();
                        // If more than one open row already exists for this key, no new row is
                        // appended.
                        if (loTurnList1.Count > 1)
                        {
                            return;
                        }
                        // The new open row copies the focused row's keys and takes over its
                        // original transaction number, while the edited row keeps the zero set
                        // above. The result is a closed row plus an open row.
                        loTurnBrok.Add(new TurnoverBrokSC()
                        {
                            Cexchange = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype"),
                            Cturnbrokcode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode"),
                            Cbooktypecode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode"),
                            Dtturnvalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = lnTransNoCol,
                            NProductcode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode"),
                            Cproddesc = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc")
                        });
                        // Reassigns the same list to the grid, which now includes the appended
                        // row. RefreshData redraws it and CloseEditor ends editing of the date
                        // cell.
                        TurnoverDetailContext = loTurnBrok;
                        grdTurnover.RefreshData();
                        grvwTurnover.CloseEditor();
                    }
                }
            }
        }
        /// <summary>
        /// The carry-forward counterpart of the turnover date handler. It uses the same duplicate
        /// check, the same rollback and the same append of an open row.
        /// </summary>
        void grvwCarryFwd_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtbadlavalidupto")
            {
                if (e.OldValue != e.Value)
                {
                    int lnTransNoCol = 0;
                    CarryForwardBrokSC obj;
                    string lcBadFldValue = e.Value.ToString();
                    List<CarryForwardBrokSC> GridCarryList = CarryfwdDetailContext;
                    loCarryBrok = GridCarryList;

                    string lcExchBrok = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cexchange");
                    string lcJobBrok = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktype");
                    string lcBrokCode = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbadlabrokcode");
                    string lcCarryBookCd = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktypecode");
                    int lnCarryProdCode = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NProductcode");
                    string lcProdDesc = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cproddesc");

                    lnTransNoCol = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NBroktransno");
                    DateTime lcGridValue = (DateTime)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Dtbadlavalidupto");
                    // If the default date is still in place, nothing is checked or added.
                    if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                        return;
                    obj = grdCarryForward.GetRow(grvwCarryFwd.FocusedRowHandle) as CarryForwardBrokSC;
                    // Finds another row, not the edited one, that has the same keys, brokerage
                    // code, description and date. The first such row counts as a duplicate.
                    CarryForwardBrokSC loMatch = GridCarryList.FirstOrDefault(i => i.Cexchange == lcExchBrok
                     && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcCarryBookCd
                     && i.NProductcode == lnCarryProdCode && i.Cbadlabrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtbadlavalidupto == lcGridValue && i != obj);
                    // The carry-forward side follows the same rules as the turnover handler. The
                    // edited row's transaction number is zeroed before the duplicate result is
                    // used, and put back when the edit is rejected.
                    obj.NBroktransno = 0;
                    grdCarryForward.RefreshRow(grvwCarryFwd.FocusedRowHandle);

                    // On a duplicate, the transaction number is restored and the code and date are
                    // reset, as in the turnover handler.
                    if (loMatch != null)
                    {
                        MessageHelper.Show("Record Already Exist");
                        obj.NBroktransno = lnTransNoCol;
                        grdCarryForward.SetCellValue(e.RowHandle, "Cbadlabrokcode", lcBrokCode);
                        grdCarryForward.SetCellValue(e.RowHandle, "Dtbadlavalidupto", "31/12/2999");
                        grdCarryForward.RefreshRow(e.RowHandle);
                        grdCarryForward.RefreshData();
                    }
                    else if (loMatch == null)
                    {
                        // Counts the open rows for this exchange, book type code and product. If
                        // there is more than one, no new row is added.
                        List<CarryForwardBrokSC> loCarryList1 = GridCarryList.Where(p => p.Cexchange == lcExchBrok & p.Cbooktypecode == lcCarryBookCd & p.NProductcode == lnCarryProdCode && p.Dtbadlavalidupto.ToShortDateString() == "31/12/2999").ToList();
                        if (loCarryList1.Count > 1)
                        {
                            return;
                        }
                        // The appended row has the default date and carries the original
                        // transaction number forward; the edited row keeps zero.
                        loCarryBrok.Add(new CarryForwardBrokSC()
                        {
                            Cexchange = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktype"),
                            Cbadlabrokcode = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbadlabrokcode"),
                            Cbooktypecode = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktypecode"),
                            NProductcode = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NProductcode"),
                            Dtbadlavalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = lnTransNoCol,
                            Cproddesc = (string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cproddesc")
                        });
                        // Reassigns the same list to the grid before refreshing, so the new row
                        // appears.
                        CarryfwdDetailContext = loCarryBrok;
                        grdCarryForward.RefreshData();
                        grvwCarryFwd.CloseEditor();
                    }
                }
            }
        }
        /// <summary>
        /// Requests an existing record by number and client code. The loading flag is set only when
        /// the tab container is not active, and the completed handler clears it.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            if (_TabContainer.TabActive == false)
            {
                IsLoading = true;
            }
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getBrokerageIIDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getBrokerageIIDetailsCompleted += new EventHandler<getBrokerageIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIDetailsCompleted);
        }
        void _MasterProxy_getBrokerageIIDetailsCompleted(object sender, getBrokerageIIDetailsCompletedEventArgs e)
        {
            List<ListContainer> myListOfByteArray = null;
            // Both grids are cleared before the reply is checked, so a failed load leaves both
            // contexts null rather than showing stale rows.
            this.TurnoverDetailContext = null;
            this.CarryfwdDetailContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out myListOfByteArray))
            {
                // Positions 0 and 1 of the reply hold the turnover and carry-forward rows.
                this.TurnoverDetailContext = DeCompressor.Execute<List<TurnoverBrokSC>>(myListOfByteArray[0].ListItem);
                this.CarryfwdDetailContext = DeCompressor.Execute<List<CarryForwardBrokSC>>(myListOfByteArray[1].ListItem);
                // In update mode, the code and date columns are unlocked and the code lists are
                // requested for the lookup editors.
                if (UserAction.CrudState == "Updated")
                {
                    grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getBrokCodeMasterAsync(2, null);
                    _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                }
            }
        }
        /// <summary>
        /// Fills the two brokerage-code lookups. The handler unhooks itself first from the current
        /// client, so one reply is handled once per subscription.
        /// </summary>
        private void _MasterProxy_getBrokCodeMasterCompleted(object sender, getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> myListOfByteArray = null;
            _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
            List<BrokCarryCodeMasterSC> lcCarryBroker = null;
            List<BrokTurnCodeMasterSC> lcTurnBroker = null;
            if (DeCompressor.ErrorHandle(e.Error, "") && DeCompressor.Execute(e.Result, out myListOfByteArray))
            {
                // Positions 2 and 3 hold the carry-forward and turnover code lists. The carry
                // lookup binds to BrokCode and the turnover lookup binds to TurnbrokCode.
                lcCarryBroker = DeCompressor.Execute<List<BrokCarryCodeMasterSC>>(myListOfByteArray[2].ListItem);
                leCarryBrokCode.ItemsSource = lcCarryBroker;
                leCarryBrokCode.DisplayMember = "BrokCode";
                leCarryBrokCode.ValueMember = "BrokCode";

                lcTurnBroker = DeCompressor.Execute<List<BrokTurnCodeMasterSC>>(myListOfByteArray[3].ListItem);
                leTurnBrokCode.ItemsSource = lcTurnBroker;
                leTurnBrokCode.DisplayMember = "TurnbrokCode";
                leTurnBrokCode.ValueMember = "TurnbrokCode";
            }
        }
        /// <summary>
        /// Locks both grids and their code and date columns. AddClick's update branch and the
        /// getRecord reply unlock them again.
        /// </summary>
        public void IsReadOnly()
        {
            grvwCarryFwd.AllowEditing = false;
            grvwTurnover.AllowEditing = false;
            grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }
        public string GetTitle()
        {
            return "Turnover and Carry Forward Brokerage";
        }
        /// <summary>
        /// Returns null, so no control is named for initial focus.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return null; }
        }
        /// <summary>
        /// Aborts the current service client and detaches the cell handlers. It also resets both
        /// Cancel flags and clears the zoom subscribers so they are not kept alive by this control.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBrokerageIIDetailsCompleted -= new EventHandler<getBrokerageIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIDetailsCompleted);
                _MasterProxy = null;
            }
            grvwCarryFwd.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
            grvwTurnover.CellValueChanged -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
            grvwCarryFwd.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
            grvwTurnover.CellValueChanging -= new DevExpress.Xpf.Grid.CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
            _BrokCode = null;
            loTurnBrok = null;
            loCarryBrok = null;
            _CancelBadla = false;
            _CancelTurn = false;
            dxWindow = null;
            BrokITurnZoom = null;
            BrokICarryZoom = null;
        }
        public void IntializeCRUD()
        {
        }
        /// <summary>
        /// Needs a focused row with a handle greater than 0, so the first row (handle 0) never
        /// zooms from the shortcut; double-click has no such check. Both column tests use a
        /// non-short-circuit &amp;.
        /// </summary>
        public void ShortCutTurnZoom()
        {
            if (grdTurnover.GetFocusedRow() != null && grvwTurnover.FocusedRowHandle > 0)
            {
                if (this.grdTurnover.CurrentColumn.FieldName != "Cturnbrokcode" & this.grdTurnover.CurrentColumn.FieldName != "Dtturnvalidupto")
                    BrokITurnZoom(this, new EventArgs());
            }
        }
        /// <summary>
        /// Carry-forward counterpart: zooms only off the code and date columns, and only from row
        /// handle 1 onward.
        /// </summary>
        public void ShortCutCarryZoom()
        {
            if (grdCarryForward.GetFocusedRow() != null && grvwCarryFwd.FocusedRowHandle > 0)
            {
                if (this.grdCarryForward.CurrentColumn.FieldName != "Cbadlabrokcode" & this.grdCarryForward.CurrentColumn.FieldName != "Dtbadlavalidupto")
                    BrokICarryZoom(this, new EventArgs());
            }
        }
        /// <summary>
        /// Zooms on double-click unless the current column is the turnover code or date. Any
        /// exception is written to the error log with this method's name rather than rethrown.
        /// </summary>
        private void grvwTurnover_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdTurnover.GetFocusedRow() != null)
                {
                    if (this.grdTurnover.CurrentColumn.FieldName != "Cturnbrokcode" & this.grdTurnover.CurrentColumn.FieldName != "Dtturnvalidupto")
                        BrokITurnZoom(this, new EventArgs());
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Clears the window field once the window closes.
        /// </summary>
        private void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }
        /// <summary>
        /// Double-click zoom for carry-forward, skipped on the code and date columns, with
        /// exceptions logged.
        /// </summary>
        private void grvwCarryFwd_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdCarryForward.GetFocusedRow() != null)
                {
                    if (this.grdCarryForward.CurrentColumn.FieldName != "Cbadlabrokcode" & this.grdCarryForward.CurrentColumn.FieldName != "Dtbadlavalidupto")
                        BrokICarryZoom(this, new EventArgs());
                }
            }
            catch (Exception Ex)
            {
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(Ex.Message, Ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion
        #region " Properties "
        /// <summary>
        /// The grid's ItemsSource is the only backing store. The getter returns that same list, so
        /// rows added to it show after a refresh. The cast throws if the source was set to another
        /// type.
        /// </summary>
        public List<Model.TurnoverBrokSC> TurnoverDetailContext
        {
            get { return (List<Model.TurnoverBrokSC>)grdTurnover.ItemsSource; }
            set { grdTurnover.ItemsSource = value; }
        }
        /// <summary>
        /// Same pattern as the turnover property: reads and writes the carry-forward grid's
        /// ItemsSource directly.
        /// </summary>
        public List<Model.CarryForwardBrokSC> CarryfwdDetailContext
        {
            get { return (List<Model.CarryForwardBrokSC>)grdCarryForward.ItemsSource; }
            set { grdCarryForward.ItemsSource = value; }
        }
        #endregion
    }
}
