/*
 * Shows and edits two lists of brokerage rows for a client, turnover and carry-forward, each keyed
 * by exchange, book type and product, in two DevExpress grids. Data arrives asynchronously through
 * master-service proxies created by ServiceFactory, and each callback unpacks a list of
 * ListContainer entries by fixed index and binds them to the grids or lookup editors. AddClick
 * prepares insert or update mode: it asks for default master rows when the turnover grid is empty,
 * loads brokerage-code lookups and attaches the cell-edit handlers. getRecord loads an existing
 * client's rows instead. Changing a row's valid-upto date away from 31/12/2999 closes that row and
 * appends a new open row, and changing a brokerage code can be copied down the grid after a "Mark
 * this to All?" prompt.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Linq;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors.Settings;
using Model;
using AppControls;

namespace FenraTo.ClientMaster
{
    public partial class BrokerageII : BaseControl, IBaseControl
    {

        #region - Events ... ...

        /// <summary>
        /// Raised by ShortCutTurnZoom and by the turnover double-click handler when a focused row
        /// is activated outside its editable code and date columns. It is invoked without a null
        /// check, so a listener must be attached first.
        /// </summary>
        public event EventHandler BrokITurnZoom;
        /// <summary>
        /// Raised by ShortCutCarryZoom and by the carry-forward double-click handler under the same
        /// column rule as the turnover zoom, and it likewise needs a listener attached before those
        /// paths run.
        /// </summary>
        public event EventHandler BrokICarryZoom;

        #endregion

        App app = (App)Application.Current;

        // Making Proxy Instance
        FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;

        /// <summary>
        /// Lookup editor for carry-forward column 2, rebuilt from the carry-forward code list in
        /// each master-details callback. _BrokCode1 on the next line plays the same role for
        /// turnover column 2.
        /// </summary>
        LookUpEditSettings _BrokCode = new LookUpEditSettings();
        LookUpEditSettings _BrokCode1 = new LookUpEditSettings();

        /// <summary>
        /// Made to point at the grid's bound list inside the CellValueChanged handlers, so adding
        /// to it appends directly to what the grid shows. loCarryBrok does the same for
        /// carry-forward.
        /// </summary>
        List<TurnoverBrokSC> loTurnBrok = new List<TurnoverBrokSC>();
        List<CarryForwardBrokSC> loCarryBrok = new List<CarryForwardBrokSC>();

        /// <summary>
        /// While false, the next change to a carry-forward brokerage code shows the "Mark this to
        /// All?" prompt. Any answer sets it true, and it returns to false only once a
        /// Cbadlabrokcode change has committed in grvwCarryFwd_CellValueChanged.
        /// </summary>
        bool _CancelBadla = false;
        /// <summary>
        /// Gates the turnover prompt in the same way. In the turnover handler, though, only No or
        /// Cancel sets it true, so after a Yes the prompt appears again on the next code change.
        /// </summary>
        bool _CancelTurn = false;

        #region - Public Properties ... ...

        /// <summary>
        /// Reads and writes grdTurnover.ItemsSource directly, so the getter returns the very list
        /// the grid is bound to, or null when the source has been cleared.
        /// </summary>
        public List<TurnoverBrokSC> TurnoverDetailContext
        {
            get
            {
                return (List<TurnoverBrokSC>)grdTurnover.ItemsSource;
            }
            set
            {
                grdTurnover.ItemsSource = value;
            }
        }


        /// <summary>
        /// Mirrors grdCarryForward.ItemsSource. After the master-details callback this is the
        /// filtered copy holding only "FU" rows, not the full list built there.
        /// </summary>
        public List<CarryForwardBrokSC> CarryfwdDetailContext
        {
            get
            {
                return (List<CarryForwardBrokSC>)grdCarryForward.ItemsSource;
            }
            set
            {
                grdCarryForward.ItemsSource = value;
            }
        }

        #endregion

        #region - Constructor... ...

        /// <summary>
        /// Both grids are bound to empty lists at once, so the context getters return non-null
        /// lists before any service data arrives.
        /// </summary>
        public BrokerageII()
        {
            InitializeComponent();

            TurnoverDetailContext = new List<TurnoverBrokSC>();
            CarryfwdDetailContext = new List<CarryForwardBrokSC>();
        }

        #endregion


        #region - Interface Methods ... ...

        // Add Click ... ...
        public void AddClick(string UserAction)
        {
            // Default rows are fetched (request 29) only for Inserted or Updated actions when the
            // turnover grid has no rows. The carry-forward grid is not checked here, but the
            // callback builds defaults only when both grids are empty.
            if ((grdTurnover.ItemsSource == null || ((List<TurnoverBrokSC>)grdTurnover.ItemsSource).Count == 0) && (UserAction == "Inserted" || UserAction == "Updated"))
           {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getMasterDetailsAsync(29, null);
            }

            // Picks the mode from the first character only: "Inserted" takes this branch and
            // "Updated" the next, while any other value does neither. UserAction must be at least
            // one character long.
            if (UserAction.Substring(0, 1) == "I")
            {
                // When the tab is not active, null sources left by a failed detail load are
                // replaced with empty lists, so the later handlers have a list to append to.
                if (_TabContainer.TabActive == false)
                {
                    if (TurnoverDetailContext == null)
                        TurnoverDetailContext = new List<TurnoverBrokSC>();

                    if (CarryfwdDetailContext == null)
                        CarryfwdDetailContext = new List<CarryForwardBrokSC>();
                }

                // Turns on editing for both views and for columns 2 and 3, the brokerage-code and
                // valid-upto columns that the master-details callback gives lookup and date
                // editors. IsReadOnly reverses exactly these settings.
                grvwCarryFwd.AllowEditing = true;
                grvwTurnover.AllowEditing = true;

                grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                // Requests the brokerage-code master lists (argument 2) for the leCarryBrokCode
                // and leTurnBrokCode lookups. A new proxy is created on each call and replaces
                // _MasterProxy, so Dispose only aborts the latest one.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokCodeMasterAsync(2, null);

                // These handlers are removed before they are added, so a repeated AddClick runs
                // each handler once per edit.
                grvwCarryFwd.CellValueChanged -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanged += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged += new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);

                grvwCarryFwd.CellValueChanging -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
                grvwCarryFwd.CellValueChanging += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging += new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);

            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Same setup as the insert branch, except that null grid sources are not replaced
                // here.
                grvwCarryFwd.AllowEditing = true;
                grvwTurnover.AllowEditing = true;

                grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                // As in the insert branch, this uses a fresh proxy whose completion handler
                // detaches itself from _MasterProxy when it runs.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokCodeMasterAsync(2, null);

                grvwCarryFwd.CellValueChanged -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
                grvwCarryFwd.CellValueChanged += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                grvwTurnover.CellValueChanged += new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                grvwCarryFwd.CellValueChanging += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                grvwTurnover.CellValueChanging += new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);

            }

        }

        // To Delete a Row in Turnover Grid ... ...
        void deleteRowItemTur_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            // The context-menu info identifies the row that was right-clicked. That row is focused
            // first, so SelectedItem below refers to it rather than to the previously focused row.
            var view = (grvwTurnover).GridMenu.MenuInfo as GridCellMenuInfo;


            if (view != null)
            {
                if (view.Row != null)
                {
                    (grvwTurnover).FocusedRowHandle = view.Row.RowHandle.Value;


                    TurnoverBrokSC tSelItem = grdTurnover.SelectedItem as TurnoverBrokSC;

                    ErrorWindow.Result msg;

                    // Rows valid up to 31/12/2999 are the open rows and get no prompt here, so
                    // only closed rows can be deleted. Formatting as dd/MM/yyyy compares the date
                    // part alone, ignoring any time component.
                    if (tSelItem.Dtturnvalidupto.ToString("dd/MM/yyyy") != "31/12/2999")
                    {
                        msg = MessageHelper.Show("Would you like to Delete this Row " + tSelItem.Cexchange + "," + tSelItem.Cbooktype + "," + tSelItem.Cturnbrokcode + "," + tSelItem.Dtturnvalidupto.ToString("dd/MM/yyyy") + "?", "Delete Row", MsgBoxBtnType.YesNo);

                        if (msg == ErrorWindow.Result.Yes)
                            grvwTurnover.DeleteRow(grvwTurnover.FocusedRowHandle);
                    }
                }
            }
        }

        // To Delete a Row in CarryForward Grid ... ...
        void deleteRowItemCar_ItemClick(object sender, DevExpress.Xpf.Bars.ItemClickEventArgs e)
        {
            var view = (grvwCarryFwd).GridMenu.MenuInfo as GridCellMenuInfo;


            if (view != null)
            {
                if (view.Row != null)
                {
                    (grvwCarryFwd).FocusedRowHandle = view.Row.RowHandle.Value;


                }
            }
        }

        // Client Master Details Callback
        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> loContainer = null;

            // The loading state is cleared before the result is checked, so it ends even when the
            // call fails.
            IsLoading = false;

            // The && means the result is unpacked only when ErrorHandle accepts e.Error.
            // loContainer is filled only on success.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loContainer))
            {
                // Container entries 8 and 9 carry the carry-forward and turnover brokerage-code
                // lists. Entry 5, read below, carries the exchange/book/product detail rows.
                List<BrokCodeMasterSC> CarryFBrokCodeList = DeCompressor.Execute<List<BrokCodeMasterSC>>(loContainer[8].ListItem);
                List<BrokCodeMasterSC> TurnBrokCodeList = DeCompressor.Execute<List<BrokCodeMasterSC>>(loContainer[9].ListItem);



                // If either code list is empty, a single message is shown (carry-forward is
                // checked first) and no rows, lookups or handlers are set up.
                if (CarryFBrokCodeList.Count == 0)
                    MessageHelper.Show("Carryforward Brokerage Details not found in the Database");
                else if (TurnBrokCodeList.Count == 0)
                    MessageHelper.Show("Turnover Brokerage Details not found in the Database");
                else
                {
                    // Default rows are built only when both grids are empty, so rows already
                    // loaded for an edited client are kept. The editors below are configured in
                    // either case.
                    if (grdTurnover.VisibleRowCount == 0 && grdCarryForward.VisibleRowCount == 0)
                    {
                        List<TurnoverBrokSC> TurnoverBrok = new List<TurnoverBrokSC>();
                        List<CarryForwardBrokSC> CarryfwdBrok = new List<CarryForwardBrokSC>();

                        // Each detail row yields one turnover row and one carry-forward row. Each
                        // starts with the first code of its list and the open date 31/12/2999,
                        // parsed with the current culture, which must read day-first dates.
                        foreach (BrokMasterDetailSC item in DeCompressor.Execute<List<BrokMasterDetailSC>>(loContainer[5].ListItem))
                        {
                            TurnoverBrok.Add(new TurnoverBrokSC
                            {
                                Cexchange = item.Cexchange,
                                Cbooktypecode = item.Cbooktypecode,
                                Cbooktype = item.Cbooktype,
                                NProductcode = item.Nprodcode,
                                Cproddesc = item.Cproddesc,
                                Cturnbrokcode = TurnBrokCodeList[0].BrokCode,
                                Dtturnvalidupto = Convert.ToDateTime("31/12/2999")
                            });

                            CarryfwdBrok.Add(new CarryForwardBrokSC
                            {
                                Cexchange = item.Cexchange,
                                Cbooktypecode = item.Cbooktypecode,
                                Cbooktype = item.Cbooktype,
                                NProductcode = item.Nprodcode,
                                Cproddesc = item.Cproddesc,
                                Cbadlabrokcode = CarryFBrokCodeList[0].BrokCode,
                                Dtbadlavalidupto = Convert.ToDateTime("31/12/2999")
                            });

                        }

                        grdTurnover.ItemsSource = TurnoverBrok;
                        // Only rows whose book type code is "FU" go to the carry-forward grid. For
                        // example, with three detail rows of which one is "FU", the turnover grid
                        // gets three rows and the carry-forward grid gets one.
                        grdCarryForward.ItemsSource = CarryfwdBrok.Where(i => i.Cbooktypecode == "FU").ToList();

                    }

                    // The lookup allows only picks from the list (no free text) and stores
                    // BrokCode as both shown and saved value. Replacing the settings object on
                    // each callback keeps only the latest code list.
                    _BrokCode = new LookUpEditSettings();
                    _BrokCode.AutoComplete = true;
                    _BrokCode.PopupWidth = 300;
                    _BrokCode.ImmediatePopup = true;
                    _BrokCode.IsTextEditable = false;
                    _BrokCode.DisplayMember = "BrokCode";
                    _BrokCode.ValueMember = "BrokCode";
                    _BrokCode.ItemsSource = CarryFBrokCodeList;
                    ((grdCarryForward.Columns[2])).EditSettings = _BrokCode;
                    grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;


                    _BrokCode1 = new LookUpEditSettings();
                    _BrokCode1.AutoComplete = true;
                    _BrokCode1.PopupWidth = 300;
                    _BrokCode1.ImmediatePopup = true;
                    _BrokCode1.IsTextEditable = false;
                    _BrokCode1.DisplayMember = "BrokCode";
                    _BrokCode1.ValueMember = "BrokCode";
                    _BrokCode1.ItemsSource = TurnBrokCodeList;
                    ((grdTurnover.Columns[2])).EditSettings = _BrokCode1;
                    grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // An empty date cell displays 31/12/2999, the same value the code treats as an
                    // open row.
                    lcNewDate1.NullText = "31/12/2999";
                    lcNewDate2.NullText = "31/12/2999";
                    
                    // Column 3 gets the date editors, so each grid's valid-upto edits go through
                    // them.
                    grdCarryForward.Columns[3].EditSettings = lcNewDate1;
                    grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    grdTurnover.Columns[3].EditSettings = lcNewDate2;
                    grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    // Handlers added in AddClick are removed first, so each one runs once per edit.
                    grvwCarryFwd.CellValueChanged -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                    grvwTurnover.CellValueChanged -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
                    grvwCarryFwd.CellValueChanged += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
                    grvwTurnover.CellValueChanged += new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);

                    grvwCarryFwd.CellValueChanging -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                    grvwTurnover.CellValueChanging -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
                    grvwCarryFwd.CellValueChanging += new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
                    grvwTurnover.CellValueChanging += new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);

                }

            }
        }

        // To mark whether all rows in the Grid need to change or not
        private void grvwCarryFwd_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // Decides by the grid's current column rather than e.Column, so the prompt follows
            // whichever column has focus while the edit is in progress.
            string cFildName = grdCarryForward.CurrentColumn.FieldName.ToString();

            if (cFildName == "Cbadlabrokcode")
            {
                if (_CancelBadla == false)
                {
                    ErrorWindow.Result msg = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);

                    if (msg == ErrorWindow.Result.Yes)
                    {
                        // The flag is set before the copy loop, so the prompt stays off until a
                        // code change commits in grvwCarryFwd_CellValueChanged.
                        _CancelBadla = true;
                        int lnhandle = e.RowHandle;

                        // Copies from the edited row to the last visible row, leaving rows above
                        // it unchanged. For example, with handles 0 to 4 and row 2 edited, rows 2,
                        // 3 and 4 receive the new code.
                        for (int i = (0 + lnhandle); i <= grdCarryForward.VisibleRowCount - 1; i++)
                            grdCarryForward.SetCellValue(i, "Cbadlabrokcode", e.Value.ToString());

                    }
                    else if (msg == ErrorWindow.Result.Cancel || msg == ErrorWindow.Result.No)
                        _CancelBadla = true;
                }
            }

        }

        // To mark whether all rows in the Grid need to change or not
        private void grvwTurnover_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string cFildName = grdTurnover.CurrentColumn.FieldName.ToString();

            if (cFildName == "Cturnbrokcode")
            {
                if (_CancelTurn == false)
                {
                    ErrorWindow.Result msg = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);

                    if (msg == ErrorWindow.Result.Yes)
                    {
                        // Unlike the carry-forward handler, a Yes answer does not set _CancelTurn,
                        // so it stays false after the copy.
                        int lnhandle = e.RowHandle;

                        // Same downward copy as in carry-forward, from the edited handle through
                        // VisibleRowCount - 1.
                        for (int i = (0 + lnhandle); i <= grdTurnover.VisibleRowCount - 1; i++)
                            grdTurnover.SetCellValue(i, "Cturnbrokcode", e.Value.ToString());
                    }
                    else if (msg == ErrorWindow.Result.Cancel || msg == ErrorWindow.Result.No)
                        _CancelTurn = true;
                }
            }

        }

        // To Disable the Duplicate Records in TurnOver
        private void grvwTurnover_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {

            // Reacts only to valid-upto edits. The code-column branch at the end handles
            // brokerage-code edits.
            if (((e.Column)).FieldName == "Dtturnvalidupto" && (e.OldValue != e.Value))
            {
                List<TurnoverBrokSC> GridTurnList = TurnoverDetailContext;
                // loTurnBrok now aliases the bound list, so the Add further down changes the
                // grid's own source.
                loTurnBrok = GridTurnList;
                TurnoverBrokSC GetTurnList = grvwTurnover.FocusedRowData.Row as TurnoverBrokSC;

                string lcExchBrok = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange");
                string lcJobBrok = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype"));
                string lcBrokCode = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode"));
                string lcProdDesc = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc"));
                string lcTurnBookCd = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode"));
                int lnTurnProdCode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode");
                // The row's current transaction number is saved before it is cleared below. It is
                // restored on a duplicate, or else carried over to the new open row.
                int NBroktransno = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NBroktransno");
                int lnRowid = GetTurnList.Rowid;

                DateTime lcGridValue = (DateTime)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Dtturnvalidupto");

                // Setting the date to the open value needs no closing step, so nothing changes.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }
                TurnoverBrokSC selitemBrok = grdTurnover.SelectedItem as TurnoverBrokSC;
                // Looks for another row (different Rowid) with the same exchange, book type, book
                // type code, product, description and the newly entered date. SingleOrDefault
                // throws if two or more rows match.
                var ExistingTurnBrok = GridTurnList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcTurnBookCd && i.NProductcode == lnTurnProdCode && i.Cproddesc == lcProdDesc && i.Dtturnvalidupto == lcGridValue && i.Rowid != lnRowid);
                // The edited row is now a closed row and loses its transaction number. For
                // example, an open row with NBroktransno 7 closed at a new date keeps 0, and the
                // appended open row gets 7.
                selitemBrok.NBroktransno = 0;

                grdTurnover.RefreshRow(grvwTurnover.FocusedRowHandle);

                if (ExistingTurnBrok != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    selitemBrok.NBroktransno = NBroktransno;

                    grdTurnover.SetCellValue(e.RowHandle, "Cturnbrokcode", lcBrokCode);
                    // On a duplicate, the code is put back and the date is reset to the open
                    // value, so the row stays as it was before the edit.
                    grdTurnover.SetCellValue(e.RowHandle, "Dtturnvalidupto", "31/12/2999");

                    grdTurnover.RefreshRow(e.RowHandle);
                    grdTurnover.RefreshData();

                }
                else if (ExistingTurnBrok == null)
                {
                    // If an open row already exists for this exchange, book type code and product,
                    // no second open row is added. The match relies on the current culture's short
                    // date format producing "31/12/2999".
                    List<TurnoverBrokSC> TurnList = GridTurnList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcTurnBookCd && p.NProductcode == lnTurnProdCode && p.Dtturnvalidupto.ToShortDateString().Substring(0,10) == "31/12/2999").ToList();

                    if (TurnList.Count > 0)
                        return;
                    
                    // The new open row copies the focused row's cells. Rowid is the list count
                    // before the add, so a list of 4 rows gives the new row Rowid 4.
                    loTurnBrok.Add(new TurnoverBrokSC
                    {

                        Cexchange = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange")),
                        Cbooktype = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype")),
                        Cturnbrokcode = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode")),
                        Cbooktypecode = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode")),
                        Dtturnvalidupto = Convert.ToDateTime("31/12/2999"),
                        NBroktransno = NBroktransno,
                        NProductcode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode"),
                        Cproddesc = Convert.ToString((string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc")),
                        Rowid = loTurnBrok.Count
                    });


                    // The same list is reassigned and refreshed so the grid shows the appended
                    // row, and CloseEditor ends the in-cell edit.
                    TurnoverDetailContext = loTurnBrok;
                    grdTurnover.RefreshData();

                    grvwTurnover.CloseEditor();
                }

            }
            else if (((e.Column)).FieldName == "Cturnbrokcode" && (e.OldValue != e.Value))
            {
                // A committed turnover code change turns the "Mark this to All?" prompt back on
                // for the next edit.
                _CancelTurn = false;
            }


        }

        // To Disable the Duplicate Records in CarryForward
        void grvwCarryFwd_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            // Carry-forward counterpart of the turnover date handling, applied to
            // Dtbadlavalidupto.
            if (((e.Column)).FieldName == "Dtbadlavalidupto" && (e.OldValue != e.Value))
            {
                string srtvalue = e.Value.ToString();
                List<CarryForwardBrokSC> GridCarryList = CarryfwdDetailContext;
                // loCarryBrok aliases the bound list, so the Add below appends to the grid's
                // source.
                loCarryBrok = GridCarryList;

                string lcExchBrok = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cexchange"));
                string lcJobBrok = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktype"));
                string lcBrokCode = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbadlabrokcode"));
                string lcCarryBookCd = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktypecode"));
                int lnCarryProdCode = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NProductcode");
                string lcProdDesc = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cproddesc"));
                int NBroktransno = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NBroktransno");

                DateTime lcGridValue = (DateTime)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Dtbadlavalidupto");
               

                // Choosing the open date leaves the row open, so there is nothing to close or
                // append.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }
                CarryForwardBrokSC selitemCarry = grdCarryForward.SelectedItem as CarryForwardBrokSC;
                // Unlike the turnover check, this one also matches the brokerage code, and it
                // excludes the edited row itself by reference, since added rows keep the
                // default Rowid.
                var ExistingCarryBrok = GridCarryList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcCarryBookCd && i.NProductcode == lnCarryProdCode && i.Cbadlabrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtbadlavalidupto == lcGridValue && !object.ReferenceEquals(i, selitemCarry));
                // The edited row becomes closed and its transaction number is cleared. It is
                // restored on a duplicate, or else moved to the new open row.
                selitemCarry.NBroktransno = 0;

                grdCarryForward.RefreshRow(grvwCarryFwd.FocusedRowHandle);

                if (ExistingCarryBrok != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    selitemCarry.NBroktransno = NBroktransno;

                    grdCarryForward.SetCellValue(e.RowHandle, "Cbadlabrokcode", lcBrokCode);
                    // On a duplicate, the code and the open date are written back, undoing the
                    // edit.
                    grdCarryForward.SetCellValue(e.RowHandle, "Dtbadlavalidupto", "31/12/2999");

                    grdCarryForward.RefreshRow(e.RowHandle);
                    grdCarryForward.RefreshData();

                }
                else if (ExistingCarryBrok == null)
                {
                    // An existing open row for the same exchange, book type code and product stops
                    // a second one from being added, using the same culture-dependent date match
                    // as the turnover check.
                    List<CarryForwardBrokSC> Carrylist = GridCarryList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcCarryBookCd && p.NProductcode == lnCarryProdCode && p.Dtbadlavalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999").ToList();

                    if (Carrylist.Count > 0)
                        return;


                    // The new open row copies the focused row's cells and takes over its saved
                    // transaction number.
                    loCarryBrok.Add(new CarryForwardBrokSC
                    {

                        Cexchange = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cexchange")),
                        Cbooktype = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktype")),
                        Cbadlabrokcode = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbadlabrokcode")),
                        Cbooktypecode = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cbooktypecode")),
                        NProductcode = (int)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "NProductcode"),
                        Dtbadlavalidupto = Convert.ToDateTime("31/12/2999"),
                        NBroktransno = NBroktransno,
                        Cproddesc = Convert.ToString((string)grdCarryForward.GetCellValue(grvwCarryFwd.FocusedRowHandle, "Cproddesc")),
                    });

                    // Reassigning the bound list and refreshing shows the appended row, then the
                    // editor is closed.
                    CarryfwdDetailContext = loCarryBrok;
                    grdCarryForward.RefreshData();

                    grvwCarryFwd.CloseEditor();
                }

            }
            else if (((e.Column)).FieldName == "Cbadlabrokcode" && (e.OldValue != e.Value))
            {
                // A committed carry-forward code change turns the prompt back on.
                _CancelBadla = false;
            }

        }

        //Edit ClientInfo Details Call
        public void getRecord(int RecordNo, string Clientcode)
        {
            // An empty client code makes this a no-op. The loading state is set only when the tab
            // is not active, and the grids are emptied before the request is sent.
            if (string.IsNullOrEmpty(Clientcode) == false)
            {
                if (_TabContainer.TabActive == false)
                    IsLoading = true;

                TurnoverDetailContext = new List<TurnoverBrokSC>();
                CarryfwdDetailContext = new List<CarryForwardBrokSC>();

                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokerageIIDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getBrokerageIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIDetailsCompleted);
                _MasterProxy.getBrokerageIIDetailsAsync(RecordNo, Clientcode, null);

            }
        }

        //Edit ClientInfo Details Callback
        void _MasterProxy_getBrokerageIIDetailsCompleted(object sender, FenraTo.MasterProxy.getBrokerageIIDetailsCompletedEventArgs e)
        {
            List<ListContainer> loContainer = null;

            // Both sources are cleared before the result is checked, so a failed load leaves both
            // grids unbound and the context getters return null.
            TurnoverDetailContext = null;
            CarryfwdDetailContext = null;

            IsLoading = false;


            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loContainer))
            {
                // Container entries 0 and 1 hold the client's turnover and carry-forward rows.
                TurnoverDetailContext = DeCompressor.Execute<List<TurnoverBrokSC>>(loContainer[0].ListItem);
                CarryfwdDetailContext = DeCompressor.Execute<List<CarryForwardBrokSC>>(loContainer[1].ListItem);

                // Only in update mode are the code and date columns enabled and the code lookups
                // requested, so other modes show the loaded rows without those lookup lists.
                if (UserAction.CrudState == "Updated")
                {
                    grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                    _MasterProxy.getBrokCodeMasterAsync(2, null);
                }

            }


        }

        void _MasterProxy_getBrokCodeMasterCompleted(object sender, FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> loContainer = null;
            // Detaches from the current _MasterProxy, which is the proxy that raised this event
            // only if no later request has replaced it.
            _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
            List<BrokCarryCodeMasterSC> loCarryBrok = null;
            List<BrokTurnCodeMasterSC> loBrok = null;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loContainer))
            {
                // Entry 2 feeds the carry-forward code lookup and entry 3 the turnover code
                // lookup. Their item types differ, which is why the member names are BrokCode and
                // TurnbrokCode.
                loCarryBrok = DeCompressor.Execute<List<BrokCarryCodeMasterSC>>(loContainer[2].ListItem);
                leCarryBrokCode.ItemsSource = loCarryBrok;
                leCarryBrokCode.DisplayMember = "BrokCode";
                leCarryBrokCode.ValueMember = "BrokCode";

                loBrok = DeCompressor.Execute<List<BrokTurnCodeMasterSC>>(loContainer[3].ListItem);
                leTurnBrokCode.ItemsSource = loBrok;
                leTurnBrokCode.DisplayMember = "TurnbrokCode";
                leTurnBrokCode.ValueMember = "TurnbrokCode";
            }
        }

        // To Set the ReadOnly Mode
        public void IsReadOnly()
        {
            // Turns off view editing and columns 2 and 3, exactly the settings that AddClick and
            // the callbacks turn on.
            grvwCarryFwd.AllowEditing = false;
            grvwTurnover.AllowEditing = false;

            grdTurnover.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdCarryForward.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdTurnover.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False; 
            grdCarryForward.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }

        // To Return the Tab Name
        public string GetTitle()
        {
            return "Turnover and Carry Forward Brokerage";
        }

        // To Set the DeFault Focussable Control
        public Control DefaultFocusableControl
        {
            get
            {
                return null;
            }
        }

        // To Dispose the Proxy Instance and other Objects.
        public void Dispose()
        {
            // Aborts only the latest proxy and detaches its three completion handlers, so a late
            // reply on that proxy will not reach this control.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<FenraTo.MasterProxy.getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokerageIIDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getBrokerageIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIDetailsCompleted);
                _MasterProxy = null;
            }

            // Grid handlers are detached while the views are still referenced, since the views are
            // nulled further down.
            grvwCarryFwd.CellValueChanged -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanged);
            grvwTurnover.CellValueChanged -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanged);
            grvwCarryFwd.CellValueChanging -= new CellValueChangedEventHandler(grvwCarryFwd_CellValueChanging);
            grvwTurnover.CellValueChanging -= new CellValueChangedEventHandler(grvwTurnover_CellValueChanging);
            grvwTurnover.RowDoubleClick -= new RowDoubleClickEventHandler(grvwTurnover_RowDoubleClick);
            grvwCarryFwd.RowDoubleClick -= new RowDoubleClickEventHandler(grvwCarryFwd_RowDoubleClick);
         
            leCarryBrokCode.ItemsSource = null;
            leTurnBrokCode.ItemsSource = null;

            leCarryBrokCode = null;
            leTurnBrokCode = null;

            #region - Grid Releasing... ...

            // Each grid is unbound and its columns and summaries are cleared before the grid and
            // its view fields are nulled, so the control cannot be used again after Dispose.
            if (grdTurnover != null)
            {
                grdTurnover.DataContext = null;
                grdTurnover.TotalSummary.Clear();
                grdTurnover.ItemsSource = null;
                grdTurnover.Columns.Clear();
                grdTurnover = null;
                grvwTurnover = null;
            }

            if (grdCarryForward != null)
            {
                grdCarryForward.DataContext = null;
                grdCarryForward.TotalSummary.Clear();
                grdCarryForward.ItemsSource = null;
                grdCarryForward.Columns.Clear();
                grdCarryForward = null;
                grvwCarryFwd = null;
            }

            #endregion

            // Release the PopUp controls
            lcNewDate1 = null;
            lcNewDate2 = null;
            _BrokCode = null;
            loTurnBrok = null;
            loCarryBrok = null;
            // The prompt flags go back to false, and the zoom events below are cleared, which
            // drops every subscriber.
            _CancelBadla = false;
            _CancelTurn = false;
            BrokITurnZoom = null;
            BrokICarryZoom = null;
            _CurrActionControl = null;
            _contentLoaded = false;
            _CurrActionControl1 = null;
            _CurrCRUDControl = null;
            this.Content = null;
            LayoutRoot = null;
        }


        // To Intialize the Needed CRUD in Constructor
        public void IntializeCRUD()
        { }

        #endregion

        #region - ShortCut Methods... ...

        public void ShortCutTurnZoom()
        {
            // Handle 0 (the first row) and negative handles do not raise the event, and neither do
            // the editable code and date columns.
            if (grdTurnover.GetFocusedRow() != null && grvwTurnover.FocusedRowHandle > 0)
            {
                if (grdTurnover.CurrentColumn.FieldName != "Cturnbrokcode" && grdTurnover.CurrentColumn.FieldName != "Dtturnvalidupto")
                    BrokITurnZoom(this, new EventArgs());
            }
        }

        public void ShortCutCarryZoom()
        {
            // Same rules as the turnover shortcut, using the carry-forward code and date columns.
            if (grdCarryForward.GetFocusedRow() != null && grvwCarryFwd.FocusedRowHandle > 0)
            {
                if (grdCarryForward.CurrentColumn.FieldName != "Cbadlabrokcode" && grdCarryForward.CurrentColumn.FieldName != "Dtbadlavalidupto")
                    BrokICarryZoom(this, new EventArgs());
            }
        }

        #endregion - ShortCut Methods ... ...

        #region - RowDoubleClick Methods... ...

        private void grvwTurnover_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                // Unlike the shortcut, any focused row qualifies here, including the first.
                if (grdTurnover.GetFocusedRow() != null)
                {
                    if (grdTurnover.CurrentColumn.FieldName != "Cturnbrokcode" && grdTurnover.CurrentColumn.FieldName != "Dtturnvalidupto")
                        BrokITurnZoom(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                // Exceptions, including one from invoking the zoom event with no listener, are
                // logged with the method name and not rethrown.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void grvwCarryFwd_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdCarryForward.GetFocusedRow() != null)
                {
                    if (grdCarryForward.CurrentColumn.FieldName != "Cbadlabrokcode" && grdCarryForward.CurrentColumn.FieldName != "Dtbadlavalidupto")
                        BrokICarryZoom(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                // Failures are logged in the same way as in the turnover double-click handler.
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        #endregion - RowDoubleClick Methods ... ...

    }
}
