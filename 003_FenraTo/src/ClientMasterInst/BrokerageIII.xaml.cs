/*
 * Edits a client's extra brokerage and levy settings: a grid of per-exchange, book-type and
 * product rows bound to a list, and a form bound to one charges object. AddClick prepares editing
 * from a user-action string. For an insert or update with an empty grid, it asks the master
 * service for defaults, and the completion handler fills one row per brokerage detail and sets up
 * the column editors. getRecord loads a saved record the same way, through an async proxy call
 * whose completion handler unpacks indexed result lists with DeCompressor. Two grid handlers work
 * on edits: one offers to copy a brokerage code down the grid, the other checks a changed validity
 * date for duplicates and appends a new open-ended row. Dispose aborts the latest proxy and
 * detaches the handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using AppControls;
using DevExpress.Xpf.Core;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using FenraTo.MasterProxy;
using Model;

namespace FenraTo.ClientMasterInst
{
    public partial class BrokerageIII : BaseControl, IBaseControl
    {
        App app = (App)Application.Current;
        /// <summary>
        /// Holds only the most recently created proxy; each request replaces it, so Dispose can
        /// abort and unhook just that last one.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        FenraTo.ClientMaster.Helper.StaticCollection _static = new FenraTo.ClientMaster.Helper.StaticCollection();
        /// <summary>
        /// Editor settings for grid column 2 (the brokerage code), rebuilt from the service's code
        /// list on every master-details completion.
        /// </summary>
        LookUpEditSettings _BrokCode = new LookUpEditSettings();
        /// <summary>
        /// During a date edit this points at the grid's own item list, so adding to it adds to what
        /// the grid shows.
        /// </summary>
        List<ExtraLeviesChargesSC> loExtra = new List<ExtraLeviesChargesSC>();
        /// <summary>
        /// Set once the user answers Cancel to the "Mark this to All?" prompt; from then on the
        /// prompt is not shown again until Dispose resets it.
        /// </summary>
        Boolean _CancelFlag = false;
        DXWindow dxWindow = null;

        public BrokerageIII()
        {
            this.InitializeComponent();
            // Starting with an empty list and an empty charges object keeps both context getters
            // from returning null before any record is loaded.
            ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
            ExtraChargesContext = new ExtraChargesSC();
        }

        public List<ExtraLeviesChargesSC> ExtraLeviesContext
        {
            // The cast requires ItemsSource to be null or a List of ExtraLeviesChargesSC; any
            // other collection bound to the grid would throw here.
            get { return (List<ExtraLeviesChargesSC>)grdExtraLevies.ItemsSource; }
            set { grdExtraLevies.ItemsSource = value; }
        }

        public ExtraChargesSC ExtraChargesContext
        {
            get { return (ExtraChargesSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }

        #region Implementation of ShortCutExtraZoom
        /// <summary>
        /// Raised by ShortCutExtraZoom and by a row double-click, only when a row is focused and
        /// the current column is neither ExtraCode nor the validity date.
        /// </summary>
        public event EventHandler BrokIIIZoom;

        public void AddClick(string UserAction)
        {
            chkonesidebrok.IsReadOnly = false;
            chkfobrok.IsReadOnly = false;
            chkdelbvrok.IsReadOnly = false;
            chkcashturnbrok.IsReadOnly = false;

            // Defaults are fetched only for an insert or update with no rows yet, so an already
            // loaded grid is never overwritten.
            if ((grdExtraLevies.ItemsSource == null ||
                ((List<ExtraLeviesChargesSC>)grdExtraLevies.ItemsSource).Count == 0) && UserAction != null && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsAsync(30, "");
                _MasterProxy.getMasterDetailsCompleted += _MasterProxy_getMasterDetailsCompleted;
            }

            // UserAction must hold at least one character, as Substring(0, 1) throws on an empty
            // string; only the first letter picks the insert or update path.
            if (UserAction.Substring(0, 1) == "I")
            {
                // The contexts are recreated only when the tab container is not active; a failed
                // load leaves both null, and this puts them back before IsReadOnly is set.
                if (_TabContainer.TabActive == false)
                {
                    if (ExtraLeviesContext == null)
                        ExtraLeviesContext = new List<ExtraLeviesChargesSC>();

                    if (ExtraChargesContext == null)
                        ExtraChargesContext = new ExtraChargesSC();
                }
                ExtraChargesContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                grvwExtraLevies.AllowEditing = true;
                // Columns are locked by index: 2 is the brokerage code and 3 the validity date,
                // the same indexes the completion handler gives editors to. Reordering the grid's
                // columns changes which fields these lines affect.
                grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                _MasterProxy = ServiceFactory.CreateMasterClient();
                // The completion handler reads the extra-code list from result index 4 and binds
                // it to leExtraBrokCode.
                _MasterProxy.getBrokCodeMasterAsync(3, null);
                _MasterProxy.getBrokCodeMasterCompleted += _MasterProxy_getBrokCodeMasterCompleted;

                cbcOneSide.ItemsSource = _static.OneSideOn;
                cbcOneSide.DisplayMember = "DisplayMember";
                cbcOneSide.ValueMember = "CValueMember";
                cbcOneSide.AutoComplete = true;
                cbcOneSide.ImmediatePopup = true;

                cbcBuyTrade.ItemsSource = _static.BuyTrade;
                cbcBuyTrade.DisplayMember = "DisplayMember";
                cbcBuyTrade.ValueMember = "CValueMember";
                cbcBuyTrade.AutoComplete = true;
                cbcBuyTrade.ImmediatePopup = true;

                // The sales combo uses the same BuyTrade list as the buy combo.
                cbcSalesTrade.ItemsSource = _static.BuyTrade;
                cbcSalesTrade.DisplayMember = "DisplayMember";
                cbcSalesTrade.ValueMember = "CValueMember";
                cbcSalesTrade.AutoComplete = true;
                cbcSalesTrade.ImmediatePopup = true;

                // Detaching before attaching keeps repeated AddClick calls from stacking the same
                // handler, which would run it more than once per edit.
                grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
                grvwExtraLevies.CellValueChanging += new CellValueChangedEventHandler(grvwExtraLevies_CellValueChanging);
                grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
                grvwExtraLevies.CellValueChanged += new CellValueChangedEventHandler(grvwExtraLevies_CellValueChanged);
                ExtraChargesContext.IsReadOnly = false;
            }
        }

        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> loConList = null;
            // Loading is cleared first, so the busy state ends even when the call fails or returns
            // no codes.
            base.IsLoading = false;

            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loConList))
            {
                // The result is a list of containers read by position: index 10 holds the
                // brokerage codes and index 5 the brokerage detail rows.
                List<BrokCodeMasterSC> loBrokCode = DeCompressor.Execute<List<BrokCodeMasterSC>>(loConList[10].ListItem);

                // With no brokerage codes the method returns before any editor or combo is set up,
                // so the grid keeps its previous settings.
                if(loBrokCode.Count==0)
                {
                    MessageHelper.Show("Extra Charges Details not found in the Database");
                    return;
                }

                List<ExtraLeviesChargesSC> loExtraTempCharge = new List<ExtraLeviesChargesSC>();
                // Default rows are built only for an empty grid. Each detail row becomes one levy
                // row that takes the first brokerage code and the far-future date, which marks it
                // as open-ended.
                if (grdExtraLevies.VisibleRowCount == 0)
                {
                    List<BrokMasterDetailSC> lstBrokDetail = DeCompressor.Execute<List<BrokMasterDetailSC>>(loConList[5].ListItem);

                    foreach (BrokMasterDetailSC item in lstBrokDetail)
                    {                        
                        loExtraTempCharge.Add(new ExtraLeviesChargesSC
                        {
                            Cexchange = item.Cexchange,
                            Cbooktypecode = item.Cbooktypecode,
                            Cbooktype = item.Cbooktype,
                            Nproductcode = item.Nprodcode,
                            Cproddesc = item.Cproddesc,
                            Clientextrabrokcode = loBrokCode[0].BrokCode,
                            Dtclientextravalidupto = Convert.ToDateTime("31/12/2999")
                        });

                    }
                    grdExtraLevies.ItemsSource = loExtraTempCharge;
                }
                _BrokCode = new LookUpEditSettings();
                _BrokCode.AutoComplete = true;
                _BrokCode.PopupWidth = 300;
                _BrokCode.DisplayMember = "BrokCode";
                _BrokCode.ValueMember = "BrokCode";
                _BrokCode.ItemsSource = loBrokCode;

                // Column 2 becomes a lookup over the fetched codes, showing and storing BrokCode,
                // and is then locked for direct editing.
                grdExtraLevies.Columns[2].EditSettings = _BrokCode;
                grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // An empty date cell shows the far-future default text instead of a blank.
                lcNewDate1.NullText = "31/12/2999";
                grdExtraLevies.Columns[3].EditSettings = lcNewDate1;
                grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                // This handler is also attached in AddClick for updates; it is detached first so
                // it runs once per edit.
                grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
                grvwExtraLevies.CellValueChanged += new CellValueChangedEventHandler(grvwExtraLevies_CellValueChanged);

                cbcOneSide.ItemsSource = _static.OneSideOn;
                cbcOneSide.DisplayMember = "DisplayMember";
                cbcOneSide.ValueMember = "CValueMember";
                cbcOneSide.AutoComplete = true;
                cbcOneSide.ImmediatePopup = true;

                cbcBuyTrade.ItemsSource = _static.BuyTrade;
                cbcBuyTrade.DisplayMember = "DisplayMember";
                cbcBuyTrade.ValueMember = "CValueMember";
                cbcBuyTrade.AutoComplete = true;
                cbcBuyTrade.ImmediatePopup = true;
                // On this path both trade combos start at their first entry; the update path in
                // AddClick leaves their selection unchanged.
                cbcBuyTrade.SelectedIndex = 0;

                cbcSalesTrade.ItemsSource = _static.BuyTrade;
                cbcSalesTrade.DisplayMember = "DisplayMember";
                cbcSalesTrade.ValueMember = "CValueMember";
                cbcSalesTrade.AutoComplete = true;
                cbcSalesTrade.ImmediatePopup = true;
                cbcSalesTrade.SelectedIndex = 0;

                grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
                grvwExtraLevies.CellValueChanging +=new CellValueChangedEventHandler(grvwExtraLevies_CellValueChanging);
            }
        }
        #endregion

        #region Methods

        void grvwExtraLevies_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            // The column is taken from the grid's current column, not from e, so the check follows
            // where the focus is.
            string msg = grdExtraLevies.CurrentColumn.FieldName.ToString();

            if (msg == "Clientextrabrokcode")
            {
                if (_CancelFlag == false)
                {
                    // Yes copies the new code to every later row, No changes only this row, and
                    // Cancel also turns the prompt off for the rest of the session.
                    ErrorWindow.Result loResult = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);

                    if (loResult == ErrorWindow.Result.Yes)
                    {
                        int lnstrat = e.RowHandle;
                        // Row handles are treated as running in order from the edited row to the
                        // last visible row. With 5 visible rows and row 2 edited, rows 2, 3 and 4
                        // receive the value.
                        for (int lncount = lnstrat; lncount <= grdExtraLevies.VisibleRowCount - 1; lncount++)
                            grdExtraLevies.SetCellValue(lncount, "Clientextrabrokcode", e.Value.ToString());
                    }

                    if (loResult == ErrorWindow.Result.Cancel)
                        _CancelFlag = true;
                }
            }
        }

        private void grvwExtraLevies_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
           

            // Only changes to the validity date are handled; every other column passes through.
            if (e.Column.FieldName == "Dtclientextravalidupto")
            { 
            if (e.OldValue != e.Value)
            {
                // loExtra is the same list instance the grid is bound to, not a copy, so the Add
                // below changes the grid's data directly.
                loExtra = ExtraLeviesContext;

                string lcExchBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange");
                string lcJobBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype");
                string lcBrokCode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode");
                string lcProdDesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc");
                string lcExtraBookCd = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode");
                // The unboxing casts need non-null int and DateTime values in these cells, or they
                // throw.
                int lnExtraProdCode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode");
                int lnTransNo = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "NBroktransno");
                // The captured transaction number keeps its value from before the reset below, so
                // it moves to the new open-ended row while the edited row gets 0.
                DateTime lcGridValue = (DateTime)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Dtclientextravalidupto");

                // Setting the date back to the far-future default counts as reopening the row, so
                // no duplicate check or new row follows.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }


                ExtraLeviesChargesSC loBrokRow = grdExtraLevies.SelectedItem as ExtraLeviesChargesSC;
                // The match must be a different list entry from the edited row: an entry counts as
                // a duplicate only when it is not the edited row object itself, so the row being
                // edited does not match itself. SingleOrDefault throws if two entries match.
                ExtraLeviesChargesSC loBrokI = loExtra.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcExtraBookCd && i.Nproductcode == lnExtraProdCode && i.Clientextrabrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtclientextravalidupto == lcGridValue && !ReferenceEquals(i, loBrokRow));

                // The edited row loses its transaction number before the duplicate check, so this
                // happens even when the edit is rejected.
                loBrokRow.NBroktransno = 0;
                grdExtraLevies.RefreshRow(grvwExtraLevies.FocusedRowHandle);

                if (loBrokI != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    grdExtraLevies.SetCellValue(((RowEventArgs)e).RowHandle, "Clientextrabrokcode", lcBrokCode);
                    // On a duplicate the date is put back to the open-ended default, given here as
                    // a string for the date cell.
                    grdExtraLevies.SetCellValue(((RowEventArgs)e).RowHandle, "Dtclientextravalidupto", "31/12/2999");
                    grdExtraLevies.RefreshRow(((RowEventArgs)e).RowHandle);
                    grdExtraLevies.RefreshData();
                }
                else
                {
                    // Statement for updating a unique brok row in grid
                    if (loBrokI == null)
                    {
                        // Counts the open-ended rows for the same exchange, book type code and
                        // product, comparing the short-date text with the default. The edited row
                        // no longer has that date, so only other rows are counted.
                        List<ExtraLeviesChargesSC> lstBrokRec = loExtra.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcExtraBookCd && p.Nproductcode == lnExtraProdCode && p.Dtclientextravalidupto.ToShortDateString() == "31/12/2999").ToList();
                        // When more than one such open-ended row already exists, no further one is
                        // appended.
                        if (lstBrokRec.Count > 1)
                            return;

                        // Closing a row's validity starts a successor: a copy of the focused row
                        // with the far-future date and the original transaction number.
                        loExtra.Add(new ExtraLeviesChargesSC()
                        {
                            Cexchange = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype"),
                            Clientextrabrokcode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode"),
                            Cbooktypecode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode"),
                            Nproductcode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode"),
                            Dtclientextravalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = lnTransNo,
                            Cproddesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc")
                        });

                        // Reassigning the same list and calling RefreshData are needed because a
                        // plain List gives the grid no notice that an item was added.
                        ExtraLeviesContext = loExtra;
                        grdExtraLevies.RefreshData();

                        grvwExtraLevies.CloseEditor();
                    }
                }
            }
            }
        }

        public void getRecord(int RecordNo, string Clientcode)
        {
            // The loading indicator is shown only when the tab container is not active.
            if (_TabContainer.TabActive == false)
                base.IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getBrokerageIIIDetailsAsync(RecordNo, Clientcode, null);
            _MasterProxy.getBrokerageIIIDetailsCompleted += _MasterProxy_getBrokerageIIIDetailsCompleted;
        }

        void _MasterProxy_getBrokerageIIIDetailsCompleted(object sender, getBrokerageIIIDetailsCompletedEventArgs e)
        {
            List<ListContainer> loConList = null;
            // Both contexts are cleared before the result is checked, so a failed call leaves the
            // form and grid empty rather than showing the previous record.
            ExtraLeviesContext = null;
            ExtraChargesContext = null;
            this.IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loConList))
            {
                // Index 0 carries the levy rows and index 1 the charges; the charges list must
                // hold at least one item, and only its first is used.
                ExtraLeviesContext = DeCompressor.Execute<List<ExtraLeviesChargesSC>>(loConList[0].ListItem);

                List<ExtraChargesSC> loExtraTempContext = DeCompressor.Execute<List<ExtraChargesSC>>(loConList[1].ListItem);
                this.ExtraChargesContext = loExtraTempContext[0];

                // Unlike the form state, this is read from UserAction.CrudState; only the update
                // state unlocks the form and loads the extra-code list.
                if (UserAction.CrudState == "Updated")
                {
                    ExtraChargesContext.IsReadOnly = false;
                    grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
                    grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getBrokCodeMasterAsync(3, null);
                    _MasterProxy.getBrokCodeMasterCompleted += _MasterProxy_getBrokCodeMasterCompleted;
                }

            }
        }

        void _MasterProxy_getBrokCodeMasterCompleted(object sender, getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> loConList = null;
            ((MasterServiceClient)sender).getBrokCodeMasterCompleted -= _MasterProxy_getBrokCodeMasterCompleted;
            List<BrokExtraCodeMasterSC> loBrokerExtraCode = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute(e.Result, out loConList))
            {
                loBrokerExtraCode = DeCompressor.Execute<List<BrokExtraCodeMasterSC>>(loConList[4].ListItem);
                leExtraBrokCode.ItemsSource = loBrokerExtraCode;
                leExtraBrokCode.DisplayMember = "ExtraCode";
                leExtraBrokCode.ValueMember = "ExtraCode";
            }
        }

        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        private void CheckedEvent(object sender, RoutedEventArgs e)
        {
            CheckEdit lo = (CheckEdit)(sender);

            // The check boxes form two groups, the one-side and delivery boxes against the
            // cash-turnover and fobrok boxes: checking any box in one group makes the other group
            // read-only.
            if ((lo.Name == "chkonesidebrok") | (lo.Name == "chkdelbvrok"))
            {
                if ((chkonesidebrok.IsChecked == true) | (chkdelbvrok.IsChecked == true))
                {
                    chkcashturnbrok.IsReadOnly = true;
                    chkfobrok.IsReadOnly = true;
                }
                else
                {
                    // The other group becomes editable again only when both boxes here are
                    // explicitly unchecked; an undetermined (null) state leaves it as it is.
                    if ((chkonesidebrok.IsChecked == false) & (chkdelbvrok.IsChecked == false))
                    {
                        chkcashturnbrok.IsReadOnly = false;
                        chkfobrok.IsReadOnly = false;
                    }
                }
            }

            if ((lo.Name == "chkcashturnbrok") | (lo.Name == "chkfobrok"))
            {
                if ((chkcashturnbrok.IsChecked == true) | (chkfobrok.IsChecked == true))
                {
                    chkonesidebrok.IsReadOnly = true;
                    chkdelbvrok.IsReadOnly = true;
                }
                else
                {
                    if ((chkcashturnbrok.IsChecked == false) & (chkfobrok.IsChecked == false))
                    {
                        chkonesidebrok.IsReadOnly = false;
                        chkdelbvrok.IsReadOnly = false;
                    }
                }
            }            
        }

        public void IsReadOnly()
        {
            grvwExtraLevies.AllowEditing = false;
            // Requires ExtraChargesContext to be set; the constructor and AddClick create one, but
            // a failed record load leaves it null.
            ExtraChargesContext.IsReadOnly = true;
            grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
            grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
        }

        public string GetTitle()
        {
            return "Extra Brokerage";
        }

        public Control DefaultFocusableControl
        {
            get { return null; }
        }

        public void Dispose()
        {
            // Only the latest proxy is aborted and unhooked; the brokerage-code handler is not
            // listed here because it removes itself when it runs.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= _MasterProxy_getMasterDetailsCompleted;
                _MasterProxy.getBrokerageIIIDetailsCompleted -= _MasterProxy_getBrokerageIIIDetailsCompleted;
                _MasterProxy = null;
            }

            this.grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
            this.grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
            // After this the control cannot be used again, since AddClick and the completion
            // handlers rely on _static.
            _static = null;
            _BrokCode = null;
            loExtra = null;
            _CancelFlag = false;
            dxWindow = null;
            // Clearing the event drops every subscriber, so a later zoom request finds no handler.
            BrokIIIZoom = null;
        }

        public void IntializeCRUD()
        {
        }

        public void ShortCutExtraZoom()
        {
            // A non-negative handle means a data row is focused; the event is raised directly, so
            // it throws when nothing has subscribed.
            if ((grdExtraLevies.GetFocusedRow() != null) && grvwExtraLevies.FocusedRowHandle >= 0)
            {
                if ((grdExtraLevies.CurrentColumn.FieldName != "ExtraCode") && (grdExtraLevies.CurrentColumn.FieldName != "Dtclientextravalidupto"))
                    BrokIIIZoom(this, new EventArgs());
            }
        }

        #region ShortCutKeyHandling
        private void grvwExtraLevies_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            // Any exception here, including raising the event with no subscriber, is written to
            // the error log and not rethrown.
            try
            {
                if (grdExtraLevies.GetFocusedRow() != null)
                {
                    if ((grdExtraLevies.CurrentColumn.FieldName != "ExtraCode") && (grdExtraLevies.CurrentColumn.FieldName != "Dtclientextravalidupto"))
                        BrokIIIZoom(this, new EventArgs() );
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }

        private void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        #endregion
        
        
        #endregion

 

        private void BrokRoundOff_Checked(object sender, RoutedEventArgs e)
        {
            // The round-off spinner is unlocked only while inserting or updating; in any other
            // state the check box changes nothing.
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    SpnRoundOff.IsReadOnly = false;
                    SpnRoundOff.IsEnabled = true;
                }
            }
        }

        private void BrokRoundOff_Unchecked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    SpnRoundOff.IsReadOnly = true;
                    SpnRoundOff.IsEnabled = false;
                    // Unchecking also clears the value, so no stale round-off remains once the
                    // option is off.
                    SpnRoundOff.Text = string.Empty;
                }
            }
        }

        private void SpnRoundOff_LostFocus(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    double lnRoundOff;
                    // Only parsable text outside -1 to 1 gives a warning: 1.5 warns, 1 and -0.25
                    // do not, and empty or non-numeric text is skipped. The value itself is left
                    // in place.
                    if (double.TryParse(SpnRoundOff.Text, out lnRoundOff) && (lnRoundOff > 1 || lnRoundOff < -1))
                        MessageHelper.Show("Range -1 to 1", "Alert", SpnRoundOff);
                }
            }
        }

        /// <summary>
        /// Maps a stored code to a short label; any other input, null included, gives an empty
        /// string.
        /// </summary>
        public string ReturnCodeDesc(string Value)
        {
            string part = String.Empty;

            // For example "/PRICE" gives "Minus" and "PREMIUM" gives "Plus".
            switch (Convert.ToString(Value))
            {
                case "/PRICE": part = "Minus";
                    break;
                case "/PRICE+PREMIUM": part = "+";
                    break;
                case "PREMIUM": part = "Plus";
                    break;
            }


            return part;
        }

        /// <summary>
        /// Maps a one-character code to the long code that ReturnCodeDesc takes, so chaining the
        /// two gives "/" to "/PRICE" to "Minus", "+" to "/PRICE+PREMIUM" to "+", and "P" to
        /// "PREMIUM" to "Plus".
        /// </summary>
        public string ReturnCodeSalesDesc(string Value)
        {
            string part = String.Empty;

            switch (Convert.ToString(Value))
            {
                case "/":
                    part = "/PRICE";
                    break;
                case "+":
                    part = "/PRICE+PREMIUM";
                    break;
                case "P":
                    part = "PREMIUM";
                    break;
            }

            return part;
        }
    }
}
