/*
 * Drives the four brokerage grids of a client record (jobbing, delivery, turnover and extra
 * levies) against the master service. AddClick picks the path from the user action: an insert or
 * update on an empty jobbing grid fills default rows per product, and an update also unlocks the
 * code and date columns and loads the code lookups, while getRecord loads the saved rows. Every
 * request builds a new client in _MasterProxy, and its completed handler reads the result from a
 * ListContainer list by position. Edits go through CellValueChanging, which offers to copy a new
 * code down the grid, and through CellValueChanged, which checks a changed valid-upto date for
 * duplicates and appends a fresh row. Double clicks and shortcuts raise the zoom events for the
 * parent to handle.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using Model;
using FenraTo;
using AppControls;
using System.ServiceModel;
using System.Linq;
using DevExpress.Xpf.Core;
using DevExpress.Utils;
using System.Reflection;
using FenraTo.MasterProxy;
using DevExpress.Xpf.Grid.LookUp;
using DevExpress.Xpf.Printing;


namespace FenraTo.ClientMaster
{
    public partial class BrokerageI : BaseControl, IBaseControl
    {
        #region Variables
        App app = (App)Application.Current;

        /// <summary>
        /// Replaced by every request; the completed handlers and Dispose act on whichever client it
        /// holds at that moment.
        /// </summary>
        MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// After a valid-upto edit these four fields hold the same list objects as the grids'
        /// ItemsSource, so rows added to them are rows added to the grids.
        /// </summary>
        List<JobbingBrokSC> lojobbrok = new List<JobbingBrokSC>();
        List<DeliveryBrokSC> lodelbrok = new List<DeliveryBrokSC>();
        List<TurnoverBrokSC> loTurnBrok = new List<TurnoverBrokSC>();
        List<ExtraLeviesChargesSC> loExtra = new List<ExtraLeviesChargesSC>();

        /// <summary>
        /// Raised by the double-click handlers and the shortcut methods only when the focused cell
        /// is not a code or valid-upto cell; they are invoked directly, so a subscriber must be
        /// attached before they fire.
        /// </summary>
        public event EventHandler BrokIZoom;
        public event EventHandler BrokIIZoom;
        public event EventHandler BrokIIIZoom;
        public event EventHandler BrokITurnZoom;
        /// <summary>
        /// Rebuilt in the master-details handler as the lookup editor of the turnover code column;
        /// _BrokCode gets the same treatment for the extra levies code column.
        /// </summary>
        LookUpEditSettings _BrokCode1 = new LookUpEditSettings();

        LookUpEditSettings _BrokCode = new LookUpEditSettings();

        List<BrokCodeMasterSC> _BrokJobbingMasterSC = null;

        /// <summary>
        /// Each of the four cancel flags belongs to one grid: once the user answers Cancel to that
        /// grid's copy-to-all prompt, the prompt is no longer shown for that grid.
        /// </summary>
        bool _CancelJobbing = false;
        string _loUserAction = string.Empty;
        bool _CancelDelivery = false;
        bool _CancelTurn = false;
        bool _CancelFlag = false;
        private DXWindow dxWindow = null;

        /// <summary>
        /// Hands back the grid's own list, not a copy, so changes to it change the grid rows; a
        /// null ItemsSource comes back as null, and a source of another type fails the cast.
        /// </summary>
        public List<JobbingBrokSC> JobbingDetailContext
        {
            get
            {
                return (List<JobbingBrokSC>)grdJobbing.ItemsSource;
            }
            set
            {
                grdJobbing.ItemsSource = value;
            }
        }
        public List<DeliveryBrokSC> DeliveryDetailContext
        {
            get
            {
                return (List<DeliveryBrokSC>)grdDelivery.ItemsSource;
            }
            set
            {
                grdDelivery.ItemsSource = value;
            }

        }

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

        public List<ExtraLeviesChargesSC> ExtraLeviesContext
        {
            get
            {
                return (List<ExtraLeviesChargesSC>)grdExtraLevies.ItemsSource;
            }
            set
            {
                grdExtraLevies.ItemsSource = value;
            }
        }
            #endregion

            /// <summary>
            /// Starting with empty lists keeps the count test in AddClick and the duplicate checks
            /// from meeting a null source on a fresh screen.
            /// </summary>
            public BrokerageI()
        {
            InitializeComponent();
            JobbingDetailContext = new List<JobbingBrokSC>();
            DeliveryDetailContext = new List<DeliveryBrokSC>();
            TurnoverDetailContext = new List<TurnoverBrokSC>();
            ExtraLeviesContext = new List<ExtraLeviesChargesSC>();

        }
        /// <summary>
        /// Entry point the parent calls with the CRUD action; only the first letter of UserAction
        /// selects the insert or update branch, while the full words Inserted and Updated gate the
        /// default-row load.
        /// </summary>
        public void AddClick(string UserAction)
        {
           
            // Default rows are requested only when the jobbing grid is empty, so an update on a
            // record whose rows are already loaded keeps them; the other three grids are not
            // checked.
            if ((grdJobbing.ItemsSource == null || ((List<JobbingBrokSC>)grdJobbing.ItemsSource).Count==0) && (UserAction == "Inserted" || UserAction == "Updated"))
             {
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getMasterDetailsCompleted += new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                // The result is handled by _MasterProxy_getMasterDetailsCompleted, which replaces
                // all four grid sources.
                _MasterProxy.getMasterDetailsAsync(39, "");
            }

            // An empty UserAction makes Substring throw an ArgumentOutOfRangeException here.
            if (UserAction.Substring(0, 1) == "I")
            {
                // The null checks matter after a failed getRecord, whose handler sets all four
                // sources to null before it reads the result.
                if (_TabContainer.TabActive == false)
                {
                    if (JobbingDetailContext == null) JobbingDetailContext = new List<JobbingBrokSC>();
                    if (DeliveryDetailContext == null) DeliveryDetailContext = new List<DeliveryBrokSC>();
                    if (TurnoverDetailContext == null) TurnoverDetailContext = new List<TurnoverBrokSC>();
                    if (ExtraLeviesContext == null) ExtraLeviesContext = new List<ExtraLeviesChargesSC>();
                }
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode unlocks the views and, by position, the code column (index 2) and
                // the valid-upto column (index 3); turnover has only its code column unlocked
                // here.
                grvwTurnover.AllowEditing = true;
                grvwExtraLevies.AllowEditing = true;
                grVwJobbing.AllowEditing = true;
                grdJobbing.Columns[2].AllowEditing = DefaultBoolean.True;
                grdExtraLevies.Columns[2].AllowEditing = DefaultBoolean.True;
                grdTurnover.Columns[2].AllowEditing = DefaultBoolean.True;
                grdDelivery.Columns[2].AllowEditing = DefaultBoolean.True;
                grdJobbing.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                grdExtraLevies.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                grdDelivery.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                // Loads the code lists into the lookup editors of the code columns; the reply is
                // handled by _MasterProxy_getBrokCodeMasterCompleted.
                _MasterProxy = ServiceFactory.CreateMasterClient();
                _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                _MasterProxy.getBrokCodeMasterAsync(1, null);
                // Handlers are added on every update call without removing earlier ones.
                grVwJobbing.CellValueChanged += grVwJobbing_CellValueChanged;
                grVwDelivery.CellValueChanged += grVwDelivery_CellValueChanged;
                grvwTurnover.CellValueChanged += grvwTurnover_CellValueChanged;
                grvwExtraLevies.CellValueChanged += grvwExtraLevies_CellValueChanged;
                grVwJobbing.CellValueChanging += grVwJobbing_CellValueChanging;
                grVwDelivery.CellValueChanging += grVwDelivery_CellValueChanging;
                grvwTurnover.CellValueChanging += grvwTurnover_CellValueChanging;
                grvwExtraLevies.CellValueChanging += grvwExtraLevies_CellValueChanging;
            }
        }
        /// <summary>
        /// Fills the four code lookup editors from one reply; the result list is read by position
        /// as jobbing codes at 0, delivery codes at 1, turnover codes at 3 and extra codes at 4,
        /// with position 2 not read.
        /// </summary>
        private void _MasterProxy_getBrokCodeMasterCompleted(object sender, getBrokCodeMasterCompletedEventArgs e)
        {
            List<ListContainer> resultList = null;
            // Unhooks the handler from the client held in _MasterProxy now, which is the one that
            // raised this event unless another request has replaced it.
            _MasterProxy.getBrokCodeMasterCompleted -= new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
            List<BrokCodeMasterSC> loJobBrok = new List<BrokCodeMasterSC>();
            List<BrokCodeMasterSC> loDelBrok = new List<BrokCodeMasterSC>();
            List<BrokTurnCodeMasterSC> loTurnBrok = new List<BrokTurnCodeMasterSC>();
            List<BrokExtraCodeMasterSC> loExtraBrok = new List<BrokExtraCodeMasterSC>();

            // Both the error check and the unpacking must succeed; otherwise the lookup editors
            // keep their previous sources.
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out resultList))
            {
                loJobBrok = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[0].ListItem);//JOBBING
                loDelBrok = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[1].ListItem);//Delivery
                leBrokCode.ItemsSource = loJobBrok;
                leBrokCode.DisplayMember = "BrokCode";
                leBrokCode.ValueMember = "BrokCode";
                leDelBrokCode.ItemsSource = loDelBrok;
                leDelBrokCode.DisplayMember = "BrokCode";
                leDelBrokCode.ValueMember = "BrokCode";
                loTurnBrok = DeCompressor.Execute<List<BrokTurnCodeMasterSC>>(resultList[3].ListItem);
                leTurnBrokCode.ItemsSource = loTurnBrok;
                // Turnover and extra levies codes use their own member names, TurnbrokCode and
                // ExtraCode, instead of BrokCode.
                leTurnBrokCode.DisplayMember = "TurnbrokCode";
                leTurnBrokCode.ValueMember = "TurnbrokCode";

                loExtraBrok = DeCompressor.Execute<List<BrokExtraCodeMasterSC>>(resultList[4].ListItem);
                leExtraBrokCode.ItemsSource = loExtraBrok;
                leExtraBrokCode.DisplayMember = "ExtraCode";
                leExtraBrokCode.ValueMember = "ExtraCode";
                
                

            }
        }
        /// <summary>
        /// Builds the default rows for a new record: one row per product in every grid, each set to
        /// the first code of that grid's code list and the default valid-upto date.
        /// </summary>
        private void _MasterProxy_getMasterDetailsCompleted(object sender, getMasterDetailsCompletedEventArgs e)
        {
            List<ListContainer> resultList = null;
            // Cleared before the result is checked, so the busy state also ends when the call
            // fails.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out resultList))
            {
                // The code lists sit at positions 6, 7, 9 and 10 of the result, and the product
                // list at position 5.
                var lojobbcode = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[6].ListItem);
                var lodelcode = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[7].ListItem);
                var loturncode = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[9].ListItem);
                var loextracode = DeCompressor.Execute<List<BrokCodeMasterSC>>(resultList[10].ListItem);

                // The code lists are checked first, because each default row takes element [0]
                // of its list. If any list is empty, only a message is shown and the grids keep
                // their current rows.
                if (lojobbcode.Count == 0)
                {
                    MessageHelper.Show("Jobbing Brokerage Details not found in the Database");
                }
                else if (lodelcode.Count == 0)
                {
                    MessageHelper.Show("Delivery Brokerage Details not found in the Database");
                }
                else if (loturncode.Count == 0)
                {
                    MessageHelper.Show("Turnover Brokerage Details not found in the Database");
                }
                else if (loextracode.Count == 0)
                {
                    MessageHelper.Show("Extra Levies Details not found in the Database");
                }
                else
                {
                    // Built as new lists and only assigned after every product is processed, so
                    // the grids never show half-filled data.
                    List<JobbingBrokSC> loJobbing = new List<JobbingBrokSC>();
                    List<DeliveryBrokSC> loDelivery = new List<DeliveryBrokSC>();
                    List<TurnoverBrokSC> loTurnover = new List<TurnoverBrokSC>();
                    List<ExtraLeviesChargesSC> loExtraLevies = new List<ExtraLeviesChargesSC>();

                    // Example: a master list of three products gives three rows in each grid,
                    // twelve rows in all, each grid's rows sharing that grid's first code.
                    var loMaster = DeCompressor.Execute<List<BrokMasterDetailSC>>(resultList[5].ListItem);

                    foreach (BrokMasterDetailSC l in loMaster)
                    {

                        loJobbing.Add(new JobbingBrokSC
                        {
                            Cexchange = l.Cexchange,
                            Cbooktype = l.Cbooktype,
                            Cbooktypecode = l.Cbooktypecode,
                            NProductcode = l.Nprodcode,
                            Cproddesc = l.Cproddesc,
                            BrokCode = lojobbcode[0].BrokCode,
                            Dtjobvalidupto = Convert.ToDateTime("31/12/2999"),
                        });

                        loDelivery.Add(new DeliveryBrokSC
                        {
                            Cexchange = l.Cexchange,
                            Cbooktype = l.Cbooktype,
                            Cbooktypecode = l.Cbooktypecode,
                            BrokCode = lodelcode[0].BrokCode,
                            NProductcode = l.Nprodcode,
                            Cproddesc = l.Cproddesc,
                            Dtdelvalidupto = Convert.ToDateTime("31/12/2999"),
                        });

                        loTurnover.Add(new TurnoverBrokSC
                        {
                            Cexchange = l.Cexchange,
                            Cbooktypecode = l.Cbooktypecode,
                            Cbooktype = l.Cbooktype,
                            NProductcode = l.Nprodcode,
                            Cproddesc = l.Cproddesc,
                            Cturnbrokcode = loturncode[0].BrokCode,
                            Dtturnvalidupto = Convert.ToDateTime("31/12/2999"),
                        });

                        loExtraLevies.Add(new ExtraLeviesChargesSC
                        {
                            Cexchange = l.Cexchange,
                            Cbooktypecode = l.Cbooktypecode,
                            Cbooktype = l.Cbooktype,
                            Nproductcode = l.Nprodcode,
                            Cproddesc = l.Cproddesc,
                            Clientextrabrokcode = loextracode[0].BrokCode,
                            Dtclientextravalidupto = Convert.ToDateTime("31/12/2999"),

                        });
                    }

                    // Replacing ItemsSource drops any rows the grids held before.
                    grdJobbing.ItemsSource = loJobbing;
                    grdDelivery.ItemsSource = loDelivery;
                    grdTurnover.ItemsSource = loTurnover;
                    grdExtraLevies.ItemsSource = loExtraLevies;

                    // Points the jobbing code editor at the code list from this reply, replacing
                    // any source the code-master handler set.
                    leBrokCode.ItemsSource = lojobbcode;
                    leBrokCode.DisplayMember = "BrokCode";
                    leBrokCode.ValueMember = "BrokCode";

                    grdJobbing.Columns[2].AllowEditing = DefaultBoolean.True; //if true- Editable
                    // NullText is the text the editor shows when the cell is empty; the same
                    // lcNewDate1 settings object then serves both the jobbing and the extra levies
                    // valid-upto columns.
                    lcNewDate1.NullText = "31/12/2999";
                    lcNewDate2.NullText = "31/12/2999";
                    grdJobbing.Columns[3].EditSettings = lcNewDate1;
                    grdJobbing.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                    // Turnover handlers are not attached here; they are attached only by the
                    // update branch of AddClick.
                    grVwJobbing.CellValueChanged += grVwJobbing_CellValueChanged;
                    grVwDelivery.CellValueChanged += grVwDelivery_CellValueChanged;
                    grVwJobbing.CellValueChanging += grVwJobbing_CellValueChanging;
                    grVwDelivery.CellValueChanging += grVwDelivery_CellValueChanging;
                    // A new settings object per call, fed from the extra code list of this reply,
                    // becomes the editor of the extra levies code column.
                    _BrokCode = new LookUpEditSettings();
                    _BrokCode.AutoComplete = true;
                    _BrokCode.PopupWidth = 300;
                    _BrokCode.DisplayMember = "BrokCode";
                    _BrokCode.ValueMember = "BrokCode";
                    _BrokCode.ItemsSource = loextracode;
                    grdExtraLevies.Columns[2].EditSettings = _BrokCode;
                    grdExtraLevies.Columns[2].AllowEditing = DefaultBoolean.True; //if true- Editable
                    lcNewDate1.NullText = "31/12/2999";
                    grdExtraLevies.Columns[3].EditSettings = lcNewDate1;
                    grdExtraLevies.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                    grvwExtraLevies.CellValueChanged += grvwExtraLevies_CellValueChanged;
                    grvwExtraLevies.CellValueChanging += grvwExtraLevies_CellValueChanging;
                    // Same pattern for the turnover code column, fed from the turnover code list.
                    _BrokCode1 = new LookUpEditSettings();
                    _BrokCode1.AutoComplete = true;
                    _BrokCode1.PopupWidth = 300;
                    _BrokCode1.DisplayMember = "BrokCode";
                    _BrokCode1.ValueMember = "BrokCode";
                    _BrokCode1.ItemsSource = loturncode;
                    grdTurnover.Columns[2].EditSettings = _BrokCode1;
                    grdTurnover.Columns[2].AllowEditing = DefaultBoolean.True; //if true- Editable
                }
            }
        }

        /// <summary>
        /// When a delivery code is edited, the user is asked whether to copy it to all rows. Yes
        /// (Result.Yes) writes the new code into the edited row and every visible row below it. Rows
        /// above the edited row are not changed.
        /// </summary>
        private void grVwDelivery_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string cellvalue = grdDelivery.CurrentColumn.FieldName.ToString();
            if (cellvalue == "BrokCode")
            {
                // Once Cancel has set _CancelDelivery, later delivery code edits change only the
                // edited cell.
                if (_CancelDelivery == false)
                {
                    var result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (result == AppControls.ErrorWindow.Result.Yes)
                    {
                        int rowHandle = e.RowHandle;
                        for (int i = rowHandle; i <= grdDelivery.VisibleRowCount - 1; i++)
                            grdDelivery.SetCellValue(i, "BrokCode", (e.Value).ToString());
                    }
                    else if (result == AppControls.ErrorWindow.Result.Cancel)
                        _CancelDelivery = true;
                }
            }
        }

        /// <summary>
        /// Same copy-down prompt as the delivery grid, on the jobbing BrokCode column, guarded by
        /// _CancelJobbing; answering No changes only the edited cell and keeps the prompt for the
        /// next edit.
        /// </summary>
        private void grVwJobbing_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {

            string cellvalue = grdJobbing.CurrentColumn.FieldName.ToString();
            if (cellvalue == "BrokCode")
            {
                if (_CancelJobbing == false)
                {
                    var result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (result == AppControls.ErrorWindow.Result.Yes)
                    {
                        // Example: an edit on row handle 2 in a grid of five visible rows writes
                        // the new code into handles 2, 3 and 4, leaving 0 and 1 as they were.
                        int rowHandle = e.RowHandle;
                        for (int i = rowHandle; i <= grdJobbing.VisibleRowCount - 1; i++)
                            grdJobbing.SetCellValue(i, "BrokCode", (e.Value).ToString());
                    }
                    else if (result == AppControls.ErrorWindow.Result.Cancel)
                        _CancelJobbing = true;
                }
            }

        }

        /// <summary>
        /// Turnover copy-down prompt; its code field is Cturnbrokcode, and _CancelTurn stops
        /// further prompts after Cancel.
        /// </summary>
        private void grvwTurnover_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string cellvalue = grdTurnover.CurrentColumn.FieldName.ToString();
            if (cellvalue == "Cturnbrokcode")
            {
                if (_CancelTurn == false)
                {
                    var result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (result == AppControls.ErrorWindow.Result.Yes)
                    {
                        int rowHandle = e.RowHandle;
                        for (int i = rowHandle; i <= grdTurnover.VisibleRowCount - 1; i++)
                            grdTurnover.SetCellValue(i, "Cturnbrokcode", (e.Value).ToString());
                    }
                    else if (result == AppControls.ErrorWindow.Result.Cancel)
                        _CancelTurn = true;
                }
            }
        }

        /// <summary>
        /// Extra levies copy-down prompt on Clientextrabrokcode, with _CancelFlag stopping further
        /// prompts after Cancel.
        /// </summary>
        private void grvwExtraLevies_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {
            string cellvalue = grdExtraLevies.CurrentColumn.FieldName.ToString();
            if (cellvalue == "Clientextrabrokcode")
            {
                if (_CancelFlag == false)
                {
                    var result = MessageHelper.Show("Mark this to All?", "Confirmation", MsgBoxBtnType.YesNoCancel);
                    if (result == AppControls.ErrorWindow.Result.Yes)
                    {
                        int rowHandle = e.RowHandle;
                        for (int i = rowHandle; i <= grdExtraLevies.VisibleRowCount - 1; i++)
                            grdExtraLevies.SetCellValue(i, "Clientextrabrokcode", (e.Value).ToString());
                    }
                    else if (result == AppControls.ErrorWindow.Result.Cancel)
                        _CancelFlag = true;
                }
            }
        }
        /// <summary>
        /// Reacts to a change of the delivery valid-upto date: it rejects a row that duplicates
        /// another, and otherwise appends a new row for the same product that carries the default
        /// date.
        /// </summary>
        private void grVwDelivery_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtdelvalidupto" && e.OldValue != e.Value)
            {
                DeliveryBrokSC loMatchExist;
                var GridDelList = this.DeliveryDetailContext;
                // lodelbrok and GridDelList are the grid's own list, so the Add below lands
                // directly in the grid's data.
                lodelbrok = GridDelList;

                // All key values are read from the focused row; the int and DateTime casts throw
                // if those cells are empty.
                var lcExchBrok = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cexchange");
                var lcJobBrok = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cbooktype");
                var lcBrokCode = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "BrokCode");
                var lcProdDesc = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cproddesc");
                var lcDelBookCd = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cbooktypecode");
                var loDelBrokTransno = (int)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "NBroktransno");
                var lnDelProdCode = (int)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "NProductcode");
                var lcGridValue = (DateTime)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Dtdelvalidupto");


                // Setting the date back to the default needs nothing further.
                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }

                DeliveryBrokSC item = grdDelivery.SelectedItem as DeliveryBrokSC;
                // A match must agree on all seven key fields and sit at a list position different
                // from its Rowid; if more than one row matches, SingleOrDefault throws an
                // InvalidOperationException.
                loMatchExist = GridDelList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcDelBookCd && i.NProductcode == lnDelProdCode && i.BrokCode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtdelvalidupto == lcGridValue && (GridDelList.IndexOf(i) != i.Rowid));
                if (loMatchExist != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    // On a duplicate the row keeps its code and its date is written back as the
                    // default, which undoes the date edit.
                    grdDelivery.SetCellValue(e.RowHandle, "BrokCode", (lcBrokCode));
                    grdDelivery.SetCellValue(e.RowHandle, "Dtdelvalidupto", ("31/12/2999"));
                    grdDelivery.RefreshRow(e.RowHandle);
                    grdDelivery.RefreshData();
                }
                else if (loMatchExist == null)
                {
                    // Looks for a row of the same exchange, book type code and product whose date
                    // still reads as the default in the first ten characters of its short-date
                    // text; if one exists, no further row is added.
                    var loMatchExist1 = GridDelList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcDelBookCd && p.NProductcode == lnDelProdCode && p.Dtdelvalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999").ToList();
                    if (loMatchExist1.Count > 0)
                    {
                        //to check delivery details already available in grid for that productcode
                        return;
                    }
                    else
                    {
                        // The edited row's transaction number is set to 0, while the row appended
                        // below takes over the number that row had before.
                        item.NBroktransno = 0;
                        grdDelivery.RefreshRow(grVwDelivery.FocusedRowHandle);
                        // The new row copies the focused row's keys and code, with the default
                        // date.
                        lodelbrok.Add(new DeliveryBrokSC
                        {
                            Cexchange = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cbooktype"),
                            BrokCode = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "BrokCode"),
                            Cbooktypecode = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cbooktypecode"),
                            Dtdelvalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = loDelBrokTransno,
                            Cproddesc = (string)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "Cproddesc"),
                            NProductcode = (int)grdDelivery.GetCellValue(grVwDelivery.FocusedRowHandle, "NProductcode"),
                        });
                        // Reassigning the same list and calling RefreshData makes the grid show
                        // the appended row.
                        DeliveryDetailContext = lodelbrok;
                        grdDelivery.RefreshData();
                        grVwDelivery.CloseEditor();
                    }
                }
            }
                              
        }

        /// <summary>
        /// Same date-change logic for the jobbing grid. Example: if a product's row has its date
        /// moved earlier and no other row matches all seven keys, and no row for that product still
        /// holds the default date, the row gets transaction number 0 and a new row for that product
        /// with the default date and the old number is appended; a second date change on the same
        /// product then stops at the default-date check, because the appended row is found.
        /// </summary>
        private void grVwJobbing_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtjobvalidupto" && e.OldValue != e.Value)
            {
                string lcNewValue = (e.Value).ToString();
                JobbingBrokSC loMatchExist;
                var GridBrokList = this.JobbingDetailContext;
                lojobbrok = GridBrokList;

                var lcExchBrok = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cexchange");
                var lcJobBrok = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cbooktype");
                var lcBrokCode = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "BrokCode");
                var lcProdDesc = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cproddesc");
                var lcJobBookCode = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cbooktypecode");
                var loJobBrokTransno = (int)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "NBroktransno");
                var lnProdCode = (int)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "NProductcode");
                var lcGridValue = (DateTime)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Dtjobvalidupto");
                
               

                if (lcGridValue ==Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }

                JobbingBrokSC item = grdJobbing.SelectedItem as JobbingBrokSC;
                // A duplicate is a row agreeing on exchange, book type, book type code, product,
                // code, description and date whose list position differs from its Rowid.
                loMatchExist = GridBrokList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcJobBookCode && i.NProductcode == lnProdCode && i.BrokCode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtjobvalidupto == lcGridValue && (GridBrokList.IndexOf(i) != i.Rowid));
                if (loMatchExist != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    grdJobbing.SetCellValue(e.RowHandle, "BrokCode", (lcBrokCode));
                    grdJobbing.SetCellValue(e.RowHandle, "Dtjobvalidupto", ("31/12/2999"));
                    grdJobbing.RefreshRow(e.RowHandle);
                    grdJobbing.RefreshData();
                }
                else if (loMatchExist == null)
                {
                    var loMatchExist1 = GridBrokList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcJobBookCode && p.NProductcode == lnProdCode && p.Dtjobvalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999").ToList();
                    if (loMatchExist1.Count > 0)
                    {
                        //to check jobbing details already available in grid for that productcode
                        return;
                    }
                    else
                    {
                        // Moves the transaction number from the edited row to the row appended
                        // next.
                        item.NBroktransno = 0;
                        grdJobbing.RefreshRow(grVwJobbing.FocusedRowHandle);
                        lojobbrok.Add(new JobbingBrokSC
                        {
                            Cexchange = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cbooktype"),
                            BrokCode = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "BrokCode"),
                            Cbooktypecode = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cbooktypecode"),                            
                            Dtjobvalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = loJobBrokTransno,
                            Cproddesc = (string)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "Cproddesc"),
                            NProductcode = (int)grdJobbing.GetCellValue(grVwJobbing.FocusedRowHandle, "NProductcode"),
                        });
                        JobbingDetailContext = lojobbrok;
                        grdJobbing.RefreshData();
                        grVwJobbing.CloseEditor();
                    }
                }
            }          
        }

        /// <summary>
        /// Same date-change logic for the turnover grid, keyed on Cturnbrokcode and
        /// Dtturnvalidupto.
        /// </summary>
        private void grvwTurnover_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtturnvalidupto" && e.OldValue != e.Value)
            {
                TurnoverBrokSC loMatchExist;
                var GridTurnList = this.TurnoverDetailContext;
                loTurnBrok = GridTurnList;

                var lcExchBrok = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange");
                var lcJobBrok = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype");
                var lcBrokCode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode");
                var lcProdDesc = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc");
                var lcTurnBookCd = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode");
                var lnTurnProdCode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode");
                var loTurnBrokTransno= (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NBroktransno");
                var lcGridValue = (DateTime)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Dtturnvalidupto");


                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }

                TurnoverBrokSC item = grdTurnover.SelectedItem as TurnoverBrokSC;
                // Duplicate test on the seven turnover keys plus the position-versus-Rowid
                // condition; more than one match throws.
                loMatchExist = GridTurnList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcTurnBookCd && i.NProductcode == lnTurnProdCode && i.Cturnbrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtturnvalidupto == lcGridValue && (GridTurnList.IndexOf(i) != i.Rowid));
                if (loMatchExist != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    grdTurnover.SetCellValue(e.RowHandle, "Cturnbrokcode", (lcBrokCode));
                    grdTurnover.SetCellValue(e.RowHandle, "Dtturnvalidupto", ("31/12/2999"));
                    grdTurnover.RefreshRow(e.RowHandle);
                    grdTurnover.RefreshData();
                }
                else if (loMatchExist == null)
                {
                    // An existing row for the product that still holds the default date stops any
                    // further row being appended.
                    var loMatchExist1 = GridTurnList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcTurnBookCd && p.NProductcode == lnTurnProdCode && p.Dtturnvalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999").ToList();
                    if (loMatchExist1.Count > 0)
                    {
                        //to check turnover details already available in grid for that productcode
                        return;
                    }
                    else
                    {
                        // The edited row loses its transaction number to the appended row.
                        item.NBroktransno = 0;
                        grdTurnover.RefreshRow(grvwTurnover.FocusedRowHandle);
                         loTurnBrok.Add(new TurnoverBrokSC
                        {
                            Cexchange = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktype"),
                            Cturnbrokcode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cturnbrokcode"),
                            Cbooktypecode = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cbooktypecode"),
                            Dtturnvalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = loTurnBrokTransno,
                            NProductcode = (int)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "NProductcode"),
                            Cproddesc = (string)grdTurnover.GetCellValue(grvwTurnover.FocusedRowHandle, "Cproddesc"),
                        });
                        TurnoverDetailContext = loTurnBrok;
                        grdTurnover.RefreshData();
                        grvwTurnover.CloseEditor();
                    }
                }
            }
        }

        /// <summary>
        /// Same date-change logic for the extra levies grid, keyed on Clientextrabrokcode and
        /// Dtclientextravalidupto; here the product field is spelled Nproductcode.
        /// </summary>
        private void grvwExtraLevies_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (e.Column.FieldName == "Dtclientextravalidupto" && e.OldValue != e.Value)
            {
                ExtraLeviesChargesSC loMatchExist;
                var GridBrokIIList = this.ExtraLeviesContext;
                loExtra= GridBrokIIList;

                var lcExchBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange");
                var lcJobBrok = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype");
                var lcBrokCode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode");
                var lcProdDesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc");
                var lcExtraBookCd = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode");
                var lnExtraProdCode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode");
                var loExtraBrokTransno = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "NBroktransno");
                var lcGridValue = (DateTime)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Dtclientextravalidupto");


                if (lcGridValue == Convert.ToDateTime("31/12/2999"))
                {
                    return;
                }

                ExtraLeviesChargesSC item = grdExtraLevies.SelectedItem as ExtraLeviesChargesSC;
                // Duplicate test on the seven extra levies keys plus the position-versus-Rowid
                // condition; more than one match throws.
                loMatchExist = GridBrokIIList.SingleOrDefault(i => i.Cexchange == lcExchBrok && i.Cbooktype == lcJobBrok && i.Cbooktypecode == lcExtraBookCd && i.Nproductcode == lnExtraProdCode && i.Clientextrabrokcode == lcBrokCode && i.Cproddesc == lcProdDesc && i.Dtclientextravalidupto == lcGridValue && (GridBrokIIList.IndexOf(i) != i.Rowid));
                if (loMatchExist != null)
                {
                    MessageHelper.Show("Record Already Exist");
                    grdExtraLevies.SetCellValue(e.RowHandle, "Clientextrabrokcode", (lcBrokCode));
                    grdExtraLevies.SetCellValue(e.RowHandle, "Dtclientextravalidupto", ("31/12/2999"));
                    grdExtraLevies.RefreshRow(e.RowHandle);
                    grdExtraLevies.RefreshData();
                }
                else if (loMatchExist == null)
                {
                    // An existing row for the product that still holds the default date stops any
                    // further row being appended.
                    var loMatchExist1 = GridBrokIIList.Where(p => p.Cexchange == lcExchBrok && p.Cbooktypecode == lcExtraBookCd && p.Nproductcode == lnExtraProdCode && p.Dtclientextravalidupto.ToShortDateString().Substring(0, 10) == "31/12/2999").ToList();
                    if (loMatchExist1.Count > 0)
                    {
                        //to check extra levies details already available in grid for that productcode
                        return;
                    }
                    else
                    {
                        // The edited row loses its transaction number to the appended row.
                        item.NBroktransno = 0;
                        grdExtraLevies.RefreshRow(grvwExtraLevies.FocusedRowHandle);
                        loExtra.Add(new ExtraLeviesChargesSC
                        {
                            Cexchange = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cexchange"),
                            Cbooktype = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktype"),
                            Clientextrabrokcode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Clientextrabrokcode"),
                            Cbooktypecode = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cbooktypecode"),
                            Nproductcode = (int)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Nproductcode"),
                            Dtclientextravalidupto = Convert.ToDateTime("31/12/2999"),
                            NBroktransno = loExtraBrokTransno,
                            Cproddesc = (string)grdExtraLevies.GetCellValue(grvwExtraLevies.FocusedRowHandle, "Cproddesc"),
                        });
                        ExtraLeviesContext = loExtra;
                        grdExtraLevies.RefreshData();
                        grvwExtraLevies.CloseEditor();
                    }
                }
            }
        }
        /// <summary>
        /// GEt the Record for the Respective RecordNo
        /// </summary>
        /// <param name="RecordNo"></param>
        public void getRecord(int RecordNo, string Clientcode)
        {
            // The busy indicator is switched on only when the tab container is not active; the
            // completed handler always switches it off.
            if (_TabContainer.TabActive == false)
                IsLoading = true;
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getBrokerageIDetailsCompleted += new EventHandler<getBrokerageIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIDetailsCompleted);
            // The reply is handled by _MasterProxy_getBrokerageIDetailsCompleted, which replaces
            // all four grid sources.
            _MasterProxy.getBrokerageIDetailsAsync(RecordNo, Clientcode);
        }
        private void _MasterProxy_getBrokerageIDetailsCompleted(object sender, getBrokerageIDetailsCompletedEventArgs e)
        {
            List<ListContainer> resultList = null;
            // All four grids are emptied first, so a failed call leaves them with null sources and
            // not the previous record's rows.
            JobbingDetailContext = null;
            DeliveryDetailContext = null;
            TurnoverDetailContext = null;
            ExtraLeviesContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out resultList))
            {
                // The saved rows sit at positions 0 to 3 of the result, in the order jobbing,
                // delivery, turnover, extra levies.
                JobbingDetailContext = DeCompressor.Execute<List<JobbingBrokSC>>(resultList[0].ListItem);
                DeliveryDetailContext = DeCompressor.Execute<List<DeliveryBrokSC>>(resultList[1].ListItem);
                TurnoverDetailContext = DeCompressor.Execute<List<TurnoverBrokSC>>(resultList[2].ListItem);

                ExtraLeviesContext = DeCompressor.Execute<List<ExtraLeviesChargesSC>>(resultList[3].ListItem);

                // In Updated state the jobbing and delivery code and date columns are unlocked and
                // the code lookups are requested, the same request AddClick makes for an update.
                if (UserAction.CrudState == "Updated")
                {
                    grdJobbing.Columns[2].AllowEditing = DefaultBoolean.True;
                    grdDelivery.Columns[2].AllowEditing = DefaultBoolean.True;
                    grdJobbing.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                    grdDelivery.Columns[3].AllowEditing = DefaultBoolean.True; //Valid Upto
                    _MasterProxy = ServiceFactory.CreateMasterClient();
                    _MasterProxy.getBrokCodeMasterCompleted += new EventHandler<getBrokCodeMasterCompletedEventArgs>(_MasterProxy_getBrokCodeMasterCompleted);
                    _MasterProxy.getBrokCodeMasterAsync(1, null);
                }
            }
        }
        /// <summary>
        /// Locks only the jobbing and delivery views and their code and valid-upto columns; the
        /// turnover and extra levies grids keep their editing state.
        /// </summary>
        public void IsReadOnly()
        {
            grVwJobbing.AllowEditing = false;
            grVwDelivery.AllowEditing = false;
            grdJobbing.Columns[2].AllowEditing = DefaultBoolean.False;
            grdDelivery.Columns[2].AllowEditing = DefaultBoolean.False;
            grdJobbing.Columns[3].AllowEditing = DefaultBoolean.False;
            grdDelivery.Columns[3].AllowEditing = DefaultBoolean.False;
        }
        /// <summary>
        /// Title of the View
        /// </summary>
        /// <returns></returns>
        public string GetTitle()
        {
            return "Jobbing and Delivery Brokerage";
        }
        /// <summary>
        /// Aborts any pending call and unhooks the handlers before the client is dropped, then
        /// clears the jobbing and delivery handlers, lists, flags and the first two zoom events.
        /// </summary>
        public void Dispose()
        {
            if (_MasterProxy != null)
            {
                // Abort ends the channel at once, so a call still in flight does not complete
                // normally.
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBrokerageIDetailsCompleted -= new EventHandler<getBrokerageIDetailsCompletedEventArgs>(_MasterProxy_getBrokerageIDetailsCompleted);
                
                _MasterProxy = null;
            }
            grVwJobbing.CellValueChanged -= grVwJobbing_CellValueChanged;
            grVwDelivery.CellValueChanged -= grVwDelivery_CellValueChanged;
            grVwJobbing.CellValueChanging -= grVwJobbing_CellValueChanging;
            grVwDelivery.CellValueChanging -= grVwDelivery_CellValueChanging;
            lojobbrok = null;
            lodelbrok = null;
            _BrokJobbingMasterSC = null;
            _CancelJobbing = false;
            _loUserAction = string.Empty;
            _CancelDelivery = false;
            dxWindow = null;
            BrokIZoom = null;
            BrokIIZoom = null;
        }
        /// <summary>
        /// Set focus to the respective control
        /// </summary>
        public Control DefaultFocusableControl { get { return null; } }
        public void IntializeCRUD()
        {
        }


        /// <summary>
        /// Keyboard counterpart of the jobbing double click; it needs a focused row whose handle is
        /// above 0, so the row with handle 0 does not raise the event from here.
        /// </summary>
        public void ShortCutBrokIZoom()
        {
            if (grdJobbing.GetFocusedRow() != null && grVwJobbing.FocusedRowHandle > 0)
            {
                // A cell in the code or date column is left to its editor and raises no zoom.
                if (grdJobbing.CurrentColumn.FieldName != "BrokCode" && grdJobbing.CurrentColumn.FieldName != "Dtjobvalidupto")
                    this.BrokIZoom(this, new EventArgs());
            }
        }
        /// <summary>
        /// Keyboard counterpart of the delivery double click, with the same handle and column
        /// rules.
        /// </summary>
        public void ShortCutBrokIIZoom()
        {
            if (grdDelivery.GetFocusedRow() != null && grVwDelivery.FocusedRowHandle > 0)
            {
                if (grdDelivery.CurrentColumn.FieldName != "BrokCode" && grdDelivery.CurrentColumn.FieldName != "Dtdelvalidupto")
                    this.BrokIIZoom(this, new EventArgs());
            }
        }
        /// <summary>
        /// Raises BrokIZoom for the focused jobbing row unless the code or date cell is current;
        /// any exception is written to the error log and not rethrown.
        /// </summary>
        public void grVwJobbing_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdJobbing.GetFocusedRow() != null)
                {
                    if (grdJobbing.CurrentColumn.FieldName != "BrokCode" && grdJobbing.CurrentColumn.FieldName != "Dtjobvalidupto")
                        this.BrokIZoom(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Drops the reference to the closed window.
        /// </summary>
        private void dxWindow_Closed(object sender, EventArgs e)
        {
            dxWindow = null;
        }

        /// <summary>
        /// Raises BrokIIZoom for the focused delivery row unless the code or date cell is current;
        /// exceptions are logged.
        /// </summary>
        private void grVwDelivery_RowDoubleClick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdDelivery.GetFocusedRow() != null)
                {
                    if (grdDelivery.CurrentColumn.FieldName != "BrokCode" && grdDelivery.CurrentColumn.FieldName != "Dtdelvalidupto")
                        this.BrokIIZoom(this, new EventArgs());
                }
            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }
        /// <summary>
        /// Raises BrokIIIZoom unless the current extra levies column is the one named ExtraCode or
        /// the date column; exceptions are logged.
        /// </summary>
        private void grvwExtraLevies_RowDoubleclick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdExtraLevies.GetFocusedRow() != null)
                {
                    if (grdExtraLevies.CurrentColumn.FieldName != "ExtraCode" && grdExtraLevies.CurrentColumn.FieldName != "Dtclientextravalidupto")
                        this.BrokIIIZoom(this, new EventArgs());
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

        /// <summary>
        /// Raises BrokITurnZoom unless the turnover code or date cell is current; exceptions are
        /// logged.
        /// </summary>
        private void grvwTurnover_RowDoubleclick(object sender, RowDoubleClickEventArgs e)
        {
            try
            {
                if (grdTurnover.GetFocusedRow() != null)
                {
                    if (grdTurnover.CurrentColumn.FieldName != "Cturnbrokcode" && grdTurnover.CurrentColumn.FieldName != "Dtturnvalidupto")
                        this.BrokITurnZoom(this, new EventArgs());
                }

            }
            catch (Exception ex)
            {
                FenraTo.LDErrorWriter.LDErrorWriter.WriteToErrorLog(ex.Message, ex.StackTrace, MethodBase.GetCurrentMethod().Name);
            }
        }

    }
}
