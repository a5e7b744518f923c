/*
 * Edits a client's bank accounts and DP accounts in two DevExpress grids, with a form of further
 * bank and DP details bound to LayoutRoot. FillMaster asks the master service for lookup lists;
 * its completion handler builds the column editors by column position and, in insert or update
 * mode, seeds each empty grid with a blank row through CreateRow and CreateRowDP. getRecord loads
 * saved rows into the same lists (loclientdp, loclientdp1) that back the grids, and AddClick
 * switches the control into insert or update mode and requests beneficiary and demat data. Cell,
 * column and row events then lock or unlock columns, clear a second default row, swap transaction
 * numbers onto the new default, and fill DP fields from the beneficiary list lo. Deleting a DP row
 * takes two steps: the menu handler sets delflag and sends a demat check, and that check's reply
 * deletes or marks the row.
 */
#region Using

using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using DevExpress.Utils;
using DevExpress.Xpf.Bars;
using DevExpress.Xpf.Editors;
using DevExpress.Xpf.Editors.Settings;
using DevExpress.Xpf.Grid;
using DevExpress.Xpf.Grid.LookUp;
using Model;
using Xceed.Wpf.Toolkit;
using AppControls;
using FenraTo.ClientMaster.Helper;

#endregion Using

namespace FenraTo.ClientMasterInst
{
    public partial class BankDetails : BaseControl, IBaseControl
    {

        #region Variable Decleration
        App app = (App)Application.Current;
        /// <summary>
        /// Replaced by a fresh client in FillMaster and getRecord. AddClick, the DP cell handlers
        /// and deleteRowItemdp_ItemClick all call through whichever client is current, so one of
        /// those two methods must run first. Dispose aborts it and detaches its handlers.
        /// </summary>
        FenraTo.MasterProxy.MasterServiceClient _MasterProxy = null;
        /// <summary>
        /// Working list behind the bank grid. CreateRow and the bank Enter-key handler append rows
        /// to it and bind it as ItemsSource, and the load handler replaces it with saved rows, so
        /// after those calls it is the instance BankDetailContext returns.
        /// </summary>
        public List<BankDetailsSC> loclientdp = new List<BankDetailsSC>();
        /// <summary>
        /// DP counterpart of loclientdp. CreateRowDP appends to it and binds it, and the load
        /// handler replaces it with saved DP rows.
        /// </summary>
        public List<DPDetailsSC> loclientdp1 = new List<DPDetailsSC>();
        /// <summary>
        /// Exchange rows from position 2 of the master reply. CreateRowDP takes the first entry's
        /// Exchcode as a new DP row's exchange, or an empty string while this is still null.
        /// </summary>
        List<Model.ExchMasterDetailSC> _DefaultExch;
        /// <summary>
        /// Client data passed to the constructor. When the bank grid is empty after the master
        /// load, a null value turns on the auto-filter row before the blank row is added, while a
        /// non-null one restarts loclientdp first. Dispose clears it.
        /// </summary>
        ClientInformationSC ClientDataContext = null;
        /// <summary>
        /// Supplies the Flag, AccountType and DefaultMode item lists used by the grid combos, plus
        /// the PopupOpened behaviour. AddClick recreates it if it is null.
        /// </summary>
        StaticCollection _static = new StaticCollection();
        /// <summary>
        /// Reused for several combo editor settings in the master load handler. Each assignment
        /// builds a new instance, so earlier columns keep their own settings. The last one built
        /// holds the product list, and CreateRow, CreateRowDP and the bank Enter handler read its
        /// ItemsSource back as List&lt;ProductMasterDetailSC&gt; to pick a product name for new
        /// rows.
        /// </summary>
        ComboBoxEditSettings lcdpidcond = new ComboBoxEditSettings();
        /// <summary>
        /// Bank master rows from the master reply. AddClick refetches the masters while this list
        /// is empty, and cBankname_Validate looks up a bank code by name here.
        /// </summary>
        List<BankMasterDetailSC> _lcBankCode = new List<BankMasterDetailSC>();
        /// <summary>
        /// Result list of the last getBenMasterDetails reply. It is null until a reply arrives, and
        /// every DP handler that matches Cdpid and Cdpcode against it skips that step while it is
        /// null.
        /// </summary>
        List<getBenMasterDetailSC> lo = null;
        /// <summary>
        /// Product master rows from position 3 of the master reply. The two product-cell validators
        /// map a product name to its code through this list.
        /// </summary>
        List<Model.ProductMasterDetailSC> _getProductDetails = new List<ProductMasterDetailSC>();
        /// <summary>
        /// Demat rows from the last DematMasterCheck reply. The DP handlers search it for the
        /// client's entry with the focused row's code and id. The result decides whether the Cdpid
        /// and Cdpcode columns stay editable with plain editors or are locked with a lookup and a
        /// numeric mask.
        /// </summary>
        List<Model.getdematdetails> _loDematDetails;
        /// <summary>
        /// Scratch holder for the focused DP row's code and id text. It is rebuilt before each
        /// demat lookup or check request and read inside the Find predicates.
        /// </summary>
        DPDetailsSC _objDpFilterCriteria = null;
        public string _lcgetdpid = string.Empty;
        /// <summary>
        /// Smallest Ntrannumber among the loaded bank rows, set in the load handler. When a bank
        /// row becomes the default, it swaps numbers with the row that holds this number. Example:
        /// saved rows numbered 12, 15 and 20 give 12.
        /// </summary>
        public int lndefaultbroktran = 0;
        /// <summary>
        /// DP counterpart of lndefaultbroktran: the smallest Ndptransno among the loaded DP rows,
        /// used by the same swap in grVWDpDetail_CellValueChanged.
        /// </summary>
        public long lndefaultdpbroktran = 0;
        bool flagtrue = false;
        /// <summary>
        /// Pending DP delete marker. deleteRowItemdp_ItemClick sets it before requesting a demat
        /// check, and _MasterProxy_DematMasterCheckCompleted performs or refuses the delete only
        /// while it is true, then clears it. Replies to AddClick's checks arrive with it false and
        /// only reset the column editors.
        /// </summary>
        bool delflag = false;
        #endregion Variable Decleration


        #region Constructor
        /// <summary>
        /// Binds fresh empty lists to both grids and a new other-details object to LayoutRoot, so
        /// the context getters don't start out null. It also stores the client data and hides row
        /// cell menus and column choosers. Row menus are turned back on in update mode or once the
        /// masters load.
        /// </summary>
        public BankDetails(ClientInformationSC ClientinformationDataContext)
        {
            InitializeComponent();
            BankDetailContext = new List<BankDetailsSC>();
            DpDetailContext = new List<DPDetailsSC>();
            BankDpDetailContext = new BankandDpOtherDetailsSC();
            ClientDataContext = ClientinformationDataContext;
            this.grVWBankDetail.IsRowCellMenuEnabled = false;
            this.grVWDpDetail.IsRowCellMenuEnabled = false;
            this.grVWBankDetail.HideColumnChooser();
            this.grVWDpDetail.HideColumnChooser();
        }
        #endregion Constructor


        #region Client DataContexts
        /// <summary>
        /// Reads and writes the bank grid's ItemsSource directly, with no separate field, so
        /// assigning here rebinds the grid. The getter returns null while the source is null, and
        /// the cast fails if another collection type is bound.
        /// </summary>
        public List<BankDetailsSC> BankDetailContext
        {
            get { return (List<BankDetailsSC>)gridConBankDetails.ItemsSource; }
            set { gridConBankDetails.ItemsSource = value; }
        }

        /// <summary>
        /// Same pattern for the DP grid: the value lives only in gridConDpDetails.ItemsSource.
        /// </summary>
        public List<DPDetailsSC> DpDetailContext
        {
            get { return (List<DPDetailsSC>)gridConDpDetails.ItemsSource; }
            set { gridConDpDetails.ItemsSource = value; }
        }

        /// <summary>
        /// Backed by LayoutRoot.DataContext, so assigning a new object rebinds every control bound
        /// inside LayoutRoot. The load handler sets it to null before filling it.
        /// </summary>
        public BankandDpOtherDetailsSC BankDpDetailContext
        {
            get { return (BankandDpOtherDetailsSC)LayoutRoot.DataContext; }
            set { LayoutRoot.DataContext = value; }
        }
        #endregion Client DataContexts


        #region Event And Method For Filling Bank and Dp Master Combo
        /// <summary>
        /// Opens a new master client, subscribes the completion handler and starts the asynchronous
        /// request for the lookup lists. Nothing is filled until
        /// _MasterProxy_getMasterDetailsCompleted runs.
        /// </summary>
        private void FillMaster()
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            _MasterProxy.getMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
            _MasterProxy.getMasterDetailsAsync(35, "");
        }

        #endregion Event And Method For Filling Bank and Dp Master Combo


