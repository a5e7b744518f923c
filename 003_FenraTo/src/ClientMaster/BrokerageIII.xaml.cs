/*
 * Edits a client's extra brokerage settings: a grid of extra levy rows, each with an exchange,
 * book type, product, brokerage code and valid-up-to date, plus a set of charge options bound
 * through LayoutRoot's data context. getRecord loads a client's saved rows and charges through an
 * asynchronous service call. AddClick prepares the form for insert or update, and fetches default
 * rows and lookup lists when the grid is empty. Each service call creates a new client held in
 * _MasterProxy, and its completion handler fills the grid, lookups and combo boxes once the reply
 * is decompressed. Grid edit handlers copy a brokerage code to later rows on request and, when a
 * row's date is changed, check for duplicates and add an open-ended copy of the row.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using FenraTo.MasterProxy;
using System.Linq;
using AppControls;
using Model;
using FenraTo.ClientMaster.Helper;
using DevExpress.Xpf.Printing;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Editors;

namespace FenraTo.ClientMaster
{
    /// <summary>
    ///  Interaction logic for BrokerageIII.xaml
    ///  Reference for ClientMaster.Brokerage Info-III
    /// </summary>
    public partial class BrokerageIII : BaseControl,IBaseControl
    {
        #region Declaration
        App app = (App)Application.Current;
        /// <summary>
        /// Holds only the most recently created service client; AddClick, getRecord and the details
        /// handler each replace it with a new one, and Dispose aborts whichever one is held last.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Supplies the item lists for the four combo boxes and the shared popup-opened handling.
        /// </summary>
        StaticCollection _static= new StaticCollection();
        /// <summary>
        /// Raised by ShortCutExtraZoom and the row double-click handler when the focused cell is
        /// outside the ExtraCode and date columns.
        /// </summary>
        public event EventHandler BrokIIIZoom;
        /// <summary>
        /// Lookup settings for grid column 2, rebuilt with the fetched brokerage codes each time
        /// master details arrive.
        /// </summary>
        LookUpEditSettings _BrokCode = new LookUpEditSettings();
        /// <summary>
        /// After a date edit this refers to the same list as the grid's item source, so rows added
        /// to it appear in the grid.
        /// </summary>
        List<ExtraLeviesChargesSC> loExtra = new List<ExtraLeviesChargesSC>();
        /// <summary>
        /// Set when the user answers No or Cancel to the mark-to-all prompt; it stops further
        /// prompts until a committed brokerage-code change clears it.
        /// </summary>
        bool _CancelFlag = false;
        #endregion

        #region Properties
        public List<ExtraLeviesChargesSC> ExtraLeviesContext
        {
            // The cast requires the grid's item source to be a List of ExtraLeviesChargesSC or
            // null; a source of any other type throws here.
            get { return (List<ExtraLeviesChargesSC>)grdExtraLevies.ItemsSource; }
            set { grdExtraLevies.ItemsSource = value; }
        }

        public ExtraChargesSC ExtraChargesContext
        {
            // The form's charge fields bind through LayoutRoot's data context, so replacing this
            // object rebinds the whole form.
            get { return (ExtraChargesSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        #endregion

        #region Constructor
        public BrokerageIII()
        {
            // Starting with an empty list and a new charges object lets both property getters
            // return non-null values before any record has been loaded.
            InitializeComponent();
            ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
            ExtraChargesContext = new ExtraChargesSC();
        }
        #endregion

        #region AddClick
        public void AddClick(string UserAction)
        {
            // All four brokerage checkboxes are unlocked at the start of an add or update;
            // CheckedEvent locks one group again when a box in the other group is checked.
            chkonesidebrok.IsReadOnly = false;
            chkfobrok.IsReadOnly = false;
            chkdelbvrok.IsReadOnly = false;
            chkcashturnbrok.IsReadOnly = false;
            // Default rows and lookups are fetched only when the grid has nothing loaded and the
            // action is exactly Inserted or Updated, so a grid already filled by getRecord skips
            // this call.
            if ((grdExtraLevies.ItemsSource == null || (((List<ExtraLeviesChargesSC>)grdExtraLevies.ItemsSource).Count == 0)) && (UserAction == "Inserted" || UserAction == "Updated"))
            {
                {
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                    _MasterProxy.getMasterDetailsAsync(30, null);
                }

            }
            if (UserAction.Substring(0, 1) == "I")
            {
                // Contexts left null by a failed load are recreated here, but only when the tab
                // container is not active.
                if (!_TabContainer.TabActive)
                {
                    if (this.ExtraLeviesContext == null)
                        ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
                    if (this.ExtraChargesContext == null)
                        ExtraChargesContext = new ExtraChargesSC();
                }

                grvwExtraLevies.AllowEditing = true;
                // Columns 2 and 3 are the ones given the brokerage-code lookup and the date editor
                // in the master-details handler.
                grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                // The extra-code lookup is refilled on each insert through a fresh client, whose
                // handler detaches itself after one result.
                _MasterProxy.getBrokCodeMasterAsync(3, null);
                this.ExtraChargesContext.IsReadOnly = false;
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                grvwExtraLevies.AllowEditing = true;
                grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokCodeMasterAsync(3, null);
                // In update mode the combo sources are set without choosing an index, so the
                // values already bound from the loaded record stay selected.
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

                cbcOrderpercen.ItemsSource = _static.Orderpercentage;
                cbcOrderpercen.DisplayMember = "DisplayMember";
                cbcOrderpercen.ValueMember = "CValueMember";
                cbcOrderpercen.AutoComplete = true;

                cbcSalesTrade.ItemsSource = _static.BuyTrade;
                cbcSalesTrade.DisplayMember = "DisplayMember";
                cbcSalesTrade.ValueMember = "CValueMember";
                cbcSalesTrade.AutoComplete = true;
                cbcSalesTrade.ImmediatePopup = true;
                // The handlers are removed before they are attached again, so repeated updates
                // raise each handler once per edit.
                this.grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
                this.grvwExtraLevies.CellValueChanging += grvwExtraLevies_CellValueChanging;
                this.grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
                this.grvwExtraLevies.CellValueChanged += grvwExtraLevies_CellValueChanged;
                this.ExtraChargesContext.IsReadOnly = false;

            }

        }
        #endregion

        #region Master Event
        void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            // Loading ends as soon as the reply arrives, whether or not it holds data.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListContainer))
            {
                List<BrokCodeMasterSC> lstBrokCodeMasterSC = DeCompressor.Execute<List<BrokCodeMasterSC>>(_ListContainer[10].ListItem);//Index No-10 - BrokCode
                // With no brokerage codes there is nothing to give the default rows, so the
                // handler stops after the message and leaves the grid and combos as they are.
                if (lstBrokCodeMasterSC.Count == 0)
                {
                    MessageHelper.Show("Extra Charges Details not found in the Database");
                }
                else
                {
                    List<ExtraLeviesChargesSC> transNofound = new List<ExtraLeviesChargesSC>();
                    // Default rows are built only for an empty grid, so rows loaded or typed
                    // earlier are not replaced.
                    if (grdExtraLevies.VisibleRowCount == 0)
                    {
                        foreach (BrokMasterDetailSC s in DeCompressor.Execute<List<BrokMasterDetailSC>>(_ListContainer[5].ListItem))
                            transNofound.Add(new ExtraLeviesChargesSC { Cexchange = s.Cexchange, Cbooktypecode = s.Cbooktypecode, Cbooktype = s.Cbooktype, Nproductcode = s.Nprodcode, Cproddesc = s.Cproddesc, Clientextrabrokcode = lstBrokCodeMasterSC[0].BrokCode, Dtclientextravalidupto = Convert.ToDateTime("31/12/2999") });
                        grdExtraLevies.ItemsSource = transNofound;

                    }
                    // A new settings object is built on every reply, replacing the one held in
                    // _BrokCode and on column 2.
                    _BrokCode = new LookUpEditSettings();
                    _BrokCode.AutoComplete = true;
                    // Codes can only be picked from the list, not typed freely.
                    _BrokCode.IsTextEditable = false;
                    _BrokCode.PopupWidth = 300;
                    _BrokCode.ImmediatePopup = true;
                    _BrokCode.DisplayMember = "BrokCode";
                    _BrokCode.ValueMember = "BrokCode";
                    _BrokCode.ItemsSource = lstBrokCodeMasterSC;
                    grdExtraLevies.Columns[2].EditSettings = _BrokCode;
                    grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    // An empty date cell shows the default date as its placeholder text.
                    lcNewDate1.NullText = "31/12/2999";
                    grdExtraLevies.Columns[3].EditSettings = lcNewDate1;
                    grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    this.grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
                    this.grvwExtraLevies.CellValueChanged += grvwExtraLevies_CellValueChanged;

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
                    // Unlike the update branch of AddClick, a new record starts with the first
                    // item of each of these combos selected.
                    cbcBuyTrade.SelectedIndex = 0;

                    cbcSalesTrade.ItemsSource = _static.BuyTrade;
                    cbcSalesTrade.DisplayMember = "DisplayMember";
                    cbcSalesTrade.ValueMember = "CValueMember";
                    cbcSalesTrade.AutoComplete = true;
                    cbcSalesTrade.ImmediatePopup = true;
                    cbcSalesTrade.SelectedIndex = 0;

                    cbcOrderpercen.ItemsSource = _static.Orderpercentage;
                    cbcOrderpercen.DisplayMember = "DisplayMember";
                    cbcOrderpercen.ValueMember = "CValueMember";
                    cbcOrderpercen.AutoComplete = true;
                    cbcOrderpercen.ImmediatePopup = true;
                    cbcOrderpercen.SelectedIndex = 0;
                    this.grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
                    this.grvwExtraLevies.CellValueChanging += grvwExtraLevies_CellValueChanging;
                }
            }
        }
        void grvwExtraLevies_CellValueChanging(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            // A cleared cell neither prompts nor copies anything.
            if (e.Value == null)
                return;
            // The column is taken from the grid's current column rather than from the event
            // arguments.
            string lcColumnName = grdExtraLevies.CurrentColumn.FieldName.ToString();
            if (lcColumnName == "Clientextrabrokcode")
            {
                if (_CancelFlag == false)
                {
                    MsgBoxBtnType _btnType = MsgBoxBtnType.YesNoCancel;
                    // Yes copies the new code down the grid; No and Cancel both only suppress
                    // later prompts.
                    ErrorWindow.Result res = MessageHelper.Show("Mark this to All?", "Confirmation", _btnType);


                    if (res == ErrorWindow.Result.Yes)
                    {
                        int rowhandle = e.RowHandle;
                        // Copying runs from the edited row to the last visible row, so rows above
                        // it keep their codes; with the edit on row handle 2 of 5 visible rows,
                        // handles 2, 3 and 4 receive the value.
                        for (int i = rowhandle; i <= grdExtraLevies.VisibleRowCount - 1; i++)
                            grdExtraLevies.SetCellValue(i, "Clientextrabrokcode", e.Value.ToString());
                    }
                    else if (res == ErrorWindow.Result.Cancel || res == ErrorWindow.Result.No)
                        _CancelFlag = true;
                }

            }
        }

        void grvwExtraLevies_CellValueChanged(object sender, DevExpress.Xpf.Grid.CellValueChangedEventArgs e)
        {
            if (e.Value == null) return;
            // Only date and brokerage-code edits are handled; other columns pass through
            // unchanged.
            if (e.Column.FieldName == "Dtclientextravalidupto" && e.OldValue != e.Value)
            {
                List<ExtraLeviesChargesSC> _lstextra = this.ExtraLeviesContext;
                loExtra = _lstextra;
                // The edited row object is taken from the selection so that its transaction number
                // can be changed on the object directly.
                ExtraLeviesChargesSC _ExtraLCSc = grdExtraLevies.SelectedItem as ExtraLeviesChargesSC;
                // Key fields are read from the focused row, which is the row being edited.
                string lcExchBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange");
                string lcJobBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype");
                string lcBrokCode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode");
                string lcProdDesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc");
                string lcExtraBookCd = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode");
                int lnExtraProdCode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode");
                int lnTransNo = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "NBroktransno");
                int lnRowid = _ExtraLCSc.Rowid;
                DateTime lcGridValue = (DateTime)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Dtclientextravalidupto");
                // Setting a row back to the default date needs no duplicate check and no new row,
                // so the handler stops before the transaction number is touched.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }
                // A duplicate is another row, with a different Rowid, that matches all five key
                // fields and carries the same new date.
                var data = _lstextra.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcExtraBookCd && i.Nproductcode == lnExtraProdCode && i.Cproddesc == lcProdDesc && i.Dtclientextravalidupto == lcGridValue && i.Rowid != lnRowid);

                // The edited row loses its transaction number once its date is set, so it is saved
                // as a new entry; the number read into lnTransNo earlier goes onto the row added
                // below, or back onto the edited row when its change is undone as a duplicate.
                _ExtraLCSc.NBroktransno = 0;
                grdExtraLevies.RefreshRow(grvwExtraLevies.FocusedRowHandle);
                // A duplicate undoes the edit: the transaction number comes back and the date
                // returns to the default, so the list keeps one row per key and date.
                if (data != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    _ExtraLCSc.NBroktransno = lnTransNo;
                    grdExtraLevies.SetCellValue(e.RowHandle, "Clientextrabrokcode", lcBrokCode);
                    grdExtraLevies.SetCellValue(e.RowHandle, "Dtclientextravalidupto", "31/12/2999");
                    grdExtraLevies.RefreshRow(e.RowHandle);
                    grdExtraLevies.RefreshData();
                }
                else if (data == null)
                {
                    // Looks for a row with the same exchange, book type code and product code that
                    // still has the default date; the edited row no longer has it, so a match is a
                    // different row.
                    var reciveaData = (from p in _lstextra where p.Cexchange == lcExchBrok && p.Cbooktypecode == lcExtraBookCd && p.Nproductcode == lnExtraProdCode && p.Dtclientextravalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999" select p).ToList();
                    // When an open row for this key already exists, no second one is added, and
                    // the edited row keeps its new date with a zero transaction number.
                    if (reciveaData.Count > 0)
                    {
                        return;
                    }
                    else
                    {
                        // The new row copies the edited row's keys and brokerage code and takes
                        // the default date and the saved transaction number, so the edited row
                        // closes at its new date and the copy continues from there.
                        loExtra.Add(new ExtraLeviesChargesSC
                        {
                            Cexchange = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype"),
                            Clientextrabrokcode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode"),
                            Cbooktypecode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode"),
                            Nproductcode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode"),
                            Dtclientextravalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = lnTransNo,
                            Cproddesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc"),
                            Rowid = loExtra.Count
                        });
                        // Reassigning the same list as the item source and then refreshing makes
                        // the grid show the added row; Rowid was set to the count before the add,
                        // so four existing rows give the new one Rowid 4.
                        this.ExtraLeviesContext = loExtra;
                        grdExtraLevies.RefreshData();
                        // Closing the editor commits the focused cell, so the edit is not left
                        // open on the grid.
                        grvwExtraLevies.CloseEditor();

                    }
                }





            }
            else if (e.Column.FieldName == "Clientextrabrokcode" && e.OldValue != e.Value)
            {
                // A committed brokerage-code change clears the suppression set by No or Cancel, so
                // the next code edit asks again.
                _CancelFlag = false;
            }
        }
        #endregion
        #region Get Request data
        public void getRecord(int RecordNo, string Clientcode)
        {
            // An empty or null client code loads nothing and leaves the current grid and form as
            // they are.
            if(!String.IsNullOrEmpty(Clientcode))
            {
                // The loading indicator is shown only when the tab container is not active.
                if (!_TabContainer.TabActive)
                    IsLoading = true;
                // Contexts are reset before the call so that the previous client's rows are not
                // shown while the reply is pending.
                this.ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
                this.ExtraChargesContext = new ExtraChargesSC();
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokerageIIIDetailsCompleted += new EventHandler<getBrokerageIIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIIDetailsCompleted);
                // The reply is handled by _MasterProxy_getBrokerageIIIDetailsCompleted, which in
                // update mode goes on to fetch the extra-code lookup.
                _MasterProxy.getBrokerageIIIDetailsAsync(RecordNo, Clientcode, null);

            }
            
        }

        void _MasterProxy_getBrokerageIIIDetailsCompleted(object sender, getBrokerageIIIDetailsCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            // Both contexts are cleared first, so a failed reply leaves them null until AddClick
            // recreates them.
            ExtraLeviesContext = null;
            ExtraChargesContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListContainer))
            {
                // List 0 of the reply holds the levy rows and list 1 the charges; only the first
                // charges entry is used.
                ExtraLeviesContext = DeCompressor.Execute<List<ExtraLeviesChargesSC>>(_ListContainer[0].ListItem);
                List<ExtraChargesSC> lstExtraChargesSC = DeCompressor.Execute<List<ExtraChargesSC>>(_ListContainer[1].ListItem);
                if (lstExtraChargesSC != null && lstExtraChargesSC.Count > 0)
                    ExtraChargesContext = lstExtraChargesSC[0];
                // CrudState is read here rather than an action passed in, because this handler
                // runs later, when the reply arrives.
                if (UserAction.CrudState == "Updated")
                {
                    this.ExtraChargesContext.IsReadOnly = false;
                    grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.True;
                    grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.True;

                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                    _MasterProxy.getBrokCodeMasterAsync(3, null);
                }

            }
        }

        void _MasterProxy_getBrokCodeMasterCompleted(object sender, getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> _ListContainer = null;
            // The handler removes itself from the client that raised it.
            ((MasterServiceClient)sender).getBrokCodeMasterCompleted -= _MasterProxy_getBrokCodeMasterCompleted;
            List<BrokExtraCodeMasterSC> lstBrokCodeMasterSC = null;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _ListContainer))
            {
                // List 4 of the reply holds the extra codes; each code serves as both the shown
                // text and the stored value.
                lstBrokCodeMasterSC = DeCompressor.Execute<List<BrokExtraCodeMasterSC>>(_ListContainer[4].ListItem);
                leExtraBrokCode.ItemsSource = lstBrokCodeMasterSC;
                leExtraBrokCode.DisplayMember = "ExtraCode";
                leExtraBrokCode.ValueMember = "ExtraCode";
            }
        }
        #endregion

        #region CheckedEvent
        void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            // Popup opening is handled by the shared collection for every combo wired to this
            // handler.
            _static.PopupOpened(sender, e);
        }
        void CheckedEvent(object sender, RoutedEventArgs e)
        {
            CheckEdit chkedit = (CheckEdit)sender;
                // chkonesidebrok and chkdelbvrok form one group and chkcashturnbrok and chkfobrok
                // the other; checking either box in a group locks both boxes of the other group.
                if (chkedit.Name == "chkonesidebrok" | chkedit.Name == "chkdelbvrok")
                {
                    // The other group is unlocked only when both boxes here are unchecked; an
                    // undetermined null state matches neither branch and leaves the locks as they
                    // were.
                    if (chkonesidebrok.IsChecked == true | chkdelbvrok.IsChecked == true)
                    {
                        chkcashturnbrok.IsReadOnly = true;
                        chkfobrok.IsReadOnly = true;
                    }
                    else if (chkonesidebrok.IsChecked == false && chkdelbvrok.IsChecked == false)
                    {
                        chkcashturnbrok.IsReadOnly = false;
                        chkfobrok.IsReadOnly = false;
                    }
                }
                else if (chkedit.Name == "chkcashturnbrok" | chkedit.Name == "chkfobrok")
                {
                    // Mirrors the first group: either box checked here locks chkonesidebrok and
                    // chkdelbvrok.
                    if (chkcashturnbrok.IsChecked == true | chkfobrok.IsChecked == true)
                    {
                        chkonesidebrok.IsReadOnly = true;
                        chkdelbvrok.IsReadOnly = true;
                    }
                    else if (chkcashturnbrok.IsChecked == false && chkfobrok.IsChecked == false)
                    {
                        chkonesidebrok.IsReadOnly = false;
                        chkdelbvrok.IsReadOnly = false;
                    }
                }
        }
        #endregion

        #region
        //Added for Future reference IsReadOnly
        public void IsReadOnly()
        {
            // Locks the grid, its two editable columns and the bound charge fields for viewing
            // only.
            grvwExtraLevies.AllowEditing = false;
            this.ExtraChargesContext.IsReadOnly = true;
            grdExtraLevies.Columns[2].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
            grdExtraLevies.Columns[3].AllowEditing = DevExpress.Utils.DefaultBoolean.False;
        }
        //Added for Future reference GetTitle
        public string GetTitle()
        {
            return "Extra Brokerage";
        }
        //Added for Future reference DefaultFocusableControl
        public Control DefaultFocusableControl
        {
            get
            {
                // No control is named for default focus.
                return null;
            }
        }
        #endregion

        #region Disposable
        public void Dispose()
        {
            // Only the client held last is aborted; clients created for earlier calls are no
            // longer referenced here.
            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                // A new delegate for the same method and target removes the earlier subscription,
                // since delegates compare equal by method and target.
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokerageIIIDetailsCompleted -= new EventHandler<getBrokerageIIIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIIIDetailsCompleted);
                _MasterProxy = null;
            }

            // Handlers are detached before the control fields are set to null below, since those
            // fields are the only way to reach the controls.
            grvwExtraLevies.CellValueChanged -= grvwExtraLevies_CellValueChanged;
            grvwExtraLevies.CellValueChanging -= grvwExtraLevies_CellValueChanging;
            grvwExtraLevies.RowDoubleClick -= grvwExtraLevies_RowDoubleClick;
            chkonesidebrok.Unchecked -= new RoutedEventHandler(CheckedEvent);
            chkonesidebrok.Checked -= new RoutedEventHandler(CheckedEvent);
            chkdelbvrok.Unchecked -= new RoutedEventHandler(CheckedEvent);
            chkdelbvrok.Checked -= new RoutedEventHandler(CheckedEvent);
            chkcashturnbrok.Unchecked -= new RoutedEventHandler(CheckedEvent);
            chkcashturnbrok.Checked -= new RoutedEventHandler(CheckedEvent);
            chkfobrok.Unchecked -= new RoutedEventHandler(CheckedEvent);
            chkfobrok.Checked -= new RoutedEventHandler(CheckedEvent);
            BrokRoundOff.Checked -= new RoutedEventHandler(BrokRoundOff_Checked);
            BrokRoundOff.Unchecked -= new RoutedEventHandler(BrokRoundOff_Unchecked);
            SpnRoundOff.Validate -= SpnRoundOff_LostFocus;
            //Dropdown list
            cbcOneSide.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcBuyTrade.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            cbcOrderpercen.PopupOpened -= new RoutedEventHandler(PopupOpenedEvent);
            if(SpnRoundOff.Mask!=null)
                SpnRoundOff.Mask = null;
            if (SpnRoundOff.ToolTip != null)
                SpnRoundOff.ToolTip = null;
            // After this point any member that touches these controls throws, so nothing on the
            // form may run after Dispose.
            chkonesidebrok = chkdelbvrok = chkcashturnbrok = chkfobrok = chkChargeSTT = BrokRoundOff = null;
            cbcOneSide.ToolTip = cbcBuyTrade.ToolTip = cbcSalesTrade.ToolTip = null;
            cbcOneSide.DataContext = cbcBuyTrade.DataContext = cbcSalesTrade.DataContext = null;
            cbcOneSide.DisplayMember = cbcBuyTrade.DisplayMember = cbcSalesTrade.DisplayMember = null;
            cbcOneSide.ValueMember = cbcBuyTrade.ValueMember = cbcSalesTrade.ValueMember = null;
            cbcOneSide.ItemsSource = cbcBuyTrade.ItemsSource = cbcSalesTrade.ItemsSource = null;
            cbcOrderpercen.ItemsSource = cbcOrderpercen.ValueMember = cbcOrderpercen.DisplayMember = null;
            cbcOrderpercen = cbcOneSide = cbcBuyTrade = cbcSalesTrade = null;
            _static = null;
            _BrokCode = null;
            loExtra = null;
            _CancelFlag = false;
            BrokIIIZoom = null;
            leExtraBrokCode.ItemsSource = null;
            leExtraBrokCode = null;
            if (grdExtraLevies != null)
            {
                grdExtraLevies.DataContext = null;
                grdExtraLevies.TotalSummary.Clear();
                grdExtraLevies.ItemsSource = null;
                grdExtraLevies.Columns.Clear();
                grdExtraLevies = null;
                grvwExtraLevies = null;
            }
            // Clearing this flag, which the generated InitializeComponent checks, lets
            // InitializeComponent load the XAML again.
            _contentLoaded = false;
            _CurrActionControl = null; _CurrActionControl1 = null; _CurrCRUDControl = null;
            this.LayoutRoot = null;
        }
        #endregion

        #region ICRUDInitialize Members
        public void IntializeCRUD()
        {
        }
        #endregion

        #region Zoom Event-Increased Zoom
        public void ShortCutExtraZoom()
        {
            // Handle 0, the first row, and negative handles do not raise the zoom from the
            // shortcut, unlike a double click; a subscriber must be attached, since the event is
            // invoked directly.
            if (grdExtraLevies.GetFocusedRow() != null && grvwExtraLevies.FocusedRowHandle > 0)
            {
                // Focus on the ExtraCode or date column does not open the zoom.
                if (grdExtraLevies.CurrentColumn.FieldName != "ExtraCode" && grdExtraLevies.CurrentColumn.FieldName != "Dtclientextravalidupto")
                    BrokIIIZoom(this, new System.EventArgs());
            }
        }
        #endregion

        #region RowDobble Event-Increased Zoom
        private void grvwExtraLevies_RowDoubleClick(object sender, DevExpress.Xpf.Grid.RowDoubleClickEventArgs e)
        {
            try
            {
                // Any focused row, including the first, raises the zoom here.
                if (grdExtraLevies.GetFocusedRow() != null)
                {
                    if (grdExtraLevies.CurrentColumn.FieldName != "ExtraCode" && grdExtraLevies.CurrentColumn.FieldName != "Dtclientextravalidupto")
                        BrokIIIZoom(this, new System.EventArgs());
                }

            }
            catch (Exception ex)
            {
                // Failures, such as a missing subscriber, are written to the error log with the
                // method name instead of propagating.
                LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
        }
        #endregion

        #region Added for Round Off
        private void BrokRoundOff_Checked(object sender, RoutedEventArgs e)
        {
            // The spin edit is unlocked only while a record is being inserted or updated; in other
            // states the checkbox changes nothing.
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
                    // Unchecking also clears any round-off value already entered.
                    SpnRoundOff.Text = string.Empty;
                }
            }
        }
        private void SpnRoundOff_LostFocus(object sender, DevExpress.Xpf.Editors.ValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                // Only validations raised by a change of the edit value are checked.
                if (e.UpdateSource == DevExpress.Xpf.Editors.Validation.Native.UpdateEditorSource.EditValue)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        double lnRoundOff;
                        // Values outside -1 to 1 raise an alert: 1.5 or -2 warn, 0.25 passes, and
                        // text that does not parse as a number is skipped.
                        if (double.TryParse(SpnRoundOff.Text, out lnRoundOff) && (lnRoundOff > 1.00 || lnRoundOff < -1.00))
                            MessageHelper.Show("Range -1 to 1", "Alert", SpnRoundOff);

                    }
                }


            }
        }
        public string ReturnCodeDesc(string Value)
        {
            string lcSession = string.Empty;
            // Unknown values give an empty string; for example, /PRICE gives Minus.
            switch (Value)
            {
                case "/PRICE":
                    lcSession = "Minus";
                    break;
                case "/PRICE+PREMIUM":
                    lcSession = "+";
                    break;
                case "PREMIUM":
                    lcSession = "Plus";
                    break;
            }
            return lcSession;
        }
        public string ReturnCodeSalesDesc(string Value)
        {
            string lcSession = string.Empty;
            // Expands a one-character code; chained with ReturnCodeDesc, + becomes /PRICE+PREMIUM
            // and then +, while unknown codes give an empty string.
            switch (Value)
            {
                case "/":
                    lcSession = "/PRICE";
                    break;
                case "+":
                    lcSession = "/PRICE+PREMIUM";
                    break;
                case "P":
                    lcSession = "PREMIUM";
                    break;
            }
            return lcSession;
        }
        #endregion


    }
}