        #region Event And Method For Add Cick
        /// <summary>
        /// Prepares the control for a user action whose first letter selects the mode: "I" for
        /// insert, "U" for update. Any other first letter only attaches the grid handlers. The
        /// masters are fetched only for the exact strings "Inserted" or "Updated". An empty string
        /// makes Substring throw, and both branches call through _MasterProxy, so FillMaster or
        /// getRecord must have created it.
        /// </summary>
        public void AddClick(string UserAction)
        {
            // The CDpName column is hidden in every mode and also left out of the column chooser.
            gridConDpDetails.Columns["CDpName"].Visible = false;
            gridConDpDetails.Columns["CDpName"].ShowInColumnChooser = false;
            if (_static == null)
                _static = new StaticCollection();
            // Refetches the masters when the bank lookup has no items or the bank list is empty.
            // For example, "Inserted" with an empty _lcBankCode calls FillMaster, while "I" alone
            // does not.
            if ((leBankName.ItemsSource == null || _lcBankCode.Count == 0) && (UserAction == ("Inserted") || UserAction == ("Updated")))
                FillMaster();
            if (UserAction.Substring(0, 1) == "I")
            {
                if (BankDpDetailContext != null)
                    BankDpDetailContext.IsReadOnly = false;
                // Missing contexts are replaced by empty ones only when the tab is not active. The
                // working lists restart empty along with them, so CreateRow later starts a new
                // list.
                if (!_TabContainer.TabActive)
                {
                    if (BankDetailContext == null)
                    {
                        BankDetailContext = new List<BankDetailsSC>();
                        loclientdp = null;
                        loclientdp = new List<BankDetailsSC>();
                    }

                    if (DpDetailContext == null)
                    {
                        DpDetailContext = new List<DPDetailsSC>();
                        loclientdp1 = null;
                        loclientdp1 = new List<DPDetailsSC>();
                    }

                    if (BankDpDetailContext == null)
                    { BankDpDetailContext = new BankandDpOtherDetailsSC(); }
                    BankDpDetailContext.IsReadOnly = false;
                }
                // Requests the demat list with no client and no filter. The reply sets
                // _loDematDetails and the Cdpid/Cdpcode editors, and because delflag is false it
                // deletes nothing.
                _MasterProxy.DematMasterCheckCompleted += new EventHandler<FenraTo.MasterProxy.DematMasterCheckCompletedEventArgs>(_MasterProxy_DematMasterCheckCompleted);
                _MasterProxy.DematMasterCheckAsync(string.Empty, null, null);
            }
            else if (UserAction.Substring(0, 1) == "U")
            {
                // Update mode turns the row menus on, then locks the existing columns so that the
                // per-cell handlers can reopen only the allowed ones.
                grVWBankDetail.IsRowCellMenuEnabled = true;
                grVWDpDetail.IsRowCellMenuEnabled = true;
                BankDpDetailContext.IsReadOnly = false;
                // The loop stops before the last column, so the last bank column keeps its editing
                // setting.
                for (int x = 0; x < gridConBankDetails.Columns.Count - 1; x++)
                    gridConBankDetails.Columns[x].AllowEditing = DefaultBoolean.False;
                // DP columns are locked the same way, except index 4 and the last column.
                for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                {
                    if (i == 4)
                        continue;
                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                }
                if (BankDpDetailContext != null)
                    BankDpDetailContext.IsReadOnly = false;
                string InstCode = string.Empty;
                // Fetches the beneficiary list with an empty code. The reply fills lo, which the
                // DP handlers match rows against.
                _MasterProxy.getBenMasterDetailsAsync(InstCode, null);
                _MasterProxy.getBenMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getBenMasterDetailsCompletedEventArgs>(_MasterProxy_getBenMasterDetailsCompleted);
                _MasterProxy.DematMasterCheckAsync(string.Empty, null, null);
                _MasterProxy.DematMasterCheckCompleted += new EventHandler<FenraTo.MasterProxy.DematMasterCheckCompletedEventArgs>(_MasterProxy_DematMasterCheckCompleted);
            }
            // The grid navigation handlers are attached at the end of every AddClick call,
            // whatever the mode.
            gridConBankDetails.CurrentItemChanged += new CurrentItemChangedEventHandler(gridConBankDetails_CurrentItemChanged);
            gridConBankDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConBankDetails_CurrentColumnChanged);
            gridConDpDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConDpDetails_CurrentColumnChanged);
            gridConDpDetails.CurrentItemChanged += new CurrentItemChangedEventHandler(gridConDpDetails_CurrentItemChanged);
        }

        private void grVWDpDetail_GotFocus(object sender, RoutedEventArgs e)
        {

        }

        /// <summary>
        /// In insert mode, with the Cdefault column current, counts the bank rows marked default.
        /// With more than one, it warns and clears Cdefault on the row above the focused one.
        /// Example: focus on handle 2 with rows 1 and 2 marked clears row 1.
        /// </summary>
        void gridConBankDetails_SelectedItemChanged(object sender, SelectedItemChangedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    Int32 lnCDefault = Convert.ToInt32(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, gridConBankDetails.Columns["Cdefault"]));
                    IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                    if (gridConBankDetails.ItemsSource != null && UserAction.CrudState == "Inserted")
                    {
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                        {
                            IEnumerable<BankDetailsSC> cobj = view.Where(j => j.Cdefault == true);
                            List<BankDetailsSC> Bank = new List<BankDetailsSC>();
                            gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                            Bank.AddRange(cobj.ToList<BankDetailsSC>());
                            if (Bank.Count > 1)
                            {
                                MessageHelper.Show("Default record already selected", "Error Message", gridConBankDetails);
                                gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle - 1, "Cdefault", false);
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs when the focused bank row changes in insert or update mode. This handler leaves
        /// Cdefault editable only on a row flagged for deletion. Otherwise it locks Cdefault and,
        /// if more than one row is default, clears the row above the focused one and returns.
        /// Cdelbankflag is editable only on the default row, so each flag gates the other.
        /// </summary>
        void gridConBankDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    // In C#, | binds tighter than &&, so this reads ItemsSource != null &&
                    // (Inserted or Updated).
                    if (gridConBankDetails.ItemsSource != null && UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
                    {
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                        {
                            Boolean CDelFlag = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                            if (CDelFlag)
                            { gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.True; }
                            else
                            {
                                gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.False;
                                IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                IEnumerable<BankDetailsSC> cobj = view.Where(j => j.Cdefault == true);
                                List<BankDetailsSC> Bank = new List<BankDetailsSC>();
                                gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                                Bank.AddRange(cobj.ToList<BankDetailsSC>());
                                if (Bank.Count > 1)
                                {
                                    gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle - 1, "Cdefault", false);
                                    return;
                                }
                            }
                        }
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                        {
                            Boolean Cdefault = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));
                            if (Cdefault)
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.True;
                            else
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.False;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Same gating as gridConBankDetails_CurrentItemChanged, applied on column moves. The
        /// difference is that a second default is cleared on the focused row itself rather than on
        /// the row above.
        /// </summary>
        void gridConBankDetails_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (gridConBankDetails.ItemsSource != null && UserAction.CrudState == "Inserted" | UserAction.CrudState == "Updated")
                    {
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                        {
                            Boolean CDelFlag = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                            if (CDelFlag)
                            { gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.True; }
                            else
                            {
                                gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.False;
                                IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                IEnumerable<BankDetailsSC> cobj = view.Where(j => j.Cdefault == true);
                                List<BankDetailsSC> Bank = new List<BankDetailsSC>();
                                gridConBankDetails.Columns["Cdelbankflag"].AllowFocus = true;
                                Bank.AddRange(cobj.ToList<BankDetailsSC>());
                                if (Bank.Count > 1)
                                {
                                    gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                }
                            }
                        }
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                        {
                            Boolean Cdefault = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));
                            if (Cdefault)
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.True;
                            else
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.False;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Event Call when combo contant are loaded 
        /// </summary>
        void _MasterProxy_getMasterDetailsCompleted(object sender, FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs e)
        {
            // Positions in the reply list are fixed: 0 banks, 1 DP masters, 2 exchanges, 3
            // products, and 31 and 32 the two client DP id lists. A shorter reply throws on
            // indexing. Bank columns 1, 3, 6, 9, 10 and 11 and DP columns 1 and 3 to 9 receive
            // editors by index here, so reordering the grid columns needs matching changes.
            List<ListContainer> obj = null;
            // Loading ends before the error check, so a failed reply still clears the busy state.
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out obj))
            {
                // View editing is enabled while every column except the last is locked. The
                // per-cell handlers later unlock single columns.
                grVWBankDetail.AllowEditing = true;
                grVWDpDetail.AllowEditing = true;
                for (int x = 0; x < gridConBankDetails.Columns.Count - 1; x++)
                    gridConBankDetails.Columns[x].AllowEditing = DefaultBoolean.False;
                for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                // The bank lookup shows and stores the bank name itself, sorted by name.
                // cBankname_Validate then maps the chosen name to BankCode.
                _lcBankCode = DeCompressor.Execute<List<BankMasterDetailSC>>(obj[0].ListItem);
                leBankName.ItemsSource = _lcBankCode.OrderBy(i => i.BankName);
                leBankName.DisplayMember = "BankName";
                leBankName.ValueMember = "BankName";
                gridConBankDetails.Columns[1].EditSettings = leBankName;

                // One Y/N flag combo instance is shared by bank columns 6 and 11. Account types go
                // to column 3 and default modes to column 10, each with its own instance.
                lcdpidcond = new ComboBoxEditSettings();
                lcdpidcond.DisplayMember = "DisplayMember";
                lcdpidcond.ValueMember = "CValueMember";
                lcdpidcond.ItemsSource = _static.Flag;
                lcdpidcond.AutoComplete = true;
                lcdpidcond.ImmediatePopup = true;
                gridConBankDetails.Columns[6].EditSettings = lcdpidcond;
                gridConBankDetails.Columns[11].EditSettings = lcdpidcond;

                lcdpidcond = new ComboBoxEditSettings();
                lcdpidcond.DisplayMember = "DisplayMember";
                lcdpidcond.ValueMember = "CValueMember";
                lcdpidcond.ItemsSource = _static.AccountType;
                lcdpidcond.AutoComplete = true;
                lcdpidcond.ImmediatePopup = true;
                gridConBankDetails.Columns[3].EditSettings = lcdpidcond;

                lcdpidcond = new ComboBoxEditSettings();
                lcdpidcond.DisplayMember = "DisplayMember";
                lcdpidcond.ValueMember = "CValueMember";
                lcdpidcond.ItemsSource = _static.DefaultMode;
                lcdpidcond.ImmediatePopup = true;
                lcdpidcond.AutoComplete = true;

                gridConBankDetails.Columns[10].EditSettings = lcdpidcond;

                // The DP master lookup is sorted by DpName but displays and stores DpCode. The
                // same _DpCode settings are later put on Cdpid whenever the demat lookup finds no
                // entry.
                var _cDpCode = DeCompressor.Execute<List<DPMasterDetailSC>>(obj[1].ListItem);
                _DpCode.ItemsSource = _cDpCode.OrderBy(i => i.DpName);

                _DpCode.DisplayMember = "DpCode";
                _DpCode.ValueMember = "DpCode";
                gridConDpDetails.Columns[1].EditSettings = _DpCode;

                ComboBoxEditSettings ls = new ComboBoxEditSettings();
                ls.AutoComplete = true;
                ls.PopupWidth = 300;
                // The exchange payload is deserialized twice, once for the editor and once for
                // _DefaultExch, which gives two separate lists.
                ls.ItemsSource = DeCompressor.Execute<List<Model.ExchMasterDetailSC>>(obj[2].ListItem);
                _DefaultExch = DeCompressor.Execute<List<Model.ExchMasterDetailSC>>(obj[2].ListItem);
                ls.AutoComplete = true;
                ls.ImmediatePopup = true;
                ls.DisplayMember = "Exchcode";
                ls.ValueMember = "Exchcode";
                gridConDpDetails.Columns[3].EditSettings = ls;

                lcdpidcond = new ComboBoxEditSettings();
                lcdpidcond.DisplayMember = "DisplayMember";
                lcdpidcond.ValueMember = "CValueMember";
                lcdpidcond.ItemsSource = _static.Flag;
                lcdpidcond.AutoComplete = true;
                lcdpidcond.ImmediatePopup = true;
                // DP columns 4, 5, 6, 8 and 9 share one Y/N combo. Column 7 is skipped because it
                // gets the product combo.
                for (int i = 4; i < 10; i++)
                {
                    if (i == 7)
                        continue;
                    gridConDpDetails.Columns[i].EditSettings = lcdpidcond;
                }

                // The product settings are built here but attached only after the DP id lookups,
                // to bank column 9 and DP column 7. They stay in lcdpidcond, where CreateRow reads
                // the product list.
                _getProductDetails = DeCompressor.Execute<List<ProductMasterDetailSC>>(obj[3].ListItem);
                lcdpidcond = new ComboBoxEditSettings();
                lcdpidcond.ItemsSource = _getProductDetails;
                lcdpidcond.DisplayMember = "Productname";
                lcdpidcond.ValueMember = "Productname";
                lcdpidcond.AutoComplete = true;
                lcdpidcond.ImmediatePopup = true;

                List<NSDLMasterDetailSC> _cCOPco = DeCompressor.Execute<List<NSDLMasterDetailSC>>(obj[31].ListItem);
                if (_cCOPco != null && _cCOPco.Count > 0)
                {
                    // Ids containing "IN", plus a single-space entry, go to this lookup. The next
                    // lookup keeps only ids without "IN", plus the same kind of single-space
                    // entry.
                    leNsClientdpid.ItemsSource = _cCOPco.Where(x => x.Nsdpid.Contains("IN") | x.Nsdpid == " ").OrderBy(i => i.Nsdpid).ToList();
                    leNsClientdpid.DisplayMember = "Nsdpid";
                    leNsClientdpid.ValueMember = "Nsdpid";
                    leNsClientdpid.AutoComplete = true;
                }
                List<CDSLMasterDetailSC> _cCOPco1 = DeCompressor.Execute<List<CDSLMasterDetailSC>>(obj[32].ListItem);
                if (_cCOPco1 != null && _cCOPco1.Count > 0)
                {
                    leCsClientdpid.ItemsSource = _cCOPco1.Where(x => !x.Csdpid.Contains("IN") | x.Csdpid == " ").OrderBy(i => i.Csdpid).ToList();
                    leCsClientdpid.DisplayMember = "Csdpid";
                    leCsClientdpid.ValueMember = "Csdpid";
                    leCsClientdpid.AutoComplete = true;
                    leCsClientdpid.ImmediatePopup = true;
                }

                gridConBankDetails.Columns[9].EditSettings = lcdpidcond;
                gridConDpDetails.Columns[7].EditSettings = lcdpidcond;

                // The value-change handlers are attached on each master reply.
                grVWDpDetail.CellValueChanging += new CellValueChangedEventHandler(grVWDpDetail_CellValueChanging);
                grVWDpDetail.CellValueChanged += new CellValueChangedEventHandler(grVWDpDetail_CellValueChanged);
                gridConDpDetails.CurrentColumnChanged += new CurrentColumnChangedEventHandler(gridConDpDetails_CurrentColumnChanged);
                // In insert or update mode, loading the masters also enables the row menus and
                // seeds each empty grid with a blank row.
                if (UserAction.CrudState != null)
                {
                    if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                    {
                        grVWBankDetail.IsRowCellMenuEnabled = true;
                        grVWDpDetail.IsRowCellMenuEnabled = true;

                        if (gridConBankDetails.VisibleRowCount == 0)
                        {
                            if (ClientDataContext == null)
                            {
                                grVWBankDetail.ShowAutoFilterRow = true;
                                CreateRow();
                                // Row 0 receives the client's full name as Crtgsname, or an empty
                                // string when the name is null.
                                gridConBankDetails.SetCellValue(0, "Crtgsname", Clientcode.ClientFullName == null ? string.Empty : Clientcode.ClientFullName.ToString());
                            }
                            else
                            {
                                loclientdp = new List<BankDetailsSC>();
                                CreateRow();
                                gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
                                gridConBankDetails.View.CloseEditor();
                                gridConBankDetails.SetCellValue(0, "Crtgsname", Clientcode.ClientFullName == null ? string.Empty : Clientcode.ClientFullName.ToString());
                            }
                        }

                        // The DP grid gets a blank row from a restarted loclientdp1 when it has no
                        // visible rows.
                        if (gridConDpDetails.VisibleRowCount == 0)
                        {
                            loclientdp1 = new List<DPDetailsSC>();
                            CreateRowDP();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checks the focused bank row when an editor closes in insert or update mode. Because
        /// &amp;&amp; binds tighter than ||, the bank-name warning fires whenever the name is
        /// blank, whichever column was edited. The account warning likewise fires whenever the
        /// account is blank. A null bank name skips both checks. The event is marked handled in
        /// both modes.
        /// </summary>
        private void grVWBankDetail_HiddenEditor(object sender, EditorEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    object _cBankname = gridConBankDetails.GetFocusedRowCellValue("BankName");
                    if (_cBankname != null)
                    {
                        if (e.Column.FieldName == "BankName" && e.Value == null || string.IsNullOrWhiteSpace(_cBankname.ToString()))
                            AppControls.MessageHelper.Show("Bank Name can not be left Empty", "Message Box", true, gridConBankDetails, gridConBankDetails.Columns[e.Column.FieldName]);
                        if (_cBankname != null)
                        {
                            object _cBankacno = gridConBankDetails.GetFocusedRowCellValue("Cbankactno");
                            if (_cBankacno == null && e.Column.FieldName == "Cbankactno" || string.IsNullOrWhiteSpace(Convert.ToString(_cBankacno)))
                                AppControls.MessageHelper.Show("Bank Account No can not be left Empty", "Message Box", true, gridConBankDetails, gridConBankDetails.Columns["Cbankactno"]);
                        }
                    }
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Re-evaluates the focused DP row when the current column changes in insert or update
        /// mode. It runs, in order: the beneficiary match, the DP code prompt, the default and
        /// delete flags, the restriction flag and the demat editors. Cdpcode and Cbenaccount must
        /// hold values, since ToString is called on them directly.
        /// </summary>
        private void gridConDpDetails_CurrentColumnChanged(object sender, CurrentColumnChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted" || UserAction.CrudState.ToString() == "Updated"))
                {
                    if (gridConDpDetails.ItemsSource != null)
                    {
                        // With lo loaded, a row whose Cdpid and Cdpcode both match a beneficiary
                        // entry gets Cbenaccount "Y", takes its product name and code from the
                        // first match, and has columns 5 to 9 unlocked. Without a match those
                        // columns are locked and Cbenaccount becomes "N".
                        if (lo != null)
                        {
                            var _SelDpid = gridConDpDetails.GetFocusedRowCellValue("Cdpid");
                            var _SelDCode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode");
                            List<getBenMasterDetailSC> Loclist = lo.Where(i => i.Cbendpid == _SelDpid.ToString() & i.Cbendpcode == _SelDCode.ToString()).ToList();
                            if (Loclist != null && Loclist.Count > 0)
                            {
                                gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "Y");
                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productname = Loclist.FirstOrDefault().ProductDesc;
                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = Convert.ToInt16(Loclist.FirstOrDefault().NProductCode); ;
                                for (int i = 5; i <= 9; i++)
                                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.True;
                            }
                            else
                            {
                                for (int i = 5; i <= 9; i++)
                                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                                gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "N");
                            }
                        }

                        String _cDpcode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode").ToString();
                        // Entering Cdpid with a blank DP code shows a prompt and focuses the
                        // Cdpcode column. The column move itself is not undone.
                        if (gridConDpDetails.CurrentColumn.FieldName == "Cdpid" && string.IsNullOrWhiteSpace(_cDpcode))
                        {
                            AppControls.MessageHelper.Show("Please Enter Dp Code", "Message Box", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);

                        }

                        // Ndefault can be edited only on a row flagged for deletion. Otherwise it
                        // is locked, and when more than one row is default the focused row's flag
                        // is cleared.
                        if (gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                        {
                            Boolean CDelFlag = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag"));

                            if (CDelFlag)
                            { gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True; }
                            else
                            {
                                gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;
                                Int32 lnCDefault = Convert.ToInt32(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Ndefault"]));
                                IEnumerable<DPDetailsSC> view = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                                IEnumerable<DPDetailsSC> cobj = view.Where(j => j.Ndefault == true);
                                List<DPDetailsSC> DP = new List<DPDetailsSC>();
                                DP.AddRange(cobj.ToList<DPDetailsSC>());
                                if (DP.Count > 1)
                                {
                                    gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault", false);
                                }
                            }
                        }
                        // Cdeldpflag is editable only on the default row.
                        if (gridConDpDetails.CurrentColumn.FieldName == "Cdeldpflag")
                        {
                            Boolean Ndefault = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                            if (Ndefault)
                                gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.True;
                            else
                                gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.False;
                        }

                        // A default row or a beneficiary row gets Crestrict forced to "N" and left
                        // editable. The else branch is reached only when Ndefault is false, which
                        // makes its condition true, so every other row has Crestrict locked.
                        if (gridConDpDetails.CurrentColumn.FieldName == "Crestrict" | gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                        {
                            Boolean Cmarginben = Convert.ToBoolean(gridConDpDetails.GetFocusedRowCellValue("Ndefault"));
                            string Cbenfic = gridConDpDetails.GetFocusedRowCellValue("Cbenaccount").ToString();

                            if (Cmarginben | Cbenfic == "Y")
                            {
                                gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Crestrict", "N");
                                gridConDpDetails.Columns["Crestrict"].AllowEditing = DefaultBoolean.True;
                            }
                            else if (!Cmarginben | Cbenfic == "N")
                            {
                                gridConDpDetails.Columns["Crestrict"].AllowEditing = DefaultBoolean.False;
                            }

                        }
                        // Crestrict "Y" unlocks Ndefault and "N" locks it. Other values change
                        // nothing.
                        if (gridConDpDetails.CurrentColumn.FieldName == "Crestrict")
                        {

                            string Creduce = gridConDpDetails.GetFocusedRowCellValue("Crestrict").ToString();
                            if (Creduce == "Y")
                                gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True;
                            else if (Creduce == "N")
                                gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;
                        }


                        // Verify Dp Code and Dp Id Exists In Demat
                        if (gridConDpDetails.CurrentColumn.FieldName == "Cdpid" | gridConDpDetails.CurrentColumn.FieldName == "Cdpcode")
                        {
                            // Looks for a demat entry for this client whose code and id equal the
                            // row's displayed text. If one is found, both columns are editable
                            // with default editors. If not, both are locked, with Cdpid showing
                            // the _DpCode lookup and Cdpcode a numeric mask.
                            if (_loDematDetails != null)
                            {
                                _objDpFilterCriteria = new DPDetailsSC();
                                _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpcode");
                                _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpid");
                                Model.getdematdetails _Result = _loDematDetails.Find(delegate (Model.getdematdetails i)
                                {
                                    return i.CCLIENTCODE == Clientcode.ClientID && i.DpCode == _objDpFilterCriteria.Cdpcode && i.DpId == _objDpFilterCriteria.Cdpid;
                                });

                                if (_Result != null)
                                {
                                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.True;
                                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.True;
                                    gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                                    gridConDpDetails.Columns["Cdpcode"].EditSettings = null;
                                }
                                else
                                {
                                    TextEditSettings setting1 = new TextEditSettings();
                                    setting1.MaskType = MaskType.Numeric;
                                    setting1.Mask = @"[\0-9]{0,8}";
                                    setting1.DisplayFormat = "n";
                                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.False;
                                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.False;
                                    gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;
                                    gridConDpDetails.Columns["Cdpcode"].EditSettings = setting1;
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Row-change twin of gridConDpDetails_CurrentColumnChanged, skipped when the grid has no
        /// source or no visible rows. There are two differences: a second default row also shows an
        /// alert, and the Crestrict step only unlocks the current column when forcing "N" and never
        /// locks it.
        /// </summary>
        private void gridConDpDetails_CurrentItemChanged(object sender, CurrentItemChangedEventArgs e)
        {
            
            if (UserAction.CrudState != null)
            {
                if ((UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated") && !(gridConDpDetails.ItemsSource == null | gridConDpDetails.VisibleRowCount == 0))
                {
                    if (lo != null)
                    {
                        var _SelDpid = gridConDpDetails.GetFocusedRowCellValue("Cdpid");
                        var _SelDCode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode");
                        List<getBenMasterDetailSC> Loclist = lo.Where(i => i.Cbendpid == _SelDpid.ToString() & i.Cbendpcode == _SelDCode.ToString()).ToList();
                        if (Loclist != null && Loclist.Count > 0)
                        {
                            gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "Y");
                            ((DPDetailsSC)gridConDpDetails.SelectedItem).Productname = Loclist.FirstOrDefault().ProductDesc;
                            ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = Convert.ToInt16(Loclist.FirstOrDefault().NProductCode); ;
                            for (int i = 5; i <= 9; i++)
                                gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.True;
                        }
                        else
                        {
                            for (int i = 5; i <= 9; i++)
                                gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                            gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "N");
                        }
                    }

                    String _cDpcode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode").ToString();
                    if (gridConDpDetails.CurrentColumn.FieldName == "Cdpid" && string.IsNullOrWhiteSpace(_cDpcode))
                    {

                        AppControls.MessageHelper.Show("Please Enter Dp Code", "Message Box", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);

                    }

                    if (gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                    {
                        Boolean CDelFlag = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag"));

                        if (CDelFlag)
                        { gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True; }
                        else
                        {
                            gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;
                            Int32 lnCDefault = Convert.ToInt32(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, gridConDpDetails.Columns["Ndefault"]));
                            IEnumerable<DPDetailsSC> view = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                            IEnumerable<DPDetailsSC> cobj = view.Where(j => j.Ndefault == true);
                            List<DPDetailsSC> DP = new List<DPDetailsSC>();
                            DP.AddRange(cobj.ToList<DPDetailsSC>());
                            if (DP.Count > 1)
                            {
                                AppControls.MessageHelper.Show("Default record already selected", "Alert Message", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);
                                gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault", false);
                            }
                        }
                    }
                    if (gridConDpDetails.CurrentColumn.FieldName == "Cdeldpflag")
                    {
                        Boolean Ndefault = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                        if (Ndefault)
                            gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.True;
                        else
                            gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.False;
                    }

                    if (gridConDpDetails.CurrentColumn.FieldName == "Crestrict" | gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                    {
                        Boolean Cmarginben = Convert.ToBoolean(gridConDpDetails.GetFocusedRowCellValue("Ndefault"));
                        string Cbenfic = gridConDpDetails.GetFocusedRowCellValue("Cbenaccount").ToString();

                        if (Cmarginben | Cbenfic == "Y")
                        {
                            gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Crestrict", "N");
                            // CurrentColumn here is either Crestrict or Ndefault, so whichever of
                            // the two is current gets unlocked.
                            gridConDpDetails.CurrentColumn.AllowEditing = DefaultBoolean.True;
                        }
                    }
                    if (gridConDpDetails.CurrentColumn.FieldName == "Crestrict")
                    {
                        string Creduce = gridConDpDetails.GetFocusedRowCellValue("Crestrict").ToString();
                        if (Creduce == "Y")
                            gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True;
                        else if (Creduce == "N")
                            gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;

                    }

                    // Verify Dp Code and Dp Id Exists In Demat
                    if (gridConDpDetails.CurrentColumn.FieldName == "Cdpid" | gridConDpDetails.CurrentColumn.FieldName == "Cdpcode")
                    {
                        if (_loDematDetails != null)
                        {
                            _objDpFilterCriteria = new DPDetailsSC();
                            _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpcode");
                            _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpid");
                            Model.getdematdetails _Result = _loDematDetails.Find(delegate (Model.getdematdetails i)
                            {
                                return i.CCLIENTCODE == Clientcode.ClientID && i.DpCode == _objDpFilterCriteria.Cdpcode && i.DpId == _objDpFilterCriteria.Cdpid;
                            });

                            if (_Result != null)
                            {
                                gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.True;
                                gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.True;
                                gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                                gridConDpDetails.Columns["Cdpcode"].EditSettings = null;
                            }
                            else
                            {
                                TextEditSettings setting1 = new TextEditSettings();
                                setting1.MaskType = MaskType.Numeric;
                                setting1.Mask = @"[\0-9]{0,8}";
                                setting1.DisplayFormat = "n";
                                gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.False;
                                gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.False;
                                gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;
                                gridConDpDetails.Columns["Cdpcode"].EditSettings = setting1;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// In insert or update mode, rejects DP codes shorter than eight characters by warning and
        /// cancelling the row edit. A null value converts to an empty string and is rejected.
        /// Example: "1234567" fails and "12345678" passes. Longer values also pass this check.
        /// </summary>
        private void clCdpcode_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    string lcstring = Convert.ToString(e.Value);
                    int intLen = lcstring.Length;
                    if (intLen < 8)
                    {
                        MessageHelper.Show("Client dp code should be 8 digit", "Alert", true, gridConDpDetails, gridConDpDetails.Columns[e.Column.FieldName]);
                        grVWDpDetail.CancelRowEdit();
                    }
                }
            }
        }

        /// <summary>
        /// A blank name cancels the row edit. Any other name fills BankCode from the first bank
        /// master row with exactly that name, and an unknown name leaves BankCode as it was. A null
        /// value is ignored.
        /// </summary>
        private void cBankname_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (e.Value != null)
                    {
                        if (string.IsNullOrWhiteSpace(e.Value.ToString()))
                        {
                            MessageHelper.Show("Bank Name can not be left empty");
                            grVWBankDetail.CancelRowEdit();
                        }
                        else
                        {
                            String _getBankName = e.Value.ToString();
                            var _GetBnkCode = _lcBankCode.Where(i => i.BankName == _getBankName).ToList();
                            if (_GetBnkCode.Count > 0)
                                gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "BankCode", _GetBnkCode.FirstOrDefault().BankCode);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Runs after a DP cell commits, in any mode. For Ndefault on a row not flagged for
        /// deletion, the column is locked. If more than one row is now default and the new value is
        /// true, the focused row's flag is cleared. Otherwise, turning the flag on swaps
        /// transaction numbers with the row that holds lndefaultdpbroktran. Edits to Cdpid and
        /// Cdpcode re-run the demat editor check.
        /// </summary>
        private void grVWDpDetail_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (gridConDpDetails.CurrentColumn.FieldName == "Ndefault" && gridConDpDetails.ItemsSource != null)
            {
                Boolean CDelFlag = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag"));

                if (CDelFlag)
                { gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True; }
                else
                {
                    gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;
                    IEnumerable<DPDetailsSC> view = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                    IEnumerable<DPDetailsSC> cobj = view.Where(j => j.Ndefault == true);
                    List<DPDetailsSC> DP = new List<DPDetailsSC>();
                    DP.AddRange(cobj.ToList<DPDetailsSC>());
                    if (DP.Count > 1 && Convert.ToBoolean(e.Value))
                    {
                        gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault", false);
                    }
                    else
                    {
                        DPDetailsSC obj = new DPDetailsSC();
                        obj = gridConDpDetails.SelectedItem as Model.DPDetailsSC;


                        // Example: lndefaultdpbroktran is 5 and the focused row, numbered 8,
                        // becomes default. The row numbered 5 takes 8 and loses its default flag,
                        // and the focused row takes 5 and is marked default. Only the first row
                        // with that number is changed.
                        if (e.Column.FieldName == "Ndefault" && Convert.ToBoolean(e.Value))
                        {
                            foreach (var item in DpDetailContext)
                            {
                                if (item.Ndptransno == lndefaultdpbroktran)
                                {
                                    item.Ndptransno = obj.Ndptransno;
                                    item.Ndefault = false;
                                    break;
                                }
                            }

                            obj.Ndptransno = lndefaultdpbroktran;
                            obj.Ndefault = true;
                        }
                    }
                }
            }
            // Verify Dp Code and Dp Id Exists In Demat
            if ((gridConDpDetails.CurrentColumn.FieldName == "Cdpid" | gridConDpDetails.CurrentColumn.FieldName == "Cdpcode") && gridConDpDetails.ItemsSource != null)
            {

                // The same demat lookup as in the navigation handlers, so a typed code or id
                // switches the two column editors at once.
                if (_loDematDetails != null)
                {
                    _objDpFilterCriteria = new DPDetailsSC();
                    _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpcode");
                    _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpid");
                    Model.getdematdetails _Result = _loDematDetails.Find(delegate (Model.getdematdetails i)
                    {
                        return i.CCLIENTCODE == Clientcode.ClientID && i.DpCode == _objDpFilterCriteria.Cdpcode && i.DpId == _objDpFilterCriteria.Cdpid;
                    });

                    if (_Result != null)
                    {
                        gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.True;
                        gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.True;
                        gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                        gridConDpDetails.Columns["Cdpcode"].EditSettings = null;
                    }
                    else
                    {
                        TextEditSettings setting1 = new TextEditSettings();
                        setting1.MaskType = MaskType.Numeric;
                        setting1.Mask = @"[\0-9]{0,8}";
                        setting1.DisplayFormat = "n";
                        gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.False;
                        gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.False;
                        gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;
                        gridConDpDetails.Columns["Cdpcode"].EditSettings = setting1;
                    }
                }
            }
        }

        /// <summary>
        /// Runs while a DP cell value is being edited in insert or update mode. Unlike the
        /// navigation handlers, it takes the new value from e.Value, while other cells are still
        /// read from the row.
        /// </summary>
        private void grVWDpDetail_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {

                    // A typed DP id is re-matched against lo together with the row's DP code, as
                    // in the navigation handlers.
                    if (gridConDpDetails.CurrentColumn.FieldName == "Cdpid")
                    {
                        if (lo != null)
                        {
                            var _SelDpid = Convert.ToString(e.Value);
                            var _SelDCode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode");
                            List<getBenMasterDetailSC> Loclist = lo.Where(i => i.Cbendpid == _SelDpid.ToString() & i.Cbendpcode == _SelDCode.ToString()).ToList();
                            if (Loclist != null && Loclist.Count > 0)
                            {
                                gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "Y");
                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productname = Loclist.FirstOrDefault().ProductDesc;
                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = Convert.ToInt16(Loclist.FirstOrDefault().NProductCode); ;
                                for (int i = 5; i <= 9; i++)
                                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.True;
                            }
                            else
                            {
                                for (int i = 5; i <= 9; i++)
                                    gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                                gridConDpDetails.SetFocusedRowCellValue("Cbenaccount", "N");
                            }
                        }
                    }

                    String currentcolumn = gridConDpDetails.CurrentColumn.FieldName.ToString();
                    if (e.Value != null)
                    {
                        // Marking a row as a beneficiary account resets Cpoagiven, Cmarginbenifit
                        // and Cdefault to "N".
                        if (e.Value.ToString() == "Y" && currentcolumn == "Cbenaccount")
                        {
                            gridConDpDetails.SetFocusedRowCellValue("Cpoagiven", "N");
                            gridConDpDetails.SetFocusedRowCellValue("Cmarginbenifit", "N");
                            gridConDpDetails.SetFocusedRowCellValue("Cdefault", "N");
                        }

                        // A new DP code starts a fresh beneficiary request for that code. The
                        // request is asynchronous, so the match below still uses the lo from the
                        // previous reply, and it reads the code from the row rather than from
                        // e.Value.
                        if (currentcolumn == "Cdpcode")
                        {
                            if (e.Value != null)
                            {
                                string InstCode = e.Value.ToString();
                                if (!string.IsNullOrWhiteSpace(InstCode))
                                {
                                    _MasterProxy.getBenMasterDetailsAsync(InstCode, null);
                                    _MasterProxy.getBenMasterDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getBenMasterDetailsCompletedEventArgs>(_MasterProxy_getBenMasterDetailsCompleted);
                                }
                            }
                            // Matches on code alone. A hit copies the first entry's DP id into
                            // Cdpid and sets Cbenaccount to "Y" with that entry's product. The
                            // other columns from 5 to 9, except 7, are set to "N", and all of 5 to
                            // 9, including 7, are unlocked.
                            if (lo != null)
                            {
                                var _SelDCode = gridConDpDetails.GetFocusedRowCellValue("Cdpcode");
                               
                                List<getBenMasterDetailSC> Loclist = lo.Where(i => i.Cbendpcode == _SelDCode.ToString()).ToList();
                                if (Loclist != null && Loclist.Count > 0)
                                {
                                    gridConDpDetails.SetFocusedRowCellValue("Cdpid", Loclist.FirstOrDefault().Cbendpid.ToString());
                                    for (int i = 5; i <= 9; i++)
                                    {
                                        string gtFieldName = gridConDpDetails.Columns[i].FieldName.ToString();
                                        if (i != 7)
                                        {
                                            if (gtFieldName == "Cbenaccount")
                                            {
                                                gridConDpDetails.SetFocusedRowCellValue(gtFieldName, "Y");
                                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productname = Loclist.FirstOrDefault().ProductDesc;
                                                ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = Convert.ToInt16(Loclist.FirstOrDefault().NProductCode); ;
                                            }
                                            else
                                                gridConDpDetails.SetFocusedRowCellValue(gtFieldName, "N");
                                        }
                                        gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.True;
                                    }
                                }
                                else
                                {
                                    // Without a hit, _lcgetdpid is cleared and columns 4 to 9
                                    // except 7 are set to "N". Of those, only the Cbenaccount
                                    // column is left editable, and column 7 keeps its value and
                                    // lock state.
                                    _lcgetdpid = string.Empty;
                                    for (int i = 4; i <= 9; i++)
                                    {
                                        string gtFieldName = gridConDpDetails.Columns[i].FieldName.ToString();
                                        if (i != 7)
                                        {
                                            gridConDpDetails.SetFocusedRowCellValue(gtFieldName, "N"); ;
                                            if (gtFieldName == "Cbenaccount")
                                                gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.True;
                                            else
                                                gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                                        }
                                    }
                                }
                            }
                        }
                        // Cpoagiven drives Cmarginbenifit. "Y" copies "Y". "N" copies "N" and
                        // unlocks column 8.
                        if (e.Value.ToString() == "Y" && currentcolumn == "Cpoagiven")
                        {
                            gridConDpDetails.SetFocusedRowCellValue("Cmarginbenifit", "Y");
                        }
                        else if (e.Value.ToString() == "N" && currentcolumn == "Cpoagiven")
                        {
                            gridConDpDetails.SetFocusedRowCellValue("Cmarginbenifit", "N");
                            gridConDpDetails.Columns[8].AllowEditing = DefaultBoolean.True;
                        }
                    }
                    // While the value is still being edited, any existing default row blocks a new
                    // one: if one or more rows are already default and the new value is true, an
                    // alert shows and the flag is cleared. The Changed handler tests for more than
                    // one instead.
                    if (gridConDpDetails.CurrentColumn.FieldName == "Ndefault" && gridConDpDetails.ItemsSource != null)
                    {
                        Boolean CDelFlag = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag"));

                        if (CDelFlag)
                        { gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.True; }
                        else
                        {
                            gridConDpDetails.Columns["Ndefault"].AllowEditing = DefaultBoolean.False;
                            IEnumerable<DPDetailsSC> view = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                            IEnumerable<DPDetailsSC> cobj = view.Where(j => j.Ndefault == true);
                            List<DPDetailsSC> DP = new List<DPDetailsSC>();
                            DP.AddRange(cobj.ToList<DPDetailsSC>());
                            if (DP.Count > 0 && Convert.ToBoolean(e.Value))
                            {
                                AppControls.MessageHelper.Show("Default record already selected", "Alert Message", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);
                                gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault", false);
                                return;
                            }
                        }
                    }
                    if (gridConDpDetails.CurrentColumn.FieldName == "Cdeldpflag")
                    {
                        Boolean Ndefauly = Convert.ToBoolean(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Ndefault"));
                        if (Ndefauly)
                            gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.True;
                        else
                            gridConDpDetails.Columns["Cdeldpflag"].AllowEditing = DefaultBoolean.False;
                    }
                    // Cmarginben comes from e.Value only when Ndefault is the column being edited.
                    // It is false for Crestrict edits, so there only Cbenaccount decides.
                    if (gridConDpDetails.CurrentColumn.FieldName == "Crestrict" | gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                    {
                        Boolean Cmarginben = false;
                        if (gridConDpDetails.CurrentColumn.FieldName == "Ndefault")
                            Cmarginben = Convert.ToBoolean(e.Value);
                        string Cbenfic = gridConDpDetails.GetFocusedRowCellValue("Cbenaccount").ToString();

                        if (Cmarginben | Cbenfic == "Y")
                        {
                            gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Crestrict", "N");
                            gridConDpDetails.Columns["Crestrict"].AllowEditing = DefaultBoolean.True;
                        }
                        else if (!Cmarginben | Cbenfic == "N")
                        {
                            gridConDpDetails.Columns["Crestrict"].AllowEditing = DefaultBoolean.False;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Stores the beneficiary reply in lo. A reply with a null Result is ignored, and lo keeps
        /// its previous list. An empty list clears Cdpid on the focused DP row.
        /// </summary>
        private void _MasterProxy_getBenMasterDetailsCompleted(object sender, MasterProxy.getBenMasterDetailsCompletedEventArgs e)
        {

            if (e.Result != null)
            {
                lo = new List<getBenMasterDetailSC>();

                if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<getBenMasterDetailSC>>(e.Result,
                                                                                     e.Error, out lo))
                {
                    if (lo.Count == 0)
                        gridConDpDetails.SetFocusedRowCellValue("Cdpid", string.Empty);
                }
            }
        }


        /// <summary>
        /// Loads one client's saved bank and DP rows by record number and client code, on a new
        /// master client. The busy state is set only when the tab is not active, and
        /// _MasterProxy_getBankandDpDetailsCompleted clears it.
        /// </summary>
        public void getRecord(int RecordNo, string Clientcode)
        {
            _MasterProxy = ServiceFactory.CreateMasterClient();
            if (!_TabContainer.TabActive)
                IsLoading = true;
            _MasterProxy.getBankandDpDetailsAsync(RecordNo, Clientcode, "", "", null);
            _MasterProxy.getBankandDpDetailsCompleted += new EventHandler<FenraTo.MasterProxy.getBankandDpDetailsCompletedEventArgs>(_MasterProxy_getBankandDpDetailsCompleted);
        }

        #endregion Event And Method For Add Cick
        #region Event And Method For Grid Row Addition

        /// <summary>
        /// Appends a blank bank row and opens the bank name editor. It expects the master load to
        /// have left the product settings in lcdpidcond with at least one product, since the first
        /// product name is copied into the row. Rows added to an existing list leave Cdefault
        /// unset. Only a freshly created list starts with a row marked default.
        /// </summary>
        private void CreateRow()
        {
            var _cCOPco2 = lcdpidcond.ItemsSource as List<ProductMasterDetailSC>;
            if (loclientdp != null)
            {
                // A new row is added only when no row with an empty bank name and account number
                // is already waiting. This keeps at most one blank row. A null name or number
                // counts as empty.
                List<BankDetailsSC> _lCheckRows = loclientdp.Where(p => string.IsNullOrWhiteSpace(p.BankName) & string.IsNullOrWhiteSpace(p.Cbankactno)).ToList();
                if (_lCheckRows.Count == 0)
                {
                    loclientdp.Add(new BankDetailsSC() { BankCode = string.Empty, Cbankactno = string.Empty, Nbankacttype = "Savings", Cbranchcode = string.Empty, Cbankmicrcode = string.Empty, Productname = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Cpoagiven = "N", Cwmsflag = "N", Cdefaultmode = "Cheque", BankName = string.Empty });
                }
                else
                {
                    // A blank row is already waiting. If the grid has a list bound, an empty one
                    // is rebound to loclientdp and nothing is added. With no list bound, a new
                    // list holding one default row replaces loclientdp.
                    IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                    if (view != null)
                    {
                        if (view.Count() == 0)
                            gridConBankDetails.ItemsSource = loclientdp;
                        return;
                    }
                    else
                    {
                        loclientdp = new List<BankDetailsSC>();
                        loclientdp.Add(new BankDetailsSC() { Nbankacttype = "Savings", Productname = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Cpoagiven = "N", Cwmsflag = "N", Cdefaultmode = "Cheque", Cdefault = true });
                    }
                }
            }
            else
            {
                loclientdp = new List<BankDetailsSC>();
                loclientdp.Add(new BankDetailsSC() { Nbankacttype = "Savings", Productname = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Cpoagiven = "N", Cwmsflag = "N", Cdefaultmode = "Cheque", Cdefault = true });
            }
            // Binding, moving to the last row and opening the BankName editor puts the cursor
            // straight into the new row.
            gridConBankDetails.ItemsSource = loclientdp;
            grVWBankDetail.MoveLastRow();
            gridConBankDetails.RefreshData();
            gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
            gridConBankDetails.View.ShowEditor();
        }

        /// <summary>
        /// DP counterpart of CreateRow, where a row with a blank Cdpcode counts as the waiting
        /// blank row. New rows take the first exchange code from _DefaultExch and start with all
        /// their Y/N fields set to "N".
        /// </summary>
        private void CreateRowDP()
        {
            var _cCOPco2 = lcdpidcond.ItemsSource as List<ProductMasterDetailSC>;
            String Chk = (String)gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cbenificiaryaccount");
            if (loclientdp1 != null)
            {
                List<DPDetailsSC> _lCheckRows = loclientdp1.Where(p => string.IsNullOrWhiteSpace(p.Cdpcode)).ToList();
                if (_lCheckRows.Count == 0)
                {
                    loclientdp1.Add(new DPDetailsSC() { Cexchangecode = _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty, Cbenaccount = "N", Cpoagiven = "N", Crestrict = "N", Cdpproddesc = _cCOPco2 != null ? _cCOPco2.FirstOrDefault().Productname.Trim().ToString() : string.Empty, Cmarginbenifit = "N", Cdefault = "N" });
                }
                else
                {
                    // With a blank row already waiting and a list bound, the grid only moves to
                    // the last row and opens the Cdpcode editor. No row is added.
                    IEnumerable<DPDetailsSC> view = gridConDpDetails.ItemsSource as List<DPDetailsSC>;
                    if (view != null)
                    {
                        if (view.Count() == 0)
                            gridConDpDetails.ItemsSource = loclientdp1;
                        gridConDpDetails.RefreshData();
                        grVWDpDetail.MoveLastRow();
                        gridConDpDetails.CurrentColumn = gridConDpDetails.Columns["Cdpcode"];
                        gridConDpDetails.View.ShowEditor();

                        return;
                    }
                    else
                    {
                        loclientdp1 = new List<DPDetailsSC>();
                        loclientdp1.Add(new DPDetailsSC() { Cexchangecode = _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty, Cbenaccount = "N", Cpoagiven = "N", Cdpproddesc = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Crestrict = "N", Cmarginbenifit = "N", Cdefault = "N" });
                       
                    }
                }
            }
            else
            {
                loclientdp1 = new List<DPDetailsSC>();
                loclientdp1.Add(new DPDetailsSC() { Cexchangecode = _DefaultExch != null ? _DefaultExch.FirstOrDefault().Exchcode.ToString() : string.Empty, Cbenaccount = "N", Cpoagiven = "N", Cdpproddesc = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Crestrict = "N", Cmarginbenifit = "N", Cdefault = "N" });
            }

            gridConDpDetails.ItemsSource = loclientdp1;
            grVWDpDetail.MoveLastRow();
            gridConDpDetails.RefreshData();
            // Columns 4 to 9 stay locked on the new row until a DP code is typed.
            // grVWDpDetail_CellValueChanging then unlocks them according to the beneficiary match.
            for (int i = 4; i <= 9; i++)
            {
                gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
            }

            gridConDpDetails.CurrentColumn = gridConDpDetails.Columns["Cdpcode"];
            gridConDpDetails.View.ShowEditor();

        }

        /// <summary>
        /// The add-row menu items call CreateRow and CreateRowDP, which add nothing while a blank
        /// row is already waiting.
        /// </summary>
        private void addRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRow();

        }

        private void addRowItemdp_ItemClick(object sender, ItemClickEventArgs e)
        {
            CreateRowDP();
        }


        /// <summary>
        /// Fills both grids and the form from a getRecord reply. All three contexts are cleared
        /// first, so a failed reply leaves them empty. Positions are fixed: 0 bank rows, 1 DP rows,
        /// 2 other details.
        /// </summary>
        private void _MasterProxy_getBankandDpDetailsCompleted(object sender, FenraTo.MasterProxy.getBankandDpDetailsCompletedEventArgs e)
        {
            List<Model.ListContainer> _lObjlist = null;

            BankDetailContext = null;
            DpDetailContext = null;
            BankDpDetailContext = null;
            IsLoading = false;
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<ListContainer>>(e.Result, out _lObjlist))
            {
                loclientdp = DeCompressor.Execute<List<BankDetailsSC>>(_lObjlist[0].ListItem);
                if (loclientdp != null)
                {
                    if (loclientdp.Count > 0)
                    {
                        BankDetailContext = loclientdp;
                        // Min needs a non-empty list, which the Count check ensures. Example: rows
                        // numbered 12, 15 and 20 give 12, the number that a newly chosen default
                        // row will take.
                        lndefaultbroktran = loclientdp.Min(j => j.Ntrannumber);
                        grVWBankDetail.ShowAutoFilterRow = true;
                    }
                }
                loclientdp1 = DeCompressor.Execute<List<DPDetailsSC>>(_lObjlist[1].ListItem);
                if (loclientdp1 != null)
                {
                    if (loclientdp1.Count > 0 && loclientdp1 != null)
                    {
                        DpDetailContext = loclientdp1;
                        // lndefaultdpbroktran likewise takes the smallest Ndptransno, and is only
                        // set when DP rows exist.
                        lndefaultdpbroktran = loclientdp1.Min(j => j.Ndptransno);
                        grVWDpDetail.ShowAutoFilterRow = true;
                    }
                }
                List<BankandDpOtherDetailsSC> _lObj = DeCompressor.Execute<List<BankandDpOtherDetailsSC>>(_lObjlist[2].ListItem);
                // An empty third list leaves the other-details context cleared.
                if (_lObj != null && _lObj.Count > 0)
                    BankDpDetailContext = _lObj[0];
                // In update mode, the columns are locked again as in AddClick, a DP grid with no
                // saved rows gets a blank row, and the form is enabled and made writable.
                if (UserAction.CrudState == "Updated")
                {
                    for (int x = 0; x < gridConBankDetails.Columns.Count - 1; x++)
                        gridConBankDetails.Columns[x].AllowEditing = DefaultBoolean.False;
                    if (loclientdp1 == null || loclientdp1.Count == 0)
                    {
                        loclientdp1 = new List<DPDetailsSC>();
                        CreateRowDP();
                    }
                    for (int i = 0; i < gridConDpDetails.Columns.Count - 1; i++)
                    {
                        if (i == 4)
                            continue;
                        gridConDpDetails.Columns[i].AllowEditing = DefaultBoolean.False;
                    }
                    if (BankDpDetailContext != null)
                    {
                        BankDpDetailContext.IsEnable = true;
                        BankDpDetailContext.IsReadOnly = false;
                    }
                }
            }
        }

        /// <summary>
        /// Deletes the focused bank row after a Yes answer and removes it from the grid at once.
        /// Handle 0, the first row, cannot be deleted.
        /// </summary>
        private void deleteRowItem_ItemClick(object sender, ItemClickEventArgs e)
        {
            ErrorWindow.Result Confirm = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);
            if (Confirm == ErrorWindow.Result.Yes)
            {
                if (grVWBankDetail.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                }
                else
                {
                    BankDetailsSC i = (BankDetailsSC)gridConBankDetails.SelectedItem;
                    // DeleteRow removes the row from the bound list through the grid. This method
                    // sends nothing to the service.
                    grVWBankDetail.DeleteRow(grVWBankDetail.FocusedRowHandle);
                    gridConBankDetails.RefreshRow(grVWBankDetail.FocusedRowHandle);
                    gridConBankDetails.RefreshData();
                }
            }
            else if (Confirm == ErrorWindow.Result.No)
            {
                delflag = false;
            }

        }

        #endregion Event And Method For Grid Row Addition

        /// <summary>
        /// Handles the demat check replies from AddClick and from DP row deletion. It matches on
        /// client id only, not on code and id. If this client has an entry, the DP code and id
        /// columns become editable with default editors and a pending delete is refused. If not,
        /// the columns are locked with the lookup and the mask, and a pending delete goes ahead.
        /// </summary>
        private void _MasterProxy_DematMasterCheckCompleted(object sender, FenraTo.MasterProxy.DematMasterCheckCompletedEventArgs e)
        {
            IsLoading = false;
            List<Model.getdematdetails> _lDematList = new List<Model.getdematdetails>();
            if (DeCompressor.ErrorHandle(e.Error) && DeCompressor.Execute<List<Model.getdematdetails>>(e.Result, out _lDematList))
            {
                _loDematDetails = _lDematList;
                Model.getdematdetails _Result = _loDematDetails.Find(delegate (Model.getdematdetails i)
                 {
                     return i.CCLIENTCODE == Clientcode.ClientID;
                 });
                if (_Result != null)
                {
                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.True;
                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.True;
                    gridConDpDetails.Columns["Cdpid"].EditSettings = null;
                    gridConDpDetails.Columns["Cdpcode"].EditSettings = null;
                    if (delflag)
                    {
                        // On refusal, the current DP column is made editable again and the user is
                        // told that records exist.
                        gridConDpDetails.CurrentColumn.AllowEditing = DefaultBoolean.True;
                        delflag = false;
                        MessageHelper.Show("Client Dp Details cannot be Deleted as Records Exist");
                    }
                }
                else
                {
                    TextEditSettings setting1 = new TextEditSettings();
                    setting1.MaskType = MaskType.Numeric;
                    setting1.Mask = @"[\0-9]{0,8}";
                    setting1.DisplayFormat = "n";
                    gridConDpDetails.Columns["Cdpid"].AllowEditing = DefaultBoolean.False;
                    gridConDpDetails.Columns["Cdpcode"].AllowEditing = DefaultBoolean.False;
                    gridConDpDetails.Columns["Cdpid"].EditSettings = _DpCode;
                    gridConDpDetails.Columns["Cdpcode"].EditSettings = setting1;
                    if (delflag)
                    {
                        // A row whose Ndptransno is 0 is removed from the grid. Any other row
                        // stays and is flagged with Cdeldpflag. Example: a loaded row numbered 7
                        // stays visible, marked for deletion.
                        Model.DPDetailsSC i = (DPDetailsSC)gridConDpDetails.SelectedItem;
                        if (i.Ndptransno == 0)
                        {
                            grVWDpDetail.DeleteRow(grVWDpDetail.FocusedRowHandle);
                            gridConDpDetails.RefreshRow(grVWDpDetail.FocusedRowHandle);
                            gridConDpDetails.RefreshData();
                        }
                        else
                        {
                            i.Cdeldpflag = true;
                            gridConDpDetails.SetCellValue(grVWDpDetail.FocusedRowHandle, "Cdeldpflag", true);
                        }
                        delflag = false;
                       
                    }
                }
            }
        }

        /// <summary>
        /// First step of a DP row delete. delflag is set before the check request so the completion
        /// handler knows to act, and the first row or a No answer clears it again. The demat check
        /// is sent with the client id and the row's displayed code and id.
        /// </summary>
        private void deleteRowItemdp_ItemClick(object sender, ItemClickEventArgs e)
        {
            ErrorWindow.Result Confirm = MessageHelper.Show("Would you like to Delete this Row", "Delete Row", MsgBoxBtnType.YesNo);

            delflag = true;

            if (Confirm == ErrorWindow.Result.Yes)
            {

                if (grVWDpDetail.FocusedRowHandle == 0)
                {
                    MessageHelper.Show("You can’t Delete the First Entry in the Grid Control");
                    delflag = false;
                }
                else
                {
                    _objDpFilterCriteria = new DPDetailsSC();
                    _objDpFilterCriteria.Cdpcode = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpcode");
                    _objDpFilterCriteria.Cdpid = gridConDpDetails.GetCellDisplayText(grVWDpDetail.FocusedRowHandle, "Cdpid");
                    _MasterProxy.DematMasterCheckAsync(Clientcode.ClientID,_objDpFilterCriteria, null);
                    _MasterProxy.DematMasterCheckCompleted += new EventHandler<FenraTo.MasterProxy.DematMasterCheckCompletedEventArgs>(_MasterProxy_DematMasterCheckCompleted);
                }
            }
            else if (Confirm == ErrorWindow.Result.No)
            {
                delflag = false;
            }
        }



        #region Client DataContexts For BaseControl

        /// <summary>
        /// Switches both grids and the form to read-only. View editing and row menus are turned off
        /// and the form flag is set, while the per-column flags of all but the last column are set
        /// to True. BankDpDetailContext must not be null.
        /// </summary>
        public void IsReadOnly()
        {
            BankDpDetailContext.IsReadOnly = true;
            grVWBankDetail.AllowEditing = false;
            grVWDpDetail.AllowEditing = false;
            grVWBankDetail.IsRowCellMenuEnabled = false;
            grVWDpDetail.IsRowCellMenuEnabled = false;
            for (int x = 0; x < gridConBankDetails.Columns.Count - 1; x++)
                gridConBankDetails.Columns[x].AllowEditing = DefaultBoolean.True;
            for (int x = 0; x < gridConDpDetails.Columns.Count - 1; x++)
                gridConDpDetails.Columns[x].AllowEditing = DefaultBoolean.True;

        }

        /// <summary>
        /// Sets the form's IsEnable flag while turning grid editing off. BankDpDetailContext must
        /// not be null.
        /// </summary>
        public void IsEnable()
        {
            BankDpDetailContext.IsEnable = true;
            grVWBankDetail.AllowEditing = false;
            grVWDpDetail.AllowEditing = false;
        }

        #endregion Client DataContexts

        #region PopUp and Key Press Event For Comb
        /// <summary>
        /// Hands popup setup to StaticCollection.PopupOpened.
        /// </summary>
        private void PopupOpenedEvent(object sender, RoutedEventArgs e)
        {
            _static.PopupOpened(sender, e);
        }

        /// <summary>
        /// Space toggles a combo's popup. For ComboBoxEdit it closes the popup only when it is open
        /// and read-only, and otherwise shows it. For LookUpEditBase the rule is reversed. A
        /// control matching both types runs both blocks in turn. Other keys do nothing.
        /// </summary>
        private void ComboBoxKeyEvent(object sender, KeyEventArgs e)
        {
            Control cb = (Control)sender;
            if (e.Key == Key.Space)
            {
                if (cb is ComboBoxEdit)
                {
                    DevExpress.Xpf.Editors.ComboBoxEdit c = (ComboBoxEdit)cb;
                    if (c.IsPopupOpen && c.IsReadOnly)
                        c.ClosePopup();
                    else
                        c.ShowPopup();
                }
                if (cb is LookUpEditBase)
                {
                    DevExpress.Xpf.Editors.LookUpEditBase c = (LookUpEditBase)cb;
                    if (c.IsPopupOpen && c.IsReadOnly)
                        c.ShowPopup();
                    else
                        c.ClosePopup();
                }

            }
        }
        #endregion PopUp and Key Press Event For Combo


        #region Title and Dispose  for BaseControl
        public string GetTitle()
        {
            return "Bank and DP Details";
        }

        /// <summary>
        /// The bank grid is the control that receives focus first.
        /// </summary>
        public Control DefaultFocusableControl
        {
            get { return gridConBankDetails; }
        }

        /// <summary>
        /// Aborts the master client, detaches the grid, editor and proxy handlers, then drops the
        /// working lists and master data. The handlers are removed with new delegate instances,
        /// which works because delegates compare equal by target and method.
        /// </summary>
        public void Dispose()
        {

            if (_MasterProxy != null)
            {
                _MasterProxy.Abort();
                _MasterProxy.getMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getMasterDetailsCompletedEventArgs>(_MasterProxy_getMasterDetailsCompleted);
                _MasterProxy.getBankandDpDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getBankandDpDetailsCompletedEventArgs>(_MasterProxy_getBankandDpDetailsCompleted);
                _MasterProxy.getBenMasterDetailsCompleted -= new EventHandler<FenraTo.MasterProxy.getBenMasterDetailsCompletedEventArgs>(_MasterProxy_getBenMasterDetailsCompleted);
                _MasterProxy = null;
            }
            grVWDpDetail.CellValueChanging -= new CellValueChangedEventHandler(grVWDpDetail_CellValueChanging);
            grVWDpDetail.CellValueChanged -= new CellValueChangedEventHandler(grVWDpDetail_CellValueChanged);
            gridConDpDetails.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(gridConDpDetails_CurrentColumnChanged);
          
            gridConDpDetails.CurrentItemChanged -= new CurrentItemChangedEventHandler(gridConDpDetails_CurrentItemChanged);
            gridConBankDetails.CurrentItemChanged -= new CurrentItemChangedEventHandler(gridConBankDetails_CurrentItemChanged);
            gridConBankDetails.CurrentColumnChanged -= new CurrentColumnChangedEventHandler(gridConBankDetails_CurrentColumnChanged);
            grVWBankDetail.HiddenEditor -= new EditorEventHandler(grVWBankDetail_HiddenEditor);
            leCsClientdpid.PopupClosed -= new ClosePopupEventHandler(leCsClientdpid_PopupClosed);
            leNsClientdpid.PopupClosed -= new ClosePopupEventHandler(leNsClientdpid_PopupClosed);
            gridConBankDetails.SelectedItemChanged -= new SelectedItemChangedEventHandler(gridConBankDetails_SelectedItemChanged);
            leCsClientdpid.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cBankname.Validate -= new GridCellValidationEventHandler(cBankname_Validate);
            cbcBankCms.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcInterestFreq.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);

            cbcPayoutStatus.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            cbcPriorityGrade.KeyDown -= new KeyEventHandler(ComboBoxKeyEvent);
            loclientdp = null;
            loclientdp1 = null;
            lo = null;
            ClientDataContext = null;
            _static = null;
            lcdpidcond = null;
            _lcBankCode = null;
            _lcgetdpid = string.Empty;
            flagtrue = false;
        }
        #endregion Title and Dispose  for BaseControl

        /// <summary>
        /// Copies the chosen id into the form's Csdpid and fills txtCspoacode with the Csdpcode of
        /// the first lookup row that has that id. EditValue must be non-null and the id must exist
        /// in the lookup, because ToString and FirstOrDefault().Csdpcode are used directly.
        /// </summary>
        private void leCsClientdpid_PopupClosed(object sender, ClosePopupEventArgs e)
        {
            if (!string.IsNullOrWhiteSpace(e.EditValue.ToString()) && BankDpDetailContext != null)
            {
                BankDpDetailContext.Csdpid = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (leCsClientdpid != null)
                {
                    var _gcClientDpdet = leCsClientdpid.ItemsSource as List<CDSLMasterDetailSC>;
                    List<CDSLMasterDetailSC> _Objdpid = _gcClientDpdet.Where(j => j.Csdpid == e.EditValue.ToString()).ToList();
                    txtCspoacode.Text = _Objdpid.FirstOrDefault().Csdpcode;
                    BankDpDetailContext.Csdpid = BankDpDetailContext.Csdpid;
                }
            }
        }

        /// <summary>
        /// Same as leCsClientdpid_PopupClosed for leNsClientdpid, storing Nsdpid and filling
        /// txtNspoacode from Nsdpcode.
        /// </summary>
        private void leNsClientdpid_PopupClosed(object sender, ClosePopupEventArgs e)
        {

            if (!string.IsNullOrWhiteSpace(e.EditValue.ToString()) && BankDpDetailContext != null)
            {
                BankDpDetailContext.Nsdpid = !string.IsNullOrWhiteSpace(e.EditValue.ToString()) ? e.EditValue.ToString() : string.Empty;
                if (leCsClientdpid != null)
                {
                    var _gcClientDpdet = leNsClientdpid.ItemsSource as List<NSDLMasterDetailSC>;
                    List<NSDLMasterDetailSC> _Objdpid = _gcClientDpdet.Where(j => j.Nsdpid == e.EditValue.ToString()).ToList();
                    txtNspoacode.Text = _Objdpid.FirstOrDefault().Nsdpcode;
                    BankDpDetailContext.Nsdpid = BankDpDetailContext.Nsdpid;
                }
            }
        }

        /// <summary>
        /// Focus chain: leaving leNsClientdpid moves focus to leCsClientdpid, and leaving that
        /// moves it to cbcPayoutStatus.
        /// </summary>
        private void leNsClientdpid_LostFocus(object sender, RoutedEventArgs e)
        {
            leCsClientdpid.Focus();
        }

        private void leCsClientdpid_LostFocus(object sender, RoutedEventArgs e)
        {
            cbcPayoutStatus.Focus();
        }

        private void gridConDpDetails_KeyDown(object sender, KeyEventArgs e)
        {

        }

        /// <summary>
        /// Enter in Cdelbankflag, Cbranchcode, Cbankmicrcode, Crtgsname or Cifsccode on a valid
        /// bank row appends a blank row. If a row with an empty name and account already exists,
        /// the grid only moves to the last row. With no product list available, nothing is
        /// appended, but the grid is still rebound and focused on BankName. New rows leave Cdefault
        /// unset.
        /// </summary>
        private void grVWBankDetail_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (gridConBankDetails.IsValidRowHandle(grVWBankDetail.FocusedRowHandle))
                    {
                        if (e.KeyEventArgs.Key == Key.Return)
                        {
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag" | gridConBankDetails.CurrentColumn.FieldName == "Cbranchcode" | gridConBankDetails.CurrentColumn.FieldName == "Cbankmicrcode" | gridConBankDetails.CurrentColumn.FieldName == "Crtgsname" | gridConBankDetails.CurrentColumn.FieldName == "Cifsccode")
                            {
                                if (loclientdp == null)
                                    loclientdp = new List<BankDetailsSC>();
                                var _cCOPco2 = lcdpidcond.ItemsSource as List<ProductMasterDetailSC>;

                                if (_cCOPco2 != null)
                                {
                                    List<BankDetailsSC> _lCheckRows = loclientdp.Where(i => string.IsNullOrWhiteSpace(i.BankName) & string.IsNullOrWhiteSpace(i.Cbankactno)).ToList();
                                    if (_lCheckRows.Count == 0)
                                    {
                                        loclientdp.Add(new BankDetailsSC() { Nbankacttype = "Savings", Productname = _cCOPco2.FirstOrDefault().Productname.Trim().ToString(), Cpoagiven = "N", Cwmsflag = "N", Cdefaultmode = "Cheque", BankName = string.Empty });
                                    }
                                    else
                                    {
                                        gridConBankDetails.RefreshData();
                                        grVWBankDetail.MoveLastRow();
                                        return;
                                    }
                                }

                                gridConBankDetails.ItemsSource = loclientdp;
                                grVWBankDetail.MoveLastRow();
                                grVWBankDetail.CloseEditor();
                                gridConBankDetails.CurrentColumn = gridConBankDetails.Columns["BankName"];
                                gridConBankDetails.View.ShowEditor();
                                grVWBankDetail.IsHitTestVisible = true;

                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Enter in any DP column other than the seven listed adds a DP row, but only once the
        /// focused row has a DP code. A blank code shows a warning and stops. Afterwards focus goes
        /// to column 0, replacing the Cdpcode focus that CreateRowDP set.
        /// </summary>
        private void grVWDpDetail_PreviewKeyPressed(object sender, AppControls.PreviewKeyPressedArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (gridConDpDetails.IsValidRowHandle(grVWDpDetail.FocusedRowHandle))
                    {
                        if (e.KeyEventArgs.Key == Key.Return)
                        {
                            if (gridConDpDetails.CurrentColumn.FieldName != "Cdpid" && gridConDpDetails.CurrentColumn.FieldName != "Cexchangecode" && gridConDpDetails.CurrentColumn.FieldName != "Productname" && gridConDpDetails.CurrentColumn.FieldName != "Cbenaccount" && gridConDpDetails.CurrentColumn.FieldName != "Cpoagiven" && gridConDpDetails.CurrentColumn.FieldName != "Crestrict" && gridConDpDetails.CurrentColumn.FieldName != "Cmarginbenifit")
                            {
                                if (string.IsNullOrWhiteSpace(gridConDpDetails.GetCellValue(grVWDpDetail.FocusedRowHandle, "Cdpcode").ToString()))
                                {
                                    AppControls.MessageHelper.Show("DP Code cannot be left empty", "Message Box", true, gridConDpDetails, gridConDpDetails.Columns["Cdpcode"]);
                                    return;
                                }
                                CreateRowDP();
                                grVWDpDetail.CloseEditor();
                                gridConDpDetails.CurrentColumn = gridConDpDetails.Columns[0];
                                grVWDpDetail.IsHitTestVisible = true;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Sets Productcode on the selected DP row from the first product with the entered name. An
        /// unknown name leaves the code unchanged.
        /// </summary>
        private void ColProduct_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (e.Value != null)
            {
                String _getProdName = e.Value.ToString();
                ProductMasterDetailSC _Objprodmaset = _getProductDetails.Where(i => i.Productname == _getProdName).FirstOrDefault();
                if (_Objprodmaset != null)
                {
                    ((DPDetailsSC)gridConDpDetails.SelectedItem).Productcode = _Objprodmaset.Productcode;
                }
            }
        }

        /// <summary>
        /// Sets Nproductcode on the selected bank row from the first product with the entered name.
        /// An unknown name leaves it unchanged.
        /// </summary>
        private void ColProdBank_Validate(object sender, GridCellValidationEventArgs e)
        {
            if (e.Value != null)
            {
                String _getProdName = e.Value.ToString();

                ProductMasterDetailSC _Objprodmaset = _getProductDetails.Where(i => i.Productname == _getProdName).FirstOrDefault();
                if (_Objprodmaset != null)
                {
                    ((BankDetailsSC)gridConBankDetails.SelectedItem).Nproductcode = _Objprodmaset.Productcode;
                }
            }
        }

        /// <summary>
        /// Bank counterpart of grVWDpDetail_CellValueChanged, limited to insert or update mode.
        /// Turning Cdefault on while it is the only default swaps Ntrannumber with the row that
        /// holds lndefaultbroktran. When that row is found, the new default's Crtgsname is also
        /// copied into cchequprintname and ctxtchequename. Example: with lndefaultbroktran 12 and
        /// row 15 made default, the row numbered 12 takes 15 and loses its default, and the focused
        /// row takes 12.
        /// </summary>
        private void grVWBankDetail_CellValueChanged(object sender, CellValueChangedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (gridConBankDetails.IsValidRowHandle(grVWBankDetail.FocusedRowHandle))
                    {
                        if (gridConBankDetails.CurrentColumn != null)
                        {
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                            {
                                Boolean CDelFlag = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                                if (CDelFlag)
                                { gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.True; }
                                else
                                {
                                    gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.False;
                                    IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                    IEnumerable<BankDetailsSC> cobj = view.Where(j => j.Cdefault == true);
                                    List<BankDetailsSC> Bank = new List<BankDetailsSC>();
                                    Bank.AddRange(cobj.ToList<BankDetailsSC>());
                                    if (Bank.Count > 1)
                                    {
                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                        return;
                                    }
                                    else
                                    {
                                        BankDetailsSC obj = new BankDetailsSC();
                                        obj = gridConBankDetails.SelectedItem as BankDetailsSC;


                                        if (e.Column.FieldName == "Cdefault" && Convert.ToBoolean(e.Value))
                                        {
                                            foreach (var item in BankDetailContext)
                                            {
                                                if (item.Ntrannumber == lndefaultbroktran)
                                                {
                                                    item.Ntrannumber = obj.Ntrannumber;
                                                    BankDpDetailContext.cchequprintname = obj.Crtgsname;
                                                    ctxtchequename.Text = BankDpDetailContext.cchequprintname;
                                                    item.Cdefault = false;
                                                    break;
                                                }
                                            }
                                            obj.Ntrannumber = lndefaultbroktran;
                                            obj.Cdefault = true;
                                        }
                                    }
                                }
                            }
                            // A default row cannot stay flagged for deletion. Editing Cdelbankflag
                            // on it unlocks the column and resets a true flag to false. On other
                            // rows the column is locked.
                            if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                            {
                                Boolean Cdefault = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));
                                bool CDelFlag = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));
                                if (Cdefault)
                                { gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.True;
                                    if (CDelFlag)
                                        gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag", false);
                                }
                                else
                                    gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.False;
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Blocks a second default while Cdefault is being edited: if any row is already default
        /// and the new value is true, it warns and clears the flag. Cdelbankflag is editable only
        /// on the default row.
        /// </summary>
        private void grVWBankDetail_CellValueChanging(object sender, CellValueChangedEventArgs e)
        {

            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (gridConBankDetails.IsValidRowHandle(grVWBankDetail.FocusedRowHandle))
                    {
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdefault")
                        {
                            Boolean CDelFlag = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdelbankflag"));

                            if (CDelFlag)
                            { gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.True; }
                            else
                            {
                                gridConBankDetails.Columns["Cdefault"].AllowEditing = DefaultBoolean.False;
                                IEnumerable<BankDetailsSC> view = gridConBankDetails.ItemsSource as List<BankDetailsSC>;
                                IEnumerable<BankDetailsSC> cobj = view.Where(j => j.Cdefault == true);
                                List<BankDetailsSC> Bank = new List<BankDetailsSC>();
                                Bank.AddRange(cobj.ToList<BankDetailsSC>());
                                if (Bank.Count > 0 && Convert.ToBoolean(e.Value))
                                {
                                    AppControls.MessageHelper.Show("Default record already selected", "Error Message", true, gridConBankDetails, gridConBankDetails.Columns["Cdefault"]);
                                    gridConBankDetails.SetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault", false);
                                    return;
                                }
                            }
                        }
                        if (gridConBankDetails.CurrentColumn.FieldName == "Cdelbankflag")
                        {
                            Boolean Cdefault = Convert.ToBoolean(gridConBankDetails.GetCellValue(grVWBankDetail.FocusedRowHandle, "Cdefault"));
                            if (Cdefault)
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.True;
                            else
                                gridConBankDetails.Columns["Cdelbankflag"].AllowEditing = DefaultBoolean.False;
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Checking chkHrtClient in insert or update mode sets Cpoagiven to "Y" on the first bank
        /// row marked default, and the unchecked handler resets it to "N". Without a default row,
        /// nothing changes.
        /// </summary>
        private void chkHrtClient_Checked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (chkHrtClient.IsChecked == true)
                    {
                        foreach (BankDetailsSC item in BankDetailContext)
                        {
                            if (item.Cdefault)
                            {
                                item.Cpoagiven = "Y";

                                break;
                            }
                        }
                    }
                }
            }
        }

        private void chkHrtClient_Unchecked(object sender, RoutedEventArgs e)
        {
            if (UserAction.CrudState != null)
            {
                if (UserAction.CrudState.ToString() == "Inserted" | UserAction.CrudState.ToString() == "Updated")
                {
                    if (chkHrtClient.IsChecked == false)
                    {
                        foreach (BankDetailsSC item in BankDetailContext)
                        {
                            if (item.Cdefault)
                            {
                                item.Cpoagiven = "N";
                                break;
                            }
                        }
                    }
                }
            }
        }

        public class MyClass
        {
            public string BankName { get; set; }
            public string BankCode { get; set; }
            public string cbankacttype { get; set; }
        }

        public enum Flag
        {
            Y = 0,
            N = 1,
        }

    }


}
